' Holds OracleLedgerExport items in a serializable list, loaded from an IDataReader, a DataTable
' or another sequence. The list can be handed on as EntityBase items or wrapped in an
' MxBusinessObjectDataReader using the item type's reader property information.
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace Welmera

<Serializable>
Public Class OracleLedgerExportList
    Inherits List(Of OracleLedgerExport)

    Public Sub New()
		MyBase.New
	End Sub
	
	Public Sub New(collection As IEnumerable(Of OracleLedgerExport))
        MyBase.New(collection)
	End Sub

	Public Sub New(reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Reads until Read returns False, adding one export per row. The Finally block then closes the
	''' reader only if it is still open and closeAfterRead is True. This also holds when an export
	''' constructor throws partway through.
	''' </summary>
	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
		Try
			While reader.Read
				Me.Add(New OracleLedgerExport(reader, False))
			End While
		Finally
			If Not reader.IsClosed
				If closeAfterRead
					reader.Close
				End If
			End If
		End Try
	End Sub
	
	''' <summary>
	''' Rows are taken in table order, one export each.
	''' </summary>
	Public Sub New(table As DataTable)
		For Each row As DataRow In table.Rows
			Me.Add(New OracleLedgerExport(row))
		Next
	End Sub
    
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function
    
    Public Overloads Function CreateReader() As MxBusinessObjectDataReader (Of OracleLedgerExport)
		Return New MxBusinessObjectDataReader(Of OracleLedgerExport)(Me, OracleLedgerExport.ReaderPropertyInformation())
	End Function
	
	End Class

End Namespace
