''' <summary>
''' Keeps SalesItemCharacteristicImport objects in a serializable list loaded row by row from an
''' IDataReader; the same items can then be read through a business-object data reader, widened to
''' EntityBase, or copied.
''' </summary>
<System.Serializable()> _
Public Class SalesItemCharacteristicImportList
    Inherits List(Of SalesItemCharacteristicImport)
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Defaults to closing the reader once every row has been read.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' An empty result set leaves the list empty; with closeAfterRead False the caller still owns
    ''' the reader, now positioned past its last row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                MyBase.Add(New SalesItemCharacteristicImport(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns a new list over the same items, so adding to or removing from it does not change
    ''' this list.
    ''' </summary>
    Public Function ToBaseList() As List(Of Common.Domain.EntityBase)
        Return New List(Of Common.Domain.EntityBase)(Me.ToArray())
    End Function
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of SalesItemCharacteristicImport)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of SalesItemCharacteristicImport)(Me, SalesItemCharacteristicImport.ReaderPropertyInformation())
    End Function
    Public Function Copy() As SalesItemCharacteristicImportList
        Dim clone As New SalesItemCharacteristicImportList()
        For Each item As SalesItemCharacteristicImport In Me
            clone.Add(New SalesItemCharacteristicImport(item))
        Next
        Return clone
    End Function
End Class
