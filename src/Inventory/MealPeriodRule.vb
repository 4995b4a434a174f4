' Defines serializable entities for meal period rules. A rule carries an Id, a name and a list of
' detail rows, and each detail row holds a weekday with a start and an end time stored as Double.
' Each entity keeps its values in private fields. A setter raises OnPropertyChanged only when it
' receives a different value, and at the same moment it clears the cached Items dictionary so the
' next read rebuilds it from the fields. The dictionary constructor and the shared Empty instance
' use the same blank values: Integer.MinValue, Double.MinValue, DayOfWeek 0, String.Empty or a new
' list. The list classes add a copy as List(Of EntityBase) and a data reader built from the
' property set that PropertyInformation returns.
Option Strict On

Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

Namespace Inventory

	''' <summary>
	''' One weekday time window of a meal period. Every setter follows the same order: compare,
	''' store, clear the Items cache, then notify.
	''' </summary>
	<Serializable()> _
	Public Class MealPeriodDetail
		Inherits EntityBase

#Region " Properties "

		Dim _id As Integer
		Public Overridable Property Id() As Integer
			Get
				Return _id
			End Get
			Set(ByVal Value As Integer)
				' CObj boxes the Integer, so the three Is Nothing tests can never be true and the
				' condition reduces to Not _id.Equals(Value). Assigning the current Id again
				' therefore raises no event and keeps the cache.
				If CObj(_id) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse Not CObj(Value) Is Nothing AndAlso Not _id.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_id) Is Nothing Then
					' value is changing to the Value.
					_id = Value
					' Clearing the cache keeps Items in step with the fields; without it Items
					' would keep returning the value from before the change.
					_items = Nothing
					MyBase.OnPropertyChanged("Id")
				End If
			End Set
		End Property

		Dim _dayOfWeek As DayOfWeek
		Public Overridable Property DayOfWeek() As DayOfWeek
			Get
				Return _dayOfWeek
			End Get
			Set(ByVal Value As DayOfWeek)
				' The same reduction applies, so only DayOfWeek.Equals decides. Setting DayOfWeek
				' 0 on a new instance, whose field already holds 0, raises nothing.
				If CObj(_dayOfWeek) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse Not CObj(Value) Is Nothing AndAlso Not _dayOfWeek.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_dayOfWeek) Is Nothing Then
					' value is changing to the Value.
					_dayOfWeek = Value
					_items = Nothing
					MyBase.OnPropertyChanged("DayOfWeek")
				End If
			End Set
		End Property

		Dim _startTime As Double
		Public Overridable Property StartTime() As Double
			Get
				Return _startTime
			End Get
			Set(ByVal Value As Double)
				' Double.Equals is used here, so a NaN assigned over NaN counts as equal and
				' raises no event; 0.0 and -0.0 also compare equal.
				If CObj(_startTime) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse Not CObj(Value) Is Nothing AndAlso Not _startTime.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_startTime) Is Nothing Then
					' value is changing to the Value.
					_startTime = Value
					_items = Nothing
					MyBase.OnPropertyChanged("StartTime")
				End If
			End Set
		End Property

		Dim _endTime As Double
		Public Overridable Property EndTime() As Double
			Get
				Return _endTime
			End Get
			Set(ByVal Value As Double)
				If CObj(_endTime) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse Not CObj(Value) Is Nothing AndAlso Not _endTime.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_endTime) Is Nothing Then
					' value is changing to the Value.
					_endTime = Value
					_items = Nothing
					MyBase.OnPropertyChanged("EndTime")
				End If
			End Set
		End Property

#End Region

#Region " Constructors "

		''' <summary>
		''' Leaves Id at 0, DayOfWeek at 0 and both times at 0.0, which differ from the MinValue
		''' blanks used by Empty and the dictionary constructor.
		''' </summary>
		Public Sub New()
		End Sub
		''' <summary>
		''' Writes the fields directly and bypasses the setters, so no PropertyChanged is raised
		''' while the object is built.
		''' </summary>
		Public Sub New( _
		ByVal id As Integer, _
		ByVal dayOfWeek As DayOfWeek, _
		ByVal startTime As Double, _
		ByVal endTime As Double _
		)

			' Set class level variables to passed in values
			Me._id = id
			Me._dayOfWeek = dayOfWeek
			Me._startTime = startTime
			Me._endTime = endTime
		End Sub

		Public Sub New(ByVal dictionary As IDictionary)
			MyBase.New()

			' Each key is the property's own name. The third argument passed for each field is the
			' same blank value that Empty assigns to that field.
			_id = DataHelper.TryGetValueFromDictionary(dictionary, "Id", Integer.MinValue)
			_dayOfWeek = DataHelper.TryGetValueFromDictionary(dictionary, "DayOfWeek", CType(0, DayOfWeek))
			_startTime = DataHelper.TryGetValueFromDictionary(dictionary, "StartTime", Double.MinValue)
			_endTime = DataHelper.TryGetValueFromDictionary(dictionary, "EndTime", Double.MinValue)

		End Sub

#End Region

#Region " Base Class Overrides "

		''' <summary>
		''' Lazily built snapshot of the four fields, keyed by property name; every setter sets it
		''' back to Nothing.
		''' </summary>
		Dim _items As Dictionary(Of String, Object)
		''' <summary>
		''' XmlIgnore keeps this derived dictionary out of XML serialization.
		''' </summary>
		<System.Xml.Serialization.XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
			Get
				' Built once and then reused until a setter clears it, so two reads with no change
				' in between return the same dictionary object. The keys are the same strings used
				' by PropertyInformation and the dictionary constructor.
				If _items Is Nothing Then
					_items = New Dictionary(Of String, Object)
					_items.Add("Id", _id)
					_items.Add("DayOfWeek", _dayOfWeek)
					_items.Add("StartTime", _startTime)
					_items.Add("EndTime", _endTime)
				End If

				Return _items
			End Get
		End Property

#End Region

#Region " Static Members "

		''' <summary>
		''' One shared blank instance, created on first read.
		''' </summary>
		Private Shared _empty As MealPeriodDetail
		Public Shared ReadOnly Property Empty() As MealPeriodDetail
			Get
				' Built through the setters, so Id and both times raise PropertyChanged during
				' setup while nothing is subscribed yet; DayOfWeek 0 equals the new field and
				' raises nothing. Later reads return this same object, so a change made by one
				' caller is seen by every caller.
				If _empty Is Nothing Then
					Dim emptyInstance As New MealPeriodDetail
					With emptyInstance
						.Id = Integer.MinValue
						.DayOfWeek = CType(0, DayOfWeek)
						.StartTime = Double.MinValue
						.EndTime = Double.MinValue
					End With
					_empty = emptyInstance
				End If
				Return _empty
			End Get
		End Property

		''' <summary>
		''' Builds a new collection on each call by looking up the four public properties by name,
		''' in the order Id, DayOfWeek, StartTime, EndTime. Type.GetProperty returns Nothing for a
		''' name that no longer exists, so a renamed property must be renamed here as well.
		''' </summary>
		Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
			Dim retVal As New RENVATEC.Utilities.PropertyInfoCollection
			Dim type As Type = GetType(MealPeriodDetail)

			retVal.Add(type.GetProperty("Id"))
			retVal.Add(type.GetProperty("DayOfWeek"))
			retVal.Add(type.GetProperty("StartTime"))
			retVal.Add(type.GetProperty("EndTime"))

			Return retVal
		End Function

		''' <summary>
		''' The reader's property set is exactly the full set; CreateReader on MealPeriodDetailList
		''' uses it.
		''' </summary>
		Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
			Return PropertyInformation()
		End Function

#End Region

	End Class

	<Serializable()> _
	Public Class MealPeriodDetailList
		Inherits List(Of MealPeriodDetail)

#Region " Constructors "

		Public Sub New()
		End Sub
		Public Sub New(ByVal collection As IEnumerable(Of MealPeriodDetail))
			MyBase.New(collection)
		End Sub

#End Region

#Region " Methods "

		''' <summary>
		''' Copies the element references into a new List(Of EntityBase) through array covariance.
		''' Adding or removing items later in either list does not affect the other, but the detail
		''' objects themselves are shared.
		''' </summary>
		Public Function ToBaseList() As List(Of EntityBase)
			Return New List(Of EntityBase)(ToArray())
		End Function

		''' <summary>
		''' Hands the reader this list itself, together with the four properties from
		''' ReaderPropertyInformation.
		''' </summary>
		Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of MealPeriodDetail)
			Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of MealPeriodDetail)(Me, MealPeriodDetail.ReaderPropertyInformation())
		End Function

#End Region

	End Class

	''' <summary>
	''' A named meal period with its detail rows, using the same setter and cache pattern as
	''' MealPeriodDetail.
	''' </summary>
	<Serializable()> _
	Public Class MealPeriodRule
		Inherits EntityBase

#Region " Properties "

		Dim _id As Integer
		Public Overridable Property Id() As Integer
			Get
				Return _id
			End Get
			Set(ByVal Value As Integer)
				If CObj(_id) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse Not CObj(Value) Is Nothing AndAlso Not _id.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_id) Is Nothing Then
					' value is changing to the Value.
					_id = Value
					_items = Nothing
					MyBase.OnPropertyChanged("Id")
				End If
			End Set
		End Property

		Dim _mealPeriodName As String
		Public Overridable Property MealPeriodName() As String
			Get
				Return _mealPeriodName
			End Get
			Set(ByVal Value As String)
				' String.Equals(String) compares ordinally and case-sensitively, so a change only
				' in letter case counts as a change. The Is Nothing branches also treat Nothing
				' over a name, or a name over Nothing, as a change.
				If _mealPeriodName Is Nothing AndAlso Not Value Is Nothing OrElse Not Value Is Nothing AndAlso Not _mealPeriodName.Equals(Value) OrElse Value Is Nothing AndAlso Not _mealPeriodName Is Nothing Then
					' value is changing to the Value.
					_mealPeriodName = Value
					_items = Nothing
					MyBase.OnPropertyChanged("MealPeriodName")
				End If
			End Set
		End Property

		''' <summary>
		''' Starts as a new empty list, so a rule made with New() never returns Nothing here. The
		''' three-argument constructor replaces it with whatever list is passed, including Nothing.
		''' </summary>
		Dim _mealPeriodDetails As New MealPeriodDetailList
		Public Overridable Property MealPeriodDetails() As MealPeriodDetailList
			Get
				Return _mealPeriodDetails
			End Get
			Set(ByVal Value As MealPeriodDetailList)
				' Lists compare by reference here. Assigning another list with the same contents
				' raises a change, while adding or removing rows inside the current list neither
				' clears _items nor raises PropertyChanged.
				If _mealPeriodDetails Is Nothing AndAlso Not Value Is Nothing OrElse Not Value Is Nothing AndAlso Not _mealPeriodDetails.Equals(Value) OrElse Value Is Nothing AndAlso Not _mealPeriodDetails Is Nothing Then
					' value is changing to the Value.
					_mealPeriodDetails = Value
					_items = Nothing
					MyBase.OnPropertyChanged("MealPeriodDetails")
				End If
			End Set
		End Property

#End Region

#Region " Constructors "

		Public Sub New()
		End Sub
		Public Sub New( _
		ByVal id As Integer, _
		ByVal mealPeriodName As String, _
		ByVal mealPeriodDetails As MealPeriodDetailList _
		)

			' Set class level variables to passed in values
			Me._id = id
			Me._mealPeriodName = mealPeriodName
			Me._mealPeriodDetails = mealPeriodDetails
		End Sub

		Public Sub New(ByVal dictionary As IDictionary)
			MyBase.New()

			_id = DataHelper.TryGetValueFromDictionary(dictionary, "Id", Integer.MinValue)
			' The blank name is String.Empty rather than Nothing, matching Empty.
			_mealPeriodName = DataHelper.TryGetValueFromDictionary(dictionary, "MealPeriodName", String.Empty)
			_mealPeriodDetails = DataHelper.TryGetValueFromDictionary(dictionary, "MealPeriodDetails", New MealPeriodDetailList)

		End Sub

#End Region

#Region " Base Class Overrides "

		Dim _items As Dictionary(Of String, Object)
		<System.Xml.Serialization.XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
			Get
				If _items Is Nothing Then
					_items = New Dictionary(Of String, Object)
					_items.Add("Id", _id)
					_items.Add("MealPeriodName", _mealPeriodName)
					' Stores the list reference itself, so rows added to that list later also show
					' through this cached entry.
					_items.Add("MealPeriodDetails", _mealPeriodDetails)
				End If

				Return _items
			End Get
		End Property

#End Region

#Region " Static Members "

		Private Shared _empty As MealPeriodRule
		Public Shared ReadOnly Property Empty() As MealPeriodRule
			Get
				If _empty Is Nothing Then
					Dim emptyInstance As New MealPeriodRule
					With emptyInstance
						.Id = Integer.MinValue
						.MealPeriodName = String.Empty
						' The field already holds a list, but this new one is a different
						' reference, so the setter stores it.
						.MealPeriodDetails = New MealPeriodDetailList
					End With
					_empty = emptyInstance
				End If
				Return _empty
			End Get
		End Property

		''' <summary>
		''' Returns three properties in the order Id, MealPeriodName, MealPeriodDetails; the last
		''' one is list-typed.
		''' </summary>
		Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
			Dim retVal As New RENVATEC.Utilities.PropertyInfoCollection
			Dim type As Type = GetType(MealPeriodRule)

			retVal.Add(type.GetProperty("Id"))
			retVal.Add(type.GetProperty("MealPeriodName"))
			retVal.Add(type.GetProperty("MealPeriodDetails"))

			Return retVal
		End Function

		Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
			Return PropertyInformation()
		End Function

#End Region

	End Class

	<Serializable()> _
	Public Class MealPeriodRuleList
		Inherits List(Of MealPeriodRule)

#Region " Constructors "

		Public Sub New()
		End Sub
		Public Sub New(ByVal collection As IEnumerable(Of MealPeriodRule))
			MyBase.New(collection)
		End Sub

#End Region

#Region " Methods "

		''' <summary>
		''' Creates a new outer list that shares the same rule objects.
		''' </summary>
		Public Function ToBaseList() As List(Of EntityBase)
			Return New List(Of EntityBase)(ToArray())
		End Function

		Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of MealPeriodRule)
			Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of MealPeriodRule)(Me, MealPeriodRule.ReaderPropertyInformation())
		End Function

#End Region

	End Class

End Namespace
