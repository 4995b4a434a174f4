Imports System.Collections.Generic
Imports System.Data

Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data



Namespace Mobile
	<Serializable()> _
	Public Class MobileCheckedListClientList
		Inherits List(Of MobileCheckedListClient)

#Region "Constructors"

		''' <summary>
		''' Constructor.
		''' </summary>
		Public Sub New()
			MyBase.New
		End Sub

#End Region

#Region "Methods"

		''' <summary>
		''' Converts to a <see cref="List"/> of <see cref="MxBusinessObject"/>.
		''' </summary>
		Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
			' Builds a new list that holds the same element references, so adding or removing
			' items in the result leaves this list unchanged.
			Return New List(Of MxBusinessObject)(Me.ToArray())
		End Function

		''' <summary>
		''' Creates an implementation of <see cref="MxBusinessObjectDataReader(Of T)"/>
		''' to allow for reading data from the properties of <see cref="MobileCheckedListClientList"/> 
		''' through the <see cref="IDataReader"/> interface.
		''' </summary>
		Public Function CreateReader() As MxBusinessObjectDataReader(Of MobileCheckedListClient)
			' Reader columns come from MobileCheckedListClient.ReaderPropertyInformation, so they
			' follow that class's property list.
			Return New MxBusinessObjectDataReader(Of MobileCheckedListClient)(Me, MobileCheckedListClient.ReaderPropertyInformation())
		End Function

#End Region

	End Class

End Namespace
