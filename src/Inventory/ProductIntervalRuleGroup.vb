' Holds a product's IntervalRuleList as a rule group derived from RuleGroupBase, using the same
' field, cache and notification pattern as the other rule groups. Items exposes the list under the
' key IntervalRules. PropertyInformation returns that one property, and the dictionary constructor
' reads the same key.
Option Strict On

Imports System.Xml.Serialization
Imports Brinofen.BusinessObjects.BaseSystem.Rules
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

Namespace Inventory

	<Serializable()> _
	Public Class ProductIntervalRuleGroup
		Inherits RuleGroupBase

#Region " Properties "

		Dim _intervalRules As New IntervalRuleList
		Public Overridable Property IntervalRules() As IntervalRuleList
			Get
				Return _intervalRules
			End Get
			Set(ByVal Value As IntervalRuleList)
				' Lists compare by reference, so only assigning a different list object, or
				' switching to or from Nothing, clears the cache and notifies.
				If _intervalRules Is Nothing AndAlso Not Value Is Nothing OrElse Not Value Is Nothing AndAlso Not _intervalRules.Equals(Value) OrElse Value Is Nothing AndAlso Not _intervalRules Is Nothing Then
					' value is changing to the Value.
					_intervalRules = Value
					_items = Nothing
					Me.OnPropertyChanged("IntervalRules")
				End If
			End Set
		End Property

#End Region

#Region " Constructors "

		Public Sub New()
		End Sub
		''' <summary>
		''' Assigns directly, so no event is raised, and the list passed may be Nothing.
		''' </summary>
		Public Sub New( _
		ByVal intervalRules As IntervalRuleList _
		)

			' Set class level variables to passed in values
			Me._intervalRules = intervalRules
		End Sub

		Public Sub New(ByVal dictionary As IDictionary)
			MyBase.New()

			' The new IntervalRuleList passed here is the same blank value that Empty assigns.
			_intervalRules = DataHelper.TryGetValueFromDictionary(dictionary, "IntervalRules", New IntervalRuleList)

		End Sub

#End Region

#Region " Base Class Overrides "

		Dim _items As Dictionary(Of String, Object)
		<XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
			Get
				' Holds the list reference itself, so the cached entry reflects later edits to the
				' list even though no setter ran.
				If _items Is Nothing Then
					_items = New Dictionary(Of String, Object)
					_items.Add("IntervalRules", _intervalRules)
				End If

				Return _items
			End Get
		End Property

#End Region

#Region " Static Members "

		Private Shared _empty As ProductIntervalRuleGroup
		Public Shared ReadOnly Property Empty() As ProductIntervalRuleGroup
			Get
				' Built once and shared by every caller, so edits to its IntervalRules are seen
				' everywhere.
				If _empty Is Nothing Then
					Dim emptyInstance As New ProductIntervalRuleGroup
					With emptyInstance
						.IntervalRules = New IntervalRuleList
					End With
					_empty = emptyInstance
				End If
				Return _empty
			End Get
		End Property

		Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
			Dim retVal As New RENVATEC.Utilities.PropertyInfoCollection
			Dim type As Type = GetType(ProductIntervalRuleGroup)

			retVal.Add(type.GetProperty("IntervalRules"))

			Return retVal
		End Function

		Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
			Return PropertyInformation()
		End Function

#End Region

	End Class

End Namespace
