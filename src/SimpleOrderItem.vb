' Represents one stock item row as an entity: identifiers, descriptive text, two nullable links
' and a set of quantity levels. A list type loads many such rows from a data reader. Values arrive
' either through the reader, dictionary and full-argument constructors, which write fields without
' notification, or through the property setters. Each setter compares the old and new values,
' stores a change, clears the cached Items dictionary and calls OnPropertyChanged. Items rebuilds
' that cache from the fields on demand, Empty hands out one shared instance filled with marker
' values, and PropertyInformation fixes the property set and order that the list passes to
' MxBusinessObjectDataReader.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Reflection
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.ExtensionMethods
Imports RENVATEC.Utilities
Imports System.Collections.ObjectModel

<Serializable()> _
Public Class SimpleOrderItem
    Inherits EntityBase
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _inventoryUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _autoOrderTypeID As Nullable(Of Int64)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _uPTQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _buildToLevel_qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _minLevel_qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _maxLevel_qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fOnHand_qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _backOrder_qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _safetyStockUnit As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _safetyStockNumber As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _multiOrder As Byte
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taxableFlag As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _stockroomParentItemId As Nullable(Of Int64)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As SimpleOrderItem

    ''' <summary>
    ''' Lazily built snapshot of property names to field values, returned by Items. Nothing means it
    ''' must be rebuilt, and every setter that stores a change sets it back to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#Region " Generated persistent properties "

    Public Overridable Property ItemID() As Int64
        Get
            Return _itemID
        End Get
        Set(ByVal value As Int64)
            ' CObj boxes the Int64, and a boxed value is never Nothing, so the outer and inner
            ' null tests always pass through and Int64.Equals alone decides. Setting 42 over 42
            ' returns silently; setting 42 to 43 stores the value, clears Items and raises the
            ' event.
            If CObj(_itemID) IsNot Nothing OrElse CObj(value) IsNot Nothing Then
                If CObj(_itemID) Is Nothing OrElse CObj(value) Is Nothing OrElse Not _itemID.Equals(value) Then
                    _itemID = value
                    ' Cleared before the event, so a handler reading Items during OnPropertyChanged
                    ' sees the new value.
                    _items = Nothing
                    OnPropertyChanged("ItemID")
                End If
            End If
        End Set
    End Property

    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            ' String fields use real null tests. Nothing to Nothing is skipped, and Nothing to ""
            ' or the reverse is a change. Two strings compare with String.Equals, which is ordinal
            ' and case-sensitive, so "abc" to "ABC" raises an event. The same logic applies to
            ' Description and InventoryUnit.
            If _itemCode IsNot Nothing OrElse value IsNot Nothing Then
                If _itemCode Is Nothing OrElse value Is Nothing OrElse Not _itemCode.Equals(value) Then
                    _itemCode = value
                    _items = Nothing
                    OnPropertyChanged("ItemCode")
                End If
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            If _description IsNot Nothing OrElse value IsNot Nothing Then
                If _description Is Nothing OrElse value Is Nothing OrElse Not _description.Equals(value) Then
                    _description = value
                    _items = Nothing
                    OnPropertyChanged("Description")
                End If
            End If
        End Set
    End Property

    Public Overridable Property InventoryUnit() As String
        Get
            Return _inventoryUnit
        End Get
        Set(ByVal value As String)
            If _inventoryUnit IsNot Nothing OrElse value IsNot Nothing Then
                If _inventoryUnit Is Nothing OrElse value Is Nothing OrElse Not _inventoryUnit.Equals(value) Then
                    _inventoryUnit = value
                    _items = Nothing
                    OnPropertyChanged("InventoryUnit")
                End If
            End If
        End Set
    End Property

    Public Overridable Property AutoOrderTypeID() As Nullable(Of Int64)
        Get
            Return _autoOrderTypeID
        End Get
        Set(ByVal value As Nullable(Of Int64))
            ' Nullable fields are decided by HasValue. If neither side has a value, nothing
            ' happens; if exactly one side has a value, it is a change. When both are set, value
            ' is boxed for Equals, and a set Nullable boxes to a plain Int64, so 3 over 3 is
            ' skipped and 3 to 4 is stored.
            If _autoOrderTypeID.HasValue OrElse value.HasValue Then
                If Not _autoOrderTypeID.HasValue OrElse Not value.HasValue OrElse Not _autoOrderTypeID.Value.Equals(value) Then
                    _autoOrderTypeID = value
                    _items = Nothing
                    OnPropertyChanged("AutoOrderTypeID")
                End If
            End If
        End Set
    End Property

    Public Overridable Property UPTQty() As Double
        Get
            Return _uPTQty
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN, so assigning Double.NaN over NaN raises
            ' nothing. It also treats 0.0 and -0.0 as equal, so switching between them is skipped
            ' as well. The other Double quantity setters behave the same way.
            If CObj(_uPTQty) IsNot Nothing OrElse CObj(value) IsNot Nothing Then
                If CObj(_uPTQty) Is Nothing OrElse CObj(value) Is Nothing OrElse Not _uPTQty.Equals(value) Then
                    _uPTQty = value
                    _items = Nothing
                    OnPropertyChanged("UPTQty")
                End If
            End If
        End Set
    End Property

    Public Overridable Property BuildToLevel_qty() As Double
        Get
            Return _buildToLevel_qty
        End Get
        Set(ByVal value As Double)
            ' No range or ordering check is made here or in the sibling level setters. A
            ' MinLevel_qty above MaxLevel_qty, or a negative level, is stored exactly as given.
            If CObj(_buildToLevel_qty) IsNot Nothing OrElse CObj(value) IsNot Nothing Then
                If CObj(_buildToLevel_qty) Is Nothing OrElse CObj(value) Is Nothing OrElse Not _buildToLevel_qty.Equals(value) Then
                    _buildToLevel_qty = value
                    _items = Nothing
                    OnPropertyChanged("BuildToLevel_qty")
                End If
            End If
        End Set
    End Property

    Public Overridable Property MinLevel_qty() As Double
        Get
            Return _minLevel_qty
        End Get
        Set(ByVal value As Double)
            If CObj(_minLevel_qty) IsNot Nothing OrElse CObj(value) IsNot Nothing Then
                If CObj(_minLevel_qty) Is Nothing OrElse CObj(value) Is Nothing OrElse Not _minLevel_qty.Equals(value) Then
                    _minLevel_qty = value
                    _items = Nothing
                    OnPropertyChanged("MinLevel_qty")
                End If
            End If
        End Set
    End Property

    Public Overridable Property MaxLevel_qty() As Double
        Get
            Return _maxLevel_qty
        End Get
        Set(ByVal value As Double)
            If CObj(_maxLevel_qty) IsNot Nothing OrElse CObj(value) IsNot Nothing Then
                If CObj(_maxLevel_qty) Is Nothing OrElse CObj(value) Is Nothing OrElse Not _maxLevel_qty.Equals(value) Then
                    _maxLevel_qty = value
                    _items = Nothing
                    OnPropertyChanged("MaxLevel_qty")
                End If
            End If
        End Set
    End Property

    Public Overridable Property fOnHand_qty() As Double
        Get
            Return _fOnHand_qty
        End Get
        Set(ByVal value As Double)
            If CObj(_fOnHand_qty) IsNot Nothing OrElse CObj(value) IsNot Nothing Then
                If CObj(_fOnHand_qty) Is Nothing OrElse CObj(value) Is Nothing OrElse Not _fOnHand_qty.Equals(value) Then
                    _fOnHand_qty = value
                    _items = Nothing
                    OnPropertyChanged("fOnHand_qty")
                End If
            End If
        End Set
    End Property

    Public Overridable Property BackOrder_qty() As Double
        Get
            Return _backOrder_qty
        End Get
        Set(ByVal value As Double)
            If CObj(_backOrder_qty) IsNot Nothing OrElse CObj(value) IsNot Nothing Then
                If CObj(_backOrder_qty) Is Nothing OrElse CObj(value) Is Nothing OrElse Not _backOrder_qty.Equals(value) Then
                    _backOrder_qty = value
                    _items = Nothing
                    OnPropertyChanged("BackOrder_qty")
                End If
            End If
        End Set
    End Property

    Public Overridable Property SafetyStockUnit() As Int32
        Get
            Return _safetyStockUnit
        End Get
        Set(ByVal value As Int32)
            If CObj(_safetyStockUnit) IsNot Nothing OrElse CObj(value) IsNot Nothing Then
                If CObj(_safetyStockUnit) Is Nothing OrElse CObj(value) Is Nothing OrElse Not _safetyStockUnit.Equals(value) Then
                    _safetyStockUnit = value
                    _items = Nothing
                    OnPropertyChanged("SafetyStockUnit")
                End If
            End If
        End Set
    End Property

    Public Overridable Property SafetyStockNumber() As Double
        Get
            Return _safetyStockNumber
        End Get
        Set(ByVal value As Double)
            If CObj(_safetyStockNumber) IsNot Nothing OrElse CObj(value) IsNot Nothing Then
                If CObj(_safetyStockNumber) Is Nothing OrElse CObj(value) Is Nothing OrElse Not _safetyStockNumber.Equals(value) Then
                    _safetyStockNumber = value
                    _items = Nothing
                    OnPropertyChanged("SafetyStockNumber")
                End If
            End If
        End Set
    End Property

    Public Overridable Property MultiOrder() As Byte
        Get
            Return _multiOrder
        End Get
        Set(ByVal value As Byte)
            ' As with the other value types, only Byte.Equals decides. The field holds 0 to 255,
            ' and both the reader and dictionary constructors fall back to 0 for it rather than a
            ' MinValue marker.
            If CObj(_multiOrder) IsNot Nothing OrElse CObj(value) IsNot Nothing Then
                If CObj(_multiOrder) Is Nothing OrElse CObj(value) Is Nothing OrElse Not _multiOrder.Equals(value) Then
                    _multiOrder = value
                    _items = Nothing
                    OnPropertyChanged("MultiOrder")
                End If
            End If
        End Set
    End Property

    Public Overridable Property TaxableFlag() As Int32
        Get
            Return _taxableFlag
        End Get
        Set(ByVal value As Int32)
            If CObj(_taxableFlag) IsNot Nothing OrElse CObj(value) IsNot Nothing Then
                If CObj(_taxableFlag) Is Nothing OrElse CObj(value) Is Nothing OrElse Not _taxableFlag.Equals(value) Then
                    _taxableFlag = value
                    _items = Nothing
                    OnPropertyChanged("TaxableFlag")
                End If
            End If
        End Set
    End Property

    Public Overridable Property StockroomParentItemId() As Nullable(Of Int64)
        Get
            Return _stockroomParentItemId
        End Get
        Set(ByVal value As Nullable(Of Int64))
            ' Uses the same HasValue logic as AutoOrderTypeID. Clearing a set value to Nothing
            ' counts as a change and raises the event.
            If _stockroomParentItemId.HasValue OrElse value.HasValue Then
                If Not _stockroomParentItemId.HasValue OrElse Not value.HasValue OrElse Not _stockroomParentItemId.Value.Equals(value) Then
                    _stockroomParentItemId = value
                    _items = Nothing
                    OnPropertyChanged("StockroomParentItemId")
                End If
            End If
        End Set
    End Property

#End Region

#Region " Generated constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Takes every field in declaration order and writes each one directly, so no events fire and
    ''' Items is built on its first read. The string and nullable arguments may be Nothing and are
    ''' stored as given.
    ''' </summary>
    Public Sub New(ByVal itemID As Int64, ByVal itemCode As String, ByVal description As String, ByVal inventoryUnit As String, _
                ByVal autoOrderTypeID As Nullable(Of Int64), ByVal uPTQty As Double, ByVal buildToLevel_qty As Double, _
                ByVal minLevel_qty As Double, ByVal maxLevel_qty As Double, ByVal fOnHand_qty As Double, _
                ByVal backOrder_qty As Double, ByVal safetyStockUnit As Int32, ByVal safetyStockNumber As Double, _
                ByVal multiOrder As Byte, ByVal taxableFlag As Int32, ByVal stockroomParentItemId As Nullable(Of Int64))
        Me.New()
        _itemID = itemID
        _itemCode = itemCode
        _description = description
        _inventoryUnit = inventoryUnit
        _autoOrderTypeID = autoOrderTypeID
        _uPTQty = uPTQty
        _buildToLevel_qty = buildToLevel_qty
        _minLevel_qty = minLevel_qty
        _maxLevel_qty = maxLevel_qty
        _fOnHand_qty = fOnHand_qty
        _backOrder_qty = backOrder_qty
        _safetyStockUnit = safetyStockUnit
        _safetyStockNumber = safetyStockNumber
        _multiOrder = multiOrder
        _taxableFlag = taxableFlag
        _stockroomParentItemId = stockroomParentItemId
    End Sub

    ''' <summary>
    ''' Reads the current row and then closes the reader, so it fits a result the caller has already
    ''' advanced to its only row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each column is fetched by its property name with a typed fallback handed to DataHelper. That
    ''' fallback is MinValue for numeric fields, Nothing for strings and the nullable IDs, and 0 for
    ''' MultiOrder. The reader is not advanced here; the list constructor passes closeAfterRead
    ''' False so it can keep calling Read.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Me.New()
        _itemID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "ItemID", Int64.MinValue)
        _itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _inventoryUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryUnit", Nothing)
        _autoOrderTypeID = DataHelper.TryGetValueFromReader(Of Nullable(Of Int64))(reader, "AutoOrderTypeID", Nothing)
        _uPTQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "UPTQty", Double.MinValue)
        _buildToLevel_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "BuildToLevel_qty", Double.MinValue)
        _minLevel_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "MinLevel_qty", Double.MinValue)
        _maxLevel_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "MaxLevel_qty", Double.MinValue)
        _fOnHand_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "fOnHand_qty", Double.MinValue)
        _backOrder_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "BackOrder_qty", Double.MinValue)
        _safetyStockUnit = DataHelper.TryGetValueFromReader(Of Int32)(reader, "SafetyStockUnit", Int32.MinValue)
        _safetyStockNumber = DataHelper.TryGetValueFromReader(Of Double)(reader, "SafetyStockNumber", Double.MinValue)
        _multiOrder = DataHelper.TryGetValueFromReader(Of Byte)(reader, "MultiOrder", CType(0, Byte))
        _taxableFlag = DataHelper.TryGetValueFromReader(Of Int32)(reader, "TaxableFlag", Int32.MinValue)
        _stockroomParentItemId = DataHelper.TryGetValueFromReader(Of Nullable(Of Int64))(reader, "StockroomParentItemId", Nothing)
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Differs from the reader constructor only in the string fallbacks, which are String.Empty
    ''' here. The numeric, Byte and nullable fallbacks are the same, and the dictionary is only
    ''' read.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me.New()
        _itemID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ItemID", Int64.MinValue)
        _itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        _description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _inventoryUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", String.Empty)
        _autoOrderTypeID = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Int64))(dictionary, "AutoOrderTypeID", Nothing)
        _uPTQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "UPTQty", Double.MinValue)
        _buildToLevel_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "BuildToLevel_qty", Double.MinValue)
        _minLevel_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MinLevel_qty", Double.MinValue)
        _maxLevel_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MaxLevel_qty", Double.MinValue)
        _fOnHand_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "fOnHand_qty", Double.MinValue)
        _backOrder_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "BackOrder_qty", Double.MinValue)
        _safetyStockUnit = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "SafetyStockUnit", Int32.MinValue)
        _safetyStockNumber = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SafetyStockNumber", Double.MinValue)
        _multiOrder = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "MultiOrder", CType(0, Byte))
        _taxableFlag = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "TaxableFlag", Int32.MinValue)
        _stockroomParentItemId = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Int64))(dictionary, "StockroomParentItemId", Nothing)
    End Sub

#End Region

    ''' <summary>
    ''' Filled from the fields in PropertyInformation order, with keys equal to the property names.
    ''' A Nullable(Of Int64) with no value boxes to Nothing, so the AutoOrderTypeID and
    ''' StockroomParentItemId keys are always present, sometimes holding Nothing. The returned
    ''' dictionary is the cache itself, so writing to it changes no field, and the next setter
    ''' change discards it.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ItemID", _itemID)
                _items.Add("ItemCode", _itemCode)
                _items.Add("Description", _description)
                _items.Add("InventoryUnit", _inventoryUnit)
                _items.Add("AutoOrderTypeID", _autoOrderTypeID)
                _items.Add("UPTQty", _uPTQty)
                _items.Add("BuildToLevel_qty", _buildToLevel_qty)
                _items.Add("MinLevel_qty", _minLevel_qty)
                _items.Add("MaxLevel_qty", _maxLevel_qty)
                _items.Add("fOnHand_qty", _fOnHand_qty)
                _items.Add("BackOrder_qty", _backOrder_qty)
                _items.Add("SafetyStockUnit", _safetyStockUnit)
                _items.Add("SafetyStockNumber", _safetyStockNumber)
                _items.Add("MultiOrder", _multiOrder)
                _items.Add("TaxableFlag", _taxableFlag)
                _items.Add("StockroomParentItemId", _stockroomParentItemId)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Uses the same markers as the dictionary constructor. On the fresh instance, setting either
    ''' nullable field to Nothing and MultiOrder to 0 matches the defaults and raises no event; the
    ''' other fields do raise events during setup. The instance is shared and its setters stay
    ''' public, so a change made through it shows up for every later caller.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As SimpleOrderItem
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New SimpleOrderItem()
                With emptyInstance
                    .ItemID = Int64.MinValue
                    .ItemCode = String.Empty
                    .Description = String.Empty
                    .InventoryUnit = String.Empty
                    .AutoOrderTypeID = Nothing
                    .UPTQty = Double.MinValue
                    .BuildToLevel_qty = Double.MinValue
                    .MinLevel_qty = Double.MinValue
                    .MaxLevel_qty = Double.MinValue
                    .fOnHand_qty = Double.MinValue
                    .BackOrder_qty = Double.MinValue
                    .SafetyStockUnit = Int32.MinValue
                    .SafetyStockNumber = Double.MinValue
                    .MultiOrder = CType(0, Byte)
                    .TaxableFlag = Int32.MinValue
                    .StockroomParentItemId = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#Region " Property Information "

    ''' <summary>
    ''' Collects the 16 persisted properties by exact name. Type.GetProperty is case-sensitive and
    ''' returns Nothing for a name that doesn't match, so "fOnHand_qty" must keep its lower-case
    ''' first letter.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim results As PropertyInfoCollection = New PropertyInfoCollection()
        Dim type As Type = GetType(SimpleOrderItem)
        results.Add(type.GetProperty("ItemID"))
        results.Add(type.GetProperty("ItemCode"))
        results.Add(type.GetProperty("Description"))
        results.Add(type.GetProperty("InventoryUnit"))
        results.Add(type.GetProperty("AutoOrderTypeID"))
        results.Add(type.GetProperty("UPTQty"))
        results.Add(type.GetProperty("BuildToLevel_qty"))
        results.Add(type.GetProperty("MinLevel_qty"))
        results.Add(type.GetProperty("MaxLevel_qty"))
        results.Add(type.GetProperty("fOnHand_qty"))
        results.Add(type.GetProperty("BackOrder_qty"))
        results.Add(type.GetProperty("SafetyStockUnit"))
        results.Add(type.GetProperty("SafetyStockNumber"))
        results.Add(type.GetProperty("MultiOrder"))
        results.Add(type.GetProperty("TaxableFlag"))
        results.Add(type.GetProperty("StockroomParentItemId"))
        Return results
    End Function

    ''' <summary>
    ''' Returns the same set as PropertyInformation, so adding or reordering a property there also
    ''' changes what CreateReader exposes.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return SimpleOrderItem.PropertyInformation()
    End Function
#End Region

End Class

<Serializable()> _
Public Class SimpleOrderItemList
    Inherits List(Of SimpleOrderItem)
#Region " Auto-populate methods "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of SimpleOrderItem))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Adds one item per row until Read returns False, so an empty result gives an empty list. Each
    ''' item is built with closeAfterRead False so that no row closes the shared reader mid-loop.
    ''' The Finally runs even if a row throws, and it closes the reader only when requested and
    ''' still open.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        Dim item As SimpleOrderItem
        Try
            While reader.Read()
                item = New SimpleOrderItem(reader, False)
                MyBase.Add(item)
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' ToArray yields a SimpleOrderItem array, which array covariance lets CType treat as
    ''' EntityBase(). The new list shares the same entity objects rather than copies.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(CType(Me.ToArray, EntityBase()))
    End Function

    ''' <summary>
    ''' The property set passed along comes from PropertyInformation, so the properties and their
    ''' order follow that method.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of SimpleOrderItem)
        Return New MxBusinessObjectDataReader(Of SimpleOrderItem)(Me, SimpleOrderItem.ReaderPropertyInformation())
    End Function

#End Region

End Class
