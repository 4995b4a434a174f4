' Holds one adjustment-type period row: two IDs, a start minute, an end minute and a scale factor,
' filled from explicit values, a data reader row, a dictionary or another instance. Each property
' setter clears the cached Items dictionary so the next read rebuilds it from the current fields.
' Empty returns one shared instance whose fields hold each type's MinValue, the same values the
' reader and dictionary constructors pass as fallbacks. PropertyInformation lists the five
' properties in the order Items uses, for ForecastingAdjustmentTypePeriodList.CreateReader.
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
<Serializable()> _
Public Class ForecastingAdjustmentTypePeriod
		Inherits MxBusinessObject

#Region "Private Variables"
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _forecastingAdjustmentTypePeriodID as Long

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _forecastAdjustmentTypeID as Integer

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _minuteStart as Int16

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _minuteEnd as Int16

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _scale as Double

	''' <summary>
	''' Backing field for Empty, left Nothing until the first access of that property.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As ForecastingAdjustmentTypePeriod
#End Region

#Region "Properties"
	Public Property ForecastingAdjustmentTypePeriodID As Long
		Get
			Return _forecastingAdjustmentTypePeriodID
		End Get
		Set(value As Long)
			_forecastingAdjustmentTypePeriodID = value
			' Clearing the cache makes Items rebuild itself; every setter does the same, so Items
			' never reports an old value after a property is assigned.
			_items = Nothing
		End Set
	End Property

	Public Property ForecastAdjustmentTypeID As Integer
		Get
			Return _forecastAdjustmentTypeID
		End Get
		Set(value As Integer)
			_forecastAdjustmentTypeID = value
			_items = Nothing
		End Set
	End Property

	Public Property MinuteStart As Int16
		Get
			Return _minuteStart
		End Get
		Set(value As Int16)
			_minuteStart = value
			_items = Nothing
		End Set
	End Property

	Public Property MinuteEnd As Int16
		Get
			Return _minuteEnd
		End Get
		Set(value As Int16)
			_minuteEnd = value
			_items = Nothing
		End Set
	End Property

	Public Property Scale As Double
		Get
			Return _scale
		End Get
		Set(value As Double)
			_scale = value
			_items = Nothing
		End Set
	End Property

#End Region


	''' <summary>
	''' Leaves every field at the language default of zero, unlike Empty, which uses MinValue
	''' values.
	''' </summary>
	Public Sub New()
		' do nothing
	End Sub

	''' <summary>
	'''   Initializes a new instance of the <see cref="ForecastingAdjustmentTypePeriod" /> class.
	''' </summary>

	Public Sub New(
	ByVal forecastingAdjustmentTypePeriodID As Long,
	ByVal forecastAdjustmentTypeID As Integer,
	ByVal minuteStart As Int16,
	ByVal minuteEnd As Int16,
	ByVal scale As Double
	)
		' Fields are set directly; _items is still Nothing in a new instance, so there is no cache
		' to clear.
		_forecastingAdjustmentTypePeriodID = forecastingAdjustmentTypePeriodID
		_forecastAdjustmentTypeID = forecastAdjustmentTypeID
		_minuteStart = minuteStart
		_minuteEnd = minuteEnd
		_scale = scale

	End Sub


	''' <summary>
	'''   Initializes a new instance of the <see cref="ForecastingAdjustmentTypePeriod" /> class from an <see cref="IDataReader" />.
	''' </summary>
	''' <param name="reader">An <see cref="IDataReader" /> that represents the object's data.</param>
	''' <remarks>This constructor automatically closes the reader.</remarks>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		' The MinValue fallbacks are the same values Empty holds. The reader must already be on a
		' row, since this constructor never calls Read.
		_forecastingAdjustmentTypePeriodID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ForecastingAdjustmentTypePeriodID", Long.MinValue)
		_forecastAdjustmentTypeID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "ForecastAdjustmentTypeID", Int32.MinValue)
		_minuteStart = MxDataUtility.TryGetValueFromReader(Of Int16)(reader, "MinuteStart", Int16.MinValue)
		_minuteEnd = MxDataUtility.TryGetValueFromReader(Of Int16)(reader, "MinuteEnd", Int16.MinValue)
		_scale = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Scale", Double.MinValue)

		' Closes the whole reader, not just the row; ForecastingAdjustmentTypePeriodList passes
		' False here so its loop can keep calling Read for the following rows.
		If closeAfterRead Then reader.Close()
	End Sub

	''' <summary>
	'''   Initializes a new instance of the <see cref="ForecastingAdjustmentTypePeriod" /> class.
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)
		' Uses the same key names as Items, so the Items dictionary of one instance can rebuild an
		' equal instance here.
		_forecastingAdjustmentTypePeriodID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ForecastingAdjustmentTypePeriodID", Long.MinValue)
		_forecastAdjustmentTypeID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ForecastAdjustmentTypeID", Int32.MinValue)
		_minuteStart = MxDataUtility.TryGetValueFromDictionary(Of Int16)(dictionary, "MinuteStart", Int16.MinValue)
		_minuteEnd = MxDataUtility.TryGetValueFromDictionary(Of Int16)(dictionary, "MinuteEnd", Int16.MinValue)
		_scale = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Scale", Double.MinValue)

	End Sub

	''' <summary>
	''' Goes through the property setters, each of which clears _items, so the new instance keeps no
	''' cache from the source.
	''' </summary>
	Public Sub New(ByVal source As ForecastingAdjustmentTypePeriod)
		Me.ForecastingAdjustmentTypePeriodID = source.ForecastingAdjustmentTypePeriodID
		Me.ForecastAdjustmentTypeID = source.ForecastAdjustmentTypeID
		Me.MinuteStart = source.MinuteStart
		Me.MinuteEnd = source.MinuteEnd
		Me.Scale = source.Scale

	End Sub

	''' <summary>
	''' Gets the Items of this object (as a dictionary.)
	''' </summary>
	<XmlIgnore()>
	Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
		Get
			' Built once and reused until a setter sets _items back to Nothing. Example: read
			' Items, set Scale to 1.5, read again, and a fresh dictionary holding 1.5 is built.
			If _items Is Nothing Then

				_items = New Dictionary(Of String, Object)

				_items.Add("ForecastingAdjustmentTypePeriodID", _forecastingAdjustmentTypePeriodID)

				_items.Add("ForecastAdjustmentTypeID", _forecastAdjustmentTypeID)

				_items.Add("MinuteStart", _minuteStart)

				_items.Add("MinuteEnd", _minuteEnd)

				_items.Add("Scale", _scale)

			End If
			Return _items
		End Get
	End Property

	Private _items As Dictionary(Of String, Object)

	Public Shared ReadOnly Property Empty As ForecastingAdjustmentTypePeriod
		Get
			' Only the first access builds the instance; later calls return that same object, so
			' setting a property on Empty changes it for every caller.
			If _empty Is Nothing Then
				Dim emptyInstance As New ForecastingAdjustmentTypePeriod()

				With emptyInstance
					.ForecastingAdjustmentTypePeriodID = Long.MinValue

					.ForecastAdjustmentTypeID = Integer.MinValue

					.MinuteStart = Int16.MinValue

					.MinuteEnd = Int16.MinValue

					.Scale = Double.MinValue

				End With
				_empty = emptyInstance
			End If
			Return _empty

		End Get
	End Property

	''' <summary>
	''' Builds a new collection on each call, with the five properties in the same order as the
	''' Items keys; GetProperty returns Nothing for a name that does not exist.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim _properties As PropertyInfoCollection = New PropertyInfoCollection

		Dim _myType As Type = GetType(ForecastingAdjustmentTypePeriod)

		_properties.Add(_myType.GetProperty("ForecastingAdjustmentTypePeriodID"))

		_properties.Add(_myType.GetProperty("ForecastAdjustmentTypeID"))

		_properties.Add(_myType.GetProperty("MinuteStart"))

		_properties.Add(_myType.GetProperty("MinuteEnd"))

		_properties.Add(_myType.GetProperty("Scale"))

		Return _properties

	End Function

 End Class
End Namespace
