' Holds one invoice reconciliation line (quantity, unit price, tax and item identifiers) as a
' serializable business object. It can be filled from explicit values, a DataRow, the current
' record of an IDataReader, or an IDictionary. Each property setter writes its backing field and
' then drops the cached Items dictionary, so the next read of Items rebuilds it from current
' values. Numeric fields use their type's MinValue as the default passed to the data helpers and
' as the value in the shared Empty instance.
Option Explicit On
Option Strict On
Option Infer Off
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

<Serializable()> _
Public Class InvoiceReconciliationDetail
    Inherits MxBusinessObject

#Region "Constructors"
    ''' <summary>
    ''' Leaves every field at its language default (zero or Nothing), not at the MinValue markers
    ''' that the other constructors and Empty use. Empty starts from this constructor and then
    ''' assigns the markers through the setters.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Copies the arguments straight into the backing fields with no validation, so strings may be
    ''' Nothing. _items stays Nothing until Items is first read.
    ''' </summary>
    Public Sub New( _
            ByVal invoiceReconciliationDetailID As Long, _
            ByVal invoiceReconciliationID As Long, _
            ByVal quantity As Integer, _
            ByVal unitPrice As Decimal, _
            ByVal productID As String, _
            ByVal itemID As Long, _
            ByVal vendorItemCode As String, _
            ByVal taxTypeCode As String, _
            ByVal taxAmount As Decimal, _
            ByVal taxRate As Double, _
            ByVal description As String)
        MyBase.New()
        _invoiceReconciliationDetailID = invoiceReconciliationDetailID
        _invoiceReconciliationID = invoiceReconciliationID
        _quantity = quantity
        _unitPrice = unitPrice
        _productID = productID
        _itemID = itemID
        _vendorItemCode = vendorItemCode
        _taxTypeCode = taxTypeCode
        _taxAmount = taxAmount
        _taxRate = taxRate
        _description = description
    End Sub

    ''' <summary>
    ''' Looks up each column by the literal name shown, which matches the property name. Numbers get
    ''' MinValue and strings get Nothing as the default passed to the helper.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        MyBase.New()
        _invoiceReconciliationDetailID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "InvoiceReconciliationDetailID", Long.MinValue)
        _invoiceReconciliationID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "InvoiceReconciliationID", Long.MinValue)
        _quantity = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "Quantity", Integer.MinValue)
        _unitPrice = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "UnitPrice", Decimal.MinValue)
        _productID = MxDataUtility.TryGetValueFromRow(Of String)(row, "ProductID", Nothing)
        _itemID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "ItemID", Long.MinValue)
        _vendorItemCode = MxDataUtility.TryGetValueFromRow(Of String)(row, "VendorItemCode", Nothing)
        _taxTypeCode = MxDataUtility.TryGetValueFromRow(Of String)(row, "TaxTypeCode", Nothing)
        _taxAmount = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "TaxAmount", Decimal.MinValue)
        _taxRate = MxDataUtility.TryGetValueFromRow(Of Double)(row, "TaxRate", Double.MinValue)
        _description = MxDataUtility.TryGetValueFromRow(Of String)(row, "Description", Nothing)
    End Sub

    ''' <summary>
    ''' Reads only the reader's current record and never calls Read, so the caller must already have
    ''' positioned it. With closeAfterRead left at its default of True, the reader is closed
    ''' afterwards; this is why the list classes pass False while looping over many records.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()
        _invoiceReconciliationDetailID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "InvoiceReconciliationDetailID", Long.MinValue)
        _invoiceReconciliationID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "InvoiceReconciliationID", Long.MinValue)
        _quantity = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "Quantity", Integer.MinValue)
        _unitPrice = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "UnitPrice", Decimal.MinValue)
        _productID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ProductID", Nothing)
        _itemID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
        _vendorItemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "VendorItemCode", Nothing)
        _taxTypeCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "TaxTypeCode", Nothing)
        _taxAmount = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TaxAmount", Decimal.MinValue)
        _taxRate = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "TaxRate", Double.MinValue)
        _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        ' Once closed, the reader cannot serve further records, so a caller looping with Read must
        ' pass False.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Uses the same keys and numeric defaults as the row and reader constructors, but passes
    ''' String.Empty rather than Nothing as the string default. That matches Empty rather than the
    ''' other two constructors.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        _invoiceReconciliationDetailID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "InvoiceReconciliationDetailID", Long.MinValue)
        _invoiceReconciliationID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "InvoiceReconciliationID", Long.MinValue)
        _quantity = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "Quantity", Integer.MinValue)
        _unitPrice = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "UnitPrice", Decimal.MinValue)
        _productID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ProductID", String.Empty)
        _itemID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
        _vendorItemCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "VendorItemCode", String.Empty)
        _taxTypeCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "TaxTypeCode", String.Empty)
        _taxAmount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TaxAmount", Decimal.MinValue)
        _taxRate = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "TaxRate", Double.MinValue)
        _description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
    End Sub
#End Region

#Region "Properties"
    Public Property InvoiceReconciliationDetailID() As Long
        Get
            Return _invoiceReconciliationDetailID
        End Get
        Set(ByVal value As Long)
            ' Clearing _items forces Items to rebuild on its next read, and every setter below
            ' repeats this. A setter that skipped it would leave Items returning the old value.
            _invoiceReconciliationDetailID = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _invoiceReconciliationDetailID As Long

    Public Property InvoiceReconciliationID() As Long
        Get
            Return _invoiceReconciliationID
        End Get
        Set(ByVal value As Long)
            _invoiceReconciliationID = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _invoiceReconciliationID As Long

    Public Property Quantity() As Integer
        Get
            Return _quantity
        End Get
        Set(ByVal value As Integer)
            _quantity = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _quantity As Integer

    Public Property UnitPrice() As Decimal
        Get
            Return _unitPrice
        End Get
        Set(ByVal value As Decimal)
            _unitPrice = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _unitPrice As Decimal

    Public Property ProductID() As String
        Get
            Return _productID
        End Get
        Set(ByVal value As String)
            _productID = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _productID As String

    Public Property ItemID() As Long
        Get
            Return _itemID
        End Get
        Set(ByVal value As Long)
            _itemID = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Long

    Public Property VendorItemCode() As String
        Get
            Return _vendorItemCode
        End Get
        Set(ByVal value As String)
            _vendorItemCode = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorItemCode As String

    Public Property TaxTypeCode() As String
        Get
            Return _taxTypeCode
        End Get
        Set(ByVal value As String)
            _taxTypeCode = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taxTypeCode As String

    Public Property TaxAmount() As Decimal
        Get
            Return _taxAmount
        End Get
        Set(ByVal value As Decimal)
            _taxAmount = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taxAmount As Decimal

    Public Property TaxRate() As Double
        Get
            Return _taxRate
        End Get
        Set(ByVal value As Double)
            _taxRate = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taxRate As Double

    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description As String

    ''' <summary>
    ''' Built on first read from the backing fields and kept until a setter clears it. Values are
    ''' boxed when it is built, so the dictionary is a snapshot of that moment. Its keys are the
    ''' same literals the IDictionary constructor looks up. XmlIgnore keeps this derived view out of
    ''' XML serialization.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("InvoiceReconciliationDetailID", _invoiceReconciliationDetailID)
                _items.Add("InvoiceReconciliationID", _invoiceReconciliationID)
                _items.Add("Quantity", _quantity)
                _items.Add("UnitPrice", _unitPrice)
                _items.Add("ProductID", _productID)
                _items.Add("ItemID", _itemID)
                _items.Add("VendorItemCode", _vendorItemCode)
                _items.Add("TaxTypeCode", _taxTypeCode)
                _items.Add("TaxAmount", _taxAmount)
                _items.Add("TaxRate", _taxRate)
                _items.Add("Description", _description)
            End If
            Return _items
        End Get
    End Property
    ''' <summary>
    ''' Nothing means not yet built or cleared by a setter; only the Items getter assigns it a
    ''' dictionary.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Created on the first read and then returned to every caller. Its values go through the
    ''' setters, so numbers are MinValue and strings are String.Empty. Because the instance is
    ''' mutable, assigning any property on Empty changes what every later read of Empty returns.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As InvoiceReconciliationDetail
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New InvoiceReconciliationDetail
                With emptyInstance
                    .InvoiceReconciliationDetailID = Long.MinValue
                    .InvoiceReconciliationID = Long.MinValue
                    .Quantity = Integer.MinValue
                    .UnitPrice = Decimal.MinValue
                    .ProductID = String.Empty
                    .ItemID = Long.MinValue
                    .VendorItemCode = String.Empty
                    .TaxTypeCode = String.Empty
                    .TaxAmount = Decimal.MinValue
                    .TaxRate = Double.MinValue
                    .Description = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    ''' <summary>
    ''' Stays Nothing until Empty is first read, then holds that single shared instance.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As InvoiceReconciliationDetail

#End Region

End Class
