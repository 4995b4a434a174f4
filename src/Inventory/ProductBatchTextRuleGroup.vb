' Wraps one InventoryItemPanCountList, exposed as BatchCounts, in a rule group derived from
' RuleGroupBase. Replacing the list through the setter clears the cached Items dictionary and
' raises OnPropertyChanged. Editing the current list in place does neither, because the setter
' compares lists by reference. The dictionary constructor and the shared Empty instance both start
' from a new empty list.
Option Strict On

Imports System.Xml.Serialization
Imports Brinofen.BusinessObjects.BaseSystem.Rules
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

Namespace Inventory

	<Serializable()> _
	Public Class ProductBatchTextRuleGroup
		Inherits RuleGroupBase

#Region " Properties "

		Dim _batchCounts As New InventoryItemPanCountList
		Public Overridable Property BatchCounts() As InventoryItemPanCountList
			Get
				Return _batchCounts
			End Get
			Set(ByVal Value As InventoryItemPanCountList)
				' A different list object counts as a change even if its rows are equal. Nothing
				' over a list, or a list over Nothing, also counts as a change.
				If _batchCounts Is Nothing AndAlso Not Value Is Nothing OrElse Not Value Is Nothing AndAlso Not _batchCounts.Equals(Value) OrElse Value Is Nothing AndAlso Not _batchCounts Is Nothing Then
					' value is changing to the Value.
					_batchCounts = Value
					_items = Nothing
					Me.OnPropertyChanged("BatchCounts")
				End If
			End Set
		End Property

#End Region

#Region " Constructors "

		Public Sub New()
		End Sub
		''' <summary>
		''' Stores the given list as it is, Nothing included, without raising PropertyChanged.
		''' </summary>
		Public Sub New( _
		ByVal batchCounts As InventoryItemPanCountList _
		)

			' Set class level variables to passed in values
			Me._batchCounts = batchCounts
		End Sub

		Public Sub New(ByVal dictionary As IDictionary)
			MyBase.New()

			_batchCounts = DataHelper.TryGetValueFromDictionary(dictionary, "BatchCounts", New InventoryItemPanCountList)

		End Sub

#End Region

#Region " Base Class Overrides "

		Dim _items As Dictionary(Of String, Object)
		<XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
			Get
				If _items Is Nothing Then
					_items = New Dictionary(Of String, Object)
					' Holds the list reference itself, so later edits to that list show here
					' without a rebuild.
					_items.Add("BatchCounts", _batchCounts)
				End If

				Return _items
			End Get
		End Property

#End Region

#Region " Static Members "

		Private Shared _empty As ProductBatchTextRuleGroup
		Public Shared ReadOnly Property Empty() As ProductBatchTextRuleGroup
			Get
				' Shared blank group built once; every caller gets this same object and the same
				' list inside it.
				If _empty Is Nothing Then
					Dim emptyInstance As New ProductBatchTextRuleGroup
					With emptyInstance
						.BatchCounts = New InventoryItemPanCountList
					End With
					_empty = emptyInstance
				End If
				Return _empty
			End Get
		End Property

		Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
			Dim retVal As New RENVATEC.Utilities.PropertyInfoCollection
			Dim type As Type = GetType(ProductBatchTextRuleGroup)

			retVal.Add(type.GetProperty("BatchCounts"))

			Return retVal
		End Function

		Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
			Return PropertyInformation()
		End Function

#End Region

	End Class

End Namespace
