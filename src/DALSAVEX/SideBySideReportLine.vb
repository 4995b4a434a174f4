' Holds one line of a side-by-side report: location, store and period labels plus sales, count,
' service-time, cash-up, labor and item-variance figures. A line is filled by one of four
' constructors: positional arguments, a DataRow, an IDataReader or an IDictionary. The last three
' look up every field by a name equal to its property name, and the parameterless constructor
' relies on field initializers only. Read-only derived properties compute ratios and differences
' on demand through the private Divide and Variance helpers, which return Nothing rather than
' failing on missing or zero inputs. Every setter clears the lazily built Items dictionary and
' notifies only when the value really changes. The shared Empty placeholder and
' PropertyInformation give callers a default line and the reflected list of stored properties.
Imports RENVATEC.Utilities
Imports System.ComponentModel
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Enums


Namespace DALSAVEX

    ''' <summary>
    ''' Serializable lets instances pass through the runtime's serializers. The class overrides the
    ''' Items property of EntityBase and calls its OnPropertyChanged from every setter below, so the
    ''' base class is where change notifications are delivered.
    ''' </summary>
    <System.Serializable()> _
    Public Class SideBySideReportLine
        Inherits EntityBase

#Region " Default Constructor "
        ''' <summary>
        ''' Creates a new instance of class that represent the SideBySideReportLine entity.
        ''' </summary>
        Public Sub New()
        End Sub

#End Region
        '^^**** GENERATE CONSTRUCTOR START (DON'T MODIFY OR DELETE THIS LINE - JUST PLACE YOUR CODE AFTER THE LINE)

#Region " Main Constructor "
        ''' <summary>
        ''' Creates a new instance of class that represent the SideBySideReportLine entity.
        ''' </summary>
        Public Sub New(ByVal entityID As Long, _
                       ByVal itemID As Long, _
                       ByVal description As String, _
                       ByVal inventoryUnit As String, _
                       ByVal countType As Integer, _
                       ByVal forInventory As Boolean, _
                       ByVal isInventoryTotal As Boolean, _
                       ByVal dayNo As Integer, _
                       ByVal weekNo As Integer, _
                       ByVal periodNo As Integer, _
                       ByVal locationHeader As String, _
                       ByVal locationName As String, _
                       ByVal franchiseeName As String, _
                       ByVal storeName As String, _
                       ByVal areaName As String, _
                       ByVal noOfStores As Long, _
                       ByVal noOfStoresLY As Long, _
                       ByVal noOfSSSStores As Long, _
                       ByVal noOfSSSStoresLY As Long, _
                       ByVal noOfAreas As Long, _
                       ByVal noOfDays As Long, _
                       ByVal storeDays As Long, _
                       ByVal storeDaysLY As Long, _
                       ByVal itemVarianceQty As Double, _
                       ByVal itemVarianceValue As Nullable(Of Decimal), _
                       ByVal isAverage As Boolean, _
                       ByVal sales As Nullable(Of Decimal), _
                       ByVal wTDSales As Nullable(Of Decimal), _
                       ByVal pTDSales As Nullable(Of Decimal), _
                       ByVal salesLY As Nullable(Of Decimal), _
                       ByVal sSSSales As Nullable(Of Decimal), _
                       ByVal sSSSalesLY As Nullable(Of Decimal), _
                       ByVal transactionCount As Nullable(Of Decimal), _
                       ByVal transactionCountLY As Nullable(Of Decimal), _
                       ByVal sSSTransactionCount As Nullable(Of Decimal), _
                       ByVal sSSTransactionCountLY As Nullable(Of Decimal), _
                       ByVal customerCount As Nullable(Of Decimal), _
                       ByVal customerCountLY As Nullable(Of Decimal), _
                       ByVal salesMorning As Nullable(Of Decimal), _
                       ByVal salesMorningLY As Nullable(Of Decimal), _
                       ByVal salesLunch As Nullable(Of Decimal), _
                       ByVal salesLunchLY As Nullable(Of Decimal), _
                       ByVal salesAfternoon As Nullable(Of Decimal), _
                       ByVal salesAfternoonLY As Nullable(Of Decimal), _
                       ByVal salesDinner As Nullable(Of Decimal), _
                       ByVal salesDinnerLY As Nullable(Of Decimal), _
                       ByVal salesNight As Nullable(Of Decimal), _
                       ByVal salesNightLY As Nullable(Of Decimal), _
                       ByVal perPersonExpendPRA As Nullable(Of Decimal), _
                       ByVal perPersonExpendPRALY As Nullable(Of Decimal), _
                       ByVal salesVarianceAreaAvg As Nullable(Of Decimal), _
                       ByVal sSSSalesVarianceAreaAvg As Nullable(Of Decimal), _
                       ByVal transactionCountVarianceAreaAvg As Nullable(Of Decimal), _
                       ByVal sSSTransactionCountVarianceAreaAvg As Nullable(Of Decimal), _
                       ByVal lowOrderTimeCount As Long, _
                       ByVal lowWindowTimeCount As Long, _
                       ByVal totalServiceTransCount As Long, _
                       ByVal paidOuts As Nullable(Of Decimal), _
                       ByVal managerVoids As Nullable(Of Decimal), _
                       ByVal clerkVoids As Nullable(Of Decimal), _
                       ByVal cashUpOver As Nullable(Of Decimal), _
                       ByVal cashUpCards As Nullable(Of Decimal), _
                       ByVal cashUpDeposit As Nullable(Of Decimal), _
                       ByVal forecastSales As Nullable(Of Decimal), _
                       ByVal planSales As Nullable(Of Decimal), _
                       ByVal coupons As Nullable(Of Decimal), _
                       ByVal discounts As Nullable(Of Decimal), _
                       ByVal grossSales As Nullable(Of Decimal), _
                       ByVal actualCOS As Decimal, _
                       ByVal addOnSalesItemQty As Nullable(Of Decimal), _
                       ByVal drinkIncidenceItemQty As Nullable(Of Decimal), _
                       ByVal laborActualCost As Nullable(Of Decimal), _
                       ByVal laborActualHour As Nullable(Of Decimal), _
                       ByVal laborTeamPercent As Nullable(Of Decimal), _
                       ByVal laborMgmtActualHour As Nullable(Of Decimal), _
                       ByVal laborLunchActualHour As Nullable(Of Decimal), _
                       ByVal laborDinnerActualHour As Nullable(Of Decimal), _
                       ByVal laborAverageHourlyRate As Nullable(Of Decimal), _
                       ByVal laborOvertimeHour As Nullable(Of Decimal), _
                       ByVal laborOvertimeAverageHourlyRate As Nullable(Of Decimal), _
                       ByVal laborOvertimePremium As Nullable(Of Decimal), _
                       ByVal laborHourlyMgmtOvertimeHour As Nullable(Of Decimal), _
                       ByVal laborUnrecordedMealBreaks As Nullable(Of Decimal), _
                       ByVal lowTotalTimeCount As Long, _
                       ByVal itemGroup As String, _
                       ByVal itemSortGroup As String, _
                       ByVal itemSortGroupOrder As Integer, _
                       ByVal salesForItemVariance As Nullable(Of Decimal), _
                       ByVal [date] As Date)

            ' Each argument is copied straight into its backing field without going through the
            ' property setters, so no change notification is raised and the Items cache stays
            ' unbuilt until first read. Arguments are matched by position only, so two
            ' neighbouring parameters of the same type, such as the long run of Nullable(Of
            ' Decimal) sales figures, can be swapped by a caller without any compile error.
            _entityID = entityID
            _itemID = itemID
            _description = description
            _inventoryUnit = inventoryUnit
            _countType = countType
            _forInventory = forInventory
            _isInventoryTotal = isInventoryTotal
            _dayNo = dayNo
            _weekNo = weekNo
            _periodNo = periodNo
            _locationHeader = locationHeader
            _locationName = locationName
            _franchiseeName = franchiseeName
            _storeName = storeName
            _areaName = areaName
            _noOfStores = noOfStores
            _noOfStoresLY = noOfStoresLY
            _noOfSSSStores = noOfSSSStores
            _noOfSSSStoresLY = noOfSSSStoresLY
            _noOfAreas = noOfAreas
            _noOfDays = noOfDays
            _storeDays = storeDays
            _storeDaysLY = storeDaysLY
            ' ItemVarianceQty is the only Double among the figures; the other measures are Long,
            ' Decimal or Nullable(Of Decimal), and no derived property in this class reads it.
            _itemVarianceQty = itemVarianceQty
            _itemVarianceValue = itemVarianceValue
            _isAverage = isAverage
            _sales = sales
            _wTDSales = wTDSales
            _pTDSales = pTDSales
            _salesLY = salesLY
            _sSSSales = sSSSales
            _sSSSalesLY = sSSSalesLY
            _transactionCount = transactionCount
            _transactionCountLY = transactionCountLY
            _sSSTransactionCount = sSSTransactionCount
            _sSSTransactionCountLY = sSSTransactionCountLY
            _customerCount = customerCount
            _customerCountLY = customerCountLY
            _salesMorning = salesMorning
            _salesMorningLY = salesMorningLY
            _salesLunch = salesLunch
            _salesLunchLY = salesLunchLY
            _salesAfternoon = salesAfternoon
            _salesAfternoonLY = salesAfternoonLY
            _salesDinner = salesDinner
            _salesDinnerLY = salesDinnerLY
            _salesNight = salesNight
            _salesNightLY = salesNightLY
            _perPersonExpendPRA = perPersonExpendPRA
            _perPersonExpendPRALY = perPersonExpendPRALY
            _salesVarianceAreaAvg = salesVarianceAreaAvg
            _sSSSalesVarianceAreaAvg = sSSSalesVarianceAreaAvg
            _transactionCountVarianceAreaAvg = transactionCountVarianceAreaAvg
            _sSSTransactionCountVarianceAreaAvg = sSSTransactionCountVarianceAreaAvg
            _lowOrderTimeCount = lowOrderTimeCount
            _lowWindowTimeCount = lowWindowTimeCount
            _totalServiceTransCount = totalServiceTransCount
            _paidOuts = paidOuts
            _managerVoids = managerVoids
            _clerkVoids = clerkVoids
            _cashUpOver = cashUpOver
            _cashUpCards = cashUpCards
            _cashUpDeposit = cashUpDeposit
            _forecastSales = forecastSales
            _planSales = planSales
            _coupons = coupons
            _discounts = discounts
            _grossSales = grossSales
            ' ActualCOS is a plain Decimal, so unlike the nullable figures around it, it cannot
            ' express a missing value. ActualCOSPercent wraps it in a Nullable before dividing, so
            ' it always has a dividend.
            _actualCOS = actualCOS
            _addOnSalesItemQty = addOnSalesItemQty
            _drinkIncidenceItemQty = drinkIncidenceItemQty
            _laborActualCost = laborActualCost
            _laborActualHour = laborActualHour
            _laborTeamPercent = laborTeamPercent
            _laborMgmtActualHour = laborMgmtActualHour
            _laborLunchActualHour = laborLunchActualHour
            _laborDinnerActualHour = laborDinnerActualHour
            _laborAverageHourlyRate = laborAverageHourlyRate
            _laborOvertimeHour = laborOvertimeHour
            _laborOvertimeAverageHourlyRate = laborOvertimeAverageHourlyRate
            _laborOvertimePremium = laborOvertimePremium
            _laborHourlyMgmtOvertimeHour = laborHourlyMgmtOvertimeHour
            _laborUnrecordedMealBreaks = laborUnrecordedMealBreaks
            _lowTotalTimeCount = lowTotalTimeCount
            _itemGroup = itemGroup
            _itemSortGroup = itemSortGroup
            _itemSortGroupOrder = itemSortGroupOrder
            _salesForItemVariance = salesForItemVariance
            ' The parameter is bracketed because Date is a Visual Basic keyword. The same name,
            ' Date, is used for the column, the dictionary key, the Items key and the [Date]
            ' property.
            _date = [date]

        End Sub

#End Region

#Region " Main Constructor "
        ''' <summary>
        ''' Sets Internal Values to those defined in the row.
        ''' </summary>
        ''' <param name="row">The datarow from which to populate the object.</param>
        Public Sub New(ByVal row As DataRow)

            ' Every field is looked up through the shared DataHelper by a column name equal to its
            ' property name, converted to the field's type, with the third argument as the default
            ' handed to the helper. EntityID is given Long.MinValue here, the same sentinel used
            ' by the reader and dictionary constructors and by Empty, while the parameterless
            ' constructor leaves it at 0.
            _entityID = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Long)(row, "EntityID", Long.MinValue)
            ' ItemID is given 0 rather than a MinValue sentinel, matching its field initializer
            ' and the value Empty assigns.
            _itemID = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Long)(row, "ItemID", 0)
            ' String columns are given Nothing here and in the reader constructor, but
            ' String.Empty in the dictionary constructor and in Empty. The default a string field
            ' receives therefore depends on which constructor builds the line.
            _description = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "Description", Nothing)
            _inventoryUnit = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "InventoryUnit", Nothing)
            ' CountType is given Integer.MinValue, the same sentinel used for DayNo, WeekNo,
            ' PeriodNo and ItemSortGroupOrder. A default-constructed line instead holds 0 in all
            ' of these.
            _countType = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Integer)(row, "CountType", Integer.MinValue)
            _forInventory = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Boolean)(row, "ForInventory", False)
            _isInventoryTotal = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Boolean)(row, "IsInventoryTotal", False)
            ' DayNo, WeekNo and PeriodNo share the Integer.MinValue default, so code telling a
            ' filled period apart from a defaulted one should compare against that sentinel, not
            ' 0.
            _dayNo = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Integer)(row, "DayNo", Integer.MinValue)
            _weekNo = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Integer)(row, "WeekNo", Integer.MinValue)
            _periodNo = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Integer)(row, "PeriodNo", Integer.MinValue)
            _locationHeader = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "LocationHeader", Nothing)
            _locationName = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "LocationName", Nothing)
            _franchiseeName = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "FranchiseeName", Nothing)
            _storeName = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "StoreName", Nothing)
            _areaName = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "AreaName", Nothing)
            ' NoOfStores is given 1 rather than 0, matching its field initializer and Empty. It is
            ' the multiplier in the PollPercent denominator, where a 0 would on its own force
            ' PollPercent to Nothing.
            _noOfStores = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Long)(row, "NoOfStores", 1)
            _noOfStoresLY = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Long)(row, "NoOfStoresLY", 0)
            _noOfSSSStores = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Long)(row, "NoOfSSSStores", 0)
            _noOfSSSStoresLY = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Long)(row, "NoOfSSSStoresLY", 0)
            ' NoOfAreas is also given 1, matching its initializer; no derived property in this
            ' class reads it.
            _noOfAreas = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Long)(row, "NoOfAreas", 1)
            ' NoOfDays is the divisor of AvgNoOfStores and a factor of the PollPercent
            ' denominator. With its default 0, both return Nothing, and so do every PRA property
            ' and SSSTransactionCountVariance, which all divide by AvgNoOfStores.
            _noOfDays = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Long)(row, "NoOfDays", 0)
            ' StoreDays is the dividend of AvgNoOfStores. A 0 here makes AvgNoOfStores 0, and
            ' Divide then returns Nothing for every property that divides by it.
            _storeDays = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Long)(row, "StoreDays", 0)
            _storeDaysLY = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Long)(row, "StoreDaysLY", 0)
            _itemVarianceQty = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Double)(row, "ItemVarianceQty", 0)
            ' Nullable figures are given Nothing. Divide and Variance treat that as missing and
            ' return Nothing rather than throwing.
            _itemVarianceValue = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "ItemVarianceValue", Nothing)
            _isAverage = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Boolean)(row, "IsAverage", False)
            ' Sales feeds more derived properties than any other field: the Sales variances and
            ' PRA values, GuestCheck, PerPersonExpend, ItemVariancePercent, ActualCOSPercent and
            ' TotalLaborPercent.
            _sales = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "Sales", Nothing)
            _wTDSales = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "WTDSales", Nothing)
            _pTDSales = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "PTDSales", Nothing)
            _salesLY = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "SalesLY", Nothing)
            _sSSSales = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "SSSSales", Nothing)
            _sSSSalesLY = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "SSSSalesLY", Nothing)
            _transactionCount = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "TransactionCount", Nothing)
            _transactionCountLY = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "TransactionCountLY", Nothing)
            _sSSTransactionCount = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "SSSTransactionCount", Nothing)
            _sSSTransactionCountLY = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "SSSTransactionCountLY", Nothing)
            _customerCount = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "CustomerCount", Nothing)
            _customerCountLY = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "CustomerCountLY", Nothing)
            _salesMorning = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "SalesMorning", Nothing)
            _salesMorningLY = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "SalesMorningLY", Nothing)
            _salesLunch = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "SalesLunch", Nothing)
            _salesLunchLY = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "SalesLunchLY", Nothing)
            _salesAfternoon = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "SalesAfternoon", Nothing)
            _salesAfternoonLY = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "SalesAfternoonLY", Nothing)
            _salesDinner = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "SalesDinner", Nothing)
            _salesDinnerLY = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "SalesDinnerLY", Nothing)
            _salesNight = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "SalesNight", Nothing)
            _salesNightLY = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "SalesNightLY", Nothing)
            _perPersonExpendPRA = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "PerPersonExpendPRA", Nothing)
            _perPersonExpendPRALY = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "PerPersonExpendPRALY", Nothing)
            _salesVarianceAreaAvg = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "SalesVarianceAreaAvg", Nothing)
            _sSSSalesVarianceAreaAvg = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "SSSSalesVarianceAreaAvg", Nothing)
            _transactionCountVarianceAreaAvg = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "TransactionCountVarianceAreaAvg", Nothing)
            _sSSTransactionCountVarianceAreaAvg = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "SSSTransactionCountVarianceAreaAvg", Nothing)
            ' The three service-time counts are non-nullable Longs defaulting to 0. The
            ' Low…TimePercent properties divide them by TotalServiceTransCount, so a missing
            ' TotalServiceTransCount column leaves all three percentages Nothing.
            _lowOrderTimeCount = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Long)(row, "LowOrderTimeCount", 0)
            _lowWindowTimeCount = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Long)(row, "LowWindowTimeCount", 0)
            _totalServiceTransCount = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Long)(row, "TotalServiceTransCount", 0)
            _paidOuts = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "PaidOuts", Nothing)
            _managerVoids = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "ManagerVoids", Nothing)
            _clerkVoids = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "ClerkVoids", Nothing)
            _cashUpOver = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "CashUpOver", Nothing)
            _cashUpCards = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "CashUpCards", Nothing)
            _cashUpDeposit = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "CashUpDeposit", Nothing)
            _forecastSales = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "ForecastSales", Nothing)
            _planSales = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "PlanSales", Nothing)
            _coupons = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "Coupons", Nothing)
            _discounts = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "Discounts", Nothing)
            _grossSales = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "GrossSales", Nothing)
            ' ActualCOS is read as a non-nullable Decimal with a zero default, so a missing column
            ' gives ActualCOSPercent a dividend of 0 and a result of 0 whenever Sales is present
            ' and non-zero.
            _actualCOS = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "ActualCOS", 0.0)
            _addOnSalesItemQty = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "AddOnSalesItemQty", Nothing)
            _drinkIncidenceItemQty = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "DrinkIncidenceItemQty", Nothing)
            _laborActualCost = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "LaborActualCost", Nothing)
            _laborActualHour = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "LaborActualHour", Nothing)
            _laborTeamPercent = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "LaborTeamPercent", Nothing)
            _laborMgmtActualHour = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "LaborMgmtActualHour", Nothing)
            _laborLunchActualHour = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "LaborLunchActualHour", Nothing)
            _laborDinnerActualHour = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "LaborDinnerActualHour", Nothing)
            _laborAverageHourlyRate = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "LaborAverageHourlyRate", Nothing)
            _laborOvertimeHour = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "LaborOvertimeHour", Nothing)
            _laborOvertimeAverageHourlyRate = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "LaborOvertimeAverageHourlyRate", Nothing)
            _laborOvertimePremium = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "LaborOvertimePremium", Nothing)
            _laborHourlyMgmtOvertimeHour = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "LaborHourlyMgmtOvertimeHour", Nothing)
            _laborUnrecordedMealBreaks = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "LaborUnrecordedMealBreaks", Nothing)
            ' LowTotalTimeCount is read apart from the other two service-time counts but is
            ' divided by the same TotalServiceTransCount in LowTotalTimePercent.
            _lowTotalTimeCount = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Long)(row, "LowTotalTimeCount", 0)
            _itemGroup = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "ItemGroup", Nothing)
            _itemSortGroup = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "ItemSortGroup", Nothing)
            ' ItemSortGroupOrder is given Integer.MinValue, so a line lacking the column sorts
            ' ahead of every real order value in an ascending sort on this property.
            _itemSortGroupOrder = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Integer)(row, "ItemSortGroupOrder", Integer.MinValue)
            _salesForItemVariance = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal?)(row, "SalesForItemVariance", Nothing)
            ' Date is given MxConstants.DATETIME_NULL, the same value Empty assigns, instead of
            ' the Date default that the parameterless constructor leaves in place.
            _date = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Date)(row, "Date", MxConstants.DATETIME_NULL)

        End Sub

#End Region

#Region " Main Constructor "
        ''' <summary>
        ''' Instantiates a new instance of the object based on data from the
        ''' provided data reader.
        ''' </summary>
        ''' <param name="reader">The data reader containing the data to pull properties from.</param>
        ''' <remarks>Uses the default implementation to set the object's states, and assumes that
        ''' the reader is being positioned on the record to use.</remarks>
        Public Sub New(ByVal reader As IDataReader)

            ' This delegates with closeAfterRead True, so the reader is closed once this single
            ' record has been read. A caller walking several records with Read must use the
            ' two-argument overload with False, because a closed reader cannot be advanced.
            MyClass.New(reader, True)

        End Sub


        ''' <summary>
        ''' This reads the reader's current record with the same column names and defaults as the
        ''' DataRow constructor. When closeAfterRead is False, the caller keeps ownership of the
        ''' reader and is responsible for closing it.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            ' The values come from whichever record the reader is on. Nothing here calls Read, so
            ' the caller must have advanced the reader before constructing.
            _entityID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
            _itemID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemID", 0)
            _description = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
            _inventoryUnit = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryUnit", Nothing)
            _countType = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "CountType", Integer.MinValue)
            _forInventory = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ForInventory", False)
            _isInventoryTotal = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsInventoryTotal", False)
            _dayNo = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "DayNo", Integer.MinValue)
            _weekNo = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "WeekNo", Integer.MinValue)
            _periodNo = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "PeriodNo", Integer.MinValue)
            _locationHeader = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "LocationHeader", Nothing)
            _locationName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "LocationName", Nothing)
            _franchiseeName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "FranchiseeName", Nothing)
            _storeName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "StoreName", Nothing)
            _areaName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "AreaName", Nothing)
            ' The NoOfStores and NoOfAreas defaults of 1 are repeated here. If they change, they
            ' must change in all three lookup constructors, the field initializers and Empty
            ' together.
            _noOfStores = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "NoOfStores", 1)
            _noOfStoresLY = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "NoOfStoresLY", 0)
            _noOfSSSStores = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "NoOfSSSStores", 0)
            _noOfSSSStoresLY = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "NoOfSSSStoresLY", 0)
            _noOfAreas = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "NoOfAreas", 1)
            _noOfDays = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "NoOfDays", 0)
            _storeDays = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "StoreDays", 0)
            _storeDaysLY = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "StoreDaysLY", 0)
            _itemVarianceQty = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "ItemVarianceQty", 0)
            _itemVarianceValue = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "ItemVarianceValue", Nothing)
            _isAverage = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsAverage", False)
            _sales = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "Sales", Nothing)
            _wTDSales = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "WTDSales", Nothing)
            _pTDSales = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "PTDSales", Nothing)
            _salesLY = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "SalesLY", Nothing)
            _sSSSales = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "SSSSales", Nothing)
            _sSSSalesLY = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "SSSSalesLY", Nothing)
            _transactionCount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "TransactionCount", Nothing)
            _transactionCountLY = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "TransactionCountLY", Nothing)
            _sSSTransactionCount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "SSSTransactionCount", Nothing)
            _sSSTransactionCountLY = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "SSSTransactionCountLY", Nothing)
            _customerCount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "CustomerCount", Nothing)
            _customerCountLY = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "CustomerCountLY", Nothing)
            _salesMorning = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "SalesMorning", Nothing)
            _salesMorningLY = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "SalesMorningLY", Nothing)
            _salesLunch = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "SalesLunch", Nothing)
            _salesLunchLY = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "SalesLunchLY", Nothing)
            _salesAfternoon = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "SalesAfternoon", Nothing)
            _salesAfternoonLY = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "SalesAfternoonLY", Nothing)
            _salesDinner = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "SalesDinner", Nothing)
            _salesDinnerLY = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "SalesDinnerLY", Nothing)
            _salesNight = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "SalesNight", Nothing)
            _salesNightLY = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "SalesNightLY", Nothing)
            _perPersonExpendPRA = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "PerPersonExpendPRA", Nothing)
            _perPersonExpendPRALY = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "PerPersonExpendPRALY", Nothing)
            _salesVarianceAreaAvg = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "SalesVarianceAreaAvg", Nothing)
            _sSSSalesVarianceAreaAvg = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "SSSSalesVarianceAreaAvg", Nothing)
            _transactionCountVarianceAreaAvg = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "TransactionCountVarianceAreaAvg", Nothing)
            _sSSTransactionCountVarianceAreaAvg = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "SSSTransactionCountVarianceAreaAvg", Nothing)
            _lowOrderTimeCount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "LowOrderTimeCount", 0)
            _lowWindowTimeCount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "LowWindowTimeCount", 0)
            _totalServiceTransCount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "TotalServiceTransCount", 0)
            _paidOuts = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "PaidOuts", Nothing)
            _managerVoids = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "ManagerVoids", Nothing)
            _clerkVoids = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "ClerkVoids", Nothing)
            _cashUpOver = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "CashUpOver", Nothing)
            _cashUpCards = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "CashUpCards", Nothing)
            _cashUpDeposit = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "CashUpDeposit", Nothing)
            _forecastSales = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "ForecastSales", Nothing)
            _planSales = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "PlanSales", Nothing)
            _coupons = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "Coupons", Nothing)
            _discounts = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "Discounts", Nothing)
            _grossSales = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "GrossSales", Nothing)
            ' ActualCOS stays non-nullable on this path as well, so a missing value and a real
            ' zero cannot be told apart afterwards.
            _actualCOS = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ActualCOS", 0.0)
            _addOnSalesItemQty = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "AddOnSalesItemQty", Nothing)
            _drinkIncidenceItemQty = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "DrinkIncidenceItemQty", Nothing)
            _laborActualCost = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "LaborActualCost", Nothing)
            _laborActualHour = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "LaborActualHour", Nothing)
            _laborTeamPercent = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "LaborTeamPercent", Nothing)
            _laborMgmtActualHour = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "LaborMgmtActualHour", Nothing)
            _laborLunchActualHour = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "LaborLunchActualHour", Nothing)
            _laborDinnerActualHour = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "LaborDinnerActualHour", Nothing)
            _laborAverageHourlyRate = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "LaborAverageHourlyRate", Nothing)
            _laborOvertimeHour = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "LaborOvertimeHour", Nothing)
            _laborOvertimeAverageHourlyRate = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "LaborOvertimeAverageHourlyRate", Nothing)
            _laborOvertimePremium = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "LaborOvertimePremium", Nothing)
            _laborHourlyMgmtOvertimeHour = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "LaborHourlyMgmtOvertimeHour", Nothing)
            _laborUnrecordedMealBreaks = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "LaborUnrecordedMealBreaks", Nothing)
            _lowTotalTimeCount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "LowTotalTimeCount", 0)
            _itemGroup = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ItemGroup", Nothing)
            _itemSortGroup = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ItemSortGroup", Nothing)
            _itemSortGroupOrder = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "ItemSortGroupOrder", Integer.MinValue)
            _salesForItemVariance = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "SalesForItemVariance", Nothing)
            _date = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Date)(reader, "Date", MxConstants.DATETIME_NULL)
            ' The reader is closed only after every field has been read. If a lookup throws
            ' earlier, control leaves before this point and the reader stays open for the caller
            ' to dispose.
            If closeAfterRead Then
                reader.Close()
            End If

        End Sub

#End Region

        ''' <summary>
        ''' Instantiates a new instance of the of object.
        ''' </summary>
        ''' <param name="dictionary">The dictionary used to populate the object.</param>
        ''' <remarks>Uses the default implementation to get values 
        ''' from the dictionary.</remarks>
        Public Sub New(ByVal dictionary As IDictionary)

            ' Each field is looked up under the same key names that Items produces. EntityID is
            ' again given Long.MinValue, not the 0 a default-constructed line holds.
            _entityID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
            _itemID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", 0)
            ' Unlike the row and reader constructors, string fields here are given String.Empty,
            ' the same value Empty assigns, so a missing key is handed an empty string rather than
            ' Nothing.
            _description = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
            _inventoryUnit = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", String.Empty)
            _countType = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "CountType", Integer.MinValue)
            _forInventory = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ForInventory", False)
            _isInventoryTotal = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsInventoryTotal", False)
            _dayNo = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "DayNo", Integer.MinValue)
            _weekNo = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "WeekNo", Integer.MinValue)
            _periodNo = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PeriodNo", Integer.MinValue)
            _locationHeader = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LocationHeader", String.Empty)
            _locationName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LocationName", String.Empty)
            _franchiseeName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FranchiseeName", String.Empty)
            _storeName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreName", String.Empty)
            _areaName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AreaName", String.Empty)
            ' NoOfStores and NoOfAreas keep the default of 1 here too, consistent with the other
            ' lookup constructors.
            _noOfStores = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "NoOfStores", 1)
            _noOfStoresLY = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "NoOfStoresLY", 0)
            _noOfSSSStores = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "NoOfSSSStores", 0)
            _noOfSSSStoresLY = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "NoOfSSSStoresLY", 0)
            _noOfAreas = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "NoOfAreas", 1)
            _noOfDays = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "NoOfDays", 0)
            _storeDays = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "StoreDays", 0)
            _storeDaysLY = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "StoreDaysLY", 0)
            _itemVarianceQty = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ItemVarianceQty", 0)
            ' Nullable figures remain Nothing by default on this path, so derived properties over
            ' a sparse dictionary return Nothing rather than 0.
            _itemVarianceValue = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "ItemVarianceValue", Nothing)
            _isAverage = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsAverage", False)
            _sales = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "Sales", Nothing)
            _wTDSales = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "WTDSales", Nothing)
            _pTDSales = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "PTDSales", Nothing)
            _salesLY = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "SalesLY", Nothing)
            _sSSSales = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "SSSSales", Nothing)
            _sSSSalesLY = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "SSSSalesLY", Nothing)
            _transactionCount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "TransactionCount", Nothing)
            _transactionCountLY = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "TransactionCountLY", Nothing)
            _sSSTransactionCount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "SSSTransactionCount", Nothing)
            _sSSTransactionCountLY = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "SSSTransactionCountLY", Nothing)
            _customerCount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "CustomerCount", Nothing)
            _customerCountLY = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "CustomerCountLY", Nothing)
            _salesMorning = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "SalesMorning", Nothing)
            _salesMorningLY = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "SalesMorningLY", Nothing)
            _salesLunch = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "SalesLunch", Nothing)
            _salesLunchLY = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "SalesLunchLY", Nothing)
            _salesAfternoon = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "SalesAfternoon", Nothing)
            _salesAfternoonLY = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "SalesAfternoonLY", Nothing)
            _salesDinner = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "SalesDinner", Nothing)
            _salesDinnerLY = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "SalesDinnerLY", Nothing)
            _salesNight = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "SalesNight", Nothing)
            _salesNightLY = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "SalesNightLY", Nothing)
            _perPersonExpendPRA = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "PerPersonExpendPRA", Nothing)
            _perPersonExpendPRALY = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "PerPersonExpendPRALY", Nothing)
            _salesVarianceAreaAvg = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "SalesVarianceAreaAvg", Nothing)
            _sSSSalesVarianceAreaAvg = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "SSSSalesVarianceAreaAvg", Nothing)
            _transactionCountVarianceAreaAvg = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "TransactionCountVarianceAreaAvg", Nothing)
            _sSSTransactionCountVarianceAreaAvg = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "SSSTransactionCountVarianceAreaAvg", Nothing)
            _lowOrderTimeCount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "LowOrderTimeCount", 0)
            _lowWindowTimeCount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "LowWindowTimeCount", 0)
            _totalServiceTransCount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TotalServiceTransCount", 0)
            _paidOuts = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "PaidOuts", Nothing)
            _managerVoids = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "ManagerVoids", Nothing)
            _clerkVoids = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "ClerkVoids", Nothing)
            _cashUpOver = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "CashUpOver", Nothing)
            _cashUpCards = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "CashUpCards", Nothing)
            _cashUpDeposit = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "CashUpDeposit", Nothing)
            _forecastSales = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "ForecastSales", Nothing)
            _planSales = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "PlanSales", Nothing)
            _coupons = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "Coupons", Nothing)
            _discounts = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "Discounts", Nothing)
            _grossSales = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "GrossSales", Nothing)
            ' ActualCOS is given a zero default, identical to the row and reader paths.
            _actualCOS = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ActualCOS", 0.0)
            _addOnSalesItemQty = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "AddOnSalesItemQty", Nothing)
            _drinkIncidenceItemQty = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "DrinkIncidenceItemQty", Nothing)
            _laborActualCost = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "LaborActualCost", Nothing)
            _laborActualHour = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "LaborActualHour", Nothing)
            _laborTeamPercent = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "LaborTeamPercent", Nothing)
            _laborMgmtActualHour = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "LaborMgmtActualHour", Nothing)
            _laborLunchActualHour = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "LaborLunchActualHour", Nothing)
            _laborDinnerActualHour = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "LaborDinnerActualHour", Nothing)
            _laborAverageHourlyRate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "LaborAverageHourlyRate", Nothing)
            _laborOvertimeHour = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "LaborOvertimeHour", Nothing)
            _laborOvertimeAverageHourlyRate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "LaborOvertimeAverageHourlyRate", Nothing)
            _laborOvertimePremium = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "LaborOvertimePremium", Nothing)
            _laborHourlyMgmtOvertimeHour = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "LaborHourlyMgmtOvertimeHour", Nothing)
            _laborUnrecordedMealBreaks = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "LaborUnrecordedMealBreaks", Nothing)
            _lowTotalTimeCount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "LowTotalTimeCount", 0)
            ' The item grouping strings are given String.Empty here, against Nothing on the row
            ' and reader paths, while ItemSortGroupOrder keeps the Integer.MinValue sentinel.
            _itemGroup = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemGroup", String.Empty)
            _itemSortGroup = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemSortGroup", String.Empty)
            _itemSortGroupOrder = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ItemSortGroupOrder", Integer.MinValue)
            _salesForItemVariance = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "SalesForItemVariance", Nothing)
            ' Date is given MxConstants.DATETIME_NULL, consistent with the other lookup
            ' constructors and Empty.
            _date = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "Date", MxConstants.DATETIME_NULL)

        End Sub

#Region " Private Fields "
            ''' <summary>
            ''' _entityID has no initializer, so a default-constructed line starts at 0, whereas
            ''' every lookup constructor and Empty use Long.MinValue. The attribute only hides the
            ''' field from debugger variable windows; the EntityID property stays visible.
            ''' </summary>
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
            ''' <summary>
            ''' _itemID is explicitly 0, the same value the lookup constructors hand over as
            ''' default, so ItemID reads 0 however the line was built without that column.
            ''' </summary>
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Long = 0
            ''' <summary>
            ''' String fields start as Nothing. The string setters handle that case without calling
            ''' Equals on a Nothing reference.
            ''' </summary>
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description As String
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnit As String
            ''' <summary>
            ''' _countType, _dayNo, _weekNo and _periodNo start at 0 here, not at the
            ''' Integer.MinValue sentinel the lookup constructors and Empty use.
            ''' </summary>
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _countType As Integer
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _forInventory As Boolean
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _isInventoryTotal As Boolean
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dayNo As Integer
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _weekNo As Integer
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _periodNo As Integer
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _locationHeader As String
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _locationName As String
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _franchiseeName As String
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeName As String
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _areaName As String
            ''' <summary>
            ''' _noOfStores starts at 1, matching the constructors and Empty; it is the multiplier
            ''' in the PollPercent denominator.
            ''' </summary>
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _noOfStores As Long = 1
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _noOfStoresLY As Long = 0
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _noOfSSSStores As Long = 0
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _noOfSSSStoresLY As Long = 0
            ''' <summary>
            ''' _noOfAreas starts at 1, like _noOfStores; nothing in this class reads it in a
            ''' calculation.
            ''' </summary>
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _noOfAreas As Long = 1
            ''' <summary>
            ''' _noOfDays starts at 0, so on a default-constructed line AvgNoOfStores, PollPercent
            ''' and every PRA property return Nothing until NoOfDays is set.
            ''' </summary>
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _noOfDays As Long = 0
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeDays As Long = 0
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeDaysLY As Long = 0
            ''' <summary>
            ''' Double, unlike the Decimal figures, so its setter compares with Double equality.
            ''' </summary>
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemVarianceQty As Double = 0
            ''' <summary>
            ''' Nullable fields start without a value, which every derived property treats as
            ''' missing.
            ''' </summary>
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemVarianceValue As Nullable(Of Decimal)
            ''' <summary>
            ''' The explicit False is the same as the Boolean default; the IsAverage setter treats
            ''' Nothing and False alike.
            ''' </summary>
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _isAverage As Boolean = False
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sales As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wTDSales As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pTDSales As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesLY As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sSSSales As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sSSSalesLY As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionCount As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionCountLY As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sSSTransactionCount As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sSSTransactionCountLY As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerCount As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerCountLY As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesMorning As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesMorningLY As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesLunch As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesLunchLY As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesAfternoon As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesAfternoonLY As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesDinner As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesDinnerLY As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesNight As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesNightLY As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _perPersonExpendPRA As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _perPersonExpendPRALY As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesVarianceAreaAvg As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sSSSalesVarianceAreaAvg As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionCountVarianceAreaAvg As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sSSTransactionCountVarianceAreaAvg As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lowOrderTimeCount As Long = 0
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lowWindowTimeCount As Long = 0
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalServiceTransCount As Long = 0
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _paidOuts As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _managerVoids As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _clerkVoids As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cashUpOver As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cashUpCards As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cashUpDeposit As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _forecastSales As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _planSales As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _coupons As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _discounts As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _grossSales As Nullable(Of Decimal)
            ''' <summary>
            ''' _actualCOS starts at zero and can never be missing, unlike the nullable money fields
            ''' around it.
            ''' </summary>
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _actualCOS As Decimal = 0.0
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _addOnSalesItemQty As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _drinkIncidenceItemQty As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _laborActualCost As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _laborActualHour As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _laborTeamPercent As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _laborMgmtActualHour As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _laborLunchActualHour As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _laborDinnerActualHour As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _laborAverageHourlyRate As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _laborOvertimeHour As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _laborOvertimeAverageHourlyRate As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _laborOvertimePremium As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _laborHourlyMgmtOvertimeHour As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _laborUnrecordedMealBreaks As Nullable(Of Decimal)
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lowTotalTimeCount As Long = 0
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemGroup As String
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemSortGroup As String
            ''' <summary>
            ''' _itemSortGroupOrder starts at 0 here, but at Integer.MinValue when the line comes
            ''' from a lookup constructor or is Empty.
            ''' </summary>
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemSortGroupOrder As Integer
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesForItemVariance As Nullable(Of Decimal)
            ''' <summary>
            ''' _date starts at the Date type's default, not MxConstants.DATETIME_NULL.
            ''' </summary>
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _date As Date
            ''' <summary>
            ''' _items is the cache behind Items: Nothing means it must be rebuilt from the fields
            ''' on the next read. Every setter that changes a value resets it, and no constructor
            ''' fills it. It is also the one field left visible to the debugger.
            ''' </summary>
            Private _items As Dictionary(Of String, Object)

#End Region

#Region " Public Properties "

#Region " Derived Properties "

        ''' <summary>
        ''' PollPercent is StoreDays divided by the product of NoOfDays and NoOfStores, returned as
        ''' a fraction, not scaled to 100. For example, 26 store days over 7 days and 4 stores gives
        ''' 26 / 28 ≈ 0.9286. It is Nothing when either factor is 0.
        ''' </summary>
        Public ReadOnly Property PollPercent() As Nullable(Of Decimal)
            Get

                Dim denominator As Nullable(Of Decimal)
                ' The product is taken in Long before it is wrapped as a Decimal, and it is never
                ' missing, so only a zero product stops the division.
                denominator = New Nullable(Of Decimal)(Me.NoOfDays * Me.NoOfStores)
                Return Me.Divide(New Nullable(Of Decimal)(Me.StoreDays), denominator)

            End Get
        End Property

        ''' <summary>
        ''' SSSSalesVariance is a plain difference in the sales' own units, not a ratio. SSSSales
        ''' 8400 against SSSSalesLY 8000 gives 400, and it is Nothing when either is missing or
        ''' exactly 0.
        ''' </summary>
        Public ReadOnly Property SSSSalesVariance() As Nullable(Of Decimal)
            Get

                Return Me.Variance(Me.SSSSales, Me.SSSSalesLY)

            End Get
        End Property

        ''' <summary>
        ''' AvgNoOfStores is StoreDays divided by NoOfDays. Twenty-eight store days over 7 days
        ''' gives 4, and 26 over 7 gives about 3.714. Every PRA property divides by it, so a Nothing
        ''' here, when NoOfDays is 0, spreads to all of them.
        ''' </summary>
        Public ReadOnly Property AvgNoOfStores() As Nullable(Of Decimal)
            Get

                Dim denominator As Nullable(Of Decimal)
                denominator = New Nullable(Of Decimal)(Me.NoOfDays)
                Return Me.Divide(New Nullable(Of Decimal)(Me.StoreDays), denominator)

            End Get
        End Property

        ''' <summary>
        ''' SSSSalesPRA is SSSSales divided by AvgNoOfStores. 8400 over 4 gives 2100, and it is
        ''' Nothing when either operand is missing or AvgNoOfStores is 0.
        ''' </summary>
        Public ReadOnly Property SSSSalesPRA() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.SSSSales, Me.AvgNoOfStores)

            End Get
        End Property

        ''' <summary>
        ''' The LY figure is divided by the same AvgNoOfStores as the current one, computed from
        ''' StoreDays and NoOfDays. StoreDaysLY and NoOfStoresLY take no part: 8000 over 4 gives
        ''' 2000.
        ''' </summary>
        Public ReadOnly Property SSSSalesPRALY() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.SSSSalesLY, Me.AvgNoOfStores)

            End Get
        End Property

        ''' <summary>
        ''' Both PRA values share one divisor, so when every input is present and non-zero this
        ''' equals SSSSalesVariance divided by AvgNoOfStores: 2100 − 2000 = 100 = 400 / 4.
        ''' </summary>
        Public ReadOnly Property SSSSalesPRAVariance() As Nullable(Of Decimal)
            Get

                Return Me.Variance(Me.SSSSalesPRA, Me.SSSSalesPRALY)

            End Get
        End Property

        ''' <summary>
        ''' SalesVariance is Sales minus SalesLY. 10000 against 9000 gives 1000. A zero on either
        ''' side gives Nothing rather than the full other figure.
        ''' </summary>
        Public ReadOnly Property SalesVariance() As Nullable(Of Decimal)
            Get

                Return Me.Variance(Me.Sales, Me.SalesLY)

            End Get
        End Property

        ''' <summary>
        ''' Unlike TransactionCountVariance, both counts are first divided by AvgNoOfStores. 700 and
        ''' 560 with an average of 4 give 175 − 140 = 35. If AvgNoOfStores is Nothing or 0, both
        ''' quotients are Nothing and so is the result.
        ''' </summary>
        Public ReadOnly Property SSSTransactionCountVariance() As Nullable(Of Decimal)
            Get

                Return Me.Variance(Me.Divide(Me.SSSTransactionCount, Me.AvgNoOfStores), Me.Divide(Me.SSSTransactionCountLY, Me.AvgNoOfStores))

            End Get
        End Property

        ''' <summary>
        ''' TransactionCountVariance takes the raw counts with no store scaling. 400 against 380
        ''' gives 20.
        ''' </summary>
        Public ReadOnly Property TransactionCountVariance() As Nullable(Of Decimal)
            Get

                Return Me.Variance(Me.TransactionCount, Me.TransactionCountLY)

            End Get
        End Property

        ''' <summary>
        ''' SalesPRA is Sales divided by AvgNoOfStores. 10000 over 4 gives 2500. A Sales of 0 gives
        ''' 0 here, because Divide accepts a zero dividend, but SalesPRAVariance then returns
        ''' Nothing, because Variance rejects zero.
        ''' </summary>
        Public ReadOnly Property SalesPRA() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.Sales, Me.AvgNoOfStores)

            End Get
        End Property

        ''' <summary>
        ''' SalesPRALY divides SalesLY by the current-period AvgNoOfStores. 9000 over 4 gives 2250.
        ''' </summary>
        Public ReadOnly Property SalesPRALY() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.SalesLY, Me.AvgNoOfStores)

            End Get
        End Property

        ''' <summary>
        ''' SalesPRAVariance subtracts the two quotients above. 2500 − 2250 gives 250.
        ''' </summary>
        Public ReadOnly Property SalesPRAVariance() As Nullable(Of Decimal)
            Get

                Return Me.Variance(Me.SalesPRA, Me.SalesPRALY)

            End Get
        End Property


        ''' <summary>
        ''' GuestCheck is Sales divided by TransactionCount. 10000 over 400 gives 25. A missing or
        ''' zero TransactionCount gives Nothing.
        ''' </summary>
        Public ReadOnly Property GuestCheck() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.Sales, Me.TransactionCount)

            End Get
        End Property

        ''' <summary>
        ''' GuestCheckLY uses the LY pair in the same way. 9000 over 380 gives about 23.684.
        ''' </summary>
        Public ReadOnly Property GuestCheckLY() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.SalesLY, Me.TransactionCountLY)

            End Get
        End Property

        ''' <summary>
        ''' GuestCheckVariance is a difference of two quotients. From the figures above, 25 −
        ''' 23.684… ≈ 1.316. It is Nothing if either quotient is missing or exactly 0.
        ''' </summary>
        Public ReadOnly Property GuestCheckVariance() As Nullable(Of Decimal)
            Get

                Return Me.Variance(Me.GuestCheck, Me.GuestCheckLY)

            End Get
        End Property

        ''' <summary>
        ''' PerPersonExpend is Sales divided by CustomerCount. 10000 over 500 gives 20. It is
        ''' computed independently of the stored PerPersonExpendPRA value.
        ''' </summary>
        Public ReadOnly Property PerPersonExpend() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.Sales, Me.CustomerCount)

            End Get
        End Property

        ''' <summary>
        ''' PerPersonExpendLY is SalesLY divided by CustomerCountLY. 9000 over 450 gives 20.
        ''' </summary>
        Public ReadOnly Property PerPersonExpendLY() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.SalesLY, Me.CustomerCountLY)

            End Get
        End Property

        ''' <summary>
        ''' PerPersonExpendVariance subtracts the LY value from the current one. Equal values such
        ''' as 20 and 20 give 0, not Nothing, because only zero inputs are rejected.
        ''' </summary>
        Public ReadOnly Property PerPersonExpendVariance() As Nullable(Of Decimal)
            Get

                Return Me.Variance(Me.PerPersonExpend, Me.PerPersonExpendLY)

            End Get
        End Property

        ''' <summary>
        ''' CustomerCountPRA is CustomerCount divided by AvgNoOfStores. 500 over 4 gives 125.
        ''' </summary>
        Public ReadOnly Property CustomerCountPRA() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.CustomerCount, Me.AvgNoOfStores)

            End Get
        End Property

        ''' <summary>
        ''' CustomerCountPRALY uses the same current-period AvgNoOfStores. 450 over 4 gives 112.5.
        ''' </summary>
        Public ReadOnly Property CustomerCountPRALY() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.CustomerCountLY, Me.AvgNoOfStores)

            End Get
        End Property

        ''' <summary>
        ''' CustomerCountPRAVariance subtracts the two PRA values. 125 − 112.5 gives 12.5.
        ''' </summary>
        Public ReadOnly Property CustomerCountPRAVariance() As Nullable(Of Decimal)
            Get

                Return Me.Variance(Me.CustomerCountPRA, Me.CustomerCountPRALY)

            End Get
        End Property

        ''' <summary>
        ''' SalesMorningPRA is SalesMorning divided by AvgNoOfStores. 1200 over 4 gives 300. The
        ''' day-part PRA properties follow this same pattern but are computed separately; nothing
        ''' checks that they add up to SalesPRA.
        ''' </summary>
        Public ReadOnly Property SalesMorningPRA() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.SalesMorning, Me.AvgNoOfStores)

            End Get
        End Property

        ''' <summary>
        ''' The LY morning figure is divided by the current-period average. 1000 over 4 gives 250.
        ''' </summary>
        Public ReadOnly Property SalesMorningPRALY() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.SalesMorningLY, Me.AvgNoOfStores)

            End Get
        End Property

        ''' <summary>
        ''' SalesMorningPRAVariance subtracts the LY PRA from the current one. 300 − 250 gives 50.
        ''' </summary>
        Public ReadOnly Property SalesMorningPRAVariance() As Nullable(Of Decimal)
            Get

                Return Me.Variance(Me.SalesMorningPRA, Me.SalesMorningPRALY)

            End Get
        End Property

        ''' <summary>
        ''' SalesLunchPRA is SalesLunch divided by AvgNoOfStores. 3600 over 4 gives 900.
        ''' </summary>
        Public ReadOnly Property SalesLunchPRA() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.SalesLunch, Me.AvgNoOfStores)

            End Get
        End Property

        ''' <summary>
        ''' SalesLunchPRALY divides SalesLunchLY by the current-period average. 3200 over 4 gives
        ''' 800.
        ''' </summary>
        Public ReadOnly Property SalesLunchPRALY() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.SalesLunchLY, Me.AvgNoOfStores)

            End Get
        End Property

        ''' <summary>
        ''' SalesLunchPRAVariance subtracts the two lunch PRA values. 900 − 800 gives 100, and it is
        ''' Nothing if either lunch figure is missing or 0.
        ''' </summary>
        Public ReadOnly Property SalesLunchPRAVariance() As Nullable(Of Decimal)
            Get

                Return Me.Variance(Me.SalesLunchPRA, Me.SalesLunchPRALY)

            End Get
        End Property

        ''' <summary>
        ''' SalesAfternoonPRA is SalesAfternoon divided by AvgNoOfStores. 1600 over 4 gives 400.
        ''' </summary>
        Public ReadOnly Property SalesAfternoonPRA() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.SalesAfternoon, Me.AvgNoOfStores)

            End Get
        End Property

        ''' <summary>
        ''' SalesAfternoonPRALY divides SalesAfternoonLY by the current-period average. 1800 over 4
        ''' gives 450.
        ''' </summary>
        Public ReadOnly Property SalesAfternoonPRALY() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.SalesAfternoonLY, Me.AvgNoOfStores)

            End Get
        End Property

        ''' <summary>
        ''' The result can be negative: 400 − 450 gives −50.
        ''' </summary>
        Public ReadOnly Property SalesAfternoonPRAVariance() As Nullable(Of Decimal)
            Get

                Return Me.Variance(Me.SalesAfternoonPRA, Me.SalesAfternoonPRALY)

            End Get
        End Property

        ''' <summary>
        ''' SalesDinnerPRA is SalesDinner divided by AvgNoOfStores. 2800 over 4 gives 700.
        ''' </summary>
        Public ReadOnly Property SalesDinnerPRA() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.SalesDinner, Me.AvgNoOfStores)

            End Get
        End Property

        ''' <summary>
        ''' SalesDinnerPRALY divides SalesDinnerLY by the current-period average. 2400 over 4 gives
        ''' 600.
        ''' </summary>
        Public ReadOnly Property SalesDinnerPRALY() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.SalesDinnerLY, Me.AvgNoOfStores)

            End Get
        End Property

        ''' <summary>
        ''' SalesDinnerPRAVariance subtracts the two dinner PRA values. 700 − 600 gives 100.
        ''' </summary>
        Public ReadOnly Property SalesDinnerPRAVariance() As Nullable(Of Decimal)
            Get

                Return Me.Variance(Me.SalesDinnerPRA, Me.SalesDinnerPRALY)

            End Get
        End Property

        ''' <summary>
        ''' SalesNightPRA is SalesNight divided by AvgNoOfStores. 800 over 4 gives 200.
        ''' </summary>
        Public ReadOnly Property SalesNightPRA() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.SalesNight, Me.AvgNoOfStores)

            End Get
        End Property

        ''' <summary>
        ''' SalesNightPRALY divides SalesNightLY by the current-period average. If SalesNightLY is
        ''' missing, this is Nothing.
        ''' </summary>
        Public ReadOnly Property SalesNightPRALY() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.SalesNightLY, Me.AvgNoOfStores)

            End Get
        End Property

        ''' <summary>
        ''' SalesNightPRAVariance subtracts the two night PRA values. With SalesNightPRALY Nothing,
        ''' as above, the result is Nothing instead of 200.
        ''' </summary>
        Public ReadOnly Property SalesNightPRAVariance() As Nullable(Of Decimal)
            Get

                Return Me.Variance(Me.SalesNightPRA, Me.SalesNightPRALY)

            End Get
        End Property

        ''' <summary>
        ''' LowWindowTimePercent is LowWindowTimeCount divided by TotalServiceTransCount, returned
        ''' as a fraction. 30 over 600 gives 0.05. Both counts are non-nullable Longs, so only a
        ''' zero TotalServiceTransCount yields Nothing.
        ''' </summary>
        Public ReadOnly Property LowWindowTimePercent() As Nullable(Of Decimal)
            Get

                Dim numerator As Nullable(Of Decimal)
                numerator = New Nullable(Of Decimal)(Me.LowWindowTimeCount)
                Dim denominator As Nullable(Of Decimal)
                denominator = New Nullable(Of Decimal)(Me.TotalServiceTransCount)
                Return Me.Divide(numerator, denominator)

            End Get
        End Property

        ''' <summary>
        ''' LowOrderTimePercent uses the same denominator. 45 over 600 gives 0.075.
        ''' </summary>
        Public ReadOnly Property LowOrderTimePercent() As Nullable(Of Decimal)
            Get

                Dim numerator As Nullable(Of Decimal)
                numerator = New Nullable(Of Decimal)(Me.LowOrderTimeCount)
                Dim denominator As Nullable(Of Decimal)
                denominator = New Nullable(Of Decimal)(Me.TotalServiceTransCount)
                Return Me.Divide(numerator, denominator)

            End Get
        End Property

        ''' <summary>
        ''' LowTotalTimePercent uses the same denominator again. 12 over 600 gives 0.02. The three
        ''' percentages are divided independently, and nothing requires them to be consistent with
        ''' one another.
        ''' </summary>
        Public ReadOnly Property LowTotalTimePercent() As Nullable(Of Decimal)
            Get

                Dim numerator As Nullable(Of Decimal)
                numerator = New Nullable(Of Decimal)(Me.LowTotalTimeCount)
                Dim denominator As Nullable(Of Decimal)
                denominator = New Nullable(Of Decimal)(Me.TotalServiceTransCount)
                Return Me.Divide(numerator, denominator)

            End Get
        End Property

        ''' <summary>
        ''' ManagerVoidsPercent divides by GrossSales, not Sales. 150 over 12000 gives 0.0125.
        ''' </summary>
        Public ReadOnly Property ManagerVoidsPercent() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.ManagerVoids, Me.GrossSales)

            End Get
        End Property

        ''' <summary>
        ''' ClerkVoidsPercent also divides by GrossSales. 90 over 12000 gives 0.0075.
        ''' </summary>
        Public ReadOnly Property ClerkVoidsPercent() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.ClerkVoids, Me.GrossSales)

            End Get
        End Property

        ''' <summary>
        ''' CouponsPercent divides by GrossSales. 240 over 12000 gives 0.02.
        ''' </summary>
        Public ReadOnly Property CouponsPercent() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.Coupons, Me.GrossSales)

            End Get
        End Property

        ''' <summary>
        ''' DiscountsPercent divides by GrossSales. 360 over 12000 gives 0.03. All four of these
        ''' percentages are Nothing when GrossSales is missing or 0.
        ''' </summary>
        Public ReadOnly Property DiscountsPercent() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.Discounts, Me.GrossSales)

            End Get
        End Property

        ''' <summary>
        ''' ItemVariancePercent divides ItemVarianceValue by Sales and keeps its sign. −50 over
        ''' 10000 gives −0.005.
        ''' </summary>
        Public ReadOnly Property ItemVariancePercent() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.ItemVarianceValue, Me.Sales)

            End Get
        End Property

        ''' <summary>
        ''' AverageItemVariancePercent uses the same dividend over SalesForItemVariance instead of
        ''' Sales. −50 over 8000 gives −0.00625.
        ''' </summary>
        Public ReadOnly Property AverageItemVariancePercent() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.ItemVarianceValue, Me.SalesForItemVariance)

            End Get
        End Property

        ''' <summary>
        ''' ActualCOSPercent divides ActualCOS by Sales. 3000 over 10000 gives 0.3. An ActualCOS of
        ''' 0 gives 0 rather than Nothing, since it is never missing.
        ''' </summary>
        Public ReadOnly Property ActualCOSPercent() As Nullable(Of Decimal)
            Get

                Return Me.Divide(New Nullable(Of Decimal)(Me.ActualCOS), Me.Sales)

            End Get
        End Property

        ''' <summary>
        ''' AddOnSalesIndex divides AddOnSalesItemQty by CustomerCount. 120 over 500 gives 0.24.
        ''' </summary>
        Public ReadOnly Property AddOnSalesIndex() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.AddOnSalesItemQty, Me.CustomerCount)

            End Get
        End Property

        ''' <summary>
        ''' DrinkIncidenceIndex divides DrinkIncidenceItemQty by CustomerCount. 350 over 500 gives
        ''' 0.7.
        ''' </summary>
        Public ReadOnly Property DrinkIncidenceIndex() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.DrinkIncidenceItemQty, Me.CustomerCount)

            End Get
        End Property

        ''' <summary>
        ''' SalesPerManHour divides GrossSales, not Sales, by LaborActualHour. 12000 over 300 gives
        ''' 40.
        ''' </summary>
        Public ReadOnly Property SalesPerManHour() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.GrossSales, Me.LaborActualHour)

            End Get
        End Property

        ''' <summary>
        ''' TotalLaborPercent divides LaborActualCost by Sales, not GrossSales. 2500 over 10000
        ''' gives 0.25.
        ''' </summary>
        Public ReadOnly Property TotalLaborPercent() As Nullable(Of Decimal)
            Get

                Return Me.Divide(Me.LaborActualCost, Me.Sales)

            End Get
        End Property

#End Region

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Variance returns currentValue − previousValue, a difference in the inputs' own units, or
        ''' Nothing when either side is missing or exactly 0. Zero counts as missing: Variance(500,
        ''' 0) is Nothing while Variance(500, 400) is 100. Negative inputs pass through, so
        ''' Variance(−20, −50) is 30.
        ''' </summary>
        Private Function Variance(ByVal currentValue As Nullable(Of Decimal), ByVal previousValue As Nullable(Of Decimal)) As Nullable(Of Decimal)
            ' The HasValue test comes first on each side, so the comparison with 0 is only reached
            ' for a value that is present, and OrElse stops at the first failing side.
            If (Not currentValue.HasValue OrElse currentValue = 0) _
                OrElse (Not previousValue.HasValue OrElse previousValue = 0) Then
                Return Nothing
            Else
                ' Both operands are known to have values here, so the lifted subtraction always
                ' yields a value.
                Return currentValue - previousValue
            End If
        End Function

        ''' <summary>
        ''' Divide returns dividend / divisor, or Nothing when the divisor is missing or 0 or the
        ''' dividend is missing. A zero dividend is allowed and gives 0. Decimal division keeps up
        ''' to 28 significant digits, so Divide(1, 3) gives 0.3333333333333333333333333333.
        ''' </summary>
        Private Function Divide(ByVal dividend As Nullable(Of Decimal), ByVal divisor As Nullable(Of Decimal)) As Nullable(Of Decimal)
            ' The divisor is tested before any division, so a zero divisor yields Nothing and
            ' DivideByZeroException is never reached.
            If Not divisor.HasValue OrElse divisor = 0 _
                OrElse Not dividend.HasValue Then
                Return Nothing
            Else
                Return dividend / divisor
            End If
        End Function

#End Region


#Region " Public Properties On this Entity "
        ''' <summary>
        ''' Provides for the EntityID for the responding Entity Object.
        ''' </summary>
        Public Overridable Property EntityID() As Long
            Get
                Return _entityID
            End Get
            Set(ByVal value As Long)
                ' Nothing here means the Long default 0, and the three clauses together fire
                ' exactly when the new value differs from the old. From 0 to 7 matches the first
                ' clause, from 7 to 9 the second, and from 7 to 0 the third. Setting 7 over 7, or
                ' 0 over 0, raises nothing and keeps the Items cache.
                If _entityID = Nothing AndAlso Not value = Nothing OrElse _
                    Not _entityID = Nothing AndAlso Not _entityID.Equals(value) OrElse _
                    value = Nothing AndAlso Not _entityID = Nothing Then
                _entityID = value
                ' The cache is dropped before the event is raised. A handler that reads Items while
                ' handling the event gets a dictionary built with the new value.
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the ItemID for the responding Entity Object.
        ''' </summary>
        Public Overridable Property ItemID() As Long
            Get
                Return _itemID
            End Get
            Set(ByVal value As Long)
                ' ItemID follows the same three-clause test as EntityID, so reassigning the
                ' current id is silent. No derived property reads it.
                If _itemID = Nothing AndAlso Not value = Nothing OrElse _
                    Not _itemID = Nothing AndAlso Not _itemID.Equals(value) OrElse _
                    value = Nothing AndAlso Not _itemID = Nothing Then
                _itemID = value
                _items = Nothing
                OnPropertyChanged("ItemID")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the Description for the responding Entity Object.
        ''' </summary>
        Public Overridable Property Description() As String
            Get
                Return _description
            End Get
            Set(ByVal value As String)
                ' The first clause handles a Nothing old value before Equals is reached, so Equals
                ' is never called on Nothing. String.Equals is ordinal and case-sensitive, so
                ' "North" to "north" counts as a change, and so do Nothing to "" and "" to
                ' Nothing.
                If _description Is Nothing AndAlso value IsNot Nothing OrElse _
                    value IsNot Nothing AndAlso Not _description.Equals(value) OrElse _
                    value Is Nothing AndAlso _description IsNot Nothing Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the InventoryUnit for the responding Entity Object.
        ''' </summary>
        Public Overridable Property InventoryUnit() As String
            Get
                Return _inventoryUnit
            End Get
            Set(ByVal value As String)
                ' InventoryUnit uses the same string test as Description; a case-only change still
                ' clears Items and notifies. No derived property reads it.
                If _inventoryUnit Is Nothing AndAlso value IsNot Nothing OrElse _
                    value IsNot Nothing AndAlso Not _inventoryUnit.Equals(value) OrElse _
                    value Is Nothing AndAlso _inventoryUnit IsNot Nothing Then
                _inventoryUnit = value
                _items = Nothing
                OnPropertyChanged("InventoryUnit")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the CountType for the responding Entity Object.
        ''' </summary>
        Public Overridable Property CountType() As Integer
            Get
                Return _countType
            End Get
            Set(ByVal value As Integer)
                ' CountType compares as an Integer, where Nothing means 0. Moving from 0 to the
                ' Integer.MinValue sentinel counts as a change, so it notifies.
                If _countType = Nothing AndAlso Not value = Nothing OrElse _
                    Not _countType = Nothing AndAlso Not _countType.Equals(value) OrElse _
                    value = Nothing AndAlso Not _countType = Nothing Then
                _countType = value
                _items = Nothing
                OnPropertyChanged("CountType")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the ForInventory for the responding Entity Object.
        ''' </summary>
        Public Overridable Property ForInventory() As Boolean
            Get
                Return _forInventory
            End Get
            Set(ByVal value As Boolean)
                ' For a Boolean, Nothing is False, so the test reduces to old and new differing.
                ' Assigning Nothing when the field is already False does nothing.
                If _forInventory = Nothing AndAlso Not value = Nothing OrElse _
                    Not _forInventory = Nothing AndAlso Not _forInventory.Equals(value) OrElse _
                    value = Nothing AndAlso Not _forInventory = Nothing Then
                _forInventory = value
                _items = Nothing
                OnPropertyChanged("ForInventory")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the IsInventoryTotal for the responding Entity Object.
        ''' </summary>
        Public Overridable Property IsInventoryTotal() As Boolean
            Get
                Return _isInventoryTotal
            End Get
            Set(ByVal value As Boolean)
                ' IsInventoryTotal uses the same Boolean test. No derived property in this class
                ' reads it.
                If _isInventoryTotal = Nothing AndAlso Not value = Nothing OrElse _
                    Not _isInventoryTotal = Nothing AndAlso Not _isInventoryTotal.Equals(value) OrElse _
                    value = Nothing AndAlso Not _isInventoryTotal = Nothing Then
                _isInventoryTotal = value
                _items = Nothing
                OnPropertyChanged("IsInventoryTotal")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the DayNo for the responding Entity Object.
        ''' </summary>
        Public Overridable Property DayNo() As Integer
            Get
                Return _dayNo
            End Get
            Set(ByVal value As Integer)
                ' DayNo compares as an Integer where Nothing is 0. A change from Integer.MinValue
                ' to 0 matches the third clause and notifies.
                If _dayNo = Nothing AndAlso Not value = Nothing OrElse _
                    Not _dayNo = Nothing AndAlso Not _dayNo.Equals(value) OrElse _
                    value = Nothing AndAlso Not _dayNo = Nothing Then
                _dayNo = value
                _items = Nothing
                OnPropertyChanged("DayNo")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the WeekNo for the responding Entity Object.
        ''' </summary>
        Public Overridable Property WeekNo() As Integer
            Get
                Return _weekNo
            End Get
            Set(ByVal value As Integer)
                ' WeekNo follows the Integer pattern; only an actual change notifies and clears
                ' Items.
                If _weekNo = Nothing AndAlso Not value = Nothing OrElse _
                    Not _weekNo = Nothing AndAlso Not _weekNo.Equals(value) OrElse _
                    value = Nothing AndAlso Not _weekNo = Nothing Then
                _weekNo = value
                _items = Nothing
                OnPropertyChanged("WeekNo")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the PeriodNo for the responding Entity Object.
        ''' </summary>
        Public Overridable Property PeriodNo() As Integer
            Get
                Return _periodNo
            End Get
            Set(ByVal value As Integer)
                ' PeriodNo follows the same Integer pattern and takes no part in any calculation
                ' here.
                If _periodNo = Nothing AndAlso Not value = Nothing OrElse _
                    Not _periodNo = Nothing AndAlso Not _periodNo.Equals(value) OrElse _
                    value = Nothing AndAlso Not _periodNo = Nothing Then
                _periodNo = value
                _items = Nothing
                OnPropertyChanged("PeriodNo")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the LocationHeader for the responding Entity Object.
        ''' </summary>
        Public Overridable Property LocationHeader() As String
            Get
                Return _locationHeader
            End Get
            Set(ByVal value As String)
                ' LocationHeader uses the ordinal string comparison, so trailing spaces make two
                ' otherwise equal labels count as different.
                If _locationHeader Is Nothing AndAlso value IsNot Nothing OrElse _
                    value IsNot Nothing AndAlso Not _locationHeader.Equals(value) OrElse _
                    value Is Nothing AndAlso _locationHeader IsNot Nothing Then
                _locationHeader = value
                _items = Nothing
                OnPropertyChanged("LocationHeader")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the LocationName for the responding Entity Object.
        ''' </summary>
        Public Overridable Property LocationName() As String
            Get
                Return _locationName
            End Get
            Set(ByVal value As String)
                ' LocationName follows the string pattern. Only the stored name is reported, and
                ' no derived property depends on it.
                If _locationName Is Nothing AndAlso value IsNot Nothing OrElse _
                    value IsNot Nothing AndAlso Not _locationName.Equals(value) OrElse _
                    value Is Nothing AndAlso _locationName IsNot Nothing Then
                _locationName = value
                _items = Nothing
                OnPropertyChanged("LocationName")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the FranchiseeName for the responding Entity Object.
        ''' </summary>
        Public Overridable Property FranchiseeName() As String
            Get
                Return _franchiseeName
            End Get
            Set(ByVal value As String)
                ' FranchiseeName follows the string pattern; a Nothing old value is handled by the
                ' first clause before Equals is reached.
                If _franchiseeName Is Nothing AndAlso value IsNot Nothing OrElse _
                    value IsNot Nothing AndAlso Not _franchiseeName.Equals(value) OrElse _
                    value Is Nothing AndAlso _franchiseeName IsNot Nothing Then
                _franchiseeName = value
                _items = Nothing
                OnPropertyChanged("FranchiseeName")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the StoreName for the responding Entity Object.
        ''' </summary>
        Public Overridable Property StoreName() As String
            Get
                Return _storeName
            End Get
            Set(ByVal value As String)
                ' StoreName follows the string pattern; replacing Nothing with String.Empty counts
                ' as a change.
                If _storeName Is Nothing AndAlso value IsNot Nothing OrElse _
                    value IsNot Nothing AndAlso Not _storeName.Equals(value) OrElse _
                    value Is Nothing AndAlso _storeName IsNot Nothing Then
                _storeName = value
                _items = Nothing
                OnPropertyChanged("StoreName")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the AreaName for the responding Entity Object.
        ''' </summary>
        Public Overridable Property AreaName() As String
            Get
                Return _areaName
            End Get
            Set(ByVal value As String)
                ' AreaName follows the string pattern; the same ordinal, case-sensitive test
                ' applies.
                If _areaName Is Nothing AndAlso value IsNot Nothing OrElse _
                    value IsNot Nothing AndAlso Not _areaName.Equals(value) OrElse _
                    value Is Nothing AndAlso _areaName IsNot Nothing Then
                _areaName = value
                _items = Nothing
                OnPropertyChanged("AreaName")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the NoOfStores for the responding Entity Object.
        ''' </summary>
        Public Overridable Property NoOfStores() As Long
            Get
                Return _noOfStores
            End Get
            Set(ByVal value As Long)
                ' NoOfStores feeds PollPercent. Only the name NoOfStores is passed to
                ' OnPropertyChanged, not PollPercent, so anything watching the derived value must
                ' handle this name itself.
                If _noOfStores = Nothing AndAlso Not value = Nothing OrElse _
                    Not _noOfStores = Nothing AndAlso Not _noOfStores.Equals(value) OrElse _
                    value = Nothing AndAlso Not _noOfStores = Nothing Then
                _noOfStores = value
                _items = Nothing
                OnPropertyChanged("NoOfStores")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the NoOfStoresLY for the responding Entity Object.
        ''' </summary>
        Public Overridable Property NoOfStoresLY() As Long
            Get
                Return _noOfStoresLY
            End Get
            Set(ByVal value As Long)
                ' NoOfStoresLY is stored and reported but used by no derived property; the LY PRA
                ' values use the current-period AvgNoOfStores instead.
                If _noOfStoresLY = Nothing AndAlso Not value = Nothing OrElse _
                    Not _noOfStoresLY = Nothing AndAlso Not _noOfStoresLY.Equals(value) OrElse _
                    value = Nothing AndAlso Not _noOfStoresLY = Nothing Then
                _noOfStoresLY = value
                _items = Nothing
                OnPropertyChanged("NoOfStoresLY")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the NoOfSSSStores for the responding Entity Object.
        ''' </summary>
        Public Overridable Property NoOfSSSStores() As Long
            Get
                Return _noOfSSSStores
            End Get
            Set(ByVal value As Long)
                ' NoOfSSSStores is stored only; the SSS PRA properties divide by AvgNoOfStores,
                ' not by this count.
                If _noOfSSSStores = Nothing AndAlso Not value = Nothing OrElse _
                    Not _noOfSSSStores = Nothing AndAlso Not _noOfSSSStores.Equals(value) OrElse _
                    value = Nothing AndAlso Not _noOfSSSStores = Nothing Then
                _noOfSSSStores = value
                _items = Nothing
                OnPropertyChanged("NoOfSSSStores")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the NoOfSSSStoresLY for the responding Entity Object.
        ''' </summary>
        Public Overridable Property NoOfSSSStoresLY() As Long
            Get
                Return _noOfSSSStoresLY
            End Get
            Set(ByVal value As Long)
                ' NoOfSSSStoresLY, like NoOfSSSStores, enters no calculation in this class.
                If _noOfSSSStoresLY = Nothing AndAlso Not value = Nothing OrElse _
                    Not _noOfSSSStoresLY = Nothing AndAlso Not _noOfSSSStoresLY.Equals(value) OrElse _
                    value = Nothing AndAlso Not _noOfSSSStoresLY = Nothing Then
                _noOfSSSStoresLY = value
                _items = Nothing
                OnPropertyChanged("NoOfSSSStoresLY")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the NoOfAreas for the responding Entity Object.
        ''' </summary>
        Public Overridable Property NoOfAreas() As Long
            Get
                Return _noOfAreas
            End Get
            Set(ByVal value As Long)
                ' NoOfAreas starts at 1 and is reported on change, but nothing here reads it.
                If _noOfAreas = Nothing AndAlso Not value = Nothing OrElse _
                    Not _noOfAreas = Nothing AndAlso Not _noOfAreas.Equals(value) OrElse _
                    value = Nothing AndAlso Not _noOfAreas = Nothing Then
                _noOfAreas = value
                _items = Nothing
                OnPropertyChanged("NoOfAreas")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the NoOfDays for the responding Entity Object.
        ''' </summary>
        Public Overridable Property NoOfDays() As Long
            Get
                Return _noOfDays
            End Get
            Set(ByVal value As Long)
                ' Changing NoOfDays alters AvgNoOfStores, PollPercent, every PRA property and
                ' SSSTransactionCountVariance at once. Setting it to 0 makes all of them Nothing.
                If _noOfDays = Nothing AndAlso Not value = Nothing OrElse _
                    Not _noOfDays = Nothing AndAlso Not _noOfDays.Equals(value) OrElse _
                    value = Nothing AndAlso Not _noOfDays = Nothing Then
                _noOfDays = value
                _items = Nothing
                OnPropertyChanged("NoOfDays")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the StoreDays for the responding Entity Object.
        ''' </summary>
        Public Overridable Property StoreDays() As Long
            Get
                Return _storeDays
            End Get
            Set(ByVal value As Long)
                ' StoreDays is the dividend of AvgNoOfStores and PollPercent. Changing it from 28
                ' to 26, with 7 days, moves AvgNoOfStores from 4 to about 3.714 and every PRA
                ' value with it.
                If _storeDays = Nothing AndAlso Not value = Nothing OrElse _
                    Not _storeDays = Nothing AndAlso Not _storeDays.Equals(value) OrElse _
                    value = Nothing AndAlso Not _storeDays = Nothing Then
                _storeDays = value
                _items = Nothing
                OnPropertyChanged("StoreDays")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the StoreDaysLY for the responding Entity Object.
        ''' </summary>
        Public Overridable Property StoreDaysLY() As Long
            Get
                Return _storeDaysLY
            End Get
            Set(ByVal value As Long)
                ' StoreDaysLY is stored only; no LY calculation here divides by it.
                If _storeDaysLY = Nothing AndAlso Not value = Nothing OrElse _
                    Not _storeDaysLY = Nothing AndAlso Not _storeDaysLY.Equals(value) OrElse _
                    value = Nothing AndAlso Not _storeDaysLY = Nothing Then
                _storeDaysLY = value
                _items = Nothing
                OnPropertyChanged("StoreDaysLY")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the ItemVarianceQty for the responding Entity Object.
        ''' </summary>
        Public Overridable Property ItemVarianceQty() As Double
            Get
                Return _itemVarianceQty
            End Get
            Set(ByVal value As Double)
                ' The Double test uses numeric equality for the Nothing checks and Double.Equals
                ' for the middle clause. Double.Equals treats NaN as equal to NaN, so assigning
                ' NaN over NaN raises nothing.
                If _itemVarianceQty = Nothing AndAlso Not value = Nothing OrElse _
                    Not _itemVarianceQty = Nothing AndAlso Not _itemVarianceQty.Equals(value) OrElse _
                    value = Nothing AndAlso Not _itemVarianceQty = Nothing Then
                _itemVarianceQty = value
                _items = Nothing
                OnPropertyChanged("ItemVarianceQty")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the ItemVarianceValue for the responding Entity Object.
        ''' </summary>
        Public Overridable Property ItemVarianceValue() As Nullable(Of Decimal)
            Get
                Return _itemVarianceValue
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' For a Nullable, Is Nothing means no value. The second clause also catches a
                ' change from a value to no value, because Equals on a Nullable with a value
                ' returns False for a missing one. Assigning 5.00 over 5 is silent, since Decimal
                ' equality ignores trailing zeros, and the stored value keeps its earlier scale.
                If (_itemVarianceValue Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_itemVarianceValue IsNot Nothing AndAlso Not _itemVarianceValue.Equals(value)) Then
                    _itemVarianceValue = value
                    _items = Nothing
                    OnPropertyChanged("ItemVarianceValue")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the IsAverage for the responding Entity Object.
        ''' </summary>
        Public Overridable Property IsAverage() As Boolean
            Get
                Return _isAverage
            End Get
            Set(ByVal value As Boolean)
                ' IsAverage uses the Boolean test, so Nothing and False are the same value. No
                ' derived property here reads the flag.
                If _isAverage = Nothing AndAlso Not value = Nothing OrElse _
                    Not _isAverage = Nothing AndAlso Not _isAverage.Equals(value) OrElse _
                    value = Nothing AndAlso Not _isAverage = Nothing Then
                _isAverage = value
                _items = Nothing
                OnPropertyChanged("IsAverage")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the Sales for the responding Entity Object.
        ''' </summary>
        Public Overridable Property Sales() As Nullable(Of Decimal)
            Get
                Return _sales
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' Sales follows the Nullable pattern. A change notifies only under the name Sales,
                ' although GuestCheck, PerPersonExpend, SalesPRA, ActualCOSPercent,
                ' TotalLaborPercent and the other derived values that read it also change.
                If (_sales Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_sales IsNot Nothing AndAlso Not _sales.Equals(value)) Then
                    _sales = value
                    _items = Nothing
                    OnPropertyChanged("Sales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the WTDSales for the responding Entity Object.
        ''' </summary>
        Public Overridable Property WTDSales() As Nullable(Of Decimal)
            Get
                Return _wTDSales
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' WTDSales follows the Nullable pattern and is not read by any derived property.
                If (_wTDSales Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_wTDSales IsNot Nothing AndAlso Not _wTDSales.Equals(value)) Then
                    _wTDSales = value
                    _items = Nothing
                    OnPropertyChanged("WTDSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the PTDSales for the responding Entity Object.
        ''' </summary>
        Public Overridable Property PTDSales() As Nullable(Of Decimal)
            Get
                Return _pTDSales
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' PTDSales, like WTDSales, is stored and reported but enters no calculation here.
                If (_pTDSales Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_pTDSales IsNot Nothing AndAlso Not _pTDSales.Equals(value)) Then
                    _pTDSales = value
                    _items = Nothing
                    OnPropertyChanged("PTDSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the SalesLY for the responding Entity Object.
        ''' </summary>
        Public Overridable Property SalesLY() As Nullable(Of Decimal)
            Get
                Return _salesLY
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' SalesLY feeds SalesVariance, SalesPRALY, GuestCheckLY and PerPersonExpendLY.
                ' Clearing it to Nothing makes all of them Nothing.
                If (_salesLY Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_salesLY IsNot Nothing AndAlso Not _salesLY.Equals(value)) Then
                    _salesLY = value
                    _items = Nothing
                    OnPropertyChanged("SalesLY")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the SSSSales for the responding Entity Object.
        ''' </summary>
        Public Overridable Property SSSSales() As Nullable(Of Decimal)
            Get
                Return _sSSSales
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' SSSSales feeds SSSSalesVariance and SSSSalesPRA. Setting it to 0 keeps
                ' SSSSalesPRA at 0 but makes both variances Nothing.
                If (_sSSSales Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_sSSSales IsNot Nothing AndAlso Not _sSSSales.Equals(value)) Then
                    _sSSSales = value
                    _items = Nothing
                    OnPropertyChanged("SSSSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the SSSSalesLY for the responding Entity Object.
        ''' </summary>
        Public Overridable Property SSSSalesLY() As Nullable(Of Decimal)
            Get
                Return _sSSSalesLY
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' SSSSalesLY is the previousValue side of SSSSalesVariance and, through
                ' SSSSalesPRALY, of SSSSalesPRAVariance.
                If (_sSSSalesLY Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_sSSSalesLY IsNot Nothing AndAlso Not _sSSSalesLY.Equals(value)) Then
                    _sSSSalesLY = value
                    _items = Nothing
                    OnPropertyChanged("SSSSalesLY")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the TransactionCount for the responding Entity Object.
        ''' </summary>
        Public Overridable Property TransactionCount() As Nullable(Of Decimal)
            Get
                Return _transactionCount
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' TransactionCount is the divisor of GuestCheck and the current side of
                ' TransactionCountVariance, so a 0 here blanks both.
                If (_transactionCount Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_transactionCount IsNot Nothing AndAlso Not _transactionCount.Equals(value)) Then
                    _transactionCount = value
                    _items = Nothing
                    OnPropertyChanged("TransactionCount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the TransactionCountLY for the responding Entity Object.
        ''' </summary>
        Public Overridable Property TransactionCountLY() As Nullable(Of Decimal)
            Get
                Return _transactionCountLY
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' TransactionCountLY is the divisor of GuestCheckLY and the previousValue of
                ' TransactionCountVariance.
                If (_transactionCountLY Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_transactionCountLY IsNot Nothing AndAlso Not _transactionCountLY.Equals(value)) Then
                    _transactionCountLY = value
                    _items = Nothing
                    OnPropertyChanged("TransactionCountLY")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the SSSTransactionCount for the responding Entity Object.
        ''' </summary>
        Public Overridable Property SSSTransactionCount() As Nullable(Of Decimal)
            Get
                Return _sSSTransactionCount
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' SSSTransactionCount is read only by SSSTransactionCountVariance, after division
                ' by AvgNoOfStores.
                If (_sSSTransactionCount Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_sSSTransactionCount IsNot Nothing AndAlso Not _sSSTransactionCount.Equals(value)) Then
                    _sSSTransactionCount = value
                    _items = Nothing
                    OnPropertyChanged("SSSTransactionCount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the SSSTransactionCountLY for the responding Entity Object.
        ''' </summary>
        Public Overridable Property SSSTransactionCountLY() As Nullable(Of Decimal)
            Get
                Return _sSSTransactionCountLY
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' SSSTransactionCountLY is the LY half of SSSTransactionCountVariance and is
                ' scaled by the same current-period AvgNoOfStores.
                If (_sSSTransactionCountLY Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_sSSTransactionCountLY IsNot Nothing AndAlso Not _sSSTransactionCountLY.Equals(value)) Then
                    _sSSTransactionCountLY = value
                    _items = Nothing
                    OnPropertyChanged("SSSTransactionCountLY")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the CustomerCount for the responding Entity Object.
        ''' </summary>
        Public Overridable Property CustomerCount() As Nullable(Of Decimal)
            Get
                Return _customerCount
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' CustomerCount is the divisor of PerPersonExpend, AddOnSalesIndex and
                ' DrinkIncidenceIndex, and the dividend of CustomerCountPRA.
                If (_customerCount Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_customerCount IsNot Nothing AndAlso Not _customerCount.Equals(value)) Then
                    _customerCount = value
                    _items = Nothing
                    OnPropertyChanged("CustomerCount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the CustomerCountLY for the responding Entity Object.
        ''' </summary>
        Public Overridable Property CustomerCountLY() As Nullable(Of Decimal)
            Get
                Return _customerCountLY
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' CustomerCountLY feeds PerPersonExpendLY as divisor and CustomerCountPRALY as
                ' dividend.
                If (_customerCountLY Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_customerCountLY IsNot Nothing AndAlso Not _customerCountLY.Equals(value)) Then
                    _customerCountLY = value
                    _items = Nothing
                    OnPropertyChanged("CustomerCountLY")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the SalesMorning for the responding Entity Object.
        ''' </summary>
        Public Overridable Property SalesMorning() As Nullable(Of Decimal)
            Get
                Return _salesMorning
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' SalesMorning is read only by SalesMorningPRA; no total is recomputed from the
                ' day parts.
                If (_salesMorning Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_salesMorning IsNot Nothing AndAlso Not _salesMorning.Equals(value)) Then
                    _salesMorning = value
                    _items = Nothing
                    OnPropertyChanged("SalesMorning")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the SalesMorningLY for the responding Entity Object.
        ''' </summary>
        Public Overridable Property SalesMorningLY() As Nullable(Of Decimal)
            Get
                Return _salesMorningLY
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' SalesMorningLY is read only by SalesMorningPRALY.
                If (_salesMorningLY Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_salesMorningLY IsNot Nothing AndAlso Not _salesMorningLY.Equals(value)) Then
                    _salesMorningLY = value
                    _items = Nothing
                    OnPropertyChanged("SalesMorningLY")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the SalesLunch for the responding Entity Object.
        ''' </summary>
        Public Overridable Property SalesLunch() As Nullable(Of Decimal)
            Get
                Return _salesLunch
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' SalesLunch is read only by SalesLunchPRA and, through it, SalesLunchPRAVariance.
                If (_salesLunch Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_salesLunch IsNot Nothing AndAlso Not _salesLunch.Equals(value)) Then
                    _salesLunch = value
                    _items = Nothing
                    OnPropertyChanged("SalesLunch")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the SalesLunchLY for the responding Entity Object.
        ''' </summary>
        Public Overridable Property SalesLunchLY() As Nullable(Of Decimal)
            Get
                Return _salesLunchLY
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' SalesLunchLY is read only by SalesLunchPRALY.
                If (_salesLunchLY Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_salesLunchLY IsNot Nothing AndAlso Not _salesLunchLY.Equals(value)) Then
                    _salesLunchLY = value
                    _items = Nothing
                    OnPropertyChanged("SalesLunchLY")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the SalesAfternoon for the responding Entity Object.
        ''' </summary>
        Public Overridable Property SalesAfternoon() As Nullable(Of Decimal)
            Get
                Return _salesAfternoon
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' SalesAfternoon is read only by SalesAfternoonPRA.
                If (_salesAfternoon Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_salesAfternoon IsNot Nothing AndAlso Not _salesAfternoon.Equals(value)) Then
                    _salesAfternoon = value
                    _items = Nothing
                    OnPropertyChanged("SalesAfternoon")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the SalesAfternoonLY for the responding Entity Object.
        ''' </summary>
        Public Overridable Property SalesAfternoonLY() As Nullable(Of Decimal)
            Get
                Return _salesAfternoonLY
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' SalesAfternoonLY is read only by SalesAfternoonPRALY.
                If (_salesAfternoonLY Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_salesAfternoonLY IsNot Nothing AndAlso Not _salesAfternoonLY.Equals(value)) Then
                    _salesAfternoonLY = value
                    _items = Nothing
                    OnPropertyChanged("SalesAfternoonLY")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the SalesDinner for the responding Entity Object.
        ''' </summary>
        Public Overridable Property SalesDinner() As Nullable(Of Decimal)
            Get
                Return _salesDinner
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' SalesDinner is read only by SalesDinnerPRA.
                If (_salesDinner Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_salesDinner IsNot Nothing AndAlso Not _salesDinner.Equals(value)) Then
                    _salesDinner = value
                    _items = Nothing
                    OnPropertyChanged("SalesDinner")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the SalesDinnerLY for the responding Entity Object.
        ''' </summary>
        Public Overridable Property SalesDinnerLY() As Nullable(Of Decimal)
            Get
                Return _salesDinnerLY
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' SalesDinnerLY is read only by SalesDinnerPRALY.
                If (_salesDinnerLY Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_salesDinnerLY IsNot Nothing AndAlso Not _salesDinnerLY.Equals(value)) Then
                    _salesDinnerLY = value
                    _items = Nothing
                    OnPropertyChanged("SalesDinnerLY")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the SalesNight for the responding Entity Object.
        ''' </summary>
        Public Overridable Property SalesNight() As Nullable(Of Decimal)
            Get
                Return _salesNight
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' SalesNight is read only by SalesNightPRA.
                If (_salesNight Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_salesNight IsNot Nothing AndAlso Not _salesNight.Equals(value)) Then
                    _salesNight = value
                    _items = Nothing
                    OnPropertyChanged("SalesNight")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the SalesNightLY for the responding Entity Object.
        ''' </summary>
        Public Overridable Property SalesNightLY() As Nullable(Of Decimal)
            Get
                Return _salesNightLY
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' SalesNightLY is read only by SalesNightPRALY; clearing it makes
                ' SalesNightPRAVariance Nothing.
                If (_salesNightLY Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_salesNightLY IsNot Nothing AndAlso Not _salesNightLY.Equals(value)) Then
                    _salesNightLY = value
                    _items = Nothing
                    OnPropertyChanged("SalesNightLY")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the PerPersonExpendPRA for the responding Entity Object.
        ''' </summary>
        Public Overridable Property PerPersonExpendPRA() As Nullable(Of Decimal)
            Get
                Return _perPersonExpendPRA
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' PerPersonExpendPRA is a stored figure. The derived PerPersonExpend is computed
                ' from Sales and CustomerCount and never reads it.
                If (_perPersonExpendPRA Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_perPersonExpendPRA IsNot Nothing AndAlso Not _perPersonExpendPRA.Equals(value)) Then
                    _perPersonExpendPRA = value
                    _items = Nothing
                    OnPropertyChanged("PerPersonExpendPRA")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the PerPersonExpendPRALY for the responding Entity Object.
        ''' </summary>
        Public Overridable Property PerPersonExpendPRALY() As Nullable(Of Decimal)
            Get
                Return _perPersonExpendPRALY
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' PerPersonExpendPRALY is stored as given and used in no calculation here.
                If (_perPersonExpendPRALY Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_perPersonExpendPRALY IsNot Nothing AndAlso Not _perPersonExpendPRALY.Equals(value)) Then
                    _perPersonExpendPRALY = value
                    _items = Nothing
                    OnPropertyChanged("PerPersonExpendPRALY")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the SalesVarianceAreaAvg for the responding Entity Object.
        ''' </summary>
        Public Overridable Property SalesVarianceAreaAvg() As Nullable(Of Decimal)
            Get
                Return _salesVarianceAreaAvg
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' SalesVarianceAreaAvg is a stored figure, not computed from SalesVariance or any
                ' other field of this line.
                If (_salesVarianceAreaAvg Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_salesVarianceAreaAvg IsNot Nothing AndAlso Not _salesVarianceAreaAvg.Equals(value)) Then
                    _salesVarianceAreaAvg = value
                    _items = Nothing
                    OnPropertyChanged("SalesVarianceAreaAvg")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the SSSSalesVarianceAreaAvg for the responding Entity Object.
        ''' </summary>
        Public Overridable Property SSSSalesVarianceAreaAvg() As Nullable(Of Decimal)
            Get
                Return _sSSSalesVarianceAreaAvg
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' SSSSalesVarianceAreaAvg is stored as supplied; nothing here derives or checks
                ' it.
                If (_sSSSalesVarianceAreaAvg Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_sSSSalesVarianceAreaAvg IsNot Nothing AndAlso Not _sSSSalesVarianceAreaAvg.Equals(value)) Then
                    _sSSSalesVarianceAreaAvg = value
                    _items = Nothing
                    OnPropertyChanged("SSSSalesVarianceAreaAvg")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the TransactionCountVarianceAreaAvg for the responding Entity Object.
        ''' </summary>
        Public Overridable Property TransactionCountVarianceAreaAvg() As Nullable(Of Decimal)
            Get
                Return _transactionCountVarianceAreaAvg
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' TransactionCountVarianceAreaAvg is stored as supplied and is independent of
                ' TransactionCountVariance.
                If (_transactionCountVarianceAreaAvg Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_transactionCountVarianceAreaAvg IsNot Nothing AndAlso Not _transactionCountVarianceAreaAvg.Equals(value)) Then
                    _transactionCountVarianceAreaAvg = value
                    _items = Nothing
                    OnPropertyChanged("TransactionCountVarianceAreaAvg")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the SSSTransactionCountVarianceAreaAvg for the responding Entity Object.
        ''' </summary>
        Public Overridable Property SSSTransactionCountVarianceAreaAvg() As Nullable(Of Decimal)
            Get
                Return _sSSTransactionCountVarianceAreaAvg
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' SSSTransactionCountVarianceAreaAvg is stored as supplied and is independent of
                ' SSSTransactionCountVariance.
                If (_sSSTransactionCountVarianceAreaAvg Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_sSSTransactionCountVarianceAreaAvg IsNot Nothing AndAlso Not _sSSTransactionCountVarianceAreaAvg.Equals(value)) Then
                    _sSSTransactionCountVarianceAreaAvg = value
                    _items = Nothing
                    OnPropertyChanged("SSSTransactionCountVarianceAreaAvg")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the LowOrderTimeCount for the responding Entity Object.
        ''' </summary>
        Public Overridable Property LowOrderTimeCount() As Long
            Get
                Return _lowOrderTimeCount
            End Get
            Set(ByVal value As Long)
                ' LowOrderTimeCount follows the Long pattern and is the dividend of
                ' LowOrderTimePercent.
                If _lowOrderTimeCount = Nothing AndAlso Not value = Nothing OrElse _
                    Not _lowOrderTimeCount = Nothing AndAlso Not _lowOrderTimeCount.Equals(value) OrElse _
                    value = Nothing AndAlso Not _lowOrderTimeCount = Nothing Then
                _lowOrderTimeCount = value
                _items = Nothing
                OnPropertyChanged("LowOrderTimeCount")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the LowWindowTimeCount for the responding Entity Object.
        ''' </summary>
        Public Overridable Property LowWindowTimeCount() As Long
            Get
                Return _lowWindowTimeCount
            End Get
            Set(ByVal value As Long)
                ' LowWindowTimeCount is the dividend of LowWindowTimePercent; setting it to 0
                ' gives a percentage of 0, not Nothing.
                If _lowWindowTimeCount = Nothing AndAlso Not value = Nothing OrElse _
                    Not _lowWindowTimeCount = Nothing AndAlso Not _lowWindowTimeCount.Equals(value) OrElse _
                    value = Nothing AndAlso Not _lowWindowTimeCount = Nothing Then
                _lowWindowTimeCount = value
                _items = Nothing
                OnPropertyChanged("LowWindowTimeCount")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the TotalServiceTransCount for the responding Entity Object.
        ''' </summary>
        Public Overridable Property TotalServiceTransCount() As Long
            Get
                Return _totalServiceTransCount
            End Get
            Set(ByVal value As Long)
                ' TotalServiceTransCount is the shared denominator of the three Low…TimePercent
                ' properties. Setting it to 0 makes all three Nothing.
                If _totalServiceTransCount = Nothing AndAlso Not value = Nothing OrElse _
                    Not _totalServiceTransCount = Nothing AndAlso Not _totalServiceTransCount.Equals(value) OrElse _
                    value = Nothing AndAlso Not _totalServiceTransCount = Nothing Then
                _totalServiceTransCount = value
                _items = Nothing
                OnPropertyChanged("TotalServiceTransCount")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the PaidOuts for the responding Entity Object.
        ''' </summary>
        Public Overridable Property PaidOuts() As Nullable(Of Decimal)
            Get
                Return _paidOuts
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' PaidOuts is stored and reported but takes part in no calculation in this class.
                If (_paidOuts Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_paidOuts IsNot Nothing AndAlso Not _paidOuts.Equals(value)) Then
                    _paidOuts = value
                    _items = Nothing
                    OnPropertyChanged("PaidOuts")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the ManagerVoids for the responding Entity Object.
        ''' </summary>
        Public Overridable Property ManagerVoids() As Nullable(Of Decimal)
            Get
                Return _managerVoids
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' ManagerVoids is the dividend of ManagerVoidsPercent.
                If (_managerVoids Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_managerVoids IsNot Nothing AndAlso Not _managerVoids.Equals(value)) Then
                    _managerVoids = value
                    _items = Nothing
                    OnPropertyChanged("ManagerVoids")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the ClerkVoids for the responding Entity Object.
        ''' </summary>
        Public Overridable Property ClerkVoids() As Nullable(Of Decimal)
            Get
                Return _clerkVoids
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' ClerkVoids is the dividend of ClerkVoidsPercent.
                If (_clerkVoids Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_clerkVoids IsNot Nothing AndAlso Not _clerkVoids.Equals(value)) Then
                    _clerkVoids = value
                    _items = Nothing
                    OnPropertyChanged("ClerkVoids")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the CashUpOver for the responding Entity Object.
        ''' </summary>
        Public Overridable Property CashUpOver() As Nullable(Of Decimal)
            Get
                Return _cashUpOver
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' CashUpOver is stored only; no derived property reads it.
                If (_cashUpOver Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_cashUpOver IsNot Nothing AndAlso Not _cashUpOver.Equals(value)) Then
                    _cashUpOver = value
                    _items = Nothing
                    OnPropertyChanged("CashUpOver")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the CashUpCards for the responding Entity Object.
        ''' </summary>
        Public Overridable Property CashUpCards() As Nullable(Of Decimal)
            Get
                Return _cashUpCards
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' CashUpCards is stored only.
                If (_cashUpCards Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_cashUpCards IsNot Nothing AndAlso Not _cashUpCards.Equals(value)) Then
                    _cashUpCards = value
                    _items = Nothing
                    OnPropertyChanged("CashUpCards")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the CashUpDeposit for the responding Entity Object.
        ''' </summary>
        Public Overridable Property CashUpDeposit() As Nullable(Of Decimal)
            Get
                Return _cashUpDeposit
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' CashUpDeposit is stored only; nothing here reconciles the three cash-up figures
                ' against one another.
                If (_cashUpDeposit Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_cashUpDeposit IsNot Nothing AndAlso Not _cashUpDeposit.Equals(value)) Then
                    _cashUpDeposit = value
                    _items = Nothing
                    OnPropertyChanged("CashUpDeposit")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the ForecastSales for the responding Entity Object.
        ''' </summary>
        Public Overridable Property ForecastSales() As Nullable(Of Decimal)
            Get
                Return _forecastSales
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' ForecastSales is stored only; no comparison with Sales is derived here.
                If (_forecastSales Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_forecastSales IsNot Nothing AndAlso Not _forecastSales.Equals(value)) Then
                    _forecastSales = value
                    _items = Nothing
                    OnPropertyChanged("ForecastSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the PlanSales for the responding Entity Object.
        ''' </summary>
        Public Overridable Property PlanSales() As Nullable(Of Decimal)
            Get
                Return _planSales
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' PlanSales is stored only.
                If (_planSales Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_planSales IsNot Nothing AndAlso Not _planSales.Equals(value)) Then
                    _planSales = value
                    _items = Nothing
                    OnPropertyChanged("PlanSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the Coupons for the responding Entity Object.
        ''' </summary>
        Public Overridable Property Coupons() As Nullable(Of Decimal)
            Get
                Return _coupons
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' Coupons is the dividend of CouponsPercent.
                If (_coupons Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_coupons IsNot Nothing AndAlso Not _coupons.Equals(value)) Then
                    _coupons = value
                    _items = Nothing
                    OnPropertyChanged("Coupons")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the Discounts for the responding Entity Object.
        ''' </summary>
        Public Overridable Property Discounts() As Nullable(Of Decimal)
            Get
                Return _discounts
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' Discounts is the dividend of DiscountsPercent.
                If (_discounts Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_discounts IsNot Nothing AndAlso Not _discounts.Equals(value)) Then
                    _discounts = value
                    _items = Nothing
                    OnPropertyChanged("Discounts")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the GrossSales for the responding Entity Object.
        ''' </summary>
        Public Overridable Property GrossSales() As Nullable(Of Decimal)
            Get
                Return _grossSales
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' GrossSales is the divisor of the voids, coupons and discounts percentages and
                ' the dividend of SalesPerManHour. A 0 or Nothing here blanks all five.
                If (_grossSales Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_grossSales IsNot Nothing AndAlso Not _grossSales.Equals(value)) Then
                    _grossSales = value
                    _items = Nothing
                    OnPropertyChanged("GrossSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the ActualCOS for the responding Entity Object.
        ''' </summary>
        Public Overridable Property ActualCOS() As Decimal
            Get
                Return _actualCOS
            End Get
            Set(ByVal value As Decimal)
                ' ActualCOS is a non-nullable Decimal, where Nothing means 0. Decimal equality
                ' ignores scale, so assigning 3000.00 over 3000 raises nothing.
                If _actualCOS = Nothing AndAlso Not value = Nothing OrElse _
                    Not _actualCOS = Nothing AndAlso Not _actualCOS.Equals(value) OrElse _
                    value = Nothing AndAlso Not _actualCOS = Nothing Then
                _actualCOS = value
                _items = Nothing
                OnPropertyChanged("ActualCOS")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the AddOnSalesItemQty for the responding Entity Object.
        ''' </summary>
        Public Overridable Property AddOnSalesItemQty() As Nullable(Of Decimal)
            Get
                Return _addOnSalesItemQty
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' AddOnSalesItemQty is the dividend of AddOnSalesIndex.
                If (_addOnSalesItemQty Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_addOnSalesItemQty IsNot Nothing AndAlso Not _addOnSalesItemQty.Equals(value)) Then
                    _addOnSalesItemQty = value
                    _items = Nothing
                    OnPropertyChanged("AddOnSalesItemQty")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the DrinkIncidenceItemQty for the responding Entity Object.
        ''' </summary>
        Public Overridable Property DrinkIncidenceItemQty() As Nullable(Of Decimal)
            Get
                Return _drinkIncidenceItemQty
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' DrinkIncidenceItemQty is the dividend of DrinkIncidenceIndex.
                If (_drinkIncidenceItemQty Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_drinkIncidenceItemQty IsNot Nothing AndAlso Not _drinkIncidenceItemQty.Equals(value)) Then
                    _drinkIncidenceItemQty = value
                    _items = Nothing
                    OnPropertyChanged("DrinkIncidenceItemQty")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the LaborActualCost for the responding Entity Object.
        ''' </summary>
        Public Overridable Property LaborActualCost() As Nullable(Of Decimal)
            Get
                Return _laborActualCost
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' LaborActualCost is the dividend of TotalLaborPercent.
                If (_laborActualCost Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_laborActualCost IsNot Nothing AndAlso Not _laborActualCost.Equals(value)) Then
                    _laborActualCost = value
                    _items = Nothing
                    OnPropertyChanged("LaborActualCost")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the LaborActualHour for the responding Entity Object.
        ''' </summary>
        Public Overridable Property LaborActualHour() As Nullable(Of Decimal)
            Get
                Return _laborActualHour
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' LaborActualHour is the divisor of SalesPerManHour; a 0 makes it Nothing.
                If (_laborActualHour Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_laborActualHour IsNot Nothing AndAlso Not _laborActualHour.Equals(value)) Then
                    _laborActualHour = value
                    _items = Nothing
                    OnPropertyChanged("LaborActualHour")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the LaborTeamPercent for the responding Entity Object.
        ''' </summary>
        Public Overridable Property LaborTeamPercent() As Nullable(Of Decimal)
            Get
                Return _laborTeamPercent
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' LaborTeamPercent is stored as supplied; nothing here recomputes it from hours or
                ' cost.
                If (_laborTeamPercent Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_laborTeamPercent IsNot Nothing AndAlso Not _laborTeamPercent.Equals(value)) Then
                    _laborTeamPercent = value
                    _items = Nothing
                    OnPropertyChanged("LaborTeamPercent")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the LaborMgmtActualHour for the responding Entity Object.
        ''' </summary>
        Public Overridable Property LaborMgmtActualHour() As Nullable(Of Decimal)
            Get
                Return _laborMgmtActualHour
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' LaborMgmtActualHour is stored only.
                If (_laborMgmtActualHour Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_laborMgmtActualHour IsNot Nothing AndAlso Not _laborMgmtActualHour.Equals(value)) Then
                    _laborMgmtActualHour = value
                    _items = Nothing
                    OnPropertyChanged("LaborMgmtActualHour")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the LaborLunchActualHour for the responding Entity Object.
        ''' </summary>
        Public Overridable Property LaborLunchActualHour() As Nullable(Of Decimal)
            Get
                Return _laborLunchActualHour
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' LaborLunchActualHour is stored only.
                If (_laborLunchActualHour Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_laborLunchActualHour IsNot Nothing AndAlso Not _laborLunchActualHour.Equals(value)) Then
                    _laborLunchActualHour = value
                    _items = Nothing
                    OnPropertyChanged("LaborLunchActualHour")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the LaborDinnerActualHour for the responding Entity Object.
        ''' </summary>
        Public Overridable Property LaborDinnerActualHour() As Nullable(Of Decimal)
            Get
                Return _laborDinnerActualHour
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' LaborDinnerActualHour is stored only.
                If (_laborDinnerActualHour Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_laborDinnerActualHour IsNot Nothing AndAlso Not _laborDinnerActualHour.Equals(value)) Then
                    _laborDinnerActualHour = value
                    _items = Nothing
                    OnPropertyChanged("LaborDinnerActualHour")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the LaborAverageHourlyRate for the responding Entity Object.
        ''' </summary>
        Public Overridable Property LaborAverageHourlyRate() As Nullable(Of Decimal)
            Get
                Return _laborAverageHourlyRate
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' LaborAverageHourlyRate is stored as supplied, not derived from LaborActualCost
                ' and LaborActualHour.
                If (_laborAverageHourlyRate Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_laborAverageHourlyRate IsNot Nothing AndAlso Not _laborAverageHourlyRate.Equals(value)) Then
                    _laborAverageHourlyRate = value
                    _items = Nothing
                    OnPropertyChanged("LaborAverageHourlyRate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the LaborOvertimeHour for the responding Entity Object.
        ''' </summary>
        Public Overridable Property LaborOvertimeHour() As Nullable(Of Decimal)
            Get
                Return _laborOvertimeHour
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' LaborOvertimeHour is stored only.
                If (_laborOvertimeHour Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_laborOvertimeHour IsNot Nothing AndAlso Not _laborOvertimeHour.Equals(value)) Then
                    _laborOvertimeHour = value
                    _items = Nothing
                    OnPropertyChanged("LaborOvertimeHour")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the LaborOvertimeAverageHourlyRate for the responding Entity Object.
        ''' </summary>
        Public Overridable Property LaborOvertimeAverageHourlyRate() As Nullable(Of Decimal)
            Get
                Return _laborOvertimeAverageHourlyRate
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' LaborOvertimeAverageHourlyRate is stored only.
                If (_laborOvertimeAverageHourlyRate Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_laborOvertimeAverageHourlyRate IsNot Nothing AndAlso Not _laborOvertimeAverageHourlyRate.Equals(value)) Then
                    _laborOvertimeAverageHourlyRate = value
                    _items = Nothing
                    OnPropertyChanged("LaborOvertimeAverageHourlyRate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the LaborOvertimePremium for the responding Entity Object.
        ''' </summary>
        Public Overridable Property LaborOvertimePremium() As Nullable(Of Decimal)
            Get
                Return _laborOvertimePremium
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' LaborOvertimePremium is stored as supplied; it is not computed from the overtime
                ' hours and rate.
                If (_laborOvertimePremium Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_laborOvertimePremium IsNot Nothing AndAlso Not _laborOvertimePremium.Equals(value)) Then
                    _laborOvertimePremium = value
                    _items = Nothing
                    OnPropertyChanged("LaborOvertimePremium")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the LaborHourlyMgmtOvertimeHour for the responding Entity Object.
        ''' </summary>
        Public Overridable Property LaborHourlyMgmtOvertimeHour() As Nullable(Of Decimal)
            Get
                Return _laborHourlyMgmtOvertimeHour
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' LaborHourlyMgmtOvertimeHour is stored only.
                If (_laborHourlyMgmtOvertimeHour Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_laborHourlyMgmtOvertimeHour IsNot Nothing AndAlso Not _laborHourlyMgmtOvertimeHour.Equals(value)) Then
                    _laborHourlyMgmtOvertimeHour = value
                    _items = Nothing
                    OnPropertyChanged("LaborHourlyMgmtOvertimeHour")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the LaborUnrecordedMealBreaks for the responding Entity Object.
        ''' </summary>
        Public Overridable Property LaborUnrecordedMealBreaks() As Nullable(Of Decimal)
            Get
                Return _laborUnrecordedMealBreaks
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' LaborUnrecordedMealBreaks is stored only.
                If (_laborUnrecordedMealBreaks Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_laborUnrecordedMealBreaks IsNot Nothing AndAlso Not _laborUnrecordedMealBreaks.Equals(value)) Then
                    _laborUnrecordedMealBreaks = value
                    _items = Nothing
                    OnPropertyChanged("LaborUnrecordedMealBreaks")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the LowTotalTimeCount for the responding Entity Object.
        ''' </summary>
        Public Overridable Property LowTotalTimeCount() As Long
            Get
                Return _lowTotalTimeCount
            End Get
            Set(ByVal value As Long)
                ' LowTotalTimeCount is the dividend of LowTotalTimePercent, over the same
                ' TotalServiceTransCount as the other two service-time counts.
                If _lowTotalTimeCount = Nothing AndAlso Not value = Nothing OrElse _
                    Not _lowTotalTimeCount = Nothing AndAlso Not _lowTotalTimeCount.Equals(value) OrElse _
                    value = Nothing AndAlso Not _lowTotalTimeCount = Nothing Then
                _lowTotalTimeCount = value
                _items = Nothing
                OnPropertyChanged("LowTotalTimeCount")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the ItemGroup for the responding Entity Object.
        ''' </summary>
        Public Overridable Property ItemGroup() As String
            Get
                Return _itemGroup
            End Get
            Set(ByVal value As String)
                ' ItemGroup follows the ordinal string test, so groups differing only in case are
                ' distinct values.
                If _itemGroup Is Nothing AndAlso value IsNot Nothing OrElse _
                    value IsNot Nothing AndAlso Not _itemGroup.Equals(value) OrElse _
                    value Is Nothing AndAlso _itemGroup IsNot Nothing Then
                _itemGroup = value
                _items = Nothing
                OnPropertyChanged("ItemGroup")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the ItemSortGroup for the responding Entity Object.
        ''' </summary>
        Public Overridable Property ItemSortGroup() As String
            Get
                Return _itemSortGroup
            End Get
            Set(ByVal value As String)
                ' ItemSortGroup follows the same ordinal string test.
                If _itemSortGroup Is Nothing AndAlso value IsNot Nothing OrElse _
                    value IsNot Nothing AndAlso Not _itemSortGroup.Equals(value) OrElse _
                    value Is Nothing AndAlso _itemSortGroup IsNot Nothing Then
                _itemSortGroup = value
                _items = Nothing
                OnPropertyChanged("ItemSortGroup")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the ItemSortGroupOrder for the responding Entity Object.
        ''' </summary>
        Public Overridable Property ItemSortGroupOrder() As Integer
            Get
                Return _itemSortGroupOrder
            End Get
            Set(ByVal value As Integer)
                ' ItemSortGroupOrder compares as an Integer. Moving between 0 and the
                ' Integer.MinValue sentinel counts as a change.
                If _itemSortGroupOrder = Nothing AndAlso Not value = Nothing OrElse _
                    Not _itemSortGroupOrder = Nothing AndAlso Not _itemSortGroupOrder.Equals(value) OrElse _
                    value = Nothing AndAlso Not _itemSortGroupOrder = Nothing Then
                _itemSortGroupOrder = value
                _items = Nothing
                OnPropertyChanged("ItemSortGroupOrder")
            End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the SalesForItemVariance for the responding Entity Object.
        ''' </summary>
        Public Overridable Property SalesForItemVariance() As Nullable(Of Decimal)
            Get
                Return _salesForItemVariance
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' SalesForItemVariance is the divisor of AverageItemVariancePercent only;
                ' ItemVariancePercent uses Sales.
                If (_salesForItemVariance Is Nothing AndAlso Not value Is Nothing) OrElse _
                    (_salesForItemVariance IsNot Nothing AndAlso Not _salesForItemVariance.Equals(value)) Then
                    _salesForItemVariance = value
                    _items = Nothing
                    OnPropertyChanged("SalesForItemVariance")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides for the Date for the responding Entity Object.
        ''' </summary>
        Public Overridable Property [Date]() As Date
            Get
                Return _date
            End Get
            Set(ByVal value As Date)
                ' For a Date, Nothing is the type's default value. Any move between that default
                ' and another value, including MxConstants.DATETIME_NULL if it differs, counts as
                ' a change.
                If _date = Nothing AndAlso Not value = Nothing OrElse _
                    Not _date = Nothing AndAlso Not _date.Equals(value) OrElse _
                    value = Nothing AndAlso Not _date = Nothing Then
                _date = value
                _items = Nothing
                OnPropertyChanged("Date")
            End If
            End Set
        End Property

#End Region

#Region " Shared Public Properties "

        ''' <summary>
        ''' XmlIgnore keeps Items out of XML serialization, so only the stored properties appear as
        ''' elements.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
            Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Items is built on first read after construction or after any setter has cleared
                ' it, then the same dictionary instance is returned until the next change. An
                ' entry a caller adds or alters in it stays until a setter resets the cache.
                ' Derived properties are not included.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    ' Keys match the property names and the names used by the lookup constructors.
                    ' Dictionary.Add throws on a repeated key, so each new field needs a distinct
                    ' key.
                    _items.Add("EntityID", _entityID)
                    _items.Add("ItemID", _itemID)
                    _items.Add("Description", _description)
                    _items.Add("InventoryUnit", _inventoryUnit)
                    _items.Add("CountType", _countType)
                    _items.Add("ForInventory", _forInventory)
                    _items.Add("IsInventoryTotal", _isInventoryTotal)
                    _items.Add("DayNo", _dayNo)
                    _items.Add("WeekNo", _weekNo)
                    _items.Add("PeriodNo", _periodNo)
                    _items.Add("LocationHeader", _locationHeader)
                    _items.Add("LocationName", _locationName)
                    _items.Add("FranchiseeName", _franchiseeName)
                    _items.Add("StoreName", _storeName)
                    _items.Add("AreaName", _areaName)
                    _items.Add("NoOfStores", _noOfStores)
                    _items.Add("NoOfStoresLY", _noOfStoresLY)
                    _items.Add("NoOfSSSStores", _noOfSSSStores)
                    _items.Add("NoOfSSSStoresLY", _noOfSSSStoresLY)
                    _items.Add("NoOfAreas", _noOfAreas)
                    _items.Add("NoOfDays", _noOfDays)
                    _items.Add("StoreDays", _storeDays)
                    _items.Add("StoreDaysLY", _storeDaysLY)
                    _items.Add("ItemVarianceQty", _itemVarianceQty)
                    ' A Nullable field with no value boxes to Nothing, so its key is still present
                    ' but maps to Nothing rather than being omitted.
                    _items.Add("ItemVarianceValue", _itemVarianceValue)
                    _items.Add("IsAverage", _isAverage)
                    _items.Add("Sales", _sales)
                    _items.Add("WTDSales", _wTDSales)
                    _items.Add("PTDSales", _pTDSales)
                    _items.Add("SalesLY", _salesLY)
                    _items.Add("SSSSales", _sSSSales)
                    _items.Add("SSSSalesLY", _sSSSalesLY)
                    _items.Add("TransactionCount", _transactionCount)
                    _items.Add("TransactionCountLY", _transactionCountLY)
                    _items.Add("SSSTransactionCount", _sSSTransactionCount)
                    _items.Add("SSSTransactionCountLY", _sSSTransactionCountLY)
                    _items.Add("CustomerCount", _customerCount)
                    _items.Add("CustomerCountLY", _customerCountLY)
                    _items.Add("SalesMorning", _salesMorning)
                    _items.Add("SalesMorningLY", _salesMorningLY)
                    _items.Add("SalesLunch", _salesLunch)
                    _items.Add("SalesLunchLY", _salesLunchLY)
                    _items.Add("SalesAfternoon", _salesAfternoon)
                    _items.Add("SalesAfternoonLY", _salesAfternoonLY)
                    _items.Add("SalesDinner", _salesDinner)
                    _items.Add("SalesDinnerLY", _salesDinnerLY)
                    _items.Add("SalesNight", _salesNight)
                    _items.Add("SalesNightLY", _salesNightLY)
                    _items.Add("PerPersonExpendPRA", _perPersonExpendPRA)
                    _items.Add("PerPersonExpendPRALY", _perPersonExpendPRALY)
                    _items.Add("SalesVarianceAreaAvg", _salesVarianceAreaAvg)
                    _items.Add("SSSSalesVarianceAreaAvg", _sSSSalesVarianceAreaAvg)
                    _items.Add("TransactionCountVarianceAreaAvg", _transactionCountVarianceAreaAvg)
                    _items.Add("SSSTransactionCountVarianceAreaAvg", _sSSTransactionCountVarianceAreaAvg)
                    _items.Add("LowOrderTimeCount", _lowOrderTimeCount)
                    _items.Add("LowWindowTimeCount", _lowWindowTimeCount)
                    _items.Add("TotalServiceTransCount", _totalServiceTransCount)
                    _items.Add("PaidOuts", _paidOuts)
                    _items.Add("ManagerVoids", _managerVoids)
                    _items.Add("ClerkVoids", _clerkVoids)
                    _items.Add("CashUpOver", _cashUpOver)
                    _items.Add("CashUpCards", _cashUpCards)
                    _items.Add("CashUpDeposit", _cashUpDeposit)
                    _items.Add("ForecastSales", _forecastSales)
                    _items.Add("PlanSales", _planSales)
                    _items.Add("Coupons", _coupons)
                    _items.Add("Discounts", _discounts)
                    _items.Add("GrossSales", _grossSales)
                    ' ActualCOS is boxed as a Decimal and is never Nothing, unlike most of the
                    ' neighbouring money entries.
                    _items.Add("ActualCOS", _actualCOS)
                    _items.Add("AddOnSalesItemQty", _addOnSalesItemQty)
                    _items.Add("DrinkIncidenceItemQty", _drinkIncidenceItemQty)
                    _items.Add("LaborActualCost", _laborActualCost)
                    _items.Add("LaborActualHour", _laborActualHour)
                    _items.Add("LaborTeamPercent", _laborTeamPercent)
                    _items.Add("LaborMgmtActualHour", _laborMgmtActualHour)
                    _items.Add("LaborLunchActualHour", _laborLunchActualHour)
                    _items.Add("LaborDinnerActualHour", _laborDinnerActualHour)
                    _items.Add("LaborAverageHourlyRate", _laborAverageHourlyRate)
                    _items.Add("LaborOvertimeHour", _laborOvertimeHour)
                    _items.Add("LaborOvertimeAverageHourlyRate", _laborOvertimeAverageHourlyRate)
                    _items.Add("LaborOvertimePremium", _laborOvertimePremium)
                    _items.Add("LaborHourlyMgmtOvertimeHour", _laborHourlyMgmtOvertimeHour)
                    _items.Add("LaborUnrecordedMealBreaks", _laborUnrecordedMealBreaks)
                    _items.Add("LowTotalTimeCount", _lowTotalTimeCount)
                    _items.Add("ItemGroup", _itemGroup)
                    _items.Add("ItemSortGroup", _itemSortGroup)
                    _items.Add("ItemSortGroupOrder", _itemSortGroupOrder)
                    _items.Add("SalesForItemVariance", _salesForItemVariance)
                    ' Date is the last entry, so insertion order follows field order; that is also
                    ' the order in which a Dictionary enumerates entries added without removals.
                    _items.Add("Date", _date)
                End If
                ' The returned reference is the cached instance itself, not a copy.
                Return _items
            End Get
        End Property



#End Region

#Region " Shared Properties "
        ''' <summary>
        ''' _empty holds the single shared placeholder; it stays Nothing until Empty is first read.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As SideBySideReportLine

        ''' <summary>
        ''' Empty returns one placeholder line whose fields carry the sentinel and default values
        ''' used by the lookup constructors.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As SideBySideReportLine
            Get
                ' The instance is created on first access and reused afterwards. Every later
                ' caller receives this same object, so assigning to any of its properties changes
                ' what all later readers of Empty see.
                If _empty Is Nothing Then
                    ' Values go through the public setters, so each one that differs from its
                    ' field initializer clears Items and calls OnPropertyChanged on this instance
                    ' before it is published.
                    Dim emptyInstance As New SideBySideReportLine()
                    With emptyInstance
                        ' EntityID moves from its initializer 0 to Long.MinValue, which the setter
                        ' treats as a change.
                        .EntityID = Long.MinValue
                        .ItemID = 0
                        ' String.Empty replaces the initial Nothing, which counts as a change. The
                        ' placeholder's strings are therefore empty, matching the dictionary
                        ' constructor but not the row and reader constructors.
                        .Description = String.Empty
                        .InventoryUnit = String.Empty
                        .CountType = Integer.MinValue
                        ' Nothing is False for a Boolean and equals the initializer, so this
                        ' assignment leaves the field alone and raises nothing.
                        .ForInventory = Nothing
                        .IsInventoryTotal = Nothing
                        .DayNo = Integer.MinValue
                        .WeekNo = Integer.MinValue
                        .PeriodNo = Integer.MinValue
                        .LocationHeader = String.Empty
                        .LocationName = String.Empty
                        .FranchiseeName = String.Empty
                        .StoreName = String.Empty
                        .AreaName = String.Empty
                        ' 1 equals the initializer, so no notification; the placeholder still has
                        ' NoOfStores 1.
                        .NoOfStores = 1
                        .NoOfStoresLY = 0
                        .NoOfSSSStores = 0
                        .NoOfSSSStoresLY = 0
                        .NoOfAreas = 1
                        ' With NoOfDays 0, the placeholder's AvgNoOfStores, PollPercent and every
                        ' PRA property are Nothing.
                        .NoOfDays = 0
                        .StoreDays = 0
                        .StoreDaysLY = 0
                        .ItemVarianceQty = 0
                        ' Assigning Nothing to a Nullable field that already has no value is a
                        ' no-op for the Nullable setters.
                        .ItemVarianceValue = Nothing
                        ' IsAverage = Nothing stores False, the same as its initializer.
                        .IsAverage = Nothing
                        .Sales = Nothing
                        .WTDSales = Nothing
                        .PTDSales = Nothing
                        .SalesLY = Nothing
                        .SSSSales = Nothing
                        .SSSSalesLY = Nothing
                        .TransactionCount = Nothing
                        .TransactionCountLY = Nothing
                        .SSSTransactionCount = Nothing
                        .SSSTransactionCountLY = Nothing
                        .CustomerCount = Nothing
                        .CustomerCountLY = Nothing
                        .SalesMorning = Nothing
                        .SalesMorningLY = Nothing
                        .SalesLunch = Nothing
                        .SalesLunchLY = Nothing
                        .SalesAfternoon = Nothing
                        .SalesAfternoonLY = Nothing
                        .SalesDinner = Nothing
                        .SalesDinnerLY = Nothing
                        .SalesNight = Nothing
                        .SalesNightLY = Nothing
                        .PerPersonExpendPRA = Nothing
                        .PerPersonExpendPRALY = Nothing
                        .SalesVarianceAreaAvg = Nothing
                        .SSSSalesVarianceAreaAvg = Nothing
                        .TransactionCountVarianceAreaAvg = Nothing
                        .SSSTransactionCountVarianceAreaAvg = Nothing
                        .LowOrderTimeCount = 0
                        .LowWindowTimeCount = 0
                        .TotalServiceTransCount = 0
                        .PaidOuts = Nothing
                        .ManagerVoids = Nothing
                        .ClerkVoids = Nothing
                        .CashUpOver = Nothing
                        .CashUpCards = Nothing
                        .CashUpDeposit = Nothing
                        .ForecastSales = Nothing
                        .PlanSales = Nothing
                        .Coupons = Nothing
                        .Discounts = Nothing
                        .GrossSales = Nothing
                        ' ActualCOS stays 0. Because Sales is Nothing on the placeholder,
                        ' ActualCOSPercent is Nothing, not 0.
                        .ActualCOS = 0
                        .AddOnSalesItemQty = Nothing
                        .DrinkIncidenceItemQty = Nothing
                        .LaborActualCost = Nothing
                        .LaborActualHour = Nothing
                        .LaborTeamPercent = Nothing
                        .LaborMgmtActualHour = Nothing
                        .LaborLunchActualHour = Nothing
                        .LaborDinnerActualHour = Nothing
                        .LaborAverageHourlyRate = Nothing
                        .LaborOvertimeHour = Nothing
                        .LaborOvertimeAverageHourlyRate = Nothing
                        .LaborOvertimePremium = Nothing
                        .LaborHourlyMgmtOvertimeHour = Nothing
                        .LaborUnrecordedMealBreaks = Nothing
                        .LowTotalTimeCount = 0
                        .ItemGroup = String.Empty
                        .ItemSortGroup = String.Empty
                        ' ItemSortGroupOrder gets the Integer.MinValue sentinel instead of the 0
                        ' its initializer gives.
                        .ItemSortGroupOrder = Integer.MinValue
                        .SalesForItemVariance = Nothing
                        ' Date gets MxConstants.DATETIME_NULL, the same value the lookup
                        ' constructors hand over as default.
                        .Date = MxConstants.DATETIME_NULL
                    End With
                    ' The shared field is assigned only after every property has been set, so a
                    ' later reader of _empty never sees a half-filled placeholder from this path.
                    _empty = emptyInstance
                End If
                Return _empty

            End Get
        End Property

        ''' <summary>
        ''' PropertyInformation builds a fresh collection of reflected stored properties on every
        ''' call, in field order, leaving out Items and all derived properties.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim result As New PropertyInfoCollection()
            ' GetType(SideBySideReportLine) is used rather than the runtime type, so a subclass's
            ' extra properties are not listed.
            Dim entityType As Type = GetType(SideBySideReportLine)

            ' GetProperty returns Nothing for a name with no matching public property, and that
            ' Nothing would be added as is. Each string must therefore be kept equal to its
            ' property name when a property is renamed.
            result.Add(entityType.GetProperty("EntityID"))
            result.Add(entityType.GetProperty("ItemID"))
            result.Add(entityType.GetProperty("Description"))
            result.Add(entityType.GetProperty("InventoryUnit"))
            result.Add(entityType.GetProperty("CountType"))
            result.Add(entityType.GetProperty("ForInventory"))
            result.Add(entityType.GetProperty("IsInventoryTotal"))
            result.Add(entityType.GetProperty("DayNo"))
            result.Add(entityType.GetProperty("WeekNo"))
            result.Add(entityType.GetProperty("PeriodNo"))
            result.Add(entityType.GetProperty("LocationHeader"))
            result.Add(entityType.GetProperty("LocationName"))
            result.Add(entityType.GetProperty("FranchiseeName"))
            result.Add(entityType.GetProperty("StoreName"))
            result.Add(entityType.GetProperty("AreaName"))
            result.Add(entityType.GetProperty("NoOfStores"))
            result.Add(entityType.GetProperty("NoOfStoresLY"))
            result.Add(entityType.GetProperty("NoOfSSSStores"))
            result.Add(entityType.GetProperty("NoOfSSSStoresLY"))
            result.Add(entityType.GetProperty("NoOfAreas"))
            result.Add(entityType.GetProperty("NoOfDays"))
            result.Add(entityType.GetProperty("StoreDays"))
            result.Add(entityType.GetProperty("StoreDaysLY"))
            result.Add(entityType.GetProperty("ItemVarianceQty"))
            result.Add(entityType.GetProperty("ItemVarianceValue"))
            result.Add(entityType.GetProperty("IsAverage"))
            result.Add(entityType.GetProperty("Sales"))
            result.Add(entityType.GetProperty("WTDSales"))
            result.Add(entityType.GetProperty("PTDSales"))
            result.Add(entityType.GetProperty("SalesLY"))
            result.Add(entityType.GetProperty("SSSSales"))
            result.Add(entityType.GetProperty("SSSSalesLY"))
            result.Add(entityType.GetProperty("TransactionCount"))
            result.Add(entityType.GetProperty("TransactionCountLY"))
            result.Add(entityType.GetProperty("SSSTransactionCount"))
            result.Add(entityType.GetProperty("SSSTransactionCountLY"))
            result.Add(entityType.GetProperty("CustomerCount"))
            result.Add(entityType.GetProperty("CustomerCountLY"))
            result.Add(entityType.GetProperty("SalesMorning"))
            result.Add(entityType.GetProperty("SalesMorningLY"))
            result.Add(entityType.GetProperty("SalesLunch"))
            result.Add(entityType.GetProperty("SalesLunchLY"))
            result.Add(entityType.GetProperty("SalesAfternoon"))
            result.Add(entityType.GetProperty("SalesAfternoonLY"))
            result.Add(entityType.GetProperty("SalesDinner"))
            result.Add(entityType.GetProperty("SalesDinnerLY"))
            result.Add(entityType.GetProperty("SalesNight"))
            result.Add(entityType.GetProperty("SalesNightLY"))
            result.Add(entityType.GetProperty("PerPersonExpendPRA"))
            result.Add(entityType.GetProperty("PerPersonExpendPRALY"))
            result.Add(entityType.GetProperty("SalesVarianceAreaAvg"))
            result.Add(entityType.GetProperty("SSSSalesVarianceAreaAvg"))
            result.Add(entityType.GetProperty("TransactionCountVarianceAreaAvg"))
            result.Add(entityType.GetProperty("SSSTransactionCountVarianceAreaAvg"))
            result.Add(entityType.GetProperty("LowOrderTimeCount"))
            result.Add(entityType.GetProperty("LowWindowTimeCount"))
            result.Add(entityType.GetProperty("TotalServiceTransCount"))
            result.Add(entityType.GetProperty("PaidOuts"))
            result.Add(entityType.GetProperty("ManagerVoids"))
            result.Add(entityType.GetProperty("ClerkVoids"))
            result.Add(entityType.GetProperty("CashUpOver"))
            result.Add(entityType.GetProperty("CashUpCards"))
            result.Add(entityType.GetProperty("CashUpDeposit"))
            result.Add(entityType.GetProperty("ForecastSales"))
            result.Add(entityType.GetProperty("PlanSales"))
            result.Add(entityType.GetProperty("Coupons"))
            result.Add(entityType.GetProperty("Discounts"))
            result.Add(entityType.GetProperty("GrossSales"))
            result.Add(entityType.GetProperty("ActualCOS"))
            result.Add(entityType.GetProperty("AddOnSalesItemQty"))
            result.Add(entityType.GetProperty("DrinkIncidenceItemQty"))
            result.Add(entityType.GetProperty("LaborActualCost"))
            result.Add(entityType.GetProperty("LaborActualHour"))
            result.Add(entityType.GetProperty("LaborTeamPercent"))
            result.Add(entityType.GetProperty("LaborMgmtActualHour"))
            result.Add(entityType.GetProperty("LaborLunchActualHour"))
            result.Add(entityType.GetProperty("LaborDinnerActualHour"))
            result.Add(entityType.GetProperty("LaborAverageHourlyRate"))
            result.Add(entityType.GetProperty("LaborOvertimeHour"))
            result.Add(entityType.GetProperty("LaborOvertimeAverageHourlyRate"))
            result.Add(entityType.GetProperty("LaborOvertimePremium"))
            result.Add(entityType.GetProperty("LaborHourlyMgmtOvertimeHour"))
            result.Add(entityType.GetProperty("LaborUnrecordedMealBreaks"))
            result.Add(entityType.GetProperty("LowTotalTimeCount"))
            result.Add(entityType.GetProperty("ItemGroup"))
            result.Add(entityType.GetProperty("ItemSortGroup"))
            result.Add(entityType.GetProperty("ItemSortGroupOrder"))
            result.Add(entityType.GetProperty("SalesForItemVariance"))
            ' [Date] is looked up by the plain name Date, since brackets are only escaping syntax.
            result.Add(entityType.GetProperty("Date"))

            ' The caller owns the returned collection; later calls build a new one.
            Return result
        End Function

        ''' <summary>
        ''' ReaderPropertyInformation returns exactly the PropertyInformation list, so the
        ''' properties read from a data reader are the same stored set with the same names.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

            Return PropertyInformation()

        End Function
#End Region

#Region " Shared Methods "
#End Region

    End Class

End Namespace
