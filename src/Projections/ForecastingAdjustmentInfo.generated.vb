Imports System.Collections.ObjectModel
Imports RENVATEC.Utilities
Imports Brinofen.Common.Util
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Messaging
Imports Brinofen.Common.ComponentModel
Imports Brinofen.Common.Exceptions
Imports Brinofen.Common.Messaging.Contracts
Imports System.Data
Imports Brinofen.Common.Data
Imports System.Xml.Serialization

Namespace Projections
	''' <summary>
	''' List of ForecastingAdjustmentInfo rows that can be loaded from a reader, bound through a
	''' data reader and copied per item.
	''' </summary>
	<Serializable()> _
	Public Class ForecastingAdjustmentInfoList
	Inherits List(Of ForecastingAdjustmentInfo)
	''' <summary>Initializes a new instance of the <see cref="ForecastingAdjustmentInfoList"/> class.</summary>
	Public Sub New()
		MyBase.New()
	End Sub
	
	''' <summary>Initializes a new instance of the <see cref="ForecastingAdjustmentInfoList"/> class from the collection supplied as a parameter.</summary>
	''' <param name="collection">A collection of <see cref="ForecastingAdjustmentInfo"/> objects.</param>
	Public Sub New(ByVal collection As IEnumerable(Of ForecastingAdjustmentInfo))
		MyBase.New(collection)
	End Sub
	
	''' <summary>Initializes a new instance of the <see cref="ForecastingAdjustmentInfoList"/> class from an <see cref="IDataReader"/>.</summary>
	''' <param name="reader">The <see cref="IDataReader"/></param>
	''' <remarks>This overload will close the supplied reader after reading.</remarks>
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub
	
	''' <summary>Initializes a new instance of the <see cref="ForecastingAdjustmentInfoList"/> class from an supplied <see cref="IDataReader"/></summary>
	''' <param name="reader">The <see cref="IDataReader"/> representing the data.</param>
	''' <param name="closeAfterRead">True if the reader should be closed after reading.</param>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		' Each row is built with closeAfterRead False so the shared reader stays open for the next
		' Read. No rows gives an empty list.
		Try
			While reader.Read
				Me.Add(New ForecastingAdjustmentInfo(reader, False))
			End While
		Finally
			' When closeAfterRead is False the reader is left open and the caller must close it.
			If Not reader.IsClosed Then
				If closeAfterRead Then reader.Close()
			End If
		End Try
	End Sub
	
	Public Function ToBaseList() As List(Of EntityBase)
		' The new list holds the same element objects, so adding or removing items there does not
		' change this list.
		Return New List(Of EntityBase)(Me.ToArray)
	End Function
	
	Public Function CreateReader() As MxBusinessObjectDataReader(Of ForecastingAdjustmentInfo)
		Return New MxBusinessObjectDataReader(Of ForecastingAdjustmentInfo)(Me, ForecastingAdjustmentInfo.ReaderPropertyInformation)
	End Function
	
	''' <summary>
	'''   Creates a copy (deep-copy) of the list.
	''' </summary>
	''' <returns>
	'''   A list equal to the source list, but not the same reference.
	''' </returns>
	Public Function Copy() As ForecastingAdjustmentInfoList
		Dim _copy As New ForecastingAdjustmentInfoList
		For Each _info As ForecastingAdjustmentInfo In Me
			' Each element is rebuilt through its copy constructor, so the copy never holds the
			' source's instances.
			_copy.Add(New ForecastingAdjustmentInfo(_info))
		Next
		Return _copy
	End Function
End Class
End Namespace
