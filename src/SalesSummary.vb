' Holds one summary of sales, tender and banking amounts, and can be built from a DataRow, an
' IDataReader, an IDictionary, another instance or a full argument list. Two instances can also be
' added field by field with the + operator. The row, reader, dictionary and full-argument
' constructors write the private fields directly, while the clone constructor, the shared Zero and
' Empty instances and the + operator go through the property setters. Each setter stores a value
' only when it differs from the current one, then drops the cached Items dictionary and raises the
' inherited change notification, so the next read of Items rebuilds it from the fields.
' IsNonPolled and IsAdustment read and write POSTransactionID against negative marker constants,
' and Items, FieldInfo and PropertyInformation list the same 29 properties in the same order.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

''' <summary>
''' Serializable marks every instance field for runtime serialization, and that includes the cached
''' _items dictionary, which carries no NonSerialized attribute. OnPropertyChanged, called by each
''' setter, and the Items property it overrides both come from the base class.
''' </summary>
<Serializable()> Public Class SalesSummary
    Inherits Brinofen.Common.Domain.EntityBase

#Region " Constants "
    ''' <summary>
    ''' These markers live in POSTransactionID itself. New() sets that field to 0, and the row,
    ''' reader and dictionary constructors pass 0 as its default, so a record carries one of these
    ''' negatives only when the source data, a constructor argument or a setter puts it there.
    ''' </summary>
    Public Const NonPolledIndicator As Int64 = -2
    Public Const AdjustmentIndicator As Int64 = -1
    ''' <summary>
    ''' -3 and -4 share the field with -1 and -2. Because each marker is a distinct value of the one
    ''' ID, a record can carry at most one of the four at a time, and carrying any marker replaces a
    ''' real source ID.
    ''' </summary>
    Public Const ImportAdjustmentIndicator As Int64 = -3
    Public Const AdjustmentVoidIndicator As Int64 = -4
#End Region

    ''' <summary>
    ''' Has no backing field and always returns zero. It is absent from Items, FieldInfo and
    ''' PropertyInformation, the + operator does not sum it, and the clone constructor does not copy
    ''' it.
    ''' </summary>
    Public ReadOnly Property Other() As Decimal
        Get
            Return [Decimal].Zero
        End Get
    End Property

#Region " Property - IsNonPolled "
    ''' <summary>
    ''' Reads True only while POSTransactionID is exactly -2. Any real ID, 0, or one of the other
    ''' three markers reads False.
    ''' </summary>
    Public Property IsNonPolled() As Boolean
        Get
            Return Me.POSTransactionID = NonPolledIndicator
        End Get
        Set(ByVal value As Boolean)
            ' Assigning True overwrites whatever ID was stored, so a record at -1 becomes
            ' non-polled and IsAdustment turns False. Assigning False is ignored and leaves the ID
            ' as it was, so this setter cannot clear the mark. The write goes through the
            ' POSTransactionID setter, so the notification raised names POSTransactionID, not
            ' IsNonPolled.
            If value Then Me.POSTransactionID = NonPolledIndicator
        End Set
    End Property
#End Region

#Region " Property - IsAdustment "
    Public Property IsAdustment() As Boolean
        Get
            ' Every other ID, including the -3 and -4 markers, reads False here.
            Return Me.POSTransactionID = AdjustmentIndicator
        End Get
        Set(ByVal value As Boolean)
            ' Example: with ID 12345, assigning True stores -1 and the original ID is lost from
            ' this object; assigning False does nothing. If the ID is already -1, the
            ' POSTransactionID setter sees no change and raises no notification.
            If value Then Me.POSTransactionID = AdjustmentIndicator
        End Set
    End Property
#End Region

#Region " Property - Zero "
    ''' <summary>
    ''' Backing store for the shared Zero instance. It stays Nothing until Zero is first read.
    ''' </summary>
    Private Shared _zero As SalesSummary
    Public Shared ReadOnly Property Zero() As SalesSummary
        Get
            ' The instance is created once and every caller gets the same object. Changing one of
            ' its properties therefore changes what every later reader of Zero sees. The +
            ' operator never alters its operands, so using Zero as the start of a running total
            ' leaves it intact.
            If _zero Is Nothing Then
                _zero = New SalesSummary
                ' New() and the field defaults already leave every amount and count at zero, so
                ' each of these setters finds an equal value and neither stores anything nor
                ' notifies. The list matches the fields that + sums, except Discounts, which New()
                ' zeroes. Entity, Weekday and Adjustment stay Nothing, and SalesSummaryDate keeps
                ' the default Date.
                With _zero
                    .GrossSales = Decimal.Zero
                    .Tax = Decimal.Zero
                    .NetSales = Decimal.Zero
                    .CashDrops = Decimal.Zero
                    .Cards = Decimal.Zero
                    .Vouchers = Decimal.Zero
                    .VoucherCheques = Decimal.Zero
                    .PettyCash = Decimal.Zero
                    .CashOut = Decimal.Zero
                    .Difference = Decimal.Zero
                    .Rebank = Decimal.Zero
                    .SpecialDeposits = Decimal.Zero
                    .TotalBanked = Decimal.Zero
                    .CustomerCount = 0
                    .CustomerCount_2 = 0
                    .PMBanking = Decimal.Zero
                    .AMBanking = Decimal.Zero
                    .Banking = Decimal.Zero
                    .BankingDifference = Decimal.Zero
                    .Cheques = Decimal.Zero
                    .NonSales = Decimal.Zero
                    .PaidIn = Decimal.Zero
                End With
            End If

            Return _zero
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Builds a new instance whose 23 amounts and counts are the sums of the two operands'. Entity,
    ''' IsAdjusted, SalesSummaryDate, POSTransactionID, Weekday and Adjustment are not carried over
    ''' and keep New()'s values: Nothing, False, the default Date and 0. Neither operand is changed.
    ''' A Nothing operand throws NullReferenceException on the first member read.
    ''' </summary>
    Public Shared Operator +(ByVal a As SalesSummary, ByVal b As SalesSummary) As SalesSummary
        ' The result starts at zero and each sum is written through its setter. Any nonzero total
        ' therefore raises a change notification on the new object before it is returned, and a
        ' running total such as total = total + day allocates a new instance at each step.
        Dim result As New SalesSummary
        With result
            ' Example: GrossSales of 120.50 and 79.50 give 200.00. Decimal addition throws
            ' OverflowException when the sum leaves Decimal's range. Adding two records that both
            ' hold the Decimal.MinValue default, such as Empty + Empty, fails here on the first
            ' line.
            .GrossSales = a.GrossSales + b.GrossSales
            .Tax = a.Tax + b.Tax
            .Discounts = a.Discounts + b.Discounts
            .NetSales = a.NetSales + b.NetSales
            .CashDrops = a.CashDrops + b.CashDrops
            .Cards = a.Cards + b.Cards
            .Vouchers = a.Vouchers + b.Vouchers
            .VoucherCheques = a.VoucherCheques + b.VoucherCheques
            .PettyCash = a.PettyCash + b.PettyCash
            .CashOut = a.CashOut + b.CashOut
            .Difference = a.Difference + b.Difference
            .Rebank = a.Rebank + b.Rebank
            .SpecialDeposits = a.SpecialDeposits + b.SpecialDeposits
            .TotalBanked = a.TotalBanked + b.TotalBanked
            ' The counts are Int32. With Visual Basic's default overflow checking, adding two
            ' Int32.MinValue defaults throws OverflowException rather than wrapping around.
            .CustomerCount = a.CustomerCount + b.CustomerCount
            .CustomerCount_2 = a.CustomerCount_2 + b.CustomerCount_2
            .PMBanking = a.PMBanking + b.PMBanking
            .AMBanking = a.AMBanking + b.AMBanking
            .Banking = a.Banking + b.Banking
            .BankingDifference = a.BankingDifference + b.BankingDifference
            .Cheques = a.Cheques + b.Cheques
            .NonSales = a.NonSales + b.NonSales
            .PaidIn = a.PaidIn + b.PaidIn
        End With
        Return result
    End Operator

    ''' <summary>
    ''' These five fields are exactly the ones that every data-source constructor and Empty default
    ''' to zero rather than to a minimum value: Discounts, NonSales, Cheques, POSTransactionID and
    ''' PaidIn. All other fields keep their type defaults: 0 for numbers, Nothing for strings, False
    ''' and the default Date. The other constructors either chain here first or repeat these lines.
    ''' </summary>
    Public Sub New()
        Me._discounts = 0
        Me._nonSales = 0
        Me._cheques = 0
        Me._pOSTransactionID = 0
        Me._paidIn = 0
    End Sub

#Region " Constructor - Full Property "
    ''' <summary>
    ''' Assigns every field directly, bypassing the setters, so no change notification is raised and
    ''' _items stays Nothing until Items is first read. The arguments are positional and most are
    ''' Decimal, so two swapped amounts still compile. nonSales comes after netSales, and
    ''' pOSTransactionID precedes paidIn. isAdjusted is stored in its own field, so IsAdustment
    ''' depends only on the pOSTransactionID argument.
    ''' </summary>
    Public Sub New(ByVal entity As String, ByVal isAdjusted As Boolean, ByVal salesSummaryDate As Date, ByVal grossSales As Decimal, ByVal tax As Decimal, ByVal discounts As Decimal, ByVal netSales As Decimal, ByVal nonSales As Decimal, ByVal cashDrops As Decimal, ByVal cards As Decimal, ByVal vouchers As Decimal, ByVal voucherCheques As Decimal, ByVal pettyCash As Decimal, ByVal cashOut As Decimal, ByVal difference As Decimal, ByVal rebank As Decimal, ByVal specialDeposits As Decimal, ByVal totalBanked As Decimal, ByVal customerCount As Int32, ByVal customerCount_2 As Int32, ByVal pMBanking As Decimal, ByVal aMBanking As Decimal, ByVal banking As Decimal, ByVal bankingDifference As Decimal, ByVal cheques As Decimal, ByVal pOSTransactionID As Int64, ByVal paidIn As Decimal, ByVal weekday As String, ByVal adjustment As String)
        ' These five writes repeat New() and are overwritten by the arguments a few lines below.
        Me._discounts = 0
        Me._nonSales = 0
        Me._cheques = 0
        Me._pOSTransactionID = 0
        Me._paidIn = 0
        Me._entity = entity
        Me._isAdjusted = isAdjusted
        Me._salesSummaryDate = salesSummaryDate
        Me._grossSales = grossSales
        Me._tax = tax
        Me._discounts = discounts
        Me._netSales = netSales
        Me._nonSales = nonSales
        Me._cashDrops = cashDrops
        Me._cards = cards
        Me._vouchers = vouchers
        Me._voucherCheques = voucherCheques
        Me._pettyCash = pettyCash
        Me._cashOut = cashOut
        Me._difference = difference
        Me._rebank = rebank
        Me._specialDeposits = specialDeposits
        Me._totalBanked = totalBanked
        Me._customerCount = customerCount
        Me._customerCount_2 = customerCount_2
        Me._pMBanking = pMBanking
        Me._aMBanking = aMBanking
        Me._banking = banking
        Me._bankingDifference = bankingDifference
        Me._cheques = cheques
        Me._pOSTransactionID = pOSTransactionID
        Me._paidIn = paidIn
        Me._weekday = weekday
        Me._adjustment = adjustment
    End Sub
#End Region

#Region " Generated Constructors and Clone "
    '**************************************************************************************************************************
    '**************************************************************************************************************************
    '**************************************************************************************************************************
    '** BEGIN GENERATED CODE
    '** !!! DO NOT ALTER THIS CODE FRAGMENT BY HAND -- USE THE CODE GENERATOR !!!

#Region " Constructors "

#Region " Constructor - DataRow "
    ''' <summary>
    ''' Chains to New() and then writes each field directly, so no notification is raised. The value
    ''' passed for each column is the same value Empty assigns to that property, except for Entity,
    ''' Weekday and Adjustment: this constructor passes Nothing for those, while Empty and the
    ''' dictionary constructor use String.Empty.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        Me.New()

        Me._entity = MxDataUtility.TryGetValueFromRow(row, "Entity", CType(Nothing, String))
        ' CType(Nothing, Boolean) evaluates to False, so this is the same default the dictionary
        ' constructor spells out as False.
        Me._isAdjusted = MxDataUtility.TryGetValueFromRow(row, "IsAdjusted", CType(Nothing, Boolean))
        Me._salesSummaryDate = MxDataUtility.TryGetValueFromRow(row, "SalesSummaryDate", MxConstants.DATETIME_NULL)
        ' Most amounts pass Decimal.MinValue. Discounts, NonSales, Cheques and PaidIn pass
        ' Decimal.Zero instead, and POSTransactionID passes 0, so a test against Decimal.MinValue
        ' cannot single out those five.
        Me._grossSales = MxDataUtility.TryGetValueFromRow(row, "GrossSales", [Decimal].MinValue)
        Me._tax = MxDataUtility.TryGetValueFromRow(row, "Tax", [Decimal].MinValue)
        Me._discounts = MxDataUtility.TryGetValueFromRow(row, "Discounts", [Decimal].Zero)
        Me._netSales = MxDataUtility.TryGetValueFromRow(row, "NetSales", [Decimal].MinValue)
        Me._nonSales = MxDataUtility.TryGetValueFromRow(row, "NonSales", [Decimal].Zero)
        Me._cashDrops = MxDataUtility.TryGetValueFromRow(row, "CashDrops", [Decimal].MinValue)
        Me._cards = MxDataUtility.TryGetValueFromRow(row, "Cards", [Decimal].MinValue)
        Me._vouchers = MxDataUtility.TryGetValueFromRow(row, "Vouchers", [Decimal].MinValue)
        Me._voucherCheques = MxDataUtility.TryGetValueFromRow(row, "VoucherCheques", [Decimal].MinValue)
        Me._pettyCash = MxDataUtility.TryGetValueFromRow(row, "PettyCash", [Decimal].MinValue)
        Me._cashOut = MxDataUtility.TryGetValueFromRow(row, "CashOut", [Decimal].MinValue)
        Me._difference = MxDataUtility.TryGetValueFromRow(row, "Difference", [Decimal].MinValue)
        Me._rebank = MxDataUtility.TryGetValueFromRow(row, "Rebank", [Decimal].MinValue)
        Me._specialDeposits = MxDataUtility.TryGetValueFromRow(row, "SpecialDeposits", [Decimal].MinValue)
        Me._totalBanked = MxDataUtility.TryGetValueFromRow(row, "TotalBanked", [Decimal].MinValue)
        Me._customerCount = MxDataUtility.TryGetValueFromRow(row, "CustomerCount", Int32.MinValue)
        Me._customerCount_2 = MxDataUtility.TryGetValueFromRow(row, "CustomerCount_2", Int32.MinValue)
        Me._pMBanking = MxDataUtility.TryGetValueFromRow(row, "PMBanking", [Decimal].MinValue)
        Me._aMBanking = MxDataUtility.TryGetValueFromRow(row, "AMBanking", [Decimal].MinValue)
        Me._banking = MxDataUtility.TryGetValueFromRow(row, "Banking", [Decimal].MinValue)
        Me._bankingDifference = MxDataUtility.TryGetValueFromRow(row, "BankingDifference", [Decimal].MinValue)
        Me._cheques = MxDataUtility.TryGetValueFromRow(row, "Cheques", [Decimal].Zero)
        ' CType(0, Int64) types the default as Int64 to match _pOSTransactionID. A bare 0 literal
        ' would be an Int32.
        Me._pOSTransactionID = MxDataUtility.TryGetValueFromRow(row, "POSTransactionID", CType(0, Int64))
        Me._paidIn = MxDataUtility.TryGetValueFromRow(row, "PaidIn", [Decimal].Zero)
        Me._weekday = MxDataUtility.TryGetValueFromRow(row, "Weekday", CType(Nothing, String))
        Me._adjustment = MxDataUtility.TryGetValueFromRow(row, "Adjustment", CType(Nothing, String))
    End Sub
#End Region

#Region " Constructor - DataReader "
    ''' <summary>
    ''' Delegates with closeAfterRead set to True, so the reader is closed once this record's values
    ''' are taken. Use the two-argument form with False to build one instance per row from the same
    ''' reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Column names, defaults and field order match the DataRow constructor line for line. Like it,
    ''' this writes the fields directly and raises no notifications.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Me.New()

        Me._entity = MxDataUtility.TryGetValueFromReader(reader, "Entity", CType(Nothing, String))
        Me._isAdjusted = MxDataUtility.TryGetValueFromReader(reader, "IsAdjusted", CType(Nothing, Boolean))
        Me._salesSummaryDate = MxDataUtility.TryGetValueFromReader(reader, "SalesSummaryDate", MxConstants.DATETIME_NULL)
        Me._grossSales = MxDataUtility.TryGetValueFromReader(reader, "GrossSales", [Decimal].MinValue)
        Me._tax = MxDataUtility.TryGetValueFromReader(reader, "Tax", [Decimal].MinValue)
        Me._discounts = MxDataUtility.TryGetValueFromReader(reader, "Discounts", [Decimal].Zero)
        Me._netSales = MxDataUtility.TryGetValueFromReader(reader, "NetSales", [Decimal].MinValue)
        Me._nonSales = MxDataUtility.TryGetValueFromReader(reader, "NonSales", [Decimal].Zero)
        Me._cashDrops = MxDataUtility.TryGetValueFromReader(reader, "CashDrops", [Decimal].MinValue)
        Me._cards = MxDataUtility.TryGetValueFromReader(reader, "Cards", [Decimal].MinValue)
        Me._vouchers = MxDataUtility.TryGetValueFromReader(reader, "Vouchers", [Decimal].MinValue)
        Me._voucherCheques = MxDataUtility.TryGetValueFromReader(reader, "VoucherCheques", [Decimal].MinValue)
        Me._pettyCash = MxDataUtility.TryGetValueFromReader(reader, "PettyCash", [Decimal].MinValue)
        Me._cashOut = MxDataUtility.TryGetValueFromReader(reader, "CashOut", [Decimal].MinValue)
        Me._difference = MxDataUtility.TryGetValueFromReader(reader, "Difference", [Decimal].MinValue)
        Me._rebank = MxDataUtility.TryGetValueFromReader(reader, "Rebank", [Decimal].MinValue)
        Me._specialDeposits = MxDataUtility.TryGetValueFromReader(reader, "SpecialDeposits", [Decimal].MinValue)
        Me._totalBanked = MxDataUtility.TryGetValueFromReader(reader, "TotalBanked", [Decimal].MinValue)
        Me._customerCount = MxDataUtility.TryGetValueFromReader(reader, "CustomerCount", Int32.MinValue)
        Me._customerCount_2 = MxDataUtility.TryGetValueFromReader(reader, "CustomerCount_2", Int32.MinValue)
        Me._pMBanking = MxDataUtility.TryGetValueFromReader(reader, "PMBanking", [Decimal].MinValue)
        Me._aMBanking = MxDataUtility.TryGetValueFromReader(reader, "AMBanking", [Decimal].MinValue)
        Me._banking = MxDataUtility.TryGetValueFromReader(reader, "Banking", [Decimal].MinValue)
        Me._bankingDifference = MxDataUtility.TryGetValueFromReader(reader, "BankingDifference", [Decimal].MinValue)
        Me._cheques = MxDataUtility.TryGetValueFromReader(reader, "Cheques", [Decimal].Zero)
        Me._pOSTransactionID = MxDataUtility.TryGetValueFromReader(reader, "POSTransactionID", CType(0, Int64))
        Me._paidIn = MxDataUtility.TryGetValueFromReader(reader, "PaidIn", [Decimal].Zero)
        Me._weekday = MxDataUtility.TryGetValueFromReader(reader, "Weekday", CType(Nothing, String))
        Me._adjustment = MxDataUtility.TryGetValueFromReader(reader, "Adjustment", CType(Nothing, String))

        ' The close runs only after every field above has been read. With closeAfterRead False,
        ' the caller keeps ownership of the reader and must close it.
        If closeAfterRead = True Then
            reader.Close()
        End If

    End Sub
#End Region

#Region " Constructor - Dictionary "
    ''' <summary>
    ''' Unlike the row and reader constructors, this passes String.Empty as the default for the
    ''' strings and an explicit False for IsAdjusted. Its defaults therefore match the values Empty
    ''' assigns, value for value. The keys are the same 29 names that Items uses.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me.New()

        Me._entity = MxDataUtility.TryGetValueFromDictionary(dictionary, "Entity", CType(String.Empty, String))
        Me._isAdjusted = MxDataUtility.TryGetValueFromDictionary(dictionary, "IsAdjusted", CType(False, Boolean))
        Me._salesSummaryDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesSummaryDate", MxConstants.DATETIME_NULL)
        Me._grossSales = MxDataUtility.TryGetValueFromDictionary(dictionary, "GrossSales", [Decimal].MinValue)
        Me._tax = MxDataUtility.TryGetValueFromDictionary(dictionary, "Tax", [Decimal].MinValue)
        Me._discounts = MxDataUtility.TryGetValueFromDictionary(dictionary, "Discounts", [Decimal].Zero)
        Me._netSales = MxDataUtility.TryGetValueFromDictionary(dictionary, "NetSales", [Decimal].MinValue)
        Me._nonSales = MxDataUtility.TryGetValueFromDictionary(dictionary, "NonSales", [Decimal].Zero)
        Me._cashDrops = MxDataUtility.TryGetValueFromDictionary(dictionary, "CashDrops", [Decimal].MinValue)
        Me._cards = MxDataUtility.TryGetValueFromDictionary(dictionary, "Cards", [Decimal].MinValue)
        Me._vouchers = MxDataUtility.TryGetValueFromDictionary(dictionary, "Vouchers", [Decimal].MinValue)
        Me._voucherCheques = MxDataUtility.TryGetValueFromDictionary(dictionary, "VoucherCheques", [Decimal].MinValue)
        Me._pettyCash = MxDataUtility.TryGetValueFromDictionary(dictionary, "PettyCash", [Decimal].MinValue)
        Me._cashOut = MxDataUtility.TryGetValueFromDictionary(dictionary, "CashOut", [Decimal].MinValue)
        Me._difference = MxDataUtility.TryGetValueFromDictionary(dictionary, "Difference", [Decimal].MinValue)
        Me._rebank = MxDataUtility.TryGetValueFromDictionary(dictionary, "Rebank", [Decimal].MinValue)
        Me._specialDeposits = MxDataUtility.TryGetValueFromDictionary(dictionary, "SpecialDeposits", [Decimal].MinValue)
        Me._totalBanked = MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalBanked", [Decimal].MinValue)
        Me._customerCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "CustomerCount", Int32.MinValue)
        Me._customerCount_2 = MxDataUtility.TryGetValueFromDictionary(dictionary, "CustomerCount_2", Int32.MinValue)
        Me._pMBanking = MxDataUtility.TryGetValueFromDictionary(dictionary, "PMBanking", [Decimal].MinValue)
        Me._aMBanking = MxDataUtility.TryGetValueFromDictionary(dictionary, "AMBanking", [Decimal].MinValue)
        Me._banking = MxDataUtility.TryGetValueFromDictionary(dictionary, "Banking", [Decimal].MinValue)
        Me._bankingDifference = MxDataUtility.TryGetValueFromDictionary(dictionary, "BankingDifference", [Decimal].MinValue)
        Me._cheques = MxDataUtility.TryGetValueFromDictionary(dictionary, "Cheques", [Decimal].Zero)
        Me._pOSTransactionID = MxDataUtility.TryGetValueFromDictionary(dictionary, "POSTransactionID", CType(0, Int64))
        Me._paidIn = MxDataUtility.TryGetValueFromDictionary(dictionary, "PaidIn", [Decimal].Zero)
        Me._weekday = MxDataUtility.TryGetValueFromDictionary(dictionary, "Weekday", CType(String.Empty, String))
        Me._adjustment = MxDataUtility.TryGetValueFromDictionary(dictionary, "Adjustment", CType(String.Empty, String))
    End Sub
#End Region

#Region " Constructor - Clone "
    ''' <summary>
    ''' Copies through the property setters rather than the fields. New() leaves the fields at zero,
    ''' False or Nothing, so each source value that differs from those raises OnPropertyChanged
    ''' during construction and clears _items. Each copied member is a value type or an immutable
    ''' string, so the copy shares no mutable state with source. A Nothing source throws
    ''' NullReferenceException on the first read.
    ''' </summary>
    Public Sub New(ByVal source As SalesSummary)
        Me.New()
        Me.Entity = source.Entity
        Me.IsAdjusted = source.IsAdjusted
        Me.SalesSummaryDate = source.SalesSummaryDate
        Me.GrossSales = source.GrossSales
        Me.Tax = source.Tax
        Me.Discounts = source.Discounts
        Me.NetSales = source.NetSales
        Me.NonSales = source.NonSales
        Me.CashDrops = source.CashDrops
        Me.Cards = source.Cards
        Me.Vouchers = source.Vouchers
        Me.VoucherCheques = source.VoucherCheques
        Me.PettyCash = source.PettyCash
        Me.CashOut = source.CashOut
        Me.Difference = source.Difference
        Me.Rebank = source.Rebank
        Me.SpecialDeposits = source.SpecialDeposits
        Me.TotalBanked = source.TotalBanked
        Me.CustomerCount = source.CustomerCount
        Me.CustomerCount_2 = source.CustomerCount_2
        Me.PMBanking = source.PMBanking
        Me.AMBanking = source.AMBanking
        Me.Banking = source.Banking
        Me.BankingDifference = source.BankingDifference
        Me.Cheques = source.Cheques
        Me.POSTransactionID = source.POSTransactionID
        Me.PaidIn = source.PaidIn
        Me.Weekday = source.Weekday
        Me.Adjustment = source.Adjustment
    End Sub
#End Region

#End Region

#End Region

#Region " Private Members - Entity Properties "
    ''' <summary>
    ''' Hidden from debugger variable windows, so only the public properties appear there.
    ''' Constructors write these fields directly, and every other change goes through a setter that
    ''' also clears _items.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entity As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _isAdjusted As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesSummaryDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _grossSales As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tax As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _discounts As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netSales As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nonSales As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cashDrops As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cards As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vouchers As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _voucherCheques As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pettyCash As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cashOut As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _difference As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _rebank As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _specialDeposits As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalBanked As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerCount As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerCount_2 As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pMBanking As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _aMBanking As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _banking As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _bankingDifference As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cheques As Decimal
    ''' <summary>
    ''' Holds either a source transaction ID or one of the negative marker constants. IsNonPolled
    ''' and IsAdustment both read it through the POSTransactionID property.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pOSTransactionID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _paidIn As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _weekday As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _adjustment As String
#End Region

#Region " Public Properties "

#Region " Property - Entity "
    ''' <summary>
    ''' Overridable, so a derived class can replace the getter or setter and skip the change test,
    ''' the cache reset or the notification below.
    ''' </summary>
    Public Overridable Property Entity() As String
        Get
            Return Me._entity
        End Get
        Set(ByVal value As String)
            ' The three clauses cover a change from Nothing to a value, a change between two
            ' values, and a change from a value to Nothing. The first clause must come first: when
            ' _entity is Nothing it short-circuits OrElse, so Equals is never called on Nothing.
            ' String.Equals is ordinal and case-sensitive, so changing "abc" to "ABC" counts as a
            ' change.
            If ((Me._entity Is Nothing AndAlso Not value Is Nothing) OrElse _
            (Not value Is Nothing AndAlso (Me._entity.Equals(value) = False)) OrElse _
            (value Is Nothing AndAlso Not Me._entity Is Nothing)) Then
                ' The field is written before the notification, so handlers read the new value
                ' from the property. _items is cleared before OnPropertyChanged is called, so a
                ' handler that reads Items during the notification gets a dictionary rebuilt with
                ' the new value.
                Me._entity = value
                _items = Nothing
                OnPropertyChanged("Entity")
            End If
        End Set
    End Property
#End Region

#Region " Property - IsAdjusted "
    ''' <summary>
    ''' This flag is separate from POSTransactionID. Setting it does not change IsAdustment, and
    ''' IsAdustment does not change it.
    ''' </summary>
    Public Overridable Property IsAdjusted() As Boolean
        Get
            Return Me._isAdjusted
        End Get
        Set(ByVal value As Boolean)
            ' CObj boxes a value type, and a boxed value is never Nothing. The first and third
            ' clauses are therefore always False here and in every value-type setter below, and
            ' Equals alone decides whether the value changed.
            If ((CObj(Me._isAdjusted) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
            (Not CObj(value) Is Nothing AndAlso (Me._isAdjusted.Equals(value) = False)) OrElse _
            (CObj(value) Is Nothing AndAlso Not CObj(Me._isAdjusted) Is Nothing)) Then
                Me._isAdjusted = value
                _items = Nothing
                OnPropertyChanged("IsAdjusted")
            End If
        End Set
    End Property
#End Region

#Region " Property - SalesSummaryDate "
    Public Overridable Property SalesSummaryDate() As Date
        Get
            Return Me._salesSummaryDate
        End Get
        Set(ByVal value As Date)
            ' Date.Equals compares ticks only. Assigning the same instant with a different
            ' DateTimeKind counts as no change and raises no notification.
            If ((CObj(Me._salesSummaryDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
            (Not CObj(value) Is Nothing AndAlso (Me._salesSummaryDate.Equals(value) = False)) OrElse _
            (CObj(value) Is Nothing AndAlso Not CObj(Me._salesSummaryDate) Is Nothing)) Then
                Me._salesSummaryDate = value
                _items = Nothing
                OnPropertyChanged("SalesSummaryDate")
            End If
        End Set
    End Property
#End Region

#Region " Property - GrossSales "
    Public Overridable Property GrossSales() As Decimal
        Get
            Return Me._grossSales
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value, not scale. Assigning 10.00 over a stored 10.0
            ' counts as no change, so the stored scale stays 10.0 and no notification fires.
            If ((CObj(Me._grossSales) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
            (Not CObj(value) Is Nothing AndAlso (Me._grossSales.Equals(value) = False)) OrElse _
            (CObj(value) Is Nothing AndAlso Not CObj(Me._grossSales) Is Nothing)) Then
                Me._grossSales = value
                _items = Nothing
                OnPropertyChanged("GrossSales")
            End If
        End Set
    End Property
#End Region

#Region " Property - Tax "
    Public Overridable Property Tax() As Decimal
        Get
            Return Me._tax
        End Get
        Set(ByVal value As Decimal)
            If ((CObj(Me._tax) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
            (Not CObj(value) Is Nothing AndAlso (Me._tax.Equals(value) = False)) OrElse _
            (CObj(value) Is Nothing AndAlso Not CObj(Me._tax) Is Nothing)) Then
                Me._tax = value
                _items = Nothing
                OnPropertyChanged("Tax")
            End If
        End Set
    End Property
#End Region

#Region " Property - Discounts "
    Public Overridable Property Discounts() As Decimal
        Get
            Return Me._discounts
        End Get
        Set(ByVal value As Decimal)
            ' Discounts is one of the five fields whose default is zero rather than
            ' Decimal.MinValue, so an unset Discounts looks the same as a real zero.
            If ((CObj(Me._discounts) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
            (Not CObj(value) Is Nothing AndAlso (Me._discounts.Equals(value) = False)) OrElse _
            (CObj(value) Is Nothing AndAlso Not CObj(Me._discounts) Is Nothing)) Then
                Me._discounts = value
                _items = Nothing
                OnPropertyChanged("Discounts")
            End If
        End Set
    End Property
#End Region

#Region " Property - NetSales "
    Public Overridable Property NetSales() As Decimal
        Get
            Return Me._netSales
        End Get
        Set(ByVal value As Decimal)
            ' No setter in this class recalculates NetSales from GrossSales, Tax or Discounts.
            ' Each amount is stored exactly as given, so keeping them consistent is up to the
            ' caller.
            If ((CObj(Me._netSales) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
            (Not CObj(value) Is Nothing AndAlso (Me._netSales.Equals(value) = False)) OrElse _
            (CObj(value) Is Nothing AndAlso Not CObj(Me._netSales) Is Nothing)) Then
                Me._netSales = value
                _items = Nothing
                OnPropertyChanged("NetSales")
            End If
        End Set
    End Property
#End Region

#Region " Property - NonSales "
    Public Overridable Property NonSales() As Decimal
        Get
            Return Me._nonSales
        End Get
        Set(ByVal value As Decimal)
            If ((CObj(Me._nonSales) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
            (Not CObj(value) Is Nothing AndAlso (Me._nonSales.Equals(value) = False)) OrElse _
            (CObj(value) Is Nothing AndAlso Not CObj(Me._nonSales) Is Nothing)) Then
                Me._nonSales = value
                _items = Nothing
                OnPropertyChanged("NonSales")
            End If
        End Set
    End Property
#End Region

#Region " Property - CashDrops "
    Public Overridable Property CashDrops() As Decimal
        Get
            Return Me._cashDrops
        End Get
        Set(ByVal value As Decimal)
            If ((CObj(Me._cashDrops) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
            (Not CObj(value) Is Nothing AndAlso (Me._cashDrops.Equals(value) = False)) OrElse _
            (CObj(value) Is Nothing AndAlso Not CObj(Me._cashDrops) Is Nothing)) Then
                Me._cashDrops = value
                _items = Nothing
                OnPropertyChanged("CashDrops")
            End If
        End Set
    End Property
#End Region

#Region " Property - Cards "
    Public Overridable Property Cards() As Decimal
        Get
            Return Me._cards
        End Get
        Set(ByVal value As Decimal)
            If ((CObj(Me._cards) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
            (Not CObj(value) Is Nothing AndAlso (Me._cards.Equals(value) = False)) OrElse _
            (CObj(value) Is Nothing AndAlso Not CObj(Me._cards) Is Nothing)) Then
                Me._cards = value
                _items = Nothing
                OnPropertyChanged("Cards")
            End If
        End Set
    End Property
#End Region

#Region " Property - Vouchers "
    Public Overridable Property Vouchers() As Decimal
        Get
            Return Me._vouchers
        End Get
        Set(ByVal value As Decimal)
            If ((CObj(Me._vouchers) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
            (Not CObj(value) Is Nothing AndAlso (Me._vouchers.Equals(value) = False)) OrElse _
            (CObj(value) Is Nothing AndAlso Not CObj(Me._vouchers) Is Nothing)) Then
                Me._vouchers = value
                _items = Nothing
                OnPropertyChanged("Vouchers")
            End If
        End Set
    End Property
#End Region

#Region " Property - VoucherCheques "
    Public Overridable Property VoucherCheques() As Decimal
        Get
            Return Me._voucherCheques
        End Get
        Set(ByVal value As Decimal)
            If ((CObj(Me._voucherCheques) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
            (Not CObj(value) Is Nothing AndAlso (Me._voucherCheques.Equals(value) = False)) OrElse _
            (CObj(value) Is Nothing AndAlso Not CObj(Me._voucherCheques) Is Nothing)) Then
                Me._voucherCheques = value
                _items = Nothing
                OnPropertyChanged("VoucherCheques")
            End If
        End Set
    End Property
#End Region

#Region " Property - PettyCash "
    Public Overridable Property PettyCash() As Decimal
        Get
            Return Me._pettyCash
        End Get
        Set(ByVal value As Decimal)
            If ((CObj(Me._pettyCash) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
            (Not CObj(value) Is Nothing AndAlso (Me._pettyCash.Equals(value) = False)) OrElse _
            (CObj(value) Is Nothing AndAlso Not CObj(Me._pettyCash) Is Nothing)) Then
                Me._pettyCash = value
                _items = Nothing
                OnPropertyChanged("PettyCash")
            End If
        End Set
    End Property
#End Region

#Region " Property - CashOut "
    Public Overridable Property CashOut() As Decimal
        Get
            Return Me._cashOut
        End Get
        Set(ByVal value As Decimal)
            If ((CObj(Me._cashOut) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
            (Not CObj(value) Is Nothing AndAlso (Me._cashOut.Equals(value) = False)) OrElse _
            (CObj(value) Is Nothing AndAlso Not CObj(Me._cashOut) Is Nothing)) Then
                Me._cashOut = value
                _items = Nothing
                OnPropertyChanged("CashOut")
            End If
        End Set
    End Property
#End Region

#Region " Property - Difference "
    Public Overridable Property Difference() As Decimal
        Get
            Return Me._difference
        End Get
        Set(ByVal value As Decimal)
            ' Difference is stored as given. Nothing here derives it from the cash, card or
            ' voucher amounts, and changing those amounts leaves it untouched.
            If ((CObj(Me._difference) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
            (Not CObj(value) Is Nothing AndAlso (Me._difference.Equals(value) = False)) OrElse _
            (CObj(value) Is Nothing AndAlso Not CObj(Me._difference) Is Nothing)) Then
                Me._difference = value
                _items = Nothing
                OnPropertyChanged("Difference")
            End If
        End Set
    End Property
#End Region

#Region " Property - Rebank "
    Public Overridable Property Rebank() As Decimal
        Get
            Return Me._rebank
        End Get
        Set(ByVal value As Decimal)
            If ((CObj(Me._rebank) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
            (Not CObj(value) Is Nothing AndAlso (Me._rebank.Equals(value) = False)) OrElse _
            (CObj(value) Is Nothing AndAlso Not CObj(Me._rebank) Is Nothing)) Then
                Me._rebank = value
                _items = Nothing
                OnPropertyChanged("Rebank")
            End If
        End Set
    End Property
#End Region

#Region " Property - SpecialDeposits "
    Public Overridable Property SpecialDeposits() As Decimal
        Get
            Return Me._specialDeposits
        End Get
        Set(ByVal value As Decimal)
            If ((CObj(Me._specialDeposits) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
            (Not CObj(value) Is Nothing AndAlso (Me._specialDeposits.Equals(value) = False)) OrElse _
            (CObj(value) Is Nothing AndAlso Not CObj(Me._specialDeposits) Is Nothing)) Then
                Me._specialDeposits = value
                _items = Nothing
                OnPropertyChanged("SpecialDeposits")
            End If
        End Set
    End Property
#End Region

#Region " Property - TotalBanked "
    Public Overridable Property TotalBanked() As Decimal
        Get
            Return Me._totalBanked
        End Get
        Set(ByVal value As Decimal)
            ' TotalBanked is independent of the amounts it might total. A change to Rebank or
            ' SpecialDeposits does not update it.
            If ((CObj(Me._totalBanked) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
            (Not CObj(value) Is Nothing AndAlso (Me._totalBanked.Equals(value) = False)) OrElse _
            (CObj(value) Is Nothing AndAlso Not CObj(Me._totalBanked) Is Nothing)) Then
                Me._totalBanked = value
                _items = Nothing
                OnPropertyChanged("TotalBanked")
            End If
        End Set
    End Property
#End Region

#Region " Property - CustomerCount "
    Public Overridable Property CustomerCount() As Int32
        Get
            Return Me._customerCount
        End Get
        Set(ByVal value As Int32)
            ' The two counts are kept and summed separately. Both default to Int32.MinValue in the
            ' data-source constructors and in Empty.
            If ((CObj(Me._customerCount) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
            (Not CObj(value) Is Nothing AndAlso (Me._customerCount.Equals(value) = False)) OrElse _
            (CObj(value) Is Nothing AndAlso Not CObj(Me._customerCount) Is Nothing)) Then
                Me._customerCount = value
                _items = Nothing
                OnPropertyChanged("CustomerCount")
            End If
        End Set
    End Property
#End Region

#Region " Property - CustomerCount_2 "
    Public Overridable Property CustomerCount_2() As Int32
        Get
            Return Me._customerCount_2
        End Get
        Set(ByVal value As Int32)
            If ((CObj(Me._customerCount_2) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
            (Not CObj(value) Is Nothing AndAlso (Me._customerCount_2.Equals(value) = False)) OrElse _
            (CObj(value) Is Nothing AndAlso Not CObj(Me._customerCount_2) Is Nothing)) Then
                Me._customerCount_2 = value
                _items = Nothing
                OnPropertyChanged("CustomerCount_2")
            End If
        End Set
    End Property
#End Region

#Region " Property - PMBanking "
    Public Overridable Property PMBanking() As Decimal
        Get
            Return Me._pMBanking
        End Get
        Set(ByVal value As Decimal)
            If ((CObj(Me._pMBanking) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
            (Not CObj(value) Is Nothing AndAlso (Me._pMBanking.Equals(value) = False)) OrElse _
            (CObj(value) Is Nothing AndAlso Not CObj(Me._pMBanking) Is Nothing)) Then
                Me._pMBanking = value
                _items = Nothing
                OnPropertyChanged("PMBanking")
            End If
        End Set
    End Property
#End Region

#Region " Property - AMBanking "
    Public Overridable Property AMBanking() As Decimal
        Get
            Return Me._aMBanking
        End Get
        Set(ByVal value As Decimal)
            If ((CObj(Me._aMBanking) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
            (Not CObj(value) Is Nothing AndAlso (Me._aMBanking.Equals(value) = False)) OrElse _
            (CObj(value) Is Nothing AndAlso Not CObj(Me._aMBanking) Is Nothing)) Then
                Me._aMBanking = value
                _items = Nothing
                OnPropertyChanged("AMBanking")
            End If
        End Set
    End Property
#End Region

#Region " Property - Banking "
    Public Overridable Property Banking() As Decimal
        Get
            Return Me._banking
        End Get
        Set(ByVal value As Decimal)
            ' Banking is not computed from AMBanking and PMBanking. The three values are stored
            ' and summed independently, and BankingDifference is likewise stored as given.
            If ((CObj(Me._banking) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
            (Not CObj(value) Is Nothing AndAlso (Me._banking.Equals(value) = False)) OrElse _
            (CObj(value) Is Nothing AndAlso Not CObj(Me._banking) Is Nothing)) Then
                Me._banking = value
                _items = Nothing
                OnPropertyChanged("Banking")
            End If
        End Set
    End Property
#End Region

#Region " Property - BankingDifference "
    Public Overridable Property BankingDifference() As Decimal
        Get
            Return Me._bankingDifference
        End Get
        Set(ByVal value As Decimal)
            If ((CObj(Me._bankingDifference) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
            (Not CObj(value) Is Nothing AndAlso (Me._bankingDifference.Equals(value) = False)) OrElse _
            (CObj(value) Is Nothing AndAlso Not CObj(Me._bankingDifference) Is Nothing)) Then
                Me._bankingDifference = value
                _items = Nothing
                OnPropertyChanged("BankingDifference")
            End If
        End Set
    End Property
#End Region

#Region " Property - Cheques "
    Public Overridable Property Cheques() As Decimal
        Get
            Return Me._cheques
        End Get
        Set(ByVal value As Decimal)
            If ((CObj(Me._cheques) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
            (Not CObj(value) Is Nothing AndAlso (Me._cheques.Equals(value) = False)) OrElse _
            (CObj(value) Is Nothing AndAlso Not CObj(Me._cheques) Is Nothing)) Then
                Me._cheques = value
                _items = Nothing
                OnPropertyChanged("Cheques")
            End If
        End Set
    End Property
#End Region

#Region " Property - POSTransactionID "
    Public Overridable Property POSTransactionID() As Int64
        Get
            Return Me._pOSTransactionID
        End Get
        Set(ByVal value As Int64)
            ' Only the "POSTransactionID" notification is raised. IsNonPolled and IsAdustment
            ' change with this value, but no notification names them, so listeners bound to those
            ' properties must watch this one instead.
            If ((CObj(Me._pOSTransactionID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
            (Not CObj(value) Is Nothing AndAlso (Me._pOSTransactionID.Equals(value) = False)) OrElse _
            (CObj(value) Is Nothing AndAlso Not CObj(Me._pOSTransactionID) Is Nothing)) Then
                Me._pOSTransactionID = value
                _items = Nothing
                OnPropertyChanged("POSTransactionID")
            End If
        End Set
    End Property
#End Region

#Region " Property - PaidIn "
    Public Overridable Property PaidIn() As Decimal
        Get
            Return Me._paidIn
        End Get
        Set(ByVal value As Decimal)
            If ((CObj(Me._paidIn) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
            (Not CObj(value) Is Nothing AndAlso (Me._paidIn.Equals(value) = False)) OrElse _
            (CObj(value) Is Nothing AndAlso Not CObj(Me._paidIn) Is Nothing)) Then
                Me._paidIn = value
                _items = Nothing
                OnPropertyChanged("PaidIn")
            End If
        End Set
    End Property
#End Region

#Region " Property - Weekday "
    Public Overridable Property Weekday() As String
        Get
            Return Me._weekday
        End Get
        Set(ByVal value As String)
            ' Weekday is stored as the given string and is not derived from SalesSummaryDate, so
            ' the two can disagree.
            If ((Me._weekday Is Nothing AndAlso Not value Is Nothing) OrElse _
            (Not value Is Nothing AndAlso (Me._weekday.Equals(value) = False)) OrElse _
            (value Is Nothing AndAlso Not Me._weekday Is Nothing)) Then
                Me._weekday = value
                _items = Nothing
                OnPropertyChanged("Weekday")
            End If
        End Set
    End Property
#End Region

#Region " Property - Adjustment "
    Public Overridable Property Adjustment() As String
        Get
            Return Me._adjustment
        End Get
        Set(ByVal value As String)
            ' Adjustment is a free string held apart from both IsAdjusted and POSTransactionID.
            ' Setting it affects neither.
            If ((Me._adjustment Is Nothing AndAlso Not value Is Nothing) OrElse _
            (Not value Is Nothing AndAlso (Me._adjustment.Equals(value) = False)) OrElse _
            (value Is Nothing AndAlso Not Me._adjustment Is Nothing)) Then
                Me._adjustment = value
                _items = Nothing
                OnPropertyChanged("Adjustment")
            End If
        End Set
    End Property
#End Region

#End Region

#Region " Items and dynamic properties "
    ''' <summary>
    ''' Lazily built cache behind Items. Every property setter sets it to Nothing, so it never
    ''' outlives a change made through a setter.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' XmlIgnore keeps this dictionary out of XmlSerializer output. The same values are still
    ''' written through their own public properties.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Each Add boxes the current field value, so the dictionary is a snapshot. A later
            ' setter call does not update it; the setter sets _items to Nothing and the next read
            ' builds a new one. A caller that kept the old dictionary keeps the stale values.
            ' Constructors that write fields directly do so before any read of Items can happen.
            If Me._items Is Nothing Then
                Me._items = New Dictionary(Of String, Object)
                Me._items.Add("Entity", Me._entity)
                Me._items.Add("IsAdjusted", Me._isAdjusted)
                Me._items.Add("SalesSummaryDate", Me._salesSummaryDate)
                Me._items.Add("GrossSales", Me._grossSales)
                Me._items.Add("Tax", Me._tax)
                Me._items.Add("Discounts", Me._discounts)
                Me._items.Add("NetSales", Me._netSales)
                Me._items.Add("NonSales", Me._nonSales)
                Me._items.Add("CashDrops", Me._cashDrops)
                Me._items.Add("Cards", Me._cards)
                Me._items.Add("Vouchers", Me._vouchers)
                Me._items.Add("VoucherCheques", Me._voucherCheques)
                Me._items.Add("PettyCash", Me._pettyCash)
                Me._items.Add("CashOut", Me._cashOut)
                Me._items.Add("Difference", Me._difference)
                Me._items.Add("Rebank", Me._rebank)
                Me._items.Add("SpecialDeposits", Me._specialDeposits)
                Me._items.Add("TotalBanked", Me._totalBanked)
                Me._items.Add("CustomerCount", Me._customerCount)
                Me._items.Add("CustomerCount_2", Me._customerCount_2)
                Me._items.Add("PMBanking", Me._pMBanking)
                Me._items.Add("AMBanking", Me._aMBanking)
                Me._items.Add("Banking", Me._banking)
                Me._items.Add("BankingDifference", Me._bankingDifference)
                Me._items.Add("Cheques", Me._cheques)
                Me._items.Add("POSTransactionID", Me._pOSTransactionID)
                Me._items.Add("PaidIn", Me._paidIn)
                Me._items.Add("Weekday", Me._weekday)
                Me._items.Add("Adjustment", Me._adjustment)
            End If
            ' Returns the cached dictionary itself, not a copy. Entries a caller adds or changes
            ' stay in it until the next setter call discards it, and they are never written back
            ' to the fields.
            Return Me._items
        End Get
    End Property
#End Region

#Region " Empty "
    ''' <summary>
    ''' Backing store for the shared Empty instance. It stays Nothing until Empty is first read.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As SalesSummary
    Public Shared ReadOnly Property Empty() As SalesSummary
        Get
            ' The instance is created once and shared by every caller, like Zero, but unlike Zero
            ' most of its amounts and counts hold minimum values. Example: Empty + a summary with
            ' GrossSales 50 gives Decimal.MinValue + 50, not 50. Assigning String.Empty to Entity
            ' over Nothing passes the setter's first clause, so that line raises a notification.
            If _empty Is Nothing Then
                _empty = New SalesSummary
                With _empty
                    .Entity = String.Empty
                    .IsAdjusted = CType(False, Boolean)
                    ' SalesSummaryDate takes the same DATETIME_NULL value the three data-source
                    ' constructors pass as their date default.
                    .SalesSummaryDate = MxConstants.DATETIME_NULL
                    .GrossSales = [Decimal].MinValue
                    .Tax = [Decimal].MinValue
                    .Discounts = [Decimal].Zero
                    .NetSales = [Decimal].MinValue
                    .NonSales = [Decimal].Zero
                    .CashDrops = [Decimal].MinValue
                    .Cards = [Decimal].MinValue
                    .Vouchers = [Decimal].MinValue
                    .VoucherCheques = [Decimal].MinValue
                    .PettyCash = [Decimal].MinValue
                    .CashOut = [Decimal].MinValue
                    .Difference = [Decimal].MinValue
                    .Rebank = [Decimal].MinValue
                    .SpecialDeposits = [Decimal].MinValue
                    .TotalBanked = [Decimal].MinValue
                    .CustomerCount = Int32.MinValue
                    .CustomerCount_2 = Int32.MinValue
                    .PMBanking = [Decimal].MinValue
                    .AMBanking = [Decimal].MinValue
                    .Banking = [Decimal].MinValue
                    .BankingDifference = [Decimal].MinValue
                    .Cheques = [Decimal].Zero
                    .POSTransactionID = CType(0, Int64)
                    .PaidIn = [Decimal].Zero
                    .Weekday = CType(String.Empty, String)
                    .Adjustment = CType(String.Empty, String)
                End With
            End If
            Return _empty
        End Get
    End Property
#End Region

#Region " Static Field Info "
    ''' <summary>
    ''' One entry per stored property, 29 in all, in the same order as Items and
    ''' PropertyInformation. Each entry pairs the same name twice with that property's CLR type. As
    ''' a shared array it is built once, when the type is initialised.
    ''' </summary>
    Private Shared _fieldInfo() As Brinofen.BusinessObjects.FieldInformation = _
        { _
            New Brinofen.BusinessObjects.FieldInformation("Entity", "Entity", GetType(String)), _
            New Brinofen.BusinessObjects.FieldInformation("IsAdjusted", "IsAdjusted", GetType(Boolean)), _
            New Brinofen.BusinessObjects.FieldInformation("SalesSummaryDate", "SalesSummaryDate", GetType(Date)), _
            New Brinofen.BusinessObjects.FieldInformation("GrossSales", "GrossSales", GetType(Decimal)), _
            New Brinofen.BusinessObjects.FieldInformation("Tax", "Tax", GetType(Decimal)), _
            New Brinofen.BusinessObjects.FieldInformation("Discounts", "Discounts", GetType(Decimal)), _
            New Brinofen.BusinessObjects.FieldInformation("NetSales", "NetSales", GetType(Decimal)), _
            New Brinofen.BusinessObjects.FieldInformation("NonSales", "NonSales", GetType(Decimal)), _
            New Brinofen.BusinessObjects.FieldInformation("CashDrops", "CashDrops", GetType(Decimal)), _
            New Brinofen.BusinessObjects.FieldInformation("Cards", "Cards", GetType(Decimal)), _
            New Brinofen.BusinessObjects.FieldInformation("Vouchers", "Vouchers", GetType(Decimal)), _
            New Brinofen.BusinessObjects.FieldInformation("VoucherCheques", "VoucherCheques", GetType(Decimal)), _
            New Brinofen.BusinessObjects.FieldInformation("PettyCash", "PettyCash", GetType(Decimal)), _
            New Brinofen.BusinessObjects.FieldInformation("CashOut", "CashOut", GetType(Decimal)), _
            New Brinofen.BusinessObjects.FieldInformation("Difference", "Difference", GetType(Decimal)), _
            New Brinofen.BusinessObjects.FieldInformation("Rebank", "Rebank", GetType(Decimal)), _
            New Brinofen.BusinessObjects.FieldInformation("SpecialDeposits", "SpecialDeposits", GetType(Decimal)), _
            New Brinofen.BusinessObjects.FieldInformation("TotalBanked", "TotalBanked", GetType(Decimal)), _
            New Brinofen.BusinessObjects.FieldInformation("CustomerCount", "CustomerCount", GetType(Int32)), _
            New Brinofen.BusinessObjects.FieldInformation("CustomerCount_2", "CustomerCount_2", GetType(Int32)), _
            New Brinofen.BusinessObjects.FieldInformation("PMBanking", "PMBanking", GetType(Decimal)), _
            New Brinofen.BusinessObjects.FieldInformation("AMBanking", "AMBanking", GetType(Decimal)), _
            New Brinofen.BusinessObjects.FieldInformation("Banking", "Banking", GetType(Decimal)), _
            New Brinofen.BusinessObjects.FieldInformation("BankingDifference", "BankingDifference", GetType(Decimal)), _
            New Brinofen.BusinessObjects.FieldInformation("Cheques", "Cheques", GetType(Decimal)), _
            New Brinofen.BusinessObjects.FieldInformation("POSTransactionID", "POSTransactionID", GetType(Int64)), _
            New Brinofen.BusinessObjects.FieldInformation("PaidIn", "PaidIn", GetType(Decimal)), _
            New Brinofen.BusinessObjects.FieldInformation("Weekday", "Weekday", GetType(String)), _
            New Brinofen.BusinessObjects.FieldInformation("Adjustment", "Adjustment", GetType(String)) _
        }

    ''' <summary>
    ''' Returns the shared array itself. A caller that replaces an element changes it for every
    ''' later reader of FieldInfo.
    ''' </summary>
    Public Shared ReadOnly Property FieldInfo() As Brinofen.BusinessObjects.FieldInformation()
        Get
            Return _fieldInfo
        End Get
    End Property
#End Region

#Region " Static PropertyInformation Method "
    ''' <summary>
    ''' Builds a new collection on each call by looking up each property by name through reflection.
    ''' The order matches FieldInfo and Items. Other, IsNonPolled, IsAdustment and Items are not
    ''' included.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim result As New PropertyInfoCollection
        Dim type As Type = GetType(SalesSummary)
        ' GetProperty matches names case-sensitively and returns Nothing when no public property
        ' has that name. Renaming a property without changing its string here would add Nothing to
        ' the collection rather than fail.
        result.Add(type.GetProperty("Entity"))
        result.Add(type.GetProperty("IsAdjusted"))
        result.Add(type.GetProperty("SalesSummaryDate"))
        result.Add(type.GetProperty("GrossSales"))
        result.Add(type.GetProperty("Tax"))
        result.Add(type.GetProperty("Discounts"))
        result.Add(type.GetProperty("NetSales"))
        result.Add(type.GetProperty("NonSales"))
        result.Add(type.GetProperty("CashDrops"))
        result.Add(type.GetProperty("Cards"))
        result.Add(type.GetProperty("Vouchers"))
        result.Add(type.GetProperty("VoucherCheques"))
        result.Add(type.GetProperty("PettyCash"))
        result.Add(type.GetProperty("CashOut"))
        result.Add(type.GetProperty("Difference"))
        result.Add(type.GetProperty("Rebank"))
        result.Add(type.GetProperty("SpecialDeposits"))
        result.Add(type.GetProperty("TotalBanked"))
        result.Add(type.GetProperty("CustomerCount"))
        result.Add(type.GetProperty("CustomerCount_2"))
        result.Add(type.GetProperty("PMBanking"))
        result.Add(type.GetProperty("AMBanking"))
        result.Add(type.GetProperty("Banking"))
        result.Add(type.GetProperty("BankingDifference"))
        result.Add(type.GetProperty("Cheques"))
        result.Add(type.GetProperty("POSTransactionID"))
        result.Add(type.GetProperty("PaidIn"))
        result.Add(type.GetProperty("Weekday"))
        result.Add(type.GetProperty("Adjustment"))
        Return result
    End Function
#End Region

#Region " Static ReaderPropertyInformation Method "
    ''' <summary>
    ''' Returns exactly what PropertyInformation builds, a fresh collection on every call, so
    ''' reader-based code sees the same 29 properties in the same order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region

End Class
