' Collects EmployeeImport entities from the rows of an IDataReader or from another sequence. It
' can copy each item into a new list, widen the items to EntityBase, or expose them again as a
' data reader.
Imports System.Data

Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

<Serializable()>
Public Class EmployeeImportList
	Inherits List(Of EmployeeImport)

	Public Sub New()
	End Sub

	Public Sub New(collection As IEnumerable(Of EmployeeImport))
		MyBase.New(collection)
	End Sub

	Public Sub New(reader As IDataReader)
		' The one-argument form always asks for the reader to be closed after loading.
		Me.New(reader, True)
	End Sub
	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
		Try
			While reader.Read()
				Me.Add(New EmployeeImport(reader, False))
			End While
		Finally
			' Runs even when loading a row throws. With closeAfterRead False, the caller keeps the
			' open reader and must close it.
			If Not reader.IsClosed Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

	Public Function ToBaseList() As List(Of EntityBase)
		Return New System.Collections.Generic.List(Of EntityBase)(Me.ToArray())
	End Function

	Public Function CreateReader() As MxBusinessObjectDataReader(Of EmployeeImport)
		Return New MxBusinessObjectDataReader(Of EmployeeImport)(Me, EmployeeImport.ReaderPropertyInformation())
	End Function

	Public Function Copy() As EmployeeImportList
		Dim l As New EmployeeImportList
		For Each item As EmployeeImport In Me
			l.Add(New EmployeeImport(item))
		Next
		Return l
	End Function
	

End Class
