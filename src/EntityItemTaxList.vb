Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

''' <summary>
''' A list of entity item tax objects
''' </summary>
<Serializable()>
Public Class EntityItemTaxList
	Inherits List(Of EntityItemTax)
	#Region "Constructors"
	''' <summary>
	''' Constructor
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Constructor that takes in an enumeration of items
	''' </summary>
	''' <param name="collection">IEnumerable</param>
	Public Sub New(collection As IEnumerable(Of EntityItemTax))
		MyBase.New(collection)
	End Sub

	''' <summary>
	''' Constructor that takes in a DataReader
	''' </summary>
	''' <param name="reader">DataReader</param>
	Public Sub New(reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Constructor that takes in a DataReader
	''' </summary>
	''' <param name="reader">DataReader</param>
	''' <param name="closeAfterRead">Should the reader be closed after reading</param>
	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
		' Builds one entity per remaining row. With no rows the list stays empty, and
		' closeAfterRead False keeps the reader open across iterations.
		Try
			Do While reader.Read()
				Add(New EntityItemTax(reader, False))
			Loop
		Finally
			If Not reader.IsClosed Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

	''' <summary>
	''' Constructor that takes in a DataTable
	''' </summary>
	''' <param name="table">DataTable</param>
	Public Sub New(table As DataTable)
		' Every row in the table's Rows collection becomes one entity. There is no reader to
		' close here.
		For Each row As DataRow In table.Rows
			Add(New EntityItemTax(row))
		Next
	End Sub
#End Region

#Region "Public Methods"
	''' <summary>
	''' Converts items to a list of EntityBase objects
	''' </summary>
	''' <returns>List of EntityBase objects</returns>
	Public Function ToBaseList() As List(Of EntityBase)
		Return New List(Of EntityBase)(ToArray())
	End Function

	''' <summary>
	''' Creates a data reader representation of the objects in this collection.
	''' </summary>
	''' <returns>MxBusinessObjectDataReader(Of EntityItemTax)</returns>
	Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityItemTax)
		' The list itself is passed to the reader, not a copy, and the columns come from
		' EntityItemTax.ReaderPropertyInformation.
		Return New MxBusinessObjectDataReader(Of EntityItemTax)(CType(Me, IList(Of EntityItemTax)), EntityItemTax.ReaderPropertyInformation())
	End Function
#End Region

End Class
