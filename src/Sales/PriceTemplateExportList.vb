' Holds PriceTemplateExport records read from a data reader, one per row. It can return them as an
' EntityBase list, as a data reader built from PriceTemplateExport's reader properties, or as a
' copy.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Security
Imports System.Web.HttpUtility


Namespace Sales
''' ----------------------------------------------------------------------------
''' <summary>
''' List of PriceTemplateExport
''' </summary>
''' -----------------------------------------------------------------------------
<Serializable()> _
Public Class PriceTemplateExportList
	Inherits List(Of PriceTemplateExport)


#Region "Constructors"

	Public Sub New()

	End Sub


	Public Sub New(reader As IDataReader)
		Me.New(reader, True)
	End Sub


	''' <summary>
	''' Items are built with closeAfterRead False, so only this loop advances the reader. The
	''' Finally block closes the reader only when asked, even after an exception.
	''' </summary>
	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
		Try
			While reader.Read()
				Me.Add(New PriceTemplateExport(reader, False))
			End While
		Finally
			If Not reader.IsClosed Then
				If closeAfterRead Then reader.Close()
			End If
		End Try
	End Sub

#End Region

#Region "ToBaseList"

	''' <summary>
	''' Upcasts into a new list that holds the same record objects.
	''' </summary>
	Public Function ToBaseList() As List(Of EntityBase)
		Return New List(Of EntityBase)(Me.ToArray())
	End Function

#End Region

#Region "CreateReader"

	Public Function CreateReader() As MxBusinessObjectDataReader(Of PriceTemplateExport)
		Return New MxBusinessObjectDataReader(Of PriceTemplateExport)(Me, PriceTemplateExport.ReaderPropertyInformation())
	End Function

#End Region

#Region "Copy"

	''' <summary>
	''' Each record is rebuilt by the copy constructor, but its SalesItemPrices list is still shared
	''' between the original and the copy.
	''' </summary>
	Public Shadows Function Copy() As PriceTemplateExportList
		Dim newList As New PriceTemplateExportList
		For Each item As PriceTemplateExport In Me
			newList.Add(New PriceTemplateExport(item))
		Next
		Return newList
	End Function

#End Region

	
End Class
End Namespace
