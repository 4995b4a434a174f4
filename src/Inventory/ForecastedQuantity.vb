' Carries one integer interval and its double quantity as a serializable entity. Setters drop the
' cached Items dictionary and raise a change event only when the value differs, Items rebuilds
' from the fields on demand, and Empty holds a shared blank instance.
Imports Brinofen.Common.Data
Imports Brinofen.Common.Extensions
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Reflection
Imports System.Xml.Serialization
Imports System.Collections.Generic


namespace Inventory
<Serializable()> _
public Class ForecastedQuantity
	Inherits EntityBase
#Region " Class Member Declarations "
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _interval As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _quantity As Double
#End Region
#Region "Constructors"
	Public Sub New()
		MyBase.New()
	End Sub
	Public Sub New( _
    ByVal interval As Integer, _
    ByVal quantity As Double _
	)
		MyBase.New()
		_interval = interval
		_quantity = quantity
	End Sub
	''' <summary>
	''' A missing Interval key falls back to Integer.MinValue and a missing Quantity key to 0.0, the
	''' same values Empty carries.
	''' </summary>
	Public Sub New(ByVal dictionary As System.Collections.IDictionary)
		_interval = dictionary.TryGetValueFromDictionary("Interval", Integer.MinValue)
		_quantity = dictionary.TryGetValueFromDictionary("Quantity", 0.0)
	End Sub
#End Region
#Region " Public Properties "
	Public Overridable Property Interval() As Integer
		Get
			Return _interval
		End Get
		Set(ByVal value As Integer)
			' Boxing an Integer with CObj never yields Nothing, so only the Equals test decides.
			' Setting 5 over 5 does nothing, while setting 6 over 5 stores it, clears Items and
			' raises the event.
			If CObj(_interval) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
				(Not CObj(value) Is Nothing AndAlso Not _interval.Equals(value)) OrElse _
				(CObj(value) Is Nothing AndAlso Not CObj(_interval) Is Nothing) Then
				_interval = value
				_items = Nothing
				Me.OnPropertyChanged("Interval")
			End If

		End Set
	End Property
	Public Overridable Property Quantity() As Double
		Get
			Return _quantity
		End Get
		Set(ByVal value As Double)
			If CObj(_quantity) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
				(Not CObj(value) Is Nothing AndAlso Not _quantity.Equals(value)) OrElse _
				(CObj(value) Is Nothing AndAlso Not CObj(_quantity) Is Nothing) Then
				_quantity = value
				_items = Nothing
				Me.OnPropertyChanged("Quantity")
			End If

		End Set
	End Property
	Private _items As Dictionary(Of String, Object)
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Items stores boxed copies of the two numbers, so the cache has to be dropped on each
			' change before it can show the new values.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("Interval", _interval)
				_items.Add("Quantity", _quantity)
			End If
			Return _items
		End Get
	End Property
#End Region
#Region " Class Factory "
	Public Shared ReadOnly Property Empty() As ForecastedQuantity
		Get
			' A new instance starts at 0 and 0.0, so setting Interval to Integer.MinValue changes
			' it and raises an event. Setting Quantity to 0 matches the current 0.0 and raises
			' none.
			If _empty Is Nothing Then
				Dim emptyInstance As New ForecastedQuantity
				With emptyInstance
					.Interval = Integer.MinValue
					.Quantity = 0
				End With
				_empty = emptyInstance
			End If

			Return _empty
		End Get
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ForecastedQuantity
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim Results As New PropertyInfoCollection()
		With GetType(ForecastedQuantity)
			Results.Add(.GetProperty("Interval"))
			Results.Add(.GetProperty("Quantity"))
		End With

		Return Results
	End Function
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()
	End Function
#End Region
End Class
End namespace
