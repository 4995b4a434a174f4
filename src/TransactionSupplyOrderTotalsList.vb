' Collects TransactionSupplyOrderTotals from each remaining IDataReader record or each DataTable
' row. It can return them as an MxBusinessObject list, or wrap them in a data reader described by
' the element type's PropertyInformation.
Option Strict On

Imports RENVATEC.Utilities

<Serializable()> _
Public Class TransactionSupplyOrderTotalsList
    Inherits List(Of TransactionSupplyOrderTotals)

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Each record is built with closeAfterRead False so the loop keeps the reader open until
        ' Read returns False.
        While reader.Read()
            Me.Add(New TransactionSupplyOrderTotals(reader, False))
        End While
        If Not reader.IsClosed Then reader.Close()
    End Sub

    Public Sub New(ByVal table As DataTable)
        ' Loop through the rows and create TransactionSupplyOrderTotals
        For Each row As DataRow In table.Rows
            Me.Add(New TransactionSupplyOrderTotals(row))
        Next
    End Sub

#End Region

#Region "Methods"

    Public Overloads Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

#End Region

#Region "Reader"

    ''' <summary>
    ''' Rebuilds TransactionSupplyOrderTotals.PropertyInformation on each call and passes it with
    ''' this list to the reader.
    ''' </summary>
    Public Overloads Function CreateReader() As MxBusinessObjectDataReader(Of TransactionSupplyOrderTotals)
        Return New MxBusinessObjectDataReader(Of TransactionSupplyOrderTotals)(Me, TransactionSupplyOrderTotals.PropertyInformation)
    End Function

#End Region

End Class
