' Holds one valid-days record: two Int64 IDs, three strings for day of week, start time and end
' time, and an active flag. It can be filled from a data reader, a dictionary, explicit values or
' another instance. Data setters reset the cached Items dictionary, so it is rebuilt from current
' values on the next read. Empty is a lazily built shared instance, and Key exposes
' SchemeValidDaysID while InternalKey stays unique per object.
Imports System
Imports System.Collections
Imports RENVATEC.Utilities

<Serializable()> _
Public Class LoyaltySchemeValidDaysClass
  Inherits MxBusinessObject
  Implements IListObject
#Region "        Internal Storage"
  ' internal storage
  Private _key As Guid = Guid.NewGuid
  ''' <summary>
  ''' State starts Unchanged and the delegates Nothing on every constructor path; the data setters
  ''' never change them.
  ''' </summary>
  Private _state As ListObjectState = ListObjectState.Unchanged
  Private _insertMethod As ItemInsertMethod = Nothing
  Private _updateMethod As ItemUpdateMethod = Nothing
  Private _deleteMethod As ItemDeleteMethod = Nothing

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _schemeValidDaysID As Int64
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _newLoyaltySchemeID As Int64
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _dayOfWeek As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _startTime As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _endTime As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _active As Boolean
  ''' <summary>
  ''' One instance for the whole type, created by Empty when first requested.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private Shared _empty As LoyaltySchemeValidDaysClass
#End Region
#Region "        Constructors"

  ''' <summary>
  ''' Default constructor.
  ''' </summary>
  ''' <remarks>
  ''' This constructor has been made available to allow designer support.
  ''' </remarks>
  Public Sub New()
    ' Fields keep type defaults, so the IDs are 0 and the three strings Nothing, whereas Empty
    ' uses Int64.MinValue and String.Empty; checks for an unset value have to accept both forms.
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Explicit value constructor.
  ''' </summary>
  Public Sub New(ByVal schemeValidDaysID As Int64, ByVal newLoyaltySchemeID As Int64, ByVal dayOfWeek As String, ByVal startTime As String, ByVal endTime As String, ByVal active As Boolean)
    MyBase.New()
    Me._schemeValidDaysID = schemeValidDaysID
    Me._newLoyaltySchemeID = newLoyaltySchemeID
    Me._dayOfWeek = dayOfWeek
    Me._startTime = startTime
    Me._endTime = endTime
    Me._active = active
  End Sub

  ''' <summary>
  ''' Output file constructor.
  ''' </summary>
  ''' <param name="reader"></param>
  ''' <param name="closeAfterRead"></param>
  ''' <remarks></remarks>
  Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
    MyBase.New()

    ' The IDs fall back to Int64.MinValue and Active to False, the same values Empty holds.
    Me._schemeValidDaysID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "SchemeValidDaysID", Int64.MinValue)
    Me._newLoyaltySchemeID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "NewLoyaltySchemeID", Int64.MinValue)
    ' The string fallbacks here are Nothing, while the dictionary constructor and Empty use
    ' String.Empty, so a string that fell back on this path throws NullReferenceException if a
    ' String method is called on it.
    Me._dayOfWeek = MxDataUtility.TryGetValueFromReader(Of String)(reader, "DayOfWeek", Nothing)
    Me._startTime = MxDataUtility.TryGetValueFromReader(Of String)(reader, "StartTime", Nothing)
    Me._endTime = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EndTime", Nothing)
    Me._active = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "Active", False)

    ' Pass False when building several objects from one reader in a loop; with the default True
    ' the reader is closed after the first object.
    If closeAfterRead Then
      reader.Close()
    End If
  End Sub

  ''' <summary>
  ''' Output file constructor.
  ''' </summary>
  ''' <param name="dictionary"></param>
  ''' <remarks></remarks>
  Public Sub New(ByVal dictionary As IDictionary)
    MyBase.New()

    ' Keys match those Items writes; unlike the reader constructor, a string that falls back here
    ' becomes String.Empty rather than Nothing.
    Me._schemeValidDaysID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "SchemeValidDaysID", Int64.MinValue)
    Me._newLoyaltySchemeID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "NewLoyaltySchemeID", Int64.MinValue)
    Me._dayOfWeek = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "DayOfWeek", String.Empty)
    Me._startTime = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "StartTime", String.Empty)
    Me._endTime = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EndTime", String.Empty)
    Me._active = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "Active", False)
  End Sub

  ''' <summary>
  ''' Copy constructor.
  ''' </summary>
  ''' <param name="source"></param>
  ''' <remarks></remarks>
  Public Sub New(ByVal source As LoyaltySchemeValidDaysClass)
    MyBase.New()

    ' Goes through the setters, so only the data values are copied; the copy gets a fresh
    ' InternalKey, state Unchanged and no delegates.
    Me.SchemeValidDaysID = source.SchemeValidDaysID
    Me.NewLoyaltySchemeID = source.NewLoyaltySchemeID
    Me.DayOfWeek = source.DayOfWeek
    Me.StartTime = source.StartTime
    Me.EndTime = source.EndTime
    Me.Active = source.Active
  End Sub
#End Region

#Region "        Properties"
  ''' <summary>
  ''' Every data setter clears _items; an override must call the base setter, because _items is
  ''' private and Items would keep returning the old snapshot.
  ''' </summary>
  Public Overridable Property SchemeValidDaysID() As Int64
    Get
      Return _schemeValidDaysID
    End Get
    Set(ByVal value As Int64)
      _schemeValidDaysID = value
      _items = Nothing
    End Set
  End Property

  Public Overridable Property NewLoyaltySchemeID() As Int64
    Get
      Return _newLoyaltySchemeID
    End Get
    Set(ByVal value As Int64)
      _newLoyaltySchemeID = value
      _items = Nothing
    End Set
  End Property

  ''' <summary>
  ''' DayOfWeek, StartTime and EndTime are stored as given, with no parsing or format check, and
  ''' both Nothing and String.Empty are accepted.
  ''' </summary>
  Public Overridable Property DayOfWeek() As String
    Get
      Return _dayOfWeek
    End Get
    Set(ByVal value As String)
      _dayOfWeek = value
      _items = Nothing
    End Set
  End Property

  Public Overridable Property StartTime() As String
    Get
      Return _startTime
    End Get
    Set(ByVal value As String)
      _startTime = value
      _items = Nothing
    End Set
  End Property

  Public Overridable Property EndTime() As String
    Get
      Return _endTime
    End Get
    Set(ByVal value As String)
      _endTime = value
      _items = Nothing
    End Set
  End Property

  Public Overridable Property Active() As Boolean
    Get
      Return _active
    End Get
    Set(ByVal value As Boolean)
      _active = value
      _items = Nothing
    End Set
  End Property
#End Region

#Region "        Items Definitions"
  ''' <summary>
  ''' Lazily built snapshot; Nothing until the first read and again after any data setter runs.
  ''' </summary>
  Private _items As Dictionary(Of String, Object)
  <Xml.Serialization.XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
    Get
      ' Keys follow the PropertyInformation order; string entries can be Nothing when the object
      ' came from the reader or default constructor, so code reading Items must allow Nothing
      ' values.
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)
        _items.Add("SchemeValidDaysID", _schemeValidDaysID)
        _items.Add("NewLoyaltySchemeID", _newLoyaltySchemeID)
        _items.Add("DayOfWeek", _dayOfWeek)
        _items.Add("StartTime", _startTime)
        _items.Add("EndTime", _endTime)
        _items.Add("Active", _active)
      End If
      Return _items
    End Get
  End Property
#End Region

#Region "        Empty"
  Public Shared ReadOnly Property Empty() As LoyaltySchemeValidDaysClass
    Get
      ' Created once; because the instance is shared, changing any of its properties changes Empty
      ' for every later caller.
      If _empty Is Nothing Then
        Dim emptyInstance As New LoyaltySchemeValidDaysClass
        With emptyInstance
          .SchemeValidDaysID = Int64.MinValue
          .NewLoyaltySchemeID = Int64.MinValue
          .DayOfWeek = String.Empty
          .StartTime = String.Empty
          .EndTime = String.Empty
          .Active = False
        End With
        _empty = emptyInstance
      End If
      Return _empty
    End Get
  End Property
#End Region

#Region "        Property Helper"
  ''' <summary>
  ''' Looks each property up by name on every call; Type.GetProperty yields Nothing for a name that
  ''' no longer exists, so these strings must follow any property rename.
  ''' </summary>
  Public Shared Function PropertyInformation() As PropertyInfoCollection
    Dim theCollection As New PropertyInfoCollection
    With GetType(LoyaltySchemeValidDaysClass)
      theCollection.Add(.GetProperty("SchemeValidDaysID"))
      theCollection.Add(.GetProperty("NewLoyaltySchemeID"))
      theCollection.Add(.GetProperty("DayOfWeek"))
      theCollection.Add(.GetProperty("StartTime"))
      theCollection.Add(.GetProperty("EndTime"))
      theCollection.Add(.GetProperty("Active"))
    End With
    Return theCollection
  End Function
  Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    Return PropertyInformation()
  End Function
#End Region

#Region "       Interface Specific"

  ''' <summary>
  ''' A Guid fixed at construction, so a record and its copy share SchemeValidDaysID but have
  ''' different InternalKey values.
  ''' </summary>
  Public ReadOnly Property InternalKey() As Guid Implements IListObject.InternalKey
    Get
      Return _key
    End Get
  End Property

  ''' <summary>
  ''' Changed only through this setter; editing the data properties leaves State untouched.
  ''' </summary>
  Public Property State() As ListObjectState Implements IListObject.State
    Get
      Return _state
    End Get
    Set(ByVal value As ListObjectState)
      _state = value
    End Set
  End Property

  ''' <summary>
  ''' The delegate properties are stored and returned for IListObject, but this class never calls
  ''' them.
  ''' </summary>
  Public Property InsertMethod() As ItemInsertMethod Implements IListObject.InsertMethod
    Get
      Return _insertMethod
    End Get
    Set(ByVal value As ItemInsertMethod)
      _insertMethod = value
    End Set
  End Property

  Public Property UpdateMethod() As ItemUpdateMethod Implements IListObject.UpdateMethod
    Get
      Return _updateMethod
    End Get
    Set(ByVal value As ItemUpdateMethod)
      _updateMethod = value
    End Set
  End Property

  Public Property DeleteMethod() As ItemDeleteMethod Implements IListObject.DeleteMethod
    Get
      Return _deleteMethod
    End Get
    Set(ByVal value As ItemDeleteMethod)
      _deleteMethod = value
    End Set
  End Property

  ''' <summary>
  ''' Returns SchemeValidDaysID, for example 0 on a default-constructed object and Int64.MinValue on
  ''' Empty, so it names a real record only once an ID has been set.
  ''' </summary>
  Public ReadOnly Property Key() As Int64
    Get
      Return Me.SchemeValidDaysID
    End Get
  End Property

#End Region
End Class
