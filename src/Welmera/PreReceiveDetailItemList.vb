' A list of PreReceiveDetailItem that can be filled from a data reader, from a DataTable or from
' another collection, and can be exposed again as a base-entity list or as a reader over its
' items.
Namespace Welmera
<Serializable()> _
Public Class PreReceiveDetailItemList
    Inherits System.Collections.Generic.List(Of PreReceiveDetailItem)

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal collection As Generic.IEnumerable(Of PreReceiveDetailItem))
      MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader)
      ' Closes the reader once every row has been read.
      Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each row read becomes one item; False keeps items from closing the shared reader, and the
    ''' Finally block closes it even if an item fails.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
       MyBase.New()
       
        Try
          While reader.Read()
            Add(New PreReceiveDetailItem(reader, False))
          End While
        Finally
          If Not reader.IsClosed AndAlso closeAfterRead Then
            reader.Close()
          End If
        End Try
    End Sub
    
    Public Sub New(ByVal table As System.Data.DataTable)
      MyBase.New()
       
       ' Items follow table row order; an empty table leaves the list empty.
       For Each row As System.Data.DataRow In table.Rows
         Add(New PreReceiveDetailItem(row))
       Next

    End Sub
    
    Public Function ToBaseList() As Generic.List(Of Brinofen.Common.Domain.EntityBase)
      Dim objs(Me.Count - 1) As Brinofen.Common.Domain.EntityBase
      objs = Me.ToArray()
      ' The returned list is new, so adding or removing items there leaves this list unchanged.
      Return New Generic.List(Of Brinofen.Common.Domain.EntityBase)(objs)
    End Function


    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of PreReceiveDetailItem)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of PreReceiveDetailItem)(Me, PreReceiveDetailItem.ReaderPropertyInformation())
    End Function


End Class

End Namespace
