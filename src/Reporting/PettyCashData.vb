' Holds one petty cash transaction as a flat report row, along with ten Boolean flags that say
' which columns a report should show. PettyCashData can be filled from a TransactionPettyCash
' business object, from an explicit argument list, from the current row of an IDataReader, or from
' a dictionary keyed by column name, and each source has its own fallbacks for absent values. A
' property setter raises change notification only when the value actually differs, and it drops
' the cached Items dictionary so the next read rebuilds it. PettyCashDataList gathers such rows
' and can expose them again as a data reader, using the reflected property list from
' PropertyInformation.
Imports System.Collections.Generic

Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports Brinofen.BusinessObjects.CashManagement

Namespace Reporting

    ''' <summary>
    ''' Report row entity. Each field below backs one property, and _items is a derived cache of all
    ''' of them that has to be dropped whenever a setter changes any field.
    ''' </summary>
    <Serializable()> _
    Public Class PettyCashData
        Inherits EntityBase

        ''' <summary>
        ''' Every field is hidden from the debugger's variable view, so inspect values through the
        ''' properties while debugging.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _pettyCashTypeID As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _pettyCashType As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _gLAccountNumber As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _gLAccountName As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _comments As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionDate As Date
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _invoiceNumber As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _totalAmount As Double = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _taxable As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _gST As Double = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _clerkIDName As String
        ''' <summary>
        ''' Long.MinValue here marks a shift number absent from the reader or dictionary source, and
        ''' it is also the value Empty assigns.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _shiftNumber As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _showType As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _showAccount As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _showTransactionDate As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _showInvoice As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _showAmount As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _showTaxable As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _showTax As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _showCashier As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _showComment As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _showShiftNumber As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _tradingDate As Date
        ''' <summary>
        ''' Lazily built shared instance returned by Empty; it stays Nothing until Empty is first
        ''' read.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As PettyCashData
        ''' <summary>
        ''' Cache of every field keyed by property name. It is built on the first read of Items and
        ''' set to Nothing by each setter that sees a change. Constructors never fill it, so it
        ''' starts as Nothing.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' Copies thirteen values from the business object, with TradingDate taken from
        ''' BusinessDay. The ten Show flags are not copied and keep their default of False. Fields
        ''' are assigned directly, so no change notification is raised. Passing Nothing throws
        ''' NullReferenceException at the first member read inside the With block.
        ''' </summary>
        Sub New(ByVal pettyCash As Brinofen.BusinessObjects.CashManagement.TransactionPettyCash)

            With pettyCash
                _pettyCashTypeID = .PettyCashTypeID
                _pettyCashType = .PettyCashType
                _gLAccountNumber = .GLAccountNumber
                _gLAccountName = .GLAccountName
                _comments = .Comments
                _transactionDate = .Transactiondate
                _invoiceNumber = .InvoiceNumber
                _totalAmount = .TotalAmount
                _taxable = .Taxable
                _gST = .GST
                _clerkIDName = .ClerkIDName
                _shiftNumber = .ShiftNumber
                _tradingDate = .BusinessDay
            End With

        End Sub

        Public Overridable Property PettyCashTypeID() As Integer
            Get
                Return _pettyCashTypeID
            End Get
            Set(ByVal value As Integer)
                ' CObj boxes the Integer, and a boxed value type is never Nothing, so every Is
                ' Nothing branch is False and the test reduces to Not
                ' _pettyCashTypeID.Equals(value). For example, setting 5 when the field holds 5
                ' does nothing, while setting 6 updates the field, clears the cache and raises the
                ' event. Every value-typed setter below reduces the same way.
                If CObj(_pettyCashTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _pettyCashTypeID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_pettyCashTypeID) IsNot Nothing) Then
                    _pettyCashTypeID = value
                    ' The cache is cleared before the event is raised, so a handler that reads Items
                    ' during the event sees the new value.
                    ' Every setter uses this order.
                    _items = Nothing
                    OnPropertyChanged("PettyCashTypeID")
                End If
            End Set
        End Property

        Public Overridable Property PettyCashType() As String
            Get
                Return _pettyCashType
            End Get
            Set(ByVal value As String)
                ' For strings the Nothing checks matter. Nothing to String.Empty counts as a
                ' change, and so does String.Empty to Nothing. Between two non-null strings,
                ' String.Equals compares ordinally and with case, so changing abc to ABC also
                ' raises PettyCashType.
                If _pettyCashType Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _pettyCashType.Equals(value) OrElse value Is Nothing AndAlso _pettyCashType IsNot Nothing) Then
                    _pettyCashType = value
                    _items = Nothing
                    OnPropertyChanged("PettyCashType")
                End If
            End Set
        End Property

        Public Overridable Property GLAccountNumber() As String
            Get
                Return _gLAccountNumber
            End Get
            Set(ByVal value As String)
                If _gLAccountNumber Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _gLAccountNumber.Equals(value) OrElse value Is Nothing AndAlso _gLAccountNumber IsNot Nothing) Then
                    _gLAccountNumber = value
                    _items = Nothing
                    OnPropertyChanged("GLAccountNumber")
                End If
            End Set
        End Property

        Public Overridable Property GLAccountName() As String
            Get
                Return _gLAccountName
            End Get
            Set(ByVal value As String)
                If _gLAccountName Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _gLAccountName.Equals(value) OrElse value Is Nothing AndAlso _gLAccountName IsNot Nothing) Then
                    _gLAccountName = value
                    _items = Nothing
                    OnPropertyChanged("GLAccountName")
                End If
            End Set
        End Property

        Public Overridable Property Comments() As String
            Get
                Return _comments
            End Get
            Set(ByVal value As String)
                ' Equals is only reached when the field is not Nothing. The first branch catches a
                ' Nothing field with a non-null value, and when both are Nothing every branch is
                ' False, so nothing is raised and no exception occurs.
                If _comments Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _comments.Equals(value) OrElse value Is Nothing AndAlso _comments IsNot Nothing) Then
                    _comments = value
                    _items = Nothing
                    OnPropertyChanged("Comments")
                End If
            End Set
        End Property

        Public Overridable Property TransactionDate() As Date
            Get
                Return _transactionDate
            End Get
            Set(ByVal value As Date)
                ' Date.Equals compares ticks only, so two dates with the same ticks but a
                ' different Kind count as equal and raise nothing.
                If CObj(_transactionDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_transactionDate) IsNot Nothing) Then
                    _transactionDate = value
                    _items = Nothing
                    OnPropertyChanged("TransactionDate")
                End If
            End Set
        End Property

        Public Overridable Property InvoiceNumber() As String
            Get
                Return _invoiceNumber
            End Get
            Set(ByVal value As String)
                If _invoiceNumber Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _invoiceNumber.Equals(value) OrElse value Is Nothing AndAlso _invoiceNumber IsNot Nothing) Then
                    _invoiceNumber = value
                    _items = Nothing
                    OnPropertyChanged("InvoiceNumber")
                End If
            End Set
        End Property

        Public Overridable Property TotalAmount() As Double
            Get
                Return _totalAmount
            End Get
            Set(ByVal value As Double)
                ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0. Setting NaN
                ' again, or flipping the sign of zero, therefore raises no TotalAmount change.
                If CObj(_totalAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _totalAmount.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_totalAmount) IsNot Nothing) Then
                    _totalAmount = value
                    _items = Nothing
                    OnPropertyChanged("TotalAmount")
                End If
            End Set
        End Property

        Public Overridable Property Taxable() As Boolean
            Get
                Return _taxable
            End Get
            Set(ByVal value As Boolean)
                ' Setting False on a fresh instance, whose field already defaults to False, raises
                ' nothing. This is why Empty raises no event for the Boolean properties.
                If CObj(_taxable) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _taxable.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_taxable) IsNot Nothing) Then
                    _taxable = value
                    _items = Nothing
                    OnPropertyChanged("Taxable")
                End If
            End Set
        End Property

        Public Overridable Property GST() As Double
            Get
                Return _gST
            End Get
            Set(ByVal value As Double)
                ' Uses the same Equals rule as TotalAmount. GST is stored independently of
                ' Taxable, and no setter recomputes one from the other.
                If CObj(_gST) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _gST.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_gST) IsNot Nothing) Then
                    _gST = value
                    _items = Nothing
                    OnPropertyChanged("GST")
                End If
            End Set
        End Property

        Public Overridable Property ClerkIDName() As String
            Get
                Return _clerkIDName
            End Get
            Set(ByVal value As String)
                If _clerkIDName Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _clerkIDName.Equals(value) OrElse value Is Nothing AndAlso _clerkIDName IsNot Nothing) Then
                    _clerkIDName = value
                    _items = Nothing
                    OnPropertyChanged("ClerkIDName")
                End If
            End Set
        End Property

        Public Overridable Property ShiftNumber() As Long
            Get
                Return _shiftNumber
            End Get
            Set(ByVal value As Long)
                ' Long comparison through Equals; setting the same shift number again raises
                ' nothing.
                If CObj(_shiftNumber) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _shiftNumber.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_shiftNumber) IsNot Nothing) Then
                    _shiftNumber = value
                    _items = Nothing
                    OnPropertyChanged("ShiftNumber")
                End If
            End Set
        End Property

        Public Overridable Property ShowType() As Boolean
            Get
                Return _showType
            End Get
            Set(ByVal value As Boolean)
                ' The Show flags affect only presentation, yet they clear the cache exactly like
                ' the data fields, because Items includes them.
                If CObj(_showType) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _showType.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_showType) IsNot Nothing) Then
                    _showType = value
                    _items = Nothing
                    OnPropertyChanged("ShowType")
                End If
            End Set
        End Property

        Public Overridable Property ShowAccount() As Boolean
            Get
                Return _showAccount
            End Get
            Set(ByVal value As Boolean)
                If CObj(_showAccount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _showAccount.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_showAccount) IsNot Nothing) Then
                    _showAccount = value
                    _items = Nothing
                    OnPropertyChanged("ShowAccount")
                End If
            End Set
        End Property

        Public Overridable Property ShowTransactionDate() As Boolean
            Get
                Return _showTransactionDate
            End Get
            Set(ByVal value As Boolean)
                If CObj(_showTransactionDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _showTransactionDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_showTransactionDate) IsNot Nothing) Then
                    _showTransactionDate = value
                    _items = Nothing
                    OnPropertyChanged("ShowTransactionDate")
                End If
            End Set
        End Property

        Public Overridable Property ShowInvoice() As Boolean
            Get
                Return _showInvoice
            End Get
            Set(ByVal value As Boolean)
                If CObj(_showInvoice) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _showInvoice.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_showInvoice) IsNot Nothing) Then
                    _showInvoice = value
                    _items = Nothing
                    OnPropertyChanged("ShowInvoice")
                End If
            End Set
        End Property

        Public Overridable Property ShowAmount() As Boolean
            Get
                Return _showAmount
            End Get
            Set(ByVal value As Boolean)
                If CObj(_showAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _showAmount.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_showAmount) IsNot Nothing) Then
                    _showAmount = value
                    _items = Nothing
                    OnPropertyChanged("ShowAmount")
                End If
            End Set
        End Property

        Public Overridable Property ShowTaxable() As Boolean
            Get
                Return _showTaxable
            End Get
            Set(ByVal value As Boolean)
                If CObj(_showTaxable) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _showTaxable.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_showTaxable) IsNot Nothing) Then
                    _showTaxable = value
                    _items = Nothing
                    OnPropertyChanged("ShowTaxable")
                End If
            End Set
        End Property

        Public Overridable Property ShowTax() As Boolean
            Get
                Return _showTax
            End Get
            Set(ByVal value As Boolean)
                If CObj(_showTax) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _showTax.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_showTax) IsNot Nothing) Then
                    _showTax = value
                    _items = Nothing
                    OnPropertyChanged("ShowTax")
                End If
            End Set
        End Property

        Public Overridable Property ShowCashier() As Boolean
            Get
                Return _showCashier
            End Get
            Set(ByVal value As Boolean)
                If CObj(_showCashier) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _showCashier.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_showCashier) IsNot Nothing) Then
                    _showCashier = value
                    _items = Nothing
                    OnPropertyChanged("ShowCashier")
                End If
            End Set
        End Property

        Public Overridable Property ShowComment() As Boolean
            Get
                Return _showComment
            End Get
            Set(ByVal value As Boolean)
                If CObj(_showComment) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _showComment.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_showComment) IsNot Nothing) Then
                    _showComment = value
                    _items = Nothing
                    OnPropertyChanged("ShowComment")
                End If
            End Set
        End Property

        Public Overridable Property ShowShiftNumber() As Boolean
            Get
                Return _showShiftNumber
            End Get
            Set(ByVal value As Boolean)
                If CObj(_showShiftNumber) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _showShiftNumber.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_showShiftNumber) IsNot Nothing) Then
                    _showShiftNumber = value
                    _items = Nothing
                    OnPropertyChanged("ShowShiftNumber")
                End If
            End Set
        End Property

        Public Overridable Property TradingDate() As Date
            Get
                Return _tradingDate
            End Get
            Set(ByVal value As Date)
                ' Uses the same tick-based Date comparison as TransactionDate.
                ' MxConstants.DATETIME_NULL is the fallback the other construction paths assign
                ' when no trading date is supplied.
                If CObj(_tradingDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _tradingDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_tradingDate) IsNot Nothing) Then
                    _tradingDate = value
                    _items = Nothing
                    OnPropertyChanged("TradingDate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Leaves every field at its CLR default (0, Nothing, False and Date.MinValue), not at the
        ''' fallbacks used by Empty. Empty starts from this constructor and then sets each property.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Assigns all twenty-three fields directly in declaration order, with no change events and
        ''' no validation. Nothing strings are stored as given.
        ''' </summary>
        Public Sub New(ByVal pettyCashTypeID As Integer, ByVal pettyCashType As String, ByVal gLAccountNumber As String, ByVal gLAccountName As String, ByVal comments As String, ByVal transactionDate As Date, ByVal invoiceNumber As String, ByVal totalAmount As Double, ByVal taxable As Boolean, ByVal gST As Double, ByVal clerkIDName As String, ByVal shiftNumber As Long, ByVal showType As Boolean, ByVal showAccount As Boolean, ByVal showTransactionDate As Boolean, ByVal showInvoice As Boolean, ByVal showAmount As Boolean, ByVal showTaxable As Boolean, ByVal showTax As Boolean, ByVal showCashier As Boolean, ByVal showComment As Boolean, ByVal showShiftNumber As Boolean, ByVal tradingDate As Date)
            _pettyCashTypeID = pettyCashTypeID
            _pettyCashType = pettyCashType
            _gLAccountNumber = gLAccountNumber
            _gLAccountName = gLAccountName
            _comments = comments
            _transactionDate = transactionDate
            _invoiceNumber = invoiceNumber
            _totalAmount = totalAmount
            _taxable = taxable
            _gST = gST
            _clerkIDName = clerkIDName
            _shiftNumber = shiftNumber
            _showType = showType
            _showAccount = showAccount
            _showTransactionDate = showTransactionDate
            _showInvoice = showInvoice
            _showAmount = showAmount
            _showTaxable = showTaxable
            _showTax = showTax
            _showCashier = showCashier
            _showComment = showComment
            _showShiftNumber = showShiftNumber
            _tradingDate = tradingDate
        End Sub

        ''' <summary>
        ''' Reads the reader's current row and then closes the reader, so it suits a reader
        ''' positioned on a single row. For several rows, PettyCashDataList passes False to the
        ''' two-argument form instead.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Does not call Read, so the caller must already have advanced the reader to a row. The
        ''' third argument of each DataHelper call is the fallback for that column. String columns
        ''' fall back to Nothing here but to String.Empty in the dictionary constructor, so the same
        ''' absent column yields different values depending on the source.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Integer.MinValue rather than 0 is the fallback for an absent type ID, so an absent
            ' ID can be told apart from 0.
            _pettyCashTypeID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "PettyCashTypeID", Integer.MinValue)
            _pettyCashType = DataHelper.TryGetValueFromReader(Of String)(reader, "PettyCashType", Nothing)
            _gLAccountNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "GLAccountNumber", Nothing)
            _gLAccountName = DataHelper.TryGetValueFromReader(Of String)(reader, "GLAccountName", Nothing)
            _comments = DataHelper.TryGetValueFromReader(Of String)(reader, "Comments", Nothing)
            ' Both date columns fall back to MxConstants.DATETIME_NULL rather than Date.MinValue,
            ' so code testing for a missing date should compare with that constant.
            _transactionDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "TransactionDate", MxConstants.DATETIME_NULL)
            _invoiceNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "InvoiceNumber", Nothing)
            _totalAmount = DataHelper.TryGetValueFromReader(Of Double)(reader, "TotalAmount", 0)
            _taxable = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Taxable", False)
            _gST = DataHelper.TryGetValueFromReader(Of Double)(reader, "GST", 0)
            _clerkIDName = DataHelper.TryGetValueFromReader(Of String)(reader, "ClerkIDName", Nothing)
            _shiftNumber = DataHelper.TryGetValueFromReader(Of Long)(reader, "ShiftNumber", Long.MinValue)
            _showType = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowType", False)
            _showAccount = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowAccount", False)
            _showTransactionDate = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowTransactionDate", False)
            _showInvoice = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowInvoice", False)
            _showAmount = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowAmount", False)
            _showTaxable = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowTaxable", False)
            _showTax = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowTax", False)
            _showCashier = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowCashier", False)
            _showComment = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowComment", False)
            _showShiftNumber = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowShiftNumber", False)
            _tradingDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "TradingDate", MxConstants.DATETIME_NULL)
            ' Closes only when asked. The list constructor passes False so its loop can keep
            ' calling Read on the same reader.
            If (closeAfterRead) Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Looks up the same columns as the reader constructor, but by key. Missing strings become
        ''' String.Empty, matching Empty. The numeric and date fallbacks match the reader path:
        ''' Integer.MinValue, 0, Long.MinValue and MxConstants.DATETIME_NULL.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _pettyCashTypeID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PettyCashTypeID", Integer.MinValue)
            _pettyCashType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PettyCashType", String.Empty)
            _gLAccountNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "GLAccountNumber", String.Empty)
            _gLAccountName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "GLAccountName", String.Empty)
            _comments = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Comments", String.Empty)
            _transactionDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "TransactionDate", MxConstants.DATETIME_NULL)
            _invoiceNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InvoiceNumber", String.Empty)
            _totalAmount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TotalAmount", 0)
            _taxable = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Taxable", False)
            _gST = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "GST", 0)
            _clerkIDName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ClerkIDName", String.Empty)
            _shiftNumber = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ShiftNumber", Long.MinValue)
            _showType = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowType", False)
            _showAccount = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowAccount", False)
            _showTransactionDate = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowTransactionDate", False)
            _showInvoice = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowInvoice", False)
            _showAmount = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowAmount", False)
            _showTaxable = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowTaxable", False)
            _showTax = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowTax", False)
            _showCashier = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowCashier", False)
            _showComment = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowComment", False)
            _showShiftNumber = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowShiftNumber", False)
            _tradingDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "TradingDate", MxConstants.DATETIME_NULL)
        End Sub

        ''' <summary>
        ''' Excluded from XML serialization because it only mirrors the fields.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Rebuilt only on first use or after a setter has cleared it. The dictionary
                ' itself is returned, not a copy, so a caller that edits it changes what later
                ' reads return until the next property change discards it. Value-typed fields are
                ' boxed when the dictionary is built, so its entries are snapshots.
                If (_items Is Nothing) Then
                    _items = New Dictionary(Of String, Object)

                    ' Keys are the property names, in the same order as PropertyInformation. Add
                    ' throws on a duplicate key, so each name may appear only once.
                    _items.Add("PettyCashTypeID", _pettyCashTypeID)
                    _items.Add("PettyCashType", _pettyCashType)
                    _items.Add("GLAccountNumber", _gLAccountNumber)
                    _items.Add("GLAccountName", _gLAccountName)
                    _items.Add("Comments", _comments)
                    _items.Add("TransactionDate", _transactionDate)
                    _items.Add("InvoiceNumber", _invoiceNumber)
                    _items.Add("TotalAmount", _totalAmount)
                    _items.Add("Taxable", _taxable)
                    _items.Add("GST", _gST)
                    _items.Add("ClerkIDName", _clerkIDName)
                    _items.Add("ShiftNumber", _shiftNumber)
                    _items.Add("ShowType", _showType)
                    _items.Add("ShowAccount", _showAccount)
                    _items.Add("ShowTransactionDate", _showTransactionDate)
                    _items.Add("ShowInvoice", _showInvoice)
                    _items.Add("ShowAmount", _showAmount)
                    _items.Add("ShowTaxable", _showTaxable)
                    _items.Add("ShowTax", _showTax)
                    _items.Add("ShowCashier", _showCashier)
                    _items.Add("ShowComment", _showComment)
                    _items.Add("ShowShiftNumber", _showShiftNumber)
                    _items.Add("TradingDate", _tradingDate)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Built once and cached in _empty. Every later read returns the same instance, so a
        ''' property set on it is visible to all later callers of Empty.
        ''' </summary>
        Public Overloads Shared ReadOnly Property Empty() As PettyCashData
            Get
                If (_empty Is Nothing) Then
                    Dim emptyInstance As New PettyCashData()


                    ' Assigns through the setters rather than the fields, so each value that
                    ' differs from the constructor default raises OnPropertyChanged. For example,
                    ' PettyCashTypeID moves from 0 to Integer.MinValue and raises, and each string
                    ' moves from Nothing to String.Empty and raises. The False flags and zero
                    ' amounts raise nothing.
                    With emptyInstance
                        .PettyCashTypeID = Integer.MinValue
                        .PettyCashType = String.Empty
                        .GLAccountNumber = String.Empty
                        .GLAccountName = String.Empty
                        .Comments = String.Empty
                        .TransactionDate = MxConstants.DATETIME_NULL
                        .InvoiceNumber = String.Empty
                        .TotalAmount = 0
                        .Taxable = False
                        .GST = 0
                        .ClerkIDName = String.Empty
                        .ShiftNumber = Long.MinValue
                        .ShowType = False
                        .ShowAccount = False
                        .ShowTransactionDate = False
                        .ShowInvoice = False
                        .ShowAmount = False
                        .ShowTaxable = False
                        .ShowTax = False
                        .ShowCashier = False
                        .ShowComment = False
                        .ShowShiftNumber = False
                        .TradingDate = MxConstants.DATETIME_NULL
                    End With
                    ' Assigned only after every property is set, so within one thread the shared
                    ' field never holds a half-filled instance.
                    _empty = emptyInstance

                End If

                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Builds a new collection on each call by reflecting over the public properties, in the
        ''' same order as Items. Type.GetProperty returns Nothing for a name with no public
        ''' property, so renaming a property without updating its string here leaves a Nothing
        ''' entry.
        ''' </summary>
        Public Overloads Shared Function PropertyInformation() As PropertyInfoCollection
            Dim coll As New PropertyInfoCollection
            Dim type As Type = GetType(PettyCashData)
            coll.Add(type.GetProperty("PettyCashTypeID"))
            coll.Add(type.GetProperty("PettyCashType"))
            coll.Add(type.GetProperty("GLAccountNumber"))
            coll.Add(type.GetProperty("GLAccountName"))
            coll.Add(type.GetProperty("Comments"))
            coll.Add(type.GetProperty("TransactionDate"))
            coll.Add(type.GetProperty("InvoiceNumber"))
            coll.Add(type.GetProperty("TotalAmount"))
            coll.Add(type.GetProperty("Taxable"))
            coll.Add(type.GetProperty("GST"))
            coll.Add(type.GetProperty("ClerkIDName"))
            coll.Add(type.GetProperty("ShiftNumber"))
            coll.Add(type.GetProperty("ShowType"))
            coll.Add(type.GetProperty("ShowAccount"))
            coll.Add(type.GetProperty("ShowTransactionDate"))
            coll.Add(type.GetProperty("ShowInvoice"))
            coll.Add(type.GetProperty("ShowAmount"))
            coll.Add(type.GetProperty("ShowTaxable"))
            coll.Add(type.GetProperty("ShowTax"))
            coll.Add(type.GetProperty("ShowCashier"))
            coll.Add(type.GetProperty("ShowComment"))
            coll.Add(type.GetProperty("ShowShiftNumber"))
            coll.Add(type.GetProperty("TradingDate"))
            Return coll
        End Function

        ''' <summary>
        ''' Returns exactly the reflected property set. CreateReader on the list passes this
        ''' collection, so changing PropertyInformation changes what that reader is given.
        ''' </summary>
        Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function
    End Class

    ''' <summary>
    ''' Ordered collection of report rows; each constructor fills it from one source and keeps that
    ''' source's order.
    ''' </summary>
    <Serializable()> _
    Public Class PettyCashDataList
        Inherits List(Of PettyCashData)

        ''' <summary>
        ''' Wraps each TransactionPettyCash in a new PettyCashData, in enumeration order. The Show
        ''' flags of every row stay False, so callers set them afterwards if a report needs them.
        ''' </summary>
        Public Sub New(ByVal transPettyCashList As TransactionPettyCashList)

            Dim transPettyCash As TransactionPettyCash
            For Each transPettyCash In transPettyCashList
                Me.Add(New PettyCashData(transPettyCash))
            Next

        End Sub

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Reads all remaining rows, then closes the reader.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Calls Read before each row and passes False so the row constructor leaves the reader
        ''' open. The Finally block closes the reader even when a row fails to convert, unless
        ''' closeAfterRead is False or the reader is already closed. An empty result set yields an
        ''' empty list.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While (reader.Read())
                    Me.Add(New PettyCashData(reader, False))
                End While
            Finally
                ' IsClosed is checked first so that a reader already closed elsewhere is not
                ' closed a second time.
                If (reader.IsClosed = False) Then
                    If (closeAfterRead) Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Copies the current elements into a new List(Of EntityBase). The rows are shared
        ''' references, but adding to or removing from the result does not change this list.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(Me.ToArray())
        End Function

        ''' <summary>
        ''' Passes this list itself together with the property list from ReaderPropertyInformation,
        ''' and creates a new reader object on each call.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of PettyCashData)
            Return New MxBusinessObjectDataReader(Of PettyCashData)(Me, PettyCashData.ReaderPropertyInformation())
        End Function

    End Class
End Namespace
