' Holds a product's pre-assembly values as an InventoryItemPanCountList inside a rule group
' derived from RuleGroupBase. The setter stores a new list, clears the cached Items dictionary and
' raises OnPropertyChanged only when given a different list object. Items, PropertyInformation and
' the dictionary constructor all use the single name PreAssemblyValues. New() and Empty both start
' with an empty list.
Option Strict On

Imports System.Xml.Serialization
Imports Brinofen.BusinessObjects.BaseSystem.Rules
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

Namespace Inventory

	<Serializable()> _
	Public Class ProductPreAssemblyValuesRuleGroup
		Inherits RuleGroupBase

#Region " Properties "

		Dim _preAssemblyValues As New InventoryItemPanCountList
		Public Overridable Property PreAssemblyValues() As InventoryItemPanCountList
			Get
				Return _preAssemblyValues
			End Get
			Set(ByVal Value As InventoryItemPanCountList)
				' Reference comparison: a different list with equal rows still counts as a change,
				' while in-place edits to the current list raise nothing and leave the cache as it
				' is.
				If _preAssemblyValues Is Nothing AndAlso Not Value Is Nothing OrElse Not Value Is Nothing AndAlso Not _preAssemblyValues.Equals(Value) OrElse Value Is Nothing AndAlso Not _preAssemblyValues Is Nothing Then
					' value is changing to the Value.
					_preAssemblyValues = Value
					_items = Nothing
					Me.OnPropertyChanged("PreAssemblyValues")
				End If
			End Set
		End Property

#End Region

#Region " Constructors "

		Public Sub New()
		End Sub
		''' <summary>
		''' Assigns directly without notifying; the caller's list, or Nothing, is kept as it is.
		''' </summary>
		Public Sub New( _
		ByVal preAssemblyValues As InventoryItemPanCountList _
		)

			' Set class level variables to passed in values
			Me._preAssemblyValues = preAssemblyValues
		End Sub

		Public Sub New(ByVal dictionary As IDictionary)
			MyBase.New()

			' The new empty list passed here matches the blank value that Empty assigns.
			_preAssemblyValues = DataHelper.TryGetValueFromDictionary(dictionary, "PreAssemblyValues", New InventoryItemPanCountList)

		End Sub

#End Region

#Region " Base Class Overrides "

		Dim _items As Dictionary(Of String, Object)
		<XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
			Get
				' The cached entry holds the list reference, so rows edited inside the list still
				' show through it.
				If _items Is Nothing Then
					_items = New Dictionary(Of String, Object)
					_items.Add("PreAssemblyValues", _preAssemblyValues)
				End If

				Return _items
			End Get
		End Property

#End Region

#Region " Static Members "

		Private Shared _empty As ProductPreAssemblyValuesRuleGroup
		Public Shared ReadOnly Property Empty() As ProductPreAssemblyValuesRuleGroup
			Get
				' Built once and shared; every caller receives the same instance and the same
				' PreAssemblyValues list.
				If _empty Is Nothing Then
					Dim emptyInstance As New ProductPreAssemblyValuesRuleGroup
					With emptyInstance
						.PreAssemblyValues = New InventoryItemPanCountList
					End With
					_empty = emptyInstance
				End If
				Return _empty
			End Get
		End Property

		''' <summary>
		''' Returns a new collection holding only the PreAssemblyValues property, found by its name.
		''' </summary>
		Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
			Dim retVal As New RENVATEC.Utilities.PropertyInfoCollection
			Dim type As Type = GetType(ProductPreAssemblyValuesRuleGroup)

			retVal.Add(type.GetProperty("PreAssemblyValues"))

			Return retVal
		End Function

		Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
			Return PropertyInformation()
		End Function

#End Region

	End Class

End Namespace
