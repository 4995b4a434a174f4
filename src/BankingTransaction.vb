' Holds one banking transaction record as an EntityBase subclass, with one backing field per value
' and 29 properties that notify on change. An instance can be filled field by field through the
' value constructor, from the current row of an IDataReader or from an IDictionary (both using
' per-field fallback values), by copying another instance through its setters, or by reading the
' shared Empty instance. Every setter that detects a real change stores the value, discards the
' cached Items dictionary and raises OnPropertyChanged with the property name. Items is then
' rebuilt from the fields on its next read. ToString reads through Items, and PropertyInformation
' lists the same 29 properties by reflection, in field order.
#Region " Imports "

Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Reflection
Imports System.Xml.Serialization

Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

#End Region ' Imports

''' <summary>
''' Stores BankingTransaction data and methods
''' </summary>
<System.Serializable()> _
Public Class BankingTransaction
    Inherits EntityBase

#Region " Auto Properties "


    ''' <summary>
    ''' The backing field is hidden from debugger variable windows so only the property is shown
    ''' there; every other backing field below carries the same attribute.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _clerkName As String
    ''' <summary>
    ''' String property where Nothing and String.Empty are different values, so moving between them
    ''' counts as a change and raises an event.
    ''' </summary>
    Public Overridable Property ClerkName() As String
        Get
            Return _clerkName
        End Get
        Set(ByVal value As String)
            ' AndAlso binds tighter than OrElse, so this reads A OrElse ((B AndAlso C) OrElse (D
            ' AndAlso E)). It is true when the old value is Nothing and the new one is not, when
            ' both are set and differ under String.Equals (ordinal, case-sensitive), or when the
            ' new value is Nothing and the old one is not. Two Nothings give False. The first
            ' clause short-circuits before _clerkName.Equals is reached while the field is
            ' Nothing, so that call cannot throw. Example: "smith" to "Smith" is a change.
            If ((Me._clerkName Is Nothing) AndAlso (Not (value) Is Nothing)) OrElse ((Not (value) Is Nothing) AndAlso (Not (Me._clerkName.Equals(value))) OrElse (value Is Nothing) AndAlso (Not (Me._clerkName) Is Nothing)) Then
                Me._clerkName = value
                ' Clearing the cache keeps Items and ToString in step with the field; without it
                ' Items would keep showing the previous value until some other property changed.
                _items = Nothing
                ' Raised after the field and cache are updated, so a handler reading ClerkName or
                ' Items already sees the new value.
                Me.OnPropertyChanged("ClerkName")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bankingTransactionID As Int64
    Public Overridable Property BankingTransactionID() As Int64
        Get
            Return _bankingTransactionID
        End Get
        Set(ByVal value As Int64)
            ' CObj boxes an Int64, and a boxed value is never Nothing, so every null clause is
            ' False and the test reduces to Not _bankingTransactionID.Equals(value). Assigning the
            ' current number again stores nothing and raises no event. The same reduction holds
            ' for every value-type property below.
            If ((CObj(Me._bankingTransactionID) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._bankingTransactionID.Equals(value))) OrElse (CObj(value) Is Nothing) AndAlso (Not CObj(Me._bankingTransactionID) Is Nothing)) Then
                Me._bankingTransactionID = value
                _items = Nothing
                Me.OnPropertyChanged("BankingTransactionID")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bankingID As Int64
    Public Overridable Property BankingID() As Int64
        Get
            Return _bankingID
        End Get
        Set(ByVal value As Int64)
            If ((CObj(Me._bankingID) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._bankingID.Equals(value))) OrElse (CObj(value) Is Nothing) AndAlso (Not CObj(Me._bankingID) Is Nothing)) Then
                Me._bankingID = value
                _items = Nothing
                Me.OnPropertyChanged("BankingID")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionDate As DateTime
    Public Overridable Property TransactionDate() As DateTime
        Get
            Return _transactionDate
        End Get
        Set(ByVal value As DateTime)
            ' DateTime.Equals compares ticks only, so a value with the same ticks but a different
            ' Kind is treated as unchanged and raises no event.
            If ((CObj(Me._transactionDate) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._transactionDate.Equals(value))) OrElse (CObj(value) Is Nothing) AndAlso (Not CObj(Me._transactionDate) Is Nothing)) Then
                Me._transactionDate = value
                _items = Nothing
                Me.OnPropertyChanged("TransactionDate")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _periodNo As Integer
    Public Overridable Property PeriodNo() As Integer
        Get
            Return _periodNo
        End Get
        Set(ByVal value As Integer)
            ' Example: PeriodNo 3 set to 3 again leaves the field, the cache and listeners
            ' untouched; set to 4 it stores 4, clears Items and raises "PeriodNo".
            If ((CObj(Me._periodNo) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._periodNo.Equals(value))) OrElse (CObj(value) Is Nothing) AndAlso (Not CObj(Me._periodNo) Is Nothing)) Then
                Me._periodNo = value
                _items = Nothing
                Me.OnPropertyChanged("PeriodNo")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fiscalYear As String
    ''' <summary>
    ''' Held as text, so values that differ only in case or surrounding spaces are different values
    ''' to the setter and to any comparison.
    ''' </summary>
    Public Overridable Property FiscalYear() As String
        Get
            Return _fiscalYear
        End Get
        Set(ByVal value As String)
            If ((Me._fiscalYear Is Nothing) AndAlso (Not (value) Is Nothing)) OrElse ((Not (value) Is Nothing) AndAlso (Not (Me._fiscalYear.Equals(value))) OrElse (value Is Nothing) AndAlso (Not (Me._fiscalYear) Is Nothing)) Then
                Me._fiscalYear = value
                _items = Nothing
                Me.OnPropertyChanged("FiscalYear")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _receiptNo As String
    Public Overridable Property ReceiptNo() As String
        Get
            Return _receiptNo
        End Get
        Set(ByVal value As String)
            If ((Me._receiptNo Is Nothing) AndAlso (Not (value) Is Nothing)) OrElse ((Not (value) Is Nothing) AndAlso (Not (Me._receiptNo.Equals(value))) OrElse (value Is Nothing) AndAlso (Not (Me._receiptNo) Is Nothing)) Then
                Me._receiptNo = value
                _items = Nothing
                Me.OnPropertyChanged("ReceiptNo")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _managerName As String
    Public Overridable Property ManagerName() As String
        Get
            Return _managerName
        End Get
        Set(ByVal value As String)
            If ((Me._managerName Is Nothing) AndAlso (Not (value) Is Nothing)) OrElse ((Not (value) Is Nothing) AndAlso (Not (Me._managerName.Equals(value))) OrElse (value Is Nothing) AndAlso (Not (Me._managerName) Is Nothing)) Then
                Me._managerName = value
                _items = Nothing
                Me.OnPropertyChanged("ManagerName")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _confirmedByName As String
    Public Overridable Property ConfirmedByName() As String
        Get
            Return _confirmedByName
        End Get
        Set(ByVal value As String)
            If ((Me._confirmedByName Is Nothing) AndAlso (Not (value) Is Nothing)) OrElse ((Not (value) Is Nothing) AndAlso (Not (Me._confirmedByName.Equals(value))) OrElse (value Is Nothing) AndAlso (Not (Me._confirmedByName) Is Nothing)) Then
                Me._confirmedByName = value
                _items = Nothing
                Me.OnPropertyChanged("ConfirmedByName")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _confirmedByUserID As Int64
    Public Overridable Property ConfirmedByUserID() As Int64
        Get
            Return _confirmedByUserID
        End Get
        Set(ByVal value As Int64)
            If ((CObj(Me._confirmedByUserID) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._confirmedByUserID.Equals(value))) OrElse (CObj(value) Is Nothing) AndAlso (Not CObj(Me._confirmedByUserID) Is Nothing)) Then
                Me._confirmedByUserID = value
                _items = Nothing
                Me.OnPropertyChanged("ConfirmedByUserID")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _expectedDeposit As Decimal
    Public Overridable Property ExpectedDeposit() As Decimal
        Get
            Return _expectedDeposit
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value, not scale, so changing ExpectedDeposit from
            ' 10.5 to 10.50 is no change and raises nothing.
            If ((CObj(Me._expectedDeposit) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._expectedDeposit.Equals(value))) OrElse (CObj(value) Is Nothing) AndAlso (Not CObj(Me._expectedDeposit) Is Nothing)) Then
                Me._expectedDeposit = value
                _items = Nothing
                Me.OnPropertyChanged("ExpectedDeposit")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _amountConfirmed As Boolean
    Public Overridable Property AmountConfirmed() As Boolean
        Get
            Return _amountConfirmed
        End Get
        Set(ByVal value As Boolean)
            ' For a Boolean the test reduces to a flip: only True to False or False to True stores
            ' and notifies.
            If ((CObj(Me._amountConfirmed) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._amountConfirmed.Equals(value))) OrElse (CObj(value) Is Nothing) AndAlso (Not CObj(Me._amountConfirmed) Is Nothing)) Then
                Me._amountConfirmed = value
                _items = Nothing
                Me.OnPropertyChanged("AmountConfirmed")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _actualDeposit As Double
    ''' <summary>
    ''' ActualDeposit is a Double while ExpectedDeposit is a Decimal, so comparing the two needs an
    ''' explicit conversion.
    ''' </summary>
    Public Overridable Property ActualDeposit() As Double
        Get
            Return _actualDeposit
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN, so NaN over NaN raises no event. 0.1 + 0.2
            ' gives 0.30000000000000004, which differs from 0.3, so assigning one over the other
            ' does raise an event.
            If ((CObj(Me._actualDeposit) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._actualDeposit.Equals(value))) OrElse (CObj(value) Is Nothing) AndAlso (Not CObj(Me._actualDeposit) Is Nothing)) Then
                Me._actualDeposit = value
                _items = Nothing
                Me.OnPropertyChanged("ActualDeposit")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _comment As String
    Public Overridable Property Comment() As String
        Get
            Return _comment
        End Get
        Set(ByVal value As String)
            If ((Me._comment Is Nothing) AndAlso (Not (value) Is Nothing)) OrElse ((Not (value) Is Nothing) AndAlso (Not (Me._comment.Equals(value))) OrElse (value Is Nothing) AndAlso (Not (Me._comment) Is Nothing)) Then
                Me._comment = value
                _items = Nothing
                Me.OnPropertyChanged("Comment")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _emailSent As Boolean
    Public Overridable Property EmailSent() As Boolean
        Get
            Return _emailSent
        End Get
        Set(ByVal value As Boolean)
            If ((CObj(Me._emailSent) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._emailSent.Equals(value))) OrElse (CObj(value) Is Nothing) AndAlso (Not CObj(Me._emailSent) Is Nothing)) Then
                Me._emailSent = value
                _items = Nothing
                Me.OnPropertyChanged("EmailSent")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionControlInfoID As Int64
    Public Overridable Property TransactionControlInfoID() As Int64
        Get
            Return _transactionControlInfoID
        End Get
        Set(ByVal value As Int64)
            If ((CObj(Me._transactionControlInfoID) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._transactionControlInfoID.Equals(value))) OrElse (CObj(value) Is Nothing) AndAlso (Not CObj(Me._transactionControlInfoID) Is Nothing)) Then
                Me._transactionControlInfoID = value
                _items = Nothing
                Me.OnPropertyChanged("TransactionControlInfoID")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionCashDepositID As Int64
    Public Overridable Property TransactionCashDepositID() As Int64
        Get
            Return _transactionCashDepositID
        End Get
        Set(ByVal value As Int64)
            If ((CObj(Me._transactionCashDepositID) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._transactionCashDepositID.Equals(value))) OrElse (CObj(value) Is Nothing) AndAlso (Not CObj(Me._transactionCashDepositID) Is Nothing)) Then
                Me._transactionCashDepositID = value
                _items = Nothing
                Me.OnPropertyChanged("TransactionCashDepositID")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Int64
    Public Overridable Property EntityID() As Int64
        Get
            Return _entityID
        End Get
        Set(ByVal value As Int64)
            If ((CObj(Me._entityID) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._entityID.Equals(value))) OrElse (CObj(value) Is Nothing) AndAlso (Not CObj(Me._entityID) Is Nothing)) Then
                Me._entityID = value
                _items = Nothing
                Me.OnPropertyChanged("EntityID")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _type As String
    ''' <summary>
    ''' Inside this class the simple name Type refers to this property, which is why
    ''' PropertyInformation spells out System.Type.
    ''' </summary>
    Public Overridable Property Type() As String
        Get
            Return _type
        End Get
        Set(ByVal value As String)
            If ((Me._type Is Nothing) AndAlso (Not (value) Is Nothing)) OrElse ((Not (value) Is Nothing) AndAlso (Not (Me._type.Equals(value))) OrElse (value Is Nothing) AndAlso (Not (Me._type) Is Nothing)) Then
                Me._type = value
                _items = Nothing
                Me.OnPropertyChanged("Type")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _clerkNameSort As String
    ''' <summary>
    ''' Stored on its own: setting ClerkName does not update ClerkNameSort, so callers changing one
    ''' must set the other themselves.
    ''' </summary>
    Public Overridable Property ClerkNameSort() As String
        Get
            Return _clerkNameSort
        End Get
        Set(ByVal value As String)
            If ((Me._clerkNameSort Is Nothing) AndAlso (Not (value) Is Nothing)) OrElse ((Not (value) Is Nothing) AndAlso (Not (Me._clerkNameSort.Equals(value))) OrElse (value Is Nothing) AndAlso (Not (Me._clerkNameSort) Is Nothing)) Then
                Me._clerkNameSort = value
                _items = Nothing
                Me.OnPropertyChanged("ClerkNameSort")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _collected As Boolean
    Public Overridable Property Collected() As Boolean
        Get
            Return _collected
        End Get
        Set(ByVal value As Boolean)
            If ((CObj(Me._collected) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._collected.Equals(value))) OrElse (CObj(value) Is Nothing) AndAlso (Not CObj(Me._collected) Is Nothing)) Then
                Me._collected = value
                _items = Nothing
                Me.OnPropertyChanged("Collected")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _amountCollected As Decimal
    Public Overridable Property AmountCollected() As Decimal
        Get
            Return _amountCollected
        End Get
        Set(ByVal value As Decimal)
            If ((CObj(Me._amountCollected) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._amountCollected.Equals(value))) OrElse (CObj(value) Is Nothing) AndAlso (Not CObj(Me._amountCollected) Is Nothing)) Then
                Me._amountCollected = value
                _items = Nothing
                Me.OnPropertyChanged("AmountCollected")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _variance As Decimal
    Public Overridable Property Variance() As Decimal
        Get
            Return _variance
        End Get
        Set(ByVal value As Decimal)
            ' Variance is stored, not computed from ExpectedDeposit or AmountCollected anywhere in
            ' this class, so a caller changing either amount must set Variance itself.
            If ((CObj(Me._variance) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._variance.Equals(value))) OrElse (CObj(value) Is Nothing) AndAlso (Not CObj(Me._variance) Is Nothing)) Then
                Me._variance = value
                _items = Nothing
                Me.OnPropertyChanged("Variance")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _hOConfirmedByUserID As Int64
    Public Overridable Property HOConfirmedByUserID() As Int64
        Get
            Return _hOConfirmedByUserID
        End Get
        Set(ByVal value As Int64)
            If ((CObj(Me._hOConfirmedByUserID) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._hOConfirmedByUserID.Equals(value))) OrElse (CObj(value) Is Nothing) AndAlso (Not CObj(Me._hOConfirmedByUserID) Is Nothing)) Then
                Me._hOConfirmedByUserID = value
                _items = Nothing
                Me.OnPropertyChanged("HOConfirmedByUserID")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionPettyCashID As Int64
    Public Overridable Property TransactionPettyCashID() As Int64
        Get
            Return _transactionPettyCashID
        End Get
        Set(ByVal value As Int64)
            If ((CObj(Me._transactionPettyCashID) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._transactionPettyCashID.Equals(value))) OrElse (CObj(value) Is Nothing) AndAlso (Not CObj(Me._transactionPettyCashID) Is Nothing)) Then
                Me._transactionPettyCashID = value
                _items = Nothing
                Me.OnPropertyChanged("TransactionPettyCashID")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bankingFloatCountID As Int64
    Public Overridable Property BankingFloatCountID() As Int64
        Get
            Return _bankingFloatCountID
        End Get
        Set(ByVal value As Int64)
            If ((CObj(Me._bankingFloatCountID) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._bankingFloatCountID.Equals(value))) OrElse (CObj(value) Is Nothing) AndAlso (Not CObj(Me._bankingFloatCountID) Is Nothing)) Then
                Me._bankingFloatCountID = value
                _items = Nothing
                Me.OnPropertyChanged("BankingFloatCountID")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bankingType As String
    Public Overridable Property BankingType() As String
        Get
            Return _bankingType
        End Get
        Set(ByVal value As String)
            ' BankingType and TransactionTime fall back to Nothing in every constructor and in
            ' Empty, whereas the dictionary constructor and Empty give the other strings
            ' String.Empty.
            If ((Me._bankingType Is Nothing) AndAlso (Not (value) Is Nothing)) OrElse ((Not (value) Is Nothing) AndAlso (Not (Me._bankingType.Equals(value))) OrElse (value Is Nothing) AndAlso (Not (Me._bankingType) Is Nothing)) Then
                Me._bankingType = value
                _items = Nothing
                Me.OnPropertyChanged("BankingType")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionTime As String
    Public Overridable Property TransactionTime() As String
        Get
            Return _transactionTime
        End Get
        Set(ByVal value As String)
            ' Kept as a string separate from the DateTime fields, so it is compared as exact text
            ' and never parsed here.
            If ((Me._transactionTime Is Nothing) AndAlso (Not (value) Is Nothing)) OrElse ((Not (value) Is Nothing) AndAlso (Not (Me._transactionTime.Equals(value))) OrElse (value Is Nothing) AndAlso (Not (Me._transactionTime) Is Nothing)) Then
                Me._transactionTime = value
                _items = Nothing
                Me.OnPropertyChanged("TransactionTime")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _businessDay As DateTime
    Public Overridable Property BusinessDay() As DateTime
        Get
            Return _businessDay
        End Get
        Set(ByVal value As DateTime)
            If ((CObj(Me._businessDay) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._businessDay.Equals(value))) OrElse (CObj(value) Is Nothing) AndAlso (Not CObj(Me._businessDay) Is Nothing)) Then
                Me._businessDay = value
                _items = Nothing
                Me.OnPropertyChanged("BusinessDay")
            End If
        End Set
    End Property


#End Region

#Region " Constructors "

    ''' <summary>
    ''' Default constructor
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Constructor with initial values
    ''' </summary>
    Public Sub New(ByVal clerkName As String, ByVal bankingTransactionID As Int64, ByVal bankingID As Int64, ByVal transactionDate As DateTime, ByVal periodNo As Integer, ByVal fiscalYear As String, ByVal receiptNo As String, ByVal managerName As String, ByVal confirmedByName As String, ByVal confirmedByUserID As Int64, ByVal expectedDeposit As Decimal, ByVal amountConfirmed As Boolean, ByVal actualDeposit As Double, ByVal comment As String, ByVal emailSent As Boolean, ByVal transactionControlInfoID As Int64, ByVal transactionCashDepositID As Int64, ByVal entityID As Int64, ByVal type As String, ByVal clerkNameSort As String, ByVal collected As Boolean, ByVal amountCollected As Decimal, ByVal variance As Decimal, ByVal hOConfirmedByUserID As Int64, ByVal transactionPettyCashID As Int64, ByVal bankingFloatCountID As Int64, ByVal bankingType As String, ByVal transactionTime As String, ByVal businessDay As DateTime)
        ' Writes the fields directly, bypassing the setters, so no OnPropertyChanged fires during
        ' construction. _items is still Nothing, so Items will be built from these values on first
        ' read. Parameters map one to one, in field order.
        Me._clerkName = clerkName
        Me._bankingTransactionID = bankingTransactionID
        Me._bankingID = bankingID
        Me._transactionDate = transactionDate
        Me._periodNo = periodNo
        Me._fiscalYear = fiscalYear
        Me._receiptNo = receiptNo
        Me._managerName = managerName
        Me._confirmedByName = confirmedByName
        Me._confirmedByUserID = confirmedByUserID
        Me._expectedDeposit = expectedDeposit
        Me._amountConfirmed = amountConfirmed
        Me._actualDeposit = actualDeposit
        Me._comment = comment
        Me._emailSent = emailSent
        Me._transactionControlInfoID = transactionControlInfoID
        Me._transactionCashDepositID = transactionCashDepositID
        Me._entityID = entityID
        Me._type = type
        Me._clerkNameSort = clerkNameSort
        Me._collected = collected
        Me._amountCollected = amountCollected
        Me._variance = variance
        Me._hOConfirmedByUserID = hOConfirmedByUserID
        Me._transactionPettyCashID = transactionPettyCashID
        Me._bankingFloatCountID = bankingFloatCountID
        Me._bankingType = bankingType
        Me._transactionTime = transactionTime
        Me._businessDay = businessDay
    End Sub

    ''' <summary>
    ''' Constructor that reads data from a IDataReader
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' Delegates with closeAfterRead True, so this overload closes the reader after reading one
        ' row. A caller looping over several rows must use the two-argument form with False.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Constructor that reads data from a IDataReader
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        ' Each column is fetched by its literal name, with a fallback as the third argument:
        ' Nothing for strings, MinValue for numbers, False for flags and MxConstants.DATETIME_NULL
        ' for dates. This constructor calls no Read itself, so the reader must already be
        ' positioned on the wanted row.
        _clerkName = DataHelper.TryGetValueFromReader(reader, "ClerkName", CType(Nothing, String))
        _bankingTransactionID = DataHelper.TryGetValueFromReader(reader, "BankingTransactionID", Int64.MinValue)
        _bankingID = DataHelper.TryGetValueFromReader(reader, "BankingID", Int64.MinValue)
        _transactionDate = DataHelper.TryGetValueFromReader(reader, "TransactionDate", MxConstants.DATETIME_NULL)
        _periodNo = DataHelper.TryGetValueFromReader(reader, "PeriodNo", Integer.MinValue)
        _fiscalYear = DataHelper.TryGetValueFromReader(reader, "FiscalYear", CType(Nothing, String))
        _receiptNo = DataHelper.TryGetValueFromReader(reader, "ReceiptNo", CType(Nothing, String))
        _managerName = DataHelper.TryGetValueFromReader(reader, "ManagerName", CType(Nothing, String))
        _confirmedByName = DataHelper.TryGetValueFromReader(reader, "ConfirmedByName", CType(Nothing, String))
        _confirmedByUserID = DataHelper.TryGetValueFromReader(reader, "ConfirmedByUserID", Int64.MinValue)
        ' Decimal.MinValue is the fallback here and in Empty for all three Decimal amounts, so
        ' arithmetic over them has to exclude that value first or the result is meaningless.
        _expectedDeposit = DataHelper.TryGetValueFromReader(reader, "ExpectedDeposit", Decimal.MinValue)
        _amountConfirmed = DataHelper.TryGetValueFromReader(reader, "AmountConfirmed", False)
        ' Double.MinValue is the fallback for the Double amount, matching the value Empty assigns.
        _actualDeposit = DataHelper.TryGetValueFromReader(reader, "ActualDeposit", Double.MinValue)
        _comment = DataHelper.TryGetValueFromReader(reader, "Comment", CType(Nothing, String))
        _emailSent = DataHelper.TryGetValueFromReader(reader, "EmailSent", False)
        _transactionControlInfoID = DataHelper.TryGetValueFromReader(reader, "TransactionControlInfoID", Int64.MinValue)
        _transactionCashDepositID = DataHelper.TryGetValueFromReader(reader, "TransactionCashDepositID", Int64.MinValue)
        _entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", Int64.MinValue)
        _type = DataHelper.TryGetValueFromReader(reader, "Type", CType(Nothing, String))
        _clerkNameSort = DataHelper.TryGetValueFromReader(reader, "ClerkNameSort", CType(Nothing, String))
        _collected = DataHelper.TryGetValueFromReader(reader, "Collected", False)
        _amountCollected = DataHelper.TryGetValueFromReader(reader, "AmountCollected", Decimal.MinValue)
        _variance = DataHelper.TryGetValueFromReader(reader, "Variance", Decimal.MinValue)
        _hOConfirmedByUserID = DataHelper.TryGetValueFromReader(reader, "HOConfirmedByUserID", Int64.MinValue)
        _transactionPettyCashID = DataHelper.TryGetValueFromReader(reader, "TransactionPettyCashID", Int64.MinValue)
        _bankingFloatCountID = DataHelper.TryGetValueFromReader(reader, "BankingFloatCountID", Int64.MinValue)
        _bankingType = DataHelper.TryGetValueFromReader(reader, "BankingType", CType(Nothing, String))
        _transactionTime = DataHelper.TryGetValueFromReader(reader, "TransactionTime", CType(Nothing, String))
        _businessDay = DataHelper.TryGetValueFromReader(reader, "BusinessDay", MxConstants.DATETIME_NULL)

        ' Closing happens only after all 29 columns are read; with closeAfterRead False the caller
        ' keeps ownership of the reader and must close it.
        If closeAfterRead Then
            reader.Close()
        End If

    End Sub

    ''' <summary>
    ''' Constructor that reads data from dictionary
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        ' Unlike the reader constructor, most strings here fall back to String.Empty while
        ' BankingType and TransactionTime fall back to Nothing, so code testing for a missing
        ' value must allow for both.
        _clerkName = DataHelper.TryGetValueFromDictionary(dictionary, "ClerkName", String.Empty)
        _bankingTransactionID = DataHelper.TryGetValueFromDictionary(dictionary, "BankingTransactionID", Int64.MinValue)
        _bankingID = DataHelper.TryGetValueFromDictionary(dictionary, "BankingID", Int64.MinValue)
        _transactionDate = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionDate", MxConstants.DATETIME_NULL)
        _periodNo = DataHelper.TryGetValueFromDictionary(dictionary, "PeriodNo", Integer.MinValue)
        _fiscalYear = DataHelper.TryGetValueFromDictionary(dictionary, "FiscalYear", String.Empty)
        _receiptNo = DataHelper.TryGetValueFromDictionary(dictionary, "ReceiptNo", String.Empty)
        _managerName = DataHelper.TryGetValueFromDictionary(dictionary, "ManagerName", String.Empty)
        _confirmedByName = DataHelper.TryGetValueFromDictionary(dictionary, "ConfirmedByName", String.Empty)
        _confirmedByUserID = DataHelper.TryGetValueFromDictionary(dictionary, "ConfirmedByUserID", Int64.MinValue)
        _expectedDeposit = DataHelper.TryGetValueFromDictionary(dictionary, "ExpectedDeposit", Decimal.MinValue)
        _amountConfirmed = DataHelper.TryGetValueFromDictionary(dictionary, "AmountConfirmed", False)
        _actualDeposit = DataHelper.TryGetValueFromDictionary(dictionary, "ActualDeposit", Double.MinValue)
        _comment = DataHelper.TryGetValueFromDictionary(dictionary, "Comment", String.Empty)
        _emailSent = DataHelper.TryGetValueFromDictionary(dictionary, "EmailSent", False)
        _transactionControlInfoID = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionControlInfoID", Int64.MinValue)
        _transactionCashDepositID = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionCashDepositID", Int64.MinValue)
        _entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", Int64.MinValue)
        _type = DataHelper.TryGetValueFromDictionary(dictionary, "Type", String.Empty)
        _clerkNameSort = DataHelper.TryGetValueFromDictionary(dictionary, "ClerkNameSort", String.Empty)
        _collected = DataHelper.TryGetValueFromDictionary(dictionary, "Collected", False)
        _amountCollected = DataHelper.TryGetValueFromDictionary(dictionary, "AmountCollected", Decimal.MinValue)
        _variance = DataHelper.TryGetValueFromDictionary(dictionary, "Variance", Decimal.MinValue)
        _hOConfirmedByUserID = DataHelper.TryGetValueFromDictionary(dictionary, "HOConfirmedByUserID", Int64.MinValue)
        _transactionPettyCashID = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionPettyCashID", Int64.MinValue)
        _bankingFloatCountID = DataHelper.TryGetValueFromDictionary(dictionary, "BankingFloatCountID", Int64.MinValue)
        _bankingType = DataHelper.TryGetValueFromDictionary(dictionary, "BankingType", CType(Nothing, String))
        _transactionTime = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionTime", CType(Nothing, String))
        _businessDay = DataHelper.TryGetValueFromDictionary(dictionary, "BusinessDay", MxConstants.DATETIME_NULL)

    End Sub

    ''' <summary>
    ''' Copy Constructor
    ''' </summary>
    ''' <param name="source"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal source As BankingTransaction)
        ' Goes through the setters, so every value that differs from the new instance's defaults
        ' (Nothing, 0, False, default DateTime) raises OnPropertyChanged and clears _items. A
        ' source PeriodNo of Integer.MinValue fires an event, while a source EmailSent of False
        ' does not. A Nothing source throws NullReferenceException here.
        ClerkName = source.ClerkName
        BankingTransactionID = source.BankingTransactionID
        BankingID = source.BankingID
        TransactionDate = source.TransactionDate
        PeriodNo = source.PeriodNo
        FiscalYear = source.FiscalYear
        ReceiptNo = source.ReceiptNo
        ManagerName = source.ManagerName
        ConfirmedByName = source.ConfirmedByName
        ConfirmedByUserID = source.ConfirmedByUserID
        ExpectedDeposit = source.ExpectedDeposit
        AmountConfirmed = source.AmountConfirmed
        ActualDeposit = source.ActualDeposit
        Comment = source.Comment
        EmailSent = source.EmailSent
        TransactionControlInfoID = source.TransactionControlInfoID
        TransactionCashDepositID = source.TransactionCashDepositID
        EntityID = source.EntityID
        Type = source.Type
        ClerkNameSort = source.ClerkNameSort
        Collected = source.Collected
        AmountCollected = source.AmountCollected
        Variance = source.Variance
        HOConfirmedByUserID = source.HOConfirmedByUserID
        TransactionPettyCashID = source.TransactionPettyCashID
        BankingFloatCountID = source.BankingFloatCountID
        BankingType = source.BankingType
        TransactionTime = source.TransactionTime
        BusinessDay = source.BusinessDay
    End Sub

#End Region

#Region " Items "

    ''' <summary>
    ''' Lazily built cache of the field values keyed by property name; Nothing means never built or
    ''' invalidated, and every setter resets it to Nothing.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)

    ''' <summary>
    ''' XmlIgnore keeps this derived dictionary out of XML serialization, so only the individual
    ''' properties are written.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilt only on first access or after a setter cleared it. Value-type fields are
            ' boxed copies, so writing into the dictionary never changes a field.
            If _items Is Nothing Then

                ' Initialze dictionary
                _items = New Generic.Dictionary(Of String, Object)

                ' Add available items to dictionary
                _items.Add("ClerkName", _clerkName)
                ' Dictionary.Add throws ArgumentException on a duplicate key, so each new property
                ' needs its own distinct key here. These keys are the names ToString looks up.
                _items.Add("BankingTransactionID", _bankingTransactionID)
                _items.Add("BankingID", _bankingID)
                _items.Add("TransactionDate", _transactionDate)
                _items.Add("PeriodNo", _periodNo)
                _items.Add("FiscalYear", _fiscalYear)
                _items.Add("ReceiptNo", _receiptNo)
                _items.Add("ManagerName", _managerName)
                _items.Add("ConfirmedByName", _confirmedByName)
                _items.Add("ConfirmedByUserID", _confirmedByUserID)
                _items.Add("ExpectedDeposit", _expectedDeposit)
                _items.Add("AmountConfirmed", _amountConfirmed)
                _items.Add("ActualDeposit", _actualDeposit)
                _items.Add("Comment", _comment)
                _items.Add("EmailSent", _emailSent)
                _items.Add("TransactionControlInfoID", _transactionControlInfoID)
                _items.Add("TransactionCashDepositID", _transactionCashDepositID)
                _items.Add("EntityID", _entityID)
                _items.Add("Type", _type)
                _items.Add("ClerkNameSort", _clerkNameSort)
                _items.Add("Collected", _collected)
                _items.Add("AmountCollected", _amountCollected)
                _items.Add("Variance", _variance)
                _items.Add("HOConfirmedByUserID", _hOConfirmedByUserID)
                _items.Add("TransactionPettyCashID", _transactionPettyCashID)
                _items.Add("BankingFloatCountID", _bankingFloatCountID)
                _items.Add("BankingType", _bankingType)
                _items.Add("TransactionTime", _transactionTime)
                ' Every name ToString reads must be added here, because Item throws
                ' KeyNotFoundException for a key that is missing.
                _items.Add("BusinessDay", _businessDay)


            End If

            ' Returns the cached dictionary itself, not a copy, so entries a caller changes appear
            ' in ToString until the next setter call forces a rebuild.
            Return _items

        End Get

    End Property

#End Region

#Region " Empty "

    ''' <summary>
    ''' Shared by the whole type, so there is one Empty object for all callers.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As BankingTransaction
    ''' <summary>
    ''' Returns an empty BankingTransaction which is an instance whose and properties are set 
    ''' to their empty values.
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As BankingTransaction
        Get
            ' Built once on first access and reused afterwards; every caller receives the same
            ' object, so a property set on it is seen by all later readers of Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New BankingTransaction
                With emptyInstance
                    ' Set through the setters: ClerkName goes from Nothing to String.Empty, which
                    ' counts as a change and raises an event on this fresh instance.
                    .ClerkName = String.Empty
                    .BankingTransactionID = Int64.MinValue
                    .BankingID = Int64.MinValue
                    .TransactionDate = MxConstants.DATETIME_NULL
                    .PeriodNo = Integer.MinValue
                    .FiscalYear = String.Empty
                    .ReceiptNo = String.Empty
                    .ManagerName = String.Empty
                    .ConfirmedByName = String.Empty
                    .ConfirmedByUserID = Int64.MinValue
                    .ExpectedDeposit = Decimal.MinValue
                    .AmountConfirmed = False
                    .ActualDeposit = Double.MinValue
                    .Comment = String.Empty
                    .EmailSent = False
                    .TransactionControlInfoID = Int64.MinValue
                    .TransactionCashDepositID = Int64.MinValue
                    .EntityID = Int64.MinValue
                    .Type = String.Empty
                    .ClerkNameSort = String.Empty
                    .Collected = False
                    .AmountCollected = Decimal.MinValue
                    .Variance = Decimal.MinValue
                    .HOConfirmedByUserID = Int64.MinValue
                    .TransactionPettyCashID = Int64.MinValue
                    .BankingFloatCountID = Int64.MinValue
                    ' These two fields are already Nothing on a new instance, so these assignments
                    ' change nothing and raise no event.
                    .BankingType = CType(Nothing, String)
                    .TransactionTime = CType(Nothing, String)
                    .BusinessDay = MxConstants.DATETIME_NULL
                End With
                ' Assigned only after the With block, so _empty holds a fully filled instance once
                ' set.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property 'Empty

#End Region

    ''' <summary>
    ''' Builds a one-line dump by reading Items, which first rebuilds the cache if a setter cleared
    ''' it.
    ''' </summary>
    Public Overrides Function ToString() As String

        Dim sb As New System.Text.StringBuilder

        sb.Append("[BankingTransaction:")
        ' If(x, "null") substitutes "null" only when the entry is Nothing, which only string
        ' fields can be. An empty string prints as ''. The "{1:}" item uses each value's default
        ' formatting, so dates and decimals follow the current culture. Example: a ClerkName of
        ' Nothing prints ClerkName='null', while Empty prints ClerkName=''.
        sb.AppendFormat(" {0}='{1:}'", "ClerkName", If(Items.Item("ClerkName"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "BankingTransactionID", If(Items.Item("BankingTransactionID"), "null"))
        ' Fallback numbers print unchanged, so Int64.MinValue appears as -9223372036854775808.
        sb.AppendFormat(" {0}='{1:}'", "BankingID", If(Items.Item("BankingID"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "TransactionDate", If(Items.Item("TransactionDate"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "PeriodNo", If(Items.Item("PeriodNo"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "FiscalYear", If(Items.Item("FiscalYear"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "ReceiptNo", If(Items.Item("ReceiptNo"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "ManagerName", If(Items.Item("ManagerName"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "ConfirmedByName", If(Items.Item("ConfirmedByName"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "ConfirmedByUserID", If(Items.Item("ConfirmedByUserID"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "ExpectedDeposit", If(Items.Item("ExpectedDeposit"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "AmountConfirmed", If(Items.Item("AmountConfirmed"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "ActualDeposit", If(Items.Item("ActualDeposit"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "Comment", If(Items.Item("Comment"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "EmailSent", If(Items.Item("EmailSent"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "TransactionControlInfoID", If(Items.Item("TransactionControlInfoID"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "TransactionCashDepositID", If(Items.Item("TransactionCashDepositID"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "EntityID", If(Items.Item("EntityID"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "Type", If(Items.Item("Type"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "ClerkNameSort", If(Items.Item("ClerkNameSort"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "Collected", If(Items.Item("Collected"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "AmountCollected", If(Items.Item("AmountCollected"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "Variance", If(Items.Item("Variance"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "HOConfirmedByUserID", If(Items.Item("HOConfirmedByUserID"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "TransactionPettyCashID", If(Items.Item("TransactionPettyCashID"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "BankingFloatCountID", If(Items.Item("BankingFloatCountID"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "BankingType", If(Items.Item("BankingType"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "TransactionTime", If(Items.Item("TransactionTime"), "null"))
        sb.AppendFormat(" {0}='{1:}'", "BusinessDay", If(Items.Item("BusinessDay"), "null"))
        sb.Append("]")

        ' Example result for Empty: "[BankingTransaction: ClerkName=''
        ' BankingTransactionID='-9223372036854775808' ... ]", with a space before each pair and
        ' the bracket right after the last one.
        Return sb.ToString()

    End Function

    ''' <summary>
    ''' Builds a new collection on every call, holding one PropertyInfo per property in field order.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim coll As New PropertyInfoCollection
        ' Written as System.Type because the class's own Type property would otherwise be found
        ' first by that name.
        Dim entityType As System.Type = GetType(BankingTransaction)

        ' GetProperty looks up a public property by exact, case-sensitive name and returns Nothing
        ' when none matches. Renaming a property without updating its string here puts Nothing
        ' into the collection.
        coll.Add(entityType.GetProperty("ClerkName"))
        coll.Add(entityType.GetProperty("BankingTransactionID"))
        coll.Add(entityType.GetProperty("BankingID"))
        coll.Add(entityType.GetProperty("TransactionDate"))
        coll.Add(entityType.GetProperty("PeriodNo"))
        coll.Add(entityType.GetProperty("FiscalYear"))
        coll.Add(entityType.GetProperty("ReceiptNo"))
        coll.Add(entityType.GetProperty("ManagerName"))
        coll.Add(entityType.GetProperty("ConfirmedByName"))
        coll.Add(entityType.GetProperty("ConfirmedByUserID"))
        coll.Add(entityType.GetProperty("ExpectedDeposit"))
        coll.Add(entityType.GetProperty("AmountConfirmed"))
        coll.Add(entityType.GetProperty("ActualDeposit"))
        coll.Add(entityType.GetProperty("Comment"))
        coll.Add(entityType.GetProperty("EmailSent"))
        coll.Add(entityType.GetProperty("TransactionControlInfoID"))
        coll.Add(entityType.GetProperty("TransactionCashDepositID"))
        coll.Add(entityType.GetProperty("EntityID"))
        coll.Add(entityType.GetProperty("Type"))
        coll.Add(entityType.GetProperty("ClerkNameSort"))
        coll.Add(entityType.GetProperty("Collected"))
        coll.Add(entityType.GetProperty("AmountCollected"))
        coll.Add(entityType.GetProperty("Variance"))
        coll.Add(entityType.GetProperty("HOConfirmedByUserID"))
        coll.Add(entityType.GetProperty("TransactionPettyCashID"))
        coll.Add(entityType.GetProperty("BankingFloatCountID"))
        coll.Add(entityType.GetProperty("BankingType"))
        coll.Add(entityType.GetProperty("TransactionTime"))
        coll.Add(entityType.GetProperty("BusinessDay"))

        Return coll
    End Function

    ''' <summary>
    ''' Returns the same 29-entry list as PropertyInformation, newly built on each call, so the
    ''' properties mapped from a reader are exactly those listed there.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

        Return PropertyInformation()

    End Function

End Class
