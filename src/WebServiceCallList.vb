Imports Brinofen.Common.Domain
Imports System.Data
Imports RENVATEC.Utilities

''' <summary>
''' Class used to represent a collection of WebServiceCall objects.
''' </summary>
<System.SerializableAttribute()> _
Public Class WebServiceCallList
	Inherits System.Collections.Generic.List(Of WebServiceCall)

	Public Sub New()
	End Sub

	''' <summary>
	''' Initializes a new instance of WebServiceCallList using the values in the collection
	''' </summary>
	''' <param name="collection">WebServiceCall values to be entered in the list</param>
	Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of WebServiceCall))
		MyBase.New(collection)
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Consumes every remaining row, adding one WebServiceCall per row with False as the second
	''' argument.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		Try
			While reader.Read()
				Me.Add(New WebServiceCall(reader, False))
			End While
		Finally
			' This constructor closes the reader only if it is still open and closeAfterRead is True.
			' With False the caller must close it.
			If reader.IsClosed = False Then
				If closeAfterRead = True Then reader.Close()
			End If
		End Try
	End Sub

	Public Function ToBaseList() As System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)
		' The new list holds the same element references, not copies.
		Return New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
	End Function
	
	''' <summary>
	''' Extends business object list to include a method for creating a data reader that 
	'''         meets the standards required by the framework
	''' </summary>
	''' <returns>A base data reader for the list</returns>
	Public Function CreateReader() As MxBusinessObjectDataReader(Of WebServiceCall)
		Return New MxBusinessObjectDataReader(Of WebServiceCall)(Me, WebServiceCall.ReaderPropertyInformation())
	End Function
End Class
