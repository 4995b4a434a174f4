' Holds one row of the receipts-by-order report as a bindable entity with nineteen fields, filled
' from explicit arguments, a DataRow, the current row of an IDataReader or an IDictionary. The
' row, reader and dictionary constructors pass sentinel fallbacks to DataHelper: MinValue for
' numbers and MxConstants.DATETIME_NULL for dates. Each setter compares before writing, and on a
' real change it drops the cached Items dictionary and raises OnPropertyChanged, so Items is
' rebuilt from the current fields on its next read. Empty, Items and PropertyInformation all list
' the same nineteen members in the same order, and the list class reuses that order when it
' exposes records through a data reader.
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

'''<summary>
''' This class represents a record of the receipts by order report.
'''</summary>
<Serializable()> _
Public Class ReceiptsByOrderReport
    Inherits EntityBase

#Region "Member Variables"
    ''' <summary>
    ''' DebuggerBrowsableState.Never hides each backing field from the debugger's variable windows,
    ''' so only the matching public property shows there.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _orderID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _inventoryItemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fOrdered_qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _distributionAuthoriseDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entity As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _iTransaction_Num As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _applydate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _purchaseamt As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _purchaseUnitCost As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _purchaseUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _totalInventorycost As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sYourReference As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _locationSortOrder As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _travelPath As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _group As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _subGroup As String
    ''' <summary>
    ''' Backs the shared Empty property. It stays Nothing until Empty is first read, then holds one
    ''' instance for the life of the application domain.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ReceiptsByOrderReport
    ''' <summary>
    ''' Cache for the Items getter, where Nothing means stale. Every property setter resets it on a
    ''' real change, and constructors leave it Nothing, so the first read of Items always builds it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region

#Region "Public Properties"
    Public Overridable Property OrderID() As Integer
        Get
            Return _orderID
        End Get
        Set(ByVal value As Integer)
            ' Integer is a value type, so CObj boxes it and the result is never Nothing. The first
            ' and third clauses are therefore always False, and only Not _orderID.Equals(value)
            ' decides. For example, with a field of 42, setting 42 does nothing and raises no
            ' event, while setting 43 assigns, clears the cache and raises "OrderID".
            If (CObj(_orderID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _orderID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_orderID) IsNot Nothing) Then
                _orderID = value
                ' The cache is cleared before the event is raised, so a handler that reads Items
                ' sees a rebuilt dictionary with the new value rather than the old snapshot.
                _items = Nothing
                ' The string must match the property name exactly, because listeners identify the
                ' changed property by it. Renaming the property without changing this text leaves
                ' them watching a name that no longer exists.
                OnPropertyChanged("OrderID")
            End If
        End Set
    End Property

    Public Overridable Property InventoryItemCode() As String
        Get
            Return _inventoryItemCode
        End Get
        Set(ByVal value As String)
            ' The three clauses cover Nothing to a value, a differing value, and a value to
            ' Nothing. Short-circuiting means _inventoryItemCode.Equals only runs when the field
            ' is not Nothing. String.Equals is ordinal and case-sensitive, so "ab12" to "AB12"
            ' counts as a change. Nothing to String.Empty also counts as a change, while Nothing
            ' to Nothing does not.
            If (_inventoryItemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _inventoryItemCode.Equals(value)) OrElse (value Is Nothing AndAlso _inventoryItemCode IsNot Nothing) Then
                _inventoryItemCode = value
                _items = Nothing
                OnPropertyChanged("InventoryItemCode")
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            ' Same string comparison as InventoryItemCode: a case-only edit raises "Description",
            ' and reassigning an equal string does not.
            If (_description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property fOrdered_qty() As Double
        Get
            Return _fOrdered_qty
        End Get
        Set(ByVal value As Double)
            ' Only Double.Equals matters here, because a boxed Double is never Nothing.
            ' Double.Equals treats NaN as equal to NaN, so assigning NaN twice raises one event.
            ' It also treats 0.0 and -0.0 as equal, so switching the sign of zero raises none.
            If (CObj(_fOrdered_qty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _fOrdered_qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_fOrdered_qty) IsNot Nothing) Then
                _fOrdered_qty = value
                _items = Nothing
                OnPropertyChanged("fOrdered_qty")
            End If
        End Set
    End Property

    Public Overridable Property DistributionAuthoriseDate() As DateTime
        Get
            Return _distributionAuthoriseDate
        End Get
        Set(ByVal value As DateTime)
            ' DateTime.Equals compares ticks and ignores Kind. A value with the same ticks but a
            ' different Kind is therefore not stored and raises no event.
            If (CObj(_distributionAuthoriseDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _distributionAuthoriseDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_distributionAuthoriseDate) IsNot Nothing) Then
                _distributionAuthoriseDate = value
                _items = Nothing
                OnPropertyChanged("DistributionAuthoriseDate")
            End If
        End Set
    End Property

    Public Overridable Property Entity() As String
        Get
            Return _entity
        End Get
        Set(ByVal value As String)
            ' Case-sensitive ordinal comparison. Assigning String.Empty over Nothing counts as a
            ' change and clears the Items cache.
            If (_entity Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso _entity IsNot Nothing) Then
                _entity = value
                _items = Nothing
                OnPropertyChanged("Entity")
            End If
        End Set
    End Property

    Public Overridable Property iTransaction_Num() As Integer
        Get
            Return _iTransaction_Num
        End Get
        Set(ByVal value As Integer)
            ' Boxed Integer is never Nothing, so this reduces to an Equals check on the
            ' transaction number.
            If (CObj(_iTransaction_Num) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _iTransaction_Num.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_iTransaction_Num) IsNot Nothing) Then
                _iTransaction_Num = value
                _items = Nothing
                OnPropertyChanged("iTransaction_Num")
            End If
        End Set
    End Property

    Public Overridable Property applydate() As DateTime
        Get
            Return _applydate
        End Get
        Set(ByVal value As DateTime)
            ' Same tick-only DateTime comparison as DistributionAuthoriseDate; a Kind-only
            ' difference is ignored.
            If (CObj(_applydate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _applydate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_applydate) IsNot Nothing) Then
                _applydate = value
                _items = Nothing
                OnPropertyChanged("applydate")
            End If
        End Set
    End Property

    Public Overridable Property Purchaseamt() As Double
        Get
            Return _purchaseamt
        End Get
        Set(ByVal value As Double)
            ' Double comparison as in fOrdered_qty. Writing Double.MinValue over Double.MinValue
            ' raises no event.
            If (CObj(_purchaseamt) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _purchaseamt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_purchaseamt) IsNot Nothing) Then
                _purchaseamt = value
                _items = Nothing
                OnPropertyChanged("Purchaseamt")
            End If
        End Set
    End Property

    Public Overridable Property PurchaseUnitCost() As Double
        Get
            Return _purchaseUnitCost
        End Get
        Set(ByVal value As Double)
            ' Double comparison as in fOrdered_qty, with NaN equal to NaN and -0.0 equal to 0.0.
            If (CObj(_purchaseUnitCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _purchaseUnitCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_purchaseUnitCost) IsNot Nothing) Then
                _purchaseUnitCost = value
                _items = Nothing
                OnPropertyChanged("PurchaseUnitCost")
            End If
        End Set
    End Property

    Public Overridable Property PurchaseUnit() As String
        Get
            Return _purchaseUnit
        End Get
        Set(ByVal value As String)
            ' String comparison as in InventoryItemCode; a change in letter case alone is treated
            ' as a new unit.
            If (_purchaseUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _purchaseUnit.Equals(value)) OrElse (value Is Nothing AndAlso _purchaseUnit IsNot Nothing) Then
                _purchaseUnit = value
                _items = Nothing
                OnPropertyChanged("PurchaseUnit")
            End If
        End Set
    End Property

    Public Overridable Property totalInventorycost() As Double
        Get
            Return _totalInventorycost
        End Get
        Set(ByVal value As Double)
            ' Double comparison as in fOrdered_qty. The stored total is whatever is assigned; it
            ' is not recomputed from other fields.
            If (CObj(_totalInventorycost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _totalInventorycost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_totalInventorycost) IsNot Nothing) Then
                _totalInventorycost = value
                _items = Nothing
                OnPropertyChanged("totalInventorycost")
            End If
        End Set
    End Property

    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            ' Ordinal string comparison. ItemCode is kept separate from InventoryItemCode, and
            ' each setter clears the cache and raises its own event.
            If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                _itemCode = value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    Public Overridable Property sYourReference() As String
        Get
            Return _sYourReference
        End Get
        Set(ByVal value As String)
            ' Ordinal string comparison; Nothing and String.Empty count as different references.
            If (_sYourReference Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _sYourReference.Equals(value)) OrElse (value Is Nothing AndAlso _sYourReference IsNot Nothing) Then
                _sYourReference = value
                _items = Nothing
                OnPropertyChanged("sYourReference")
            End If
        End Set
    End Property

    Public Overridable Property VendorName() As String
        Get
            Return _vendorName
        End Get
        Set(ByVal value As String)
            ' Ordinal string comparison; a trailing space makes a vendor name differ and raises
            ' "VendorName".
            If (_vendorName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _vendorName.Equals(value)) OrElse (value Is Nothing AndAlso _vendorName IsNot Nothing) Then
                _vendorName = value
                _items = Nothing
                OnPropertyChanged("VendorName")
            End If
        End Set
    End Property

    Public Overridable Property LocationSortOrder() As Long
        Get
            Return _locationSortOrder
        End Get
        Set(ByVal value As Long)
            ' Long is a value type, so the Nothing tests never match and Equals alone decides.
            If (CObj(_locationSortOrder) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _locationSortOrder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_locationSortOrder) IsNot Nothing) Then
                _locationSortOrder = value
                _items = Nothing
                OnPropertyChanged("LocationSortOrder")
            End If
        End Set
    End Property

    Public Overridable Property TravelPath() As Long
        Get
            Return _travelPath
        End Get
        Set(ByVal value As Long)
            ' Same Long comparison as LocationSortOrder.
            If (CObj(_travelPath) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _travelPath.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_travelPath) IsNot Nothing) Then
                _travelPath = value
                _items = Nothing
                OnPropertyChanged("TravelPath")
            End If
        End Set
    End Property

    Public Overridable Property Group() As String
        Get
            Return _group
        End Get
        Set(ByVal value As String)
            ' Ordinal string comparison; changing the group clears the Items cache like every
            ' other field.
            If (_group Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _group.Equals(value)) OrElse (value Is Nothing AndAlso _group IsNot Nothing) Then
                _group = value
                _items = Nothing
                OnPropertyChanged("Group")
            End If
        End Set
    End Property

    Public Overridable Property SubGroup() As String
        Get
            Return _subGroup
        End Get
        Set(ByVal value As String)
            ' Ordinal string comparison, as for Group.
            If (_subGroup Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _subGroup.Equals(value)) OrElse (value Is Nothing AndAlso _subGroup IsNot Nothing) Then
                _subGroup = value
                _items = Nothing
                OnPropertyChanged("SubGroup")
            End If
        End Set
    End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Leaves every field at its language default (0, Nothing, DateTime.MinValue), not at the
    ''' sentinels the other constructors pass. A record built here therefore has OrderID 0, not
    ''' Integer.MinValue. Empty starts from this constructor, and XmlSerializer needs a public
    ''' parameterless constructor.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Writes the fields directly, bypassing the setters, so no change events fire and the Items
    ''' cache stays Nothing. Strings are stored exactly as given, including Nothing.
    ''' </summary>
    Public Sub New(ByVal orderID As Integer, ByVal inventoryItemCode As String, ByVal description As String, ByVal fOrdered_qty As Double, ByVal distributionAuthoriseDate As DateTime, ByVal entity As String, ByVal iTransaction_Num As Integer, ByVal applydate As DateTime, ByVal purchaseamt As Double, ByVal purchaseUnitCost As Double, ByVal purchaseUnit As String, ByVal totalInventorycost As Double, ByVal itemCode As String, ByVal sYourReference As String, ByVal vendorName As String, ByVal locationSortOrder As Long, ByVal travelPath As Long, ByVal group As String, ByVal subGroup As String)
        _orderID = orderID
        _inventoryItemCode = inventoryItemCode
        _description = description
        _fOrdered_qty = fOrdered_qty
        _distributionAuthoriseDate = distributionAuthoriseDate
        _entity = entity
        _iTransaction_Num = iTransaction_Num
        _applydate = applydate
        _purchaseamt = purchaseamt
        _purchaseUnitCost = purchaseUnitCost
        _purchaseUnit = purchaseUnit
        _totalInventorycost = totalInventorycost
        _itemCode = itemCode
        _sYourReference = sYourReference
        _vendorName = vendorName
        _locationSortOrder = locationSortOrder
        _travelPath = travelPath
        _group = group
        _subGroup = subGroup
    End Sub

    ''' <summary>
    ''' Each field is read by column name through DataHelper, with a per-type fallback argument:
    ''' Integer.MinValue, Double.MinValue or Long.MinValue for numbers, DATETIME_NULL for dates and
    ''' Nothing for strings. The names passed here, including the lower-case "applydate" and
    ''' "totalInventorycost", must match the source columns.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        _orderID = DataHelper.TryGetValueFromRow(Of Integer)(row, "OrderID", Integer.MinValue)
        _inventoryItemCode = DataHelper.TryGetValueFromRow(Of String)(row, "InventoryItemCode", Nothing)
        _description = DataHelper.TryGetValueFromRow(Of String)(row, "Description", Nothing)
        _fOrdered_qty = DataHelper.TryGetValueFromRow(Of Double)(row, "fOrdered_qty", Double.MinValue)
        _distributionAuthoriseDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "DistributionAuthoriseDate", MxConstants.DATETIME_NULL)
        _entity = DataHelper.TryGetValueFromRow(Of String)(row, "Entity", Nothing)
        _iTransaction_Num = DataHelper.TryGetValueFromRow(Of Integer)(row, "iTransaction_Num", Integer.MinValue)
        _applydate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "applydate", MxConstants.DATETIME_NULL)
        _purchaseamt = DataHelper.TryGetValueFromRow(Of Double)(row, "Purchaseamt", Double.MinValue)
        _purchaseUnitCost = DataHelper.TryGetValueFromRow(Of Double)(row, "PurchaseUnitCost", Double.MinValue)
        _purchaseUnit = DataHelper.TryGetValueFromRow(Of String)(row, "PurchaseUnit", Nothing)
        _totalInventorycost = DataHelper.TryGetValueFromRow(Of Double)(row, "totalInventorycost", Double.MinValue)
        _itemCode = DataHelper.TryGetValueFromRow(Of String)(row, "ItemCode", Nothing)
        _sYourReference = DataHelper.TryGetValueFromRow(Of String)(row, "sYourReference", Nothing)
        _vendorName = DataHelper.TryGetValueFromRow(Of String)(row, "VendorName", Nothing)
        _locationSortOrder = DataHelper.TryGetValueFromRow(Of Long)(row, "LocationSortOrder", Long.MinValue)
        _travelPath = DataHelper.TryGetValueFromRow(Of Long)(row, "TravelPath", Long.MinValue)
        _group = DataHelper.TryGetValueFromRow(Of String)(row, "Group", Nothing)
        _subGroup = DataHelper.TryGetValueFromRow(Of String)(row, "SubGroup", Nothing)
    End Sub

    ''' <summary>
    ''' Delegates with closeAfterRead set to True, so the reader is closed after this one record.
    ''' Use the two-argument overload with False when more rows are to be read.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is already on and never calls Read itself, so the caller must
    ''' have called Read and got True first. The same column names and fallbacks as the DataRow
    ''' constructor apply.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _orderID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "OrderID", Integer.MinValue)
        _inventoryItemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryItemCode", Nothing)
        _description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _fOrdered_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "fOrdered_qty", Double.MinValue)
        _distributionAuthoriseDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "DistributionAuthoriseDate", MxConstants.DATETIME_NULL)
        _entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
        _iTransaction_Num = DataHelper.TryGetValueFromReader(Of Integer)(reader, "iTransaction_Num", Integer.MinValue)
        _applydate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "applydate", MxConstants.DATETIME_NULL)
        _purchaseamt = DataHelper.TryGetValueFromReader(Of Double)(reader, "Purchaseamt", Double.MinValue)
        _purchaseUnitCost = DataHelper.TryGetValueFromReader(Of Double)(reader, "PurchaseUnitCost", Double.MinValue)
        _purchaseUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "PurchaseUnit", Nothing)
        _totalInventorycost = DataHelper.TryGetValueFromReader(Of Double)(reader, "totalInventorycost", Double.MinValue)
        _itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _sYourReference = DataHelper.TryGetValueFromReader(Of String)(reader, "sYourReference", Nothing)
        _vendorName = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorName", Nothing)
        _locationSortOrder = DataHelper.TryGetValueFromReader(Of Long)(reader, "LocationSortOrder", Long.MinValue)
        _travelPath = DataHelper.TryGetValueFromReader(Of Long)(reader, "TravelPath", Long.MinValue)
        _group = DataHelper.TryGetValueFromReader(Of String)(reader, "Group", Nothing)
        _subGroup = DataHelper.TryGetValueFromReader(Of String)(reader, "SubGroup", Nothing)
        ' Closing happens only after all nineteen fields are read. Closing ends the whole result
        ' set, so no later rows can be read from this reader.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Unlike the DataRow and reader constructors, the fallbacks passed for strings here are
    ''' String.Empty, not Nothing. The string calls omit Of String because the type argument is
    ''' inferred from String.Empty.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _orderID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "OrderID", Integer.MinValue)
        _inventoryItemCode = DataHelper.TryGetValueFromDictionary(dictionary, "InventoryItemCode", String.Empty)
        _description = DataHelper.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        _fOrdered_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "fOrdered_qty", Double.MinValue)
        _distributionAuthoriseDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "DistributionAuthoriseDate", MxConstants.DATETIME_NULL)
        _entity = DataHelper.TryGetValueFromDictionary(dictionary, "Entity", String.Empty)
        _iTransaction_Num = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "iTransaction_Num", Integer.MinValue)
        _applydate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "applydate", MxConstants.DATETIME_NULL)
        _purchaseamt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Purchaseamt", Double.MinValue)
        _purchaseUnitCost = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "PurchaseUnitCost", Double.MinValue)
        _purchaseUnit = DataHelper.TryGetValueFromDictionary(dictionary, "PurchaseUnit", String.Empty)
        _totalInventorycost = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "totalInventorycost", Double.MinValue)
        _itemCode = DataHelper.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
        _sYourReference = DataHelper.TryGetValueFromDictionary(dictionary, "sYourReference", String.Empty)
        _vendorName = DataHelper.TryGetValueFromDictionary(dictionary, "VendorName", String.Empty)
        _locationSortOrder = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "LocationSortOrder", Long.MinValue)
        _travelPath = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TravelPath", Long.MinValue)
        _group = DataHelper.TryGetValueFromDictionary(dictionary, "Group", String.Empty)
        _subGroup = DataHelper.TryGetValueFromDictionary(dictionary, "SubGroup", String.Empty)
    End Sub

#End Region

#Region "Convenient Properties"
    ''' <summary>
    ''' XmlIgnore keeps this computed dictionary out of XML serialization; it can always be rebuilt
    ''' from the fields.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built only when the cache was cleared. Keys equal the property names, and
            ' Dictionary.Add throws on a duplicate key, so each name may appear once. Value-type
            ' fields are boxed as copies at build time, so the dictionary is a snapshot. Edits
            ' made to it never reach the fields and are lost when a setter next clears the cache.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("OrderID", _orderID)
                _items.Add("InventoryItemCode", _inventoryItemCode)
                _items.Add("Description", _description)
                _items.Add("fOrdered_qty", _fOrdered_qty)
                _items.Add("DistributionAuthoriseDate", _distributionAuthoriseDate)
                _items.Add("Entity", _entity)
                _items.Add("iTransaction_Num", _iTransaction_Num)
                _items.Add("applydate", _applydate)
                _items.Add("Purchaseamt", _purchaseamt)
                _items.Add("PurchaseUnitCost", _purchaseUnitCost)
                _items.Add("PurchaseUnit", _purchaseUnit)
                _items.Add("totalInventorycost", _totalInventorycost)
                _items.Add("ItemCode", _itemCode)
                _items.Add("sYourReference", _sYourReference)
                _items.Add("VendorName", _vendorName)
                _items.Add("LocationSortOrder", _locationSortOrder)
                _items.Add("TravelPath", _travelPath)
                _items.Add("Group", _group)
                _items.Add("SubGroup", _subGroup)
            End If
            ' Returns the cached instance itself, so every caller between two changes shares one
            ' dictionary object.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Built lazily on first access and then reused, so every caller gets the same object; a
    ''' property set on Empty is seen by all later callers.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ReceiptsByOrderReport
        Get
            ' The instance is filled through the setters, so each assignment raises
            ' OnPropertyChanged on an object no caller holds yet. Every value differs from the
            ' field default, so each setter does write: OrderID goes from 0 to Integer.MinValue,
            ' and strings go from Nothing to String.Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New ReceiptsByOrderReport()
                With emptyInstance
                    .OrderID = Integer.MinValue
                    .InventoryItemCode = String.Empty
                    .Description = String.Empty
                    .fOrdered_qty = Double.MinValue
                    .DistributionAuthoriseDate = MxConstants.DATETIME_NULL
                    .Entity = String.Empty
                    .iTransaction_Num = Integer.MinValue
                    .applydate = MxConstants.DATETIME_NULL
                    .Purchaseamt = Double.MinValue
                    .PurchaseUnitCost = Double.MinValue
                    .PurchaseUnit = String.Empty
                    .totalInventorycost = Double.MinValue
                    .ItemCode = String.Empty
                    .sYourReference = String.Empty
                    .VendorName = String.Empty
                    .LocationSortOrder = Long.MinValue
                    .TravelPath = Long.MinValue
                    .Group = String.Empty
                    .SubGroup = String.Empty
                End With
                ' The instance is stored only after all nineteen properties are set, so a later
                ' read on the same thread never returns a partly filled object.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region "Public Static Methods"
    ''' <summary>
    ''' Properties are looked up by name string. Reflection's GetProperty returns Nothing for a name
    ''' that no longer exists, so renaming a property without updating its string here adds a
    ''' Nothing entry. The order of the Add calls is the order passed on through
    ''' ReaderPropertyInformation.
    ''' </summary>
    Public Overloads Shared Function PropertyInformation() As PropertyInfoCollection
        Dim pc As New PropertyInfoCollection
        Dim t As System.Type = GetType(ReceiptsByOrderReport)
        pc.Add(t.GetProperty("OrderID"))
        pc.Add(t.GetProperty("InventoryItemCode"))
        pc.Add(t.GetProperty("Description"))
        pc.Add(t.GetProperty("fOrdered_qty"))
        pc.Add(t.GetProperty("DistributionAuthoriseDate"))
        pc.Add(t.GetProperty("Entity"))
        pc.Add(t.GetProperty("iTransaction_Num"))
        pc.Add(t.GetProperty("applydate"))
        pc.Add(t.GetProperty("Purchaseamt"))
        pc.Add(t.GetProperty("PurchaseUnitCost"))
        pc.Add(t.GetProperty("PurchaseUnit"))
        pc.Add(t.GetProperty("totalInventorycost"))
        pc.Add(t.GetProperty("ItemCode"))
        pc.Add(t.GetProperty("sYourReference"))
        pc.Add(t.GetProperty("VendorName"))
        pc.Add(t.GetProperty("LocationSortOrder"))
        pc.Add(t.GetProperty("TravelPath"))
        pc.Add(t.GetProperty("Group"))
        pc.Add(t.GetProperty("SubGroup"))
        Return pc
    End Function

    ''' <summary>
    ''' Builds a new collection on each call, identical to PropertyInformation. Overloads Shared
    ''' hides any same-named member of the base type rather than overriding it.
    ''' </summary>
    Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
