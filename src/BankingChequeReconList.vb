' Collects BankingChequeRecon objects, one per row of a data reader, and can copy them into a list
' of the base business object type.
Imports System.Collections.Generic

<Serializable()>
Public Class BankingChequeReconList
    Inherits List(Of BankingChequeRecon)

#Region "Constructors"

    Public Sub New()
        'default constructor
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Each row's object is built with False as its second argument. The reader is closed after the
    ''' loop only if it is still open, and no rows give an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        While reader.Read
            Add(New BankingChequeRecon(reader, False))
        End While
        If Not (reader.IsClosed) Then
            reader.Close()
        End If
    End Sub
#End Region

#Region "Other Methods"

    ''' <summary>
    ''' Converts a BankingChequeReconList
    ''' </summary>
    Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of Brinofen.BusinessObjects.MxBusinessObject)
        ' Copies through ToArray into a new base-typed list; the items are shared, the lists are
        ' not.
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

#End Region

End Class
