' Holds one transaction record as a bindable entity with eighteen properties, each mirrored by a
' key in a lazily built name-to-value dictionary and by an entry in a reflection-based property
' list. A record comes from the positional constructor, from an IDictionary keyed by property
' name, or starts blank, and the shared Empty instance fills every property with a sentinel
' (String.Empty, Nothing, a MinValue or MxConstants.DATETIME_NULL). Every setter stores only a
' differing value, then clears the cached Items dictionary and raises a change notification, so
' the next read of Items rebuilds it from current values. PropertyInformation supplies the ordered
' property list that LivelinkTransactionRecordList.CreateReader hands to its data reader.
Imports System.Data
Imports Brinofen.Common.Data.DataHelper
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Services
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

Namespace BaseSystem.ServerManager
  ''' <summary>
  ''' Serializable makes runtime serialization copy every instance field, including the cached
  ''' _items dictionary; the Shared _empty belongs to no instance and is not included.
  ''' </summary>
  <Serializable()> _
  Public Class LivelinkTransactionRecord
    Inherits EntityBase

    ''' <summary>
    ''' Leaves strings and references Nothing and numbers zero, unlike Empty's sentinels:
    ''' New().PollId is 0, while Empty.PollId is Int64.MinValue.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Parameters are positional, so callers must keep this order; the two poll amounts are Decimal
    ''' while the two poll counts are Double.
    ''' </summary>
    Public Sub New(ByVal recordType As String, ByVal livelinkDataRow As DataRow, ByVal pollItem As String, ByVal pollId As Int64, ByVal category As String, _
                   ByVal otherInfo1 As String, ByVal otherInfo2 As String, ByVal otherInfo3 As String, ByVal reportType As String, ByVal exceptionType As String, _
                   ByVal controlInfoId As Int64, ByVal orgPollAmount As Decimal, ByVal adjustedPollAmount As Decimal, ByVal orgPollCount As Double, ByVal adjustedPollCount As Double, _
                   ByVal posItem As LivelinkPosItem, ByVal serviceTransactionDate As DateTime, ByVal serviceCategory As String)
      ' Fields are assigned directly, bypassing the setters, so no comparison runs and no change
      ' notification is raised; _items is still Nothing here, so the first read of Items reflects
      ' these values.
      Me._recordType = recordType
      Me._livelinkDataRow = livelinkDataRow
      Me._pollItem = pollItem
      Me._pollId = pollId
      Me._category = category
      Me._otherInfo1 = otherInfo1
      Me._otherInfo2 = otherInfo2
      Me._otherInfo3 = otherInfo3
      Me._reportType = reportType
      Me._exceptionType = exceptionType
      Me._controlInfoId = controlInfoId
      Me._orgPollAmount = orgPollAmount
      Me._adjustedPollAmount = adjustedPollAmount
      Me._orgPollCount = orgPollCount
      Me._adjustedPollCount = adjustedPollCount
      Me._posItem = posItem
      Me._serviceTransactionDate = serviceTransactionDate
      Me._serviceCategory = serviceCategory
    End Sub

    ''' <summary>
    ''' Each key is the property name, the same string Items uses, and the third argument for each
    ''' key is the sentinel that Empty gives that property; like the positional constructor, this
    ''' assigns fields without raising notifications.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
      _recordType = TryGetValueFromDictionary(dictionary, "RecordType", String.Empty)
      ' Nothing is cast so the default argument carries the DataRow type; a bare Nothing would
      ' have no type of its own.
      _livelinkDataRow = TryGetValueFromDictionary(dictionary, "LivelinkDataRow", CType(Nothing, DataRow))
      _pollItem = TryGetValueFromDictionary(dictionary, "PollItem", String.Empty)
      _pollId = TryGetValueFromDictionary(dictionary, "PollId", Int64.MinValue)
      _category = TryGetValueFromDictionary(dictionary, "Category", String.Empty)
      _otherInfo1 = TryGetValueFromDictionary(dictionary, "OtherInfo1", String.Empty)
      _otherInfo2 = TryGetValueFromDictionary(dictionary, "OtherInfo2", String.Empty)
      _otherInfo3 = TryGetValueFromDictionary(dictionary, "OtherInfo3", String.Empty)
      _reportType = TryGetValueFromDictionary(dictionary, "ReportType", String.Empty)
      _exceptionType = TryGetValueFromDictionary(dictionary, "ExceptionType", String.Empty)
      _controlInfoId = TryGetValueFromDictionary(dictionary, "ControlInfoId", Int64.MinValue)
      _orgPollAmount = TryGetValueFromDictionary(dictionary, "OrgPollAmount", Decimal.MinValue)
      _adjustedPollAmount = TryGetValueFromDictionary(dictionary, "AdjustedPollAmount", Decimal.MinValue)
      _orgPollCount = TryGetValueFromDictionary(dictionary, "OrgPollCount", Double.MinValue)
      _adjustedPollCount = TryGetValueFromDictionary(dictionary, "AdjustedPollCount", Double.MinValue)
      _posItem = TryGetValueFromDictionary(dictionary, "PosItem", CType(Nothing, LivelinkPosItem))
      ' MxConstants.DATETIME_NULL serves as the date sentinel, matching the value Empty assigns.
      _serviceTransactionDate = TryGetValueFromDictionary(dictionary, "ServiceTransactionDate", MxConstants.DATETIME_NULL)
      _serviceCategory = TryGetValueFromDictionary(dictionary, "ServiceCategory", String.Empty)
    End Sub

    ''' <summary>
    ''' Cached result of Items; Nothing means it must be rebuilt, and each of the eighteen setters
    ''' resets it to Nothing on a real change.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' XmlIgnore keeps this dictionary out of XmlSerializer output; the individual properties carry
    ''' the data there.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
      Get
        ' Built only on the first read after construction or after a setter cleared it, and
        ' between changes every read returns the same dictionary object, so anything a caller adds
        ' to it stays visible until the next property change.
        If _items Is Nothing Then
          _items = New Dictionary(Of String, Object)
          ' Values are copied in when the dictionary is built, with value-type fields boxed, so
          ' the dictionary is a snapshot. Dictionary.Add throws ArgumentException on a duplicate
          ' key, so a new property needs a new key, and that key must match the string used by the
          ' IDictionary constructor.
          _items.Add("RecordType", Me._recordType)
          _items.Add("LivelinkDataRow", Me._livelinkDataRow)
          _items.Add("PollItem", Me._pollItem)
          _items.Add("PollId", Me._pollId)
          _items.Add("Category", Me._category)
          _items.Add("OtherInfo1", Me._otherInfo1)
          _items.Add("OtherInfo2", Me._otherInfo2)
          _items.Add("OtherInfo3", Me._otherInfo3)
          _items.Add("ReportType", Me._reportType)
          _items.Add("ExceptionType", Me._exceptionType)
          _items.Add("ControlInfoId", Me._controlInfoId)
          _items.Add("OrgPollAmount", Me._orgPollAmount)
          _items.Add("AdjustedPollAmount", Me._adjustedPollAmount)
          _items.Add("OrgPollCount", Me._orgPollCount)
          _items.Add("AdjustedPollCount", Me._adjustedPollCount)
          _items.Add("PosItem", Me._posItem)
          _items.Add("ServiceTransactionDate", Me._serviceTransactionDate)
          _items.Add("ServiceCategory", Me._serviceCategory)
        End If
        Return _items
      End Get
    End Property

    ''' <summary>
    ''' Backing store for Empty, created on first access.
    ''' </summary>
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
    Private Shared _empty As LivelinkTransactionRecord
    ''' <summary>
    ''' Built once and then the same instance is returned to every caller; because the properties
    ''' have public setters, a change made to Empty is seen by all later users of it.
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As LivelinkTransactionRecord
      Get
        If _empty Is Nothing Then
          Dim emptyInstance As New LivelinkTransactionRecord
          ' Assigned through the setters, starting from New()'s zero and Nothing state: PollId
          ' goes from 0 to Int64.MinValue, which differs, so it is stored and a notification is
          ' raised; LivelinkDataRow goes from Nothing to Nothing, so nothing happens.
          With emptyInstance
            .RecordType = String.Empty
            .LivelinkDataRow = Nothing
            .PollItem = String.Empty
            .PollId = Int64.MinValue
            .Category = String.Empty
            .OtherInfo1 = String.Empty
            .OtherInfo2 = String.Empty
            .OtherInfo3 = String.Empty
            .ReportType = String.Empty
            .ExceptionType = String.Empty
            .ControlInfoId = Int64.MinValue
            .OrgPollAmount = Decimal.MinValue
            .AdjustedPollAmount = Decimal.MinValue
            .OrgPollCount = Double.MinValue
            .AdjustedPollCount = Double.MinValue
            .PosItem = Nothing
            .ServiceTransactionDate = MxConstants.DATETIME_NULL
            .ServiceCategory = String.Empty
          End With
          ' _empty is assigned only after every property has been set, so the instance it exposes
          ' already holds all the sentinels.
          _empty = emptyInstance
        End If
        Return _empty
      End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on each call, in the same order as the Items keys. Type.GetProperty
    ''' matches a public property by exact name and returns Nothing when none matches, so renaming a
    ''' property without updating its string here puts Nothing in the list. As a Shadows Shared
    ''' member, it is chosen by the type named in the call, not by an instance's runtime type.
    ''' </summary>
    Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
      Dim propertyInformationList As New PropertyInfoCollection

      Dim livelinkTransactionRecordType As Type = GetType(LivelinkTransactionRecord)
      propertyInformationList.Add(livelinkTransactionRecordType.GetProperty("RecordType"))
      propertyInformationList.Add(livelinkTransactionRecordType.GetProperty("LivelinkDataRow"))
      propertyInformationList.Add(livelinkTransactionRecordType.GetProperty("PollItem"))
      propertyInformationList.Add(livelinkTransactionRecordType.GetProperty("PollId"))
      propertyInformationList.Add(livelinkTransactionRecordType.GetProperty("Category"))
      propertyInformationList.Add(livelinkTransactionRecordType.GetProperty("OtherInfo1"))
      propertyInformationList.Add(livelinkTransactionRecordType.GetProperty("OtherInfo2"))
      propertyInformationList.Add(livelinkTransactionRecordType.GetProperty("OtherInfo3"))
      propertyInformationList.Add(livelinkTransactionRecordType.GetProperty("ReportType"))
      propertyInformationList.Add(livelinkTransactionRecordType.GetProperty("ExceptionType"))
      propertyInformationList.Add(livelinkTransactionRecordType.GetProperty("ControlInfoId"))
      propertyInformationList.Add(livelinkTransactionRecordType.GetProperty("OrgPollAmount"))
      propertyInformationList.Add(livelinkTransactionRecordType.GetProperty("AdjustedPollAmount"))
      propertyInformationList.Add(livelinkTransactionRecordType.GetProperty("OrgPollCount"))
      propertyInformationList.Add(livelinkTransactionRecordType.GetProperty("AdjustedPollCount"))
      propertyInformationList.Add(livelinkTransactionRecordType.GetProperty("PosItem"))
      propertyInformationList.Add(livelinkTransactionRecordType.GetProperty("ServiceTransactionDate"))
      propertyInformationList.Add(livelinkTransactionRecordType.GetProperty("ServiceCategory"))

      Return propertyInformationList
    End Function

    ''' <summary>
    ''' Returns the same ordered list as PropertyInformation, freshly built on each call; the list
    ''' classes pass it to their data readers.
    ''' </summary>
    Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
      Return PropertyInformation()
    End Function

#Region "Public Properties"

    ''' <summary>
    ''' DebuggerBrowsable Never hides each backing field in the debugger, so every value shows only
    ''' once, through its property.
    ''' </summary>
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
    Private _recordType As String
    Public Overridable Property RecordType() As String
      Get
        Return _recordType
      End Get
      Set(ByVal value As String)
        ' The first clause catches Nothing to a value; because OrElse short-circuits, the second
        ' clause runs only when the field is not Nothing, so _recordType.Equals cannot be called
        ' on Nothing; the third catches a value to Nothing. Nothing to Nothing and "A" to "A"
        ' therefore change nothing. String.Equals is ordinal and case-sensitive, so "a" to "A"
        ' counts as a change.
        If (_recordType Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _recordType.Equals(value)) OrElse (value Is Nothing AndAlso _recordType IsNot Nothing)) Then
          _recordType = value
          ' Clearing the cache makes the next read of Items rebuild from the new field values
          ' instead of returning the old snapshot.
          _items = Nothing
          ' Raised after the field is stored and the cache is cleared, so a handler that reads
          ' this property or Items already sees the new value.
          OnPropertyChanged("RecordType")
        End If
      End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
    Private _livelinkDataRow As DataRow
    Public Overridable Property LivelinkDataRow() As DataRow
      Get
        Return _livelinkDataRow
      End Get
      Set(ByVal value As DataRow)
        ' The same three-clause test as RecordType, so Equals is only ever called on a non-Nothing
        ' row.
        If (_livelinkDataRow Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _livelinkDataRow.Equals(value)) OrElse (value Is Nothing AndAlso _livelinkDataRow IsNot Nothing)) Then
          _livelinkDataRow = value
          _items = Nothing
          OnPropertyChanged("LivelinkDataRow")
        End If
      End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
    Private _pollItem As String
    Public Overridable Property PollItem() As String
      Get
        Return _pollItem
      End Get
      Set(ByVal value As String)
        ' Same Nothing handling as RecordType, with ordinal, case-sensitive comparison.
        If (_pollItem Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _pollItem.Equals(value)) OrElse (value Is Nothing AndAlso _pollItem IsNot Nothing)) Then
          _pollItem = value
          _items = Nothing
          OnPropertyChanged("PollItem")
        End If
      End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
    Private _pollId As Int64
    Public Overridable Property PollId() As Int64
      Get
        Return _pollId
      End Get
      Set(ByVal value As Int64)
        ' CObj boxes a value type, and a boxed value is never Nothing, so the whole test reduces
        ' to Not _pollId.Equals(value): 5 to 5 raises nothing, while 5 to 6 stores the value and
        ' raises PollId.
        If (CObj(_pollId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _pollId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_pollId) IsNot Nothing)) Then
          _pollId = value
          _items = Nothing
          OnPropertyChanged("PollId")
        End If
      End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
    Private _category As String
    Public Overridable Property Category() As String
      Get
        Return _category
      End Get
      Set(ByVal value As String)
        If (_category Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _category.Equals(value)) OrElse (value Is Nothing AndAlso _category IsNot Nothing)) Then
          _category = value
          _items = Nothing
          OnPropertyChanged("Category")
        End If
      End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
    Private _otherInfo1 As String
    Public Overridable Property OtherInfo1() As String
      Get
        Return _otherInfo1
      End Get
      Set(ByVal value As String)
        If (_otherInfo1 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _otherInfo1.Equals(value)) OrElse (value Is Nothing AndAlso _otherInfo1 IsNot Nothing)) Then
          _otherInfo1 = value
          _items = Nothing
          OnPropertyChanged("OtherInfo1")
        End If
      End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
    Private _otherInfo2 As String
    Public Overridable Property OtherInfo2() As String
      Get
        Return _otherInfo2
      End Get
      Set(ByVal value As String)
        If (_otherInfo2 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _otherInfo2.Equals(value)) OrElse (value Is Nothing AndAlso _otherInfo2 IsNot Nothing)) Then
          _otherInfo2 = value
          _items = Nothing
          OnPropertyChanged("OtherInfo2")
        End If
      End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
    Private _otherInfo3 As String
    Public Overridable Property OtherInfo3() As String
      Get
        Return _otherInfo3
      End Get
      Set(ByVal value As String)
        If (_otherInfo3 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _otherInfo3.Equals(value)) OrElse (value Is Nothing AndAlso _otherInfo3 IsNot Nothing)) Then
          _otherInfo3 = value
          _items = Nothing
          OnPropertyChanged("OtherInfo3")
        End If
      End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
    Private _reportType As String
    Public Overridable Property ReportType() As String
      Get
        Return _reportType
      End Get
      Set(ByVal value As String)
        If (_reportType Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _reportType.Equals(value)) OrElse (value Is Nothing AndAlso _reportType IsNot Nothing)) Then
          _reportType = value
          _items = Nothing
          OnPropertyChanged("ReportType")
        End If
      End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
    Private _exceptionType As String
    Public Overridable Property ExceptionType() As String
      Get
        Return _exceptionType
      End Get
      Set(ByVal value As String)
        If (_exceptionType Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _exceptionType.Equals(value)) OrElse (value Is Nothing AndAlso _exceptionType IsNot Nothing)) Then
          _exceptionType = value
          _items = Nothing
          OnPropertyChanged("ExceptionType")
        End If
      End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
    Private _controlInfoId As Int64
    Public Overridable Property ControlInfoId() As Int64
      Get
        Return _controlInfoId
      End Get
      Set(ByVal value As Int64)
        ' Reduces to a plain Int64 Equals test, as in PollId.
        If (CObj(_controlInfoId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _controlInfoId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_controlInfoId) IsNot Nothing)) Then
          _controlInfoId = value
          _items = Nothing
          OnPropertyChanged("ControlInfoId")
        End If
      End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
    Private _orgPollAmount As Decimal
    Public Overridable Property OrgPollAmount() As Decimal
      Get
        Return _orgPollAmount
      End Get
      Set(ByVal value As Decimal)
        ' Reduces to Decimal.Equals, which compares numeric value and ignores scale, so assigning
        ' 1.00D over 1.0D counts as no change and the field keeps 1.0D.
        If (CObj(_orgPollAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _orgPollAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_orgPollAmount) IsNot Nothing)) Then
          _orgPollAmount = value
          _items = Nothing
          OnPropertyChanged("OrgPollAmount")
        End If
      End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
    Private _adjustedPollAmount As Decimal
    Public Overridable Property AdjustedPollAmount() As Decimal
      Get
        Return _adjustedPollAmount
      End Get
      Set(ByVal value As Decimal)
        If (CObj(_adjustedPollAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _adjustedPollAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_adjustedPollAmount) IsNot Nothing)) Then
          _adjustedPollAmount = value
          _items = Nothing
          OnPropertyChanged("AdjustedPollAmount")
        End If
      End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
    Private _orgPollCount As Double
    Public Overridable Property OrgPollCount() As Double
      Get
        Return _orgPollCount
      End Get
      Set(ByVal value As Double)
        ' Reduces to Double.Equals, which treats NaN as equal to NaN and 0.0 as equal to -0.0, so
        ' assigning NaN twice raises only one notification.
        If (CObj(_orgPollCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _orgPollCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_orgPollCount) IsNot Nothing)) Then
          _orgPollCount = value
          _items = Nothing
          OnPropertyChanged("OrgPollCount")
        End If
      End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
    Private _adjustedPollCount As Double
    Public Overridable Property AdjustedPollCount() As Double
      Get
        Return _adjustedPollCount
      End Get
      Set(ByVal value As Double)
        ' Same Double.Equals test as OrgPollCount.
        If (CObj(_adjustedPollCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _adjustedPollCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_adjustedPollCount) IsNot Nothing)) Then
          _adjustedPollCount = value
          _items = Nothing
          OnPropertyChanged("AdjustedPollCount")
        End If
      End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
    Private _posItem As LivelinkPosItem
    Public Overridable Property PosItem() As LivelinkPosItem
      Get
        Return _posItem
      End Get
      Set(ByVal value As LivelinkPosItem)
        ' Equality is whatever LivelinkPosItem.Equals decides; the Nothing checks keep it from
        ' being called on a Nothing field.
        If (_posItem Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _posItem.Equals(value)) OrElse (value Is Nothing AndAlso _posItem IsNot Nothing)) Then
          _posItem = value
          _items = Nothing
          OnPropertyChanged("PosItem")
        End If
      End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
    Private _serviceTransactionDate As DateTime
    Public Overridable Property ServiceTransactionDate() As DateTime
      Get
        Return _serviceTransactionDate
      End Get
      Set(ByVal value As DateTime)
        ' Reduces to DateTime.Equals, which compares ticks only and ignores Kind, so assigning the
        ' same instant with a different Kind raises nothing and keeps the old Kind.
        If (CObj(_serviceTransactionDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _serviceTransactionDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_serviceTransactionDate) IsNot Nothing)) Then
          _serviceTransactionDate = value
          _items = Nothing
          OnPropertyChanged("ServiceTransactionDate")
        End If
      End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
    Private _serviceCategory As String
    Public Overridable Property ServiceCategory() As String
      Get
        Return _serviceCategory
      End Get
      Set(ByVal value As String)
        ' String comparison is ordinal and case-sensitive, as in RecordType, so "abc" to "ABC"
        ' stores the value and raises ServiceCategory.
        If (_serviceCategory Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _serviceCategory.Equals(value)) OrElse (value Is Nothing AndAlso _serviceCategory IsNot Nothing)) Then
          _serviceCategory = value
          _items = Nothing
          OnPropertyChanged("ServiceCategory")
        End If
      End Set
    End Property
#End Region

  End Class
End Namespace
