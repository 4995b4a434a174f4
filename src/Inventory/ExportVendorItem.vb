' Holds one vendor-item row as a change-notifying entity, plus a list type that fills itself from
' a data reader. The 24 data fields can be loaded three ways: from a data reader, from an
' IDictionary, or through the full constructor. Each of these writes the backing fields directly,
' so loading raises no change notifications. Property setters ignore unchanged values; otherwise
' they store the value, clear the lazily built Items dictionary and report the change, so the next
' read of Items rebuilds from current fields. PropertyInformation lists the same properties in the
' same order as Items, and ExportVendorItemList passes that list to a business-object reader over
' its rows.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common
Imports Brinofen.Common.Domain

Namespace Inventory

    ''' <summary>
    ''' Derives from EntityBase: Items overrides a base member and setters call the base
    ''' OnPropertyChanged. Every property is Overridable, so a subclass can intercept reads and
    ''' writes but still cannot touch the private fields or the _items cache directly.
    ''' </summary>
    <Serializable()> _
    Public Class ExportVendorItem
        Inherits EntityBase

        ''' <summary>
        ''' Backing fields are hidden from the debugger so only the properties appear there. Numeric
        ''' fields use their type's MinValue, not zero, as the "no value" marker in the reader,
        ''' dictionary and Empty paths; zero is what a field holds only after the parameterless
        ''' constructor.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _vendorItemID As Int64

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _vendorID As Int64

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _vendorName As String

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemID As Int64

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemCode As String

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _vendorPrice As Decimal

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _vendorCode As String

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _vendorBin As String

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _vendorDescription As String

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _purchaseUnit As String

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _localVendor As Boolean

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _updateStores As Boolean

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemGroupID As Int64

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemGroup As String

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _minOrderQty As Double

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _maxOrderQty As Double

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _restrictedOrder As Boolean

        ''' <summary>
        ''' The two dates and the billing vendor are Nullable, so their "no value" state is Nothing
        ''' rather than a MinValue marker, and their setters compare HasValue as well as the value.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _introductionDate As Nullable(Of DateTime)

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _discontinueDate As Nullable(Of DateTime)

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _billingVendorID As Nullable(Of Int64)

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _updateEntityPrice As Boolean

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _updateEntityUnit As Boolean

        ''' <summary>
        ''' A 16-bit field, so its "no value" marker in the reader, dictionary and Empty paths is
        ''' Int16.MinValue rather than Int64.MinValue.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _innerUnitID As Int16

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemDescription As String


        ''' <summary>
        ''' Value-type properties share one pattern: compare with Equals, store, drop the
        ''' Items cache, then call OnPropertyChanged with the property name.
        ''' </summary>
        Public Overridable Property VendorItemID() As Int64
            Get
                Return _vendorItemID
            End Get
            Set(ByVal value As Int64)
                If Not _vendorItemID.Equals(value) Then
                    _vendorItemID = value
                    ' Items rebuilds only when _items is Nothing, so leaving this line out would
                    ' make Items keep returning the old value after the field changed.
                    _items = Nothing
                    OnPropertyChanged("VendorItemID")
                End If
            End Set
        End Property

        Public Overridable Property VendorID() As Int64
            Get
                Return _vendorID
            End Get
            Set(ByVal value As Int64)
                If Not _vendorID.Equals(value) Then
                    _vendorID = value
                    _items = Nothing
                    OnPropertyChanged("VendorID")
                End If
            End Set
        End Property

        Public Overridable Property VendorName() As String
            Get
                Return _vendorName
            End Get
            Set(ByVal value As String)
                ' The first test is a reference check, which makes Nothing-to-Nothing or the same
                ' instance a no-op; the second guards the Equals call against a Nothing field. The
                ' comparison is ordinal and case-sensitive: "ABC" to "abc" counts as a change, and
                ' "A" to Nothing passes both tests and is stored.
                If _vendorName IsNot value AndAlso (_vendorName Is Nothing OrElse Not _vendorName.Equals(value)) Then
                    _vendorName = value
                    _items = Nothing
                    OnPropertyChanged("VendorName")
                End If
            End Set
        End Property


        Public Overridable Property ItemID() As Int64
            Get
                Return _itemID
            End Get
            Set(ByVal value As Int64)
                If Not _itemID.Equals(value) Then
                    _itemID = value
                    _items = Nothing
                    OnPropertyChanged("ItemID")
                End If
            End Set
        End Property

        Public Overridable Property ItemCode() As String
            Get
                Return _itemCode
            End Get
            Set(ByVal value As String)
                If _itemCode IsNot value AndAlso (_itemCode Is Nothing OrElse Not _itemCode.Equals(value)) Then
                    _itemCode = value
                    _items = Nothing
                    OnPropertyChanged("ItemCode")
                End If
            End Set
        End Property

        Public Overridable Property VendorPrice() As Decimal
            Get
                Return _vendorPrice
            End Get
            Set(ByVal value As Decimal)
                ' Decimal.Equals compares numeric value and ignores scale, so replacing 1.0D with
                ' 1.00D is treated as unchanged. No event fires and the stored scale stays as it
                ' was.
                If Not _vendorPrice.Equals(value) Then
                    _vendorPrice = value
                    _items = Nothing
                    OnPropertyChanged("VendorPrice")
                End If
            End Set
        End Property

        Public Overridable Property VendorCode() As String
            Get
                Return _vendorCode
            End Get
            Set(ByVal value As String)
                If _vendorCode IsNot value AndAlso (_vendorCode Is Nothing OrElse Not _vendorCode.Equals(value)) Then
                    _vendorCode = value
                    _items = Nothing
                    OnPropertyChanged("VendorCode")
                End If
            End Set
        End Property

        Public Overridable Property VendorBin() As String
            Get
                Return _vendorBin
            End Get
            Set(ByVal value As String)
                If _vendorBin IsNot value AndAlso (_vendorBin Is Nothing OrElse Not _vendorBin.Equals(value)) Then
                    _vendorBin = value
                    _items = Nothing
                    OnPropertyChanged("VendorBin")
                End If
            End Set
        End Property

        Public Overridable Property VendorDescription() As String
            Get
                Return _vendorDescription
            End Get
            Set(ByVal value As String)
                If _vendorDescription IsNot value AndAlso (_vendorDescription Is Nothing OrElse Not _vendorDescription.Equals(value)) Then
                    _vendorDescription = value
                    _items = Nothing
                    OnPropertyChanged("VendorDescription")
                End If
            End Set
        End Property

        Public Overridable Property PurchaseUnit() As String
            Get
                Return _purchaseUnit
            End Get
            Set(ByVal value As String)
                If _purchaseUnit IsNot value AndAlso (_purchaseUnit Is Nothing OrElse Not _purchaseUnit.Equals(value)) Then
                    _purchaseUnit = value
                    _items = Nothing
                    OnPropertyChanged("PurchaseUnit")
                End If
            End Set
        End Property

        Public Overridable Property LocalVendor() As Boolean
            Get
                Return _localVendor
            End Get
            Set(ByVal value As Boolean)
                If Not _localVendor.Equals(value) Then
                    _localVendor = value
                    _items = Nothing
                    OnPropertyChanged("LocalVendor")
                End If
            End Set
        End Property

        Public Overridable Property UpdateStores() As Boolean
            Get
                Return _updateStores
            End Get
            Set(ByVal value As Boolean)
                If Not _updateStores.Equals(value) Then
                    _updateStores = value
                    _items = Nothing
                    OnPropertyChanged("UpdateStores")
                End If
            End Set
        End Property

        Public Overridable Property ItemGroupID() As Int64
            Get
                Return _itemGroupID
            End Get
            Set(ByVal value As Int64)
                If Not _itemGroupID.Equals(value) Then
                    _itemGroupID = value
                    _items = Nothing
                    OnPropertyChanged("ItemGroupID")
                End If
            End Set
        End Property

        Public Overridable Property ItemGroup() As String
            Get
                Return _itemGroup
            End Get
            Set(ByVal value As String)
                If _itemGroup IsNot value AndAlso (_itemGroup Is Nothing OrElse Not _itemGroup.Equals(value)) Then
                    _itemGroup = value
                    _items = Nothing
                    OnPropertyChanged("ItemGroup")
                End If
            End Set
        End Property

        ''' <summary>
        ''' No setter or constructor relates MinOrderQty to MaxOrderQty; each quantity is stored
        ''' exactly as given.
        ''' </summary>
        Public Overridable Property MinOrderQty() As Double
            Get
                Return _minOrderQty
            End Get
            Set(ByVal value As Double)
                ' Double.Equals treats NaN as equal to NaN, unlike the = operator, so assigning
                ' NaN to a field that already holds NaN raises no second change event.
                If Not _minOrderQty.Equals(value) Then
                    _minOrderQty = value
                    _items = Nothing
                    OnPropertyChanged("MinOrderQty")
                End If
            End Set
        End Property

        Public Overridable Property MaxOrderQty() As Double
            Get
                Return _maxOrderQty
            End Get
            Set(ByVal value As Double)
                If Not _maxOrderQty.Equals(value) Then
                    _maxOrderQty = value
                    _items = Nothing
                    OnPropertyChanged("MaxOrderQty")
                End If
            End Set
        End Property

        Public Overridable Property RestrictedOrder() As Boolean
            Get
                Return _restrictedOrder
            End Get
            Set(ByVal value As Boolean)
                If Not _restrictedOrder.Equals(value) Then
                    _restrictedOrder = value
                    _items = Nothing
                    OnPropertyChanged("RestrictedOrder")
                End If
            End Set
        End Property

        Public Overridable Property IntroductionDate() As Nullable(Of DateTime)
            Get
                Return _introductionDate
            End Get
            Set(ByVal value As Nullable(Of DateTime))
                ' Both HasValue and the underlying value must match to skip the update. Going from
                ' Nothing to a date equal to DateTime's default still counts as a change:
                ' GetValueOrDefault is equal on both sides, but HasValue differs (False versus
                ' True).
                If _introductionDate.HasValue = value.HasValue AndAlso _introductionDate.GetValueOrDefault() = value.GetValueOrDefault() Then Exit Property
                _introductionDate = value
                _items = Nothing
                OnPropertyChanged("IntroductionDate")
            End Set
        End Property

        Public Overridable Property DiscontinueDate() As Nullable(Of DateTime)
            Get
                Return _discontinueDate
            End Get
            Set(ByVal value As Nullable(Of DateTime))
                If _discontinueDate.HasValue = value.HasValue AndAlso _discontinueDate.GetValueOrDefault() = value.GetValueOrDefault() Then Exit Property
                _discontinueDate = value
                _items = Nothing
                OnPropertyChanged("DiscontinueDate")
            End Set
        End Property

        Public Overridable Property BillingVendorID() As Nullable(Of Int64)
            Get
                Return _billingVendorID
            End Get
            Set(ByVal value As Nullable(Of Int64))
                ' As with the dates, Nothing and a stored 0 are distinct: their defaults match,
                ' but HasValue does not, so switching between them stores the value and raises the
                ' event.
                If _billingVendorID.HasValue = value.HasValue AndAlso _billingVendorID.GetValueOrDefault() = value.GetValueOrDefault() Then Exit Property
                _billingVendorID = value
                _items = Nothing
                OnPropertyChanged("BillingVendorID")
            End Set
        End Property

        Public Overridable Property UpdateEntityPrice() As Boolean
            Get
                Return _updateEntityPrice
            End Get
            Set(ByVal value As Boolean)
                If Not _updateEntityPrice.Equals(value) Then
                    _updateEntityPrice = value
                    _items = Nothing
                    OnPropertyChanged("UpdateEntityPrice")
                End If
            End Set
        End Property

        Public Overridable Property UpdateEntityUnit() As Boolean
            Get
                Return _updateEntityUnit
            End Get
            Set(ByVal value As Boolean)
                If Not _updateEntityUnit.Equals(value) Then
                    _updateEntityUnit = value
                    _items = Nothing
                    OnPropertyChanged("UpdateEntityUnit")
                End If
            End Set
        End Property

        Public Overridable Property InnerUnitID() As Int16
            Get
                Return _innerUnitID
            End Get
            Set(ByVal value As Int16)
                If Not _innerUnitID.Equals(value) Then
                    _innerUnitID = value
                    _items = Nothing
                    OnPropertyChanged("InnerUnitID")
                End If
            End Set
        End Property

        Public Overridable Property ItemDescription() As String
            Get
                Return _itemDescription
            End Get
            Set(ByVal value As String)
                ' Same string comparison as VendorName, so an empty string replacing Nothing is a
                ' change and fires the event, while Nothing replacing Nothing does not.
                If _itemDescription IsNot value AndAlso (_itemDescription Is Nothing OrElse Not _itemDescription.Equals(value)) Then
                    _itemDescription = value
                    _items = Nothing
                    OnPropertyChanged("ItemDescription")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Leaves every field at its language default (0, Nothing, False) rather than the MinValue
        ''' markers used by Empty. New ExportVendorItem().VendorID is therefore 0, while
        ''' Empty.VendorID is Int64.MinValue.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Assigns every field directly without going through the setters, so no change event is
        ''' raised and nothing is validated. Items is built on its first read from these values.
        ''' </summary>
        Public Sub New(ByVal vendorItemID As Int64, _
                ByVal vendorID As Int64, _
                ByVal vendorName As String, _
                ByVal itemID As Int64, _
                ByVal itemCode As String, _
                ByVal vendorPrice As Decimal, _
                ByVal vendorCode As String, _
                ByVal vendorBin As String, _
                ByVal vendorDescription As String, _
                ByVal purchaseUnit As String, _
                ByVal localVendor As Boolean, _
                ByVal updateStores As Boolean, _
                ByVal itemGroupID As Int64, _
                ByVal itemGroup As String, _
                ByVal minOrderQty As Double, _
                ByVal maxOrderQty As Double, _
                ByVal restrictedOrder As Boolean, _
                ByVal introductionDate As Nullable(Of DateTime), _
                ByVal discontinueDate As Nullable(Of DateTime), _
                ByVal billingVendorID As Nullable(Of Int64), _
                ByVal updateEntityPrice As Boolean, _
                ByVal updateEntityUnit As Boolean, _
                ByVal innerUnitID As Int16, _
                ByVal itemDescription As String)
            _vendorItemID = vendorItemID
            _vendorID = vendorID
            _vendorName = vendorName
            _itemID = itemID
            _itemCode = itemCode
            _vendorPrice = vendorPrice
            _vendorCode = vendorCode
            _vendorBin = vendorBin
            _vendorDescription = vendorDescription
            _purchaseUnit = purchaseUnit
            _localVendor = localVendor
            _updateStores = updateStores
            _itemGroupID = itemGroupID
            _itemGroup = itemGroup
            _minOrderQty = minOrderQty
            _maxOrderQty = maxOrderQty
            _restrictedOrder = restrictedOrder
            _introductionDate = introductionDate
            _discontinueDate = discontinueDate
            _billingVendorID = billingVendorID
            _updateEntityPrice = updateEntityPrice
            _updateEntityUnit = updateEntityUnit
            _innerUnitID = innerUnitID
            _itemDescription = itemDescription
        End Sub

        ''' <summary>
        ''' Closes the reader once this single row is read. The constructor never calls Read itself,
        ''' so the caller must already have advanced the reader onto the row to load. Passing a
        ''' shared reader here would close it after the first row.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Each field is looked up by a column name equal to the property name, paired with a
            ' default. Integers, decimals and doubles pass their type's MinValue, strings pass
            ' Nothing, booleans pass False, and Nullables pass Nothing.
            _vendorItemID = MxDataUtility.TryGetValueFromReader(reader, "VendorItemID", Int64.MinValue)
            _vendorID = MxDataUtility.TryGetValueFromReader(reader, "VendorID", Int64.MinValue)
            _vendorName = MxDataUtility.TryGetValueFromReader(reader, "VendorName", CType(Nothing, String))
            _itemID = MxDataUtility.TryGetValueFromReader(reader, "ItemID", Int64.MinValue)
            _itemCode = MxDataUtility.TryGetValueFromReader(reader, "ItemCode", CType(Nothing, String))
            _vendorPrice = MxDataUtility.TryGetValueFromReader(reader, "VendorPrice", [Decimal].MinValue)
            _vendorCode = MxDataUtility.TryGetValueFromReader(reader, "VendorCode", CType(Nothing, String))
            _vendorBin = MxDataUtility.TryGetValueFromReader(reader, "VendorBin", CType(Nothing, String))
            _vendorDescription = MxDataUtility.TryGetValueFromReader(reader, "VendorDescription", CType(Nothing, String))
            _purchaseUnit = MxDataUtility.TryGetValueFromReader(reader, "PurchaseUnit", CType(Nothing, String))
            _localVendor = MxDataUtility.TryGetValueFromReader(reader, "LocalVendor", False)
            _updateStores = MxDataUtility.TryGetValueFromReader(reader, "UpdateStores", False)
            _itemGroupID = MxDataUtility.TryGetValueFromReader(reader, "ItemGroupID", Int64.MinValue)
            _itemGroup = MxDataUtility.TryGetValueFromReader(reader, "ItemGroup", CType(Nothing, String))
            _minOrderQty = MxDataUtility.TryGetValueFromReader(reader, "MinOrderQty", Double.MinValue)
            _maxOrderQty = MxDataUtility.TryGetValueFromReader(reader, "MaxOrderQty", Double.MinValue)
            _restrictedOrder = MxDataUtility.TryGetValueFromReader(reader, "RestrictedOrder", False)
            _introductionDate = MxDataUtility.TryGetValueFromReader(Of Nullable(Of DateTime))(reader, "IntroductionDate", Nothing)
            _discontinueDate = MxDataUtility.TryGetValueFromReader(Of Nullable(Of DateTime))(reader, "DiscontinueDate", Nothing)
            _billingVendorID = MxDataUtility.TryGetValueFromReader(Of Nullable(Of Int64))(reader, "BillingVendorID", Nothing)
            _updateEntityPrice = MxDataUtility.TryGetValueFromReader(reader, "UpdateEntityPrice", False)
            _updateEntityUnit = MxDataUtility.TryGetValueFromReader(reader, "UpdateEntityUnit", False)
            _innerUnitID = MxDataUtility.TryGetValueFromReader(reader, "InnerUnitID", Int16.MinValue)
            _itemDescription = MxDataUtility.TryGetValueFromReader(reader, "ItemDescription", CType(Nothing, String))

            ' Only the reader is closed here, and only when asked. ExportVendorItemList passes
            ' False so the reader stays open for the next row.
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Uses the same keys as the reader path, but the string defaults passed are String.Empty
        ''' instead of Nothing. An absent string can therefore come out as "" here and as Nothing
        ''' from the reader constructor.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _vendorItemID = MxDataUtility.TryGetValueFromDictionary(dictionary, "VendorItemID", Int64.MinValue)
            _vendorID = MxDataUtility.TryGetValueFromDictionary(dictionary, "VendorID", Int64.MinValue)
            _vendorName = MxDataUtility.TryGetValueFromDictionary(dictionary, "VendorName", String.Empty)
            _itemID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemID", Int64.MinValue)
            _itemCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
            _vendorPrice = MxDataUtility.TryGetValueFromDictionary(dictionary, "VendorPrice", [Decimal].MinValue)
            _vendorCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "VendorCode", String.Empty)
            _vendorBin = MxDataUtility.TryGetValueFromDictionary(dictionary, "VendorBin", String.Empty)
            _vendorDescription = MxDataUtility.TryGetValueFromDictionary(dictionary, "VendorDescription", String.Empty)
            _purchaseUnit = MxDataUtility.TryGetValueFromDictionary(dictionary, "PurchaseUnit", String.Empty)
            _localVendor = MxDataUtility.TryGetValueFromDictionary(dictionary, "LocalVendor", False)
            _updateStores = MxDataUtility.TryGetValueFromDictionary(dictionary, "UpdateStores", False)
            _itemGroupID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemGroupID", Int64.MinValue)
            _itemGroup = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemGroup", String.Empty)
            _minOrderQty = MxDataUtility.TryGetValueFromDictionary(dictionary, "MinOrderQty", Double.MinValue)
            _maxOrderQty = MxDataUtility.TryGetValueFromDictionary(dictionary, "MaxOrderQty", Double.MinValue)
            _restrictedOrder = MxDataUtility.TryGetValueFromDictionary(dictionary, "RestrictedOrder", False)
            ' The type argument is written out because a bare Nothing has no type to infer from;
            ' this makes the default a Nullable with no value rather than a date.
            _introductionDate = MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of DateTime))(dictionary, "IntroductionDate", Nothing)
            _discontinueDate = MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of DateTime))(dictionary, "DiscontinueDate", Nothing)
            _billingVendorID = MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of Int64))(dictionary, "BillingVendorID", Nothing)
            _updateEntityPrice = MxDataUtility.TryGetValueFromDictionary(dictionary, "UpdateEntityPrice", False)
            _updateEntityUnit = MxDataUtility.TryGetValueFromDictionary(dictionary, "UpdateEntityUnit", False)
            _innerUnitID = MxDataUtility.TryGetValueFromDictionary(dictionary, "InnerUnitID", Int16.MinValue)
            _itemDescription = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemDescription", String.Empty)
        End Sub

        ''' <summary>
        ''' A snapshot of the field values keyed by property name. Nothing means it must be rebuilt;
        ''' it starts as Nothing and every setter that changes a value resets it to Nothing.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Rebuilds only when cleared, so repeated reads return the same dictionary
                ' instance until a setter runs. Value-type fields are boxed copies, so editing an
                ' entry never writes back to a field. A Nullable with no value, such as
                ' IntroductionDate, boxes to Nothing. Keys must stay unique, because Add throws on
                ' a duplicate key.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("VendorItemID", _vendorItemID)
                    _items.Add("VendorID", _vendorID)
                    _items.Add("VendorName", _vendorName)
                    _items.Add("ItemID", _itemID)
                    _items.Add("ItemCode", _itemCode)
                    _items.Add("VendorPrice", _vendorPrice)
                    _items.Add("VendorCode", _vendorCode)
                    _items.Add("VendorBin", _vendorBin)
                    _items.Add("VendorDescription", _vendorDescription)
                    _items.Add("PurchaseUnit", _purchaseUnit)
                    _items.Add("LocalVendor", _localVendor)
                    _items.Add("UpdateStores", _updateStores)
                    _items.Add("ItemGroupID", _itemGroupID)
                    _items.Add("ItemGroup", _itemGroup)
                    _items.Add("MinOrderQty", _minOrderQty)
                    _items.Add("MaxOrderQty", _maxOrderQty)
                    _items.Add("RestrictedOrder", _restrictedOrder)
                    _items.Add("IntroductionDate", _introductionDate)
                    _items.Add("DiscontinueDate", _discontinueDate)
                    _items.Add("BillingVendorID", _billingVendorID)
                    _items.Add("UpdateEntityPrice", _updateEntityPrice)
                    _items.Add("UpdateEntityUnit", _updateEntityUnit)
                    _items.Add("InnerUnitID", _innerUnitID)
                    _items.Add("ItemDescription", _itemDescription)
                End If
                Return _items
            End Get
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As ExportVendorItem
        ''' <summary>
        ''' Lazily creates one shared instance holding the "no value" markers and returns that same
        ''' object to every caller. Any change made through its setters is seen by all later callers
        ''' of Empty.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As ExportVendorItem
            Get
                If _empty Is Nothing Then
                    ' Uses the setters rather than fields, so each value that differs from the
                    ' fresh instance's defaults raises OnPropertyChanged. VendorID going from 0 to
                    ' Int64.MinValue fires, while LocalVendor staying False and IntroductionDate
                    ' staying Nothing hit the unchanged checks and do not.
                    Dim emptyInstance As New ExportVendorItem()
                    With emptyInstance
                        .VendorItemID = Int64.MinValue
                        .VendorID = Int64.MinValue
                        .VendorName = String.Empty
                        .ItemID = Int64.MinValue
                        .ItemCode = String.Empty
                        .VendorPrice = [Decimal].MinValue
                        .VendorCode = String.Empty
                        .VendorBin = String.Empty
                        .VendorDescription = String.Empty
                        .PurchaseUnit = String.Empty
                        .LocalVendor = False
                        .UpdateStores = False
                        .ItemGroupID = Int64.MinValue
                        .ItemGroup = String.Empty
                        .MinOrderQty = Double.MinValue
                        .MaxOrderQty = Double.MinValue
                        .RestrictedOrder = False
                        .IntroductionDate = Nothing
                        .DiscontinueDate = Nothing
                        .BillingVendorID = Nothing
                        .UpdateEntityPrice = False
                        .UpdateEntityUnit = False
                        .InnerUnitID = Int16.MinValue
                        .ItemDescription = String.Empty
                    End With
                    ' _empty is assigned only after every property has been set, so a later call
                    ' on this path never returns a partly filled instance.
                    _empty = emptyInstance

                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Builds a new collection on each call using reflection by name, in the same order as the
        ''' Items keys. GetProperty returns Nothing for a name that matches no public property, so
        ''' renaming a property without updating its string here adds a Nothing entry.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim coll As New PropertyInfoCollection()
            ' GetType(ExportVendorItem) is fixed, so a subclass calling this still gets the base
            ' class's PropertyInfo objects, not any overrides declared on the subclass.
            Dim t As Type = GetType(ExportVendorItem)


            coll.Add(t.GetProperty("VendorItemID"))

            coll.Add(t.GetProperty("VendorID"))

            coll.Add(t.GetProperty("VendorName"))

            coll.Add(t.GetProperty("ItemID"))

            coll.Add(t.GetProperty("ItemCode"))

            coll.Add(t.GetProperty("VendorPrice"))

            coll.Add(t.GetProperty("VendorCode"))

            coll.Add(t.GetProperty("VendorBin"))

            coll.Add(t.GetProperty("VendorDescription"))

            coll.Add(t.GetProperty("PurchaseUnit"))

            coll.Add(t.GetProperty("LocalVendor"))

            coll.Add(t.GetProperty("UpdateStores"))

            coll.Add(t.GetProperty("ItemGroupID"))

            coll.Add(t.GetProperty("ItemGroup"))

            coll.Add(t.GetProperty("MinOrderQty"))

            coll.Add(t.GetProperty("MaxOrderQty"))

            coll.Add(t.GetProperty("RestrictedOrder"))

            coll.Add(t.GetProperty("IntroductionDate"))

            coll.Add(t.GetProperty("DiscontinueDate"))

            coll.Add(t.GetProperty("BillingVendorID"))

            coll.Add(t.GetProperty("UpdateEntityPrice"))

            coll.Add(t.GetProperty("UpdateEntityUnit"))

            coll.Add(t.GetProperty("InnerUnitID"))

            coll.Add(t.GetProperty("ItemDescription"))
            Return coll
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Returns the same property set that PropertyInformation builds, so the
            ' business-object reader exposes exactly the 24 properties, in the order listed there.
            Return [PropertyInformation]()
        End Function

    End Class

    ''' <summary>
    ''' A typed list of entities that can load itself row by row from a data reader and expose its
    ''' rows again as a reader or as base entities.
    ''' </summary>
    <Serializable()> _
    Public Class ExportVendorItemList
        Inherits List(Of ExportVendorItem)

        Public Sub New()
            MyBase.New()

        End Sub

        ''' <summary>
        ''' Defaults to closing the reader once all rows have been read.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                ' Each row is passed to the item constructor with closeAfterRead False. Otherwise
                ' the first item would close the reader and the next Read call would fail. An
                ' empty result set simply leaves the list empty.
                While reader.Read()
                    MyBase.Add(New ExportVendorItem(reader, False))
                End While
            Finally
                ' The Finally block runs even when an item constructor throws, so a reader the
                ' caller asked to have closed is closed on failure too. The IsClosed check skips
                ' closing a reader that is already closed.
                If reader.IsClosed = False AndAlso closeAfterRead Then
                    reader.Close()
                End If
            End Try
        End Sub

        Public Function ToBaseList() As List(Of EntityBase)
            ' Builds a new list holding the same item references, typed as EntityBase. Adding to
            ' or removing from the result does not change this list, but edits to the items are
            ' shared.
            Return New List(Of EntityBase)(Me.ToArray())
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of ExportVendorItem)
            ' Wraps this list, rather than a copy, in a reader described by
            ' ReaderPropertyInformation. The reader therefore works over the rows present in this
            ' list, and its columns follow that method's property order.
            Return New MxBusinessObjectDataReader(Of ExportVendorItem)(Me, ExportVendorItem.ReaderPropertyInformation())
        End Function

    End Class


End Namespace
