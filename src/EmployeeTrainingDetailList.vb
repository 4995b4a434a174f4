' Loads training-detail rows from a data reader into a list. It can also return a base-typed
' snapshot, a reader over its own items, or a copy with each row cloned.
Imports System.Collections.Generic
Imports System
Imports System.Data
Imports RENVATEC.Utilities

<Serializable()> _
Public Class EmployeeTrainingDetailList
	Inherits List(Of EmployeeTrainingDetail)

#Region " Constructor Region "

	Public Sub New()
	End Sub

	Public Sub New(reader As System.Data.IDataReader)

		Me.New(reader, True)

	End Sub

	''' <summary>
	''' Each row is built with False so the reader stays open through the loop. The Finally closes
	''' it only if closeAfterRead is set and it is still open, even when a row throws, and an empty
	''' reader leaves the list empty.
	''' </summary>
	Public Sub New(reader As System.Data.IDataReader, closeAfterRead As Boolean)

		Try
			While reader.Read()
				MyBase.Add(New EmployeeTrainingDetail(reader, False))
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
		' The new list shares the same objects, but adding or removing items later affects only
		' one of the two lists.
		Return New List(Of Brinofen.Common.Domain.EntityBase)(ToArray())
	End Function
#End Region

#Region " CreateReader Method "
	Public Function CreateReader() As MxBusinessObjectDataReader(Of EmployeeTrainingDetail)
		Return New MxBusinessObjectDataReader(Of EmployeeTrainingDetail)(CType(Me, IList(Of EmployeeTrainingDetail)), EmployeeTrainingDetail.ReaderPropertyInformation())
	End Function
#End Region

	Public Function Copy() As EmployeeTrainingDetailList

		Dim result As New EmployeeTrainingDetailList()
		For Each obj As EmployeeTrainingDetail In Me
			' Every field is a value type or a String, so a cloned item shares no mutable state
			' with the original.
			result.Add(New EmployeeTrainingDetail(obj))
		Next

		Return result

	End Function

End Class
