Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

''' <summary>
''' The fields of one supply order line import, as its list and TransactionSupplyOrderImport read them. Numbers
''' that are not supplied hold MinValue, which Validate reads as missing.
''' </summary>
Partial Public Class TransactionSupplyOrderDetailImport

    ''' <summary>
    ''' Every setter below works the same way. It compares the old and new value with Object.Equals,
    ''' so writing an equal value does nothing. Otherwise it stores the value, sets _items to
    ''' Nothing and only then raises PropertyChanged, so a handler that reads Items gets a
    ''' dictionary rebuilt with the new value. A new property must follow this pattern and also be
    ''' added to Items, PropertyInformation and both constructors.
    ''' </summary>
    Public Overridable Property VendorItemCode() As String
        Get
            Return _vendorItemCode
        End Get
        Set(ByVal value As String)
            ' Nothing and an empty string are not equal here, so changing one to the other raises
            ' VendorItemCode.
            If Not Object.Equals(_vendorItemCode, value) Then
                _vendorItemCode = value
                _items = Nothing
                OnPropertyChanged("VendorItemCode")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Hidden from the debugger's variable windows so only the property shows. The constructors
    ''' write these fields directly, which raises no event and leaves _items unbuilt.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorItemCode As String

    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_itemCode, value) Then
                _itemCode = value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String

    ''' <summary>
    ''' The three IDs start at 0 after the parameterless constructor, but at the Long.MinValue
    ''' marker after the reader constructor when the column is not supplied.
    ''' </summary>
    Public Overridable Property ItemID() As Long
        Get
            Return _itemID
        End Get
        Set(ByVal value As Long)
            If Not Object.Equals(_itemID, value) Then
                _itemID = value
                _items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Long

    Public Overridable Property ItemCodeItemID() As Long
        Get
            Return _itemCodeItemID
        End Get
        Set(ByVal value As Long)
            If Not Object.Equals(_itemCodeItemID, value) Then
                _itemCodeItemID = value
                _items = Nothing
                OnPropertyChanged("ItemCodeItemID")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCodeItemID As Long

    Public Overridable Property VendorCodeItemID() As Long
        Get
            Return _vendorCodeItemID
        End Get
        Set(ByVal value As Long)
            If Not Object.Equals(_vendorCodeItemID, value) Then
                _vendorCodeItemID = value
                _items = Nothing
                OnPropertyChanged("VendorCodeItemID")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorCodeItemID As Long

    Public Overridable Property OrderedQuantity() As Double
        Get
            Return _orderedQuantity
        End Get
        Set(ByVal value As Double)
            ' Object.Equals on boxed Doubles treats NaN as equal to NaN, so assigning NaN twice
            ' raises the event only once.
            If Not Object.Equals(_orderedQuantity, value) Then
                _orderedQuantity = value
                _items = Nothing
                OnPropertyChanged("OrderedQuantity")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderedQuantity As Double

    Public Overridable Property InvoiceQuantity() As Double
        Get
            Return _invoiceQuantity
        End Get
        Set(ByVal value As Double)
            If Not Object.Equals(_invoiceQuantity, value) Then
                _invoiceQuantity = value
                _items = Nothing
                OnPropertyChanged("InvoiceQuantity")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _invoiceQuantity As Double

    Public Overridable Property PurchasePrice() As Decimal
        Get
            Return _purchasePrice
        End Get
        Set(ByVal value As Decimal)
            ' Decimal compares by value, so 1.0 and 1.00 count as equal and the setter keeps the
            ' old value with its scale.
            If Not Object.Equals(_purchasePrice, value) Then
                _purchasePrice = value
                _items = Nothing
                OnPropertyChanged("PurchasePrice")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchasePrice As Decimal

    Public Overridable Property InvoiceAmount() As Decimal
        Get
            Return _invoiceAmount
        End Get
        Set(ByVal value As Decimal)
            If Not Object.Equals(_invoiceAmount, value) Then
                _invoiceAmount = value
                _items = Nothing
                OnPropertyChanged("InvoiceAmount")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _invoiceAmount As Decimal

    Public Overridable Property InvoiceTaxAmount() As Decimal
        Get
            Return _invoiceTaxAmount
        End Get
        Set(ByVal value As Decimal)
            If Not Object.Equals(_invoiceTaxAmount, value) Then
                _invoiceTaxAmount = value
                _items = Nothing
                OnPropertyChanged("InvoiceTaxAmount")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _invoiceTaxAmount As Decimal

    Public Overridable Property TaxableFlag() As Boolean
        Get
            Return _taxableFlag
        End Get
        Set(ByVal value As Boolean)
            If Not Object.Equals(_taxableFlag, value) Then
                _taxableFlag = value
                _items = Nothing
                OnPropertyChanged("TaxableFlag")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taxableFlag As Boolean

    ''' <summary>
    ''' Leaves the codes at Nothing, the numbers at 0 and TaxableFlag at False; only the reader
    ''' constructor sets the MinValue markers.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Reads the reader's current row and never calls Read, so the caller must already be on a row.
    ''' A column that is not supplied leaves the default passed here: Nothing for the codes,
    ''' MinValue for the numbers and False for TaxableFlag. Pass False for closeAfterRead while more
    ''' rows are to come from the same reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _vendorItemCode = DataHelper.TryGetValueFromReader(reader, "VendorItemCode", CStr(Nothing))
        _itemCode = DataHelper.TryGetValueFromReader(reader, "ItemCode", CStr(Nothing))
        _itemID = DataHelper.TryGetValueFromReader(reader, "ItemID", Long.MinValue)
        _itemCodeItemID = DataHelper.TryGetValueFromReader(reader, "ItemCodeItemID", Long.MinValue)
        _vendorCodeItemID = DataHelper.TryGetValueFromReader(reader, "VendorCodeItemID", Long.MinValue)
        _orderedQuantity = DataHelper.TryGetValueFromReader(reader, "OrderedQuantity", Double.MinValue)
        _invoiceQuantity = DataHelper.TryGetValueFromReader(reader, "InvoiceQuantity", Double.MinValue)
        _purchasePrice = DataHelper.TryGetValueFromReader(reader, "PurchasePrice", Decimal.MinValue)
        _invoiceAmount = DataHelper.TryGetValueFromReader(reader, "InvoiceAmount", Decimal.MinValue)
        _invoiceTaxAmount = DataHelper.TryGetValueFromReader(reader, "InvoiceTaxAmount", Decimal.MinValue)
        _taxableFlag = DataHelper.TryGetValueFromReader(reader, "TaxableFlag", False)
        ' With the default True, the reader is closed after this single row.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Copies the stored values, MinValue markers included, plus HeaderRecordNumber and
    ''' RecordNumber. _items is not copied, so the copy builds its own dictionary on first use, and
    ''' a setter on either object never changes the other's Items.
    ''' </summary>
    Public Sub New(ByVal source As TransactionSupplyOrderDetailImport)
        _vendorItemCode = source.VendorItemCode
        _itemCode = source.ItemCode
        _itemID = source.ItemID
        _itemCodeItemID = source.ItemCodeItemID
        _vendorCodeItemID = source.VendorCodeItemID
        _orderedQuantity = source.OrderedQuantity
        _invoiceQuantity = source.InvoiceQuantity
        _purchasePrice = source.PurchasePrice
        _invoiceAmount = source.InvoiceAmount
        _invoiceTaxAmount = source.InvoiceTaxAmount
        _taxableFlag = source.TaxableFlag
        HeaderRecordNumber = source.HeaderRecordNumber
        RecordNumber = source.RecordNumber
    End Sub

    ''' <summary>
    ''' Cache of the values by property name, built on the first read of Items and dropped by every
    ''' setter; it stays Nothing until then.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlIgnore keeps this derived view out of XML serialization; the public properties carry the
    ''' same values.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The entries are boxed copies taken when the dictionary is built, so they stay
            ' current only because each setter clears the cache. Keys are the property names, the
            ' same strings PropertyInformation looks up.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("VendorItemCode", _vendorItemCode)
                _items.Add("ItemCode", _itemCode)
                _items.Add("ItemID", _itemID)
                _items.Add("ItemCodeItemID", _itemCodeItemID)
                _items.Add("VendorCodeItemID", _vendorCodeItemID)
                _items.Add("OrderedQuantity", _orderedQuantity)
                _items.Add("InvoiceQuantity", _invoiceQuantity)
                _items.Add("PurchasePrice", _purchasePrice)
                _items.Add("InvoiceAmount", _invoiceAmount)
                _items.Add("InvoiceTaxAmount", _invoiceTaxAmount)
                _items.Add("TaxableFlag", _taxableFlag)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Lists the properties in a fixed order. Type.GetProperty returns Nothing for a name that no
    ''' longer matches, so renaming a property without changing its string here adds Nothing to the
    ''' list.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim list As New PropertyInfoCollection
        Dim type As Type = GetType(TransactionSupplyOrderDetailImport)
        list.Add(type.GetProperty("VendorItemCode"))
        list.Add(type.GetProperty("ItemCode"))
        list.Add(type.GetProperty("ItemID"))
        list.Add(type.GetProperty("ItemCodeItemID"))
        list.Add(type.GetProperty("VendorCodeItemID"))
        list.Add(type.GetProperty("OrderedQuantity"))
        list.Add(type.GetProperty("InvoiceQuantity"))
        list.Add(type.GetProperty("PurchasePrice"))
        list.Add(type.GetProperty("InvoiceAmount"))
        list.Add(type.GetProperty("InvoiceTaxAmount"))
        list.Add(type.GetProperty("TaxableFlag"))
        Return list
    End Function

    ''' <summary>
    ''' Reader columns are the same properties as PropertyInformation, in the same order, so a
    ''' reader built on either reads back through the reader constructor by the same names.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
