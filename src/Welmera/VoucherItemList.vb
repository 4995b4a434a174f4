' Collects VoucherItem objects from a data reader, from a DataTable or from another sequence. It
' can also hand them back out as a list of the base entity type or as an
' MxBusinessObjectDataReader built from VoucherItem.ReaderPropertyInformation.
Imports RENVATEC.Utilities

Namespace Welmera

    <Serializable()> _
    Public Class VoucherItemList
        Inherits List(Of VoucherItem)
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal collection As IEnumerable(Of VoucherItem))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            ' This overload closes the reader once the rows are read.
            Me.New(reader, True)
        End Sub
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read
                    ' Each item receives False so that the reader stays open for the remaining
                    ' rows of the loop.
                    Me.Add(New VoucherItem(reader, False))
                End While
            Finally
                ' The Finally block closes an open reader when asked to, even if building an item
                ' fails. A reader with no rows leaves the list empty.
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub
        Public Sub New(ByVal table As DataTable)
            For Each row As DataRow In table.Rows
                Me.Add(New VoucherItem(row))
            Next
        End Sub
        Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
            ' The copy shares the same VoucherItem objects, but its membership is separate from
            ' this list.
            Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
        End Function
        Public Function CreateReader() As MxBusinessObjectDataReader(Of VoucherItem)
            Return New MxBusinessObjectDataReader(Of VoucherItem)(Me, VoucherItem.ReaderPropertyInformation)
        End Function
    End Class

End Namespace
