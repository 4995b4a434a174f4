Imports Brinofen.Common.Exceptions
Imports System.Web
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports Brinofen.BusinessObjects.Validation

<Serializable()> _
Public Class UnitOfMeasureList
	Inherits Generic.List(Of UnitOfMeasure)

#Region " Constructors "

	''' <summary>
	''' Creates a new, empty <see cref="UnitOfMeasureList"/> instance.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Creates a new <see cref="UnitOfMeasureList"/> instance containing the items from the specified collection of <see cref="UnitOfMeasure"/> objects.
	''' </summary>
	''' <param name="collection"></param>
	Public Sub New(ByVal collection As IEnumerable(Of UnitOfMeasure))
		MyBase.New(collection)
	End Sub

	''' <summary>
	''' Creates a new <see cref="UnitOfMeasureList"/> instance containing the data loaded from the specified <see cref="IDataReader"/>.
	''' </summary>
	''' <param name="reader">IDataReader containing the data to load for the UnitOfMeasureList.</param>
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Creates a new <see cref="UnitOfMeasureList"/> instance containing the data loaded from the specified <see cref="IDataReader"/>.
	''' </summary>
	''' <param name="reader">IDataReader containing the data to load for the UnitOfMeasureList.</param>
	''' <param name="closeAfterRead">If True, the DataReader will be Closed after the read; if False, the DataReader will be advanced to the Next row after the read.</param>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		Try
			Do While reader.Read()
				' Each item reads the current row without closing, so the loop can continue.
				' closeAfterRead only decides whether the reader is closed once it is exhausted.
				Me.Add(New UnitOfMeasure(reader, False))
			Loop
		Finally
			If Not reader.IsClosed Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

	Public Sub New(ByVal table As DataTable)
		' Missing columns load as Int16.MinValue or Nothing through the row constructor. No
		' reader is involved, and an empty table gives an empty list.
		For Each row As DataRow In table.Rows
			Me.Add(New UnitOfMeasure(row))
		Next
	End Sub

	Public Function ToBaseList() As List(Of EntityBase)
		' The new list holds the same UnitOfMeasure references, typed as EntityBase.
		Return New List(Of EntityBase)(Me.ToArray())
	End Function

#End Region

#Region " Public Interface "

	''' <summary>
	''' Returns a new <see cref="MxBusinessObjectDataReader(Of UnitOfMeasure)"/> object containing the data from the current instance of BusinessObjectList.
	''' </summary>
	''' <returns></returns>
	Public Function CreateReader() As MxBusinessObjectDataReader(Of UnitOfMeasure)
		' The column set comes from ReaderPropertyInformation, which here is every property.
		Return New MxBusinessObjectDataReader(Of UnitOfMeasure)(Me, UnitOfMeasure.ReaderPropertyInformation)
	End Function

#End Region

End Class
