Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities


   ''' <summary>
   ''' The WeekSalesCalculationsList class is a generic collection of WeekSalesCalculations BusinessObjects.
   ''' </summary>
   ''' <remarks>
   ''' <version>1.0.0</version>
   ''' </remarks>
<Serializable()> _
Public Class WeekSalesCalculationsList
	Inherits List(Of WeekSalesCalculations)

#Region "WeekSalesCalculations constructors"
	''' <summary>
	''' Initializes a new instance of the WeekSalesCalculationsList 
	''' </summary>
	''' <remarks>
	''' </remarks>
	Public Sub New()
	End Sub

	''' <summary>
	''' Initializes a new instance of the WeekSalesCalculationsList class with the specified collection.
	''' </summary>
	''' <remarks>
	''' </remarks>
	Public Sub New(ByVal collection As IEnumerable(Of WeekSalesCalculations))
		MyBase.New(collection)
	End Sub

	''' <summary>
	''' Initializes a new instance of the WeekSalesCalculationsList from the result of the MxBusinessObject data reader.
	''' </summary>
	''' <remarks>
	''' </remarks>
	Public Sub New(ByVal reader As IDataReader)
		' This form always closes the reader after the last row.
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Initializes a new instance of the WeekSalesCalculationsList class from the result of the data reader.
	''' </summary>
	''' <remarks>
	''' </remarks>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		Try
			While reader.Read()
				' Each row is built with False so it never closes the shared reader. The list
				' closes it once, after the last row.
				Me.Add(New WeekSalesCalculations(reader, False))
			End While
		Finally
			' Closing is skipped when the reader is already closed, or when the caller keeps
			' ownership by passing False.
			If Not (reader.IsClosed()) Then
				If (closeAfterRead) Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

	''' <summary>
	''' Initializes a new instance of the WeekSalesCalculationsList class from the result of the data table.
	''' </summary>
	''' <remarks>
	''' </remarks>
	Public Sub New(ByVal table As DataTable)
		' An empty table gives an empty list.
		For Each row As DataRow In table.Rows
			Me.Add(New WeekSalesCalculations(row))
		Next
	End Sub

#End Region

	''' <summary>
	''' Type converter to the List of Domain.EntityBase
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function ToBaseList() As List(Of EntityBase)
		' Only the list is new. It holds the same item instances as this list.
		Return New List(Of EntityBase)(Me.ToArray())
	End Function

	Public Function CreateReader() As MxBusinessObjectDataReader(Of WeekSalesCalculations)
		' Rows expose only the columns named by ReaderPropertyInformation.
		Return New MxBusinessObjectDataReader(Of WeekSalesCalculations)(Me, WeekSalesCalculations.ReaderPropertyInformation)
	End Function

	''' <summary>
	''' Returns a deep copy of this WeekSalesCalculationsList.  The children are also deep copied.
	''' </summary>
	''' <returns></returns>
	''' <remarks>Generated</remarks>
	Public Function Copy() As WeekSalesCalculationsList
		Dim copyList As New WeekSalesCalculationsList
		For Each item As WeekSalesCalculations In Me
			' Each item goes through its copy constructor, so editing a copied item leaves the
			' original unchanged.
			copyList.Add(New WeekSalesCalculations(item))
		Next
		Return copyList
	End Function
End Class
