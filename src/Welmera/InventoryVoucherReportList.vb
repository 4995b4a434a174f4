' Holds InventoryVoucherReport items in a serializable list. The list is built from an
' IDataReader, a DataTable or another sequence. Its items can be handed back as EntityBase items
' or as an MxBusinessObjectDataReader.
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace Welmera

<Serializable>
Public Class InventoryVoucherReportList
    Inherits List(Of InventoryVoucherReport)

    Public Sub New()
		MyBase.New
	End Sub
	
	Public Sub New(collection As IEnumerable(Of InventoryVoucherReport))
        MyBase.New(collection)
	End Sub

	Public Sub New(reader As IDataReader)
		' Defaults to closing the reader once its rows are used up.
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Builds one report per remaining row. The Finally block runs even if a report constructor
	''' throws. It closes the reader only when closeAfterRead is True and the reader is still open,
	''' so a caller passing False keeps the reader for further use.
	''' </summary>
	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
		Try
			While reader.Read
				Me.Add(New InventoryVoucherReport(reader, False))
			End While
		Finally
			If Not reader.IsClosed
				If closeAfterRead
					reader.Close
				End If
			End If
		End Try
	End Sub
	
	Public Sub New(table As DataTable)
		For Each row As DataRow In table.Rows
			Me.Add(New InventoryVoucherReport(row))
		Next
	End Sub
    
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function
    
    Public Overloads Function CreateReader() As MxBusinessObjectDataReader (Of InventoryVoucherReport)
		Return New MxBusinessObjectDataReader(Of InventoryVoucherReport)(Me, InventoryVoucherReport.ReaderPropertyInformation())
	End Function
	
	End Class

End Namespace
