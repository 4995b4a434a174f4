Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports System.Reflection
Imports System.Collections.Generic
Imports System.Collections

Namespace Sales
    ''' <summary>
    ''' One line of the same-store sales report, holding stored figures for this year, last year and
    ''' last week. All averages, variances and growth rates are worked out on each read and are
    ''' never stored. Every derived figure is Nothing rather than an error when an input is missing
    ''' or a divisor is zero.
    ''' </summary>
    <Serializable()> _
    Public Class SameStoreSalesReportLine
        Inherits EntityBase

#Region " Member Variables "

        ''' <summary>
        ''' Zero means "take NoOfStores"; see NoOfStoresLY.
        ''' </summary>
        Private _noOfStoresLY As Long = 0
#End Region

#Region " Constructors "

        ''' <summary>
        ''' Fields keep their initial values: text is Nothing, counts and covers are zero, and
        ''' TradingDate is the default DateTime rather than MxConstants.DATETIME_NULL.
        ''' </summary>
        Public Sub New()
            ' Do nothing here.
        End Sub

        ''' <summary>
        ''' Fields are assigned directly, not through the property setters, so no change
        ''' notification is raised and Items is built only on first read.
        ''' </summary>
        Public Sub New(ByVal entity As String, _
                   ByVal tradingDate As DateTime, _
                   ByVal dateDesc As String, _
                   ByVal dateGroup As String, _
                   ByVal dayName As String, _
                   ByVal weekName As String, _
                   ByVal periodName As String, _
                   ByVal brandName As String, _
                   ByVal ownership As String, _
                   ByVal territory As String, _
                   ByVal isCurrentWeek As Boolean, _
                   ByVal siteType As Byte, _
                   ByVal dayType As Byte, _
                   ByVal weekType As Byte, _
                   ByVal periodType As Byte, _
                   ByVal sales As Nullable(Of Decimal), _
                   ByVal salesLY As Nullable(Of Decimal), _
                   ByVal salesLW As Nullable(Of Decimal), _
                   ByVal transactionCount As Nullable(Of Decimal), _
                   ByVal transactionCountLY As Nullable(Of Decimal), _
                   ByVal storeDays As Long, _
                   ByVal storeDaysLY As Long, _
                   ByVal noOfStores As Long, _
                   ByVal noOfStoresLW As Long, _
                   ByVal noOfOpenStores As Long, _
                   ByVal noOfDays As Long, _
                   ByVal noOfDaysWTD As Long, _
                   ByVal noOfDaysPTD As Long, _
                   ByVal noOfDaysYTD As Long, _
                   ByVal covers As Nullable(Of Decimal), _
                   ByVal coversLY As Nullable(Of Decimal), _
                   ByVal cogs As Nullable(Of Decimal), _
                   ByVal cogsLY As Nullable(Of Decimal), _
                   ByVal cogsStoreDays As Long _
                   )
            ' Parameters arrive in the same order as the keys in Items and the entries in
            ' PropertyInformation. A new stored figure therefore has to be added in all of these
            ' places together: this list, both other constructors, the setters, Items, Empty and
            ' PropertyInformation.
            _entity = entity
            _tradingDate = tradingDate
            _dateDesc = dateDesc
            _dateGroup = dateGroup
            _dayName = dayName
            _weekName = weekName
            _periodName = periodName
            _brandName = brandName
            _ownership = ownership
            _territory = territory
            _isCurrentWeek = isCurrentWeek
            _siteType = siteType
            _dayType = dayType
            _weekType = weekType
            _periodType = periodType
            _sales = sales
            _salesLY = salesLY
            _salesLW = salesLW
            _transactionCount = transactionCount
            _transactionCountLY = transactionCountLY
            _storeDays = storeDays
            _storeDaysLY = storeDaysLY
            _noOfStores = noOfStores
            _noOfStoresLW = noOfStoresLW
            _noOfOpenStores = noOfOpenStores
            _noOfDays = noOfDays
            _noOfDaysWTD = noOfDaysWTD
            _noOfDaysPTD = noOfDaysPTD
            _noOfDaysYTD = noOfDaysYTD
            ' A covers argument of Nothing stays Nothing, because this assignment overwrites the
            ' field initializer of 0. AvgCovers is then Nothing rather than 0, unlike a line read
            ' from a row that has no Covers column.
            _covers = covers
            _coversLY = coversLY
            _cogs = cogs
            _cogsLY = cogsLY
            _cogsStoreDays = cogsStoreDays
        End Sub

        ''' <summary>
        ''' Each field is read by column name, and the third argument is the value used when the
        ''' column gives none. A row from a query that lacks some columns still builds a line: the
        ''' missing counts become 0, and the figures divided by them come out Nothing.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            ' Missing text columns fall back to Nothing here but to String.Empty in the dictionary
            ' constructor and in Empty. Code that tells the two apart must allow for both.
            _entity = DataHelper.TryGetValueFromRow(Of String)(row, "Entity", Nothing)
            ' A missing TradingDate gives MxConstants.DATETIME_NULL, the same marker that Empty
            ' sets through its setter.
            _tradingDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "TradingDate", MxConstants.DATETIME_NULL)
            _dateDesc = DataHelper.TryGetValueFromRow(Of String)(row, "DateDesc", Nothing)
            _dateGroup = DataHelper.TryGetValueFromRow(Of String)(row, "DateGroup", Nothing)
            _dayName = DataHelper.TryGetValueFromRow(Of String)(row, "DayName", Nothing)
            _weekName = DataHelper.TryGetValueFromRow(Of String)(row, "WeekName", Nothing)
            _periodName = DataHelper.TryGetValueFromRow(Of String)(row, "PeriodName", Nothing)
            _brandName = DataHelper.TryGetValueFromRow(Of String)(row, "BrandName", Nothing)
            _ownership = DataHelper.TryGetValueFromRow(Of String)(row, "Ownership", Nothing)
            _territory = DataHelper.TryGetValueFromRow(Of String)(row, "Territory", Nothing)
            _isCurrentWeek = DataHelper.TryGetValueFromRow(Of Boolean)(row, "IsCurrentWeek", False)
            _siteType = DataHelper.TryGetValueFromRow(Of Byte)(row, "SiteType", 0)
            _dayType = DataHelper.TryGetValueFromRow(Of Byte)(row, "DayType", 0)
            _weekType = DataHelper.TryGetValueFromRow(Of Byte)(row, "WeekType", 0)
            _periodType = DataHelper.TryGetValueFromRow(Of Byte)(row, "PeriodType", 0)
            ' A missing Sales column turns every current-year sales figure into Nothing, including
            ' GuestCheck, AvgSales, PerPersonExpend, SalesGrowth and the current-year gross-profit
            ' figures.
            _sales = DataHelper.TryGetValueFromRow(Of Nullable(Of Decimal))(row, "Sales", Nothing)
            _salesLY = DataHelper.TryGetValueFromRow(Of Nullable(Of Decimal))(row, "SalesLY", Nothing)
            _salesLW = DataHelper.TryGetValueFromRow(Of Nullable(Of Decimal))(row, "SalesLW", Nothing)
            _transactionCount = DataHelper.TryGetValueFromRow(Of Nullable(Of Decimal))(row, "TransactionCount", Nothing)
            _transactionCountLY = DataHelper.TryGetValueFromRow(Of Nullable(Of Decimal))(row, "TransactionCountLY", Nothing)
            ' With StoreDays at 0 and NoOfDays at 7, AvgNoOfStores is 0 / 7 = 0, not Nothing.
            ' AvgSales, AvgTransaction and AvgCovers then become Nothing through the zero-divisor
            ' check in Divide.
            _storeDays = DataHelper.TryGetValueFromRow(Of Long)(row, "StoreDays", 0)
            _storeDaysLY = DataHelper.TryGetValueFromRow(Of Long)(row, "StoreDaysLY", 0)
            _noOfStores = DataHelper.TryGetValueFromRow(Of Long)(row, "NoOfStores", 0)
            _noOfStoresLW = DataHelper.TryGetValueFromRow(Of Long)(row, "NoOfStoresLW", 0)
            _noOfOpenStores = DataHelper.TryGetValueFromRow(Of Long)(row, "NoOfOpenStores", 0)
            ' A NoOfDays of 0 makes AvgNoOfStores, the cost store average and PollPercent Nothing.
            ' Through them, AvgSales, AvgTransaction, AvgCovers, AvgCogs and AvgCogsLY are Nothing
            ' as well.
            _noOfDays = DataHelper.TryGetValueFromRow(Of Long)(row, "NoOfDays", 0)
            _noOfDaysWTD = DataHelper.TryGetValueFromRow(Of Long)(row, "NoOfDaysWTD", 0)
            _noOfDaysPTD = DataHelper.TryGetValueFromRow(Of Long)(row, "NoOfDaysPTD", 0)
            _noOfDaysYTD = DataHelper.TryGetValueFromRow(Of Long)(row, "NoOfDaysYTD", 0)
            ' Covers and CoversLY fall back to 0 where the other Decimal figures fall back to
            ' Nothing. When the fallback is taken, AvgCovers comes out as 0 rather than Nothing,
            ' while PerPersonExpend is still Nothing through the zero-divisor check.
            _covers = DataHelper.TryGetValueFromRow(Of Nullable(Of Decimal))(row, "Covers", 0)
            _coversLY = DataHelper.TryGetValueFromRow(Of Nullable(Of Decimal))(row, "CoversLY", 0)
            _cogs = DataHelper.TryGetValueFromRow(Of Nullable(Of Decimal))(row, "Cogs", Nothing)
            _cogsLY = DataHelper.TryGetValueFromRow(Of Nullable(Of Decimal))(row, "CogsLY", Nothing)
            ' CogsStoreDays is read separately from StoreDays. Leaving it at 0 makes AvgCogs,
            ' AvgCogsLY and every cost-share and gross-profit figure Nothing, even when all the
            ' sales figures are present.
            _cogsStoreDays = DataHelper.TryGetValueFromRow(Of Long)(row, "CogsStoreDays", 0)
        End Sub

        ''' <summary>
        ''' A copy built from another line's Items carries every stored field, but it starts with
        ''' NoOfStoresLY at zero. Its getter therefore takes NoOfStores even when the source line
        ''' had a different value set.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            ' Text fields fall back to String.Empty here, not Nothing as in the DataRow
            ' constructor.
            _entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
            ' An absent TradingDate key gives MxConstants.DATETIME_NULL, the same as the row
            ' constructor.
            _tradingDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "TradingDate", MxConstants.DATETIME_NULL)
            _dateDesc = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DateDesc", String.Empty)
            _dateGroup = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DateGroup", String.Empty)
            _dayName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DayName", String.Empty)
            _weekName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "WeekName", String.Empty)
            _periodName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PeriodName", String.Empty)
            _brandName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "BrandName", String.Empty)
            _ownership = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Ownership", String.Empty)
            _territory = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Territory", String.Empty)
            _isCurrentWeek = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsCurrentWeek", False)
            _siteType = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "SiteType", 0)
            _dayType = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "DayType", 0)
            _weekType = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "WeekType", 0)
            _periodType = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "PeriodType", 0)
            ' The money figures fall back to Nothing, as in the row constructor, and counts, flags
            ' and covers also use the same fallbacks. Only the text fields differ between the two
            ' readers.
            _sales = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Decimal))(dictionary, "Sales", Nothing)
            _salesLY = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Decimal))(dictionary, "SalesLY", Nothing)
            _salesLW = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Decimal))(dictionary, "SalesLW", Nothing)
            _transactionCount = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Decimal))(dictionary, "TransactionCount", Nothing)
            _transactionCountLY = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Decimal))(dictionary, "TransactionCountLY", Nothing)
            _storeDays = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "StoreDays", 0)
            _storeDaysLY = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "StoreDaysLY", 0)
            _noOfStores = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "NoOfStores", 0)
            _noOfStoresLW = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "NoOfStoresLW", 0)
            _noOfOpenStores = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "NoOfOpenStores", 0)
            _noOfDays = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "NoOfDays", 0)
            _noOfDaysWTD = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "NoOfDaysWTD", 0)
            _noOfDaysPTD = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "NoOfDaysPTD", 0)
            _noOfDaysYTD = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "NoOfDaysYTD", 0)
            _covers = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Decimal))(dictionary, "Covers", 0)
            _coversLY = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Decimal))(dictionary, "CoversLY", 0)
            _cogs = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Decimal))(dictionary, "Cogs", Nothing)
            _cogsLY = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Decimal))(dictionary, "CogsLY", Nothing)
            _cogsStoreDays = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "CogsStoreDays", 0)
        End Sub

#End Region

#Region " Properties "
        ''' <summary>
        ''' The CDec calls make both arguments Decimal, which widens to Nullable(Of Decimal), so the
        ''' Nullable overload of Divide is chosen and the division runs in Decimal, not through
        ''' Double. A result of 1 means StoreDays equals NoOfDays × NoOfOpenStores. Nothing here
        ''' caps the result, so more store-days than that product gives a value above 1.
        ''' </summary>
        Public ReadOnly Property PollPercent() As Nullable(Of Decimal)
            Get
                ' The result is a fraction, not a percentage: 60 store-days over 7 days with 10
                ' open stores gives 60 / 70 ≈ 0.857. The product is formed in Long before CDec. It
                ' comes back Nothing when NoOfDays or NoOfOpenStores is zero.
                Return ((Me.Divide(CDec(Me.StoreDays), CDec(Me.NoOfDays * Me.NoOfOpenStores))))
            End Get
        End Property

        ''' <summary>
        ''' With Sales 85,714 and TransactionCount 4,286, this gives ≈ 20.0. TransactionCount is a
        ''' Decimal figure, so a fractional count is divided as given.
        ''' </summary>
        Public ReadOnly Property GuestCheck() As Nullable(Of Decimal)
            Get
                ' Sales per transaction. It is Nothing when either figure is missing or the
                ' transaction count is zero.
                Return Divide(Sales, TransactionCount)
            End Get
        End Property

        ''' <summary>
        ''' Built only from last year's figures, with no store-count divisor, so GuestCheck and
        ''' GuestCheckLY can be compared directly. It is Nothing when TransactionCountLY is missing
        ''' or zero.
        ''' </summary>
        Public ReadOnly Property GuestCheckLY() As Nullable(Of Decimal)
            Get
                Return Divide(SalesLY, TransactionCountLY)
            End Get
        End Property

        Public ReadOnly Property PerRestaurantAvgSales() As Nullable(Of Decimal)
            Get
                ' Sales per store-day rather than per average store: 85,714 over 60 store-days
                ' gives ≈ 1,428.57.
                Return Divide(Sales, StoreDays)
            End Get
        End Property

        Public ReadOnly Property PerRestaurantAvgSalesLY() As Nullable(Of Decimal)
            Get
                Return Divide(SalesLY, StoreDays)
            End Get
        End Property

        ''' <summary>
        ''' Both averages divide by StoreDays, so the store-days cancel and the result matches
        ''' SalesGrowth apart from Decimal rounding. For example, 1,428.57 against 1,285.70 gives ≈
        ''' 0.111, and so does 85,714 against 77,142. It is Nothing when StoreDays is zero, even if
        ''' both sales figures are present.
        ''' </summary>
        Public ReadOnly Property PerRestaurantAvgSalesGrowth() As Nullable(Of Decimal)
            Get
                Return CalculateGrowth(PerRestaurantAvgSales, PerRestaurantAvgSalesLY)
            End Get
        End Property

        Public ReadOnly Property AvgNoOfStores() As Nullable(Of Decimal)
            Get
                ' Average number of trading stores over the period: 60 store-days over 7 days
                ' gives ≈ 8.571. It is Nothing when NoOfDays is zero.
                Return Divide(StoreDays, NoOfDays)
            End Get
        End Property

        Public ReadOnly Property AvgSales() As Nullable(Of Decimal)
            Get
                ' Sales per average store: 85,714 over ≈ 8.571 stores gives ≈ 10,000. It is
                ' Nothing when StoreDays or NoOfDays is zero.
                Return Divide(Sales, AvgNoOfStores)
            End Get
        End Property

        Public ReadOnly Property AvgSalesLY() As Nullable(Of Decimal)
            Get
                Return Divide(SalesLY, AvgNoOfStores)
            End Get
        End Property

        ''' <summary>
        ''' Last week's figure is divided by the store count NoOfStoresLW, not by an average built
        ''' from store-days.
        ''' </summary>
        Public ReadOnly Property AvgSalesLW() As Nullable(Of Decimal)
            Get
                ' With SalesLW 76,800 and NoOfStoresLW 8, this gives 9,600. The Long overload of
                ' Divide is chosen, so a zero NoOfStoresLW gives Nothing rather than an exception.
                Return Divide(SalesLW, NoOfStoresLW)
            End Get
        End Property

        ''' <summary>
        ''' An absolute difference in currency, not a fraction: 85,714 − 77,142 = 8,572. It is
        ''' Nothing if either year is missing, but a zero on either side is used as given.
        ''' </summary>
        Public ReadOnly Property SalesVariance() As Nullable(Of Decimal)
            Get
                Return Variance(Sales, SalesLY)
            End Get
        End Property

        ''' <summary>
        ''' Returned as a fraction: 110,000 against 100,000 gives 0.1. It is Nothing when SalesLY is
        ''' missing or zero.
        ''' </summary>
        Public ReadOnly Property SalesGrowth() As Nullable(Of Decimal)
            Get
                Return CalculateGrowth(Sales, SalesLY)
            End Get
        End Property

        ''' <summary>
        ''' AvgSales and AvgSalesLY share AvgNoOfStores as divisor, so this equals SalesVariance
        ''' spread over the average store count: 8,572 / ≈ 8.571 ≈ 1,000.
        ''' </summary>
        Public ReadOnly Property AvgSalesVariance() As Nullable(Of Decimal)
            Get
                Return Variance(AvgSales, AvgSalesLY)
            End Get
        End Property

        ''' <summary>
        ''' Compares this period's average per store with last week's per-store figure. The two
        ''' averages rest on different divisors; see AvgSalesLW.
        ''' </summary>
        Public ReadOnly Property WeeklyAvgSalesVariance() As Nullable(Of Decimal)
            Get
                ' With 10,000 now and 9,600 last week, this gives 400. It is Nothing when SalesLW
                ' is missing or NoOfStoresLW is zero, whatever this period's figures are.
                Return Variance(AvgSales, AvgSalesLW)
            End Get
        End Property

        ''' <summary>
        ''' The shared AvgNoOfStores divisor cancels, so this matches SalesGrowth apart from Decimal
        ''' rounding. It differs only in being Nothing as well when AvgNoOfStores is Nothing or
        ''' zero.
        ''' </summary>
        Public ReadOnly Property AvgSalesGrowth() As Nullable(Of Decimal)
            Get
                Return CalculateGrowth(AvgSales, AvgSalesLY)
            End Get
        End Property

        ''' <summary>
        ''' The base is last week's per-store figure: 400 / 9,600 ≈ 0.0417. A SalesLW of zero gives
        ''' a zero AvgSalesLW, which CalculateGrowth turns into Nothing.
        ''' </summary>
        Public ReadOnly Property WeeklyAvgSalesGrowth() As Nullable(Of Decimal)
            Get
                Return CalculateGrowth(AvgSales, AvgSalesLW)
            End Get
        End Property

        Public ReadOnly Property PerPersonExpend() As Nullable(Of Decimal)
            Get
                ' Sales per cover, with the same Nothing rules as GuestCheck.
                Return Divide(Sales, Covers)
            End Get
        End Property

        ''' <summary>
        ''' CoversLY falls back to 0 in the row and dictionary constructors and in Empty. A line
        ''' without last year's covers therefore shows Nothing here through the zero-divisor check.
        ''' </summary>
        Public ReadOnly Property PerPersonExpendLY() As Nullable(Of Decimal)
            Get
                Return Divide(SalesLY, CoversLY)
            End Get
        End Property

        ''' <summary>
        ''' Currency per cover: with 17.14 now and 16.00 last year, this gives 1.14.
        ''' </summary>
        Public ReadOnly Property PerPersonExpendVariance() As Nullable(Of Decimal)
            Get
                Return Variance(PerPersonExpend, PerPersonExpendLY)
            End Get
        End Property

        ''' <summary>
        ''' The base is last year's figure, as CalculateGrowth always uses: 1.14 / 16.00 ≈ 0.071.
        ''' </summary>
        Public ReadOnly Property PerPersonExpendGrowth() As Nullable(Of Decimal)
            Get
                Return CalculateGrowth(PerPersonExpend, PerPersonExpendLY)
            End Get
        End Property

        ''' <summary>
        ''' Transactions per average store: 4,286 over ≈ 8.571 gives ≈ 500. A TransactionCount of 0
        ''' gives 0 here, while GuestCheck gives Nothing.
        ''' </summary>
        Public ReadOnly Property AvgTransaction() As Nullable(Of Decimal)
            Get
                Return Divide(TransactionCount, AvgNoOfStores)
            End Get
        End Property

        Public ReadOnly Property AvgTransactionLY() As Nullable(Of Decimal)
            Get
                Return Divide(TransactionCountLY, AvgNoOfStores)
            End Get
        End Property

        ''' <summary>
        ''' 5,000 covers over ≈ 8.571 stores gives ≈ 583.
        ''' </summary>
        Public ReadOnly Property AvgCovers() As Nullable(Of Decimal)
            Get
                Return Divide(Covers, AvgNoOfStores)
            End Get
        End Property

        Public ReadOnly Property AvgCoversLY() As Nullable(Of Decimal)
            Get
                Return Divide(CoversLY, AvgNoOfStores)
            End Get
        End Property

        Public ReadOnly Property AvgTransactionVariance() As Nullable(Of Decimal)
            Get
                Return Variance(AvgTransaction, AvgTransactionLY)
            End Get
        End Property

        ''' <summary>
        ''' AvgTransaction and AvgTransactionLY share AvgNoOfStores, so this equals the growth of
        ''' TransactionCount over TransactionCountLY, apart from rounding.
        ''' </summary>
        Public ReadOnly Property AvgTransactionGrowth() As Nullable(Of Decimal)
            Get
                Return CalculateGrowth(AvgTransaction, AvgTransactionLY)
            End Get
        End Property

        ''' <summary>
        ''' Currency per transaction: 20.00 − 18.50 = 1.50. No store count enters this figure.
        ''' </summary>
        Public ReadOnly Property GuestCheckVariance() As Nullable(Of Decimal)
            Get
                Return Variance(GuestCheck, GuestCheckLY)
            End Get
        End Property

        ''' <summary>
        ''' 1.50 / 18.50 ≈ 0.081, measured against last year's guest check.
        ''' </summary>
        Public ReadOnly Property GuestCheckGrowth() As Nullable(Of Decimal)
            Get
                Return CalculateGrowth(GuestCheck, GuestCheckLY)
            End Get
        End Property

        ''' <summary>
        ''' When CoversLY is at its 0 fallback, AvgCoversLY is 0 rather than Nothing, so this
        ''' returns the whole of AvgCovers, for example 583 − 0 = 583.
        ''' </summary>
        Public ReadOnly Property AvgCoversVariance() As Nullable(Of Decimal)
            Get
                Return Variance(AvgCovers, AvgCoversLY)
            End Get
        End Property

        ''' <summary>
        ''' In that same case AvgCoversLY is 0, and CalculateGrowth returns Nothing instead of
        ''' dividing by it.
        ''' </summary>
        Public ReadOnly Property AvgCoversGrowth() As Nullable(Of Decimal)
            Get
                Return CalculateGrowth(AvgCovers, AvgCoversLY)
            End Get
        End Property

        ''' <summary>
        ''' A stored value of zero means "not set", and the getter then falls back to NoOfStores.
        ''' The getter also writes the fallback into the field, so later changes to NoOfStores are
        ''' no longer seen unless the stored value is still zero. Setting zero brings the fallback
        ''' back.
        ''' </summary>
        Public Property NoOfStoresLY() As Long
            Get
                ' When NoOfStores is also zero, the field stays zero, so the fallback is tried
                ' again on every read until NoOfStores becomes non-zero or a non-zero value is
                ' set.
                If _noOfStoresLY = 0 Then
                    _noOfStoresLY = NoOfStores
                End If

                Return _noOfStoresLY
            End Get
            Set(ByVal value As Long)
                ' This setter raises no change notification and leaves Items as it is.
                ' NoOfStoresLY is not in Items or PropertyInformation, and no constructor fills
                ' it.
                _noOfStoresLY = value
            End Set
        End Property
        Public ReadOnly Property AvgCogs() As Nullable(Of Decimal)
            Get
                ' The store average for cost comes from CogsStoreDays, not StoreDays, so AvgCogs
                ' and AvgSales can rest on different store counts. With Cogs 24,000 and 56 cost
                ' store-days over 7 days, this is 24,000 / 8 = 3,000. It is Nothing when
                ' CogsStoreDays or NoOfDays is zero.
                Return Divide(Cogs, Divide(CogsStoreDays, NoOfDays))
            End Get
        End Property

        ''' <summary>
        ''' Last year's cost is divided by the same current-year cost store average as AvgCogs. With
        ''' CogsLY 21,000 and 56 cost store-days over 7 days, this is 21,000 / 8 = 2,625.
        ''' </summary>
        Public ReadOnly Property AvgCogsLY() As Nullable(Of Decimal)
            Get
                Return Divide(CogsLY, Divide(CogsStoreDays, NoOfDays))
            End Get
        End Property

        ''' <summary>
        ''' An absolute difference per average store: 3,000 − 2,625 = 375. It is Nothing when either
        ''' cost figure or the cost store average is missing.
        ''' </summary>
        Public ReadOnly Property AvgCogsVariance() As Nullable(Of Decimal)
            Get
                Return Variance(AvgCogs, AvgCogsLY)
            End Get
        End Property

        Public ReadOnly Property AvgCogsGrowth() As Nullable(Of Decimal)
            Get
                ' The base here is the current-year AvgCogs, not last year's as in
                ' CalculateGrowth. With 3,300 now and 3,000 last year, this gives 300 / 3,300 ≈
                ' 0.0909, where CalculateGrowth would give 0.1.
                Return Divide(AvgCogsVariance, AvgCogs)
            End Get
        End Property

        ''' <summary>
        ''' The cost share of sales as a fraction: 3,000 over 10,000 gives 0.30.
        ''' </summary>
        Public ReadOnly Property AvgCogsPercent() As Nullable(Of Decimal)
            Get
                ' It is Nothing when AvgCogs is missing or AvgSales is missing or zero. When
                ' CogsStoreDays equals StoreDays, the two store averages cancel and the result is
                ' simply Cogs / Sales.
                Return Divide(AvgCogs, AvgSales)
            End Get
        End Property

        ''' <summary>
        ''' The difference between this year's and last year's cost share, in fraction points: 0.32
        ''' − 0.30 = 0.02. If either share is missing, the result is Nothing.
        ''' </summary>
        Public ReadOnly Property AvgCogsVariancePercent() As Nullable(Of Decimal)
            Get
                ' Computes the same value as AvgCogsPercent, worked out again inline.
                Dim current = Divide(AvgCogs, AvgSales)
                ' Last year's share sets AvgCogsLY against AvgSalesLY, both over current-year
                ' store averages. When CogsStoreDays equals StoreDays these cancel, and the share
                ' is CogsLY / SalesLY.
                Dim previous = Divide(AvgCogsLY, AvgSalesLY)

                ' This explicit check gives the same result as Variance(current, previous) would.
                If current.HasValue = False OrElse previous.HasValue = False Then
                    Return Nothing
                End If

                Return current.Value - previous.Value
            End Get
        End Property

        ''' <summary>
        ''' The change in cost share relative to the current share: 0.02 / 0.32 = 0.0625.
        ''' </summary>
        Public ReadOnly Property AvgCogsGrowthPercent() As Nullable(Of Decimal)
            Get
                ' It is Nothing when AvgCogsPercent is zero, which happens when Cogs is zero, so a
                ' line with no cost shows no growth.
                Return Divide(AvgCogsVariancePercent, AvgCogsPercent)
            End Get
        End Property

        ''' <summary>
        ''' Average sales less average cost: 10,000 − 3,000 = 7,000.
        ''' </summary>
        Public ReadOnly Property AvgGrossProfit() As Nullable(Of Decimal)
            Get
                Return Variance(AvgSales, AvgCogs)
            End Get
        End Property

        ''' <summary>
        ''' Last year's sales average less last year's cost average. Both rest on current-year store
        ''' averages, so it is Nothing when StoreDays, CogsStoreDays or NoOfDays is zero.
        ''' </summary>
        Public ReadOnly Property AvgGrossProfitLY() As Nullable(Of Decimal)
            Get
                Return Variance(AvgSalesLY, AvgCogsLY)
            End Get
        End Property

        ''' <summary>
        ''' 7,000 − 6,500 = 500 per average store.
        ''' </summary>
        Public ReadOnly Property AvgGrossProfitVariance() As Nullable(Of Decimal)
            Get
                Return Variance(AvgGrossProfit, AvgGrossProfitLY)
            End Get
        End Property

        Public ReadOnly Property AvgGrossProfitGrowth() As Nullable(Of Decimal)
            Get
                ' As with AvgCogsGrowth, the base is the current-year gross profit. With 7,000 now
                ' and 6,500 last year, this gives 500 / 7,000 ≈ 0.0714.
                Return Divide(AvgGrossProfitVariance, AvgGrossProfit)
            End Get
        End Property

        ''' <summary>
        ''' Gross profit as a fraction of average sales: 7,000 / 10,000 = 0.70. It is Nothing when
        ''' AvgSales is missing or zero.
        ''' </summary>
        Public ReadOnly Property AvgGrossProfitPercent() As Nullable(Of Decimal)
            Get
                ' Gross profit is worked out again inline rather than read from AvgGrossProfit,
                ' with the same value. When both are defined, the result equals 1 −
                ' AvgCogsPercent: 1 − 0.30 = 0.70.
                Return Divide(Variance(AvgSales, AvgCogs), AvgSales)
            End Get
        End Property

        Public ReadOnly Property AvgGrossProfitLYPercent() As Nullable(Of Decimal)
            Get
                ' Likewise equal to 1 − (AvgCogsLY / AvgSalesLY). It is Nothing when SalesLY is
                ' missing or zero, or when last year's cost average is Nothing.
                Return Divide(Variance(AvgSalesLY, AvgCogsLY), AvgSalesLY)
            End Get
        End Property

        ''' <summary>
        ''' The difference in gross-profit share, in fraction points: 0.70 − 0.68 = 0.02.
        ''' </summary>
        Public ReadOnly Property AvgGrossProfitVariancePercent() As Nullable(Of Decimal)
            Get
                ' Each share is 1 minus the matching cost share, so this is the negative of
                ' AvgCogsVariancePercent apart from Decimal rounding: a cost share up 0.02 means a
                ' gross-profit share down 0.02.
                Return Variance(AvgGrossProfitPercent, AvgGrossProfitLYPercent)
            End Get
        End Property


        ''' <summary>
        ''' The change in share relative to the current share: 0.02 / 0.70 ≈ 0.0286.
        ''' </summary>
        Public ReadOnly Property AvgGrossProfitGrowthPercent() As Nullable(Of Decimal)
            Get
                ' It is Nothing when AvgGrossProfitPercent is zero, which happens when average
                ' cost equals average sales.
                Return Divide(AvgGrossProfitVariancePercent, AvgGrossProfitPercent)
            End Get
        End Property

#Region " Expression Storage "
        ''' <summary>
        ''' Returns the growth as a fraction of the previous value: 110 against 100 gives 0.1. It
        ''' returns Nothing when either side is missing or the previous value is zero, so a store
        ''' with no prior-year figure shows no growth rather than failing.
        ''' </summary>
        Private Function CalculateGrowth(ByVal currentValue As Nullable(Of Decimal), ByVal previousValue As Nullable(Of Decimal)) As Nullable(Of Decimal)
            ' Declared Nullable so that the final division uses the lifted operator on two
            ' Nullable values. After the guard, both hold values.
            Dim variance As Nullable(Of Decimal)

            ' OrElse stops at the first true test, so previousValue.Value is read only after
            ' HasValue is confirmed. Evaluating every test would read Value on a missing previous
            ' value and throw InvalidOperationException.
            If currentValue.HasValue = False OrElse previousValue.HasValue = False OrElse previousValue.Value = 0 Then
                Return Nothing
            End If

            ' A negative result is kept: 90 against 100 gives −10 and a growth of −0.1. A negative
            ' previous value is divided as it stands, so −50 against −100 gives 50 / −100 = −0.5.
            variance = currentValue.Value - previousValue.Value

            ' The guard above ensures previousValue has a non-zero value here, so this division
            ' cannot fail.
            Return variance / previousValue
        End Function

        ''' <summary>
        ''' This is a plain subtraction, current minus previous, and is also used for sales minus
        ''' cost in the gross-profit figures. Either side missing gives Nothing, never a partial
        ''' result.
        ''' </summary>
        Private Function Variance(ByVal currentValue As Nullable(Of Decimal), ByVal previousValue As Nullable(Of Decimal)) As Nullable(Of Decimal)
            ' Unlike CalculateGrowth, a zero on either side is an ordinary value here: 0 − 5 = −5.
            If currentValue.HasValue = False OrElse previousValue.HasValue = False Then
                Return Nothing
            End If

            Return currentValue.Value - previousValue.Value
        End Function

        ''' <summary>
        ''' This overload is chosen when the divisor is a plain Long, so a zero count means "no
        ''' value" rather than a DivideByZeroException.
        ''' </summary>
        Private Function Divide(ByVal dividend As Nullable(Of Decimal), ByVal divisor As Long) As Nullable(Of Decimal)
            ' Only zero is rejected, so a negative divisor is divided as given and flips the sign
            ' of the result.
            If divisor = 0 OrElse dividend.HasValue = False Then
                Return Nothing
            End If

            ' The Long divisor widens to Decimal, so the quotient is a Decimal division: 85,714 /
            ' 60 = 1,428.5666… to Decimal precision.
            Return dividend.Value / divisor
        End Function

        ''' <summary>
        ''' Used when the divisor is itself derived, such as AvgNoOfStores. A missing or zero
        ''' divisor and a missing dividend all return Nothing, so a gap anywhere upstream passes
        ''' through every derived figure.
        ''' </summary>
        Private Function Divide(ByVal dividend As Nullable(Of Decimal), ByVal divisor As Nullable(Of Decimal)) As Nullable(Of Decimal)
            ' HasValue is tested before Value, and OrElse stops at the first true test, so
            ' divisor.Value is never read when the divisor is missing.
            If divisor.HasValue = False OrElse divisor.Value = 0 OrElse dividend.HasValue = False Then
                Return Nothing
            End If

            ' Both operands are plain Decimal, so the quotient keeps Decimal precision of 28 to 29
            ' significant digits before it is wrapped as a Nullable.
            Return dividend.Value / divisor.Value
        End Function

        ''' <summary>
        ''' This overload is chosen when both arguments are Long, as in AvgNoOfStores and the store
        ''' averages inside AvgCogs. Unlike the other two overloads, it can never see a missing
        ''' dividend.
        ''' </summary>
        Private Function Divide(ByVal dividend As Long, ByVal divisor As Long) As Nullable(Of Decimal)
            ' The Double quotient is converted to Decimal on return, which keeps at most 15
            ' significant digits. So 60 / 7 becomes 8.57142857142857, not a full-precision
            ' Decimal.
            If divisor = 0 Then
                Return Nothing
            End If

            ' In VB, / on two Longs yields a Double, so a quotient such as 60 / 7 passes through
            ' Double precision before it becomes a Decimal. A zero divisor returns Nothing rather
            ' than Infinity.
            Return dividend / divisor
        End Function

#End Region


#End Region

#Region " Entity Properties "
        ''' <summary>
        ''' This and every setter below follow one pattern: return early when the value is
        ''' unchanged, store it, set _items to Nothing so that Items is rebuilt, then call
        ''' OnPropertyChanged with the property's own name.
        ''' </summary>
        Public Overridable Property Entity() As String
            Get
                Return _entity
            End Get
            Set(ByVal value As String)
                ' Both null checks keep Equals from being called on Nothing. String.Equals is
                ' ordinal and case-sensitive, and a change from Nothing to String.Empty counts as
                ' a change and raises the notification.
                If _entity Is Nothing AndAlso value Is Nothing Then
                    Return
                End If
                If (_entity IsNot Nothing AndAlso value IsNot Nothing AndAlso _entity.Equals(value)) Then
                    Return
                End If

                _entity = value
                ' Clearing the cached dictionary makes the next Items read rebuild it with the new
                ' value.
                _items = Nothing
                OnPropertyChanged("Entity")
            End Set
        End Property
        ''' <summary>
        ''' DateTime.Equals compares ticks only. Two values at the same instant but with a different
        ''' Kind count as unchanged, raise no notification and keep the old Kind.
        ''' </summary>
        Public Overridable Property TradingDate() As DateTime
            Get
                Return _tradingDate
            End Get
            Set(ByVal value As DateTime)
                ' A boxed value type is never Nothing, so the two Nothing tests in this and the
                ' other value-type setters never act, and only the Equals test skips an unchanged
                ' value.
                If CObj(_tradingDate) Is Nothing AndAlso CObj(value) Is Nothing Then
                    Return
                End If
                If (CObj(_tradingDate) IsNot Nothing AndAlso CObj(value) IsNot Nothing AndAlso _tradingDate.Equals(value)) Then
                    Return
                End If

                _tradingDate = value
                _items = Nothing
                OnPropertyChanged("TradingDate")
            End Set
        End Property
        ''' <summary>
        ''' Uses the same unchanged test as Entity, so replacing Nothing with String.Empty raises a
        ''' notification and clears _items, even though both are blank text.
        ''' </summary>
        Public Overridable Property DateDesc() As String
            Get
                Return _dateDesc
            End Get
            Set(ByVal value As String)
                If _dateDesc Is Nothing AndAlso value Is Nothing Then
                    Return
                End If
                If (_dateDesc IsNot Nothing AndAlso value IsNot Nothing AndAlso _dateDesc.Equals(value)) Then
                    Return
                End If

                _dateDesc = value
                _items = Nothing
                OnPropertyChanged("DateDesc")
            End Set
        End Property
        Public Overridable Property DateGroup() As String
            Get
                Return _dateGroup
            End Get
            Set(ByVal value As String)
                If _dateGroup Is Nothing AndAlso value Is Nothing Then
                    Return
                End If
                If (_dateGroup IsNot Nothing AndAlso value IsNot Nothing AndAlso _dateGroup.Equals(value)) Then
                    Return
                End If

                _dateGroup = value
                _items = Nothing
                OnPropertyChanged("DateGroup")
            End Set
        End Property
        Public Overridable Property DayName() As String
            Get
                Return _dayName
            End Get
            Set(ByVal value As String)
                If _dayName Is Nothing AndAlso value Is Nothing Then
                    Return
                End If
                If (_dayName IsNot Nothing AndAlso value IsNot Nothing AndAlso _dayName.Equals(value)) Then
                    Return
                End If

                _dayName = value
                _items = Nothing
                OnPropertyChanged("DayName")
            End Set
        End Property
        Public Overridable Property WeekName() As String
            Get
                Return _weekName
            End Get
            Set(ByVal value As String)
                If _weekName Is Nothing AndAlso value Is Nothing Then
                    Return
                End If
                If (_weekName IsNot Nothing AndAlso value IsNot Nothing AndAlso _weekName.Equals(value)) Then
                    Return
                End If

                _weekName = value
                _items = Nothing
                OnPropertyChanged("WeekName")
            End Set
        End Property
        Public Overridable Property PeriodName() As String
            Get
                Return _periodName
            End Get
            Set(ByVal value As String)
                If _periodName Is Nothing AndAlso value Is Nothing Then
                    Return
                End If
                If (_periodName IsNot Nothing AndAlso value IsNot Nothing AndAlso _periodName.Equals(value)) Then
                    Return
                End If

                _periodName = value
                _items = Nothing
                OnPropertyChanged("PeriodName")
            End Set
        End Property
        Public Overridable Property BrandName() As String
            Get
                Return _brandName
            End Get
            Set(ByVal value As String)
                If _brandName Is Nothing AndAlso value Is Nothing Then
                    Return
                End If
                If (_brandName IsNot Nothing AndAlso value IsNot Nothing AndAlso _brandName.Equals(value)) Then
                    Return
                End If

                _brandName = value
                _items = Nothing
                OnPropertyChanged("BrandName")
            End Set
        End Property
        Public Overridable Property Ownership() As String
            Get
                Return _ownership
            End Get
            Set(ByVal value As String)
                If _ownership Is Nothing AndAlso value Is Nothing Then
                    Return
                End If
                If (_ownership IsNot Nothing AndAlso value IsNot Nothing AndAlso _ownership.Equals(value)) Then
                    Return
                End If

                _ownership = value
                _items = Nothing
                OnPropertyChanged("Ownership")
            End Set
        End Property
        Public Overridable Property Territory() As String
            Get
                Return _territory
            End Get
            Set(ByVal value As String)
                If _territory Is Nothing AndAlso value Is Nothing Then
                    Return
                End If
                If (_territory IsNot Nothing AndAlso value IsNot Nothing AndAlso _territory.Equals(value)) Then
                    Return
                End If

                _territory = value
                _items = Nothing
                OnPropertyChanged("Territory")
            End Set
        End Property
        Public Overridable Property IsCurrentWeek() As Boolean
            Get
                Return _isCurrentWeek
            End Get
            Set(ByVal value As Boolean)
                If CObj(_isCurrentWeek) Is Nothing AndAlso CObj(value) Is Nothing Then
                    Return
                End If
                If (CObj(_isCurrentWeek) IsNot Nothing AndAlso CObj(value) IsNot Nothing AndAlso _isCurrentWeek.Equals(value)) Then
                    Return
                End If

                _isCurrentWeek = value
                _items = Nothing
                OnPropertyChanged("IsCurrentWeek")
            End Set
        End Property
        Public Overridable Property SiteType() As Byte
            Get
                Return _siteType
            End Get
            Set(ByVal value As Byte)
                If CObj(_siteType) Is Nothing AndAlso CObj(value) Is Nothing Then
                    Return
                End If
                If (CObj(_siteType) IsNot Nothing AndAlso CObj(value) IsNot Nothing AndAlso _siteType.Equals(value)) Then
                    Return
                End If

                _siteType = value
                _items = Nothing
                OnPropertyChanged("SiteType")
            End Set
        End Property
        Public Overridable Property DayType() As Byte
            Get
                Return _dayType
            End Get
            Set(ByVal value As Byte)
                If CObj(_dayType) Is Nothing AndAlso CObj(value) Is Nothing Then
                    Return
                End If
                If (CObj(_dayType) IsNot Nothing AndAlso CObj(value) IsNot Nothing AndAlso _dayType.Equals(value)) Then
                    Return
                End If

                _dayType = value
                _items = Nothing
                OnPropertyChanged("DayType")
            End Set
        End Property
        Public Overridable Property WeekType() As Byte
            Get
                Return _weekType
            End Get
            Set(ByVal value As Byte)
                If CObj(_weekType) Is Nothing AndAlso CObj(value) Is Nothing Then
                    Return
                End If
                If (CObj(_weekType) IsNot Nothing AndAlso CObj(value) IsNot Nothing AndAlso _weekType.Equals(value)) Then
                    Return
                End If

                _weekType = value
                _items = Nothing
                OnPropertyChanged("WeekType")
            End Set
        End Property
        Public Overridable Property PeriodType() As Byte
            Get
                Return _periodType
            End Get
            Set(ByVal value As Byte)
                If CObj(_periodType) Is Nothing AndAlso CObj(value) Is Nothing Then
                    Return
                End If
                If (CObj(_periodType) IsNot Nothing AndAlso CObj(value) IsNot Nothing AndAlso _periodType.Equals(value)) Then
                    Return
                End If

                _periodType = value
                _items = Nothing
                OnPropertyChanged("PeriodType")
            End Set
        End Property
        ''' <summary>
        ''' Sales feeds GuestCheck, PerRestaurantAvgSales, AvgSales and PerPersonExpend, and through
        ''' AvgSales every current-year cost share and gross-profit figure. All of them reflect a
        ''' change here on their next read.
        ''' </summary>
        Public Overridable Property Sales() As Nullable(Of Decimal)
            Get
                Return _sales
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' For a Nullable, Is Nothing tests for no value. Two missing values or two equal
                ' values skip the notification.
                If _sales Is Nothing AndAlso value Is Nothing Then
                    Return
                End If
                ' Nullable Equals compares the Decimal values, so 100.0 and 100.00 count as equal.
                ' No notification is raised, and the field keeps its old scale.
                If (_sales IsNot Nothing AndAlso value IsNot Nothing AndAlso _sales.Equals(value)) Then
                    Return
                End If

                _sales = value
                _items = Nothing
                OnPropertyChanged("Sales")
            End Set
        End Property
        ''' <summary>
        ''' Read by GuestCheckLY, PerRestaurantAvgSalesLY, AvgSalesLY, PerPersonExpendLY,
        ''' SalesVariance and SalesGrowth, and through AvgSalesLY by the last-year cost shares and
        ''' gross-profit figures.
        ''' </summary>
        Public Overridable Property SalesLY() As Nullable(Of Decimal)
            Get
                Return _salesLY
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                If _salesLY Is Nothing AndAlso value Is Nothing Then
                    Return
                End If
                If (_salesLY IsNot Nothing AndAlso value IsNot Nothing AndAlso _salesLY.Equals(value)) Then
                    Return
                End If

                _salesLY = value
                _items = Nothing
                OnPropertyChanged("SalesLY")
            End Set
        End Property
        ''' <summary>
        ''' Only AvgSalesLW reads it, and through that only WeeklyAvgSalesVariance and
        ''' WeeklyAvgSalesGrowth.
        ''' </summary>
        Public Overridable Property SalesLW() As Nullable(Of Decimal)
            Get
                Return _salesLW
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                If _salesLW Is Nothing AndAlso value Is Nothing Then
                    Return
                End If
                If (_salesLW IsNot Nothing AndAlso value IsNot Nothing AndAlso _salesLW.Equals(value)) Then
                    Return
                End If

                _salesLW = value
                _items = Nothing
                OnPropertyChanged("SalesLW")
            End Set
        End Property
        ''' <summary>
        ''' Divisor of GuestCheck and dividend of AvgTransaction, so a zero gives GuestCheck Nothing
        ''' but AvgTransaction 0.
        ''' </summary>
        Public Overridable Property TransactionCount() As Nullable(Of Decimal)
            Get
                Return _transactionCount
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                If _transactionCount Is Nothing AndAlso value Is Nothing Then
                    Return
                End If
                If (_transactionCount IsNot Nothing AndAlso value IsNot Nothing AndAlso _transactionCount.Equals(value)) Then
                    Return
                End If

                _transactionCount = value
                _items = Nothing
                OnPropertyChanged("TransactionCount")
            End Set
        End Property
        Public Overridable Property TransactionCountLY() As Nullable(Of Decimal)
            Get
                Return _transactionCountLY
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                If _transactionCountLY Is Nothing AndAlso value Is Nothing Then
                    Return
                End If
                If (_transactionCountLY IsNot Nothing AndAlso value IsNot Nothing AndAlso _transactionCountLY.Equals(value)) Then
                    Return
                End If

                _transactionCountLY = value
                _items = Nothing
                OnPropertyChanged("TransactionCountLY")
            End Set
        End Property
        ''' <summary>
        ''' Dividend of AvgNoOfStores and PollPercent, and divisor of PerRestaurantAvgSales and
        ''' PerRestaurantAvgSalesLY. Changing it moves every figure built on those.
        ''' </summary>
        Public Overridable Property StoreDays() As Long
            Get
                Return _storeDays
            End Get
            Set(ByVal value As Long)
                If CObj(_storeDays) Is Nothing AndAlso CObj(value) Is Nothing Then
                    Return
                End If
                If (CObj(_storeDays) IsNot Nothing AndAlso CObj(value) IsNot Nothing AndAlso _storeDays.Equals(value)) Then
                    Return
                End If

                _storeDays = value
                _items = Nothing
                OnPropertyChanged("StoreDays")
            End Set
        End Property
        Public Overridable Property StoreDaysLY() As Long
            Get
                Return _storeDaysLY
            End Get
            Set(ByVal value As Long)
                If CObj(_storeDaysLY) Is Nothing AndAlso CObj(value) Is Nothing Then
                    Return
                End If
                If (CObj(_storeDaysLY) IsNot Nothing AndAlso CObj(value) IsNot Nothing AndAlso _storeDaysLY.Equals(value)) Then
                    Return
                End If

                _storeDaysLY = value
                _items = Nothing
                OnPropertyChanged("StoreDaysLY")
            End Set
        End Property
        ''' <summary>
        ''' Among the figures in this class, only the NoOfStoresLY fallback reads it, and only while
        ''' _noOfStoresLY is still zero.
        ''' </summary>
        Public Overridable Property NoOfStores() As Long
            Get
                Return _noOfStores
            End Get
            Set(ByVal value As Long)
                If CObj(_noOfStores) Is Nothing AndAlso CObj(value) Is Nothing Then
                    Return
                End If
                If (CObj(_noOfStores) IsNot Nothing AndAlso CObj(value) IsNot Nothing AndAlso _noOfStores.Equals(value)) Then
                    Return
                End If

                _noOfStores = value
                _items = Nothing
                OnPropertyChanged("NoOfStores")
            End Set
        End Property
        ''' <summary>
        ''' Divisor of AvgSalesLW. Unlike AvgNoOfStores, it is a plain count that is used as given,
        ''' not one derived from store-days.
        ''' </summary>
        Public Overridable Property NoOfStoresLW() As Long
            Get
                Return _noOfStoresLW
            End Get
            Set(ByVal value As Long)
                If CObj(_noOfStoresLW) Is Nothing AndAlso CObj(value) Is Nothing Then
                    Return
                End If
                If (CObj(_noOfStoresLW) IsNot Nothing AndAlso CObj(value) IsNot Nothing AndAlso _noOfStoresLW.Equals(value)) Then
                    Return
                End If

                _noOfStoresLW = value
                _items = Nothing
                OnPropertyChanged("NoOfStoresLW")
            End Set
        End Property
        ''' <summary>
        ''' Read only by PollPercent, where it multiplies NoOfDays to form the divisor.
        ''' </summary>
        Public Overridable Property NoOfOpenStores() As Long
            Get
                Return _noOfOpenStores
            End Get
            Set(ByVal value As Long)
                If CObj(_noOfOpenStores) Is Nothing AndAlso CObj(value) Is Nothing Then
                    Return
                End If
                If (CObj(_noOfOpenStores) IsNot Nothing AndAlso CObj(value) IsNot Nothing AndAlso _noOfOpenStores.Equals(value)) Then
                    Return
                End If

                _noOfOpenStores = value
                _items = Nothing
                OnPropertyChanged("NoOfOpenStores")
            End Set
        End Property
        ''' <summary>
        ''' Shared divisor of AvgNoOfStores, of the cost store average inside AvgCogs and AvgCogsLY,
        ''' and of PollPercent. Setting it to 0 turns all of these into Nothing.
        ''' </summary>
        Public Overridable Property NoOfDays() As Long
            Get
                Return _noOfDays
            End Get
            Set(ByVal value As Long)
                If CObj(_noOfDays) Is Nothing AndAlso CObj(value) Is Nothing Then
                    Return
                End If
                If (CObj(_noOfDays) IsNot Nothing AndAlso CObj(value) IsNot Nothing AndAlso _noOfDays.Equals(value)) Then
                    Return
                End If

                _noOfDays = value
                _items = Nothing
                OnPropertyChanged("NoOfDays")
            End Set
        End Property
        Public Overridable Property NoOfDaysWTD() As Long
            Get
                Return _noOfDaysWTD
            End Get
            Set(ByVal value As Long)
                If CObj(_noOfDaysWTD) Is Nothing AndAlso CObj(value) Is Nothing Then
                    Return
                End If
                If (CObj(_noOfDaysWTD) IsNot Nothing AndAlso CObj(value) IsNot Nothing AndAlso _noOfDaysWTD.Equals(value)) Then
                    Return
                End If

                _noOfDaysWTD = value
                _items = Nothing
                OnPropertyChanged("NoOfDaysWTD")
            End Set
        End Property
        Public Overridable Property NoOfDaysPTD() As Long
            Get
                Return _noOfDaysPTD
            End Get
            Set(ByVal value As Long)
                If CObj(_noOfDaysPTD) Is Nothing AndAlso CObj(value) Is Nothing Then
                    Return
                End If
                If (CObj(_noOfDaysPTD) IsNot Nothing AndAlso CObj(value) IsNot Nothing AndAlso _noOfDaysPTD.Equals(value)) Then
                    Return
                End If

                _noOfDaysPTD = value
                _items = Nothing
                OnPropertyChanged("NoOfDaysPTD")
            End Set
        End Property
        Public Overridable Property NoOfDaysYTD() As Long
            Get
                Return _noOfDaysYTD
            End Get
            Set(ByVal value As Long)
                If CObj(_noOfDaysYTD) Is Nothing AndAlso CObj(value) Is Nothing Then
                    Return
                End If
                If (CObj(_noOfDaysYTD) IsNot Nothing AndAlso CObj(value) IsNot Nothing AndAlso _noOfDaysYTD.Equals(value)) Then
                    Return
                End If

                _noOfDaysYTD = value
                _items = Nothing
                OnPropertyChanged("NoOfDaysYTD")
            End Set
        End Property
        ''' <summary>
        ''' Setting Nothing here, rather than the usual 0, turns AvgCovers and its variance and
        ''' growth into Nothing. PerPersonExpend is Nothing in both cases.
        ''' </summary>
        Public Overridable Property Covers() As Nullable(Of Decimal)
            Get
                Return _covers
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                If _covers Is Nothing AndAlso value Is Nothing Then
                    Return
                End If
                If (_covers IsNot Nothing AndAlso value IsNot Nothing AndAlso _covers.Equals(value)) Then
                    Return
                End If

                _covers = value
                _items = Nothing
                OnPropertyChanged("Covers")
            End Set
        End Property
        Public Overridable Property CoversLY() As Nullable(Of Decimal)
            Get
                Return _coversLY
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                If _coversLY Is Nothing AndAlso value Is Nothing Then
                    Return
                End If
                If (_coversLY IsNot Nothing AndAlso value IsNot Nothing AndAlso _coversLY.Equals(value)) Then
                    Return
                End If

                _coversLY = value
                _items = Nothing
                OnPropertyChanged("CoversLY")
            End Set
        End Property
        ''' <summary>
        ''' Read only by AvgCogs, and through it by every current-year cost share and gross-profit
        ''' figure.
        ''' </summary>
        Public Overridable Property Cogs() As Nullable(Of Decimal)
            Get
                Return _cogs
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                If _cogs Is Nothing AndAlso value Is Nothing Then
                    Return
                End If
                If (_cogs IsNot Nothing AndAlso value IsNot Nothing AndAlso _cogs.Equals(value)) Then
                    Return
                End If

                _cogs = value
                _items = Nothing
                OnPropertyChanged("Cogs")
            End Set
        End Property
        Public Overridable Property CogsLY() As Nullable(Of Decimal)
            Get
                Return _cogsLY
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                If _cogsLY Is Nothing AndAlso value Is Nothing Then
                    Return
                End If
                If (_cogsLY IsNot Nothing AndAlso value IsNot Nothing AndAlso _cogsLY.Equals(value)) Then
                    Return
                End If

                _cogsLY = value
                _items = Nothing
                OnPropertyChanged("CogsLY")
            End Set
        End Property
        ''' <summary>
        ''' The store-day count for both AvgCogs and AvgCogsLY. StoreDays does not enter those
        ''' averages.
        ''' </summary>
        Public Overridable Property CogsStoreDays() As Long
            Get
                Return _cogsStoreDays
            End Get
            Set(ByVal value As Long)
                If CObj(_cogsStoreDays) Is Nothing AndAlso CObj(value) Is Nothing Then
                    Return
                End If
                If (CObj(_cogsStoreDays) IsNot Nothing AndAlso CObj(value) IsNot Nothing AndAlso _cogsStoreDays.Equals(value)) Then
                    Return
                End If

                _cogsStoreDays = value
                _items = Nothing
                OnPropertyChanged("CogsStoreDays")
            End Set
        End Property
#End Region

#Region " Entity Data "
        ''' <summary>
        ''' The fields are hidden from debugger variable windows, so a debugger shows the property
        ''' values instead. Both parameterized constructors assign every field here, while New()
        ''' leaves them at their initial values.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entity As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tradingDate As DateTime
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dateDesc As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dateGroup As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dayName As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _weekName As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _periodName As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _brandName As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _ownership As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _territory As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _isCurrentWeek As Boolean = False
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _siteType As Byte
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dayType As Byte
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _weekType As Byte
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _periodType As Byte
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sales As Nullable(Of Decimal)
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesLY As Nullable(Of Decimal)
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesLW As Nullable(Of Decimal)
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionCount As Nullable(Of Decimal)
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionCountLY As Nullable(Of Decimal)
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeDays As Long = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeDaysLY As Long = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _noOfStores As Long = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _noOfStoresLW As Long = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _noOfOpenStores As Long = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _noOfDays As Long = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _noOfDaysWTD As Long = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _noOfDaysPTD As Long = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _noOfDaysYTD As Long = 0
        ''' <summary>
        ''' The zero start matches the fallback the row and dictionary constructors pass for covers.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _covers As Nullable(Of Decimal) = 0
        ''' <summary>
        ''' Starts at 0 like _covers, so a line made with New() has an AvgCoversLY of 0, not
        ''' Nothing, once AvgNoOfStores is defined.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _coversLY As Nullable(Of Decimal) = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cogs As Nullable(Of Decimal)
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cogsLY As Nullable(Of Decimal)
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cogsStoreDays As Long = 0
#End Region

#Region " Hash Table Items "
        ''' <summary>
        ''' The dictionary is built once from the fields and reused until a setter that clears
        ''' _items runs. XmlIgnore keeps it out of XML serialization.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' The keys match the names both constructors read, so this dictionary can be
                ' passed to New(IDictionary).
                If _items Is Nothing Then
                    ' Dictionary.Add throws ArgumentException on a repeated key, so each name may
                    ' appear only once in this list.
                    _items = New Dictionary(Of String, Object)
                    _items.Add("Entity", _entity)
                    _items.Add("TradingDate", _tradingDate)
                    _items.Add("DateDesc", _dateDesc)
                    _items.Add("DateGroup", _dateGroup)
                    _items.Add("DayName", _dayName)
                    _items.Add("WeekName", _weekName)
                    _items.Add("PeriodName", _periodName)
                    _items.Add("BrandName", _brandName)
                    _items.Add("Ownership", _ownership)
                    _items.Add("Territory", _territory)
                    _items.Add("IsCurrentWeek", _isCurrentWeek)
                    _items.Add("SiteType", _siteType)
                    _items.Add("DayType", _dayType)
                    _items.Add("WeekType", _weekType)
                    _items.Add("PeriodType", _periodType)
                    ' A Nullable with no value is boxed as Nothing, so missing figures appear as
                    ' Nothing entries, not as zero.
                    _items.Add("Sales", _sales)
                    _items.Add("SalesLY", _salesLY)
                    _items.Add("SalesLW", _salesLW)
                    _items.Add("TransactionCount", _transactionCount)
                    _items.Add("TransactionCountLY", _transactionCountLY)
                    _items.Add("StoreDays", _storeDays)
                    _items.Add("StoreDaysLY", _storeDaysLY)
                    _items.Add("NoOfStores", _noOfStores)
                    _items.Add("NoOfStoresLW", _noOfStoresLW)
                    _items.Add("NoOfOpenStores", _noOfOpenStores)
                    _items.Add("NoOfDays", _noOfDays)
                    _items.Add("NoOfDaysWTD", _noOfDaysWTD)
                    _items.Add("NoOfDaysPTD", _noOfDaysPTD)
                    _items.Add("NoOfDaysYTD", _noOfDaysYTD)
                    ' When the 0 fallback was taken, Covers is stored here as a boxed 0, not
                    ' Nothing. A line read from a row without Covers therefore passes on zero
                    ' covers through this dictionary.
                    _items.Add("Covers", _covers)
                    _items.Add("CoversLY", _coversLY)
                    _items.Add("Cogs", _cogs)
                    _items.Add("CogsLY", _cogsLY)
                    _items.Add("CogsStoreDays", _cogsStoreDays)
                End If
                ' The caller gets the cached dictionary itself. Edits made to it do not reach the
                ' fields, and they are lost when the next setter clears _items.
                Return _items
            End Get
        End Property
        ''' <summary>
        ''' Nothing means not yet built or out of date, and each setter in the Entity Properties
        ''' region resets it to Nothing. XmlIgnore on Items does not cover this field, so binary
        ''' serialization of the Serializable class includes it with the other fields.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
#End Region

#Region " Empty Shortcut "
        ''' <summary>
        ''' Every caller gets the same shared instance, built on first use. A change made through
        ''' any of its setters is seen by all callers.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As SameStoreSalesReportLine
            Get
                ' The first call creates the instance. Later calls return it as it stands,
                ' including any values changed through its setters since then.
                If _empty Is Nothing Then
                    ' The values are set through the setters, so the shared instance ends up with
                    ' String.Empty text, as the dictionary constructor gives, and
                    ' MxConstants.DATETIME_NULL as TradingDate.
                    _empty = New SameStoreSalesReportLine
                    ' Assignments equal to a field's starting value, such as Sales = Nothing or
                    ' Covers = 0, hit the unchanged test and raise nothing. String.Empty over
                    ' Nothing does raise a notification.
                    With _empty

                        .Entity = String.Empty
                        .TradingDate = MxConstants.DATETIME_NULL
                        .DateDesc = String.Empty
                        .DateGroup = String.Empty
                        .DayName = String.Empty
                        .WeekName = String.Empty
                        .PeriodName = String.Empty
                        .BrandName = String.Empty
                        .Ownership = String.Empty
                        .Territory = String.Empty
                        .IsCurrentWeek = False
                        .SiteType = 0
                        .DayType = 0
                        .WeekType = 0
                        .PeriodType = 0
                        .Sales = Nothing
                        .SalesLY = Nothing
                        .SalesLW = Nothing
                        .TransactionCount = Nothing
                        .TransactionCountLY = Nothing
                        .StoreDays = 0
                        .StoreDaysLY = 0
                        .NoOfStores = 0
                        .NoOfStoresLW = 0
                        .NoOfOpenStores = 0
                        .NoOfDays = 0
                        .NoOfDaysWTD = 0
                        .NoOfDaysPTD = 0
                        .NoOfDaysYTD = 0
                        ' The Integer literal 0 converts to a Nullable(Of Decimal) holding 0, the
                        ' same as the field's initial value.
                        .Covers = 0
                        .CoversLY = 0
                        .Cogs = Nothing
                        .CogsLY = Nothing
                        .CogsStoreDays = 0
                    End With
                End If
                ' With Sales, SalesLY, SalesLW, Cogs and CogsLY missing and every count at zero,
                ' each derived figure of Empty is Nothing, and NoOfStoresLY reads 0.
                Return _empty
            End Get
        End Property
        ''' <summary>
        ''' A single Shared field for the whole type, so every caller of Empty reads and changes the
        ''' same object.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As SameStoreSalesReportLine
#End Region

#Region " Property Information "
        ''' <summary>
        ''' Lists only the stored properties, in the same order as Items. Derived figures and
        ''' NoOfStoresLY are left out. A new collection is built on every call.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim propertyInfos As New PropertyInfoCollection
            ' Type.GetProperty with a name alone searches public properties, and every name listed
            ' here is a public property of this class.
            Dim t As Type = GetType(SameStoreSalesReportLine)
            ' Type.GetProperty returns Nothing for a name that does not exist, so a renamed
            ' property must be renamed here as well.
            propertyInfos.Add(t.GetProperty("Entity"))
            propertyInfos.Add(t.GetProperty("TradingDate"))
            propertyInfos.Add(t.GetProperty("DateDesc"))
            propertyInfos.Add(t.GetProperty("DateGroup"))
            propertyInfos.Add(t.GetProperty("DayName"))
            propertyInfos.Add(t.GetProperty("WeekName"))
            propertyInfos.Add(t.GetProperty("PeriodName"))
            propertyInfos.Add(t.GetProperty("BrandName"))
            propertyInfos.Add(t.GetProperty("Ownership"))
            propertyInfos.Add(t.GetProperty("Territory"))
            propertyInfos.Add(t.GetProperty("IsCurrentWeek"))
            propertyInfos.Add(t.GetProperty("SiteType"))
            propertyInfos.Add(t.GetProperty("DayType"))
            propertyInfos.Add(t.GetProperty("WeekType"))
            propertyInfos.Add(t.GetProperty("PeriodType"))
            propertyInfos.Add(t.GetProperty("Sales"))
            propertyInfos.Add(t.GetProperty("SalesLY"))
            propertyInfos.Add(t.GetProperty("SalesLW"))
            propertyInfos.Add(t.GetProperty("TransactionCount"))
            propertyInfos.Add(t.GetProperty("TransactionCountLY"))
            propertyInfos.Add(t.GetProperty("StoreDays"))
            propertyInfos.Add(t.GetProperty("StoreDaysLY"))
            propertyInfos.Add(t.GetProperty("NoOfStores"))
            propertyInfos.Add(t.GetProperty("NoOfStoresLW"))
            propertyInfos.Add(t.GetProperty("NoOfOpenStores"))
            propertyInfos.Add(t.GetProperty("NoOfDays"))
            propertyInfos.Add(t.GetProperty("NoOfDaysWTD"))
            propertyInfos.Add(t.GetProperty("NoOfDaysPTD"))
            propertyInfos.Add(t.GetProperty("NoOfDaysYTD"))
            propertyInfos.Add(t.GetProperty("Covers"))
            propertyInfos.Add(t.GetProperty("CoversLY"))
            propertyInfos.Add(t.GetProperty("Cogs"))
            propertyInfos.Add(t.GetProperty("CogsLY"))
            propertyInfos.Add(t.GetProperty("CogsStoreDays"))
            ' Each entry is the PropertyInfo for one stored field, in the order that Items and the
            ' parameterized constructor use.
            Return propertyInfos
        End Function
        ''' <summary>
        ''' Returns the same list as PropertyInformation.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' It delegates to PropertyInformation, so it too builds a new collection on each call.
            Return SameStoreSalesReportLine.PropertyInformation
        End Function
#End Region

    End Class
End Namespace
