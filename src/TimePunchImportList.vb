''' <summary>
''' List of TimePunchImport objects.
''' </summary>
<Serializable()> _
Public Class TimePunchImportList
Inherits System.Collections.Generic.List(Of TimePunchImport)

	#Region "Constructors"

	''' <summary>
	''' Initializes a new instance of the <see cref="TimePunchImportList" /> class.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Initializes a new instance of the <see cref="TimePunchImportList" /> class.
	''' </summary>
	''' <param name="reader">Reader object for contructing the TimePunchImportList object.</param>
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Initializes a new instance of the <see cref="TimePunchImportList" /> class.
	''' </summary>
	''' <param name="reader">Reader object for contructing the TimePunchImportList object.</param>
	''' <param name="closeAfterRead">if set to <c>true</c> closes the reader object after contructing the object.</param>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		' Loop through the data using the data reader and add the data 
		' to the collection within this class
		Try
			Do While reader.Read
				' Each item is built with closeAfterRead False so the reader stays open for the
				' next row. Reading starts at the reader's current position, and an empty result
				' gives an empty list.
				Me.Add(New TimePunchImport(reader, False))
			Loop
		Finally
			'close the reader
			If Not reader.IsClosed Then
				If closeAfterRead Then reader.Close()
			End If
		End Try
	End Sub

	''' <summary>
	''' Initializes a new instance of the System.Collections.Generic.List@'1 class that contains elements copied from the specified collection and has sufficient capacity to accommodate the number of elements copied.
	''' </summary>
	''' <param name="collection">The System.Collections.Generic.IEnumerable@'1 whose elements are copied to the new list.</param>
	''' <exception cref="T:System.ArgumentNullException">collection is null.</exception>
	Public Sub New(ByVal collection As IEnumerable(Of TimePunchImport))
		MyBase.New(collection)
	End Sub

	''' <summary>
	''' Initializes a new instance of the <see cref="Brinofen.BusinessObjects.TimePunchImportList" /> class.
	''' </summary>
	''' <param name="table">The table.</param>
	Public Sub New(ByVal table As System.Data.DataTable)
		' One item per row, in row order. An empty table gives an empty list.
		For Each row As DataRow In table.Rows
			Me.Add(New TimePunchImport(row))
		Next
	End Sub


	#End Region

	#Region "Methods"

	''' <summary>
	''' Converts the list of entities to a list of base entities.
	''' </summary>
	''' <returns>List of EntityBaseObjects</returns>
	Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
		' The new list holds the same item references. Removing from it leaves this list as it
		' is, but edits to an item show in both.
		Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
	End Function

	''' <summary>
	''' Creates a reader for the data bound controls.
	''' </summary>
	Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of TimePunchImport)
		Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of TimePunchImport)(Me, TimePunchImport.ReaderPropertyInformation)
	End Function

	''' <summary>
	''' Duplicates the current list to a new list.
	''' </summary>
	Public Function Copy() As TimePunchImportList
		Dim list As New TimePunchImportList
		For Each punch In Me
			list.Add(New TimePunchImport(punch))
		Next
		Return list
	End Function

	#End Region

End Class
