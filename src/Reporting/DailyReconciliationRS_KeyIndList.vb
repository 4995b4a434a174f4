Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Data

Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Namespace Reporting
	''' <summary>
	''' Lightweight generic list for DailyReconciliationRS_KeyInd
	''' </summary>
	<Serializable()> _
	Public Class DailyReconciliationRS_KeyIndList
		Inherits List(Of DailyReconciliationRS_KeyInd)
		
		Public Sub New()
		End Sub
		
		''' <summary>
		''' overloaded constructor
		''' </summary>
		''' <param name="collection">Pass a collection to build the generic list</param>
		Public Sub New(ByVal collection As IEnumerable(Of DailyReconciliationRS_KeyInd))
			MyBase.New(collection)
		End Sub
		
		''' <summary>
		''' Initialize object from IDataReader and close it afterwards.
		''' </summary>
		''' <param name="reader"></param>
		Public Sub New(ByVal reader As IDataReader)
			Me.New(reader, True)
		End Sub
		
		''' <summary>
		''' Initialize object from IDataReader.
		''' </summary>
		''' <param name="reader"></param>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			Try
				Do While (reader.Read())
					' False keeps the reader open between rows. Each entity reads only the current
					' row.
					Me.Add(New DailyReconciliationRS_KeyInd(reader, False))
				Loop
			Finally
				' Close is skipped when the reader is already closed. A reader with no rows gives an
				' empty list.
				If (reader.IsClosed = False) Then
					If (closeAfterRead) Then
						reader.Close()
					End If
				End If
			End Try
		End Sub
		
		''' <summary>
		''' Initialize object from DataTable.
		''' </summary>
		''' <param name="table"></param>
		Public Sub New(ByVal table As DataTable)
			For Each row As DataRow In table.Rows
				' A row without an orderBy value gives an entity whose orderBy is Int32.MinValue.
				Me.Add(New DailyReconciliationRS_KeyInd(row))
			Next
		End Sub
		
		''' <summary>
		''' Returns a generic list of EntityBase.
		''' </summary>
		''' <returns></returns>
		Public Function ToBaseList() As List(Of EntityBase)
			' The new list holds the same entity references, so edits made through either list
			' reach the same objects.
			Return New List(Of EntityBase)(Me.ToArray())
		End Function
		
		''' <summary>
		''' Creates a MxBusinessObjectDataReader&lt;DailyReconciliationRS_KeyIndList&gt; object based on this
		''' collection of DailyReconciliationRS_KeyInd.  This is useful for when using a 
		''' CompositeDataProvider or a Transformer.
		''' </summary>
		''' <returns></returns>
		Public Function CreateReader() As MxBusinessObjectDataReader(Of DailyReconciliationRS_KeyInd)
			' The reader's columns come from ReaderPropertyInformation, in that order.
			Return New MxBusinessObjectDataReader(Of DailyReconciliationRS_KeyInd)(Me, DailyReconciliationRS_KeyInd.ReaderPropertyInformation())
		End Function
	End Class
End Namespace
