' Holds one day-and-shift record: open and close times plus a description for the day and for the
' shift. It is filled from the current row of an IDataReader, from an IDictionary, or from
' constructor arguments. Each setter stores a value only when it differs, clears the cached Items
' dictionary and raises OnPropertyChanged with the property's name. PropertyInformation lists the
' six properties in a fixed order, which LabourDayShiftList.CreateReader uses through
' ReaderPropertyInformation.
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
'' Summary description for :  LabourDayShift
'' 
''
''*****************************************************************************
<Serializable()> _
Public Class LabourDayShift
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
	''' Lazily built name-to-value snapshot of the six fields; any setter that changes a value
	''' resets it to Nothing so the next Items read rebuilds it.
	''' </summary>
	Private _items As Dictionary(Of String, Object)

#End Region

#Region " Public Methods "

	Public Sub New()
	End Sub

	''' <summary>
	''' Assigns the fields directly rather than through the setters, so no change notification is
	''' raised and a Nothing description is kept as is.
	''' </summary>
	Public Sub New(ByVal dayOpen As DateTime, ByVal dayClose As DateTime, ByVal dayDesc As String, ByVal shiftOpen As DateTime, ByVal shiftClose As DateTime, ByVal shiftDesc As String)
		_dayOpen = dayOpen
		_dayClose = dayClose
		_dayDesc = dayDesc
		_shiftOpen = shiftOpen
		_shiftClose = shiftClose
		_shiftDesc = shiftDesc
	End Sub

	''' <summary>
	''' Reads only the row the reader is already on and never calls Read. The fallback passed for
	''' dates is MxConstants.DATETIME_NULL and for descriptions Nothing. LabourDayShiftList passes
	''' False so the reader stays open for its next row.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		_dayOpen = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "DayOpen", MxConstants.DATETIME_NULL)
		_dayClose = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "DayClose", MxConstants.DATETIME_NULL)
		_dayDesc = MxDataUtility.TryGetValueFromReader(Of String)(reader, "DayDesc", Nothing)
		_shiftOpen = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "ShiftOpen", MxConstants.DATETIME_NULL)
		_shiftClose = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "ShiftClose", MxConstants.DATETIME_NULL)
		_shiftDesc = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ShiftDesc", Nothing)
		If closeAfterRead Then
			reader.Close()
		End If
	End Sub

	''' <summary>
	''' Uses the same key names as the reader constructor, but the fallback passed for both
	''' descriptions is String.Empty instead of Nothing.
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)
		_dayOpen = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "DayOpen", MxConstants.DATETIME_NULL)
		_dayClose = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "DayClose", MxConstants.DATETIME_NULL)
		_dayDesc = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "DayDesc", String.Empty)
		_shiftOpen = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "ShiftOpen", MxConstants.DATETIME_NULL)
		_shiftClose = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "ShiftClose", MxConstants.DATETIME_NULL)
		_shiftDesc = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ShiftDesc", String.Empty)
	End Sub

#End Region

#Region " Public Properties "

	Public Overridable Property DayOpen() As DateTime
		Get
			Return _dayOpen
		End Get
		Set(ByVal value As DateTime)
			' A boxed DateTime is never Nothing, so only the Equals clause can be true: nothing is
			' stored or raised unless the new time differs from the current one.
			If (CObj(_dayOpen) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _dayOpen.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_dayOpen) IsNot Nothing) Then
				_dayOpen = value
				' Clearing the cache before OnPropertyChanged means a handler that reads Items
				' gets a dictionary rebuilt with the new value.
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
			' OrElse short-circuits, so _dayDesc.Equals runs only once the first clause has
			' failed; Nothing to "Lunch" passes the first clause, "Lunch" to "Lunch" fails all
			' three, "Lunch" to Nothing passes the third, and "lunch" to "Lunch" counts as a
			' change.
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

	''' <summary>
	''' Keys match the constructors' column names. The dictionary holds copies of the field values,
	''' so editing it does not change the entity.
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
			End If
			Return _items
		End Get
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As LabourDayShift

	''' <summary>
	''' Built on first access and then shared, so setting a property on the returned instance
	''' changes what every later caller of Empty sees. The instance is filled through the setters
	''' and stored in _empty only after all six are set.
	''' </summary>
	Public Shared ReadOnly Property Empty() As LabourDayShift
		Get
			If _empty Is Nothing Then
				Dim emptyInstance As New LabourDayShift
				With emptyInstance
					.DayOpen = MxConstants.DATETIME_NULL
					.DayClose = MxConstants.DATETIME_NULL
					.DayDesc = String.Empty
					.ShiftOpen = MxConstants.DATETIME_NULL
					.ShiftClose = MxConstants.DATETIME_NULL
					.ShiftDesc = String.Empty
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

#End Region

#Region " Property Information "

	''' <summary>
	''' Builds a new collection on each call. Type.GetProperty returns Nothing for an unknown name,
	''' so a renamed property whose string is not updated here adds a Nothing entry.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim propertyInfoList As New PropertyInfoCollection

		With GetType(LabourDayShift)
			propertyInfoList.Add(.GetProperty("DayOpen"))
			propertyInfoList.Add(.GetProperty("DayClose"))
			propertyInfoList.Add(.GetProperty("DayDesc"))
			propertyInfoList.Add(.GetProperty("ShiftOpen"))
			propertyInfoList.Add(.GetProperty("ShiftClose"))
			propertyInfoList.Add(.GetProperty("ShiftDesc"))
		End With

		Return propertyInfoList
	End Function

	''' <summary>
	''' Returns exactly the PropertyInformation set; LabourDayShiftList.CreateReader passes it to
	''' MxBusinessObjectDataReader.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()
	End Function

#End Region

End Class
