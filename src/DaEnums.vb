' Defines three enums for data-assurance checks: failure kinds whose descriptions hold the message
' text, action kinds whose descriptions hold the remedy's label, and categories. Every value is
' explicit. The failure and action enums share many member names but number them separately, so a
' value from one cannot be cast to the other by its integer.
Imports RENVATEC.Utilities
''' <summary>
''' Values run 1 to 18 without gaps, and none is 0, so a default value names no failure.
''' </summary>
Public Enum DaFailureTextEnum
    <EnumDescription("Sales transactions do not exist.")> _
    NoSalesTransactions = 1
    <EnumDescription("No open trading day.")> _
    NoOpenTradingDay = 2
    <EnumDescription("Usage exceeds minimum variance percentage.")> _
    UsageExceedsMinVariance = 3
    <EnumDescription("All time and attendance records must be authorized for the period.")> _
    UnAuthorizedShifts = 4
    <EnumDescription("Period must not be in the future.")> _
    PeriodInFuture = 5
    <EnumDescription("There can be no prior periods which are still open.")> _
    PriorPeriodsOpen = 6
    <EnumDescription("Orders not received.")> _
    OrdersNotReceived = 7
    <EnumDescription("Orders partially received.")> _
    OrdersPartiallyReceived = 8
    <EnumDescription("Daily Sales incorrect.")> _
    DailySalesIncorrect = 9
    <EnumDescription("Orders not reconciled.")> _
    OrdersNotReconciled = 10
     <EnumDescription("Store's business day is not up to date.")> _
    BusinessDayIsNotUpToDate = 11
    <EnumDescription("Unauthorised Bankings")> _
    UnauthorisedBankClosure = 12
    <EnumDescription("Cash Variance")> _
    BankCashCloseVariance = 13
    <EnumDescription("Incomplete Cashier Settlements")> _
    UnauthorisedCashDeposit = 14
    <EnumDescription("Variance in Cash Deposit(s)")> _
    CashDepositVariance = 15
    <EnumDescription("Mismatch found in POS validation")> _
    POSError = 16
    ''' <summary>
    ''' The figure 5 is literal text inside the description.
    ''' </summary>
    <EnumDescription("Stock count must be completed within 5 days of month end")> _
    StockCountNotCompleted = 17
    <EnumDescription("All pending transfers must be completed")> _
    TransfersIncomplete = 18
End Enum
''' <summary>
''' Numbering differs from DaFailureTextEnum: OrdersNotReceived is 3 here but 7 there, and
''' UsageExceedsMinVariance is 6 here but 3 there. Names differ slightly too, for example
''' BankingCashCloseVariance here and BankCashCloseVariance there.
''' </summary>
Public Enum DaActionItemEnum
    <EnumDescription("Inject Sales")> _
    NoSalesTransactions = 1
    <EnumDescription("Adjust Bankings")> _
    BankingCashCloseVariance = 2
    <EnumDescription("Update Orders")> _
    OrdersNotReceived = 3
    <EnumDescription("Reconcile Orders")> _
    OrdersNotReconciled = 4
     ''' <summary>
     ''' OrdersPartiallyReceived shares the description Update Orders with OrdersNotReceived, so the
     ''' description alone does not identify a member.
     ''' </summary>
     <EnumDescription("Update Orders")> _
    OrdersPartiallyReceived = 5
    <EnumDescription("Update Stock Count")> _
    UsageExceedsMinVariance = 6
    <EnumDescription("Bankings")> _
    UnauthorisedBankClosure = 7
    <EnumDescription("Cashier Settlements")> _
    UnauthorisedCashDeposit = 8
    <EnumDescription("Adjust Deposits")> _
    CashDepositVariance = 9
    ''' <summary>
    ''' ChangeReceiveAdjustment has no member of the same name in DaFailureTextEnum.
    ''' </summary>
    <EnumDescription("Adjust Change Receive")> _
    ChangeReceiveAdjustment = 10
    ''' <summary>
    ''' StockCountNotComplete shares the description Update Stock Count with
    ''' UsageExceedsMinVariance.
    ''' </summary>
    <EnumDescription("Update Stock Count")> _
    StockCountNotComplete = 11
    <EnumDescription("Complete Transfers")> _
    TransfersIncomplete = 12
End Enum
''' <summary>
''' None is 0, so an unset category reads as None; values run 0 to 13 without gaps.
''' </summary>
Public Enum DaCategoryEnum
    <EnumDescription("None")> _
    None = 0
    <EnumDescription("Sales")> _
    Sales = 1
    <EnumDescription("Usage")> _
    Usage = 2
    <EnumDescription("Financial")> _
    Financial = 3
    <EnumDescription("Deliveries")> _
    Deliveries = 4
    <EnumDescription("Gap Target")> _
    GapTarget = 5
    <EnumDescription("Gap Actual")> _
    GapActual = 6
    <EnumDescription("Packaging Cost")> _
    PackagingCostPercent = 7
    <EnumDescription("Food Cost")> _
    FoodCost = 8
    <EnumDescription("Cash Variance")> _
    CashVariance = 9
    <EnumDescription("Payroll")> _
    Payroll = 10
    <EnumDescription("Period")> _
    Period = 11
    <EnumDescription("Stock")> _
    Stock = 12
    <EnumDescription("Transfers")> _
    Transfers = 13
End Enum
