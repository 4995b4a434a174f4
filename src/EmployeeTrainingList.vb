' Loads training rows from a data reader into a list. It can also return a base-typed snapshot, a
' reader over its items, or a copy with cloned rows.
Imports System.Collections.Generic
Imports System
Imports System.Data
Imports RENVATEC.Utilities

<Serializable()> _
Public Class EmployeeTrainingList
	Inherits List(Of EmployeeTraining)

#Region " Constructor Region "

	Public Sub New()
	End Sub

	Public Sub New(reader As System.Data.IDataReader)

		Me.New(reader, True)

	End Sub

	''' <summary>
	''' Rows are built with False so no entity closes the reader inside the loop. The Finally closes
	''' it when closeAfterRead is set and the reader is still open, even after an exception.
	''' </summary>
	Public Sub New(reader As System.Data.IDataReader, closeAfterRead As Boolean)

		Try
			While reader.Read()
				MyBase.Add(New EmployeeTraining(reader, False))
			End While
		Finally
			If Not reader.IsClosed Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try

	End Sub

#End Region

#Region " ToBaseList "

	Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
		' ToArray copies the item references, so later adds or removes on either list do not reach
		' the other.
		Return New List(Of Brinofen.Common.Domain.EntityBase)(ToArray())
	End Function
#End Region

#Region " CreateReader Method "
	Public Function CreateReader() As MxBusinessObjectDataReader(Of EmployeeTraining)
		Return New MxBusinessObjectDataReader(Of EmployeeTraining)(CType(Me, IList(Of EmployeeTraining)), EmployeeTraining.ReaderPropertyInformation())
	End Function
#End Region

	Public Function Copy() As EmployeeTrainingList

		Dim result As New EmployeeTrainingList()
		For Each obj As EmployeeTraining In Me
			' Cloned through the copy constructor, so edits to the copy leave the original
			' untouched.
			result.Add(New EmployeeTraining(obj))
		Next

		Return result

	End Function

End Class
