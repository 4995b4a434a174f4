' Holds one vendor record of 26 values (fifteen Strings, two Longs, seven Booleans and two
' nullable Integers) and fills it from explicit arguments, from the current row of an IDataReader,
' or from an IDictionary. The reader and dictionary constructors look values up by name. Each
' property setter stores a value only when it differs from the current one, then clears the cached
' _items dictionary and calls OnPropertyChanged, so Items rebuilds its name-to-value map on its
' next read. The same 26 names are repeated in the reader and dictionary constructors, Items,
' Empty and PropertyInformation, so adding or renaming a field means editing every one of those
' lists together. A shared Empty instance supplies sentinel values, and FullAddress joins the
' address parts into one line.
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data

''' <summary>
''' Serializable marks every instance field, the _items cache included, for binary serialization;
''' the shared _empty is never part of that because shared fields are not serialized.
''' </summary>
<Serializable()> _
Public Class Vendor
    Inherits EntityBase

#Region "constructors"

    ''' <summary>
    ''' Leaves every field at its .NET default: strings Nothing, VendorID and
    ''' OrderConfirmationProcessResponseTime 0, Booleans False, CalendarID and VendorZoneId without
    ''' a value. These differ from Empty, which uses String.Empty and Long.MinValue, so a freshly
    ''' constructed Vendor does not hold Empty's values.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Copies each argument straight into its backing field and bypasses the property setters, so
    ''' no change check runs, OnPropertyChanged is never called and _items stays Nothing until Items
    ''' is first read. The arguments are positional and many share a type (fifteen Strings, seven
    ''' Booleans), so swapping two of the same type still compiles.
    ''' </summary>
    Public Sub New(vendorName As String,vendorID As Long,internalVendorCode As String,vendorNumber As String,sendScheduledOrderNotification As Boolean,localVendor As Boolean,attentionName As String,phone1 As String,receiveWithShippingNoticeOnly As Boolean,updateZeroPriceOnShippingNotice As Boolean,orderByMultipleMinQty As Boolean,address1 As String,address2 As String,city As String,state As String,postCode As String,country As String,calendarID As Nullable(Of Integer),vendorType As String,orderFileNamePattern As String,orderConfirmationProcessStartTime As String,orderConfirmationProcessEndTime As String,orderConfirmationProcessResponseTime As Long,vendorZoneId As Nullable(Of Integer),createMetricUnit As Boolean,allowASNAutoCreate As Boolean)
        Me._vendorName = vendorName
        Me._vendorID = vendorID
        Me._internalVendorCode = internalVendorCode
        Me._vendorNumber = vendorNumber
        Me._sendScheduledOrderNotification = sendScheduledOrderNotification
        Me._localVendor = localVendor
        Me._attentionName = attentionName
        Me._phone1 = phone1
        Me._receiveWithShippingNoticeOnly = receiveWithShippingNoticeOnly
        Me._updateZeroPriceOnShippingNotice = updateZeroPriceOnShippingNotice
        Me._orderByMultipleMinQty = orderByMultipleMinQty
        Me._address1 = address1
        Me._address2 = address2
        Me._city = city
        Me._state = state
        Me._postCode = postCode
        Me._country = country
        Me._calendarID = calendarID
        Me._vendorType = vendorType
        Me._orderFileNamePattern = orderFileNamePattern
        Me._orderConfirmationProcessStartTime = orderConfirmationProcessStartTime
        Me._orderConfirmationProcessEndTime = orderConfirmationProcessEndTime
        Me._orderConfirmationProcessResponseTime = orderConfirmationProcessResponseTime
        Me._vendorZoneId = vendorZoneId
        Me._createMetricUnit = createMetricUnit
        Me._allowASNAutoCreate = allowASNAutoCreate

    End Sub

    ''' <summary>
    ''' Delegates with closeAfterRead set to True, so the reader is closed as soon as this one row
    ''' is read. Code that builds one Vendor per row in a loop must call the two-argument form with
    ''' False, or the loop's next Read is made on a closed reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Never calls reader.Read itself, so the caller must already have moved the reader onto the
    ''' row to load. Each column is named exactly like its property, and the third argument to
    ''' TryGetValueFromReader is typed to match the field being assigned.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Strings pass CType(Nothing, String), a null typed as String, where the dictionary
        ' constructor passes String.Empty for the same columns, so the two load paths hand
        ' different string arguments for the same name.
        _vendorName = DataHelper.TryGetValueFromReader(reader, "VendorName", CType(Nothing, String))
        ' Long.MinValue is the same value that Empty assigns to VendorID, not the 0 that a
        ' parameterless Vendor starts with.
        _vendorID = DataHelper.TryGetValueFromReader(reader, "VendorID", Long.MinValue)
        _internalVendorCode = DataHelper.TryGetValueFromReader(reader, "InternalVendorCode", CType(Nothing, String))
        _vendorNumber = DataHelper.TryGetValueFromReader(reader, "VendorNumber", CType(Nothing, String))
        ' CType(Nothing, Boolean) is simply False in VB, so every Boolean column here is paired
        ' with False.
        _sendScheduledOrderNotification = DataHelper.TryGetValueFromReader(reader, "SendScheduledOrderNotification", CType(Nothing, Boolean))
        _localVendor = DataHelper.TryGetValueFromReader(reader, "LocalVendor", CType(Nothing, Boolean))
        _attentionName = DataHelper.TryGetValueFromReader(reader, "AttentionName", CType(Nothing, String))
        _phone1 = DataHelper.TryGetValueFromReader(reader, "Phone1", CType(Nothing, String))
        _receiveWithShippingNoticeOnly = DataHelper.TryGetValueFromReader(reader, "ReceiveWithShippingNoticeOnly", CType(Nothing, Boolean))
        _updateZeroPriceOnShippingNotice = DataHelper.TryGetValueFromReader(reader, "UpdateZeroPriceOnShippingNotice", CType(Nothing, Boolean))
        _orderByMultipleMinQty = DataHelper.TryGetValueFromReader(reader, "OrderByMultipleMinQty", CType(Nothing, Boolean))
        _address1 = DataHelper.TryGetValueFromReader(reader, "Address1", CType(Nothing, String))
        _address2 = DataHelper.TryGetValueFromReader(reader, "Address2", CType(Nothing, String))
        _city = DataHelper.TryGetValueFromReader(reader, "City", CType(Nothing, String))
        _state = DataHelper.TryGetValueFromReader(reader, "State", CType(Nothing, String))
        _postCode = DataHelper.TryGetValueFromReader(reader, "PostCode", CType(Nothing, String))
        _country = DataHelper.TryGetValueFromReader(reader, "Country", CType(Nothing, String))
        ' CType(Nothing, Nullable(Of Integer)) is a nullable with no value rather than 0, which
        ' keeps an absent value distinct from an id of 0.
        _calendarID = DataHelper.TryGetValueFromReader(reader, "CalendarID", CType(Nothing, Nullable(Of Integer)))
        _vendorType = DataHelper.TryGetValueFromReader(reader, "VendorType", CType(Nothing, String))
        _orderFileNamePattern = DataHelper.TryGetValueFromReader(reader, "OrderFileNamePattern", CType(Nothing, String))
        _orderConfirmationProcessStartTime = DataHelper.TryGetValueFromReader(reader, "OrderConfirmationProcessStartTime", CType(Nothing, String))
        _orderConfirmationProcessEndTime = DataHelper.TryGetValueFromReader(reader, "OrderConfirmationProcessEndTime", CType(Nothing, String))
        _orderConfirmationProcessResponseTime = DataHelper.TryGetValueFromReader(reader, "OrderConfirmationProcessResponseTime", Long.MinValue)
        _vendorZoneId = DataHelper.TryGetValueFromReader(reader, "VendorZoneId", CType(Nothing, Nullable(Of Integer)))
        _createMetricUnit = DataHelper.TryGetValueFromReader(reader, "CreateMetricUnit", CType(Nothing, Boolean))
        _allowASNAutoCreate = DataHelper.TryGetValueFromReader(reader, "AllowASNAutoCreate", CType(Nothing, Boolean))

        ' With closeAfterRead True, the reader is closed only after all 26 columns have been read.
        ' With False it stays open, and closing it is left to the caller.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Looks each field up by the same key spelling that Items uses, so another Vendor's Items
    ''' dictionary, which implements IDictionary, fits this parameter. Like the full-argument
    ''' constructor, it writes fields directly: no change notification is raised and _items starts
    ''' as Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Strings pass String.Empty here rather than the typed Nothing used by the reader
        ' constructor; the Long, Boolean and nullable columns pass the same values as that
        ' constructor.
        _vendorName = DataHelper.TryGetValueFromDictionary(dictionary, "VendorName", String.Empty)
        _vendorID = DataHelper.TryGetValueFromDictionary(dictionary, "VendorID", Long.MinValue)
        _internalVendorCode = DataHelper.TryGetValueFromDictionary(dictionary, "InternalVendorCode", String.Empty)
        _vendorNumber = DataHelper.TryGetValueFromDictionary(dictionary, "VendorNumber", String.Empty)
        _sendScheduledOrderNotification = DataHelper.TryGetValueFromDictionary(dictionary, "SendScheduledOrderNotification", CType(Nothing, Boolean))
        _localVendor = DataHelper.TryGetValueFromDictionary(dictionary, "LocalVendor", CType(Nothing, Boolean))
        _attentionName = DataHelper.TryGetValueFromDictionary(dictionary, "AttentionName", String.Empty)
        _phone1 = DataHelper.TryGetValueFromDictionary(dictionary, "Phone1", String.Empty)
        _receiveWithShippingNoticeOnly = DataHelper.TryGetValueFromDictionary(dictionary, "ReceiveWithShippingNoticeOnly", CType(Nothing, Boolean))
        _updateZeroPriceOnShippingNotice = DataHelper.TryGetValueFromDictionary(dictionary, "UpdateZeroPriceOnShippingNotice", CType(Nothing, Boolean))
        _orderByMultipleMinQty = DataHelper.TryGetValueFromDictionary(dictionary, "OrderByMultipleMinQty", CType(Nothing, Boolean))
        _address1 = DataHelper.TryGetValueFromDictionary(dictionary, "Address1", String.Empty)
        _address2 = DataHelper.TryGetValueFromDictionary(dictionary, "Address2", String.Empty)
        _city = DataHelper.TryGetValueFromDictionary(dictionary, "City", String.Empty)
        _state = DataHelper.TryGetValueFromDictionary(dictionary, "State", String.Empty)
        _postCode = DataHelper.TryGetValueFromDictionary(dictionary, "PostCode", String.Empty)
        _country = DataHelper.TryGetValueFromDictionary(dictionary, "Country", String.Empty)
        _calendarID = DataHelper.TryGetValueFromDictionary(dictionary, "CalendarID", CType(Nothing, Nullable(Of Integer)))
        _vendorType = DataHelper.TryGetValueFromDictionary(dictionary, "VendorType", String.Empty)
        _orderFileNamePattern = DataHelper.TryGetValueFromDictionary(dictionary, "OrderFileNamePattern", String.Empty)
        _orderConfirmationProcessStartTime = DataHelper.TryGetValueFromDictionary(dictionary, "OrderConfirmationProcessStartTime", String.Empty)
        _orderConfirmationProcessEndTime = DataHelper.TryGetValueFromDictionary(dictionary, "OrderConfirmationProcessEndTime", String.Empty)
        _orderConfirmationProcessResponseTime = DataHelper.TryGetValueFromDictionary(dictionary, "OrderConfirmationProcessResponseTime", Long.MinValue)
        _vendorZoneId = DataHelper.TryGetValueFromDictionary(dictionary, "VendorZoneId", CType(Nothing, Nullable(Of Integer)))
        _createMetricUnit = DataHelper.TryGetValueFromDictionary(dictionary, "CreateMetricUnit", CType(Nothing, Boolean))
        _allowASNAutoCreate = DataHelper.TryGetValueFromDictionary(dictionary, "AllowASNAutoCreate", CType(Nothing, Boolean))
    End Sub

#End Region

#Region "business"
    ''' <summary>
    ''' DebuggerBrowsable Never hides each backing field from debugger variable windows, so a Vendor
    ''' shows each value once, through its property; _items carries no such attribute and stays
    ''' visible.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _internalVendorCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sendScheduledOrderNotification As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _localVendor As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _attentionName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _phone1 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _receiveWithShippingNoticeOnly As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateZeroPriceOnShippingNotice As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderByMultipleMinQty As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _address1 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _address2 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _city As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _state As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _postCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _country As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _calendarID As Nullable(Of Integer)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderFileNamePattern As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderConfirmationProcessStartTime As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderConfirmationProcessEndTime As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderConfirmationProcessResponseTime As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorZoneId As Nullable(Of Integer)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _createMetricUnit As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _allowASNAutoCreate As Boolean
    ''' <summary>
    ''' Holds the lazily built instance that Empty returns. Being shared, it is one object for the
    ''' whole application domain rather than one per Vendor.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As Vendor
    ''' <summary>
    ''' Cached name-to-value snapshot behind Items. Nothing means it is not yet built or has been
    ''' invalidated. Every setter resets it to Nothing after a real change, and only the Items
    ''' getter fills it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Gets or Sets the Vendor Name.
    ''' </summary>
    ''' <value>
    ''' VendorName of type String
    ''' </value>
    ''' <returns>
    ''' Returns the VendorName associated with this Vendor
    ''' </returns>
    Public Overridable Property VendorName() As String
        Get
            Return _vendorName
        End Get
        Set(ByVal value As String)
            ' AndAlso binds tighter than OrElse, so this reads as three cases: old Nothing and new
            ' set; new set and not Equal to old; new Nothing and old set. The first case
            ' short-circuits before _vendorName.Equals can run on a Nothing field. Worked cases:
            ' Nothing to "A" passes, "A" to "A" is skipped with no event, "A" to Nothing passes,
            ' and Nothing to Nothing is skipped. String.Equals is ordinal and case-sensitive, so
            ' "acme" to "ACME" counts as a change.
            If _vendorName Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _vendorName.Equals(value) OrElse value Is Nothing AndAlso _vendorName IsNot Nothing) Then
                _vendorName = value
                ' The cache is cleared before OnPropertyChanged runs. A handler that reads
                ' Items during the event sees the new value.
                _items = Nothing
                OnPropertyChanged("VendorName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the Vendor ID.
    ''' </summary>
    ''' <value>
    ''' VendorID of type Long
    ''' </value>
    ''' <returns>
    ''' Returns the VendorID associated with this Vendor
    ''' </returns>
    Public Overridable Property VendorID() As Long
        Get
            Return _vendorID
        End Get
        Set(ByVal value As Long)
            ' A Long boxed by CObj is never Nothing, so the first and third clauses are always
            ' False and only Not _vendorID.Equals(value) decides. Setting 42 over 42 therefore
            ' raises nothing, while 42 over 0 stores the value, clears _items and notifies.
            If CObj(_vendorID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _vendorID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_vendorID) IsNot Nothing) Then
                _vendorID = value
                _items = Nothing
                OnPropertyChanged("VendorID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the Internal vendor code.
    ''' </summary>
    ''' <value>
    ''' InternalVendorCode of type String
    ''' </value>
    ''' <returns>
    ''' Returns the InternalVendorCode associated with this Vendor
    ''' </returns>
    Public Overridable Property InternalVendorCode() As String
        Get
            Return _internalVendorCode
        End Get
        Set(ByVal value As String)
            ' Assigning equal text held in a different String instance is not a change, because
            ' String.Equals compares characters, not references.
            If _internalVendorCode Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _internalVendorCode.Equals(value) OrElse value Is Nothing AndAlso _internalVendorCode IsNot Nothing) Then
                _internalVendorCode = value
                _items = Nothing
                OnPropertyChanged("InternalVendorCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the Vendor number.
    ''' </summary>
    ''' <value>
    ''' VendorNumber of type String
    ''' </value>
    ''' <returns>
    ''' Returns the VendorNumber associated with this Vendor
    ''' </returns>
    Public Overridable Property VendorNumber() As String
        Get
            Return _vendorNumber
        End Get
        Set(ByVal value As String)
            If _vendorNumber Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _vendorNumber.Equals(value) OrElse value Is Nothing AndAlso _vendorNumber IsNot Nothing) Then
                _vendorNumber = value
                _items = Nothing
                OnPropertyChanged("VendorNumber")
            End If
        End Set
    End Property

    ''' <value>
    ''' SendScheduledOrderNotification of type Boolean
    ''' </value>
    ''' <returns>
    ''' Returns the SendScheduledOrderNotification associated with this Vendor
    ''' </returns>
    Public Overridable Property SendScheduledOrderNotification() As Boolean
        Get
            Return _sendScheduledOrderNotification
        End Get
        Set(ByVal value As Boolean)
            ' This is the Boolean form of the boxed check, so only Equals decides. Writing True
            ' twice calls OnPropertyChanged at most once, on the first write and only if the field
            ' was False.
            If CObj(_sendScheduledOrderNotification) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _sendScheduledOrderNotification.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_sendScheduledOrderNotification) IsNot Nothing) Then
                _sendScheduledOrderNotification = value
                _items = Nothing
                OnPropertyChanged("SendScheduledOrderNotification")
            End If
        End Set
    End Property

    ''' <value>
    ''' LocalVendor of type Boolean
    ''' </value>
    ''' <returns>
    ''' Returns the LocalVendor associated with this Vendor
    ''' </returns>
    Public Overridable Property LocalVendor() As Boolean
        Get
            Return _localVendor
        End Get
        Set(ByVal value As Boolean)
            If CObj(_localVendor) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _localVendor.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_localVendor) IsNot Nothing) Then
                _localVendor = value
                _items = Nothing
                OnPropertyChanged("LocalVendor")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the Attention name.
    ''' </summary>
    ''' <value>
    ''' AttentionName of type String
    ''' </value>
    ''' <returns>
    ''' Returns the AttentionName associated with this Vendor
    ''' </returns>
    Public Overridable Property AttentionName() As String
        Get
            Return _attentionName
        End Get
        Set(ByVal value As String)
            ' An empty string and Nothing count as different values here. "" over Nothing passes
            ' the first clause and Nothing over "" passes the third, so switching between them
            ' notifies every time.
            If _attentionName Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _attentionName.Equals(value) OrElse value Is Nothing AndAlso _attentionName IsNot Nothing) Then
                _attentionName = value
                _items = Nothing
                OnPropertyChanged("AttentionName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the Vendor phone number.
    ''' </summary>
    ''' <value>
    ''' Phone1 of type String
    ''' </value>
    ''' <returns>
    ''' Returns the Phone1 associated with this Vendor
    ''' </returns>
    Public Overridable Property Phone1() As String
        Get
            Return _phone1
        End Get
        Set(ByVal value As String)
            If _phone1 Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _phone1.Equals(value) OrElse value Is Nothing AndAlso _phone1 IsNot Nothing) Then
                _phone1 = value
                _items = Nothing
                OnPropertyChanged("Phone1")
            End If
        End Set
    End Property

    ''' <value>
    ''' ReceiveWithShippingNoticeOnly of type Boolean
    ''' </value>
    ''' <returns>
    ''' Returns the ReceiveWithShippingNoticeOnly associated with this Vendor
    ''' </returns>
    Public Overridable Property ReceiveWithShippingNoticeOnly() As Boolean
        Get
            Return _receiveWithShippingNoticeOnly
        End Get
        Set(ByVal value As Boolean)
            If CObj(_receiveWithShippingNoticeOnly) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _receiveWithShippingNoticeOnly.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_receiveWithShippingNoticeOnly) IsNot Nothing) Then
                _receiveWithShippingNoticeOnly = value
                _items = Nothing
                OnPropertyChanged("ReceiveWithShippingNoticeOnly")
            End If
        End Set
    End Property

    ''' <value>
    ''' UpdateZeroPriceOnShippingNotice of type Boolean
    ''' </value>
    ''' <returns>
    ''' Returns the UpdateZeroPriceOnShippingNotice associated with this Vendor
    ''' </returns>
    Public Overridable Property UpdateZeroPriceOnShippingNotice() As Boolean
        Get
            Return _updateZeroPriceOnShippingNotice
        End Get
        Set(ByVal value As Boolean)
            If CObj(_updateZeroPriceOnShippingNotice) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _updateZeroPriceOnShippingNotice.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_updateZeroPriceOnShippingNotice) IsNot Nothing) Then
                _updateZeroPriceOnShippingNotice = value
                _items = Nothing
                OnPropertyChanged("UpdateZeroPriceOnShippingNotice")
            End If
        End Set
    End Property

    ''' <value>
    ''' OrderByMultipleMinQty of type Boolean
    ''' </value>
    ''' <returns>
    ''' Returns the OrderByMultipleMinQty associated with this Vendor
    ''' </returns>
    Public Overridable Property OrderByMultipleMinQty() As Boolean
        Get
            Return _orderByMultipleMinQty
        End Get
        Set(ByVal value As Boolean)
            If CObj(_orderByMultipleMinQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _orderByMultipleMinQty.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_orderByMultipleMinQty) IsNot Nothing) Then
                _orderByMultipleMinQty = value
                _items = Nothing
                OnPropertyChanged("OrderByMultipleMinQty")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the Vendor address.
    ''' </summary>
    ''' <value>
    ''' Address1 of type String
    ''' </value>
    ''' <returns>
    ''' Returns the Address1 associated with this Vendor
    ''' </returns>
    Public Overridable Property Address1() As String
        Get
            Return _address1
        End Get
        Set(ByVal value As String)
            ' Address1 through Country feed FullAddress, which reads them through these
            ' properties. A change here clears _items, but FullAddress holds no cache of its own
            ' and is rebuilt on every read.
            If _address1 Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _address1.Equals(value) OrElse value Is Nothing AndAlso _address1 IsNot Nothing) Then
                _address1 = value
                _items = Nothing
                OnPropertyChanged("Address1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the Vendor address.
    ''' </summary>
    ''' <value>
    ''' Address2 of type String
    ''' </value>
    ''' <returns>
    ''' Returns the Address2 associated with this Vendor
    ''' </returns>
    Public Overridable Property Address2() As String
        Get
            Return _address2
        End Get
        Set(ByVal value As String)
            If _address2 Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _address2.Equals(value) OrElse value Is Nothing AndAlso _address2 IsNot Nothing) Then
                _address2 = value
                _items = Nothing
                OnPropertyChanged("Address2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the Vendor address.
    ''' </summary>
    ''' <value>
    ''' City of type String
    ''' </value>
    ''' <returns>
    ''' Returns the City associated with this Vendor
    ''' </returns>
    Public Overridable Property City() As String
        Get
            Return _city
        End Get
        Set(ByVal value As String)
            If _city Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _city.Equals(value) OrElse value Is Nothing AndAlso _city IsNot Nothing) Then
                _city = value
                _items = Nothing
                OnPropertyChanged("City")
            End If
        End Set
    End Property

    ''' <value>
    ''' State of type String
    ''' </value>
    ''' <returns>
    ''' Returns the State associated with this Vendor
    ''' </returns>
    Public Overridable Property State() As String
        Get
            Return _state
        End Get
        Set(ByVal value As String)
            If _state Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _state.Equals(value) OrElse value Is Nothing AndAlso _state IsNot Nothing) Then
                _state = value
                _items = Nothing
                OnPropertyChanged("State")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the Vendor post code.
    ''' </summary>
    ''' <value>
    ''' PostCode of type String
    ''' </value>
    ''' <returns>
    ''' Returns the PostCode associated with this Vendor
    ''' </returns>
    Public Overridable Property PostCode() As String
        Get
            Return _postCode
        End Get
        Set(ByVal value As String)
            If _postCode Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _postCode.Equals(value) OrElse value Is Nothing AndAlso _postCode IsNot Nothing) Then
                _postCode = value
                _items = Nothing
                OnPropertyChanged("PostCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the Vendor Address Country.
    ''' </summary>
    ''' <value>
    ''' Country of type String
    ''' </value>
    ''' <returns>
    ''' Returns the Country associated with this Vendor
    ''' </returns>
    Public Overridable Property Country() As String
        Get
            Return _country
        End Get
        Set(ByVal value As String)
            If _country Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _country.Equals(value) OrElse value Is Nothing AndAlso _country IsNot Nothing) Then
                _country = value
                _items = Nothing
                OnPropertyChanged("Country")
            End If
        End Set
    End Property

    ''' <value>
    ''' CalendarID of type Nullable(Of Integer)
    ''' </value>
    ''' <returns>
    ''' Returns the CalendarID associated with this Vendor
    ''' </returns>
    Public Overridable Property CalendarID() As Nullable(Of Integer)
        Get
            Return _calendarID
        End Get
        Set(ByVal value As Nullable(Of Integer))
            ' Nullables use two cases. When the old value is empty, only a new value passes. When
            ' the old value is set, old.Value.Equals(CObj(value)) compares the Integer with the
            ' boxed argument, and boxing a nullable with no value yields Nothing, so clearing
            ' always passes. Worked cases: empty to 7 passes, 7 to 7 boxes to Integer 7 and is
            ' skipped, 7 to 9 passes, 7 to empty passes, and empty to empty is skipped.
            If Not _calendarID.HasValue AndAlso value.HasValue OrElse _calendarID.HasValue AndAlso Not _calendarID.Value.Equals(CObj(value)) Then
                _calendarID = value
                _items = Nothing
                OnPropertyChanged("CalendarID")
            End If
        End Set
    End Property

    ''' <value>
    ''' VendorType of type String
    ''' </value>
    ''' <returns>
    ''' Returns the VendorType associated with this Vendor
    ''' </returns>
    Public Overridable Property VendorType() As String
        Get
            Return _vendorType
        End Get
        Set(ByVal value As String)
            If _vendorType Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _vendorType.Equals(value) OrElse value Is Nothing AndAlso _vendorType IsNot Nothing) Then
                _vendorType = value
                _items = Nothing
                OnPropertyChanged("VendorType")
            End If
        End Set
    End Property

    ''' <value>
    ''' OrderFileNamePattern of type String
    ''' </value>
    ''' <returns>
    ''' Returns the OrderFileNamePattern associated with this Vendor
    ''' </returns>
    Public Overridable Property OrderFileNamePattern() As String
        Get
            Return _orderFileNamePattern
        End Get
        Set(ByVal value As String)
            If _orderFileNamePattern Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _orderFileNamePattern.Equals(value) OrElse value Is Nothing AndAlso _orderFileNamePattern IsNot Nothing) Then
                _orderFileNamePattern = value
                _items = Nothing
                OnPropertyChanged("OrderFileNamePattern")
            End If
        End Set
    End Property

    ''' <value>
    ''' OrderConfirmationProcessStartTime of type String
    ''' </value>
    ''' <returns>
    ''' Returns the OrderConfirmationProcessStartTime associated with this Vendor
    ''' </returns>
    Public Overridable Property OrderConfirmationProcessStartTime() As String
        Get
            Return _orderConfirmationProcessStartTime
        End Get
        Set(ByVal value As String)
            ' This value and OrderConfirmationProcessEndTime are plain Strings compared only as
            ' text, so "8:00" and "08:00" differ; no time parsing happens anywhere in the class.
            If _orderConfirmationProcessStartTime Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _orderConfirmationProcessStartTime.Equals(value) OrElse value Is Nothing AndAlso _orderConfirmationProcessStartTime IsNot Nothing) Then
                _orderConfirmationProcessStartTime = value
                _items = Nothing
                OnPropertyChanged("OrderConfirmationProcessStartTime")
            End If
        End Set
    End Property

    ''' <value>
    ''' OrderConfirmationProcessEndTime of type String
    ''' </value>
    ''' <returns>
    ''' Returns the OrderConfirmationProcessEndTime associated with this Vendor
    ''' </returns>
    Public Overridable Property OrderConfirmationProcessEndTime() As String
        Get
            Return _orderConfirmationProcessEndTime
        End Get
        Set(ByVal value As String)
            If _orderConfirmationProcessEndTime Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _orderConfirmationProcessEndTime.Equals(value) OrElse value Is Nothing AndAlso _orderConfirmationProcessEndTime IsNot Nothing) Then
                _orderConfirmationProcessEndTime = value
                _items = Nothing
                OnPropertyChanged("OrderConfirmationProcessEndTime")
            End If
        End Set
    End Property

    ''' <value>
    ''' OrderConfirmationProcessResponseTime of type Long
    ''' </value>
    ''' <returns>
    ''' Returns the OrderConfirmationProcessResponseTime associated with this Vendor
    ''' </returns>
    Public Overridable Property OrderConfirmationProcessResponseTime() As Long
        Get
            Return _orderConfirmationProcessResponseTime
        End Get
        Set(ByVal value As Long)
            ' Uses the same boxed-Long check as VendorID. Long.MinValue, the value Empty assigns
            ' and the value the reader and dictionary constructors pass, is an ordinary value to
            ' this comparison.
            If CObj(_orderConfirmationProcessResponseTime) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _orderConfirmationProcessResponseTime.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_orderConfirmationProcessResponseTime) IsNot Nothing) Then
                _orderConfirmationProcessResponseTime = value
                _items = Nothing
                OnPropertyChanged("OrderConfirmationProcessResponseTime")
            End If
        End Set
    End Property

    ''' <value>
    ''' VendorZoneId of type Nullable(Of Integer)
    ''' </value>
    ''' <returns>
    ''' Returns the VendorZoneId associated with this Vendor
    ''' </returns>
    Public Overridable Property VendorZoneId() As Nullable(Of Integer)
        Get
            Return _vendorZoneId
        End Get
        Set(ByVal value As Nullable(Of Integer))
            ' Works exactly like the CalendarID check: clearing an assigned id always notifies,
            ' and setting an empty value over an empty one never does.
            If Not _vendorZoneId.HasValue AndAlso value.HasValue OrElse _vendorZoneId.HasValue AndAlso Not _vendorZoneId.Value.Equals(CObj(value)) Then
                _vendorZoneId = value
                _items = Nothing
                OnPropertyChanged("VendorZoneId")
            End If
        End Set
    End Property

    ''' <value>
    ''' CreateMetricUnit of type Boolean
    ''' </value>
    ''' <returns>
    ''' Returns the CreateMetricUnit associated with this Vendor
    ''' </returns>
    Public Overridable Property CreateMetricUnit() As Boolean
        Get
            Return _createMetricUnit
        End Get
        Set(ByVal value As Boolean)
            If CObj(_createMetricUnit) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _createMetricUnit.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_createMetricUnit) IsNot Nothing) Then
                _createMetricUnit = value
                _items = Nothing
                OnPropertyChanged("CreateMetricUnit")
            End If
        End Set
    End Property

    ''' <value>
    ''' AllowASNAutoCreate of type Boolean
    ''' </value>
    ''' <returns>
    ''' Returns the AllowASNAutoCreate associated with this Vendor
    ''' </returns>
    Public Overridable Property AllowASNAutoCreate() As Boolean
        Get
            Return _allowASNAutoCreate
        End Get
        Set(ByVal value As Boolean)
            ' Like every setter here, it assigns the field and clears _items before calling
            ' OnPropertyChanged, so a handler that reads AllowASNAutoCreate sees the new value.
            If CObj(_allowASNAutoCreate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _allowASNAutoCreate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_allowASNAutoCreate) IsNot Nothing) Then
                _allowASNAutoCreate = value
                _items = Nothing
                OnPropertyChanged("AllowASNAutoCreate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps XmlSerializer from trying to write the dictionary, a type it cannot
    ''' serialize, so Vendor's XML carries only its plain properties.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Builds only on the first read after construction or after a setter has cleared the
            ' cache. Each build allocates a new dictionary, so a dictionary handed out before a
            ' change is left untouched.
            If Me._items Is Nothing Then
                Me._items = New Dictionary(Of String, Object)
                ' Keys are spelled like the reader columns and the dictionary-constructor keys.
                ' Each value is copied in at build time, with Booleans, Longs and nullables boxed,
                ' so editing an entry in the returned dictionary never changes the Vendor's
                ' fields, and such an edit lasts only until the next setter clears the cache. Add
                ' throws on a repeated key, so each name must appear once.
                Me._items.Add("VendorName", _vendorName)
                Me._items.Add("VendorID", _vendorID)
                Me._items.Add("InternalVendorCode", _internalVendorCode)
                Me._items.Add("VendorNumber", _vendorNumber)
                Me._items.Add("SendScheduledOrderNotification", _sendScheduledOrderNotification)
                Me._items.Add("LocalVendor", _localVendor)
                Me._items.Add("AttentionName", _attentionName)
                Me._items.Add("Phone1", _phone1)
                Me._items.Add("ReceiveWithShippingNoticeOnly", _receiveWithShippingNoticeOnly)
                Me._items.Add("UpdateZeroPriceOnShippingNotice", _updateZeroPriceOnShippingNotice)
                Me._items.Add("OrderByMultipleMinQty", _orderByMultipleMinQty)
                Me._items.Add("Address1", _address1)
                Me._items.Add("Address2", _address2)
                Me._items.Add("City", _city)
                Me._items.Add("State", _state)
                Me._items.Add("PostCode", _postCode)
                Me._items.Add("Country", _country)
                ' A CalendarID with no value boxes to Nothing, so this entry then holds Nothing
                ' rather than a Nullable object; VendorZoneId behaves the same way.
                Me._items.Add("CalendarID", _calendarID)
                Me._items.Add("VendorType", _vendorType)
                Me._items.Add("OrderFileNamePattern", _orderFileNamePattern)
                Me._items.Add("OrderConfirmationProcessStartTime", _orderConfirmationProcessStartTime)
                Me._items.Add("OrderConfirmationProcessEndTime", _orderConfirmationProcessEndTime)
                Me._items.Add("OrderConfirmationProcessResponseTime", _orderConfirmationProcessResponseTime)
                Me._items.Add("VendorZoneId", _vendorZoneId)
                Me._items.Add("CreateMetricUnit", _createMetricUnit)
                Me._items.Add("AllowASNAutoCreate", _allowASNAutoCreate)

            End If
            ' Callers get the same dictionary on every read until a setter runs, and a reference
            ' kept across a change still shows the old values.
            Return Me._items
        End Get
    End Property

    ''' <summary>
    ''' Returns one shared Vendor, built on first access and reused afterwards. Its setters are
    ''' public, so writing a property on Vendor.Empty changes it for every later caller; build a new
    ''' Vendor before editing one.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As Vendor
        Get
            If _empty Is Nothing Then
                ' The values go through the property setters rather than the fields, so each
                ' change check runs on the new instance. String.Empty over Nothing and
                ' Long.MinValue over 0 pass and call OnPropertyChanged, while False over False and
                ' an empty nullable over an empty one are skipped. Each passing setter also clears
                ' _items, which is still Nothing at this point.
                Dim emptyInstance As New Vendor
                With emptyInstance
                    .VendorName = String.Empty
                    .VendorID = Long.MinValue
                    .InternalVendorCode = String.Empty
                    .VendorNumber = String.Empty
                    .SendScheduledOrderNotification = CType(Nothing, Boolean)
                    .LocalVendor = CType(Nothing, Boolean)
                    .AttentionName = String.Empty
                    .Phone1 = String.Empty
                    .ReceiveWithShippingNoticeOnly = CType(Nothing, Boolean)
                    .UpdateZeroPriceOnShippingNotice = CType(Nothing, Boolean)
                    .OrderByMultipleMinQty = CType(Nothing, Boolean)
                    .Address1 = String.Empty
                    .Address2 = String.Empty
                    .City = String.Empty
                    .State = String.Empty
                    .PostCode = String.Empty
                    .Country = String.Empty
                    .CalendarID = CType(Nothing, Nullable(Of Integer))
                    .VendorType = String.Empty
                    .OrderFileNamePattern = String.Empty
                    .OrderConfirmationProcessStartTime = String.Empty
                    .OrderConfirmationProcessEndTime = String.Empty
                    .OrderConfirmationProcessResponseTime = Long.MinValue
                    .VendorZoneId = CType(Nothing, Nullable(Of Integer))
                    .CreateMetricUnit = CType(Nothing, Boolean)
                    .AllowASNAutoCreate = CType(Nothing, Boolean)
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a fresh collection on every call by looking up each Vendor property by name through
    ''' reflection, in the same order as Items. Type.GetProperty returns Nothing when no public
    ''' property has that name, so renaming a property without updating its string here adds Nothing
    ''' to the collection instead of failing at compile time.
    ''' </summary>
    Public Overloads Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim pic As New RENVATEC.Utilities.PropertyInfoCollection
        ' The list covers only the 26 stored values; FullAddress and Items are not added.
        Dim type As Type = GetType(Vendor)
        pic.Add(type.GetProperty("VendorName"))
        pic.Add(type.GetProperty("VendorID"))
        pic.Add(type.GetProperty("InternalVendorCode"))
        pic.Add(type.GetProperty("VendorNumber"))
        pic.Add(type.GetProperty("SendScheduledOrderNotification"))
        pic.Add(type.GetProperty("LocalVendor"))
        pic.Add(type.GetProperty("AttentionName"))
        pic.Add(type.GetProperty("Phone1"))
        pic.Add(type.GetProperty("ReceiveWithShippingNoticeOnly"))
        pic.Add(type.GetProperty("UpdateZeroPriceOnShippingNotice"))
        pic.Add(type.GetProperty("OrderByMultipleMinQty"))
        pic.Add(type.GetProperty("Address1"))
        pic.Add(type.GetProperty("Address2"))
        pic.Add(type.GetProperty("City"))
        pic.Add(type.GetProperty("State"))
        pic.Add(type.GetProperty("PostCode"))
        pic.Add(type.GetProperty("Country"))
        pic.Add(type.GetProperty("CalendarID"))
        pic.Add(type.GetProperty("VendorType"))
        pic.Add(type.GetProperty("OrderFileNamePattern"))
        pic.Add(type.GetProperty("OrderConfirmationProcessStartTime"))
        pic.Add(type.GetProperty("OrderConfirmationProcessEndTime"))
        pic.Add(type.GetProperty("OrderConfirmationProcessResponseTime"))
        pic.Add(type.GetProperty("VendorZoneId"))
        pic.Add(type.GetProperty("CreateMetricUnit"))
        pic.Add(type.GetProperty("AllowASNAutoCreate"))

        Return pic
    End Function

    ''' <summary>
    ''' Returns exactly what PropertyInformation builds, so any change to that list also changes
    ''' what this returns.
    ''' </summary>
    Public Overloads Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

#Region "extensions"
    ''' <summary>
    ''' Computed on every read and never cached, so it always reflects the current address values.
    ''' It reads through the overridable properties, so a subclass override of Address1 or the other
    ''' parts changes the result.
    ''' </summary>
    Public ReadOnly Property FullAddress() As String
        Get
            ' Formats the six parts with single spaces, then collapses each double space to one.
            ' Worked case: Address1 "1 Main St", Address2 empty, City "Leeds", State empty,
            ' PostCode "LS1" and Country "UK" format as "1 Main St  Leeds  LS1 UK", which becomes
            ' "1 Main St Leeds LS1 UK". A part that is Nothing formats as an empty string, just
            ' like String.Empty.
            Return Replace(String.Format("{0} {1} {2} {3} {4} {5}", Me.Address1, Me.Address2, Me.City, Me.State, Me.PostCode, Me.Country), "  ", " ")
        End Get
    End Property

#End Region

End Class
