Imports Brinofen.Common.Domain

''' <summary>
''' List of ExportEntityAccSystemRoleMapping objects.
''' </summary>
<Serializable()> _
Public Class ExportEntityAccSystemRoleMappingList
   Inherits System.Collections.Generic.List(Of ExportEntityAccSystemRoleMapping)

#Region "Constructors"

	''' <summary>
	''' Initializes a new instance of the <see cref="ExportEntityAccSystemRoleMappingList" /> class.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Initializes a new instance of the <see cref="ExportEntityAccSystemRoleMappingList" /> class.
	''' </summary>
	''' <param name="reader">Reader object for contructing the ExportEntityAccSystemRoleMappingList object.</param>
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Initializes a new instance of the <see cref="ExportEntityAccSystemRoleMappingList" /> class.
	''' </summary>
	''' <param name="reader">Reader object for contructing the ExportEntityAccSystemRoleMappingList object.</param>
	''' <param name="closeAfterRead">if set to <c>true</c> closes the reader object after contructing the object.</param>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		' Loop through the data using the data reader and add the data 
		' to the collection within this class
		Try
			Do While reader.Read
				' closeAfterRead False keeps the reader open between rows. Each mapping reads only
				' the current row.
				Me.Add(New ExportEntityAccSystemRoleMapping(reader, False))
			Loop
		Finally
			' Closed only when requested and not already closed. Otherwise the caller still owns
			' the reader.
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
	Public Sub New(ByVal collection As IEnumerable(Of ExportEntityAccSystemRoleMapping))
		MyBase.New(collection)
	End Sub

#End Region

#Region "Methods"

	''' <summary>
	''' Converts the list of entities to a list of base entities.
	''' </summary>
	''' <returns>List of EntityBaseObjects</returns>
	Public Function ToBaseList() As List(Of EntityBase)
		' The new list holds the same item references, so edits to an item show in both lists.
		Return New List(Of EntityBase)(Me.ToArray)
	End Function

	''' <summary>
	''' Creates a reader for the data bound controls.
	''' </summary>
	Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ExportEntityAccSystemRoleMapping)
		' Columns come from ExportEntityAccSystemRoleMapping.ReaderPropertyInformation, so
		' only its eight listed properties reach bound controls.
		Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ExportEntityAccSystemRoleMapping)(Me, ExportEntityAccSystemRoleMapping.ReaderPropertyInformation)
	End Function

	''' <summary>
	''' Duplicates the current list to a new list.
	''' </summary>
	Public Function Copy() As ExportEntityAccSystemRoleMappingList
		Dim list As New ExportEntityAccSystemRoleMappingList
		For Each item As ExportEntityAccSystemRoleMapping In Me
			' The copy constructor copies all eight fields into a new instance, so editing a
			' copied item leaves the original unchanged.
			list.Add(New ExportEntityAccSystemRoleMapping(item))
		Next
		Return list
	End Function

#End Region

End Class
