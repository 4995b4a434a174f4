Imports System.Collections.ObjectModel
Imports RENVATEC.Utilities
Imports Brinofen.Common.Util
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Messaging
Imports Brinofen.Common.Exceptions
Imports System.Data
Imports Brinofen.Common.Data
Imports System.Xml.Serialization

Namespace Projections
''' <summary>Represents a list of <see cref="ItemSalesItemRelationship" /> objects.</summary>
<Serializable()> _
Public Class ItemSalesItemRelationshipList
	Inherits List(Of ItemSalesItemRelationship)

	''' <summary>Initializes a new instance of  <see cref="ItemSalesItemRelationshipList" /></summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>Initializes a new instance of the the <see cref="ItemSalesItemRelationshipList" /> class from the collection specified.</summary>
	''' <param name="collection">An <see cref="IEnumerable" /> collection of <see cref="ItemSalesItemRelationship" /> objects.</param>
	Public Sub New(ByVal collection As IEnumerable(Of ItemSalesItemRelationship))
		MyBase.New(collection)
	End Sub

	''' <summary>Initializes a new instance of <see cref="ItemSalesItemRelationshipList" /></summary>
	''' <param name="reader">The <see cref="IDataReader" /> representing the data.</param>
	''' <remarks>This method automatically closes the reader.</remarks>
	Public Sub New(ByVal reader As IDataReader)
		' This overload always closes the reader after the last row.
		Me.New(reader, True)
	End Sub

	''' <summary>Initializes a new instance of <see cref="ItemSalesItemRelationshipList" /></summary>
	''' <param name="reader">The <see cref="IDataReader" /> representing the data.</param>
	''' <param name="closeAfterRead">True if the reader should be closed after reading.</param>
	''' <remarks>This method optionally closes the reader.</remarks>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

		' Each row is built with closeAfterRead False; closing per row would end the reader before
		' the next Read. An empty result gives an empty list.
		Try
			While reader.Read
				Me.Add(New ItemSalesItemRelationship(reader, False))
			End While
		Finally
			' With closeAfterRead False the caller keeps the open reader and must close it.
			If Not reader.IsClosed Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try

	End Sub

	''' <summary>Converts the list to its base generic type.</summary>
	''' <returns>A list of <see cref="EntityBase" /> objects.</returns>
	Public Function ToBaseList() As List(Of EntityBase)
		' A new list over the same element objects, so membership changes there do not affect this
		' list, but property changes on its elements do.
		Return New List(Of EntityBase)(Me.ToArray)
	End Function

	''' <summary>Returns an <see cref="MxBusinessObjectDataReader" /> better suited for use in data binding.</summary>
	Public Function CreateReader() As MxBusinessObjectDataReader(Of ItemSalesItemRelationship)
		Return New MxBusinessObjectDataReader(Of ItemSalesItemRelationship)(Me, ItemSalesItemRelationship.ReaderPropertyInformation)
	End Function
	
	''' <summary>
	'''   Creates a copy (deep-copy) of the list.
	''' </summary>
	''' <returns>
	'''   A list equal to the source list, but not the same reference.
	''' </returns>
	Public Function Copy() As ItemSalesItemRelationshipList
		Dim _copy As New ItemSalesItemRelationshipList
		For Each _info As ItemSalesItemRelationship In Me
			' Each copy goes through the copy constructor's setters. The new elements share only
			' strings with the source, and strings cannot be changed in place, so edits to a copy
			' never reach the source.
			_copy.Add(New ItemSalesItemRelationship(_info))
		Next
		Return _copy
	End Function

End Class
End Namespace
