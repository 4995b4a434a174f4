Imports System.Data

Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

#Region " Generated on 4/13/2007   19:35 "
<Serializable()> _
Public Class EmployeePromotionGradeList
	Inherits System.Collections.Generic.List(Of EmployeePromotionGrade)

	Public Sub New()
	End Sub

	Public Sub New(reader As IDataReader)
		Me.New(reader, True)
	End Sub
	''' <summary>
	''' Each row is read with closeAfterRead False. The reader is closed at the end only when
	''' closeAfterRead is True. An empty reader gives an empty list.
	''' </summary>
	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
		Try
			While reader.Read()
				Me.Add(New EmployeePromotionGrade(reader, False))
			End While
		Finally
			If Not reader.IsClosed Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

#Region "ToBaseList"

	''' <summary>
	''' Same instances, typed as EntityBase. No copies are made.
	''' </summary>
	Public Function ToBaseList() As System.Collections.Generic.List(Of EntityBase)
		Return New System.Collections.Generic.List(Of EntityBase)(Me.ToArray())
	End Function

#End Region

#Region "CreateReader"

	''' <summary>
	''' Returns an <see cref="System.Data.IDataReader">IDataReader</see> that wraps
	''' the contents of the current collection.  This can be used as a generic
	''' method of accessing the data within the class.
	''' </summary>
	Public Function CreateReader() As MxBusinessObjectDataReader(Of EmployeePromotionGrade)
		Return New MxBusinessObjectDataReader(Of EmployeePromotionGrade)(Me, EmployeePromotionGrade.ReaderPropertyInformation())
	End Function

#End Region

#Region "Copy"

	''' <summary> 
	''' Copies the current collection to a new collection
	''' </summary>
	Public Function Copy() As EmployeePromotionGradeList
		Dim l As EmployeePromotionGradeList = New EmployeePromotionGradeList

		For Each item As EmployeePromotionGrade In Me
			' The copy constructor fills each new item through its setters. So each new item
			' raises change notifications for values that differ from the defaults.
			l.Add(New EmployeePromotionGrade(item))
		Next

		Return l
	End Function

#End Region

End Class
#End Region
