' Collects Employee entities from the rows of an IDataReader or from another sequence. It can
' widen them to EntityBase, wrap them in a data reader built from
' Employee.ReaderPropertyInformation, or copy them.
Imports System.Data

Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

<Serializable()>
Public Class EmployeeList
	Inherits List(Of Employee)

	Public Sub New()
	End Sub

	Public Sub New(collection As IEnumerable(Of Employee))
		MyBase.New(collection)
	End Sub

	Public Sub New(reader As IDataReader)
		Me.New(reader, True)
	End Sub
	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
		Try
			While reader.Read()
				Me.Add(New Employee(reader, False))
			End While
		Finally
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

	Public Function CreateReader() As MxBusinessObjectDataReader(Of Employee)
		Return New MxBusinessObjectDataReader(Of Employee)(Me, Employee.ReaderPropertyInformation())
	End Function

	''' <summary>
	''' Each copy is built by the Employee constructor that takes another Employee, so the new list
	''' holds new objects rather than the same references.
	''' </summary>
	Public Function Copy() As EmployeeList
		Dim l As New EmployeeList
		For Each item As Employee In Me
			l.Add(New Employee(item))
		Next
		Return l
	End Function
	

End Class
