' Collects transaction sales items from a sequence, a data reader or a DataTable. It can also
' convert itself to a base-type list, or wrap itself back into a reader built from the property
' information that TransactionSalesItem supplies.
Imports RENVATEC.Utilities

<Serializable()> _
Public Class TransactionSalesItemList
    Inherits List(Of TransactionSalesItem)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of TransactionSalesItem))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' The Finally block runs even if a row fails to load, but it closes the reader only when
    ''' closeAfterRead is True and the reader is still open.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read()
                MyBase.Add(New TransactionSalesItem(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Sub New(ByVal table As DataTable)
        For Each row As DataRow In table.Rows
            MyBase.Add(New TransactionSalesItem(row))
        Next
    End Sub

    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        Return New List(Of Brinofen.Common.Domain.EntityBase)(ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionSalesItem)
        Return New MxBusinessObjectDataReader(Of TransactionSalesItem)(Me, TransactionSalesItem.ReaderPropertyInformation())
    End Function
End Class
