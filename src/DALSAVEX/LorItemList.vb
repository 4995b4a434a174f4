' Collects LorItem rows by advancing an IDataReader and building each item from the current row
' without closing the reader, then closes it afterwards when asked. ToBaseList and CreateReader
' expose the same items as base-typed entities or as a data reader shaped by LorItem's reader
' property list.
Namespace DALSAVEX
    <Serializable()> Public Class LorItemList
        Inherits List(Of LorItem)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Me.New()
            Try
                While reader.Read
                    Me.Add(New LorItem(reader, False))
                End While
            Finally
                ' Runs even if Read or an item constructor throws, so the exception still
                ' propagates. An empty result set yields an empty list.
                If reader.IsClosed = False AndAlso closeAfterRead Then
                    reader.Close()
                End If
            End Try
        End Sub

        Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
            Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
        End Function

        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of LorItem)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of LorItem)(Me, LorItem.ReaderPropertyInformation)
        End Function
    End Class
End Namespace
