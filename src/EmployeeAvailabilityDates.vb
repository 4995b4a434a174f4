' Defines an availability record for one employee and a list type that holds many such records. A
' record can be filled in four ways: field by field from arguments, from the current row of an
' IDataReader, from an IDictionary keyed by property name, or by copying another record through
' its property setters. Any setter that detects a change drops the cached Items map. Items,
' PropertyInformation and the list's CreateReader all work from the same 23 property names in the
' same order. The list reads every row of a reader into records, hands them out as a base-class
' list or through a business-object data reader, and makes per-record copies.
Imports System.Reflection
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

#Region "class EmployeeAvailabilityDates"
''' <summary>
''' Holds one employee's availability record: start and end day and time, seven per-day strings
''' paired with seven dates, and a date-to-string map. Every setter raises PropertyChanged only
''' when the value changes, and it first drops the cached Items snapshot.
''' </summary>
<Serializable()> _
Public Class EmployeeAvailabilityDates
  Inherits EntityBase

  ''' <summary>
  ''' Every backing field except _items carries DebuggerBrowsable Never, so the debugger's variable
  ''' windows show the public properties instead of listing each value twice.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _entityID As Int64
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _employeeID As Int64
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _employeeName As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _storeName As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _availabilityStartDay As Int16
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _availabilityEndDay As Int16
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _availabilityStartTime As Int16
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _availabilityEndTime As Int16
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _availableDay1 As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _availableDay2 As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _availableDay3 As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _availableDay4 As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _availableDay5 As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _availableDay6 As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _availableDay7 As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _date1 As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _date2 As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _date3 As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _date4 As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _date5 As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _date6 As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _date7 As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _availabilityDateTime As Dictionary(Of DateTime, String)
  ''' <summary>
  ''' Lazily built name-to-value snapshot behind Items. Nothing means stale or not yet built.
  ''' Setters set it back to Nothing on a change, and no constructor fills it, so the first read of
  ''' Items after construction builds it from the fields.
  ''' </summary>
  Private _items As Dictionary(Of String, Object)


  Public Overridable Property EntityID() As Int64
    Get
      Return _entityID
    End Get
    Set(ByVal value As Int64)
      ' AndAlso binds tighter than OrElse, and for a number Nothing means 0. The test therefore
      ' reads: differs, or was 0 and is not, or was not 0 and is. The last two parts already imply
      ' the first, so the whole test is plain inequality. Setting 5 over 5 does nothing; setting 5
      ' over 0 stores the value, clears the cache and raises the event. The Int64, Int16 and
      ' DateTime setters below all use this shape.
      If _entityID <> value OrElse _entityID = Nothing AndAlso value <> Nothing OrElse _entityID <> Nothing AndAlso value = Nothing Then
        _entityID = value
        ' Clearing the cache makes the next read of Items rebuild it from the fields. It happens
        ' before the event is raised, so a PropertyChanged handler that reads Items sees
        ' the new values.
        _items = Nothing
        Me.OnPropertyChanged("EntityID")
      End If
    End Set
  End Property

  Public Overridable Property EmployeeID() As Int64
    Get
      Return _employeeID
    End Get
    Set(ByVal value As Int64)
      If _employeeID <> value OrElse _employeeID = Nothing AndAlso value <> Nothing OrElse _employeeID <> Nothing AndAlso value = Nothing Then
        _employeeID = value
        _items = Nothing
        Me.OnPropertyChanged("EmployeeID")
      End If
    End Set
  End Property

  Public Overridable Property EmployeeName() As String
    Get
      Return _employeeName
    End Get
    Set(ByVal value As String)
      ' For strings the extra parts do matter. VB's <> treats Nothing and an empty string as
      ' equal, so going from Nothing to "" fails the first part but passes the Is Nothing part,
      ' and the change is stored and raised. Going from "a" to "a" passes no part and is skipped.
      ' StoreName and the seven AvailableDay setters use the same test.
      If _employeeName <> value OrElse _employeeName Is Nothing AndAlso Not value Is Nothing OrElse Not _employeeName Is Nothing AndAlso value Is Nothing Then
        _employeeName = value
        _items = Nothing
        Me.OnPropertyChanged("EmployeeName")
      End If
    End Set
  End Property

  Public Overridable Property StoreName() As String
    Get
      Return _storeName
    End Get
    Set(ByVal value As String)
      If _storeName <> value OrElse _storeName Is Nothing AndAlso Not value Is Nothing OrElse Not _storeName Is Nothing AndAlso value Is Nothing Then
        _storeName = value
        _items = Nothing
        Me.OnPropertyChanged("StoreName")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Empty sets Short.MinValue (-32768) here, and the reader and dictionary constructors pass that
  ''' same value to their lookup helpers. A plain New() leaves 0, so code testing for an unset day
  ''' or time must know which way the record was made.
  ''' </summary>
  Public Overridable Property AvailabilityStartDay() As Int16
    Get
      Return _availabilityStartDay
    End Get
    Set(ByVal value As Int16)
      If _availabilityStartDay <> value OrElse _availabilityStartDay = Nothing AndAlso value <> Nothing OrElse _availabilityStartDay <> Nothing AndAlso value = Nothing Then
        _availabilityStartDay = value
        _items = Nothing
        Me.OnPropertyChanged("AvailabilityStartDay")
      End If
    End Set
  End Property

  Public Overridable Property AvailabilityEndDay() As Int16
    Get
      Return _availabilityEndDay
    End Get
    Set(ByVal value As Int16)
      If _availabilityEndDay <> value OrElse _availabilityEndDay = Nothing AndAlso value <> Nothing OrElse _availabilityEndDay <> Nothing AndAlso value = Nothing Then
        _availabilityEndDay = value
        _items = Nothing
        Me.OnPropertyChanged("AvailabilityEndDay")
      End If
    End Set
  End Property

  Public Overridable Property AvailabilityStartTime() As Int16
    Get
      Return _availabilityStartTime
    End Get
    Set(ByVal value As Int16)
      If _availabilityStartTime <> value OrElse _availabilityStartTime = Nothing AndAlso value <> Nothing OrElse _availabilityStartTime <> Nothing AndAlso value = Nothing Then
        _availabilityStartTime = value
        _items = Nothing
        Me.OnPropertyChanged("AvailabilityStartTime")
      End If
    End Set
  End Property

  Public Overridable Property AvailabilityEndTime() As Int16
    Get
      Return _availabilityEndTime
    End Get
    Set(ByVal value As Int16)
      If _availabilityEndTime <> value OrElse _availabilityEndTime = Nothing AndAlso value <> Nothing OrElse _availabilityEndTime <> Nothing AndAlso value = Nothing Then
        _availabilityEndTime = value
        _items = Nothing
        Me.OnPropertyChanged("AvailabilityEndTime")
      End If
    End Set
  End Property

  ''' <summary>
  ''' The seven AvailableDayN strings share their numbering with the seven DateN values. Nothing in
  ''' this class checks that they agree with each other or with AvailabilityDateTime.
  ''' </summary>
  Public Overridable Property AvailableDay1() As String
    Get
      Return _availableDay1
    End Get
    Set(ByVal value As String)
      If _availableDay1 <> value OrElse _availableDay1 Is Nothing AndAlso Not value Is Nothing OrElse Not _availableDay1 Is Nothing AndAlso value Is Nothing Then
        _availableDay1 = value
        _items = Nothing
        Me.OnPropertyChanged("AvailableDay1")
      End If
    End Set
  End Property

  Public Overridable Property AvailableDay2() As String
    Get
      Return _availableDay2
    End Get
    Set(ByVal value As String)
      If _availableDay2 <> value OrElse _availableDay2 Is Nothing AndAlso Not value Is Nothing OrElse Not _availableDay2 Is Nothing AndAlso value Is Nothing Then
        _availableDay2 = value
        _items = Nothing
        Me.OnPropertyChanged("AvailableDay2")
      End If
    End Set
  End Property

  Public Overridable Property AvailableDay3() As String
    Get
      Return _availableDay3
    End Get
    Set(ByVal value As String)
      If _availableDay3 <> value OrElse _availableDay3 Is Nothing AndAlso Not value Is Nothing OrElse Not _availableDay3 Is Nothing AndAlso value Is Nothing Then
        _availableDay3 = value
        _items = Nothing
        Me.OnPropertyChanged("AvailableDay3")
      End If
    End Set
  End Property

  Public Overridable Property AvailableDay4() As String
    Get
      Return _availableDay4
    End Get
    Set(ByVal value As String)
      If _availableDay4 <> value OrElse _availableDay4 Is Nothing AndAlso Not value Is Nothing OrElse Not _availableDay4 Is Nothing AndAlso value Is Nothing Then
        _availableDay4 = value
        _items = Nothing
        Me.OnPropertyChanged("AvailableDay4")
      End If
    End Set
  End Property

  Public Overridable Property AvailableDay5() As String
    Get
      Return _availableDay5
    End Get
    Set(ByVal value As String)
      If _availableDay5 <> value OrElse _availableDay5 Is Nothing AndAlso Not value Is Nothing OrElse Not _availableDay5 Is Nothing AndAlso value Is Nothing Then
        _availableDay5 = value
        _items = Nothing
        Me.OnPropertyChanged("AvailableDay5")
      End If
    End Set
  End Property

  Public Overridable Property AvailableDay6() As String
    Get
      Return _availableDay6
    End Get
    Set(ByVal value As String)
      If _availableDay6 <> value OrElse _availableDay6 Is Nothing AndAlso Not value Is Nothing OrElse Not _availableDay6 Is Nothing AndAlso value Is Nothing Then
        _availableDay6 = value
        _items = Nothing
        Me.OnPropertyChanged("AvailableDay6")
      End If
    End Set
  End Property

  Public Overridable Property AvailableDay7() As String
    Get
      Return _availableDay7
    End Get
    Set(ByVal value As String)
      If _availableDay7 <> value OrElse _availableDay7 Is Nothing AndAlso Not value Is Nothing OrElse Not _availableDay7 Is Nothing AndAlso value Is Nothing Then
        _availableDay7 = value
        _items = Nothing
        Me.OnPropertyChanged("AvailableDay7")
      End If
    End Set
  End Property

  Public Overridable Property Date1() As DateTime
    Get
      Return _date1
    End Get
    Set(ByVal value As DateTime)
      ' For DateTime, Nothing is DateTime.MinValue, so the extra parts again reduce to inequality.
      ' The <> operator compares ticks only, so two values at the same instant but with different
      ' Kind count as equal and raise nothing.
      If _date1 <> value OrElse _date1 = Nothing AndAlso value <> Nothing OrElse _date1 <> Nothing AndAlso value = Nothing Then
        _date1 = value
        _items = Nothing
        Me.OnPropertyChanged("Date1")
      End If
    End Set
  End Property

  Public Overridable Property Date2() As DateTime
    Get
      Return _date2
    End Get
    Set(ByVal value As DateTime)
      If _date2 <> value OrElse _date2 = Nothing AndAlso value <> Nothing OrElse _date2 <> Nothing AndAlso value = Nothing Then
        _date2 = value
        _items = Nothing
        Me.OnPropertyChanged("Date2")
      End If
    End Set
  End Property

  Public Overridable Property Date3() As DateTime
    Get
      Return _date3
    End Get
    Set(ByVal value As DateTime)
      If _date3 <> value OrElse _date3 = Nothing AndAlso value <> Nothing OrElse _date3 <> Nothing AndAlso value = Nothing Then
        _date3 = value
        _items = Nothing
        Me.OnPropertyChanged("Date3")
      End If
    End Set
  End Property

  Public Overridable Property Date4() As DateTime
    Get
      Return _date4
    End Get
    Set(ByVal value As DateTime)
      If _date4 <> value OrElse _date4 = Nothing AndAlso value <> Nothing OrElse _date4 <> Nothing AndAlso value = Nothing Then
        _date4 = value
        _items = Nothing
        Me.OnPropertyChanged("Date4")
      End If
    End Set
  End Property

  Public Overridable Property Date5() As DateTime
    Get
      Return _date5
    End Get
    Set(ByVal value As DateTime)
      If _date5 <> value OrElse _date5 = Nothing AndAlso value <> Nothing OrElse _date5 <> Nothing AndAlso value = Nothing Then
        _date5 = value
        _items = Nothing
        Me.OnPropertyChanged("Date5")
      End If
    End Set
  End Property

  Public Overridable Property Date6() As DateTime
    Get
      Return _date6
    End Get
    Set(ByVal value As DateTime)
      If _date6 <> value OrElse _date6 = Nothing AndAlso value <> Nothing OrElse _date6 <> Nothing AndAlso value = Nothing Then
        _date6 = value
        _items = Nothing
        Me.OnPropertyChanged("Date6")
      End If
    End Set
  End Property

  Public Overridable Property Date7() As DateTime
    Get
      Return _date7
    End Get
    Set(ByVal value As DateTime)
      If _date7 <> value OrElse _date7 = Nothing AndAlso value <> Nothing OrElse _date7 <> Nothing AndAlso value = Nothing Then
        _date7 = value
        _items = Nothing
        Me.OnPropertyChanged("Date7")
      End If
    End Set
  End Property

  Public Overridable Property AvailabilityDateTime() As Dictionary(Of DateTime, String)
    Get
      Return _availabilityDateTime
    End Get
    Set(ByVal value As Dictionary(Of DateTime, String))
      ' IsNot is a reference test. Handing in a new dictionary with the same entries counts as a
      ' change and raises the event, while handing back the same object does not. Setting Nothing
      ' over Nothing passes no part, so Empty's assignment of Nothing raises no event.
      If _availabilityDateTime IsNot value OrElse _availabilityDateTime Is Nothing AndAlso Not value Is Nothing OrElse Not _availabilityDateTime Is Nothing AndAlso value Is Nothing Then
        _availabilityDateTime = value
        _items = Nothing
        Me.OnPropertyChanged("AvailabilityDateTime")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Leaves every field at its .NET default: 0 for numbers, Nothing for strings and the dictionary,
  ''' and DateTime.MinValue for dates. These differ from the values Empty uses.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Writes straight to the fields, so no setter runs and no PropertyChanged is raised. The
  ''' dictionary argument is stored as given, so the caller and this record hold the same object.
  ''' </summary>
  Public Sub New(ByVal entityID As Int64, ByVal employeeID As Int64, ByVal employeeName As String, ByVal storeName As String, ByVal availabilityStartDay As Int16, ByVal availabilityEndDay As Int16, ByVal availabilityStartTime As Int16, ByVal availabilityEndTime As Int16, ByVal availableDay1 As String, ByVal availableDay2 As String, ByVal availableDay3 As String, ByVal availableDay4 As String, ByVal availableDay5 As String, ByVal availableDay6 As String, ByVal availableDay7 As String, ByVal date1 As DateTime, ByVal date2 As DateTime, ByVal date3 As DateTime, ByVal date4 As DateTime, ByVal date5 As DateTime, ByVal date6 As DateTime, ByVal date7 As DateTime, ByVal availabilityDateTime As Dictionary(Of DateTime, String))
    MyBase.New()
    _entityID = entityID
    _employeeID = employeeID
    _employeeName = employeeName
    _storeName = storeName
    _availabilityStartDay = availabilityStartDay
    _availabilityEndDay = availabilityEndDay
    _availabilityStartTime = availabilityStartTime
    _availabilityEndTime = availabilityEndTime
    _availableDay1 = availableDay1
    _availableDay2 = availableDay2
    _availableDay3 = availableDay3
    _availableDay4 = availableDay4
    _availableDay5 = availableDay5
    _availableDay6 = availableDay6
    _availableDay7 = availableDay7
    _date1 = date1
    _date2 = date2
    _date3 = date3
    _date4 = date4
    _date5 = date5
    _date6 = date6
    _date7 = date7
    _availabilityDateTime = availabilityDateTime

  End Sub

  '
  ' Constructor to generate this object from a
  ' Data Reader's current record.
  '
  Public Sub New(ByVal reader As IDataReader)
    ' Passes True, so the reader is closed once this one row has been read. Use the two-argument
    ' form when more rows follow.
    Me.New(reader, True)
  End Sub

  '
  ' Constructor to generate this object from a
  ' Data Reader's current record.
  '
  ' The closeAfterRead parameter should be True if you
  ' expect the  reader object to have one record. The
  ' reader object will be closed. Otherwise, it should
  ' be set to False and the reader object will be
  ' left as is.
  '
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    Me.New()
    ' The reader must already be positioned on a row, because this constructor never calls Read.
    ' Each column is looked up by the property's own name, with a third argument of the field's
    ' type. For ids, days, times and dates that argument is the same value Empty uses. For strings
    ' it is Nothing here, while the dictionary constructor passes String.Empty.
    _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
    _employeeID = MxDataUtility.TryGetValueFromReader(reader, "EmployeeID", Long.MinValue)
    _employeeName = MxDataUtility.TryGetValueFromReader(reader, "EmployeeName", CType(Nothing, String))
    _storeName = MxDataUtility.TryGetValueFromReader(reader, "StoreName", CType(Nothing, String))
    _availabilityStartDay = MxDataUtility.TryGetValueFromReader(reader, "AvailabilityStartDay", Short.MinValue)
    _availabilityEndDay = MxDataUtility.TryGetValueFromReader(reader, "AvailabilityEndDay", Short.MinValue)
    _availabilityStartTime = MxDataUtility.TryGetValueFromReader(reader, "AvailabilityStartTime", Short.MinValue)
    _availabilityEndTime = MxDataUtility.TryGetValueFromReader(reader, "AvailabilityEndTime", Short.MinValue)
    _availableDay1 = MxDataUtility.TryGetValueFromReader(reader, "AvailableDay1", CType(Nothing, String))
    _availableDay2 = MxDataUtility.TryGetValueFromReader(reader, "AvailableDay2", CType(Nothing, String))
    _availableDay3 = MxDataUtility.TryGetValueFromReader(reader, "AvailableDay3", CType(Nothing, String))
    _availableDay4 = MxDataUtility.TryGetValueFromReader(reader, "AvailableDay4", CType(Nothing, String))
    _availableDay5 = MxDataUtility.TryGetValueFromReader(reader, "AvailableDay5", CType(Nothing, String))
    _availableDay6 = MxDataUtility.TryGetValueFromReader(reader, "AvailableDay6", CType(Nothing, String))
    _availableDay7 = MxDataUtility.TryGetValueFromReader(reader, "AvailableDay7", CType(Nothing, String))
    _date1 = MxDataUtility.TryGetValueFromReader(reader, "Date1", MxConstants.DATETIME_NULL)
    _date2 = MxDataUtility.TryGetValueFromReader(reader, "Date2", MxConstants.DATETIME_NULL)
    _date3 = MxDataUtility.TryGetValueFromReader(reader, "Date3", MxConstants.DATETIME_NULL)
    _date4 = MxDataUtility.TryGetValueFromReader(reader, "Date4", MxConstants.DATETIME_NULL)
    _date5 = MxDataUtility.TryGetValueFromReader(reader, "Date5", MxConstants.DATETIME_NULL)
    _date6 = MxDataUtility.TryGetValueFromReader(reader, "Date6", MxConstants.DATETIME_NULL)
    _date7 = MxDataUtility.TryGetValueFromReader(reader, "Date7", MxConstants.DATETIME_NULL)
    _availabilityDateTime = MxDataUtility.TryGetValueFromReader(reader, "AvailabilityDateTime", CType(Nothing, Dictionary(Of DateTime, String)))

    ' Closing happens only after every field has been read. Passing False leaves the reader open,
    ' which lets the list constructor keep calling Read for further rows.
    If closeAfterRead Then reader.Close()
  End Sub

  Public Sub New(ByVal dictionary As IDictionary)
    ' Like the reader constructor, this one assigns fields directly after Me.New(), so no
    ' PropertyChanged is raised and _items stays Nothing. Keys are expected to match the property
    ' names exactly.
    Me.New()
    _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
    _employeeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EmployeeID", Long.MinValue)
    _employeeName = MxDataUtility.TryGetValueFromDictionary(dictionary, "EmployeeName", String.Empty)
    _storeName = MxDataUtility.TryGetValueFromDictionary(dictionary, "StoreName", String.Empty)
    _availabilityStartDay = MxDataUtility.TryGetValueFromDictionary(dictionary, "AvailabilityStartDay", Short.MinValue)
    _availabilityEndDay = MxDataUtility.TryGetValueFromDictionary(dictionary, "AvailabilityEndDay", Short.MinValue)
    _availabilityStartTime = MxDataUtility.TryGetValueFromDictionary(dictionary, "AvailabilityStartTime", Short.MinValue)
    _availabilityEndTime = MxDataUtility.TryGetValueFromDictionary(dictionary, "AvailabilityEndTime", Short.MinValue)
    _availableDay1 = MxDataUtility.TryGetValueFromDictionary(dictionary, "AvailableDay1", String.Empty)
    _availableDay2 = MxDataUtility.TryGetValueFromDictionary(dictionary, "AvailableDay2", String.Empty)
    _availableDay3 = MxDataUtility.TryGetValueFromDictionary(dictionary, "AvailableDay3", String.Empty)
    _availableDay4 = MxDataUtility.TryGetValueFromDictionary(dictionary, "AvailableDay4", String.Empty)
    _availableDay5 = MxDataUtility.TryGetValueFromDictionary(dictionary, "AvailableDay5", String.Empty)
    _availableDay6 = MxDataUtility.TryGetValueFromDictionary(dictionary, "AvailableDay6", String.Empty)
    _availableDay7 = MxDataUtility.TryGetValueFromDictionary(dictionary, "AvailableDay7", String.Empty)
    _date1 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Date1", MxConstants.DATETIME_NULL)
    _date2 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Date2", MxConstants.DATETIME_NULL)
    _date3 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Date3", MxConstants.DATETIME_NULL)
    _date4 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Date4", MxConstants.DATETIME_NULL)
    _date5 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Date5", MxConstants.DATETIME_NULL)
    _date6 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Date6", MxConstants.DATETIME_NULL)
    _date7 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Date7", MxConstants.DATETIME_NULL)
    _availabilityDateTime = MxDataUtility.TryGetValueFromDictionary(dictionary, "AvailabilityDateTime", CType(Nothing, Dictionary(Of DateTime, String)))

  End Sub

  Public Sub New(ByVal source As EmployeeAvailabilityDates)
    Me.New()
    ' Copies through the public setters. Each setter raises PropertyChanged only where the source
    ' value differs from this new object's default: a source EntityID of 0 raises nothing, while
    ' Long.MinValue does. Source must not be Nothing, since its properties are read without a
    ' check. AvailabilityDateTime is copied as a reference, so the copy and the source hold the
    ' same dictionary.
    Me.EntityID = source.EntityID
    Me.EmployeeID = source.EmployeeID
    Me.EmployeeName = source.EmployeeName
    Me.StoreName = source.StoreName
    Me.AvailabilityStartDay = source.AvailabilityStartDay
    Me.AvailabilityEndDay = source.AvailabilityEndDay
    Me.AvailabilityStartTime = source.AvailabilityStartTime
    Me.AvailabilityEndTime = source.AvailabilityEndTime
    Me.AvailableDay1 = source.AvailableDay1
    Me.AvailableDay2 = source.AvailableDay2
    Me.AvailableDay3 = source.AvailableDay3
    Me.AvailableDay4 = source.AvailableDay4
    Me.AvailableDay5 = source.AvailableDay5
    Me.AvailableDay6 = source.AvailableDay6
    Me.AvailableDay7 = source.AvailableDay7
    Me.Date1 = source.Date1
    Me.Date2 = source.Date2
    Me.Date3 = source.Date3
    Me.Date4 = source.Date4
    Me.Date5 = source.Date5
    Me.Date6 = source.Date6
    Me.Date7 = source.Date7
    Me.AvailabilityDateTime = source.AvailabilityDateTime
  End Sub

  ''' <summary>
  ''' XmlIgnore keeps XmlSerializer away from this map, which only repeats values the other public
  ''' properties already expose.
  ''' </summary>
  <System.Xml.Serialization.XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
    Get
      ' The map is built on the first read after a setter clears _items, and the same instance is
      ' returned until the next change. Anyone holding a map from before a change keeps the old
      ' values, because the value fields were boxed when it was built. The map always refers to
      ' the current AvailabilityDateTime object at build time.
      If _items Is Nothing Then
        _items = New System.Collections.Generic.Dictionary(Of String, Object)()
        ' Key names and order match PropertyInformation and the constructors. A new property must
        ' be added in all of these places to stay in step.
        _items.Add("EntityID", _entityID)
        _items.Add("EmployeeID", _employeeID)
        _items.Add("EmployeeName", _employeeName)
        _items.Add("StoreName", _storeName)
        _items.Add("AvailabilityStartDay", _availabilityStartDay)
        _items.Add("AvailabilityEndDay", _availabilityEndDay)
        _items.Add("AvailabilityStartTime", _availabilityStartTime)
        _items.Add("AvailabilityEndTime", _availabilityEndTime)
        _items.Add("AvailableDay1", _availableDay1)
        _items.Add("AvailableDay2", _availableDay2)
        _items.Add("AvailableDay3", _availableDay3)
        _items.Add("AvailableDay4", _availableDay4)
        _items.Add("AvailableDay5", _availableDay5)
        _items.Add("AvailableDay6", _availableDay6)
        _items.Add("AvailableDay7", _availableDay7)
        _items.Add("Date1", _date1)
        _items.Add("Date2", _date2)
        _items.Add("Date3", _date3)
        _items.Add("Date4", _date4)
        _items.Add("Date5", _date5)
        _items.Add("Date6", _date6)
        _items.Add("Date7", _date7)
        _items.Add("AvailabilityDateTime", _availabilityDateTime)

      End If
      Return _items
    End Get
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private Shared _empty As EmployeeAvailabilityDates

  ''' <summary>
  ''' Creates one shared instance on first use and returns that same object to every later caller.
  ''' It is filled through the setters: ids are Long.MinValue, days and times Short.MinValue,
  ''' strings empty, dates MxConstants.DATETIME_NULL, and AvailabilityDateTime stays Nothing.
  ''' Because the setters are public, a change made through this object is seen by every later
  ''' caller of Empty.
  ''' </summary>
  Public Shared ReadOnly Property Empty() As EmployeeAvailabilityDates
    Get
      If _empty Is Nothing Then
        Dim emptyInstance As New EmployeeAvailabilityDates()
        With emptyInstance
          .EntityID = Long.MinValue
          .EmployeeID = Long.MinValue
          ' The field starts as Nothing, so assigning "" passes the Is Nothing part of the setter
          ' test. The empty string is really stored, and an event is raised on this not-yet-shared
          ' instance.
          .EmployeeName = String.Empty
          .StoreName = String.Empty
          .AvailabilityStartDay = Short.MinValue
          .AvailabilityEndDay = Short.MinValue
          .AvailabilityStartTime = Short.MinValue
          .AvailabilityEndTime = Short.MinValue
          .AvailableDay1 = String.Empty
          .AvailableDay2 = String.Empty
          .AvailableDay3 = String.Empty
          .AvailableDay4 = String.Empty
          .AvailableDay5 = String.Empty
          .AvailableDay6 = String.Empty
          .AvailableDay7 = String.Empty
          .Date1 = MxConstants.DATETIME_NULL
          .Date2 = MxConstants.DATETIME_NULL
          .Date3 = MxConstants.DATETIME_NULL
          .Date4 = MxConstants.DATETIME_NULL
          .Date5 = MxConstants.DATETIME_NULL
          .Date6 = MxConstants.DATETIME_NULL
          .Date7 = MxConstants.DATETIME_NULL
          .AvailabilityDateTime = Nothing
        End With
        _empty = emptyInstance
      End If
      Return _empty
    End Get
  End Property


  ''' <summary>
  ''' Builds a new collection on every call, looking each property up by name with Type.GetProperty.
  ''' GetProperty returns Nothing for a name that is not found, so a renamed property must be
  ''' renamed here too. The order follows Items and the constructors.
  ''' </summary>
  Public Overloads Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
    Dim info As New PropertyInfoCollection
    Dim t As Type = GetType(EmployeeAvailabilityDates)
    info.Add(t.GetProperty("EntityID"))
    info.Add(t.GetProperty("EmployeeID"))
    info.Add(t.GetProperty("EmployeeName"))
    info.Add(t.GetProperty("StoreName"))
    info.Add(t.GetProperty("AvailabilityStartDay"))
    info.Add(t.GetProperty("AvailabilityEndDay"))
    info.Add(t.GetProperty("AvailabilityStartTime"))
    info.Add(t.GetProperty("AvailabilityEndTime"))
    info.Add(t.GetProperty("AvailableDay1"))
    info.Add(t.GetProperty("AvailableDay2"))
    info.Add(t.GetProperty("AvailableDay3"))
    info.Add(t.GetProperty("AvailableDay4"))
    info.Add(t.GetProperty("AvailableDay5"))
    info.Add(t.GetProperty("AvailableDay6"))
    info.Add(t.GetProperty("AvailableDay7"))
    info.Add(t.GetProperty("Date1"))
    info.Add(t.GetProperty("Date2"))
    info.Add(t.GetProperty("Date3"))
    info.Add(t.GetProperty("Date4"))
    info.Add(t.GetProperty("Date5"))
    info.Add(t.GetProperty("Date6"))
    info.Add(t.GetProperty("Date7"))
    info.Add(t.GetProperty("AvailabilityDateTime"))
    Return info
  End Function

  ''' <summary>
  ''' Returns the same 23-entry description as PropertyInformation. CreateReader passes this to the
  ''' data reader it builds.
  ''' </summary>
  Public Overloads Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
    Return PropertyInformation()
  End Function
End Class
#End Region 'class EmployeeAvailabilityDates


#Region "class EmployeeAvailabilityDatesList"
''' <summary>
''' A generic List of records with extra constructors and helpers for reading rows, widening to the
''' base type, wrapping in a data reader and copying.
''' </summary>
<Serializable()> _
Public Class EmployeeAvailabilityDatesList
  Inherits System.Collections.Generic.List(Of EmployeeAvailabilityDates)

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal reader As IDataReader)
    ' Passes True, so the reader is closed after the last row has been consumed.
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Reads until Read returns False and builds one record per row. Each record is built with
  ''' closeAfterRead False, so the record constructor leaves the reader open for the next Read. An
  ''' empty result leaves the list empty.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    Me.New()
    Try
      While reader.Read()
        Me.Add(New EmployeeAvailabilityDates(reader, False))
      End While
    Finally
      ' The Finally runs even if a row throws part way, so a reader passed with True is still
      ' closed then. Checking IsClosed first skips the call when the reader is already closed.
      If reader.IsClosed = False Then
        If closeAfterRead Then reader.Close()
      End If
    End Try

  End Sub

  ''' <summary>
  ''' ToArray takes a snapshot, so later adds or removes on either list do not reach the other. Both
  ''' lists still hold the same record objects.
  ''' </summary>
  Public Function ToBaseList() As System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)
    Return New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
  End Function

  Public Function CreateReader() As MxBusinessObjectDataReader(Of EmployeeAvailabilityDates)
    ' Hands the new reader this list itself rather than a copy, together with the shared property
    ' description.
    Return New MxBusinessObjectDataReader(Of EmployeeAvailabilityDates)(Me, EmployeeAvailabilityDates.ReaderPropertyInformation())
  End Function

  ''' <summary>
  ''' Keeps the order of this list and builds a new record for each element through the copy
  ''' constructor. Changing a copy's scalar properties leaves the original alone, but each copy
  ''' shares its AvailabilityDateTime dictionary with the record it came from.
  ''' </summary>
  Public Function Copy() As EmployeeAvailabilityDatesList
    Dim copyObject As EmployeeAvailabilityDatesList = New EmployeeAvailabilityDatesList
    For Each bobject As EmployeeAvailabilityDates In Me
      copyObject.Add(New EmployeeAvailabilityDates(bobject))
    Next
    Return copyObject
  End Function

End Class
#End Region 'class EmployeeAvailabilityDatesList
