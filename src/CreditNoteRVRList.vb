' Gathers CreditNoteRVR records from a data reader, a DataTable or an existing collection, and
' hands them back as a base-entity list or as a reader over the list.
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports System, System.Data, System.Data.SqlClient, System.Text, System.Web

<Serializable()>
Public Class CreditNoteRVRList
	Inherits List(Of CreditNoteRVR)
	
	Public Sub New()
		MyBase.New()
	End Sub
	
	Public Sub New(collection As  IEnumerable(Of CreditNoteRVR))
		MyBase.New(collection)
	End Sub
	
	Public Sub New(reader As IDataReader)
		Me.New(reader, true)
	End Sub
	''' <summary>
	''' Rows are read forward to the end. Each entity gets False, so it never closes the reader
	''' mid-loop. The Finally closes the reader once, even after an exception, but only when
	''' closeAfterRead is True.
	''' </summary>
	Public Sub New(reader As IDataReader, closeAfterRead as Boolean)

		Try
			While reader.Read()
				Me.Add(New CreditNoteRVR (reader, False))
			End While
		Finally
			If Not reader.IsClosed
				If closeAfterRead
					reader.Close()
				End If
			End If
		End Try
	End Sub
	
	Public Sub New(table As DataTable)
		For Each row As DataRow In table.Rows
			Me.Add(New CreditNoteRVR(row))
		Next row
	End Sub
	
	Public Function ToBaseList() As List(Of EntityBase)
		Return New List(Of EntityBase)(Me.ToArray())
	End Function

	Public Function CreateReader() As MxBusinessObjectDataReader(Of CreditNoteRVR)
		Return New MxBusinessObjectDataReader(Of CreditNoteRVR)(Me, CreditNoteRVR.ReaderPropertyInformation())
	End Function
End Class
