' Holds one row that links a rewards scheme to a product group: two Long IDs and four Double
' values. It can be built from arguments, from an IDataReader, from an IDictionary or from another
' instance. Each data setter discards the cached Items dictionary so that the dictionary is
' rebuilt from the fields when next read. Long.MinValue and Double.MinValue are the sentinels
' passed to MxDataUtility by the reader and dictionary constructors and stored in every field of
' the shared Empty instance. Key identifies the record by scheme and group ID, while InternalKey,
' State and the item methods serve IListObject.
Imports System.Xml.Serialization
Imports System.Text
Imports RENVATEC.Utilities


#Region "LoyaltyRewardsSchemeProductGroupClass Class"
''' <summary>
''' A LoyaltyRewardsSchemeProductGroupClass MxBusinessObject object.
''' </summary>
<Serializable()> _
Public Class LoyaltyRewardsSchemeProductGroupClass
    Inherits MxBusinessObject
    Implements IListObject

    #Region "Member Variables"
    ' Unique object key.
    Private _key As Guid = Guid.NewGuid()
    ' Indicates state of data in this object.
    Private _state As ListObjectState = ListObjectState.Unchanged
    ' Object level methods for inserting, updating and deleting, overriding object defaults
    Private _insertMethod As ItemInsertMethod = Nothing
    Private _updateMethod As ItemUpdateMethod = Nothing
    Private _deleteMethod As ItemDeleteMethod = Nothing

    ''' <summary>
    ''' These backing fields are hidden from the debugger's variable view; inspect the public
    ''' properties or Items instead.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _rewardsSchemeID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _productGroupID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _nOfOneOfn As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _groupPoints1 As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _groupEarnRate As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _groupRedeemRate As Double
    #End Region

    #Region "Public properties"

    ' Unique object key.
    Public ReadOnly Property InternalKey() As Guid Implements IListObject.InternalKey
        Get
            ' This is a fresh Guid for each instance, copies included, so it tells object
            ' instances apart, while Key identifies the scheme and group pair.
            Return _key
        End Get
    End Property

    ' Indicates state of data in this object.
    Public Property State() As ListObjectState Implements IListObject.State
        Get
            Return _state
        End Get
        Set(ByVal value As ListObjectState)
            ' Changing a data property leaves this untouched, so callers that edit an object are
            ' responsible for updating State.
            _state = value
        End Set
    End Property

    ' Object level methods for inserting, updating, and deleting, overriding object defaults
    Public Property InsertMethod() As ItemInsertMethod Implements IListObject.InsertMethod
        Get
            ' These delegates are only stored and returned here, never called by this class; each
            ' defaults to Nothing.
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

    Public Overridable Property RewardsSchemeID() As Long
        Get
            Return _rewardsSchemeID
        End Get
        Set(ByVal value As Long)
            _rewardsSchemeID = value
            ' Dropping the cache forces Items to be rebuilt with this value; all six setters do
            ' the same, and skipping it would leave Items stale.
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ProductGroupID() As Long
        Get
            Return _productGroupID
        End Get
        Set(ByVal value As Long)
            _productGroupID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property nOfOneOfn() As Double
        Get
            Return _nOfOneOfn
        End Get
        Set(ByVal value As Double)
            _nOfOneOfn = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property GroupPoints1() As Double
        Get
            Return _groupPoints1
        End Get
        Set(ByVal value As Double)
            _groupPoints1 = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property GroupEarnRate() As Double
        Get
            Return _groupEarnRate
        End Get
        Set(ByVal value As Double)
            _groupEarnRate = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property GroupRedeemRate() As Double
        Get
            Return _groupRedeemRate
        End Get
        Set(ByVal value As Double)
            _groupRedeemRate = value
            _items = Nothing
        End Set
    End Property


#End Region
    #Region "Constructors"

    ' Constructor.
    Public Sub New()
        ' The data fields stay at 0 rather than at the MinValue sentinels that Empty holds.
        MyBase.New()
    End Sub

    ' Constructor.
    Public Sub New(ByVal rewardsSchemeID As Long, ByVal productGroupID As Long, ByVal nOfOneOfn As Double, ByVal groupPoints1 As Double, ByVal groupEarnRate As Double, ByVal groupRedeemRate As Double)
        ' The arguments go straight into the fields; no cache clearing is needed because _items
        ' starts as Nothing.
        MyBase.New()
        _rewardsSchemeID = rewardsSchemeID
        _productGroupID = productGroupID
        _nOfOneOfn = nOfOneOfn
        _groupPoints1 = groupPoints1
        _groupEarnRate = groupEarnRate
        _groupRedeemRate = groupRedeemRate
    End Sub

    ' Constructor.
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' The columns are read under the same names as the properties, matching
        ' ReaderPropertyInformation. The reader is not advanced here, so it must already be on the
        ' row to load. Each call receives the sentinel that Empty also stores as its last
        ' argument.
        MyBase.New()

        ' get the values out of the reader
        Me._rewardsSchemeID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "RewardsSchemeID", Long.MinValue)
        Me._productGroupID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ProductGroupID", Long.MinValue)
        Me._nOfOneOfn = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "nOfOneOfn", Double.MinValue)
        Me._groupPoints1 = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "GroupPoints1", Double.MinValue)
        Me._groupEarnRate = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "GroupEarnRate", Double.MinValue)
        Me._groupRedeemRate = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "GroupRedeemRate", Double.MinValue)

        ' By default the reader is closed after this single row; pass False when a loop builds
        ' many objects from one reader.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ' Constructor.
    Public Sub New(ByVal dictionary As IDictionary)
        ' This works like the reader constructor but reads dictionary keys, with the same names
        ' and sentinel arguments, and closes nothing.
        MyBase.New()
        ' get the values out of the dictionary
        Me._rewardsSchemeID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "RewardsSchemeID", Long.MinValue)
        Me._productGroupID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ProductGroupID", Long.MinValue)
        Me._nOfOneOfn = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "nOfOneOfn", Double.MinValue)
        Me._groupPoints1 = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "GroupPoints1", Double.MinValue)
        Me._groupEarnRate = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "GroupEarnRate", Double.MinValue)
        Me._groupRedeemRate = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "GroupRedeemRate", Double.MinValue)
   End Sub

    ' Constructor.
    Public Sub New(ByVal source As LoyaltyRewardsSchemeProductGroupClass)
        ' Copies the six data values through the setters; InternalKey, State and the three item
        ' methods are not copied, so the copy has its own Guid, State Unchanged and Nothing
        ' delegates. Passing Nothing throws NullReferenceException.
        MyBase.New()
        Me.RewardsSchemeID = source.RewardsSchemeID
        Me.ProductGroupID = source.ProductGroupID
        Me.nOfOneOfn = source.nOfOneOfn
        Me.GroupPoints1 = source.GroupPoints1
        Me.GroupEarnRate = source.GroupEarnRate
        Me.GroupRedeemRate = source.GroupRedeemRate
   End Sub

    #End Region


    #Region "Items collection"
    ' Collection that mirrors all of the class public properties.
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' XmlIgnore excludes this dictionary from XML serialization because it duplicates the
    ''' properties.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is created once and reused until a setter sets it back to Nothing. It
            ' holds boxed copies, so changing an entry does not write back to the fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Keys use the property names in PropertyInformation's order, so the two can be
                ' matched by name.
                _items.Add("RewardsSchemeID", _rewardsSchemeID)
                _items.Add("ProductGroupID", _productGroupID)
                _items.Add("nOfOneOfn", _nOfOneOfn)
                _items.Add("GroupPoints1", _groupPoints1)
                _items.Add("GroupEarnRate", _groupEarnRate)
                _items.Add("GroupRedeemRate", _groupRedeemRate)
            End If
            Return _items
        End Get
    End Property

    #End Region

    #Region "Interface Properties"

    ' An empty instance of LoyaltyRewardsSchemeProductGroupClass
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As LoyaltyRewardsSchemeProductGroupClass
    Public Shared ReadOnly Property Empty() As LoyaltyRewardsSchemeProductGroupClass
        Get
            ' The instance is built once on first use and then handed to every caller. All six
            ' fields hold the MinValue sentinels, so its Key reads
            ' |-9223372036854775808|-9223372036854775808.
            If _empty Is Nothing Then
                Dim emptyInstance As New LoyaltyRewardsSchemeProductGroupClass()
                With emptyInstance
                    .RewardsSchemeID = Long.MinValue
                    .ProductGroupID = Long.MinValue
                    .nOfOneOfn = Double.MinValue
                    .GroupPoints1 = Double.MinValue
                    .GroupEarnRate = Double.MinValue
                    .GroupRedeemRate = Double.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ' Class level method to expose the class property information.
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' A new collection is created on each call, holding the six data properties in declaration
        ' order.
        Dim properties As New PropertyInfoCollection()

        With GetType(LoyaltyRewardsSchemeProductGroupClass)
            ' GetProperty returns Nothing when no public property has the given name, so each
            ' string must be kept in step with its property's name.
            properties.Add(.GetProperty("RewardsSchemeID"))
            properties.Add(.GetProperty("ProductGroupID"))
            properties.Add(.GetProperty("nOfOneOfn"))
            properties.Add(.GetProperty("GroupPoints1"))
            properties.Add(.GetProperty("GroupEarnRate"))
            properties.Add(.GetProperty("GroupRedeemRate"))
        End With

        Return properties
    End Function

    ' Same as previous method, but using the reader naming convention
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' The result equals PropertyInformation because the reader constructor's column names are
        ' the property names.
        Return PropertyInformation()
    End Function

    ''' <summary>
    ''' Key is computed on each read from the two IDs alone, each after a pipe: scheme 7 and group
    ''' 40 give |7|40. Rows that differ only in points or rates therefore share a Key.
    ''' </summary>
    Public ReadOnly Property Key() As String
        Get
            Dim sb As New StringBuilder
            sb.AppendFormat("|{0}", RewardsSchemeID)
            sb.AppendFormat("|{0}", ProductGroupID)
            Return sb.ToString()
        End Get
    End Property

    #End Region
End Class
#End Region
