' Loads promotion-grade detail rows from a data reader into a list. It also returns the rows as a
' base-typed list, as a reader over the items, or as a copy with cloned items.
Imports System.Collections.Generic
Imports System
Imports System.Data
Imports RENVATEC.Utilities

<Serializable()> _
Public Class EmployeePromotionGradeDetailList
	Inherits List(Of EmployeePromotionGradeDetail)

#Region " Constructor Region "

	Public Sub New()
	End Sub

	Public Sub New(reader As System.Data.IDataReader)

		Me.New(reader, True)

	End Sub

	''' <summary>
	''' The Finally closes the reader only when closeAfterRead is set and the reader is still open,
	''' even if a row throws. Rows are built with False so no entity closes the reader mid-loop, and
	''' an empty reader gives an empty list.
	''' </summary>
	Public Sub New(reader As System.Data.IDataReader, closeAfterRead As Boolean)

		Try
			While reader.Read()
				MyBase.Add(New EmployeePromotionGradeDetail(reader, False))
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
		' ToArray snapshots the items: both lists hold the same objects, but later adds or removes
		' on one list do not reach the other.
		Return New List(Of Brinofen.Common.Domain.EntityBase)(ToArray())
	End Function
#End Region

#Region " CreateReader Method "
	Public Function CreateReader() As MxBusinessObjectDataReader(Of EmployeePromotionGradeDetail)
		Return New MxBusinessObjectDataReader(Of EmployeePromotionGradeDetail)(CType(Me, IList(Of EmployeePromotionGradeDetail)), EmployeePromotionGradeDetail.ReaderPropertyInformation())
	End Function
#End Region

	Public Function Copy() As EmployeePromotionGradeDetailList

		Dim result As New EmployeePromotionGradeDetailList()
		For Each obj As EmployeePromotionGradeDetail In Me
			' Cloned through the copy constructor; every field is a value type or an immutable
			' String, so editing a copy leaves the original unchanged.
			result.Add(New EmployeePromotionGradeDetail(obj))
		Next

		Return result

	End Function

End Class
