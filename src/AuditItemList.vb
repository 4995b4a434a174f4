' Collects AuditItem objects from a data reader and can expose the collection again as a data
' reader. CreateReader pairs this list with AuditItem.PropertyInformation, so the properties that
' reader exposes come from that method.
Imports System.Collections.Generic

<Serializable()>
Public Class AuditItemList
    Inherits List(Of AuditItem)

#Region "Constructors"

    Public Sub New()
        'default constructor
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Each AuditItem is built with False as its second argument. The list closes the reader once
    ''' all rows are consumed, if it is still open.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        While reader.Read
            Add(New AuditItem(reader, False))
        End While
        If Not (reader.IsClosed) Then
            reader.Close()
        End If
    End Sub
#End Region

#Region "Other Methods"

    ''' <summary>
    ''' Converts an AuditItemList
    ''' </summary>
    Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of Brinofen.BusinessObjects.MxBusinessObject)
        ' Upcasts by copying into a new list of the base type.
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

#End Region

#Region "DataReader Methods"
    ''' <summary>
    ''' Returns a new reader on each call, built from this list and the property set that
    ''' AuditItem.PropertyInformation returns.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of AuditItem)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of AuditItem)(Me, AuditItem.PropertyInformation)
    End Function
#End Region
End Class
