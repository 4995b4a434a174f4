' Collects delivery-channel lookup entries, one per reader row, and offers three views of them. It
' can return an EntityBase-typed list, a data reader over the items using the entity's reader
' property set, and a copy whose items are new instances.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Security
Imports System.Web.HttpUtility

Namespace Sales
''' ----------------------------------------------------------------------------
''' <summary>
''' List of PriceTemplateDeliveryChannelType
''' </summary>
''' -----------------------------------------------------------------------------
<Serializable()> _
Public Class PriceTemplateDeliveryChannelTypeList
	Inherits List(Of PriceTemplateDeliveryChannelType)

#Region "Constructors"

	Public Sub New()

	End Sub


	Public Sub New(reader As IDataReader)
		Me.New(reader, True)
	End Sub


	''' <summary>
	''' Each item is built with closeAfterRead False, so the loop keeps the reader open. The Finally
	''' block then closes it only when closeAfterRead is True, including when building an item
	''' throws.
	''' </summary>
	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
		Try
			While reader.Read()
				Me.Add(New PriceTemplateDeliveryChannelType(reader, False))
			End While
		Finally
			If Not reader.IsClosed Then
				If closeAfterRead Then reader.Close()
			End If
		End Try
	End Sub

#End Region

#Region "ToBaseList"

	Public Function ToBaseList() As List(Of EntityBase)
		' The new list holds the same item objects, upcast to EntityBase, not copies.
		Return New List(Of EntityBase)(Me.ToArray())
	End Function

#End Region

#Region "CreateReader"

	Public Function CreateReader() As MxBusinessObjectDataReader(Of PriceTemplateDeliveryChannelType)
		Return New MxBusinessObjectDataReader(Of PriceTemplateDeliveryChannelType)(Me, PriceTemplateDeliveryChannelType.ReaderPropertyInformation())
	End Function

#End Region

#Region "Copy"

	''' <summary>
	''' Shadows the inherited member. Each item goes through the copy constructor, so the new list
	''' holds separate instances, and edits to them do not affect the originals.
	''' </summary>
	Public Shadows Function Copy() As PriceTemplateDeliveryChannelTypeList
		Dim newList As New PriceTemplateDeliveryChannelTypeList
		For Each item As PriceTemplateDeliveryChannelType In Me
			newList.Add(New PriceTemplateDeliveryChannelType(item))
		Next
		Return newList
	End Function

#End Region
End Class
End Namespace
