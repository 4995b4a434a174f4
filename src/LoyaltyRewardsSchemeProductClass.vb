' Holds one row that links a rewards scheme to a product: two Long IDs and four Double values. It
' can be built from arguments, from an IDataReader, from an IDictionary or from another instance.
' Each of the six data properties has a setter that throws away the cached Items dictionary, so
' Items is rebuilt from the current fields the next time it is read. Long.MinValue and
' Double.MinValue act as sentinels: the reader and dictionary constructors pass them to
' MxDataUtility, and the shared Empty instance puts them in every field. Key identifies the record
' by its two IDs, while InternalKey, State and the three item methods serve IListObject.
Imports System.Xml.Serialization
Imports System.Text
Imports RENVATEC.Utilities


#Region "LoyaltyRewardsSchemeProductClass Class"
''' <summary>
''' A LoyaltyRewardsSchemeProductClass MxBusinessObject object.
''' </summary>
<Serializable()> _
Public Class LoyaltyRewardsSchemeProductClass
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
    ''' These backing fields for the six data properties are hidden from the debugger's variable
    ''' view, so inspect the public properties or Items when debugging.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _rewardsSchemeID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _productID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _nOfOneOfn As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _productPoints1 As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _productEarnRate As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _productRedeemRate As Double
    #End Region

    #Region "Public properties"

    ' Unique object key.
    Public ReadOnly Property InternalKey() As Guid Implements IListObject.InternalKey
        Get
            ' This value comes from Guid.NewGuid when the instance is created, so every instance
            ' gets a distinct value, including one made by the copy constructor; Key, not this,
            ' identifies the underlying record.
            Return _key
        End Get
    End Property

    ' Indicates state of data in this object.
    Public Property State() As ListObjectState Implements IListObject.State
        Get
            Return _state
        End Get
        Set(ByVal value As ListObjectState)
            ' No data setter changes this value, so code that modifies an object must set State
            ' itself.
            _state = value
        End Set
    End Property

    ' Object level methods for inserting, updating, and deleting, overriding object defaults
    Public Property InsertMethod() As ItemInsertMethod Implements IListObject.InsertMethod
        Get
            ' The class only stores and returns these delegates and never invokes them; each
            ' starts as Nothing.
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
            ' Clearing the cache makes the next read of Items pick up the new value; every data
            ' setter does this, and without it Items would keep reporting the old values.
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ProductID() As Long
        Get
            Return _productID
        End Get
        Set(ByVal value As Long)
            _productID = value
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

    Public Overridable Property ProductPoints1() As Double
        Get
            Return _productPoints1
        End Get
        Set(ByVal value As Double)
            _productPoints1 = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ProductEarnRate() As Double
        Get
            Return _productEarnRate
        End Get
        Set(ByVal value As Double)
            _productEarnRate = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ProductRedeemRate() As Double
        Get
            Return _productRedeemRate
        End Get
        Set(ByVal value As Double)
            _productRedeemRate = value
            _items = Nothing
        End Set
    End Property


#End Region
    #Region "Constructors"

    ' Constructor.
    Public Sub New()
        ' Every data field stays at its type default of 0, not at the MinValue sentinels that
        ' Empty uses.
        MyBase.New()
    End Sub

    ' Constructor.
    Public Sub New(ByVal rewardsSchemeID As Long, ByVal productID As Long, ByVal nOfOneOfn As Double, ByVal productPoints1 As Double, ByVal productEarnRate As Double, ByVal productRedeemRate As Double)
        ' The fields are written directly and the setters are skipped; _items needs no clearing
        ' because it is still Nothing in a new object.
        MyBase.New()
        _rewardsSchemeID = rewardsSchemeID
        _productID = productID
        _nOfOneOfn = nOfOneOfn
        _productPoints1 = productPoints1
        _productEarnRate = productEarnRate
        _productRedeemRate = productRedeemRate
    End Sub

    ' Constructor.
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' The column names match the property names, which is why ReaderPropertyInformation can
        ' simply return PropertyInformation. Nothing here advances the reader, so the caller must
        ' already have it on the wanted row. The MinValue sentinels that Empty holds are passed as
        ' each call's last argument.
        MyBase.New()

        ' get the values out of the reader
        Me._rewardsSchemeID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "RewardsSchemeID", Long.MinValue)
        Me._productID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ProductID", Long.MinValue)
        Me._nOfOneOfn = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "nOfOneOfn", Double.MinValue)
        Me._productPoints1 = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "ProductPoints1", Double.MinValue)
        Me._productEarnRate = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "ProductEarnRate", Double.MinValue)
        Me._productRedeemRate = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "ProductRedeemRate", Double.MinValue)

        ' With the default of True the reader is closed after this one row; pass False to build
        ' several objects from one reader in a loop.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ' Constructor.
    Public Sub New(ByVal dictionary As IDictionary)
        ' This follows the reader constructor, using keys in place of column names and the same
        ' sentinel arguments, but there is nothing to close.
        MyBase.New()
        ' get the values out of the dictionary
        Me._rewardsSchemeID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "RewardsSchemeID", Long.MinValue)
        Me._productID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ProductID", Long.MinValue)
        Me._nOfOneOfn = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "nOfOneOfn", Double.MinValue)
        Me._productPoints1 = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "ProductPoints1", Double.MinValue)
        Me._productEarnRate = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "ProductEarnRate", Double.MinValue)
        Me._productRedeemRate = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "ProductRedeemRate", Double.MinValue)
   End Sub

    ' Constructor.
    Public Sub New(ByVal source As LoyaltyRewardsSchemeProductClass)
        ' Only the six data values are copied, through the setters; the new object keeps its own
        ' InternalKey, State Unchanged and Nothing for all three item methods. A Nothing source
        ' throws NullReferenceException at the first property read.
        MyBase.New()
        Me.RewardsSchemeID = source.RewardsSchemeID
        Me.ProductID = source.ProductID
        Me.nOfOneOfn = source.nOfOneOfn
        Me.ProductPoints1 = source.ProductPoints1
        Me.ProductEarnRate = source.ProductEarnRate
        Me.ProductRedeemRate = source.ProductRedeemRate
   End Sub

    #End Region


    #Region "Items collection"
    ' Collection that mirrors all of the class public properties.
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' XmlIgnore keeps this derived dictionary out of XML serialization, since it only repeats the
    ''' property values.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built on first read and returned to every caller until a setter
            ' clears it. Its values are boxed copies of the fields, so editing an entry does not
            ' change the object.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' The keys are the property names, added in the same order that
                ' PropertyInformation lists them.
                _items.Add("RewardsSchemeID", _rewardsSchemeID)
                _items.Add("ProductID", _productID)
                _items.Add("nOfOneOfn", _nOfOneOfn)
                _items.Add("ProductPoints1", _productPoints1)
                _items.Add("ProductEarnRate", _productEarnRate)
                _items.Add("ProductRedeemRate", _productRedeemRate)
            End If
            Return _items
        End Get
    End Property

    #End Region

    #Region "Interface Properties"

    ' An empty instance of LoyaltyRewardsSchemeProductClass
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As LoyaltyRewardsSchemeProductClass
    Public Shared ReadOnly Property Empty() As LoyaltyRewardsSchemeProductClass
        Get
            ' The instance is created on first access and then shared by every caller. Because all
            ' six fields hold the MinValue sentinels, its Key is
            ' |-9223372036854775808|-9223372036854775808.
            If _empty Is Nothing Then
                Dim emptyInstance As New LoyaltyRewardsSchemeProductClass()
                With emptyInstance
                    .RewardsSchemeID = Long.MinValue
                    .ProductID = Long.MinValue
                    .nOfOneOfn = Double.MinValue
                    .ProductPoints1 = Double.MinValue
                    .ProductEarnRate = Double.MinValue
                    .ProductRedeemRate = Double.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ' Class level method to expose the class property information.
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' Each call builds a new collection listing the six data properties in declaration order.
        Dim properties As New PropertyInfoCollection()

        With GetType(LoyaltyRewardsSchemeProductClass)
            ' GetProperty matches a public property by exact name and returns Nothing when none
            ' matches, so a renamed property must be renamed in these strings as well.
            properties.Add(.GetProperty("RewardsSchemeID"))
            properties.Add(.GetProperty("ProductID"))
            properties.Add(.GetProperty("nOfOneOfn"))
            properties.Add(.GetProperty("ProductPoints1"))
            properties.Add(.GetProperty("ProductEarnRate"))
            properties.Add(.GetProperty("ProductRedeemRate"))
        End With

        Return properties
    End Function

    ' Same as previous method, but using the reader naming convention
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' This returns the same collection because the reader constructor uses the property names
        ' as its column names.
        Return PropertyInformation()
    End Function

    ''' <summary>
    ''' Key is rebuilt on every read from the two IDs only, each preceded by a pipe: RewardsSchemeID
    ''' 12 with ProductID 345 gives |12|345. Two objects with equal IDs therefore share a Key even
    ''' when their points and rates differ.
    ''' </summary>
    Public ReadOnly Property Key() As String
        Get
            Dim sb As New StringBuilder
            sb.AppendFormat("|{0}", RewardsSchemeID)
            sb.AppendFormat("|{0}", ProductID)
            Return sb.ToString()
        End Get
    End Property

    #End Region
End Class
#End Region
