' Collects PaidInOutTransaction rows by advancing an IDataReader and building each item from the
' current row without closing the reader. Afterwards it closes the reader on request. ToBaseList
' copies the item references into a base-typed list, and CreateReader wraps the list using the
' transaction's reader property list.
Namespace DALSAVEX
    <Serializable()> Public Class PaidInOutTransactionList
        Inherits List(Of PaidInOutTransaction)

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
                    Me.Add(New PaidInOutTransaction(reader, False))
                End While
            Finally
                ' Runs on success or failure; a reader already closed elsewhere is left alone.
                If reader.IsClosed = False AndAlso closeAfterRead Then
                    reader.Close()
                End If
            End Try
        End Sub

        Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
            Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
        End Function

        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of PaidInOutTransaction)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of PaidInOutTransaction)(Me, PaidInOutTransaction.ReaderPropertyInformation)
        End Function
    End Class
End Namespace
