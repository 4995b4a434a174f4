Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
<Serializable()> _
Public Class TransactionTransferList
    Inherits List(Of TransactionTransfer)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of TransactionTransfer))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Defaults to closing the reader once every row has been read.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Adds one item per row until Read returns False; when closeAfterRead is False the caller
    ''' keeps ownership of the reader and must close it.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read
                Me.Add(New TransactionTransfer(reader, False))
            Loop
        Finally
            ' Runs even if building an item throws, so a failed load still closes the reader when
            ' asked.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        ' The array is a snapshot, so items added to this list later do not appear in the returned
        ' list.
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionTransfer)
        Return New MxBusinessObjectDataReader(Of TransactionTransfer)(Me, TransactionTransfer.ReaderPropertyInformation())
    End Function

    Public Function Copy() As TransactionTransferList
        Dim list As New TransactionTransferList()
        For Each transfer As TransactionTransfer In Me
            ' Each entry is a new TransactionTransfer built from the existing one, so the copy
            ' does not share item references with this list.
            list.Add(New TransactionTransfer(transfer))
        Next
        Return list
    End Function

End Class
