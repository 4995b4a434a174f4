' Holds one loyalty rewards voucher record as twelve overridable data properties, along with the
' list-tracking state that IListObject requires. An instance can be built empty, from explicit
' values, from the current row of an IDataReader, from a dictionary keyed by property name, or as
' a copy of another instance. Items builds a cached name-to-value dictionary on first read, and
' each data property setter drops that cache so the next read rebuilds it from the current fields.
' PropertyInformation lists the same twelve properties by reflection, and Empty returns one shared
' instance filled with the sentinel values that the reader and dictionary constructors fall back
' to.
Option Strict On
Option Explicit On

Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports RENVATEC.Utilities
Imports System.Data
Imports System.Reflection
Imports System.Xml.Serialization

<Serializable()> _
Public Class LoyaltyRewardsVoucherClass
    Inherits MxBusinessObject
    Implements IListObject

#Region " Metadata (Code Generation) "

    ' State properties.
    Private _key As Guid = Guid.NewGuid()
    ''' <summary>
    ''' Every constructor runs these initializers, so each instance, including a copy, gets its own
    ''' new Guid and starts as Unchanged.
    ''' </summary>
    Private _state As ListObjectState = ListObjectState.Unchanged
    ''' <summary>
    ''' The insert, update and delete delegates stay Nothing until something assigns them, and the
    ''' copy constructor does not carry them over.
    ''' </summary>
    Private _insertMethod As ItemInsertMethod = Nothing
    Private _updateMethod As ItemUpdateMethod = Nothing
    Private _deleteMethod As ItemDeleteMethod = Nothing

    ' Data-bound properties.
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _rewardsVoucherID As Long
    ''' <summary>
    ''' The backing fields are hidden from the debugger, so inspect the public properties instead.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerInformationID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _newLoyaltySchemeID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _voucherValue As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _voucherBalance As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dateIssued As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _message As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dateReceived As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dateExpires As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dateRedeemed As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _active As Boolean

    Public Overridable Property RewardsVoucherID As Long
        Get
            Return _rewardsVoucherID
        End Get
        Set(value As Long)
            _rewardsVoucherID = value
            ' Dropping the cached dictionary makes the next Items read rebuild it. For example, if
            ' Items is read and VoucherBalance is then set to 25.0, the next Items call returns a
            ' new dictionary holding 25.0. A reference kept to the earlier dictionary still shows
            ' the old value.
            _items = Nothing
        End Set
    End Property

    Public Overridable Property CustomerInformationID As Long
        Get
            Return _customerInformationID
        End Get
        Set(value As Long)
            _customerInformationID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property NewLoyaltySchemeID As Long
        Get
            Return _newLoyaltySchemeID
        End Get
        Set(value As Long)
            _newLoyaltySchemeID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property EntityID As Long
        Get
            Return _entityID
        End Get
        Set(value As Long)
            _entityID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property VoucherValue As Double
        Get
            Return _voucherValue
        End Get
        Set(value As Double)
            _voucherValue = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property VoucherBalance As Double
        Get
            Return _voucherBalance
        End Get
        Set(value As Double)
            _voucherBalance = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property DateIssued As Date
        Get
            Return _dateIssued
        End Get
        Set(value As Date)
            _dateIssued = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Message As String
        Get
            Return _message
        End Get
        Set(value As String)
            _message = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property DateReceived As Date
        Get
            Return _dateReceived
        End Get
        Set(value As Date)
            _dateReceived = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property DateExpires As Date
        Get
            Return _dateExpires
        End Get
        Set(value As Date)
            _dateExpires = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property DateRedeemed As Date
        Get
            Return _dateRedeemed
        End Get
        Set(value As Date)
            _dateRedeemed = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Active As Boolean
        Get
            Return _active
        End Get
        Set(value As Boolean)
            _active = value
            _items = Nothing
        End Set
    End Property

#Region " Constructors "

    ' Default constructor.
    Public Sub New()
    End Sub

    ' Overloaded (primary) constructor.
    Public Sub New(rewardsVoucherID As Long, customerInformationID As Long, newLoyaltySchemeID As Long, _
    entityID As Long, voucherValue As Double, voucherBalance As Double, dateIssued As DateTime, _
    message As String, dateReceived As DateTime, dateExpires As DateTime, dateRedeemed As DateTime, active As Boolean)

        ' Fields are assigned directly rather than through the setters; no Items cache exists yet,
        ' so there is nothing to clear.
        _rewardsVoucherID = rewardsVoucherID
        _customerInformationID = customerInformationID
        _newLoyaltySchemeID = newLoyaltySchemeID
        _entityID = entityID
        _voucherValue = voucherValue
        _voucherBalance = voucherBalance
        _dateIssued = dateIssued
        _message = message
        _dateReceived = dateReceived
        _dateExpires = dateExpires
        _dateRedeemed = dateRedeemed
        _active = active
    End Sub

    ' Data reader constructor.
    Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
        ' No Read call is made here, so every value comes from whatever row the reader is already
        ' positioned on. Each fallback argument equals the matching value in Empty.
        _rewardsVoucherID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "RewardsVoucherID", Long.MinValue)
        _customerInformationID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "CustomerInformationID", Long.MinValue)
        _newLoyaltySchemeID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "NewLoyaltySchemeID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _voucherValue = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "VoucherValue", Double.MinValue)
        _voucherBalance = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "VoucherBalance", Double.MinValue)
        _dateIssued = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "DateIssued", MxConstants.DATETIME_NULL)
        ' Message falls back to Nothing here, while the dictionary constructor and Empty use
        ' String.Empty, so code that tests Message should handle both.
        _message = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Message", Nothing)
        _dateReceived = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "DateReceived", MxConstants.DATETIME_NULL)
        _dateExpires = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "DateExpires", MxConstants.DATETIME_NULL)
        _dateRedeemed = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "DateRedeemed", MxConstants.DATETIME_NULL)
        ' The Active fallback is False, which is also a valid stored value, so a missing column
        ' cannot be told apart from an inactive voucher.
        _active = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "Active", False)

        ' Close the reader.
        If (closeAfterRead) Then
            ' With the default True, the reader is closed after this single row. Pass False when
            ' building several objects from one reader in a loop, otherwise the loop ends after
            ' the first object.
            reader.Close()
        End If
    End Sub

    ' Dictionary constructor.
    Public Sub New(dictionary As IDictionary)
        ' The lookup names are the same keys that Items writes, and the fallbacks match Empty,
        ' except that Message falls back to String.Empty.
        _rewardsVoucherID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "RewardsVoucherID", Long.MinValue)
        _customerInformationID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "CustomerInformationID", Long.MinValue)
        _newLoyaltySchemeID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "NewLoyaltySchemeID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _voucherValue = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "VoucherValue", Double.MinValue)
        _voucherBalance = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "VoucherBalance", Double.MinValue)
        _dateIssued = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "DateIssued", MxConstants.DATETIME_NULL)
        _message = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Message", String.Empty)
        _dateReceived = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "DateReceived", MxConstants.DATETIME_NULL)
        _dateExpires = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "DateExpires", MxConstants.DATETIME_NULL)
        _dateRedeemed = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "DateRedeemed", MxConstants.DATETIME_NULL)
        _active = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "Active", False)
    End Sub

    ' Copy constructor.
    Public Sub New(source As LoyaltyRewardsVoucherClass)
        ' Copying goes through the setters, which clear a cache that is still Nothing.
        ' InternalKey, State and the three method delegates are not copied: the copy gets a fresh
        ' key, Unchanged state and Nothing delegates.
        Me.RewardsVoucherID = source.RewardsVoucherID
        Me.CustomerInformationID = source.CustomerInformationID
        Me.NewLoyaltySchemeID = source.NewLoyaltySchemeID
        Me.EntityID = source.EntityID
        Me.VoucherValue = source.VoucherValue
        Me.VoucherBalance = source.VoucherBalance
        Me.DateIssued = source.DateIssued
        Me.Message = source.Message
        Me.DateReceived = source.DateReceived
        Me.DateExpires = source.DateExpires
        Me.DateRedeemed = source.DateRedeemed
        Me.Active = source.Active
    End Sub

#End Region

    ''' <summary>
    ''' Retrieves an <c>Items</c> dictionary containing all field values keyed by property name.
    ''' </summary>
    ''' <value>An <c>IDictionary</c> containing field values keyed by property name.</value>
    ''' <returns>An <c>IDictionary</c> instance containing field values keyed by property name.</returns>
    ''' <remarks>
    ''' <para>This property should be overridden in derived classes to provide the fastest, possible access.</para>
    ''' </remarks>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
        Get
            ' Check to see if the dictionary hasn't already been created.
            If (_items Is Nothing) Then
                ' Create the dictionary.
                _items = New Dictionary(Of String, Object)()

                ' Add each property:value pair.
                _items.Add("RewardsVoucherID", _rewardsVoucherID)
                ' Keys are added in the same order that PropertyInformation uses. Each name
                ' appears once, so Dictionary.Add does not throw on a duplicate key. Values are
                ' boxed when the dictionary is built, so they reflect the fields at that moment.
                _items.Add("CustomerInformationID", _customerInformationID)
                _items.Add("NewLoyaltySchemeID", _newLoyaltySchemeID)
                _items.Add("EntityID", _entityID)
                _items.Add("VoucherValue", _voucherValue)
                _items.Add("VoucherBalance", _voucherBalance)
                _items.Add("DateIssued", _dateIssued)
                ' This value can be Nothing when the instance came from a data reader without a
                ' Message value.
                _items.Add("Message", _message)
                _items.Add("DateReceived", _dateReceived)
                _items.Add("DateExpires", _dateExpires)
                _items.Add("DateRedeemed", _dateRedeemed)
                _items.Add("Active", _active)
            End If

            ' Return the dictionary.
            Return _items
        End Get
    End Property
    ' Holds the field values.
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Retrieves property information for the <c>LoyaltyRewardsVoucher</c> type.
    ''' </summary>
    ''' <returns>A <c>PropertyInfoCollection</c> instance containing property information for the type.</returns>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' Create the property information collection.
        Dim properties As New PropertyInfoCollection()

        ' Get the type.
        Dim type As Type = GetType(LoyaltyRewardsVoucherClass)

        ' Add property information.
        properties.Add(type.GetProperty("RewardsVoucherID"))
        ' Type.GetProperty returns Nothing for a name it cannot find, so renaming a property
        ' without updating its string here adds Nothing to the collection instead of raising an
        ' error.
        properties.Add(type.GetProperty("CustomerInformationID"))
        properties.Add(type.GetProperty("NewLoyaltySchemeID"))
        properties.Add(type.GetProperty("EntityID"))
        properties.Add(type.GetProperty("VoucherValue"))
        properties.Add(type.GetProperty("VoucherBalance"))
        properties.Add(type.GetProperty("DateIssued"))
        properties.Add(type.GetProperty("Message"))
        properties.Add(type.GetProperty("DateReceived"))
        properties.Add(type.GetProperty("DateExpires"))
        properties.Add(type.GetProperty("DateRedeemed"))
        properties.Add(type.GetProperty("Active"))
        ' Return the property information.
        Return properties
    End Function
    ''' <summary>
    ''' Retrieves reader property information for the <c>LoyaltyRewardsVoucher</c> type.
    ''' </summary>
    ''' <returns>A <c>PropertyInfoCollection</c> instance containing property information for the type.</returns>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Each call builds a new collection holding the same twelve entries as
        ' PropertyInformation.
        Return PropertyInformation()
    End Function

#End Region

#Region " IListObject Interface "

#Region " Implementation "

    ''' <summary>
    ''' The key is generated per instance and is unrelated to the stored record's ID, so two objects
    ''' loaded from the same row have different keys.
    ''' </summary>
    Public ReadOnly Property InternalKey As Guid Implements IListObject.InternalKey
        Get
            Return _key
        End Get
    End Property

    ''' <summary>
    ''' Changing a data property does not alter State; whatever manages the list has to set it.
    ''' </summary>
    Public Property State As ListObjectState Implements IListObject.State
        Get
            Return _state
        End Get
        Set(value As ListObjectState)
            _state = value
        End Set
    End Property

    ''' <summary>
    ''' The property only stores the delegate; nothing in this class calls it.
    ''' </summary>
    Public Property InsertMethod As ItemInsertMethod Implements IListObject.InsertMethod
        Get
            Return _insertMethod
        End Get
        Set(value As ItemInsertMethod)
            _insertMethod = value
        End Set
    End Property

    Public Property UpdateMethod As ItemUpdateMethod Implements IListObject.UpdateMethod
        Get
            Return _updateMethod
        End Get
        Set(value As ItemUpdateMethod)
            _updateMethod = value
        End Set
    End Property

    Public Property DeleteMethod As ItemDeleteMethod Implements IListObject.DeleteMethod
        Get
            Return _deleteMethod
        End Get
        Set(value As ItemDeleteMethod)
            _deleteMethod = value
        End Set
    End Property

    ''' <summary>
    ''' The key mirrors RewardsVoucherID, so it is 0 after the default constructor and Long.MinValue
    ''' after loading from a reader or dictionary that lacked the column.
    ''' </summary>
    Public ReadOnly Property Key As Long
        Get
            Return Me.RewardsVoucherID
        End Get
    End Property

#End Region

#End Region
    ''' <summary>
    ''' Empty object.
    ''' </summary>
    ''' <value>An empty <c>LoyaltyRewardsVoucher</c> structure.</value>
    ' Holds the empty object.
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As LoyaltyRewardsVoucherClass
    ''' <summary>
    ''' The instance is created on first access and shared after that, so every caller of Empty
    ''' receives the same object. Its fields equal the reader and dictionary fallbacks, so a loaded
    ''' field that still matches Empty's value was most likely absent from the source.
    ''' </summary>
    Public Shared ReadOnly Property Empty As LoyaltyRewardsVoucherClass
        Get
            ' Create and initialize the empty object.
            If (_empty Is Nothing) Then
                ' The initializer runs after the default constructor and assigns each value
                ' through its setter. The shared object therefore has its own InternalKey and
                ' Unchanged state like any other new instance.
                _empty = New LoyaltyRewardsVoucherClass() With _
                        {.RewardsVoucherID = Long.MinValue, _
                         .CustomerInformationID = Long.MinValue, _
                         .NewLoyaltySchemeID = Long.MinValue, _
                         .EntityID = Long.MinValue, _
                         .VoucherValue = Double.MinValue, _
                         .VoucherBalance = Double.MinValue, _
                         .DateIssued = MxConstants.DATETIME_NULL, _
                         .Message = String.Empty, _
                         .DateReceived = MxConstants.DATETIME_NULL, _
                         .DateExpires = MxConstants.DATETIME_NULL, _
                         .DateRedeemed = MxConstants.DATETIME_NULL, _
                         .Active = False}
            End If

            ' Return the empty object.
            Return _empty
        End Get
    End Property

End Class
