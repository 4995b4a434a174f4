''' <summary>
''' Builds a list of EntityCharacteristicImport items from the remaining rows of an IDataReader, and
''' turns it into an EntityBase list, a MxBusinessObjectDataReader over its items, or a copy made
''' item by item.
''' </summary>
<Serializable()> _
Public Class EntityCharacteristicImportList
    Inherits System.Collections.Generic.List(Of EntityCharacteristicImport)

#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Passes False to each element constructor so the shared reader stays open for the next Read.
    ''' The Finally closes the reader only when closeAfterRead is True and it is still open,
    ''' including when an element constructor throws. An empty result set gives an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        Try
            Do While reader.Read()
                Me.Add(New EntityCharacteristicImport(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead = True Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region " Methods "
    Public Function ToBaseList() As System.Collections.Generic.List(Of Global.Brinofen.Common.Domain.EntityBase)
        ' Keeps the same item instances, only retyped as EntityBase.
        Return New System.Collections.Generic.List(Of Global.Brinofen.Common.Domain.EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of EntityCharacteristicImport)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of EntityCharacteristicImport)(Me, EntityCharacteristicImport.ReaderPropertyInformation())
    End Function

    ''' <summary>
    ''' Each item is rebuilt through the EntityCharacteristicImport constructor that takes an
    ''' instance, so the two lists can grow or shrink independently.
    ''' </summary>
    Public Function Copy() As EntityCharacteristicImportList
        Dim returnValue As New EntityCharacteristicImportList()
        For Each item As EntityCharacteristicImport In Me
            returnValue.Add(New EntityCharacteristicImport(item))
        Next
        Return returnValue
    End Function
#End Region

End Class
