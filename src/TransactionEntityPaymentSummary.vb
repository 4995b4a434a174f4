' Holds one entity's payment summary for a date range: bank details, fee and invoice totals, the
' amount due and paid, and direct-debit state. Instances come from four constructors: explicit
' values, the current row of a data reader, a dictionary, or a copy of another instance. The
' reader and dictionary paths fall back to sentinel values when a column or key is missing. Every
' property setter clears the cached Items dictionary, so Items is rebuilt from current fields on
' its next read. Empty hands out one shared sentinel instance, and PropertyInformation lists the
' public properties through reflection.
Imports System.Data
Imports System.Reflection
Imports RENVATEC.Utilities

''' <summary>
''' Serializable covers every field, including the cached _items dictionary when it has been built,
''' so a serialized instance can carry a cached snapshot along with the fields.
''' </summary>
<Serializable()> _
Public Class TransactionEntityPaymentSummary
Inherits MxBusinessObject



' *********************************************************************************************************************
' Convenience Operators
' *********************************************************************************************************************

    Public Shared Operator +(ByVal a As TransactionEntityPaymentSummary, ByVal b As TransactionEntityPaymentSummary) As TransactionEntityPaymentSummary
        ' Only TotalDue and PayAmount are summed. Every other field of the result keeps its field
        ' default: "Undefined" for the three bank strings, zero for FeeTotal and InvoiceTotal, and
        ' 0, Nothing or False for the rest. Those defaults are not the Long.MinValue and
        ' Short.MinValue sentinels that Empty uses. For example, a with TotalDue 100 and PayAmount
        ' 80 plus b with TotalDue 50 and PayAmount 50 gives TotalDue 150, PayAmount 130 and
        ' EntityID 0. A Nothing operand throws NullReferenceException when its properties are
        ' read.
        Return New TransactionEntityPaymentSummary With {
            .TotalDue = a.TotalDue + b.TotalDue,
            .PayAmount = a.PayAmount + b.PayAmount
        }
    End Operator

' *********************************************************************************************************************
' Attributes
' *********************************************************************************************************************

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    ''' <summary>
    ''' Every setter in this class stores its field and then sets _items to Nothing, so the next
    ''' Items read reflects the change. Code that writes a backing field directly skips that reset.
    ''' The constructors can write fields directly only because _items is still Nothing at that
    ''' point. A plain New leaves EntityID at 0, while a load without the column gives
    ''' Long.MinValue.
    ''' </summary>
    Public Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            _entityID = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _startDate As Date
    Public Property StartDate() As Date
        Get
            Return _startDate
        End Get
        Set(ByVal value As Date)
            _startDate = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _endDate As Date
    Public Property EndDate() As Date
        Get
            Return _endDate
        End Get
        Set(ByVal value As Date)
            _endDate = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _accountsLinkID As Long
    Public Property AccountsLinkID() As Long
        Get
            Return _accountsLinkID
        End Get
        Set(ByVal value As Long)
            _accountsLinkID = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bankAccount As String = "Undefined"
    Public Property BankAccount() As String
        Get
            Return _bankAccount
        End Get
        Set(ByVal value As String)
            _bankAccount = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bSBNumber As String = "Undefined"
    Public Property BSBNumber() As String
        Get
            Return _bSBNumber
        End Get
        Set(ByVal value As String)
            _bSBNumber = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bankAccountNumber As String = "Undefined"
    Public Property BankAccountNumber() As String
        Get
            Return _bankAccountNumber
        End Get
        Set(ByVal value As String)
            _bankAccountNumber = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _feeTotal As Decimal = 0
    Public Property FeeTotal() As Decimal
        Get
            Return _feeTotal
        End Get
        Set(ByVal value As Decimal)
            _feeTotal = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _invoiceTotal As Decimal = 0
    Public Property InvoiceTotal() As Decimal
        Get
            Return _invoiceTotal
        End Get
        Set(ByVal value As Decimal)
            _invoiceTotal = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _totalDue As Decimal = 0
    Public Property TotalDue() As Decimal
        Get
            Return _totalDue
        End Get
        Set(ByVal value As Decimal)
            _totalDue = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _payAmount As Decimal = 0
    Public Property PayAmount() As Decimal
        Get
            Return _payAmount
        End Get
        Set(ByVal value As Decimal)
            _payAmount = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _payDifferenceReason As String
    Public Property PayDifferenceReason() As String
        Get
            Return _payDifferenceReason
        End Get
        Set(ByVal value As String)
            _payDifferenceReason = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _paymentType As Short
    Public Property PaymentType() As Short
        Get
            Return _paymentType
        End Get
        Set(ByVal value As Short)
            _paymentType = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionDirectDebitTotalID As Long
    Public Property TransactionDirectDebitTotalID() As Long
        Get
            Return _transactionDirectDebitTotalID
        End Get
        Set(ByVal value As Long)
            _transactionDirectDebitTotalID = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _directDebitStatus As Short
    Public Property DirectDebitStatus() As Short
        Get
            Return _directDebitStatus
        End Get
        Set(ByVal value As Short)
            _directDebitStatus = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _directDebitApproved As Boolean
    Public Property DirectDebitApproved() As Boolean
        Get
            Return _directDebitApproved
        End Get
        Set(ByVal value As Boolean)
            _directDebitApproved = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _directDebitVoid As Boolean
    Public Property DirectDebitVoid() As Boolean
        Get
            Return _directDebitVoid
        End Get
        Set(ByVal value As Boolean)
            _directDebitVoid = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entity As String
    Public Property Entity() As String
        Get
            Return _entity
        End Get
        Set(ByVal value As String)
            _entity = value
            _items = Nothing
        End Set
    End Property

' *********************************************************************************************************************
' Construction
' *********************************************************************************************************************

    Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the backing fields directly without going through the setters. That is safe because
    ''' _items has not been built yet. String arguments are stored as given, Nothing included.
    ''' </summary>
    Sub New( _
        ByVal entityID As Long, _
        ByVal startDate As Date, _
        ByVal endDate As Date, _
        ByVal accountsLinkID As Long, _
        ByVal bankAccount As String, _
        ByVal bSBNumber As String, _
        ByVal bankAccountNumber As String, _
        ByVal feeTotal As Decimal, _
        ByVal invoiceTotal As Decimal, _
        ByVal totalDue As Decimal, _
        ByVal payAmount As Decimal, _
        ByVal payDifferenceReason As String, _
        ByVal paymentType As Short, _
        ByVal transactionDirectDebitTotalID As Long, _
        ByVal directDebitStatus As Short, _
        ByVal directDebitApproved As Boolean, _
        ByVal directDebitVoid As Boolean, _
        ByVal entity As String _
    )
        _entityID = entityID
        _startDate = startDate
        _endDate = endDate
        _accountsLinkID = accountsLinkID
        _bankAccount = bankAccount
        _bSBNumber = bSBNumber
        _bankAccountNumber = bankAccountNumber
        _feeTotal = feeTotal
        _invoiceTotal = invoiceTotal
        _totalDue = totalDue
        _payAmount = payAmount
        _payDifferenceReason = payDifferenceReason
        _paymentType = paymentType
        _transactionDirectDebitTotalID = transactionDirectDebitTotalID
        _directDebitStatus = directDebitStatus
        _directDebitApproved = directDebitApproved
        _directDebitVoid = directDebitVoid
        _entity = entity
    End Sub

    ''' <summary>
    ''' Each field is fetched by column name through MxDataUtility.TryGetValueFromReader, with the
    ''' fallback shown on each line. No Read call is made here. The closeAfterRead default of True
    ''' closes the reader after this one object. To load several rows from the same reader, pass
    ''' False and close the reader afterwards.
    ''' </summary>
    Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
        _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        _startDate = MxDataUtility.TryGetValueFromReader(reader, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = MxDataUtility.TryGetValueFromReader(reader, "EndDate", MxConstants.DATETIME_NULL)
        _accountsLinkID = MxDataUtility.TryGetValueFromReader(reader, "AccountsLinkID", Long.MinValue)
        _bankAccount = MxDataUtility.TryGetValueFromReader(reader, "BankAccount", "Undefined")
        _bSBNumber = MxDataUtility.TryGetValueFromReader(reader, "BSBNumber", "Undefined")
        _bankAccountNumber = MxDataUtility.TryGetValueFromReader(reader, "BankAccountNumber", "Undefined")
        _feeTotal = MxDataUtility.TryGetValueFromReader(reader, "FeeTotal", Decimal.Zero)
        _invoiceTotal = MxDataUtility.TryGetValueFromReader(reader, "InvoiceTotal", Decimal.Zero)
        _totalDue = MxDataUtility.TryGetValueFromReader(reader, "TotalDue", Decimal.Zero)
        _payAmount = MxDataUtility.TryGetValueFromReader(reader, "PayAmount", Decimal.Zero)
        ' The type argument is spelled out because a bare Nothing fallback gives the generic call
        ' nothing to infer String from.
        _payDifferenceReason = MxDataUtility.TryGetValueFromReader(Of String)(reader, "PayDifferenceReason", Nothing)
        _paymentType = MxDataUtility.TryGetValueFromReader(reader, "PaymentType", Short.MinValue)
        _transactionDirectDebitTotalID = MxDataUtility.TryGetValueFromReader(reader, "TransactionDirectDebitTotalID", Long.MinValue)
        _directDebitStatus = MxDataUtility.TryGetValueFromReader(reader, "DirectDebitStatus", Short.MinValue)
        _directDebitApproved = MxDataUtility.TryGetValueFromReader(reader, "DirectDebitApproved", False)
        _directDebitVoid = MxDataUtility.TryGetValueFromReader(reader, "DirectDebitVoid", False)
        _entity = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
        ' Closing here ends the reader for every later caller, so this must come after all columns
        ' have been read.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same key names as the reader columns and as Items. The output of Items can
    ''' therefore be passed back here to rebuild an equal set of field values. Unlike the reader
    ''' path, the two free-text strings fall back to String.Empty rather than Nothing.
    ''' </summary>
    Sub New(dictionary As System.Collections.IDictionary)
        _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        _startDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "EndDate", MxConstants.DATETIME_NULL)
        _accountsLinkID = MxDataUtility.TryGetValueFromDictionary(dictionary, "AccountsLinkID", Long.MinValue)
        _bankAccount = MxDataUtility.TryGetValueFromDictionary(dictionary, "BankAccount", "Undefined")
        _bSBNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "BSBNumber", "Undefined")
        _bankAccountNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "BankAccountNumber", "Undefined")
        _feeTotal = MxDataUtility.TryGetValueFromDictionary(dictionary, "FeeTotal", Decimal.Zero)
        _invoiceTotal = MxDataUtility.TryGetValueFromDictionary(dictionary, "InvoiceTotal", Decimal.Zero)
        _totalDue = MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalDue", Decimal.Zero)
        _payAmount = MxDataUtility.TryGetValueFromDictionary(dictionary, "PayAmount", Decimal.Zero)
        ' String.Empty here versus Nothing in the reader constructor is the source of the two
        ' "absent" values described at the field.
        _payDifferenceReason = MxDataUtility.TryGetValueFromDictionary(dictionary, "PayDifferenceReason", String.Empty)
        _paymentType = MxDataUtility.TryGetValueFromDictionary(dictionary, "PaymentType", Short.MinValue)
        _transactionDirectDebitTotalID = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionDirectDebitTotalID", Long.MinValue)
        _directDebitStatus = MxDataUtility.TryGetValueFromDictionary(dictionary, "DirectDebitStatus", Short.MinValue)
        _directDebitApproved = MxDataUtility.TryGetValueFromDictionary(dictionary, "DirectDebitApproved", False)
        _directDebitVoid = MxDataUtility.TryGetValueFromDictionary(dictionary, "DirectDebitVoid", False)
        _entity = MxDataUtility.TryGetValueFromDictionary(dictionary, "Entity", String.Empty)
    End Sub

    ''' <summary>
    ''' Copies through the public setters, so each assignment also resets _items on the new
    ''' instance, which is already Nothing. All fields are value types or immutable strings, so the
    ''' copy shares no mutable state with source. A Nothing source throws NullReferenceException on
    ''' the first property read.
    ''' </summary>
    Sub New(source As TransactionEntityPaymentSummary)
        EntityID = source.EntityID
        StartDate = source.StartDate
        EndDate = source.EndDate
        AccountsLinkID = source.AccountsLinkID
        BankAccount = source.BankAccount
        BSBNumber = source.BSBNumber
        BankAccountNumber = source.BankAccountNumber
        FeeTotal = source.FeeTotal
        InvoiceTotal = source.InvoiceTotal
        TotalDue = source.TotalDue
        PayAmount = source.PayAmount
        PayDifferenceReason = source.PayDifferenceReason
        PaymentType = source.PaymentType
        TransactionDirectDebitTotalID = source.TransactionDirectDebitTotalID
        DirectDebitStatus = source.DirectDebitStatus
        DirectDebitApproved = source.DirectDebitApproved
        DirectDebitVoid = source.DirectDebitVoid
        Entity = source.Entity
    End Sub

' *********************************************************************************************************************
' Serialization
' *********************************************************************************************************************

    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' XmlIgnore keeps this computed view out of XML serialization, so only the individual
    ''' properties are written.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built once and reused until a setter clears it. Each value is
            ' boxed into the dictionary at build time, so it is a snapshot, and later field
            ' changes appear only after that reset.
            If _items Is Nothing Then
                ' Each key is added exactly once. Adding a key twice would make Dictionary.Add
                ' throw ArgumentException, so a new property needs one new line here with a unique
                ' key.
                _items = New Dictionary(Of String, Object)
                _items.Add("EntityID", _entityID)
                _items.Add("StartDate", _startDate)
                _items.Add("EndDate", _endDate)
                _items.Add("AccountsLinkID", _accountsLinkID)
                _items.Add("BankAccount", _bankAccount)
                _items.Add("BSBNumber", _bSBNumber)
                _items.Add("BankAccountNumber", _bankAccountNumber)
                _items.Add("FeeTotal", _feeTotal)
                _items.Add("InvoiceTotal", _invoiceTotal)
                _items.Add("TotalDue", _totalDue)
                _items.Add("PayAmount", _payAmount)
                _items.Add("PayDifferenceReason", _payDifferenceReason)
                _items.Add("PaymentType", _paymentType)
                _items.Add("TransactionDirectDebitTotalID", _transactionDirectDebitTotalID)
                _items.Add("DirectDebitStatus", _directDebitStatus)
                _items.Add("DirectDebitApproved", _directDebitApproved)
                _items.Add("DirectDebitVoid", _directDebitVoid)
                _items.Add("Entity", _entity)
            End If
            Return _items
        End Get
    End Property

' *********************************************************************************************************************
' Empty
' *********************************************************************************************************************

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As TransactionEntityPaymentSummary

    Public Shared ReadOnly Property [Empty]() As TransactionEntityPaymentSummary
        Get
            ' Created on first access and kept in the shared field. Every later read returns that
            ' same object.
            If _empty Is Nothing Then
                ' A property written on this shared instance changes what all later Empty reads
                ' see. New TransactionEntityPaymentSummary(Empty) gives an independent copy to
                ' modify.
                Dim emptyInstance As New TransactionEntityPaymentSummary
                With emptyInstance
                    ' These sentinels match the reader and dictionary fallbacks. The two free-text
                    ' strings follow the dictionary path, using String.Empty rather than the
                    ' reader's Nothing.
                    .EntityID = Long.MinValue
                    .StartDate = MxConstants.DATETIME_NULL
                    .EndDate = MxConstants.DATETIME_NULL
                    .AccountsLinkID = Long.MinValue
                    .BankAccount = "Undefined"
                    .BSBNumber = "Undefined"
                    .BankAccountNumber = "Undefined"
                    .FeeTotal = Decimal.Zero
                    .InvoiceTotal = Decimal.Zero
                    .TotalDue = Decimal.Zero
                    .PayAmount = Decimal.Zero
                    .PayDifferenceReason = String.Empty
                    .PaymentType = Short.MinValue
                    .TransactionDirectDebitTotalID = Long.MinValue
                    .DirectDebitStatus = Short.MinValue
                    .DirectDebitApproved = False
                    .DirectDebitVoid = False
                    .Entity = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

' *********************************************************************************************************************
' Property Information
' *********************************************************************************************************************

    Public Shared Function PropertyInformation() As PropertyInfoCollection

        ' A new collection is built on each call, listing the properties in declaration order.
        Dim pic As New PropertyInfoCollection
        With GetType(TransactionEntityPaymentSummary)
            ' GetProperty looks up by exact public name and returns Nothing when no such property
            ' exists. Renaming a property without updating its string here adds Nothing to the
            ' collection.
            pic.Add(.GetProperty("EntityID"))
            pic.Add(.GetProperty("StartDate"))
            pic.Add(.GetProperty("EndDate"))
            pic.Add(.GetProperty("AccountsLinkID"))
            pic.Add(.GetProperty("BankAccount"))
            pic.Add(.GetProperty("BSBNumber"))
            pic.Add(.GetProperty("BankAccountNumber"))
            pic.Add(.GetProperty("FeeTotal"))
            pic.Add(.GetProperty("InvoiceTotal"))
            pic.Add(.GetProperty("TotalDue"))
            pic.Add(.GetProperty("PayAmount"))
            pic.Add(.GetProperty("PayDifferenceReason"))
            pic.Add(.GetProperty("PaymentType"))
            pic.Add(.GetProperty("TransactionDirectDebitTotalID"))
            pic.Add(.GetProperty("DirectDebitStatus"))
            pic.Add(.GetProperty("DirectDebitApproved"))
            pic.Add(.GetProperty("DirectDebitVoid"))
            pic.Add(.GetProperty("Entity"))
        End With
        Return pic
    End Function

End Class
