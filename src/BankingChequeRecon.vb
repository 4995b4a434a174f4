' Holds one cheque reconciliation record: the cheque's own number and bank, the reconciled number
' and bank, the deposited and collected amounts, a variance, and weekly totals. Four constructors
' fill it from explicit values, from the current row of an IDataReader, from an IDictionary, or
' from another instance. Every property setter clears the cached Items dictionary, so Items always
' rebuilds from the current fields on its next read. The shared Empty property supplies one lazily
' built instance whose fields hold the same MinValue sentinels the reader and dictionary
' constructors pass for absent columns.
Imports Brinofen.Common
Imports System.Collections.Generic
Imports Brinofen.XsltExports.BusinessObjects
Imports RENVATEC.Utilities
Imports System.Xml.Serialization
''' <summary>
''' Overrides Items from MxBusinessObject and shadows its Empty; the remaining members are plain
''' field-backed properties.
''' </summary>
<Serializable()> _
Public Class BankingChequeRecon
    Inherits MxBusinessObject

#Region " Variables & Properties "

    ''' <summary>
    ''' Key of the reconciliation record; the reader, dictionary and Empty paths put Int64.MinValue
    ''' here rather than 0.
    ''' </summary>
    Private _bankingChequeReconID As Int64
    ''' <summary>
    ''' Lazily built snapshot of every field keyed by column name; Nothing means stale, and only the
    ''' Items getter fills it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    Private _entityID As Int64

    Private _bankingCloseID As Int64

    Private _transactionChequeID As Int64

    Private _chequeNumber As Int64

    Private _bank As String

    Private _reconBank As String

    Private _reconChequeNumber As Int64

    Private _transactionDate As DateTime

    Private _batchNo As String

    Private _amountDeposit As Decimal

    ''' <summary>
    ''' The initializer matches the Boolean default, so New() and Empty both leave this False.
    ''' </summary>
    Private _collected As Boolean = False

    Private _amountCollected As Decimal

    ''' <summary>
    ''' Held as given: nothing in this class computes it from AmountDeposit and AmountCollected, so
    ''' a caller that changes either amount must set Variance itself.
    ''' </summary>
    Private _variance As Decimal

    Private _hOConfirmedByUserID As Int64

    ''' <summary>
    ''' Stored per record like the other fields; no code here sums records into these weekly totals.
    ''' </summary>
    Private _weeklyAmountDepositTotal As Decimal

    Private _weeklyAmountCollectedTotal As Decimal

    Private _weeklyVarianceTotal As Decimal

    Private _updateAuthorise As Boolean = False

    ''' <summary>
    ''' The reader and dictionary constructors and Empty put Int32.MinValue here when there is no
    ''' value, so 0 means a real count of zero.
    ''' </summary>
    Private _numberOfChildren As Int32

    ''' <summary>
    ''' Every property below follows this pattern: store the value, then drop the Items cache.
    ''' </summary>
    Public Property BankingChequeReconID() As Int64
        Get
            Return Me._bankingChequeReconID
        End Get
        Set(ByVal value As Int64)
            Me._bankingChequeReconID = value
            ' Without this reset, Items would keep returning the dictionary built before the
            ' change, with the old value in it.
            Me._items = Nothing
        End Set
    End Property

    Public Property EntityID() As Int64
        Get
            Return _entityID
        End Get
        Set(ByVal value As Int64)
            _entityID = value
            Me._items = Nothing
        End Set
    End Property

    Public Property BankingCloseID() As Int64
        Get
            Return _bankingCloseID
        End Get
        Set(ByVal value As Int64)
            _bankingCloseID = value
            Me._items = Nothing
        End Set
    End Property

    Public Property TransactionChequeID() As Int64
        Get
            Return _transactionChequeID
        End Get
        Set(ByVal value As Int64)
            _transactionChequeID = value
            Me._items = Nothing
        End Set
    End Property

    Public Property ChequeNumber() As Int64
        Get
            Return _chequeNumber
        End Get
        Set(ByVal value As Int64)
            _chequeNumber = value
            Me._items = Nothing
        End Set
    End Property

    Public Property Bank() As String
        Get
            Return _bank
        End Get
        Set(ByVal value As String)
            _bank = value
            Me._items = Nothing
        End Set
    End Property

    Public Property ReconBank() As String
        Get
            Return _reconBank
        End Get
        Set(ByVal value As String)
            _reconBank = value
            Me._items = Nothing
        End Set
    End Property

    Public Property ReconChequeNumber() As Int64
        Get
            Return _reconChequeNumber
        End Get
        Set(ByVal value As Int64)
            _reconChequeNumber = value
            Me._items = Nothing
        End Set
    End Property

    Public Property TransactionDate() As DateTime
        Get
            Return _transactionDate
        End Get
        Set(ByVal value As DateTime)
            _transactionDate = value
            Me._items = Nothing
        End Set
    End Property

    Public Property BatchNo() As String
        Get
            Return _batchNo
        End Get
        Set(ByVal value As String)
            _batchNo = value
            Me._items = Nothing
        End Set
    End Property

    Public Property AmountDeposit() As Decimal
        Get
            Return _amountDeposit
        End Get
        Set(ByVal value As Decimal)
            _amountDeposit = value
            Me._items = Nothing
        End Set
    End Property

    Public Property Collected() As Boolean
        Get
            Return _collected
        End Get
        Set(ByVal value As Boolean)
            _collected = value
            Me._items = Nothing
        End Set
    End Property

    Public Property AmountCollected() As Decimal
        Get
            Return _amountCollected
        End Get
        Set(ByVal value As Decimal)
            _amountCollected = value
            Me._items = Nothing
        End Set
    End Property

    Public Property Variance() As Decimal
        Get
            Return _variance
        End Get
        Set(ByVal value As Decimal)
            _variance = value
            Me._items = Nothing
        End Set
    End Property

    Public Property HOConfirmedByUserID() As Int64
        Get
            Return _hOConfirmedByUserID
        End Get
        Set(ByVal value As Int64)
            _hOConfirmedByUserID = value
            Me._items = Nothing
        End Set
    End Property

    Public Property WeeklyAmountDepositTotal() As Decimal
        Get
            Return _weeklyAmountDepositTotal
        End Get
        Set(ByVal value As Decimal)
            _weeklyAmountDepositTotal = value
            Me._items = Nothing
        End Set
    End Property

    Public Property WeeklyAmountCollectedTotal() As Decimal
        Get
            Return _weeklyAmountCollectedTotal
        End Get
        Set(ByVal value As Decimal)
            _weeklyAmountCollectedTotal = value
            Me._items = Nothing
        End Set
    End Property

    Public Property WeeklyVarianceTotal() As Decimal
        Get
            Return _weeklyVarianceTotal
        End Get
        Set(ByVal value As Decimal)
            _weeklyVarianceTotal = value
            Me._items = Nothing
        End Set
    End Property

    Public Property UpdateAuthorise() As Boolean
        Get
            Return _updateAuthorise
        End Get
        Set(ByVal value As Boolean)
            _updateAuthorise = value
            Me._items = Nothing
        End Set
    End Property

    Public Property NumberOfChildren() As Int32
        Get
            Return Me._numberOfChildren
        End Get
        Set(ByVal value As Int32)
            Me._numberOfChildren = value
            Me._items = Nothing
        End Set
    End Property

#End Region

#Region " Constructors "

    ' Create an empty BankingChequeRecon
    Public Sub New()
    End Sub
	
    ' Create a fully populated BankingChequeRecon
    Public Sub New(ByVal bankingChequeReconID As Int64, ByVal entityID As Int64, ByVal bankingCloseID As Int64, ByVal transactionChequeID As Int64, ByVal chequeNumber As Int64, ByVal bank As String, ByVal reconBank As String, ByVal reconChequeNumber As Int64, ByVal transactionDate As DateTime, ByVal batchNo As String, ByVal amountDeposit As Decimal, ByVal collected As Boolean, ByVal amountCollected As Decimal, ByVal variance As Decimal, ByVal hOConfirmedByUserID As Int64, ByVal weeklyAmountDepositTotal As Decimal, ByVal weeklyAmountCollectedTotal As Decimal, ByVal weeklyVarianceTotal As Decimal, ByVal updateAuthorise As Boolean, ByVal numberOfChildren As Int32)
        ' Writes the fields directly instead of going through the setters; _items is still Nothing
        ' on a new object, so no cache reset is needed.
        Me._bankingChequeReconID = bankingChequeReconID
        Me._entityID = entityID
        Me._bankingCloseID = bankingCloseID
        Me._transactionChequeID = transactionChequeID
        Me._chequeNumber = chequeNumber
        Me._bank = bank
        Me._reconBank = reconBank
        Me._reconChequeNumber = reconChequeNumber
        Me._transactionDate = transactionDate
        Me._batchNo = batchNo
        Me._amountDeposit = amountDeposit
        Me._collected = collected
        Me._amountCollected = amountCollected
        Me._variance = variance
        Me._hOConfirmedByUserID = hOConfirmedByUserID
        Me._weeklyAmountDepositTotal = weeklyAmountDepositTotal
        Me._weeklyAmountCollectedTotal = weeklyAmountCollectedTotal
        Me._weeklyVarianceTotal = weeklyVarianceTotal
        Me._updateAuthorise = updateAuthorise
        Me._numberOfChildren = numberOfChildren
    End Sub

    ' Create a BankingChequeRecon from an IDataReader
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Reads only the row the reader is already on, because no Read call is made here; the
        ' caller must call Read first and check it returned True.
        Me._bankingChequeReconID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "BankingChequeReconID", Int64.MinValue)

        Me._entityID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "EntityID", Int64.MinValue)

        Me._bankingCloseID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "BankingCloseID", Int64.MinValue)

        Me._transactionChequeID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "TransactionChequeID", Int64.MinValue)

        Me._chequeNumber = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "ChequeNumber", Int64.MinValue)

        ' On this path a string column falls back to Nothing, while the dictionary constructor and
        ' Empty use String.Empty, so code comparing Bank, ReconBank or BatchNo must allow for
        ' both.
        Me._bank = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Bank", Nothing)

        Me._reconBank = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ReconBank", Nothing)

        Me._reconChequeNumber = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "ReconChequeNumber", Int64.MinValue)

        ' Absent dates get the library's DATETIME_NULL sentinel, the same value Empty uses, so
        ' comparing with that constant detects a missing date.
        Me._transactionDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "TransactionDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)

        Me._batchNo = MxDataUtility.TryGetValueFromReader(Of String)(reader, "BatchNo", Nothing)

        ' The amount columns fall back to Decimal.MinValue, which is also a valid Decimal, so a
        ' sentinel amount must be checked before it is added to any total.
        Me._amountDeposit = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "AmountDeposit", Decimal.MinValue)

        Me._collected = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "Collected", False)

        Me._amountCollected = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "AmountCollected", Decimal.MinValue)

        Me._variance = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Variance", Decimal.MinValue)

        Me._hOConfirmedByUserID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "HOConfirmedByUserID", Int64.MinValue)

        Me._weeklyAmountDepositTotal = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "WeeklyAmountDepositTotal", Decimal.MinValue)

        Me._weeklyAmountCollectedTotal = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "WeeklyAmountCollectedTotal", Decimal.MinValue)

        Me._weeklyVarianceTotal = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "WeeklyVarianceTotal", Decimal.MinValue)

        Me._updateAuthorise = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "UpdateAuthorise", False)

        Me._numberOfChildren = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "NumberOfChildren", Int32.MinValue)


        ' With the default True, the reader is closed after one row, so a caller building a list
        ' from many rows must pass False and close the reader itself.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ' Create a BankingChequeRecon from an IDictionary
    Public Sub New(ByVal dictionary As IDictionary)
        ' The keys here are spelled exactly like the Items keys, so another instance's Items
        ' dictionary can be passed to this constructor.
        Me._bankingChequeReconID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "BankingChequeReconID", Int64.MinValue)

        Me._entityID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", Int64.MinValue)

        Me._bankingCloseID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "BankingCloseID", Int64.MinValue)

        Me._transactionChequeID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "TransactionChequeID", Int64.MinValue)

        Me._chequeNumber = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "ChequeNumber", Int64.MinValue)

        ' Strings fall back to String.Empty here, unlike the reader constructor, which falls back
        ' to Nothing.
        Me._bank = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Bank", String.Empty)

        Me._reconBank = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ReconBank", String.Empty)

        Me._reconChequeNumber = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "ReconChequeNumber", Int64.MinValue)

        Me._transactionDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "TransactionDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)

        Me._batchNo = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "BatchNo", String.Empty)

        Me._amountDeposit = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "AmountDeposit", Decimal.MinValue)

        Me._collected = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "Collected", False)

        Me._amountCollected = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "AmountCollected", Decimal.MinValue)

        Me._variance = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Variance", Decimal.MinValue)

        Me._hOConfirmedByUserID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "HOConfirmedByUserID", Int64.MinValue)

        Me._weeklyAmountDepositTotal = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "WeeklyAmountDepositTotal", Decimal.MinValue)

        Me._weeklyAmountCollectedTotal = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "WeeklyAmountCollectedTotal", Decimal.MinValue)

        Me._weeklyVarianceTotal = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "WeeklyVarianceTotal", Decimal.MinValue)

        Me._updateAuthorise = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateAuthorise", False)

        Me._numberOfChildren = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "NumberOfChildren", Int32.MinValue)

    End Sub

    ' Create a copy of the given BankingChequeRecon
    Public Sub New(ByVal source As BankingChequeRecon)
        ' Copies through the setters, and each setter clears _items on the new object. Every field
        ' is a value type or an immutable String, so changing the source afterwards does not
        ' change the copy.
        Me.BankingChequeReconID = source.BankingChequeReconID
        Me.EntityID = source.EntityID
        Me.BankingCloseID = source.BankingCloseID
        Me.TransactionChequeID = source.TransactionChequeID
        Me.ChequeNumber = source.ChequeNumber
        Me.Bank = source.Bank
        Me.ReconBank = source.ReconBank
        Me.ReconChequeNumber = source.ReconChequeNumber
        Me.TransactionDate = source.TransactionDate
        Me.BatchNo = source.BatchNo
        Me.AmountDeposit = source.AmountDeposit
        Me.Collected = source.Collected
        Me.AmountCollected = source.AmountCollected
        Me.Variance = source.Variance
        Me.HOConfirmedByUserID = source.HOConfirmedByUserID
        Me.WeeklyAmountDepositTotal = source.WeeklyAmountDepositTotal
        Me.WeeklyAmountCollectedTotal = source.WeeklyAmountCollectedTotal
        Me.WeeklyVarianceTotal = source.WeeklyVarianceTotal
        Me.UpdateAuthorise = source.UpdateAuthorise
        Me.NumberOfChildren = source.NumberOfChildren
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Kept out of XML serialization, so the snapshot is not written beside the individual
    ''' properties it duplicates.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built only when the cache is Nothing, which is at first use and after any setter.
            ' Example: reading Items gives 20 entries; setting AmountDeposit = 150.00D clears the
            ' cache; the next read builds a new dictionary whose "AmountDeposit" entry is 150.00.
            If Me._items Is Nothing Then
                Me._items = New Dictionary(Of String, Object)()

                ' Value-type fields are boxed into the dictionary at build time, so the entries
                ' are a snapshot rather than live links to the fields.
                Me._items.Add("BankingChequeReconID", Me._bankingChequeReconID)
                Me._items.Add("EntityID", _entityID)
                Me._items.Add("BankingCloseID", _bankingCloseID)
                Me._items.Add("TransactionChequeID", _transactionChequeID)
                Me._items.Add("ChequeNumber", _chequeNumber)
                Me._items.Add("Bank", _bank)
                Me._items.Add("ReconBank", _reconBank)
                Me._items.Add("ReconChequeNumber", _reconChequeNumber)
                Me._items.Add("TransactionDate", _transactionDate)
                Me._items.Add("BatchNo", _batchNo)
                Me._items.Add("AmountDeposit", _amountDeposit)
                Me._items.Add("Collected", _collected)
                Me._items.Add("AmountCollected", _amountCollected)
                Me._items.Add("Variance", _variance)
                Me._items.Add("HOConfirmedByUserID", _hOConfirmedByUserID)
                Me._items.Add("WeeklyAmountDepositTotal", _weeklyAmountDepositTotal)
                Me._items.Add("WeeklyAmountCollectedTotal", _weeklyAmountCollectedTotal)
                Me._items.Add("WeeklyVarianceTotal", _weeklyVarianceTotal)
                Me._items.Add("UpdateAuthorise", _updateAuthorise)
                Me._items.Add("NumberOfChildren", _numberOfChildren)
            End If

            ' The same dictionary is returned until a setter runs; adding or changing entries in
            ' it does not change the fields and is lost at the next rebuild.
            Return Me._items
        End Get
    End Property

#End Region

#Region " Shared Properties "

    ''' <summary>
    ''' Unlike New(), which leaves numbers at 0 and strings at Nothing, this instance holds the
    ''' MinValue, DATETIME_NULL and String.Empty sentinels; it shadows the base class's Empty.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Empty() As BankingChequeRecon
        Get
            ' Built on the first call only; every later call returns that one shared instance, so
            ' a change made to it through its setters is seen by every later caller.
            If _empty Is Nothing Then
                Dim emptyInstance As New BankingChequeRecon()

                ' Assigns through the setters, which also clear _items; this is harmless because
                ' the cache has not been built yet.
                With emptyInstance
                    .BankingChequeReconID = Int64.MinValue
                    .EntityID = Int64.MinValue
                    .BankingCloseID = Int64.MinValue
                    .TransactionChequeID = Int64.MinValue
                    .ChequeNumber = Int64.MinValue
                    ' Strings use String.Empty here, matching the dictionary constructor but not
                    ' the reader constructor's Nothing.
                    .Bank = String.Empty
                    .ReconBank = String.Empty
                    .ReconChequeNumber = Int64.MinValue
                    .TransactionDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .BatchNo = String.Empty
                    .AmountDeposit = Decimal.MinValue
                    .Collected = False
                    .AmountCollected = Decimal.MinValue
                    .Variance = Decimal.MinValue
                    .HOConfirmedByUserID = Int64.MinValue
                    .WeeklyAmountDepositTotal = Decimal.MinValue
                    .WeeklyAmountCollectedTotal = Decimal.MinValue
                    .WeeklyVarianceTotal = Decimal.MinValue

                    .UpdateAuthorise = False
                    .NumberOfChildren = Int32.MinValue
                End With
                ' Published to the shared field only after every property is set, so the stored
                ' instance is never partly filled.
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property
    ''' <summary>
    ''' Backing store for Empty; Nothing until the first call to Empty.
    ''' </summary>
    Private Shared _empty As BankingChequeRecon

#End Region

End Class
