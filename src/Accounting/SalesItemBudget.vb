' Holds one sales item's budget, last-year budget and actual figures, along with a matching set of
' day-total figures, and derives an extended price and actual-to-budget variances from them. Unset
' numbers are carried as their type's MinValue, and unset dates as MxConstants.DATETIME_NULL. The
' reader and dictionary constructors and Empty all use this convention, and the computed
' properties and Add map those markers to zero or to a fixed result. Instances are filled from an
' IDataReader or an IDictionary, or by direct construction, and several can be folded into one
' running total with Add. Every public property setter except TotalExtendedPrice clears a lazily
' built Items dictionary, so it is rebuilt from the current fields on its next read, and
' PropertyInformation lists the same properties by reflection.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports RENVATEC.Utilities

Namespace Accounting

''' <summary>
''' Serializable marks the instance fields, the cached _items dictionary included, for runtime
''' serialization; the shared _empty field belongs to the type, not to an instance.
''' </summary>
<Serializable()> _
Public Class SalesItemBudget

    Inherits MxBusinessObject

    ''' <summary>
    ''' Running sum of other instances' ExtendedPrice, built by Add. No constructor sets it, it is
    ''' absent from Items and PropertyInformation, and its setter does not clear the _items cache.
    ''' </summary>
    Private _totalExtendedPrice As Decimal

#Region " Declarations "
    ''' <summary>
    ''' The numeric fields below hold their type's MinValue as the unset marker when loaded from a
    ''' reader, a dictionary or Empty. An instance made with New() or the five-key constructor
    ''' starts them at zero instead.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesItemBudgetID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _date As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesItemID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _budgetAmount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _budgetQuantity As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lastYearDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lastYearBudgetAmount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lastYearBudgetQuantity As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesItemGroupID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesItemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesItemDescription As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _actualQuantity As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _actualAmount As Decimal
    ''' <summary>
    ''' Unit prices default to 0 rather than a MinValue marker, here and in every loading path, so
    ''' ExtendedPrice multiplies by the price without a marker check.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesItemUnitPrice As Decimal = 0
    ''' <summary>
    ''' The DayTotal fields are a second set of figures loaded alongside the item's own. Add never
    ''' changes them, and among the computed members only the DayTotal variance properties read
    ''' them.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dayTotalBudgetAmount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dayTotalBudgetQuantity As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dayTotalLastYearBudgetAmount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dayTotalLastYearBudgetQuantity As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dayTotalActualQuantity As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dayTotalActualAmount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dayTotalSalesItemUnitPrice As Decimal = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dayTotalExtendedPrice As Decimal = 0
    ''' <summary>
    ''' Shared instance behind Empty; it is created on the first read and then handed to every
    ''' caller.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As SalesItemBudget

    ''' <summary>
    ''' Name-to-value snapshot of the fields; Nothing means not yet built or stale, and each setter
    ''' resets it to Nothing so the next Items read rebuilds it.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)
#End Region

	''' <summary>
	''' Sets only the key columns; all other numeric fields keep their zero default rather than the
	''' MinValue markers, so ExtendedPrice returns 0 and the variance properties see a zero budget.
	''' The argument order differs from the full constructor: the group ID comes before the item ID
	''' here, while the full constructor takes the item ID right after the date.
	''' </summary>
	Sub New(ByVal salesItemBudgetID As Long, ByVal entityID As Long, ByVal [date] As DateTime, ByVal salesItemGroupID As Long, ByVal salesItemID As Long)
		_salesItemBudgetID = salesItemBudgetID
		_entityID = entityID
		_date = [date]
        _salesItemGroupID = salesItemGroupID
		_salesItemID = salesItemID
	End Sub

#Region "Total Quantity & Amount"
    ''' <summary>
    ''' Read after a series of Add calls; it starts at 0 on every construction path shown, and Add
    ''' resets it to zero only when it holds Decimal.MinValue.
    ''' </summary>
    Public Property TotalExtendedPrice() As Decimal
        Get
            Return _totalExtendedPrice
        End Get
        Set(ByVal value As Decimal)
            _totalExtendedPrice = value
        End Set
    End Property


#End Region

#Region " Strongly Typed Custom Properties "
    ''' <summary>
    ''' Budget quantity times unit price, so 4 units at 2.50 give 10.00. When the budget quantity is
    ''' unset (Int32.MinValue) it returns Decimal.MinValue, keeping "no budget" distinct from a zero
    ''' total; Add turns that marker back into zero through GetNotNull.
    ''' </summary>
    Public ReadOnly Property ExtendedPrice() As Decimal
        Get
            If Me.BudgetQuantity = Int32.MinValue Then
                Return Decimal.MinValue
            End If
            Return Me.SalesItemUnitPrice * Me.BudgetQuantity
        End Get
    End Property

    ''' <summary>
    ''' Relative deviation of the actual from the budget quantity as a fraction: actual 120 against
    ''' budget 100 gives (120 - 100) / 100 = 0.2, and actual 80 gives -0.2. VB's / operator on two
    ''' Int32 values yields a Double, so the fraction is not truncated to an integer.
    ''' </summary>
    Public ReadOnly Property VarianceActualToBudgetQuantity() As Double
        Get
            ' With a zero or unset budget no ratio exists, so the result is -1 when the actual is
            ' also zero or unset, and 1 otherwise; without this test the Double division would
            ' give Infinity or NaN rather than a usable figure.
            If Me.BudgetQuantity = 0 OrElse Me.BudgetQuantity = Int32.MinValue Then
                Return If(GetNotNull(Me.ActualQuantity) = 0, -1, 1)
            Else
                Return (GetNotNull(Me.ActualQuantity) - Me.BudgetQuantity) / Me.BudgetQuantity
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the quantity variance, applied to amounts: the Decimal quotient is computed
    ''' first and then converted with CDbl, so actual 450.00 against budget 500.00 gives -0.1.
    ''' </summary>
    Public ReadOnly Property VarianceActualToBudgetAmount() As Double
        Get
            ' This check also keeps Decimal division from throwing DivideByZeroException on a zero
            ' budget amount.
            If Me.BudgetAmount = 0 OrElse Me.BudgetAmount = Decimal.MinValue Then
                Return If(GetNotNull(Me.ActualAmount) = 0, -1, 1)
            Else
                Return CDbl((GetNotNull(Me.ActualAmount) - Me.BudgetAmount) / Me.BudgetAmount)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Day-total counterpart of VarianceActualToBudgetQuantity that reads only the DayTotal fields,
    ''' so Add has no effect on its result.
    ''' </summary>
    Public ReadOnly Property DayTotalVarianceActualToBudgetQuantity() As Double
        Get
            If Me.DayTotalBudgetQuantity = 0 OrElse Me.DayTotalBudgetQuantity = Int32.MinValue Then
                Return If(GetNotNull(Me.DayTotalActualQuantity) = 0, -1, 1)
            Else
                Return (GetNotNull(Me.DayTotalActualQuantity) - Me.DayTotalBudgetQuantity) / Me.DayTotalBudgetQuantity
            End If
        End Get
    End Property

    ''' <summary>
    ''' Day-total counterpart of VarianceActualToBudgetAmount, with the same -1 or 1 result when the
    ''' day-total budget amount is zero or unset.
    ''' </summary>
    Public ReadOnly Property DayTotalVarianceActualToBudgetAmount() As Double
        Get
            If Me.DayTotalBudgetAmount = 0 OrElse Me.DayTotalBudgetAmount = Decimal.MinValue Then
                Return If(GetNotNull(Me.DayTotalActualAmount) = 0, -1, 1)
            Else
                Return CDbl((GetNotNull(Me.DayTotalActualAmount) - Me.DayTotalBudgetAmount) / Me.DayTotalBudgetAmount)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Folds another budget into this one. Inside the With block, dot-prefixed members read from
    ''' budget and Me-prefixed members are this instance. IDs, dates, codes, descriptions and the
    ''' DayTotal fields are left as they were.
    ''' </summary>
    Public Sub Add(ByVal budget As SalesItemBudget)
        With budget
            ' This instance's markers are first turned into zero, because adding onto a marker
            ' would leave a huge negative total (Int32.MinValue + 3) instead of 3.
            If Me.ActualQuantity = Int32.MinValue Then Me.ActualQuantity = 0
            If Me.BudgetQuantity = Int32.MinValue Then Me.BudgetQuantity = 0
            If Me.LastYearBudgetQuantity = Int32.MinValue Then Me.LastYearBudgetQuantity = 0

            If Me.SalesItemUnitPrice = Decimal.MinValue Then Me.SalesItemUnitPrice = Decimal.Zero
            If Me.ActualAmount = Decimal.MinValue Then Me.ActualAmount = Decimal.Zero
            If Me.BudgetAmount = Decimal.MinValue Then Me.BudgetAmount = Decimal.Zero
            If Me.LastYearBudgetAmount = Decimal.MinValue Then Me.LastYearBudgetAmount = Decimal.Zero
            If Me.TotalExtendedPrice = Decimal.MinValue Then Me.TotalExtendedPrice = Decimal.Zero

            ' The other instance's values pass through GetNotNull, so its unset fields count as
            ' zero. Example: from unset quantities, adding A (quantity 3, price 2) and then B
            ' (quantity 5, price 4) leaves BudgetQuantity 8 and SalesItemUnitPrice 6, since prices
            ' are summed rather than averaged.
            Me.ActualQuantity += Me.GetNotNull(.ActualQuantity)
            Me.BudgetQuantity += Me.GetNotNull(.BudgetQuantity)
            Me.LastYearBudgetQuantity += Me.GetNotNull(.LastYearBudgetQuantity)

            Me.SalesItemUnitPrice += Me.GetNotNull(.SalesItemUnitPrice)
            Me.ActualAmount += Me.GetNotNull(.ActualAmount)
            Me.BudgetAmount += Me.GetNotNull(.BudgetAmount)
            Me.LastYearBudgetAmount += Me.GetNotNull(.LastYearBudgetAmount)
            ' ExtendedPrice is taken from the added instance, so in the example TotalExtendedPrice
            ' becomes 2*3 + 4*5 = 26. An added item with an unset budget quantity contributes zero
            ' here.
            Me.TotalExtendedPrice += Me.GetNotNull(.ExtendedPrice)
        End With
    End Sub

    ''' <summary>
    ''' Each GetNotNull overload turns its type's MinValue marker into zero and passes any other
    ''' value through. The overload is picked by the argument's static type, so an Int32 quantity is
    ''' compared with Int32.MinValue, not Decimal.MinValue.
    ''' </summary>
    Private Function GetNotNull(ByVal amount As Decimal) As Decimal
        Return If(amount = Decimal.MinValue, Decimal.Zero, amount)
    End Function
    Private Function GetNotNull(ByVal value As Double) As Double
        Return If(value = Double.MinValue, 0, value)
    End Function
    Private Function GetNotNull(ByVal value As Int32) As Int32
        Return If(value = Int32.MinValue, 0, value)
    End Function
#End Region

#Region " Public Members Properties Get/Set "

    ''' <summary>
    ''' Each setter below also sets _items to Nothing so Items reflects the new value. A property
    ''' added here needs the same line, plus entries in Items, both loading constructors, Empty and
    ''' PropertyInformation, to stay consistent with the rest.
    ''' </summary>
    Public Overridable Property SalesItemBudgetID() As Int64
        Get
            Return _salesItemBudgetID
        End Get
        Set(ByVal value As Int64)
            _salesItemBudgetID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property EntityID() As Int64
        Get
            Return _entityID
        End Get
        Set(ByVal value As Int64)
            _entityID = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Date is bracketed because it is a VB keyword; the property is still named Date for
    ''' reflection, the Items key and the column name.
    ''' </summary>
    Public Overridable Property [Date]() As Date
        Get
            Return _date
        End Get
        Set(ByVal value As Date)
            _date = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesItemID() As Int64
        Get
            Return _salesItemID
        End Get
        Set(ByVal value As Int64)
            _salesItemID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property BudgetAmount() As Decimal
        Get
            Return _budgetAmount
        End Get
        Set(ByVal value As Decimal)
            _budgetAmount = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property BudgetQuantity() As Int32
        Get
            Return _budgetQuantity
        End Get
        Set(ByVal value As Int32)
            _budgetQuantity = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property LastYearDate() As Date
        Get
            Return _lastYearDate
        End Get
        Set(ByVal value As Date)
            _lastYearDate = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property LastYearBudgetAmount() As Decimal
        Get
            Return _lastYearBudgetAmount
        End Get
        Set(ByVal value As Decimal)
            _lastYearBudgetAmount = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property LastYearBudgetQuantity() As Int32
        Get
            Return _lastYearBudgetQuantity
        End Get
        Set(ByVal value As Int32)
            _lastYearBudgetQuantity = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesItemGroupID() As Int64
        Get
            Return _salesItemGroupID
        End Get
        Set(ByVal value As Int64)
            _salesItemGroupID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesItemCode() As String
        Get
            Return _salesItemCode
        End Get
        Set(ByVal value As String)
            _salesItemCode = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesItemDescription() As String
        Get
            Return _salesItemDescription
        End Get
        Set(ByVal value As String)
            _salesItemDescription = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ActualQuantity() As Int32
        Get
            Return _actualQuantity
        End Get
        Set(ByVal value As Int32)
            _actualQuantity = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ActualAmount() As Decimal
        Get
            Return _actualAmount
        End Get
        Set(ByVal value As Decimal)
            _actualAmount = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesItemUnitPrice() As Decimal
        Get
            Return _salesItemUnitPrice
        End Get
        Set(ByVal value As Decimal)
            _salesItemUnitPrice = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property DayTotalBudgetAmount() As Decimal
        Get
            Return _dayTotalBudgetAmount
        End Get
        Set(ByVal value As Decimal)
            _dayTotalBudgetAmount = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property DayTotalBudgetQuantity() As Int32
        Get
            Return _dayTotalBudgetQuantity
        End Get
        Set(ByVal value As Int32)
            _dayTotalBudgetQuantity = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property DayTotalLastYearBudgetAmount() As Decimal
        Get
            Return _dayTotalLastYearBudgetAmount
        End Get
        Set(ByVal value As Decimal)
            _dayTotalLastYearBudgetAmount = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property DayTotalLastYearBudgetQuantity() As Int32
        Get
            Return _dayTotalLastYearBudgetQuantity
        End Get
        Set(ByVal value As Int32)
            _dayTotalLastYearBudgetQuantity = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property DayTotalActualQuantity() As Int32
        Get
            Return _dayTotalActualQuantity
        End Get
        Set(ByVal value As Int32)
            _dayTotalActualQuantity = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property DayTotalActualAmount() As Decimal
        Get
            Return _dayTotalActualAmount
        End Get
        Set(ByVal value As Decimal)
            _dayTotalActualAmount = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property DayTotalSalesItemUnitPrice() As Decimal
        Get
            Return _dayTotalSalesItemUnitPrice
        End Get
        Set(ByVal value As Decimal)
            _dayTotalSalesItemUnitPrice = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property DayTotalExtendedPrice() As Decimal
        Get
            Return _dayTotalExtendedPrice
        End Get
        Set(ByVal value As Decimal)
            _dayTotalExtendedPrice = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Leaves every field at its default (zeros, Nothing strings, the 0 unit-price initializers);
    ''' Empty starts from here and then writes the MinValue markers through the setters.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Copies every value exactly as given, with no marker conversion, so callers pass the MinValue
    ''' markers themselves for unset figures if Add and the computed properties are to treat them as
    ''' unset.
    ''' </summary>
    Public Sub New(ByVal salesItemBudgetID As Int64, ByVal entityID As Int64, ByVal [date] As Date, ByVal salesItemID As Int64, ByVal budgetAmount As Decimal, ByVal budgetQuantity As Int32, ByVal lastYearDate As Date, ByVal lastYearBudgetAmount As Decimal, ByVal lastYearBudgetQuantity As Int32, ByVal salesItemGroupID As Int64, ByVal salesItemCode As String, ByVal salesItemDescription As String, ByVal actualQuantity As Int32, ByVal actualAmount As Decimal, ByVal salesItemUnitPrice As Decimal, ByVal dayTotalBudgetAmount As Decimal, ByVal dayTotalBudgetQuantity As Int32, ByVal dayTotalLastYearBudgetAmount As Decimal, ByVal dayTotalLastYearBudgetQuantity As Int32, ByVal dayTotalActualQuantity As Int32, ByVal dayTotalActualAmount As Decimal, ByVal dayTotalSalesItemUnitPrice As Decimal, ByVal dayTotalExtendedPrice As Decimal)
        _salesItemBudgetID = salesItemBudgetID
        _entityID = entityID
        _date = [date]
        _salesItemID = salesItemID
        _budgetAmount = budgetAmount
        _budgetQuantity = budgetQuantity
        _lastYearDate = lastYearDate
        _lastYearBudgetAmount = lastYearBudgetAmount
        _lastYearBudgetQuantity = lastYearBudgetQuantity
        _salesItemGroupID = salesItemGroupID
        _salesItemCode = salesItemCode
        _salesItemDescription = salesItemDescription
        _actualQuantity = actualQuantity
        _actualAmount = actualAmount
        _salesItemUnitPrice = salesItemUnitPrice
        _dayTotalBudgetAmount = dayTotalBudgetAmount
        _dayTotalBudgetQuantity = dayTotalBudgetQuantity
        _dayTotalLastYearBudgetAmount = dayTotalLastYearBudgetAmount
        _dayTotalLastYearBudgetQuantity = dayTotalLastYearBudgetQuantity
        _dayTotalActualQuantity = dayTotalActualQuantity
        _dayTotalActualAmount = dayTotalActualAmount
        _dayTotalSalesItemUnitPrice = dayTotalSalesItemUnitPrice
        _dayTotalExtendedPrice = dayTotalExtendedPrice
    End Sub

    ''' <summary>
    ''' Reads each field by column name through MxDataUtility, with the third argument as the
    ''' default: MinValue markers for IDs, amounts and quantities, MxConstants.DATETIME_NULL for
    ''' dates, Nothing for the two strings, and 0 for unit prices and DayTotalExtendedPrice.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        'CloseAfterRead is included for advanced scenarios where a DataReader contains
        'more than one resultset.
        _salesItemBudgetID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "SalesItemBudgetID", Int64.MinValue)
        _entityID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "EntityID", Int64.MinValue)
        _date = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "Date", MxConstants.DATETIME_NULL)
        _salesItemID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "SalesItemID", Int64.MinValue)
        _budgetAmount = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "BudgetAmount", Decimal.MinValue)
        _budgetQuantity = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "BudgetQuantity", Int32.MinValue)
        _lastYearDate = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "LastYearDate", MxConstants.DATETIME_NULL)
        _lastYearBudgetAmount = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "LastYearBudgetAmount", Decimal.MinValue)
        _lastYearBudgetQuantity = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "LastYearBudgetQuantity", Int32.MinValue)
        _salesItemGroupID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "SalesItemGroupID", Int64.MinValue)
        _salesItemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesItemCode", Nothing)
        _salesItemDescription = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesItemDescription", Nothing)
        _actualQuantity = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "ActualQuantity", Int32.MinValue)
        _actualAmount = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "ActualAmount", Decimal.MinValue)
        _salesItemUnitPrice = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "SalesItemUnitPrice", 0)
        _dayTotalBudgetAmount = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "DayTotalBudgetAmount", Decimal.MinValue)
        _dayTotalBudgetQuantity = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "DayTotalBudgetQuantity", Int32.MinValue)
        _dayTotalLastYearBudgetAmount = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "DayTotalLastYearBudgetAmount", Decimal.MinValue)
        _dayTotalLastYearBudgetQuantity = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "DayTotalLastYearBudgetQuantity", Int32.MinValue)
        _dayTotalActualQuantity = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "DayTotalActualQuantity", Int32.MinValue)
        _dayTotalActualAmount = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "DayTotalActualAmount", Decimal.MinValue)
        _dayTotalSalesItemUnitPrice = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "DayTotalSalesItemUnitPrice", 0)
        _dayTotalExtendedPrice = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "DayTotalExtendedPrice", 0)
        ' The reader is closed only after every field has been read; with closeAfterRead False,
        ' the caller keeps the reader open and is responsible for closing it.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Same keys and defaults as the reader constructor, except the two strings default to
    ''' String.Empty rather than Nothing, which matches Empty.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _salesItemBudgetID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "SalesItemBudgetID", Int64.MinValue)
        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", Int64.MinValue)
        _date = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "Date", MxConstants.DATETIME_NULL)
        _salesItemID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "SalesItemID", Int64.MinValue)
        _budgetAmount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "BudgetAmount", Decimal.MinValue)
        _budgetQuantity = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "BudgetQuantity", Int32.MinValue)
        _lastYearDate = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "LastYearDate", MxConstants.DATETIME_NULL)
        _lastYearBudgetAmount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "LastYearBudgetAmount", Decimal.MinValue)
        _lastYearBudgetQuantity = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "LastYearBudgetQuantity", Int32.MinValue)
        _salesItemGroupID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "SalesItemGroupID", Int64.MinValue)
        _salesItemCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SalesItemCode", String.Empty)
        _salesItemDescription = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SalesItemDescription", String.Empty)
        _actualQuantity = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "ActualQuantity", Int32.MinValue)
        _actualAmount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "ActualAmount", Decimal.MinValue)
        _salesItemUnitPrice = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesItemUnitPrice", 0)
        _dayTotalBudgetAmount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "DayTotalBudgetAmount", Decimal.MinValue)
        _dayTotalBudgetQuantity = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "DayTotalBudgetQuantity", Int32.MinValue)
        _dayTotalLastYearBudgetAmount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "DayTotalLastYearBudgetAmount", Decimal.MinValue)
        _dayTotalLastYearBudgetQuantity = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "DayTotalLastYearBudgetQuantity", Int32.MinValue)
        _dayTotalActualQuantity = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "DayTotalActualQuantity", Int32.MinValue)
        _dayTotalActualAmount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "DayTotalActualAmount", Decimal.MinValue)
        _dayTotalSalesItemUnitPrice = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "DayTotalSalesItemUnitPrice", 0)
        _dayTotalExtendedPrice = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "DayTotalExtendedPrice", 0)
    End Sub

#End Region

#Region " Enhanced Public Members "
#Region " Items collection "

    ''' <summary>
    ''' XmlIgnore keeps this dictionary out of XML serialization; the same values are reachable
    ''' through the individual properties.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built once from the fields and then returned as the same instance until a setter
            ' clears it. A caller that modifies the returned dictionary changes what later readers
            ' see, and value-type entries are boxed copies taken at build time. Dictionary.Add
            ' throws on a duplicate key, so each name must appear once.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("SalesItemBudgetID", Me._salesItemBudgetID)
                _items.Add("EntityID", Me._entityID)
                _items.Add("Date", Me._date)
                _items.Add("SalesItemID", Me._salesItemID)
                _items.Add("BudgetAmount", Me._budgetAmount)
                _items.Add("BudgetQuantity", Me._budgetQuantity)
                _items.Add("LastYearDate", Me._lastYearDate)
                _items.Add("LastYearBudgetAmount", Me._lastYearBudgetAmount)
                _items.Add("LastYearBudgetQuantity", Me._lastYearBudgetQuantity)
                _items.Add("SalesItemGroupID", Me._salesItemGroupID)
                _items.Add("SalesItemCode", Me._salesItemCode)
                _items.Add("SalesItemDescription", Me._salesItemDescription)
                _items.Add("ActualQuantity", Me._actualQuantity)
                _items.Add("ActualAmount", Me._actualAmount)
                _items.Add("SalesItemUnitPrice", Me._salesItemUnitPrice)
                _items.Add("DayTotalBudgetAmount", Me._dayTotalBudgetAmount)
                _items.Add("DayTotalBudgetQuantity", Me._dayTotalBudgetQuantity)
                _items.Add("DayTotalLastYearBudgetAmount", Me._dayTotalLastYearBudgetAmount)
                _items.Add("DayTotalLastYearBudgetQuantity", Me._dayTotalLastYearBudgetQuantity)
                _items.Add("DayTotalActualQuantity", Me._dayTotalActualQuantity)
                _items.Add("DayTotalActualAmount", Me._dayTotalActualAmount)
                _items.Add("DayTotalSalesItemUnitPrice", Me._dayTotalSalesItemUnitPrice)
                _items.Add("DayTotalExtendedPrice", Me._dayTotalExtendedPrice)
            End If
            Return _items
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Lazily creates one shared instance with every figure unset. It is returned without copying,
    ''' so a caller that changes it, for instance by calling Add on it, changes what every later
    ''' Empty read returns.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As SalesItemBudget
        Get
            If (_empty Is Nothing) Then
                ' Values are assigned through the property setters, so each assignment also clears
                ' the new instance's _items, which is harmless because it was never built.
                Dim emptyInstance As New SalesItemBudget
                With emptyInstance
                    .SalesItemBudgetID = Int64.MinValue
                    .EntityID = Int64.MinValue
                    .Date = MxConstants.DATETIME_NULL
                    .SalesItemID = Int64.MinValue
                    .BudgetAmount = Decimal.MinValue
                    .BudgetQuantity = Int32.MinValue
                    .LastYearDate = MxConstants.DATETIME_NULL
                    .LastYearBudgetAmount = Decimal.MinValue
                    .LastYearBudgetQuantity = Int32.MinValue
                    .SalesItemGroupID = Int64.MinValue
                    .SalesItemCode = String.Empty
                    .SalesItemDescription = String.Empty
                    .ActualQuantity = Int32.MinValue
                    .ActualAmount = Decimal.MinValue
                    ' Unit prices and DayTotalExtendedPrice are 0 here, as in the loading
                    ' constructors, rather than MinValue.
                    .SalesItemUnitPrice = 0
                    .DayTotalBudgetAmount = Decimal.MinValue
                    .DayTotalBudgetQuantity = Int32.MinValue
                    .DayTotalLastYearBudgetAmount = Decimal.MinValue
                    .DayTotalLastYearBudgetQuantity = Int32.MinValue
                    .DayTotalActualQuantity = Int32.MinValue
                    .DayTotalActualAmount = Decimal.MinValue
                    .DayTotalSalesItemUnitPrice = 0
                    .DayTotalExtendedPrice = 0
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on each call from the same 23 properties, in the order of the Items
    ''' keys, looked up by name through reflection. GetProperty returns Nothing for a name that no
    ''' longer matches a public property, so renaming a property means updating its string here.
    ''' TotalExtendedPrice and the computed properties are not listed.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim info As New RENVATEC.Utilities.PropertyInfoCollection
        Dim t As Type = GetType(SalesItemBudget)
        info.Add(t.GetProperty("SalesItemBudgetID"))
        info.Add(t.GetProperty("EntityID"))
        info.Add(t.GetProperty("Date"))
        info.Add(t.GetProperty("SalesItemID"))
        info.Add(t.GetProperty("BudgetAmount"))
        info.Add(t.GetProperty("BudgetQuantity"))
        info.Add(t.GetProperty("LastYearDate"))
        info.Add(t.GetProperty("LastYearBudgetAmount"))
        info.Add(t.GetProperty("LastYearBudgetQuantity"))
        info.Add(t.GetProperty("SalesItemGroupID"))
        info.Add(t.GetProperty("SalesItemCode"))
        info.Add(t.GetProperty("SalesItemDescription"))
        info.Add(t.GetProperty("ActualQuantity"))
        info.Add(t.GetProperty("ActualAmount"))
        info.Add(t.GetProperty("SalesItemUnitPrice"))
        info.Add(t.GetProperty("DayTotalBudgetAmount"))
        info.Add(t.GetProperty("DayTotalBudgetQuantity"))
        info.Add(t.GetProperty("DayTotalLastYearBudgetAmount"))
        info.Add(t.GetProperty("DayTotalLastYearBudgetQuantity"))
        info.Add(t.GetProperty("DayTotalActualQuantity"))
        info.Add(t.GetProperty("DayTotalActualAmount"))
        info.Add(t.GetProperty("DayTotalSalesItemUnitPrice"))
        info.Add(t.GetProperty("DayTotalExtendedPrice"))
        Return info
    End Function

    ''' <summary>
    ''' Returns the list from PropertyInformation, freshly built; those 23 names are exactly the
    ''' column names the reader constructor reads.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
End Namespace
