' Holds one delivery record for an item (codes, invoice and vendor numbers, purchase and inventory
' quantities, units and costs, comments) as an EntityBase. Values come in through a data reader
' row, a dictionary, another instance or a full argument list, and go out through the Items
' dictionary and the PropertyInformation list. Both use the same thirteen names and order. Any
' property setter that changes a value clears the cached Items dictionary and calls
' OnPropertyChanged. The constructors instead write the fields directly, so building an instance
' that way raises no change notifications.
Imports Brinofen.Common.Data.DataHelper
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities.MxConstants
Imports RENVATEC.Utilities

''' <summary>
''' Marked Serializable so instances and ItemDeliveryList, which holds them, can go through binary
''' serialization; the cached _items dictionary is a field too and travels with the object.
''' </summary>
<Serializable()> _
Public Class ItemDelivery
    Inherits EntityBase

#Region "Fields"

    ''' <summary>
    ''' The fields are hidden from the debugger's variable windows by DebuggerBrowsable; inspect the
    ''' public properties instead. Fields without an initializer still start at their type default
    ''' (0, Nothing, or the default DateTime) when the parameterless constructor is used.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemId As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _deliveryDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _invoiceNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorItemNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseAmt As Decimal = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryAmt As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reportingUomName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reportingUnitCost As Decimal = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalInventoryCost As Decimal = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _comments As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnitCost As Decimal = 0

    ' Private field to hold Empty which should not be displayed in the object browser
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As ItemDelivery
#End Region

#Region "Properties"

    ''' <summary>
    ''' In this and the other value-typed setters, CObj boxes the value, so the Is Nothing tests are
    ''' never true and the condition reduces to Not _itemId.Equals(Value); setting 5 over 5 does
    ''' nothing, setting 6 over 5 stores it and notifies.
    ''' </summary>
    Public Overridable Property ItemId() As Long
        Get
            Return _itemId
        End Get
        Set(ByVal Value As Long)
            'equality check handles strings and nullable types
            If CObj(_itemId) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               (CObj(Value) IsNot Nothing AndAlso Not _itemId.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(_itemId) IsNot Nothing) Then
                _itemId = Value
                ' Dropping the cached dictionary forces Items to rebuild from the fields on its
                ' next read; without it Items would keep returning the old value.
                _items = Nothing
                ' Raised only after the field is stored, so a handler reading ItemId or Items sees
                ' the new value.
                OnPropertyChanged("ItemId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' For strings the test is null-aware and uses ordinal, case-sensitive Equals: Nothing to "A1"
    ''' stores; "A1" to "A1" does nothing; "A1" to "a1" stores; "A1" to Nothing stores. Equals is
    ''' only reached when Value is not Nothing and the first clause failed, so _itemCode is not
    ''' Nothing there.
    ''' </summary>
    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal Value As String)
            'equality check handles strings and nullable types
            If _itemCode Is Nothing AndAlso Value IsNot Nothing OrElse _
               (Value IsNot Nothing AndAlso Not _itemCode.Equals(Value) OrElse Value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                _itemCode = Value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime.Equals compares ticks only, so assigning the same moment with a different
    ''' DateTimeKind counts as no change and the stored Kind stays as it was.
    ''' </summary>
    Public Overridable Property DeliveryDate() As DateTime
        Get
            Return _deliveryDate
        End Get
        Set(ByVal Value As DateTime)
            'equality check handles strings and nullable types
            If CObj(_deliveryDate) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               (CObj(Value) IsNot Nothing AndAlso Not _deliveryDate.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(_deliveryDate) IsNot Nothing) Then
                _deliveryDate = Value
                _items = Nothing
                OnPropertyChanged("DeliveryDate")
            End If
        End Set
    End Property

    Public Overridable Property InvoiceNumber() As String
        Get
            Return _invoiceNumber
        End Get
        Set(ByVal Value As String)
            'equality check handles strings and nullable types
            If _invoiceNumber Is Nothing AndAlso Value IsNot Nothing OrElse _
               (Value IsNot Nothing AndAlso Not _invoiceNumber.Equals(Value) OrElse Value Is Nothing AndAlso _invoiceNumber IsNot Nothing) Then
                _invoiceNumber = Value
                _items = Nothing
                OnPropertyChanged("InvoiceNumber")
            End If
        End Set
    End Property

    Public Overridable Property VendorItemNumber() As String
        Get
            Return _vendorItemNumber
        End Get
        Set(ByVal Value As String)
            'equality check handles strings and nullable types
            If _vendorItemNumber Is Nothing AndAlso Value IsNot Nothing OrElse _
               (Value IsNot Nothing AndAlso Not _vendorItemNumber.Equals(Value) OrElse Value Is Nothing AndAlso _vendorItemNumber IsNot Nothing) Then
                _vendorItemNumber = Value
                _items = Nothing
                OnPropertyChanged("VendorItemNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Decimal.Equals ignores scale, so assigning 1.00 while 1.0 is held counts as unchanged; the
    ''' stored value keeps its old scale and no notification is raised.
    ''' </summary>
    Public Overridable Property PurchaseAmt() As Decimal
        Get
            Return _purchaseAmt
        End Get
        Set(ByVal Value As Decimal)
            'equality check handles strings and nullable types
            If CObj(_purchaseAmt) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               (CObj(Value) IsNot Nothing AndAlso Not _purchaseAmt.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(_purchaseAmt) IsNot Nothing) Then
                _purchaseAmt = Value
                _items = Nothing
                OnPropertyChanged("PurchaseAmt")
            End If
        End Set
    End Property

    Public Overridable Property PurchaseUnit() As String
        Get
            Return _purchaseUnit
        End Get
        Set(ByVal Value As String)
            'equality check handles strings and nullable types
            If _purchaseUnit Is Nothing AndAlso Value IsNot Nothing OrElse _
               (Value IsNot Nothing AndAlso Not _purchaseUnit.Equals(Value) OrElse Value Is Nothing AndAlso _purchaseUnit IsNot Nothing) Then
                _purchaseUnit = Value
                _items = Nothing
                OnPropertyChanged("PurchaseUnit")
            End If
        End Set
    End Property

    Public Overridable Property InventoryAmt() As Decimal
        Get
            Return _inventoryAmt
        End Get
        Set(ByVal Value As Decimal)
            'equality check handles strings and nullable types
            If CObj(_inventoryAmt) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               (CObj(Value) IsNot Nothing AndAlso Not _inventoryAmt.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(_inventoryAmt) IsNot Nothing) Then
                _inventoryAmt = Value
                _items = Nothing
                OnPropertyChanged("InventoryAmt")
            End If
        End Set
    End Property

    Public Overridable Property ReportingUomName() As String
        Get
            Return _reportingUomName
        End Get
        Set(ByVal Value As String)
            'equality check handles strings and nullable types
            If _reportingUomName Is Nothing AndAlso Value IsNot Nothing OrElse _
               (Value IsNot Nothing AndAlso Not _reportingUomName.Equals(Value) OrElse Value Is Nothing AndAlso _reportingUomName IsNot Nothing) Then
                _reportingUomName = Value
                _items = Nothing
                OnPropertyChanged("ReportingUomName")
            End If
        End Set
    End Property

    Public Overridable Property ReportingUnitCost() As Decimal
        Get
            Return _reportingUnitCost
        End Get
        Set(ByVal Value As Decimal)
            'equality check handles strings and nullable types
            If CObj(_reportingUnitCost) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               (CObj(Value) IsNot Nothing AndAlso Not _reportingUnitCost.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(_reportingUnitCost) IsNot Nothing) Then
                _reportingUnitCost = Value
                _items = Nothing
                OnPropertyChanged("ReportingUnitCost")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored exactly as supplied; nothing in this class derives it from InventoryAmt,
    ''' InventoryUnitCost or ReportingUnitCost, so callers must keep those consistent themselves.
    ''' </summary>
    Public Overridable Property TotalInventoryCost() As Decimal
        Get
            Return _totalInventoryCost
        End Get
        Set(ByVal Value As Decimal)
            'equality check handles strings and nullable types
            If CObj(_totalInventoryCost) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               (CObj(Value) IsNot Nothing AndAlso Not _totalInventoryCost.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(_totalInventoryCost) IsNot Nothing) Then
                _totalInventoryCost = Value
                _items = Nothing
                OnPropertyChanged("TotalInventoryCost")
            End If
        End Set
    End Property

    Public Overridable Property Comments() As String
        Get
            Return _comments
        End Get
        Set(ByVal Value As String)
            'equality check handles strings and nullable types
            If _comments Is Nothing AndAlso Value IsNot Nothing OrElse _
               (Value IsNot Nothing AndAlso Not _comments.Equals(Value) OrElse Value Is Nothing AndAlso _comments IsNot Nothing) Then
                _comments = Value
                _items = Nothing
                OnPropertyChanged("Comments")
            End If
        End Set
    End Property

    Public Overridable Property InventoryUnitCost() As Decimal
        Get
            Return _inventoryUnitCost
        End Get
        Set(ByVal Value As Decimal)
            'equality check handles strings and nullable types
            If CObj(_inventoryUnitCost) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               (CObj(Value) IsNot Nothing AndAlso Not _inventoryUnitCost.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(_inventoryUnitCost) IsNot Nothing) Then
                _inventoryUnitCost = Value
                _items = Nothing
                OnPropertyChanged("InventoryUnitCost")
            End If
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Create a new instance (used by reader constructor and factory methods)
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Create a new instance
    ''' </summary>
    Public Sub New( _
        ByVal itemId As Long, _
        ByVal itemCode As String, _
        ByVal deliveryDate As DateTime, _
        ByVal invoiceNumber As String, _
        ByVal vendorItemNumber As String, _
        ByVal purchaseAmt As Decimal, _
        ByVal purchaseUnit As String, _
        ByVal inventoryAmt As Decimal, _
        ByVal reportingUomName As String, _
        ByVal reportingUnitCost As Decimal, _
        ByVal totalInventoryCost As Decimal, _
        ByVal comments As String, _
        ByVal inventoryUnitCost As Decimal)

        ' Fields are assigned directly, bypassing the setters, so no OnPropertyChanged fires and
        ' _items stays Nothing until Items is first read.
        _itemId = itemId
        _itemCode = itemCode
        _deliveryDate = deliveryDate
        _invoiceNumber = invoiceNumber
        _vendorItemNumber = vendorItemNumber
        _purchaseAmt = purchaseAmt
        _purchaseUnit = purchaseUnit
        _inventoryAmt = inventoryAmt
        _reportingUomName = reportingUomName
        _reportingUnitCost = reportingUnitCost
        _totalInventoryCost = totalInventoryCost
        _comments = comments
        _inventoryUnitCost = inventoryUnitCost

    End Sub

    ''' <summary>
    ''' Create a new instance from an IDataReader
    ''' </summary>
    ''' <param name="reader"></param>
    Public Sub New(ByVal reader As IDataReader)
        ' Passes True, so the reader is closed after this one row; do not use this overload while
        ' looping over several rows, since ItemDeliveryList calls the two-argument form with False
        ' for that reason.
        Me.New(reader, True) 'assume true
    End Sub

    ''' <summary>
    ''' Create a new instance from an IDataReader
    ''' </summary>
    ''' <param name="reader"></param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        ' Reads only the row the reader is already on; this constructor never calls Read, so the
        ' caller must advance the reader first. Missing strings get Nothing here, whereas the
        ' dictionary constructor and Empty use String.Empty.
        _itemId = TryGetValueFromReader(reader, "ItemId", Long.MinValue)
        _itemCode = TryGetValueFromReader(reader, "ItemCode", CType(Nothing, String))
        _deliveryDate = TryGetValueFromReader(reader, "DeliveryDate", DATETIME_NULL)
        _invoiceNumber = TryGetValueFromReader(reader, "InvoiceNumber", CType(Nothing, String))
        _vendorItemNumber = TryGetValueFromReader(reader, "VendorItemNumber", CType(Nothing, String))
        ' PurchaseAmt falls back to zero, while InventoryAmt below falls back to Decimal.MinValue,
        ' matching the values Empty uses for those two properties.
        _purchaseAmt = TryGetValueFromReader(reader, "PurchaseAmt", Decimal.Zero)
        _purchaseUnit = TryGetValueFromReader(reader, "PurchaseUnit", CType(Nothing, String))
        _inventoryAmt = TryGetValueFromReader(reader, "InventoryAmt", Decimal.MinValue)
        _reportingUomName = TryGetValueFromReader(reader, "ReportingUomName", CType(Nothing, String))
        _reportingUnitCost = TryGetValueFromReader(reader, "ReportingUnitCost", Decimal.Zero)
        _totalInventoryCost = TryGetValueFromReader(reader, "TotalInventoryCost", Decimal.Zero)
        _comments = TryGetValueFromReader(reader, "Comments", CType(Nothing, String))
        _inventoryUnitCost = TryGetValueFromReader(reader, "InventoryUnitCost", Decimal.Zero)

        ' Closing happens only after every field has been read; a failure while reading leaves the
        ' reader open for the caller.
        If closeAfterRead Then
            reader.Close()
        End If

    End Sub

    ''' <summary>
    ''' Create a new instance from an IDictionary
    ''' </summary>
    ''' <param name="dictionary"></param>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)

        ' Uses the same names as the reader constructor, but string fallbacks are String.Empty
        ' instead of Nothing. A dictionary missing "Comments" therefore yields "" here but Nothing
        ' from a reader.
        _itemId = TryGetValueFromDictionary(dictionary, "ItemId", Long.MinValue)
        _itemCode = TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
        _deliveryDate = TryGetValueFromDictionary(dictionary, "DeliveryDate", DATETIME_NULL)
        _invoiceNumber = TryGetValueFromDictionary(dictionary, "InvoiceNumber", String.Empty)
        _vendorItemNumber = TryGetValueFromDictionary(dictionary, "VendorItemNumber", String.Empty)
        _purchaseAmt = TryGetValueFromDictionary(dictionary, "PurchaseAmt", Decimal.Zero)
        _purchaseUnit = TryGetValueFromDictionary(dictionary, "PurchaseUnit", String.Empty)
        _inventoryAmt = TryGetValueFromDictionary(dictionary, "InventoryAmt", Decimal.MinValue)
        _reportingUomName = TryGetValueFromDictionary(dictionary, "ReportingUomName", String.Empty)
        _reportingUnitCost = TryGetValueFromDictionary(dictionary, "ReportingUnitCost", Decimal.Zero)
        _totalInventoryCost = TryGetValueFromDictionary(dictionary, "TotalInventoryCost", Decimal.Zero)
        _comments = TryGetValueFromDictionary(dictionary, "Comments", String.Empty)
        _inventoryUnitCost = TryGetValueFromDictionary(dictionary, "InventoryUnitCost", Decimal.Zero)

    End Sub

    ''' <summary>
    ''' Create a new instance from an existing instance
    ''' </summary>
    ''' <param name="source"></param>
    Public Sub New(ByVal source As ItemDelivery)

        ' Copies through the setters rather than the fields, so a notification is raised for each
        ' property whose source value differs from this new instance's defaults (for example a
        ' non-zero PurchaseAmt). A source of Nothing throws NullReferenceException on the first
        ' line.
        Me.ItemId = source.ItemId
        Me.ItemCode = source.ItemCode
        Me.DeliveryDate = source.DeliveryDate
        Me.InvoiceNumber = source.InvoiceNumber
        Me.VendorItemNumber = source.VendorItemNumber
        Me.PurchaseAmt = source.PurchaseAmt
        Me.PurchaseUnit = source.PurchaseUnit
        Me.InventoryAmt = source.InventoryAmt
        Me.ReportingUomName = source.ReportingUomName
        Me.ReportingUnitCost = source.ReportingUnitCost
        Me.TotalInventoryCost = source.TotalInventoryCost
        Me.Comments = source.Comments
        Me.InventoryUnitCost = source.InventoryUnitCost

    End Sub

#End Region

#Region "EntityBase Implementation"

    ''' <summary>
    ''' Cache behind Items; every setter sets it back to Nothing when its value changes.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' XmlIgnore keeps XmlSerializer from writing this derived dictionary alongside the real
    ''' properties.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get

            ' Built lazily and reused, so repeated reads return the same dictionary instance.
            ' Editing that dictionary does not change the fields, and the edits are lost when the
            ' next setter clears the cache.
            If _items Is Nothing Then

                _items = New Dictionary(Of String, Object)
                _items.Add("ItemId", Me._itemId)
                _items.Add("ItemCode", Me._itemCode)
                _items.Add("DeliveryDate", Me._deliveryDate)
                _items.Add("InvoiceNumber", Me._invoiceNumber)
                _items.Add("VendorItemNumber", Me._vendorItemNumber)
                _items.Add("PurchaseAmt", Me._purchaseAmt)
                _items.Add("PurchaseUnit", Me._purchaseUnit)
                _items.Add("InventoryAmt", Me._inventoryAmt)
                _items.Add("ReportingUomName", Me._reportingUomName)
                _items.Add("ReportingUnitCost", Me._reportingUnitCost)
                _items.Add("TotalInventoryCost", Me._totalInventoryCost)
                _items.Add("Comments", Me._comments)
                _items.Add("InventoryUnitCost", Me._inventoryUnitCost)

            End If

            Return _items

        End Get
    End Property

    ''' <summary>
    ''' Created on first access and then returned unchanged; later calls share the one instance.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ItemDelivery
        Get
            If _empty Is Nothing Then
                ' Values are assigned through the setters, so Empty holds String.Empty for
                ' strings, Long.MinValue for ItemId and Decimal.MinValue for InventoryAmt, the
                ' same fallbacks the dictionary constructor uses.
                Dim emptyInstance As New ItemDelivery()
                With emptyInstance
                    .ItemId = Long.MinValue
                    .ItemCode = String.Empty
                    .DeliveryDate = DATETIME_NULL
                    .InvoiceNumber = String.Empty
                    .VendorItemNumber = String.Empty
                    .PurchaseAmt = Decimal.Zero
                    .PurchaseUnit = String.Empty
                    .InventoryAmt = Decimal.MinValue
                    .ReportingUomName = String.Empty
                    .ReportingUnitCost = Decimal.Zero
                    .TotalInventoryCost = Decimal.Zero
                    .Comments = String.Empty
                    .InventoryUnitCost = Decimal.Zero
                End With
                ' Stored only after all properties are set, so another read of _empty sees either
                ' Nothing or a fully filled instance.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Looks each property up by name through reflection, in the same order as Items; renaming a
    ''' property without updating its string here makes GetProperty return Nothing for that entry. A
    ''' new collection is built on every call.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection

        Dim coll As New PropertyInfoCollection
        Dim itemType As Type = GetType(ItemDelivery)

        coll.Add(itemType.GetProperty("ItemId"))
        coll.Add(itemType.GetProperty("ItemCode"))
        coll.Add(itemType.GetProperty("DeliveryDate"))
        coll.Add(itemType.GetProperty("InvoiceNumber"))
        coll.Add(itemType.GetProperty("VendorItemNumber"))
        coll.Add(itemType.GetProperty("PurchaseAmt"))
        coll.Add(itemType.GetProperty("PurchaseUnit"))
        coll.Add(itemType.GetProperty("InventoryAmt"))
        coll.Add(itemType.GetProperty("ReportingUomName"))
        coll.Add(itemType.GetProperty("ReportingUnitCost"))
        coll.Add(itemType.GetProperty("TotalInventoryCost"))
        coll.Add(itemType.GetProperty("Comments"))
        coll.Add(itemType.GetProperty("InventoryUnitCost"))

        Return coll

    End Function

    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' Returns the same list as PropertyInformation; ItemDeliveryList.CreateReader passes it to
        ' MxBusinessObjectDataReader to decide which properties become reader columns.
        Return PropertyInformation()
    End Function

#End Region

End Class
