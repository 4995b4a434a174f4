' Links product rules to meal periods. Each ProductMealPeriod pairs a ProductRuleId with a
' MealPeriodId, ProductMealPeriodList collects such pairs, and ProductMealPeriodRuleGroup wraps
' one list as a rule group derived from RuleGroupBase. Both entity classes keep their values in
' fields and raise OnPropertyChanged only when a setter gets a different value, clearing their
' cached Items dictionary at the same moment. Integer.MinValue marks an unset Id in the dictionary
' constructor and in the shared Empty instance, while New() leaves both Ids at 0.
Option Strict On

Imports System.Xml.Serialization
Imports Brinofen.BusinessObjects.BaseSystem.Rules
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

Namespace Inventory

	<Serializable()> _
	Public Class ProductMealPeriod
		Inherits EntityBase

#Region " Properties "

		Dim _productRuleId As Integer
		Public Overridable Property ProductRuleId() As Integer
			Get
				Return _productRuleId
			End Get
			Set(ByVal Value As Integer)
				' CObj boxes the Integer and is never Nothing, so only Equals decides. Setting 5
				' over 5 does nothing, while setting 5 over 0 stores the value, clears _items and
				' notifies.
				If CObj(_productRuleId) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse Not CObj(Value) Is Nothing AndAlso Not _productRuleId.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_productRuleId) Is Nothing Then
					' value is changing to the Value.
					_productRuleId = Value
					_items = Nothing
					MyBase.OnPropertyChanged("ProductRuleId")
				End If
			End Set
		End Property

		Dim _mealPeriodId As Integer
		Public Overridable Property MealPeriodId() As Integer
			Get
				Return _mealPeriodId
			End Get
			Set(ByVal Value As Integer)
				If CObj(_mealPeriodId) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse Not CObj(Value) Is Nothing AndAlso Not _mealPeriodId.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_mealPeriodId) Is Nothing Then
					' value is changing to the Value.
					_mealPeriodId = Value
					' Clearing the cache keeps Items from reporting the old MealPeriodId.
					_items = Nothing
					MyBase.OnPropertyChanged("MealPeriodId")
				End If
			End Set
		End Property

#End Region

#Region " Constructors "

		Public Sub New()
		End Sub
		''' <summary>
		''' Writes both fields directly, so no PropertyChanged is raised during construction.
		''' </summary>
		Public Sub New( _
		ByVal productRuleId As Integer, _
		ByVal mealPeriodId As Integer _
		)

			' Set class level variables to passed in values
			Me._productRuleId = productRuleId
			Me._mealPeriodId = mealPeriodId
		End Sub

		Public Sub New(ByVal dictionary As IDictionary)
			MyBase.New()

			' Both keys get Integer.MinValue as the value passed, the same value that Empty
			' assigns.
			_productRuleId = DataHelper.TryGetValueFromDictionary(dictionary, "ProductRuleId", Integer.MinValue)
			_mealPeriodId = DataHelper.TryGetValueFromDictionary(dictionary, "MealPeriodId", Integer.MinValue)

		End Sub

#End Region

#Region " Base Class Overrides "

		Dim _items As Dictionary(Of String, Object)
		<XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
			Get
				' Rebuilt on the first read after construction or after any setter change. The two
				' keys match the names used by PropertyInformation.
				If _items Is Nothing Then
					_items = New Dictionary(Of String, Object)
					_items.Add("ProductRuleId", _productRuleId)
					_items.Add("MealPeriodId", _mealPeriodId)
				End If

				Return _items
			End Get
		End Property

#End Region

#Region " Static Members "

		Private Shared _empty As ProductMealPeriod
		Public Shared ReadOnly Property Empty() As ProductMealPeriod
			Get
				' Built once through the setters. Both MinValue assignments differ from the new
				' instance's 0, so each setter stores its value. Every caller shares the returned
				' object.
				If _empty Is Nothing Then
					Dim emptyInstance As New ProductMealPeriod
					With emptyInstance
						.ProductRuleId = Integer.MinValue
						.MealPeriodId = Integer.MinValue
					End With
					_empty = emptyInstance
				End If
				Return _empty
			End Get
		End Property

		''' <summary>
		''' Returns a new collection with ProductRuleId first and MealPeriodId second.
		''' </summary>
		Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
			Dim retVal As New RENVATEC.Utilities.PropertyInfoCollection
			Dim type As Type = GetType(ProductMealPeriod)

			retVal.Add(type.GetProperty("ProductRuleId"))
			retVal.Add(type.GetProperty("MealPeriodId"))

			Return retVal
		End Function

		Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
			Return PropertyInformation()
		End Function

#End Region

	End Class

	<Serializable()> _
	Public Class ProductMealPeriodList
		Inherits List(Of ProductMealPeriod)

#Region " Constructors "

		Public Sub New()
		End Sub
		Public Sub New(ByVal collection As IEnumerable(Of ProductMealPeriod))
			MyBase.New(collection)
		End Sub

#End Region

#Region " Methods "

		''' <summary>
		''' New outer list sharing the same ProductMealPeriod objects; later adds or removes in
		''' either list do not reach the other.
		''' </summary>
		Public Function ToBaseList() As List(Of EntityBase)
			Return New List(Of EntityBase)(ToArray())
		End Function

		Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ProductMealPeriod)
			' Gives the reader this list and the two properties from ReaderPropertyInformation.
			Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ProductMealPeriod)(Me, ProductMealPeriod.ReaderPropertyInformation())
		End Function

#End Region

	End Class

	''' <summary>
	''' Rule group whose only value is a list of product and meal period pairs.
	''' </summary>
	<Serializable()> _
	Public Class ProductMealPeriodRuleGroup
		Inherits RuleGroupBase

#Region " Properties "

		Dim _productMealPeriods As New ProductMealPeriodList
		Public Overridable Property ProductMealPeriods() As ProductMealPeriodList
			Get
				Return _productMealPeriods
			End Get
			Set(ByVal Value As ProductMealPeriodList)
				' Compares lists by reference. Replacing the list notifies, but adding pairs to
				' the current list does not clear _items.
				If _productMealPeriods Is Nothing AndAlso Not Value Is Nothing OrElse Not Value Is Nothing AndAlso Not _productMealPeriods.Equals(Value) OrElse Value Is Nothing AndAlso Not _productMealPeriods Is Nothing Then
					' value is changing to the Value.
					_productMealPeriods = Value
					_items = Nothing
					Me.OnPropertyChanged("ProductMealPeriods")
				End If
			End Set
		End Property

#End Region

#Region " Constructors "

		Public Sub New()
		End Sub
		Public Sub New( _
		ByVal productMealPeriods As ProductMealPeriodList _
		)

			' Set class level variables to passed in values
			Me._productMealPeriods = productMealPeriods
		End Sub

		Public Sub New(ByVal dictionary As IDictionary)
			MyBase.New()

			' A new empty list is passed as the blank value, matching Empty.
			_productMealPeriods = DataHelper.TryGetValueFromDictionary(dictionary, "ProductMealPeriods", New ProductMealPeriodList)

		End Sub

#End Region

#Region " Base Class Overrides "

		Dim _items As Dictionary(Of String, Object)
		<XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
			Get
				If _items Is Nothing Then
					_items = New Dictionary(Of String, Object)
					_items.Add("ProductMealPeriods", _productMealPeriods)
				End If

				Return _items
			End Get
		End Property

#End Region

#Region " Static Members "

		Private Shared _empty As ProductMealPeriodRuleGroup
		Public Shared ReadOnly Property Empty() As ProductMealPeriodRuleGroup
			Get
				' Created once on first read; the same instance and list are returned to all
				' callers afterwards.
				If _empty Is Nothing Then
					Dim emptyInstance As New ProductMealPeriodRuleGroup
					With emptyInstance
						.ProductMealPeriods = New ProductMealPeriodList
					End With
					_empty = emptyInstance
				End If
				Return _empty
			End Get
		End Property

		Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
			Dim retVal As New RENVATEC.Utilities.PropertyInfoCollection
			Dim type As Type = GetType(ProductMealPeriodRuleGroup)

			retVal.Add(type.GetProperty("ProductMealPeriods"))

			Return retVal
		End Function

		Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
			Return PropertyInformation()
		End Function

#End Region

	End Class

End Namespace
