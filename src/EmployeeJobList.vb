' Loads EmployeeJob entities from each row of an IDataReader. It can widen them to EntityBase or
' wrap them in a data reader built from EmployeeJob.ReaderPropertyInformation.
Imports System.Data

Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class EmployeeJobList
	Inherits System.Collections.Generic.List(Of EmployeeJob)

	Public Sub New()
	End Sub

	Public Sub New(reader As IDataReader)
		Me.New(reader, True)
	End Sub

	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
		Try
			While reader.Read()
				Me.Add(New EmployeeJob(reader, False))
			End While
		Finally
			' Closes the reader only when asked to and still open, including after an exception
			' thrown while reading rows.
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

	Public Function CreateReader() As MxBusinessObjectDataReader(Of EmployeeJob)
		Return New MxBusinessObjectDataReader(Of EmployeeJob)(Me, EmployeeJob.ReaderPropertyInformation())
	End Function

End Class
