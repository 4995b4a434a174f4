' Holds one scheme-quarter record: two Int64 IDs, a Byte quarter, start and end dates and an
' active flag. It can be filled from a data reader, a dictionary, explicit values or another
' instance. Every data setter drops the cached Items dictionary, so the next Items read rebuilds
' it from current values. Empty hands out one shared instance that holds the same fallback values
' the reader and dictionary constructors use. Key exposes SchemeQuarterID, while InternalKey is a
' per-instance Guid.
Imports System
Imports System.Collections
Imports RENVATEC.Utilities

<Serializable()> _
Public Class LoyaltySchemeQuarterClass
  Inherits MxBusinessObject
  Implements IListObject
#Region "        Internal Storage"
  ' internal storage
  Private _key As Guid = Guid.NewGuid
  ''' <summary>
  ''' Every construction path, the copy constructor included, starts with state Unchanged and all
  ''' three delegates Nothing; only the matching properties below change them.
  ''' </summary>
  Private _state As ListObjectState = ListObjectState.Unchanged
  Private _insertMethod As ItemInsertMethod = Nothing
  Private _updateMethod As ItemUpdateMethod = Nothing
  Private _deleteMethod As ItemDeleteMethod = Nothing

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _schemeQuarterID As Int64
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _newLoyaltySchemeID As Int64
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _quarter As Byte
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _dateStart As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _dateEnd As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _active As Boolean
  ''' <summary>
  ''' Shared by all instances; the Empty property fills it on first access and reuses it afterwards.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private Shared _empty As LoyaltySchemeQuarterClass
#End Region
#Region "        Constructors"

  ''' <summary>
  ''' Default constructor.
  ''' </summary>
  ''' <remarks>
  ''' This constructor has been made available to allow designer support.
  ''' </remarks>
  Public Sub New()
    ' Fields keep their type defaults, so SchemeQuarterID is 0 here while Empty uses
    ' Int64.MinValue; code testing whether an ID was assigned has to allow for both.
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Explicit value constructor.
  ''' </summary>
  Public Sub New(ByVal schemeQuarterID As Int64, ByVal newLoyaltySchemeID As Int64, ByVal quarter As Byte, ByVal dateStart As DateTime, ByVal dateEnd As DateTime, ByVal active As Boolean)
    MyBase.New()
    Me._schemeQuarterID = schemeQuarterID
    Me._newLoyaltySchemeID = newLoyaltySchemeID
    Me._quarter = quarter
    Me._dateStart = dateStart
    Me._dateEnd = dateEnd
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

    ' Each column is read by name with a fallback value. The fallbacks are Int64.MinValue for both
    ' IDs, 0 for Quarter, MxConstants.DATETIME_NULL for both dates and False for Active, which are
    ' the values Empty holds, so a field that fell back matches the same field on Empty.
    Me._schemeQuarterID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "SchemeQuarterID", Int64.MinValue)
    Me._newLoyaltySchemeID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "NewLoyaltySchemeID", Int64.MinValue)
    Me._quarter = MxDataUtility.TryGetValueFromReader(Of Byte)(reader, "Quarter", 0)
    Me._dateStart = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "DateStart", MxConstants.DATETIME_NULL)
    Me._dateEnd = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "DateEnd", MxConstants.DATETIME_NULL)
    Me._active = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "Active", False)

    ' Closing is the default, which suits a single row; a caller building one object per row in a
    ' loop over the same reader must pass False, or the next Read call runs against a closed
    ' reader.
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

    ' Uses the same key names that Items writes and the same fallbacks as the reader constructor;
    ' nothing is closed here.
    Me._schemeQuarterID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "SchemeQuarterID", Int64.MinValue)
    Me._newLoyaltySchemeID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "NewLoyaltySchemeID", Int64.MinValue)
    Me._quarter = MxDataUtility.TryGetValueFromDictionary(Of Byte)(dictionary, "Quarter", 0)
    Me._dateStart = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "DateStart", MxConstants.DATETIME_NULL)
    Me._dateEnd = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "DateEnd", MxConstants.DATETIME_NULL)
    Me._active = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "Active", False)
  End Sub

  ''' <summary>
  ''' Copy constructor.
  ''' </summary>
  ''' <param name="source"></param>
  ''' <remarks></remarks>
  Public Sub New(ByVal source As LoyaltySchemeQuarterClass)
    MyBase.New()

    ' Copies through the setters, so only the six data values move across; the copy gets its own
    ' new InternalKey, state Unchanged and no delegates, and a Nothing source throws
    ' NullReferenceException on the first property read.
    Me.SchemeQuarterID = source.SchemeQuarterID
    Me.NewLoyaltySchemeID = source.NewLoyaltySchemeID
    Me.Quarter = source.Quarter
    Me.DateStart = source.DateStart
    Me.DateEnd = source.DateEnd
    Me.Active = source.Active
  End Sub
#End Region

#Region "        Properties"
  ''' <summary>
  ''' Like every data setter here, this clears _items so the next Items read rebuilds the snapshot;
  ''' an override should call the base setter, since _items is private and Items would otherwise
  ''' keep the old value.
  ''' </summary>
  Public Overridable Property SchemeQuarterID() As Int64
    Get
      Return _schemeQuarterID
    End Get
    Set(ByVal value As Int64)
      _schemeQuarterID = value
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

  Public Overridable Property Quarter() As Byte
    Get
      Return _quarter
    End Get
    Set(ByVal value As Byte)
      _quarter = value
      _items = Nothing
    End Set
  End Property

  Public Overridable Property DateStart() As DateTime
    Get
      Return _dateStart
    End Get
    Set(ByVal value As DateTime)
      _dateStart = value
      _items = Nothing
    End Set
  End Property

  Public Overridable Property DateEnd() As DateTime
    Get
      Return _dateEnd
    End Get
    Set(ByVal value As DateTime)
      _dateEnd = value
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
  Private _items As Dictionary(Of String, Object)
  <Xml.Serialization.XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
    Get
      ' Keys follow the order of PropertyInformation; each value is a boxed copy of a value-type
      ' field, so later changes reach Items only through the setters' reset.
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)
        _items.Add("SchemeQuarterID", _schemeQuarterID)
        _items.Add("NewLoyaltySchemeID", _newLoyaltySchemeID)
        _items.Add("Quarter", _quarter)
        _items.Add("DateStart", _dateStart)
        _items.Add("DateEnd", _dateEnd)
        _items.Add("Active", _active)
      End If
      Return _items
    End Get
  End Property
#End Region

#Region "        Empty"
  Public Shared ReadOnly Property Empty() As LoyaltySchemeQuarterClass
    Get
      ' Built once and then shared, so setting a property on the returned object changes what
      ' every later caller of Empty sees.
      If _empty Is Nothing Then
        Dim emptyInstance As New LoyaltySchemeQuarterClass
        With emptyInstance
          .SchemeQuarterID = Int64.MinValue
          .NewLoyaltySchemeID = Int64.MinValue
          .Quarter = 0
          .DateStart = MxConstants.DATETIME_NULL
          .DateEnd = MxConstants.DATETIME_NULL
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
  ''' Builds a new collection on each call by looking each property up by name through reflection;
  ''' Type.GetProperty returns Nothing for an unknown name, so a renamed property needs its string
  ''' updated here too.
  ''' </summary>
  Public Shared Function PropertyInformation() As PropertyInfoCollection
    Dim theCollection As New PropertyInfoCollection
    With GetType(LoyaltySchemeQuarterClass)
      theCollection.Add(.GetProperty("SchemeQuarterID"))
      theCollection.Add(.GetProperty("NewLoyaltySchemeID"))
      theCollection.Add(.GetProperty("Quarter"))
      theCollection.Add(.GetProperty("DateStart"))
      theCollection.Add(.GetProperty("DateEnd"))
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
  ''' Created once per instance and never reassigned, so it tells apart objects that share the same
  ''' Key, such as a record and its copy.
  ''' </summary>
  Public ReadOnly Property InternalKey() As Guid Implements IListObject.InternalKey
    Get
      Return _key
    End Get
  End Property

  ''' <summary>
  ''' A plain stored value; the data setters do not touch it, so editing properties leaves State as
  ''' it was.
  ''' </summary>
  Public Property State() As ListObjectState Implements IListObject.State
    Get
      Return _state
    End Get
    Set(ByVal value As ListObjectState)
      _state = value
    End Set
  End Property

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
  ''' Mirrors SchemeQuarterID, for example 0 on a default-constructed object and Int64.MinValue on
  ''' Empty, so it identifies a record only after an ID has been set.
  ''' </summary>
  Public ReadOnly Property Key() As Int64
    Get
      Return Me.SchemeQuarterID
    End Get
  End Property

#End Region
End Class
