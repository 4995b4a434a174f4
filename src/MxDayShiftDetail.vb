' Holds one day-and-shift record tied to a calendar day: open and close times and descriptions for
' the day and the shift, plus CalendarDay. It is loaded from the current row of an IDataReader,
' from an IDictionary, or from constructor arguments. Setters store only changed values,
' invalidate the cached Items dictionary and raise OnPropertyChanged. PropertyInformation names
' all seven properties in a fixed order for MxDayShiftDetailList.CreateReader.
#Region " Option Statements "

Option Explicit On
Option Strict On

#End Region

#Region " Imports "

Imports System.Collections.Generic
Imports System.Xml.Serialization

Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

#End Region

''*****************************************************************************
''
'' Summary description for :  MxDayShiftDetail
'' 
''
''*****************************************************************************
<Serializable()> _
Public Class MxDayShiftDetail
	Inherits EntityBase

#Region " Private Fields "

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _dayOpen As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _dayClose As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _dayDesc As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _shiftOpen As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _shiftClose As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _shiftDesc As String
	''' <summary>
	''' The one field not shared with the six-field day and shift layout; it is loaded, cached,
	''' compared and listed like the others under the key "CalendarDay".
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _calendarDay As DateTime

	''' <summary>
	''' Rebuilt on demand by Items and reset to Nothing by every setter that changes a value, so it
	''' always mirrors the current fields.
	''' </summary>
	Private _items As Dictionary(Of String, Object)

#End Region

#Region " Public Methods "

	Public Sub New()
	End Sub

	''' <summary>
	''' The arguments go straight into the fields without the setters' checks or notifications;
	''' calendarDay is last, after the six day and shift values.
	''' </summary>
	Public Sub New(ByVal dayOpen As DateTime, ByVal dayClose As DateTime, ByVal dayDesc As String, ByVal shiftOpen As DateTime, ByVal shiftClose As DateTime, ByVal shiftDesc As String, ByVal calendarDay As DateTime)
		_dayOpen = dayOpen
		_dayClose = dayClose
		_dayDesc = dayDesc
		_shiftOpen = shiftOpen
		_shiftClose = shiftClose
		_shiftDesc = shiftDesc
		_calendarDay = calendarDay
	End Sub

	''' <summary>
	''' Reads the reader's current row only, without advancing it. The fallback passed for the three
	''' dates is MxConstants.DATETIME_NULL and for the two descriptions Nothing.
	''' MxDayShiftDetailList passes False here and closes the reader itself when its loop ends.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		_dayOpen = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "DayOpen", MxConstants.DATETIME_NULL)
		_dayClose = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "DayClose", MxConstants.DATETIME_NULL)
		_dayDesc = MxDataUtility.TryGetValueFromReader(Of String)(reader, "DayDesc", Nothing)
		_shiftOpen = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "ShiftOpen", MxConstants.DATETIME_NULL)
		_shiftClose = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "ShiftClose", MxConstants.DATETIME_NULL)
		_shiftDesc = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ShiftDesc", Nothing)
		_calendarDay = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "CalendarDay", MxConstants.DATETIME_NULL)
		If closeAfterRead Then
			reader.Close()
		End If
	End Sub

	''' <summary>
	''' Looks up the same seven keys as the reader constructor; here the fallback passed for DayDesc
	''' and ShiftDesc is String.Empty rather than Nothing.
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)
		_dayOpen = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "DayOpen", MxConstants.DATETIME_NULL)
		_dayClose = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "DayClose", MxConstants.DATETIME_NULL)
		_dayDesc = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "DayDesc", String.Empty)
		_shiftOpen = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "ShiftOpen", MxConstants.DATETIME_NULL)
		_shiftClose = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "ShiftClose", MxConstants.DATETIME_NULL)
		_shiftDesc = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ShiftDesc", String.Empty)
		_calendarDay = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "CalendarDay", MxConstants.DATETIME_NULL)
	End Sub

#End Region

#Region " Public Properties "

	Public Overridable Property DayOpen() As DateTime
		Get
			Return _dayOpen
		End Get
		Set(ByVal value As DateTime)
			' CObj boxes the DateTime and a boxed value is never Nothing, so the outcome rests on
			' Equals alone: assigning 08:00 over 08:00 does nothing, while 08:00 over 09:00 stores
			' it, clears Items and raises DayOpen.
			If (CObj(_dayOpen) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _dayOpen.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_dayOpen) IsNot Nothing) Then
				_dayOpen = value
				_items = Nothing
				OnPropertyChanged("DayOpen")
			End If
		End Set
	End Property

	Public Overridable Property DayClose() As DateTime
		Get
			Return _dayClose
		End Get
		Set(ByVal value As DateTime)
			If (CObj(_dayClose) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _dayClose.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_dayClose) IsNot Nothing) Then
				_dayClose = value
				_items = Nothing
				OnPropertyChanged("DayClose")
			End If
		End Set
	End Property

	Public Overridable Property DayDesc() As String
		Get
			Return _dayDesc
		End Get
		Set(ByVal value As String)
			' The middle clause dereferences _dayDesc only after OrElse has ruled out the
			' Nothing-to-value case, so no null call occurs. String.Equals is ordinal and
			' case-sensitive here, so "Early" to "early" raises a change.
			If (_dayDesc Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _dayDesc.Equals(value)) OrElse (value Is Nothing AndAlso _dayDesc IsNot Nothing) Then
				_dayDesc = value
				_items = Nothing
				OnPropertyChanged("DayDesc")
			End If
		End Set
	End Property

	Public Overridable Property ShiftOpen() As DateTime
		Get
			Return _shiftOpen
		End Get
		Set(ByVal value As DateTime)
			If (CObj(_shiftOpen) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _shiftOpen.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_shiftOpen) IsNot Nothing) Then
				_shiftOpen = value
				_items = Nothing
				OnPropertyChanged("ShiftOpen")
			End If
		End Set
	End Property

	Public Overridable Property ShiftClose() As DateTime
		Get
			Return _shiftClose
		End Get
		Set(ByVal value As DateTime)
			If (CObj(_shiftClose) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _shiftClose.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_shiftClose) IsNot Nothing) Then
				_shiftClose = value
				_items = Nothing
				OnPropertyChanged("ShiftClose")
			End If
		End Set
	End Property

	Public Overridable Property ShiftDesc() As String
		Get
			Return _shiftDesc
		End Get
		Set(ByVal value As String)
			If (_shiftDesc Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _shiftDesc.Equals(value)) OrElse (value Is Nothing AndAlso _shiftDesc IsNot Nothing) Then
				_shiftDesc = value
				_items = Nothing
				OnPropertyChanged("ShiftDesc")
			End If
		End Set
	End Property

	Public Overridable Property CalendarDay() As DateTime
		Get
			Return _calendarDay
		End Get
		Set(ByVal value As DateTime)
			' Same value-type rule as the other dates: only a CalendarDay that differs by Equals
			' updates the field, drops the Items cache and notifies.
			If (CObj(_calendarDay) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _calendarDay.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_calendarDay) IsNot Nothing) Then
				_calendarDay = value
				_items = Nothing
				OnPropertyChanged("CalendarDay")
			End If
		End Set
	End Property

	''' <summary>
	''' XmlIgnore keeps this derived view out of XML serialization. Seven entries are added in the
	''' same order as PropertyInformation.
	''' </summary>
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("DayOpen", _dayOpen)
				_items.Add("DayClose", _dayClose)
				_items.Add("DayDesc", _dayDesc)
				_items.Add("ShiftOpen", _shiftOpen)
				_items.Add("ShiftClose", _shiftClose)
				_items.Add("ShiftDesc", _shiftDesc)
				_items.Add("CalendarDay", _calendarDay)
			End If
			Return _items
		End Get
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As MxDayShiftDetail

	''' <summary>
	''' Created on first access and returned to every caller afterwards, so changes made to it are
	''' seen by all users of Empty. The shared field is assigned first and the With block then fills
	''' it through the setters, raising a notification for each one that changes the value.
	''' </summary>
	Public Shared ReadOnly Property Empty() As MxDayShiftDetail
		Get
			If _empty Is Nothing Then
				_empty = New MxDayShiftDetail
				With _empty
					.DayOpen = MxConstants.DATETIME_NULL
					.DayClose = MxConstants.DATETIME_NULL
					.DayDesc = String.Empty
					.ShiftOpen = MxConstants.DATETIME_NULL
					.ShiftClose = MxConstants.DATETIME_NULL
					.ShiftDesc = String.Empty
					.CalendarDay = MxConstants.DATETIME_NULL
				End With
			End If
			Return _empty
		End Get
	End Property

#End Region

#Region " Property Information "

	''' <summary>
	''' Creates a fresh collection each call, with CalendarDay last. A property renamed without
	''' updating its string here makes GetProperty add Nothing.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim propertyInfoList As New PropertyInfoCollection

		With GetType(MxDayShiftDetail)
			propertyInfoList.Add(.GetProperty("DayOpen"))
			propertyInfoList.Add(.GetProperty("DayClose"))
			propertyInfoList.Add(.GetProperty("DayDesc"))
			propertyInfoList.Add(.GetProperty("ShiftOpen"))
			propertyInfoList.Add(.GetProperty("ShiftClose"))
			propertyInfoList.Add(.GetProperty("ShiftDesc"))
			propertyInfoList.Add(.GetProperty("CalendarDay"))
		End With

		Return propertyInfoList
	End Function

	''' <summary>
	''' Passes PropertyInformation through unchanged; MxDayShiftDetailList.CreateReader hands this
	''' set to MxBusinessObjectDataReader with the list.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()
	End Function

#End Region

End Class
