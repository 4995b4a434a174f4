' A list of TransactionSalesOrderTotals filled from each remaining row of a data reader or from
' every row of a DataTable. It can be converted to a list of MxBusinessObject, or exposed again
' through a data reader built from the totals' property list.
Imports System.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
<Serializable()> _
Public Class TransactionSalesOrderTotalsList
        Inherits List(Of TransactionSalesOrderTotals)

#Region " Constructors "
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            While reader.Read
                ' False stops each element from closing the reader after its own row. The reader
                ' is closed here once the loop ends, with no option to keep it open.
                Me.Add(New TransactionSalesOrderTotals(reader, False))
            End While
            If Not reader.IsClosed Then reader.Close()
        End Sub

        ' Adding this constructor for reports
        Public Sub New(ByVal table As DataTable)
            MyBase.New()
            For Each row As DataRow In table.Rows
                Me.Add(New TransactionSalesOrderTotals(row))
            Next
        End Sub

#End Region

#Region " Methods "
        Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
            Return New List(Of MxBusinessObject)(Me.ToArray)
        End Function
#End Region

#Region " Interface Implementations "
        Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionSalesOrderTotals)
            Return New MxBusinessObjectDataReader(Of TransactionSalesOrderTotals)(Me, TransactionSalesOrderTotals.PropertyInformation)
        End Function
#End Region
    End Class
