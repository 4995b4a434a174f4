' Holds one period-close record for an entity: a module, a calendar day, a status, who locked it
' and when, and comments. Setters act only on real changes, clearing the Items cache and calling
' OnPropertyChanged; Items is then rebuilt lazily from the backing fields. Instances come from
' field values, a data reader, a dictionary or another record. The shared Empty instance marks
' every value-type field with MinValue or DATETIME_NULL.
Imports System
Imports System.Data
Imports System.Xml.Serialization
Imports Brinofen.Common.Data.DataHelper
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities.MxConstants

<Serializable()> _
Public Class PeriodCloseRecord
	Inherits EntityBase


#Region " Private Members "

	Private _items As Dictionary(Of String, Object)

       ''' <summary>
       ''' Numeric and date fields are value types, so the constructors and Empty represent "no
       ''' value" as Long.MinValue, Integer.MinValue or DATETIME_NULL instead of Nothing.
       ''' </summary>
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _entityID As Long
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _moduleID As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _calendarDay As Date
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _status As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _lockedBy As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _lockDate As Date
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _comments As String

#End Region

#Region " Public Properties "
       Public Overridable Property EntityID() As Long
           Get
               Return _entityID
           End Get
           Set(ByVal Value As Long)
               ' Value types compare with <>, so assigning an equal value leaves the Items cache
               ' alone and raises no change.
               If _entityID <> Value Then
                   _entityID = Value
                   _items = Nothing
                   OnPropertyChanged("EntityID")
               End If
           End Set
       End Property

	Public Overridable Property ModuleID() As Integer
		Get
			Return _moduleID
		End Get
		Set(ByVal Value As Integer)
			If _moduleID <> Value Then
				_moduleID = Value
				_items = Nothing
				OnPropertyChanged("ModuleID")
			End If
		End Set
	End Property

	Public Overridable Property CalendarDay() As Date
		Get
			Return _calendarDay
		End Get
		Set(ByVal Value As Date)
			If _calendarDay <> Value Then
				_calendarDay = Value
				_items = Nothing
				OnPropertyChanged("CalendarDay")
			End If
		End Set
	End Property

	Public Overridable Property Status() As Integer
		Get
			Return _status
		End Get
		Set(ByVal Value As Integer)
			If _status <> Value Then
				_status = Value
				_items = Nothing
				OnPropertyChanged("Status")
			End If
		End Set
	End Property

	Public Overridable Property LockedBy() As String
		Get
			Return _lockedBy
		End Get
		Set(ByVal Value As String)
			' Ordinal comparison with Nothing allowed on either side: Nothing to "" counts as a
			' change, and so does "ABC" to "abc".
			If (_lockedBy Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _lockedBy.Equals(Value)) OrElse (Value Is Nothing AndAlso _lockedBy IsNot Nothing) Then
				_lockedBy = Value
				_items = Nothing
				OnPropertyChanged("LockedBy")
			End If
		End Set
	End Property

	Public Overridable Property LockDate() As Date
		Get
			Return _lockDate
		End Get
		Set(ByVal Value As Date)
			If _lockDate <> Value Then
				_lockDate = Value
				_items = Nothing
				OnPropertyChanged("LockDate")
			End If
		End Set
	End Property

	Public Overridable Property Comments() As String
		Get
			Return _comments
		End Get
		Set(ByVal Value As String)
			If (_comments Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _comments.Equals(Value)) OrElse (Value Is Nothing AndAlso _comments IsNot Nothing) Then
				_comments = Value
				_items = Nothing
				OnPropertyChanged("Comments")
			End If
		End Set
	End Property

#End Region


#Region " ModuleType "

	''' <summary>
	''' Declares the single member Global. ModuleID is stored as a plain Integer and is never
	''' checked against this enum here.
	''' </summary>
	Public Enum ModuleType
		[Global]
	End Enum


#End Region

#Region " Constructors "

	Public Sub New()
	End Sub

       ''' <summary>
       ''' Fields are written directly, so no PropertyChanged is raised for the new instance.
       ''' </summary>
       Public Sub New(ByVal entityID As Long, ByVal moduleID As Integer, ByVal calendarDay As Date, ByVal status As Integer, _
                       ByVal lockedBy As String, ByVal lockDate As Date, ByVal comments As String)
           _entityID = entityID
           _moduleID = moduleID
           _calendarDay = calendarDay
           _status = status
           _lockedBy = lockedBy
           _lockDate = lockDate
           _comments = comments
       End Sub

	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Missing values fall back to MinValue markers for numbers, DATETIME_NULL for dates and
	''' Nothing for text. The reader is closed afterwards unless closeAfterRead is False; the
	''' single-argument overload always passes True.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
           _entityID = TryGetValueFromReader(reader, "EntityID", CLng(Long.MinValue))
           _moduleID = TryGetValueFromReader(reader, "ModuleID", CInt(Integer.MinValue))
		_calendarDay = TryGetValueFromReader(reader, "CalendarDay", CDate(DATETIME_NULL))
		_status = TryGetValueFromReader(reader, "Status", CInt(Integer.MinValue))
		_lockedBy = TryGetValueFromReader(reader, "LockedBy", CStr(Nothing))
		_lockDate = TryGetValueFromReader(reader, "LockDate", CDate(DATETIME_NULL))
		_comments = TryGetValueFromReader(reader, "Comments", CStr(Nothing))

           If closeAfterRead Then
               reader.Close()
           End If

       End Sub


	''' <summary>
	''' Text falls back to String.Empty here but to Nothing in the reader overload. An absent
	''' LockedBy or Comments therefore differs depending on where the record came from.
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)
		_entityID = TryGetValueFromDictionary(dictionary, "EntityID", CLng(Long.MinValue))
		_moduleID = TryGetValueFromDictionary(dictionary, "ModuleID", CInt(Integer.MinValue))
		_calendarDay = TryGetValueFromDictionary(dictionary, "CalendarDay", CDate(DATETIME_NULL))
		_status = TryGetValueFromDictionary(dictionary, "Status", CInt(Integer.MinValue))
		_lockedBy = TryGetValueFromDictionary(dictionary, "LockedBy", String.Empty)
		_lockDate = TryGetValueFromDictionary(dictionary, "LockDate", CDate(DATETIME_NULL))
		_comments = TryGetValueFromDictionary(dictionary, "Comments", String.Empty)
	End Sub

	''' <summary>
	''' Copies through the setters, so each value that differs from the default raises
	''' PropertyChanged while the new record is being built.
	''' </summary>
	Public Sub New(ByVal source As PeriodCloseRecord)
		EntityID = source.EntityID
		ModuleID = source.ModuleID
		CalendarDay = source.CalendarDay
		Status = source.Status
		LockedBy = source.LockedBy
		LockDate = source.LockDate
		Comments = source.Comments
	End Sub

#End Region

	''' <summary>
	''' Built on first read from the backing fields and reused until a setter sets _items to
	''' Nothing. Keys match the property names and the order of PropertyInformation.
	''' </summary>
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			If _items Is Nothing Then
                   _items = New Dictionary(Of String, Object)

                   _items.Add("EntityID", _entityID)

				_items.Add("ModuleID", _moduleID)
				_items.Add("CalendarDay", _calendarDay)
				_items.Add("Status", _status)
				_items.Add("LockedBy", _lockedBy)
				_items.Add("LockDate", _lockDate)
				_items.Add("Comments", _comments)
			End If
			Return _items
		End Get
	End Property


	Public Shared ReadOnly Property Empty() As PeriodCloseRecord
		Get
			' The record is fully populated in a local variable before it is stored in _empty, so
			' the shared field never holds a partly set record. Once stored, all callers share it,
			' and any edit to it is seen by every later caller.
			If _empty Is Nothing Then
				Dim emptyInstance As New PeriodCloseRecord()
				With emptyInstance

                       .EntityID = CLng(Long.MinValue)

					.ModuleID = CInt(Integer.MinValue)
					.CalendarDay = CDate(DATETIME_NULL)
					.Status = CInt(Integer.MinValue)
					.LockedBy = String.Empty
					.LockDate = CDate(DATETIME_NULL)
					.Comments = String.Empty
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As PeriodCloseRecord

	''' <summary>
	''' Returns a new collection on each call, built by reflecting over the seven public properties
	''' by name. A name that no longer matches a property yields a Nothing entry.
	''' </summary>
	Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		Dim info As New RENVATEC.Utilities.PropertyInfoCollection()
		Dim thisClass As Type = GetType(PeriodCloseRecord)


           info.Add(thisClass.GetProperty("EntityID"))

		info.Add(thisClass.GetProperty("ModuleID"))
		info.Add(thisClass.GetProperty("CalendarDay"))
		info.Add(thisClass.GetProperty("Status"))
		info.Add(thisClass.GetProperty("LockedBy"))
		info.Add(thisClass.GetProperty("LockDate"))
		info.Add(thisClass.GetProperty("Comments"))
		Return info
	End Function

	''' <summary>
	''' Reader column names match the property names used in the reader constructor, so the same
	''' list is returned.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		Return PropertyInformation()
	End Function


End Class
