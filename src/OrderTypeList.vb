' Gathers OrderType entities from an IDataReader and returns them as an EntityBase list, as a
' reader over OrderType.ReaderPropertyInformation, or as a new list of copies.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class OrderTypeList : Inherits List(Of OrderType)
#Region "Constructors"
	Public Sub New()
		MyBase.New()
	End Sub
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub
	''' <summary>
	''' The Finally block closes the reader only when closeAfterRead is True, including when an item
	''' fails partway through the loop.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		Try
			While (reader.Read())
				Me.Add(New OrderType(reader, False))
			End While
		Finally
			If Not reader.IsClosed Then
				If closeAfterRead Then reader.Close()
			End If
		End Try
	End Sub
#End Region

#Region "List Methods"
	Public Function ToBaseList() As List(Of EntityBase)
		Return New List(Of EntityBase)(Me.ToArray())
	End Function

	Public Function CreateReader() As MxBusinessObjectDataReader(Of OrderType)
		Return New MxBusinessObjectDataReader(Of OrderType)(Me, OrderType.ReaderPropertyInformation())
	End Function

	''' <summary>
	''' Builds each element anew through OrderType's one-argument constructor instead of sharing the
	''' original items.
	''' </summary>
	Public Function Copy() As OrderTypeList
		Dim _list As New OrderTypeList()
		For Each _item As OrderType In Me
			_list.Add(New OrderType(_item))
		Next
		Return _list
	End Function
#End Region
End Class
