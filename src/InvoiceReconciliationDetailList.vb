' Builds a list of InvoiceReconciliationDetail from each remaining record of an IDataReader or
' each row of a DataTable. It can return the same items as a list typed to the MxBusinessObject
' base.
Option Explicit On
Option Strict On
Option Infer Off

<Serializable()> _
Public Class InvoiceReconciliationDetailList
    Inherits List(Of InvoiceReconciliationDetail)

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Each record is built with closeAfterRead False so the loop keeps the reader open.
        While reader.Read()
            Me.Add(New InvoiceReconciliationDetail(reader, False))
        End While
        If Not reader.IsClosed Then reader.Close()
    End Sub

    Public Sub New(ByVal table As DataTable)
        ' Loop through the rows and create InvoiceReconciliationDetail
        For Each row As DataRow In table.Rows
            Me.Add(New InvoiceReconciliationDetail(row))
        Next
    End Sub
#End Region

#Region "Methods"
    Public Overloads Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function
#End Region

End Class
