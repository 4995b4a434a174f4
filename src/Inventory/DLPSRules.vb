' Holds seven rule and count lists as one serializable entity and keeps them in step with a lazily
' built dictionary from name to value. Values enter through the constructor that takes each list,
' through a dictionary whose keys match the property names, or through the property setters. When
' a setter sees a change, it stores the new list, drops the cached dictionary and raises a change
' notification. Items rebuilds that dictionary from the fields on its next read, so its output can
' be fed back into the dictionary constructor. The shared Empty instance and PropertyInformation
' give callers a blank default and the reflected properties in a fixed order.
Imports Brinofen.BusinessObjects.Inventory.InventoryItems
Imports Brinofen.BusinessObjects.Inventory.StockCount
Imports Brinofen.Common.Data
Imports Brinofen.Common.Extensions
Imports Brinofen.Common.Domain 
Imports RENVATEC.Utilities
Imports System.Reflection
Imports System.Xml.Serialization
Imports System.Collections.Generic

namespace Inventory
<Serializable()> _
public Class DLPSRules
	Inherits EntityBase
#Region " Class Member Declarations "
	''' <summary>
	''' Each field starts as a new list, so an instance built with the parameterless constructor
	''' never hands out Nothing until a setter or another constructor puts it there.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _productValueRules As New InventoryItemProductValuesRuleList
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _productItemMappings As New ProductItemMappingRuleList
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _mealPeriodRules As New MealPeriodRuleList
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _productMealPeriods As New ProductMealPeriodList
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _intervalRules As New IntervalRuleList
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _batchCounts As New InventoryItemPanCountList
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _preAssemblyValues As New InventoryItemPanCountList
#End Region
#Region "Constructors"
	Public Sub New()
		MyBase.New()
	End Sub
	''' <summary>
	''' Stores the passed list references as they are, without copying them, clearing Items or
	''' raising events, so later changes made through the caller's references are visible here and a
	''' Nothing argument stays Nothing.
	''' </summary>
	Public Sub New( _
    ByVal productValueRules As InventoryItemProductValuesRuleList, _
    ByVal productItemMappings As ProductItemMappingRuleList, _
    ByVal mealPeriodRules As MealPeriodRuleList, _
    ByVal productMealPeriods As ProductMealPeriodList, _
    ByVal intervalRules As IntervalRuleList, _
    ByVal batchCounts As InventoryItemPanCountList, _
    ByVal preAssemblyValues As InventoryItemPanCountList _
	)
		MyBase.New()
		_productValueRules = productValueRules
		_productItemMappings = productItemMappings
		_mealPeriodRules = mealPeriodRules
		_productMealPeriods = productMealPeriods
		_intervalRules = intervalRules
		_batchCounts = batchCounts
		_preAssemblyValues = preAssemblyValues
	End Sub
	''' <summary>
	''' Looks up each list under the same key that Items uses and supplies a new empty list as the
	''' default, so the dictionary returned by Items can be passed straight back in.
	''' </summary>
	Public Sub New(ByVal dictionary As System.Collections.IDictionary)
		_productValueRules = dictionary.TryGetValueFromDictionary("ProductValueRules", New InventoryItemProductValuesRuleList)
		_productItemMappings = dictionary.TryGetValueFromDictionary("ProductItemMappings", New ProductItemMappingRuleList)
		_mealPeriodRules = dictionary.TryGetValueFromDictionary("MealPeriodRules", New MealPeriodRuleList)
		_productMealPeriods = dictionary.TryGetValueFromDictionary("ProductMealPeriods", New ProductMealPeriodList)
		_intervalRules = dictionary.TryGetValueFromDictionary("IntervalRules", New IntervalRuleList)
		_batchCounts = dictionary.TryGetValueFromDictionary("BatchCounts", New InventoryItemPanCountList)
		_preAssemblyValues = dictionary.TryGetValueFromDictionary("PreAssemblyValues", New InventoryItemPanCountList)
	End Sub
#End Region
#Region " Public Properties "
	Public Overridable Property ProductValueRules() As InventoryItemProductValuesRuleList
		Get
			Return _productValueRules
		End Get
		Set(ByVal value As InventoryItemProductValuesRuleList)
			' AndAlso binds tighter than OrElse, so the test covers three cases: Nothing to a
			' list, a list to one the list type's Equals calls different, and a list to Nothing.
			' Nothing over Nothing and equal lists fall through without clearing Items or raising
			' the event.
			If _productValueRules Is Nothing AndAlso Not value Is Nothing OrElse _
				(Not value Is Nothing AndAlso Not _productValueRules.Equals(value)) OrElse _
				(value Is Nothing AndAlso Not _productValueRules Is Nothing) Then
				_productValueRules = value
				' The cache below is cleared before the event is raised, so a handler that reads
				' Items during it sees the new value.
				_items = Nothing
				Me.OnPropertyChanged("ProductValueRules")
			End If

		End Set
	End Property
	Public Overridable Property ProductItemMappings() As ProductItemMappingRuleList
		Get
			Return _productItemMappings
		End Get
		Set(ByVal value As ProductItemMappingRuleList)
			If _productItemMappings Is Nothing AndAlso Not value Is Nothing OrElse _
				(Not value Is Nothing AndAlso Not _productItemMappings.Equals(value)) OrElse _
				(value Is Nothing AndAlso Not _productItemMappings Is Nothing) Then
				_productItemMappings = value
				_items = Nothing
				Me.OnPropertyChanged("ProductItemMappings")
			End If

		End Set
	End Property
	Public Overridable Property MealPeriodRules() As MealPeriodRuleList
		Get
			Return _mealPeriodRules
		End Get
		Set(ByVal value As MealPeriodRuleList)
			If _mealPeriodRules Is Nothing AndAlso Not value Is Nothing OrElse _
				(Not value Is Nothing AndAlso Not _mealPeriodRules.Equals(value)) OrElse _
				(value Is Nothing AndAlso Not _mealPeriodRules Is Nothing) Then
				_mealPeriodRules = value
				_items = Nothing
				Me.OnPropertyChanged("MealPeriodRules")
			End If

		End Set
	End Property
	Public Overridable Property ProductMealPeriods() As ProductMealPeriodList
		Get
			Return _productMealPeriods
		End Get
		Set(ByVal value As ProductMealPeriodList)
			If _productMealPeriods Is Nothing AndAlso Not value Is Nothing OrElse _
				(Not value Is Nothing AndAlso Not _productMealPeriods.Equals(value)) OrElse _
				(value Is Nothing AndAlso Not _productMealPeriods Is Nothing) Then
				_productMealPeriods = value
				_items = Nothing
				Me.OnPropertyChanged("ProductMealPeriods")
			End If

		End Set
	End Property
	Public Overridable Property IntervalRules() As IntervalRuleList
		Get
			Return _intervalRules
		End Get
		Set(ByVal value As IntervalRuleList)
			If _intervalRules Is Nothing AndAlso Not value Is Nothing OrElse _
				(Not value Is Nothing AndAlso Not _intervalRules.Equals(value)) OrElse _
				(value Is Nothing AndAlso Not _intervalRules Is Nothing) Then
				_intervalRules = value
				_items = Nothing
				Me.OnPropertyChanged("IntervalRules")
			End If

		End Set
	End Property
	Public Overridable Property BatchCounts() As InventoryItemPanCountList
		Get
			Return _batchCounts
		End Get
		Set(ByVal value As InventoryItemPanCountList)
			If _batchCounts Is Nothing AndAlso Not value Is Nothing OrElse _
				(Not value Is Nothing AndAlso Not _batchCounts.Equals(value)) OrElse _
				(value Is Nothing AndAlso Not _batchCounts Is Nothing) Then
				_batchCounts = value
				_items = Nothing
				Me.OnPropertyChanged("BatchCounts")
			End If

		End Set
	End Property
	Public Overridable Property PreAssemblyValues() As InventoryItemPanCountList
		Get
			Return _preAssemblyValues
		End Get
		Set(ByVal value As InventoryItemPanCountList)
			If _preAssemblyValues Is Nothing AndAlso Not value Is Nothing OrElse _
				(Not value Is Nothing AndAlso Not _preAssemblyValues.Equals(value)) OrElse _
				(value Is Nothing AndAlso Not _preAssemblyValues Is Nothing) Then
				_preAssemblyValues = value
				_items = Nothing
				Me.OnPropertyChanged("PreAssemblyValues")
			End If

		End Set
	End Property
	''' <summary>
	''' Cache of the seven fields keyed by property name; Nothing means it must be rebuilt, and
	''' every setter sets it to Nothing when its value changes.
	''' </summary>
	Private _items As Dictionary(Of String, Object)
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' The dictionary holds the same list references as the fields, so items added inside a
			' list show up without a rebuild, while replacing a whole list goes through a setter
			' that drops this cache.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("ProductValueRules", _productValueRules)
				_items.Add("ProductItemMappings", _productItemMappings)
				_items.Add("MealPeriodRules", _mealPeriodRules)
				_items.Add("ProductMealPeriods", _productMealPeriods)
				_items.Add("IntervalRules", _intervalRules)
				_items.Add("BatchCounts", _batchCounts)
				_items.Add("PreAssemblyValues", _preAssemblyValues)
			End If
			Return _items
		End Get
	End Property
#End Region
#Region " Class Factory "
	''' <summary>
	''' Creates one shared instance on first read, filling every list through the setters. Every
	''' caller gets that same object, so a list changed on it is seen by every later caller.
	''' </summary>
	Public Shared ReadOnly Property Empty() As DLPSRules
		Get
			If _empty Is Nothing Then
				Dim emptyInstance As New DLPSRules
				With emptyInstance
					.ProductValueRules = New InventoryItemProductValuesRuleList
					.ProductItemMappings = New ProductItemMappingRuleList
					.MealPeriodRules = New MealPeriodRuleList
					.ProductMealPeriods = New ProductMealPeriodList
					.IntervalRules = New IntervalRuleList
					.BatchCounts = New InventoryItemPanCountList
					.PreAssemblyValues = New InventoryItemPanCountList
				End With
				_empty = emptyInstance
			End If

			Return _empty
		End Get
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As DLPSRules
	''' <summary>
	''' Reflects the seven properties by name in the same order as Items; GetProperty returns
	''' Nothing for a name with no matching public property, so renaming a property leaves a Nothing
	''' entry here.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim Results As New PropertyInfoCollection()
		With GetType(DLPSRules)
			Results.Add(.GetProperty("ProductValueRules"))
			Results.Add(.GetProperty("ProductItemMappings"))
			Results.Add(.GetProperty("MealPeriodRules"))
			Results.Add(.GetProperty("ProductMealPeriods"))
			Results.Add(.GetProperty("IntervalRules"))
			Results.Add(.GetProperty("BatchCounts"))
			Results.Add(.GetProperty("PreAssemblyValues"))
		End With

		Return Results
	End Function
	''' <summary>
	''' Readers get exactly the PropertyInformation list, so their columns follow its order.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()
	End Function
#End Region
End Class
End namespace
