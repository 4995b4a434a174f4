Namespace Reporting
    ''' <summary>
    ''' One reconciliation record for a day. Most figures come as a triple: a sign string, the day
    ''' amount and a week-to-date (WTD) amount. Nothing in this class applies a sign to its amount.
    ''' Signs and amounts are stored, compared and exposed separately, so any arithmetic that
    ''' combines them happens in callers. Amounts use two types: sales, void, promotion, coupon,
    ''' tax, cash-out and short/over figures are Decimal, while card, deposit, withholding and
    ''' rebank figures are Double.
    ''' </summary>
    <Serializable()> Public Class DailyReconciliationRS_Recon
      Inherits Brinofen.Common.Domain.EntityBase

#Region " Class Variables "
        ''' <summary>
        ''' The fields are hidden from the debugger so each value shows once, through its property,
        ''' instead of twice.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long = 0
        ''' <summary>
        ''' The parameterless constructor leaves this at Date.MinValue, not the DATETIME_NULL value
        ''' that the data constructors and Empty use for a missing date.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _date As Date
        ''' <summary>
        ''' Sign fields start as Nothing. The row and reader constructors also fall back to Nothing,
        ''' but the dictionary constructor and Empty use String.Empty. The setters treat Nothing and
        ''' String.Empty as different values.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _registerSalesSign As String
        ''' <summary>
        ''' The day figure of the register-sales triple. The Integer literal 0 widens to Decimal, so
        ''' the field starts at 0. A value that came from the Decimal.Zero fallback and a real zero
        ''' from the source are stored the same way, so a zero here cannot show whether the figure
        ''' was missing or the day was empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _registerSales As Decimal = 0
        ''' <summary>
        ''' Week-to-date figures are stored on their own. Nothing here adds the day figure to them
        ''' or checks one against the other, so RegisterSales 120 with WTDRegisterSales 80 is kept
        ''' exactly as given.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wTDRegisterSales As Decimal = 0
        ''' <summary>
        ''' Each sign string comes just before the two amounts it goes with. The constructors,
        ''' Items, Empty and PropertyInformation all keep this sign, day, week-to-date order.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _voidSign As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _void As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wTDVoid As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _promoFreeSign As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _promoFree As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wTDPromoFree As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _discountCouponSign As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _discountCoupons As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wTDDiscountCoupons As Decimal = 0
        ''' <summary>
        ''' NetSalesInclTax, NetSales and Tax are three independent stored figures. No code here
        ''' derives one from the others, so NetSales 100, Tax 10 and NetSalesInclTax 105 is a state
        ''' the class keeps without complaint, and any check that they agree is left to callers.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netSalesInclTaxSign As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netSalesInclTax As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wTDNetSalesInclTax As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netSalesSign As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netSales As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wTDNetSales As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taxSign As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tax As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wTDTax As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _eFTPOSSign As String
        ''' <summary>
        ''' This is Double, unlike the Decimal sales fields. In Visual Basic, Decimal combined with
        ''' Double gives Double, so a sum such as NetSales + EFTPOS is a Double and is subject to
        ''' binary rounding.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _eFTPOS As Double = 0
        ''' <summary>
        ''' A Double week-to-date total can drift when daily Doubles are summed. Adding 0.1 ten
        ''' times gives 0.9999999999999999, so setting that sum where 1.0 is stored counts as a
        ''' change in the setter.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wTDEFTPOS As Double = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cashOutSign As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cashOut As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wTDCashOut As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _actualDepositSign As String
        ''' <summary>
        ''' The AM and PM actual deposits share the single sign in _actualDepositSign.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _actualDepositAM As Double = 0
        ''' <summary>
        ''' No member here combines the AM and PM amounts. Each of the four actual-deposit amounts
        ''' is read, stored, cached and exposed on its own.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wTDActualDepositAM As Double = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _actualDepositPM As Double = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wTDActualDepositPM As Double = 0
        ''' <summary>
        ''' Only a PM expected deposit is held, and _expectedDepositSign goes with it.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _expectedDepositSign As String
        ''' <summary>
        ''' Any comparison of expected and actual PM deposits is left to callers, and both sides are
        ''' Double. For example, 3.3 stored on one side and 1.1 + 2.2 computed on the other are not
        ''' equal under =, because the sum is 3.3000000000000003.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _expectedDepositPM As Double = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wTDExpectedDepositPM As Double = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _withholdSign As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _withhold As Double = 0
        ''' <summary>
        ''' Amounts are not restricted to non-negative values. A negative amount can therefore
        ''' arrive alongside any sign string, and the class stores both unchanged.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wTDWithhold As Double = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _rebankSign As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _rebank As Double = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wTDRebank As Double = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cashShortOverSign As String
        ''' <summary>
        ''' Decimal keeps the exact value it is given, so a short/over of -0.05 stays -0.05 with no
        ''' binary rounding.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cashShortOver As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wTDCashShortOver As Decimal = 0
        ''' <summary>
        ''' This is the instance handed out by Empty. Being Shared, it is not part of any instance's
        ''' serialized state.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As DailyReconciliationRS_Recon

        ''' <summary>
        ''' Name-to-value view built lazily by Items. Nothing means it must be rebuilt. Every setter
        ''' that accepts a new value clears it, while the data constructors set fields directly and
        ''' leave it Nothing.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
#End Region

#Region " Constructors "

    ''' <summary>
    ''' Leaves every field at its declared default (numbers 0, signs Nothing, date Date.MinValue)
    ''' and raises no change events. Empty builds on this constructor. XmlSerializer, which the
    ''' XmlIgnore on Items is aimed at, needs a public parameterless constructor.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Arguments are positional, and many neighbouring parameters share a type (String, Decimal or
    ''' Double). Swapping two of them still compiles and stores figures in the wrong fields. Values
    ''' go straight into the fields, so no PropertyChanged is raised and the Items cache starts
    ''' empty.
    ''' </summary>
    Public Sub New( _
			ByVal entityID As Long, _
			ByVal [date] As Date, _
			ByVal registerSalesSign As String, _
			ByVal registerSales As Decimal, _
			ByVal wTDRegisterSales As Decimal, _
			ByVal voidSign As String, _
			ByVal [void] As Decimal, _
			ByVal wTDVoid As Decimal, _
			ByVal promoFreeSign As String, _
			ByVal promoFree As Decimal, _
			ByVal wTDPromoFree As Decimal, _
			ByVal discountCouponSign As String, _
			ByVal discountCoupons As Decimal, _
			ByVal wTDDiscountCoupons As Decimal, _
			ByVal netSalesInclTaxSign As String, _
			ByVal netSalesInclTax As Decimal, _
			ByVal wTDNetSalesInclTax As Decimal, _
			ByVal netSalesSign As String, _
			ByVal netSales As Decimal, _
			ByVal wTDNetSales As Decimal, _
			ByVal taxSign As String, _
			ByVal tax As Decimal, _
			ByVal wTDTax As Decimal, _
			ByVal eFTPOSSign As String, _
			ByVal eFTPOS As Double, _
			ByVal wTDEFTPOS As Double, _
			ByVal cashOutSign As String, _
			ByVal cashOut As Decimal, _
			ByVal wTDCashOut As Decimal, _
			ByVal actualDepositSign As String, _
			ByVal actualDepositAM As Double, _
			ByVal wTDActualDepositAM As Double, _
			ByVal actualDepositPM As Double, _
			ByVal wTDActualDepositPM As Double, _
			ByVal expectedDepositSign As String, _
			ByVal expectedDepositPM As Double, _
			ByVal wTDExpectedDepositPM As Double, _
			ByVal withholdSign As String, _
			ByVal withhold As Double, _
			ByVal wTDWithhold As Double, _
			ByVal rebankSign As String, _
			ByVal rebank As Double, _
			ByVal wTDRebank As Double, _
			ByVal cashShortOverSign As String, _
			ByVal cashShortOver As Decimal, _
			ByVal wTDCashShortOver As Decimal _
						)
      ' Assignments run in parameter order. Adding a figure means adding a parameter and an
      ' assignment here, a read in each data constructor, a setter call in Empty, an Items entry
      ' and a PropertyInformation entry, all under the same name.
      _entityID = entityID
      ' Date is a Visual Basic keyword, so [date] is bracketed. Any Date is accepted here,
      ' including Date.MinValue, and nothing maps it to the DATETIME_NULL fallback that the data
      ' constructors use.
      _date = [date]
      ' Sign strings are stored as passed, Nothing included, with no trimming or validation.
      ' Because the setters compare ordinally, "-" and " -" later count as different values.
      _registerSalesSign = registerSalesSign
      _registerSales = registerSales
      _wTDRegisterSales = wTDRegisterSales
      _voidSign = voidSign
      _void = [void]
      _wTDVoid = wTDVoid
      _promoFreeSign = promoFreeSign
      _promoFree = promoFree
      _wTDPromoFree = wTDPromoFree
      _discountCouponSign = discountCouponSign
      _discountCoupons = discountCoupons
      _wTDDiscountCoupons = wTDDiscountCoupons
      _netSalesInclTaxSign = netSalesInclTaxSign
      _netSalesInclTax = netSalesInclTax
      _wTDNetSalesInclTax = wTDNetSalesInclTax
      _netSalesSign = netSalesSign
      _netSales = netSales
      _wTDNetSales = wTDNetSales
      _taxSign = taxSign
      _tax = tax
      _wTDTax = wTDTax
      _eFTPOSSign = eFTPOSSign
      ' eFTPOS is a Double parameter. A Decimal argument such as 12.34D widens to Double without a
      ' cast, so the call compiles and stores the nearest Double to 12.34.
      _eFTPOS = eFTPOS
      _wTDEFTPOS = wTDEFTPOS
      _cashOutSign = cashOutSign
      _cashOut = cashOut
      _wTDCashOut = wTDCashOut
      ' One sign covers both actualDepositAM and actualDepositPM. Parameter positions 30 to 34 are
      ' therefore one String followed by four Doubles, where every other group is a String
      ' followed by two amounts.
      _actualDepositSign = actualDepositSign
      _actualDepositAM = actualDepositAM
      _wTDActualDepositAM = wTDActualDepositAM
      _actualDepositPM = actualDepositPM
      _wTDActualDepositPM = wTDActualDepositPM
      _expectedDepositSign = expectedDepositSign
      _expectedDepositPM = expectedDepositPM
      _wTDExpectedDepositPM = wTDExpectedDepositPM
      _withholdSign = withholdSign
      _withhold = withhold
      _wTDWithhold = wTDWithhold
      _rebankSign = rebankSign
      _rebank = rebank
      _wTDRebank = wTDRebank
      _cashShortOverSign = cashShortOverSign
      _cashShortOver = cashShortOver
      ' The list ends at position 46, which matches the 46 entries in Items and in
      ' PropertyInformation.
      _wTDCashShortOver = wTDCashShortOver
    End Sub

    ''' <summary>
    ''' Fills each field from the column of the same name. The third argument of each call is the
    ''' fallback handed to the helper, and its literal type matches the field: 0L for the Long id,
    ''' Decimal.Zero for Decimal fields and 0.0 for Double fields. Column names here must stay in
    ''' step with the names used by the reader and dictionary constructors, Items and
    ''' PropertyInformation.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
      ' Whatever the helper returns for EntityID is stored. When it returns the 0L fallback, the
      ' id equals Empty's id of 0, so such a record cannot be told apart from Empty by id alone.
      _entityID = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "EntityID", 0L)
      ' DATETIME_NULL is also the value Empty assigns. When the fallback is returned, a row-built
      ' record has the same Date as Empty, whereas the parameterless constructor leaves
      ' Date.MinValue.
      _date = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "Date", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
      ' CType(Nothing, String) gives the fallback the String type. A bare Nothing literal carries
      ' no type of its own.
      _registerSalesSign = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "RegisterSalesSign", CType(Nothing, String))
      _registerSales = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "RegisterSales", Decimal.Zero)
      _wTDRegisterSales = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "WTDRegisterSales", Decimal.Zero)
      _voidSign = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "VoidSign", CType(Nothing, String))
      _void = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "Void", Decimal.Zero)
      _wTDVoid = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "WTDVoid", Decimal.Zero)
      _promoFreeSign = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "PromoFreeSign", CType(Nothing, String))
      _promoFree = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "PromoFree", Decimal.Zero)
      _wTDPromoFree = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "WTDPromoFree", Decimal.Zero)
      _discountCouponSign = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "DiscountCouponSign", CType(Nothing, String))
      _discountCoupons = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "DiscountCoupons", Decimal.Zero)
      _wTDDiscountCoupons = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "WTDDiscountCoupons", Decimal.Zero)
      _netSalesInclTaxSign = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "NetSalesInclTaxSign", CType(Nothing, String))
      _netSalesInclTax = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "NetSalesInclTax", Decimal.Zero)
      _wTDNetSalesInclTax = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "WTDNetSalesInclTax", Decimal.Zero)
      _netSalesSign = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "NetSalesSign", CType(Nothing, String))
      _netSales = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "NetSales", Decimal.Zero)
      _wTDNetSales = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "WTDNetSales", Decimal.Zero)
      _taxSign = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "TaxSign", CType(Nothing, String))
      _tax = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "Tax", Decimal.Zero)
      _wTDTax = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "WTDTax", Decimal.Zero)
      _eFTPOSSign = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "EFTPOSSign", CType(Nothing, String))
      _eFTPOS = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "EFTPOS", 0.0)
      _wTDEFTPOS = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "WTDEFTPOS", 0.0)
      _cashOutSign = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "CashOutSign", CType(Nothing, String))
      _cashOut = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "CashOut", Decimal.Zero)
      _wTDCashOut = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "WTDCashOut", Decimal.Zero)
      ' ActualDepositSign is read once here and then governs both deposit halves read on the next
      ' four lines. No separate PM sign is read.
      _actualDepositSign = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "ActualDepositSign", CType(Nothing, String))
      _actualDepositAM = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "ActualDepositAM", 0.0)
      _wTDActualDepositAM = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "WTDActualDepositAM", 0.0)
      _actualDepositPM = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "ActualDepositPM", 0.0)
      _wTDActualDepositPM = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "WTDActualDepositPM", 0.0)
      _expectedDepositSign = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "ExpectedDepositSign", CType(Nothing, String))
      _expectedDepositPM = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "ExpectedDepositPM", 0.0)
      _wTDExpectedDepositPM = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "WTDExpectedDepositPM", 0.0)
      _withholdSign = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "WithholdSign", CType(Nothing, String))
      _withhold = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "Withhold", 0.0)
      _wTDWithhold = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "WTDWithhold", 0.0)
      _rebankSign = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "RebankSign", CType(Nothing, String))
      _rebank = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "Rebank", 0.0)
      _wTDRebank = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "WTDRebank", 0.0)
      _cashShortOverSign = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "CashShortOverSign", CType(Nothing, String))
      _cashShortOver = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "CashShortOver", Decimal.Zero)
      ' The constructor keeps no reference to the row after the last read. Later edits to the
      ' DataRow do not reach this object, and later setter calls do not reach the row.
      _wTDCashShortOver = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "WTDCashShortOver", Decimal.Zero)
    End Sub

    ''' <summary>
    ''' Closes the reader once the fields are read, so this overload suits a single-row result. To
    ''' read further rows from the same reader, use the overload below with closeAfterRead set to
    ''' False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
      ' In Visual Basic, Me.New must be the first statement of a constructor. This overload does
      ' nothing of its own, and closing is decided entirely by passing True.
      Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' When closeAfterRead is False, the caller keeps ownership of the reader and must close it.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
      ' Uses the same column names and fallbacks as the row constructor.
      _entityID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "EntityID", 0L)
      ' Nothing here calls Read, so the caller must already have moved the reader onto a row.
      ' Every field comes from that current row, and a reader that is not closed stays on it, so
      ' the caller's next Read moves to the following row.
      _date = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Date", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
      _registerSalesSign = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "RegisterSalesSign", CType(Nothing, String))
      _registerSales = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "RegisterSales", Decimal.Zero)
      _wTDRegisterSales = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "WTDRegisterSales", Decimal.Zero)
      _voidSign = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "VoidSign", CType(Nothing, String))
      _void = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Void", Decimal.Zero)
      _wTDVoid = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "WTDVoid", Decimal.Zero)
      _promoFreeSign = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "PromoFreeSign", CType(Nothing, String))
      _promoFree = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "PromoFree", Decimal.Zero)
      _wTDPromoFree = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "WTDPromoFree", Decimal.Zero)
      _discountCouponSign = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "DiscountCouponSign", CType(Nothing, String))
      _discountCoupons = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "DiscountCoupons", Decimal.Zero)
      _wTDDiscountCoupons = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "WTDDiscountCoupons", Decimal.Zero)
      _netSalesInclTaxSign = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "NetSalesInclTaxSign", CType(Nothing, String))
      _netSalesInclTax = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "NetSalesInclTax", Decimal.Zero)
      _wTDNetSalesInclTax = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "WTDNetSalesInclTax", Decimal.Zero)
      _netSalesSign = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "NetSalesSign", CType(Nothing, String))
      _netSales = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "NetSales", Decimal.Zero)
      _wTDNetSales = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "WTDNetSales", Decimal.Zero)
      _taxSign = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "TaxSign", CType(Nothing, String))
      _tax = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Tax", Decimal.Zero)
      _wTDTax = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "WTDTax", Decimal.Zero)
      _eFTPOSSign = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "EFTPOSSign", CType(Nothing, String))
      _eFTPOS = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "EFTPOS", 0.0)
      _wTDEFTPOS = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "WTDEFTPOS", 0.0)
      _cashOutSign = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "CashOutSign", CType(Nothing, String))
      _cashOut = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "CashOut", Decimal.Zero)
      _wTDCashOut = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "WTDCashOut", Decimal.Zero)
      _actualDepositSign = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ActualDepositSign", CType(Nothing, String))
      _actualDepositAM = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ActualDepositAM", 0.0)
      _wTDActualDepositAM = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "WTDActualDepositAM", 0.0)
      _actualDepositPM = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ActualDepositPM", 0.0)
      _wTDActualDepositPM = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "WTDActualDepositPM", 0.0)
      _expectedDepositSign = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ExpectedDepositSign", CType(Nothing, String))
      _expectedDepositPM = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ExpectedDepositPM", 0.0)
      _wTDExpectedDepositPM = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "WTDExpectedDepositPM", 0.0)
      _withholdSign = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "WithholdSign", CType(Nothing, String))
      _withhold = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Withhold", 0.0)
      _wTDWithhold = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "WTDWithhold", 0.0)
      _rebankSign = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "RebankSign", CType(Nothing, String))
      _rebank = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Rebank", 0.0)
      _wTDRebank = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "WTDRebank", 0.0)
      _cashShortOverSign = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "CashShortOverSign", CType(Nothing, String))
      _cashShortOver = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "CashShortOver", Decimal.Zero)
      _wTDCashShortOver = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "WTDCashShortOver", Decimal.Zero)
      ' The close comes after every field is read. A closed reader offers no values, so moving it
      ' earlier would leave the reads nothing to read.
      If closeAfterRead Then
        ' Close runs only if every read above returned normally. If a read throws, the reader
        ' stays open, and the caller then has to close it even when it passed True.
        reader.Close()
      End If
    End Sub

    ''' <summary>
    ''' Uses the same keys as the row and reader constructors, but the sign fallbacks are
    ''' String.Empty where they pass Nothing. Signs from this constructor and from a row therefore
    ''' need not compare equal through the setters' test.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
      ' Items of another instance returns a Dictionary(Of String, Object), which implements
      ' IDictionary. Its keys are exactly the names asked for below, so it can be passed here to
      ' build a second record.
      _entityID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", 0L)
      _date = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Date", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
      _registerSalesSign = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "RegisterSalesSign", String.Empty)
      _registerSales = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "RegisterSales", Decimal.Zero)
      _wTDRegisterSales = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "WTDRegisterSales", Decimal.Zero)
      _voidSign = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "VoidSign", String.Empty)
      _void = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Void", Decimal.Zero)
      _wTDVoid = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "WTDVoid", Decimal.Zero)
      _promoFreeSign = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PromoFreeSign", String.Empty)
      _promoFree = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PromoFree", Decimal.Zero)
      _wTDPromoFree = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "WTDPromoFree", Decimal.Zero)
      _discountCouponSign = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "DiscountCouponSign", String.Empty)
      _discountCoupons = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "DiscountCoupons", Decimal.Zero)
      _wTDDiscountCoupons = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "WTDDiscountCoupons", Decimal.Zero)
      _netSalesInclTaxSign = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "NetSalesInclTaxSign", String.Empty)
      _netSalesInclTax = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "NetSalesInclTax", Decimal.Zero)
      _wTDNetSalesInclTax = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "WTDNetSalesInclTax", Decimal.Zero)
      _netSalesSign = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "NetSalesSign", String.Empty)
      _netSales = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "NetSales", Decimal.Zero)
      _wTDNetSales = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "WTDNetSales", Decimal.Zero)
      _taxSign = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TaxSign", String.Empty)
      _tax = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Tax", Decimal.Zero)
      _wTDTax = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "WTDTax", Decimal.Zero)
      _eFTPOSSign = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "EFTPOSSign", String.Empty)
      _eFTPOS = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "EFTPOS", 0.0)
      _wTDEFTPOS = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "WTDEFTPOS", 0.0)
      _cashOutSign = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CashOutSign", String.Empty)
      _cashOut = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CashOut", Decimal.Zero)
      _wTDCashOut = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "WTDCashOut", Decimal.Zero)
      _actualDepositSign = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ActualDepositSign", String.Empty)
      _actualDepositAM = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ActualDepositAM", 0.0)
      _wTDActualDepositAM = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "WTDActualDepositAM", 0.0)
      _actualDepositPM = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ActualDepositPM", 0.0)
      _wTDActualDepositPM = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "WTDActualDepositPM", 0.0)
      _expectedDepositSign = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ExpectedDepositSign", String.Empty)
      _expectedDepositPM = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ExpectedDepositPM", 0.0)
      _wTDExpectedDepositPM = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "WTDExpectedDepositPM", 0.0)
      _withholdSign = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "WithholdSign", String.Empty)
      _withhold = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Withhold", 0.0)
      _wTDWithhold = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "WTDWithhold", 0.0)
      _rebankSign = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "RebankSign", String.Empty)
      _rebank = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Rebank", 0.0)
      _wTDRebank = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "WTDRebank", 0.0)
      _cashShortOverSign = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CashShortOverSign", String.Empty)
      _cashShortOver = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CashShortOver", Decimal.Zero)
      ' The constructor keeps no reference to the dictionary. Entries changed in it afterwards do
      ' not reach this object, so a record built from another record's Items is independent of
      ' that record.
      _wTDCashShortOver = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "WTDCashShortOver", Decimal.Zero)
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' All setters follow one pattern: compare, and only on a real change store the value, clear
    ''' the Items cache, then call OnPropertyChanged with the property name. Setting the current
    ''' value again does nothing.
    ''' </summary>
    Public Overridable Property [EntityID] As Long
			Get   
				' Getters return the field directly, with no check or conversion. They behave the
				' same on objects from any constructor, including objects whose signs were left
				' Nothing.
				Return _entityID
			End Get   
			Set(ByVal value As Long)   
				' For a value type, CObj boxes the value, and a box is never Nothing. The first
				' and last clauses are therefore always False, and the test reduces to Not
				' _entityID.Equals(value).
				If CObj(_entityID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_entityID) Is Nothing) Then
					_entityID = value
					' The name passed must match the property name exactly. The compiler does not
					' check this string.
					' The cache is cleared before OnPropertyChanged, so code that reads Items
					' during that call sees the new value.
					_items = Nothing
					' The field and cache are already updated when OnPropertyChanged runs. If a
					' handler sets EntityID to the now-current value, the nested set returns at
					' once. If it sets a different value, a nested EntityID notification is raised
					' before this one returns.
					OnPropertyChanged("EntityID")
				End If
			End Set   
			End Property
			''' <summary>
			''' Every property here is Overridable. Empty constructs this exact class, so a
			''' subclass's override of a setter never runs while Empty is being built.
			''' </summary>
			Public Overridable Property [Date] As Date
			Get   
				Return _date
			End Get   
			Set(ByVal value As Date)   
				' DateTime.Equals compares ticks only and ignores Kind. Replacing a Local date
				' with a Utc date of the same ticks raises no change.
				If CObj(_date) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _date.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_date) Is Nothing) Then
					_date = value
					_items = Nothing
					OnPropertyChanged("Date")
				End If
			End Set   
			End Property
			Public Overridable Property [RegisterSalesSign] As String
			Get   
				' The getter hands out the stored string reference. Strings are immutable, so a
				' caller cannot change the sign through the returned value, only through the
				' setter.
				Return _registerSalesSign
			End Get   
			Set(ByVal value As String)   
				' AndAlso binds tighter than OrElse, so this reads (old Nothing and new set)
				' OrElse (new set and differs) OrElse (new Nothing and old set). The first clause
				' catches a Nothing field before the second calls Equals on it. String.Equals here
				' is ordinal and case-sensitive, so "a" to "A", or "" to Nothing, counts as a
				' change, while Nothing to Nothing does not.
				If _registerSalesSign Is Nothing AndAlso Not value Is Nothing OrElse _
					(Not value Is Nothing AndAlso Not _registerSalesSign.Equals(value)) OrElse (value Is Nothing AndAlso Not _registerSalesSign Is Nothing) Then
					_registerSalesSign = value
					_items = Nothing
					' Trace: with the sign at Nothing, setting "-" raises one RegisterSalesSign
					' notification. Setting "-" again matches through Equals and raises nothing.
					' Setting Nothing after that passes the third clause and raises another
					' notification.
					OnPropertyChanged("RegisterSalesSign")
				End If
			End Set   
			End Property
			Public Overridable Property [RegisterSales] As Decimal
			Get   
				Return _registerSales
			End Get   
			Set(ByVal value As Decimal)   
				' Decimal.Equals compares value, not scale. With 1.0 stored, setting 1.00 counts
				' as equal, raises no change and keeps 1.0 with its original scale.
				If CObj(_registerSales) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _registerSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_registerSales) Is Nothing) Then
					_registerSales = value
					_items = Nothing
					OnPropertyChanged("RegisterSales")
				End If
			End Set   
			End Property
			''' <summary>
			''' The day figure and this week-to-date figure do not affect each other. Raising
			''' RegisterSales by 10 leaves WTDRegisterSales where it was and notifies only
			''' RegisterSales.
			''' </summary>
			Public Overridable Property [WTDRegisterSales] As Decimal
			Get   
				Return _wTDRegisterSales
			End Get   
			Set(ByVal value As Decimal)   
				If CObj(_wTDRegisterSales) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _wTDRegisterSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_wTDRegisterSales) Is Nothing) Then
					_wTDRegisterSales = value
					_items = Nothing
					OnPropertyChanged("WTDRegisterSales")
				End If
			End Set   
			End Property
			''' <summary>
			''' Setting VoidSign to String.Empty on a record built from a row, where the sign fell
			''' back to Nothing, counts as a change and notifies. On a record whose sign came from
			''' the dictionary constructor's String.Empty fallback, the same set raises nothing.
			''' </summary>
			Public Overridable Property [VoidSign] As String
			Get   
				Return _voidSign
			End Get   
			Set(ByVal value As String)   
				If _voidSign Is Nothing AndAlso Not value Is Nothing OrElse _
					(Not value Is Nothing AndAlso Not _voidSign.Equals(value)) OrElse (value Is Nothing AndAlso Not _voidSign Is Nothing) Then
					_voidSign = value
					_items = Nothing
					OnPropertyChanged("VoidSign")
				End If
			End Set   
			End Property
			''' <summary>
			''' Void takes a Decimal. A Double source needs a narrowing conversion, either CDec or
			''' an implicit one when Option Strict is Off. A value such as 1E30 lies outside the
			''' Decimal range and throws OverflowException before this setter runs.
			''' </summary>
			Public Overridable Property [Void] As Decimal
			Get   
				Return _void
			End Get   
			Set(ByVal value As Decimal)   
				If CObj(_void) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _void.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_void) Is Nothing) Then
					_void = value
					_items = Nothing
					OnPropertyChanged("Void")
				End If
			End Set   
			End Property
			Public Overridable Property [WTDVoid] As Decimal
			Get   
				Return _wTDVoid
			End Get   
			Set(ByVal value As Decimal)   
				If CObj(_wTDVoid) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _wTDVoid.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_wTDVoid) Is Nothing) Then
					_wTDVoid = value
					_items = Nothing
					OnPropertyChanged("WTDVoid")
				End If
			End Set   
			End Property
			Public Overridable Property [PromoFreeSign] As String
			Get   
				Return _promoFreeSign
			End Get   
			Set(ByVal value As String)   
				If _promoFreeSign Is Nothing AndAlso Not value Is Nothing OrElse _
					(Not value Is Nothing AndAlso Not _promoFreeSign.Equals(value)) OrElse (value Is Nothing AndAlso Not _promoFreeSign Is Nothing) Then
					_promoFreeSign = value
					_items = Nothing
					OnPropertyChanged("PromoFreeSign")
				End If
			End Set   
			End Property
			Public Overridable Property [PromoFree] As Decimal
			Get   
				Return _promoFree
			End Get   
			Set(ByVal value As Decimal)   
				If CObj(_promoFree) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _promoFree.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_promoFree) Is Nothing) Then
					_promoFree = value
					_items = Nothing
					OnPropertyChanged("PromoFree")
				End If
			End Set   
			End Property
			''' <summary>
			''' Each accepted set clears _items, but the dictionary is rebuilt only on the next read
			''' of Items. Setting PromoFree and then WTDPromoFree therefore costs a single rebuild,
			''' not two.
			''' </summary>
			Public Overridable Property [WTDPromoFree] As Decimal
			Get   
				Return _wTDPromoFree
			End Get   
			Set(ByVal value As Decimal)   
				If CObj(_wTDPromoFree) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _wTDPromoFree.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_wTDPromoFree) Is Nothing) Then
					_wTDPromoFree = value
					_items = Nothing
					OnPropertyChanged("WTDPromoFree")
				End If
			End Set   
			End Property
			''' <summary>
			''' The sign is named DiscountCouponSign, while its amounts are DiscountCoupons and
			''' WTDDiscountCoupons. The constructors, Items and PropertyInformation all use these
			''' exact spellings, so adding "Sign" to the amount name gives a key that matches
			''' nothing.
			''' </summary>
			Public Overridable Property [DiscountCouponSign] As String
			Get   
				Return _discountCouponSign
			End Get   
			Set(ByVal value As String)   
				If _discountCouponSign Is Nothing AndAlso Not value Is Nothing OrElse _
					(Not value Is Nothing AndAlso Not _discountCouponSign.Equals(value)) OrElse (value Is Nothing AndAlso Not _discountCouponSign Is Nothing) Then
					_discountCouponSign = value
					_items = Nothing
					OnPropertyChanged("DiscountCouponSign")
				End If
			End Set   
			End Property
			Public Overridable Property [DiscountCoupons] As Decimal
			Get   
				Return _discountCoupons
			End Get   
			Set(ByVal value As Decimal)   
				If CObj(_discountCoupons) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _discountCoupons.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_discountCoupons) Is Nothing) Then
					_discountCoupons = value
					_items = Nothing
					OnPropertyChanged("DiscountCoupons")
				End If
			End Set   
			End Property
			Public Overridable Property [WTDDiscountCoupons] As Decimal
			Get   
				Return _wTDDiscountCoupons
			End Get   
			Set(ByVal value As Decimal)   
				If CObj(_wTDDiscountCoupons) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _wTDDiscountCoupons.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_wTDDiscountCoupons) Is Nothing) Then
					_wTDDiscountCoupons = value
					_items = Nothing
					OnPropertyChanged("WTDDiscountCoupons")
				End If
			End Set   
			End Property
			Public Overridable Property [NetSalesInclTaxSign] As String
			Get   
				Return _netSalesInclTaxSign
			End Get   
			Set(ByVal value As String)   
				If _netSalesInclTaxSign Is Nothing AndAlso Not value Is Nothing OrElse _
					(Not value Is Nothing AndAlso Not _netSalesInclTaxSign.Equals(value)) OrElse (value Is Nothing AndAlso Not _netSalesInclTaxSign Is Nothing) Then
					_netSalesInclTaxSign = value
					_items = Nothing
					OnPropertyChanged("NetSalesInclTaxSign")
				End If
			End Set   
			End Property
			''' <summary>
			''' Changing NetSales or Tax leaves this figure as it was. Setting NetSales from 100 to
			''' 110 raises only NetSales and keeps NetSalesInclTax at its earlier value.
			''' </summary>
			Public Overridable Property [NetSalesInclTax] As Decimal
			Get   
				Return _netSalesInclTax
			End Get   
			Set(ByVal value As Decimal)   
				If CObj(_netSalesInclTax) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _netSalesInclTax.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_netSalesInclTax) Is Nothing) Then
					_netSalesInclTax = value
					_items = Nothing
					OnPropertyChanged("NetSalesInclTax")
				End If
			End Set   
			End Property
			Public Overridable Property [WTDNetSalesInclTax] As Decimal
			Get   
				Return _wTDNetSalesInclTax
			End Get   
			Set(ByVal value As Decimal)   
				If CObj(_wTDNetSalesInclTax) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _wTDNetSalesInclTax.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_wTDNetSalesInclTax) Is Nothing) Then
					_wTDNetSalesInclTax = value
					_items = Nothing
					OnPropertyChanged("WTDNetSalesInclTax")
				End If
			End Set   
			End Property
			Public Overridable Property [NetSalesSign] As String
			Get   
				Return _netSalesSign
			End Get   
			Set(ByVal value As String)   
				If _netSalesSign Is Nothing AndAlso Not value Is Nothing OrElse _
					(Not value Is Nothing AndAlso Not _netSalesSign.Equals(value)) OrElse (value Is Nothing AndAlso Not _netSalesSign Is Nothing) Then
					_netSalesSign = value
					_items = Nothing
					OnPropertyChanged("NetSalesSign")
				End If
			End Set   
			End Property
			Public Overridable Property [NetSales] As Decimal
			Get   
				Return _netSales
			End Get   
			Set(ByVal value As Decimal)   
				If CObj(_netSales) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _netSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_netSales) Is Nothing) Then
					_netSales = value
					_items = Nothing
					OnPropertyChanged("NetSales")
				End If
			End Set   
			End Property
			Public Overridable Property [WTDNetSales] As Decimal
			Get   
				Return _wTDNetSales
			End Get   
			Set(ByVal value As Decimal)   
				If CObj(_wTDNetSales) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _wTDNetSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_wTDNetSales) Is Nothing) Then
					_wTDNetSales = value
					_items = Nothing
					OnPropertyChanged("WTDNetSales")
				End If
			End Set   
			End Property
			Public Overridable Property [TaxSign] As String
			Get   
				Return _taxSign
			End Get   
			Set(ByVal value As String)   
				If _taxSign Is Nothing AndAlso Not value Is Nothing OrElse _
					(Not value Is Nothing AndAlso Not _taxSign.Equals(value)) OrElse (value Is Nothing AndAlso Not _taxSign Is Nothing) Then
					_taxSign = value
					_items = Nothing
					OnPropertyChanged("TaxSign")
				End If
			End Set   
			End Property
			''' <summary>
			''' Tax and NetSales are both Decimal, so their sum stays Decimal and exact. For
			''' example, 100.10 + 10.01 gives 110.11 with no binary rounding.
			''' </summary>
			Public Overridable Property [Tax] As Decimal
			Get   
				Return _tax
			End Get   
			Set(ByVal value As Decimal)   
				If CObj(_tax) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _tax.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_tax) Is Nothing) Then
					_tax = value
					_items = Nothing
					OnPropertyChanged("Tax")
				End If
			End Set   
			End Property
			Public Overridable Property [WTDTax] As Decimal
			Get   
				Return _wTDTax
			End Get   
			Set(ByVal value As Decimal)   
				If CObj(_wTDTax) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _wTDTax.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_wTDTax) Is Nothing) Then
					_wTDTax = value
					_items = Nothing
					OnPropertyChanged("WTDTax")
				End If
			End Set   
			End Property
			Public Overridable Property [EFTPOSSign] As String
			Get   
				Return _eFTPOSSign
			End Get   
			Set(ByVal value As String)   
				If _eFTPOSSign Is Nothing AndAlso Not value Is Nothing OrElse _
					(Not value Is Nothing AndAlso Not _eFTPOSSign.Equals(value)) OrElse (value Is Nothing AndAlso Not _eFTPOSSign Is Nothing) Then
					_eFTPOSSign = value
					_items = Nothing
					OnPropertyChanged("EFTPOSSign")
				End If
			End Set   
			End Property
			Public Overridable Property [EFTPOS] As Double
			Get   
				Return _eFTPOS
			End Get   
			Set(ByVal value As Double)   
				' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so neither
				' pair raises a change. Otherwise the comparison is exact: with 0.3 stored,
				' setting 0.1 + 0.2 counts as a change.
				If CObj(_eFTPOS) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _eFTPOS.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_eFTPOS) Is Nothing) Then
					_eFTPOS = value
					_items = Nothing
					OnPropertyChanged("EFTPOS")
				End If
			End Set   
			End Property
			''' <summary>
			''' The setter accepts NaN and Infinity. In caller code, NaN = NaN with the = operator
			''' is False, even though the Equals test in these setters treats two NaNs as the same
			''' value.
			''' </summary>
			Public Overridable Property [WTDEFTPOS] As Double
			Get   
				Return _wTDEFTPOS
			End Get   
			Set(ByVal value As Double)   
				If CObj(_wTDEFTPOS) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _wTDEFTPOS.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_wTDEFTPOS) Is Nothing) Then
					_wTDEFTPOS = value
					_items = Nothing
					OnPropertyChanged("WTDEFTPOS")
				End If
			End Set   
			End Property
			Public Overridable Property [CashOutSign] As String
			Get   
				Return _cashOutSign
			End Get   
			Set(ByVal value As String)   
				If _cashOutSign Is Nothing AndAlso Not value Is Nothing OrElse _
					(Not value Is Nothing AndAlso Not _cashOutSign.Equals(value)) OrElse (value Is Nothing AndAlso Not _cashOutSign Is Nothing) Then
					_cashOutSign = value
					_items = Nothing
					OnPropertyChanged("CashOutSign")
				End If
			End Set   
			End Property
			Public Overridable Property [CashOut] As Decimal
			Get   
				Return _cashOut
			End Get   
			Set(ByVal value As Decimal)   
				If CObj(_cashOut) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _cashOut.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_cashOut) Is Nothing) Then
					_cashOut = value
					_items = Nothing
					OnPropertyChanged("CashOut")
				End If
			End Set   
			End Property
			Public Overridable Property [WTDCashOut] As Decimal
			Get   
				Return _wTDCashOut
			End Get   
			Set(ByVal value As Decimal)   
				If CObj(_wTDCashOut) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _wTDCashOut.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_wTDCashOut) Is Nothing) Then
					_wTDCashOut = value
					_items = Nothing
					OnPropertyChanged("WTDCashOut")
				End If
			End Set   
			End Property
			''' <summary>
			''' Changing this sign raises only ActualDepositSign, even though the sign applies to
			''' both the AM and PM amounts. A handler that reacts to either deposit amount has to
			''' react to this name as well.
			''' </summary>
			Public Overridable Property [ActualDepositSign] As String
			Get   
				Return _actualDepositSign
			End Get   
			Set(ByVal value As String)   
				If _actualDepositSign Is Nothing AndAlso Not value Is Nothing OrElse _
					(Not value Is Nothing AndAlso Not _actualDepositSign.Equals(value)) OrElse (value Is Nothing AndAlso Not _actualDepositSign Is Nothing) Then
					_actualDepositSign = value
					_items = Nothing
					OnPropertyChanged("ActualDepositSign")
				End If
			End Set   
			End Property
			Public Overridable Property [ActualDepositAM] As Double
			Get   
				Return _actualDepositAM
			End Get   
			Set(ByVal value As Double)   
				If CObj(_actualDepositAM) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _actualDepositAM.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_actualDepositAM) Is Nothing) Then
					_actualDepositAM = value
					_items = Nothing
					OnPropertyChanged("ActualDepositAM")
				End If
			End Set   
			End Property
			Public Overridable Property [WTDActualDepositAM] As Double
			Get   
				Return _wTDActualDepositAM
			End Get   
			Set(ByVal value As Double)   
				If CObj(_wTDActualDepositAM) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _wTDActualDepositAM.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_wTDActualDepositAM) Is Nothing) Then
					_wTDActualDepositAM = value
					_items = Nothing
					OnPropertyChanged("WTDActualDepositAM")
				End If
			End Set   
			End Property
			''' <summary>
			''' Setting ActualDepositPM leaves ActualDepositAM and ExpectedDepositPM untouched. A
			''' handler that compares expected with actual has to watch both names.
			''' </summary>
			Public Overridable Property [ActualDepositPM] As Double
			Get   
				Return _actualDepositPM
			End Get   
			Set(ByVal value As Double)   
				If CObj(_actualDepositPM) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _actualDepositPM.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_actualDepositPM) Is Nothing) Then
					_actualDepositPM = value
					_items = Nothing
					OnPropertyChanged("ActualDepositPM")
				End If
			End Set   
			End Property
			Public Overridable Property [WTDActualDepositPM] As Double
			Get   
				Return _wTDActualDepositPM
			End Get   
			Set(ByVal value As Double)   
				If CObj(_wTDActualDepositPM) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _wTDActualDepositPM.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_wTDActualDepositPM) Is Nothing) Then
					_wTDActualDepositPM = value
					_items = Nothing
					OnPropertyChanged("WTDActualDepositPM")
				End If
			End Set   
			End Property
	    Public Overridable Property [ExpectedDepositSign] As String
			Get   
				Return _expectedDepositSign
			End Get   
				Set(ByVal value As String)   
				If _expectedDepositSign Is Nothing AndAlso Not value Is Nothing OrElse _
					(Not value Is Nothing AndAlso Not _expectedDepositSign.Equals(value)) OrElse (value Is Nothing AndAlso Not _expectedDepositSign Is Nothing) Then
					_expectedDepositSign = value
					_items = Nothing
					OnPropertyChanged("ExpectedDepositSign")
				End If
			End Set   
			End Property
      Public Overridable Property [ExpectedDepositPM] As Double
			Get   
				Return _expectedDepositPM
			End Get   
			Set(ByVal value As Double)   
				If CObj(_expectedDepositPM) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _expectedDepositPM.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_expectedDepositPM) Is Nothing) Then
					_expectedDepositPM = value
					_items = Nothing
					OnPropertyChanged("ExpectedDepositPM")
				End If
			End Set   
			End Property
      Public Overridable Property [WTDExpectedDepositPM] As Double
			Get   
				Return _wTDExpectedDepositPM
			End Get   
			Set(ByVal value As Double)   
				If CObj(_wTDExpectedDepositPM) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _wTDExpectedDepositPM.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_wTDExpectedDepositPM) Is Nothing) Then
					_wTDExpectedDepositPM = value
					_items = Nothing
					OnPropertyChanged("WTDExpectedDepositPM")
				End If
			End Set   
			End Property
      Public Overridable Property [WithholdSign] As String
			Get   
				Return _withholdSign
			End Get   
				Set(ByVal value As String)   
				If _withholdSign Is Nothing AndAlso Not value Is Nothing OrElse _
					(Not value Is Nothing AndAlso Not _withholdSign.Equals(value)) OrElse (value Is Nothing AndAlso Not _withholdSign Is Nothing) Then
					_withholdSign = value
					_items = Nothing
					OnPropertyChanged("WithholdSign")
				End If
			End Set   
			End Property
      Public Overridable Property [Withhold] As Double
			Get   
				Return _withhold
			End Get   
			Set(ByVal value As Double)   
				If CObj(_withhold) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _withhold.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_withhold) Is Nothing) Then
					_withhold = value
					_items = Nothing
					OnPropertyChanged("Withhold")
				End If
			End Set   
			End Property
      Public Overridable Property [WTDWithhold] As Double
			Get   
				Return _wTDWithhold
			End Get   
			Set(ByVal value As Double)   
				If CObj(_wTDWithhold) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _wTDWithhold.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_wTDWithhold) Is Nothing) Then
					_wTDWithhold = value
					_items = Nothing
					OnPropertyChanged("WTDWithhold")
				End If
			End Set   
			End Property
      Public Overridable Property [RebankSign] As String
			Get   
				Return _rebankSign
			End Get   
				Set(ByVal value As String)   
				If _rebankSign Is Nothing AndAlso Not value Is Nothing OrElse _
					(Not value Is Nothing AndAlso Not _rebankSign.Equals(value)) OrElse (value Is Nothing AndAlso Not _rebankSign Is Nothing) Then
					_rebankSign = value
					_items = Nothing
					OnPropertyChanged("RebankSign")
				End If
			End Set   
			End Property
      Public Overridable Property [Rebank] As Double
			Get   
				Return _rebank
			End Get   
			Set(ByVal value As Double)   
				If CObj(_rebank) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _rebank.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_rebank) Is Nothing) Then
					_rebank = value
					_items = Nothing
					OnPropertyChanged("Rebank")
				End If
			End Set   
			End Property
      Public Overridable Property [WTDRebank] As Double
			Get   
				Return _wTDRebank
			End Get   
			Set(ByVal value As Double)   
				If CObj(_wTDRebank) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _wTDRebank.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_wTDRebank) Is Nothing) Then
					_wTDRebank = value
					_items = Nothing
					OnPropertyChanged("WTDRebank")
				End If
			End Set   
			End Property
			Public Overridable Property [CashShortOverSign] As String
			Get   
				Return _cashShortOverSign
			End Get   
			Set(ByVal value As String)   
				If _cashShortOverSign Is Nothing AndAlso Not value Is Nothing OrElse _
					(Not value Is Nothing AndAlso Not _cashShortOverSign.Equals(value)) OrElse (value Is Nothing AndAlso Not _cashShortOverSign Is Nothing) Then
					_cashShortOverSign = value
					_items = Nothing
					OnPropertyChanged("CashShortOverSign")
				End If
			End Set   
			End Property
			Public Overridable Property [CashShortOver] As Decimal
			Get   
				Return _cashShortOver
			End Get   
			Set(ByVal value As Decimal)   
				If CObj(_cashShortOver) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _cashShortOver.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_cashShortOver) Is Nothing) Then
					_cashShortOver = value
					_items = Nothing
					OnPropertyChanged("CashShortOver")
				End If
			End Set   
			End Property
      ''' <summary>
      ''' This is the last property. Every member that follows lists all of the properties by name,
      ''' so adding a property means updating each of them.
      ''' </summary>
      Public Overridable Property [WTDCashShortOver] As Decimal
			Get   
				Return _wTDCashShortOver
			End Get   
			Set(ByVal value As Decimal)   
				If CObj(_wTDCashShortOver) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _wTDCashShortOver.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_wTDCashShortOver) Is Nothing) Then
					_wTDCashShortOver = value
					_items = Nothing
					OnPropertyChanged("WTDCashShortOver")
				End If
			End Set   
			End Property


      ''' <summary>
      ''' XmlSerializer cannot serialize a Dictionary, and these values duplicate the properties, so
      ''' this view is left out of XML output. Binary serialization under Serializable still copies
      ''' the _items field along with the rest.
      ''' </summary>
      <System.Xml.Serialization.XmlIgnore()> _
      Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
          ' Built on the first read after construction or after any accepted change. The same
          ' dictionary is then returned until the next change. A caller holding an earlier
          ' dictionary keeps the old values, because setters drop the cache reference instead of
          ' updating it. Entries added to or changed in the returned dictionary show in later
          ' reads until a setter clears the cache, and they never reach the fields.
          If _items Is Nothing Then
            ' The new dictionary uses the default String comparer, which is ordinal and
            ' case-sensitive. A lookup of "EntityID" finds the entry, while "entityid" throws
            ' KeyNotFoundException through the indexer.
            _items = New Dictionary(Of String, Object)

            ' Dictionary.Add throws ArgumentException on a repeated key, so each name may appear
            ' once. Numeric and date entries are boxed copies of the fields at build time. EFTPOS,
            ' deposit, Withhold and Rebank entries are boxed Double and the other amounts boxed
            ' Decimal, so DirectCast to the other numeric type throws InvalidCastException.
            _items.Add("EntityID", Me._entityID)

            _items.Add("Date", Me._date)

            ' Sign entries can hold Nothing. ContainsKey and TryGetValue still report such a key
            ' as present, so a sign key being present says nothing about whether a sign was set.
            _items.Add("RegisterSalesSign", Me._registerSalesSign)

            _items.Add("RegisterSales", Me._registerSales)

            _items.Add("WTDRegisterSales", Me._wTDRegisterSales)

            _items.Add("VoidSign", Me._voidSign)

            _items.Add("Void", Me._void)

            _items.Add("WTDVoid", Me._wTDVoid)

            _items.Add("PromoFreeSign", Me._promoFreeSign)

            _items.Add("PromoFree", Me._promoFree)

            _items.Add("WTDPromoFree", Me._wTDPromoFree)

            _items.Add("DiscountCouponSign", Me._discountCouponSign)

            _items.Add("DiscountCoupons", Me._discountCoupons)

            _items.Add("WTDDiscountCoupons", Me._wTDDiscountCoupons)

            _items.Add("NetSalesInclTaxSign", Me._netSalesInclTaxSign)

            _items.Add("NetSalesInclTax", Me._netSalesInclTax)

            _items.Add("WTDNetSalesInclTax", Me._wTDNetSalesInclTax)

            _items.Add("NetSalesSign", Me._netSalesSign)

            _items.Add("NetSales", Me._netSales)

            _items.Add("WTDNetSales", Me._wTDNetSales)

            _items.Add("TaxSign", Me._taxSign)

            _items.Add("Tax", Me._tax)

            _items.Add("WTDTax", Me._wTDTax)

            _items.Add("EFTPOSSign", Me._eFTPOSSign)

            _items.Add("EFTPOS", Me._eFTPOS)

            _items.Add("WTDEFTPOS", Me._wTDEFTPOS)

            _items.Add("CashOutSign", Me._cashOutSign)

            _items.Add("CashOut", Me._cashOut)

            _items.Add("WTDCashOut", Me._wTDCashOut)

            _items.Add("ActualDepositSign", Me._actualDepositSign)

            _items.Add("ActualDepositAM", Me._actualDepositAM)

            _items.Add("WTDActualDepositAM", Me._wTDActualDepositAM)

            _items.Add("ActualDepositPM", Me._actualDepositPM)

            _items.Add("WTDActualDepositPM", Me._wTDActualDepositPM)

            _items.Add("ExpectedDepositSign", Me._expectedDepositSign)

            _items.Add("ExpectedDepositPM", Me._expectedDepositPM)

            _items.Add("WTDExpectedDepositPM", Me._wTDExpectedDepositPM)

            _items.Add("WithholdSign", Me._withholdSign)

            _items.Add("Withhold", Me._withhold)

            _items.Add("WTDWithhold", Me._wTDWithhold)

            _items.Add("RebankSign", Me._rebankSign)

            _items.Add("Rebank", Me._rebank)

            _items.Add("WTDRebank", Me._wTDRebank)

            _items.Add("CashShortOverSign", Me._cashShortOverSign)

            _items.Add("CashShortOver", Me._cashShortOver)

            ' This is the 46th entry, giving one entry for each property that PropertyInformation
            ' lists, in the same order.
            _items.Add("WTDCashShortOver", Me._wTDCashShortOver)

          End If   
          ' Two reads with no accepted change in between return the same dictionary object.
          ' Comparing the two results with Is therefore shows whether any setter accepted a change
          ' in between.
          Return _items
        End Get   
      End Property

      ''' <summary>
      ''' One shared instance serves every caller. A property set through any reference to it
      ''' changes what every later caller of Empty sees. It is built on first access.
      ''' </summary>
      Public Shared ReadOnly Property Empty() As DailyReconciliationRS_Recon
        Get
          If _empty Is Nothing Then
            ' The parameterless constructor leaves the signs at Nothing and Date at Date.MinValue.
            ' The setters below then move them to the values Empty uses.
            Dim emptyInstance As New DailyReconciliationRS_Recon
            ' These assignments go through the normal setters. Setting a number to zero raises
            ' nothing, since the field already holds zero, but setting a sign from Nothing to
            ' String.Empty is a change and raises PropertyChanged.
            With emptyInstance
                ' 0 is an Integer literal that widens to Long. The field is already 0, so this set
                ' raises nothing.
                .EntityID = 0
                ' This raises a Date notification only when DATETIME_NULL differs from
                ' Date.MinValue, the value the new instance starts with.
                .Date = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                ' Each of the 14 sign sets here raises a notification. The instance is still a
                ' local variable at this point, so no caller of Empty holds a reference to it yet.
                .RegisterSalesSign = String.Empty
                .RegisterSales = Decimal.Zero
                .WTDRegisterSales = Decimal.Zero
                .VoidSign = String.Empty
                .Void = Decimal.Zero
                .WTDVoid = Decimal.Zero
                .PromoFreeSign = String.Empty
                .PromoFree = Decimal.Zero
                .WTDPromoFree = Decimal.Zero
                .DiscountCouponSign = String.Empty
                .DiscountCoupons = Decimal.Zero
                .WTDDiscountCoupons = Decimal.Zero
                .NetSalesInclTaxSign = String.Empty
                .NetSalesInclTax = Decimal.Zero
                .WTDNetSalesInclTax = Decimal.Zero
                .NetSalesSign = String.Empty
                .NetSales = Decimal.Zero
                .WTDNetSales = Decimal.Zero
                .TaxSign = String.Empty
                .Tax = Decimal.Zero
                .WTDTax = Decimal.Zero
                .EFTPOSSign = String.Empty
                .EFTPOS = 0
                .WTDEFTPOS = 0
                .CashOutSign = String.Empty
                .CashOut = Decimal.Zero
                .WTDCashOut = Decimal.Zero
                .ActualDepositSign = String.Empty
                .ActualDepositAM = 0
                .WTDActualDepositAM = 0
                .ActualDepositPM = 0
                .WTDActualDepositPM = 0
                .ExpectedDepositSign = String.Empty
                .ExpectedDepositPM = 0
                .WTDExpectedDepositPM = 0
                .WithholdSign = String.Empty
                .Withhold = 0
                .WTDWithhold = 0
                .RebankSign = String.Empty
                .Rebank = 0
                .WTDRebank = 0
                .CashShortOverSign = String.Empty
                .CashShortOver = Decimal.Zero
                ' Every sign change above cleared the cache, so _items is Nothing at this point.
                ' The first read of Empty.Items builds the dictionary with String.Empty signs.
                .WTDCashShortOver = Decimal.Zero
            End With   
            ' The instance is stored only after every setter above has run, so a caller that
            ' reaches the return on this path gets the finished values.
            _empty = emptyInstance
          End If   
          ' The shared reference itself is returned. Testing a record with Is Empty checks
          ' identity, not values: a dictionary-built record holding only fallback values is still
          ' not Empty.
          Return _empty
        End Get   
      End Property

      ''' <summary>
      ''' Builds a new collection on each call, listing the properties in declaration order, the
      ''' same order as Items. Type.GetProperty is case-sensitive and returns Nothing when no public
      ''' property has the name. A renamed property must therefore be renamed here too, or Nothing
      ''' is passed to Add.
      ''' </summary>
      Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' A new collection is created on every call, so a caller can change the returned
        ' collection without affecting other callers or later calls.
        Dim coll As RENVATEC.Utilities.PropertyInfoCollection = New RENVATEC.Utilities.PropertyInfoCollection()
        ' GetType names this class at compile time. Properties added by a subclass are not listed,
        ' even when the method is called through the subclass name.
        With GetType(DailyReconciliationRS_Recon)

          ' The order of these calls is the order of the returned collection. It matches the order
          ' of Items, so any code that pairs the two lists by position needs both orders kept in
          ' step.
          coll.Add(.GetProperty("EntityID"))

          coll.Add(.GetProperty("Date"))

          coll.Add(.GetProperty("RegisterSalesSign"))

          coll.Add(.GetProperty("RegisterSales"))

          coll.Add(.GetProperty("WTDRegisterSales"))

          coll.Add(.GetProperty("VoidSign"))

          coll.Add(.GetProperty("Void"))

          coll.Add(.GetProperty("WTDVoid"))

          coll.Add(.GetProperty("PromoFreeSign"))

          coll.Add(.GetProperty("PromoFree"))

          coll.Add(.GetProperty("WTDPromoFree"))

          coll.Add(.GetProperty("DiscountCouponSign"))

          coll.Add(.GetProperty("DiscountCoupons"))

          coll.Add(.GetProperty("WTDDiscountCoupons"))

          coll.Add(.GetProperty("NetSalesInclTaxSign"))

          coll.Add(.GetProperty("NetSalesInclTax"))

          coll.Add(.GetProperty("WTDNetSalesInclTax"))

          coll.Add(.GetProperty("NetSalesSign"))

          coll.Add(.GetProperty("NetSales"))

          coll.Add(.GetProperty("WTDNetSales"))

          coll.Add(.GetProperty("TaxSign"))

          coll.Add(.GetProperty("Tax"))

          coll.Add(.GetProperty("WTDTax"))

          coll.Add(.GetProperty("EFTPOSSign"))

          coll.Add(.GetProperty("EFTPOS"))

          coll.Add(.GetProperty("WTDEFTPOS"))

          coll.Add(.GetProperty("CashOutSign"))

          coll.Add(.GetProperty("CashOut"))

          coll.Add(.GetProperty("WTDCashOut"))

          coll.Add(.GetProperty("ActualDepositSign"))

          coll.Add(.GetProperty("ActualDepositAM"))

          coll.Add(.GetProperty("WTDActualDepositAM"))

          coll.Add(.GetProperty("ActualDepositPM"))

          coll.Add(.GetProperty("WTDActualDepositPM"))

          coll.Add(.GetProperty("ExpectedDepositSign"))

          coll.Add(.GetProperty("ExpectedDepositPM"))

          coll.Add(.GetProperty("WTDExpectedDepositPM"))

          coll.Add(.GetProperty("WithholdSign"))

          coll.Add(.GetProperty("Withhold"))

          coll.Add(.GetProperty("WTDWithhold"))

          coll.Add(.GetProperty("RebankSign"))

          coll.Add(.GetProperty("Rebank"))

          coll.Add(.GetProperty("WTDRebank"))

          coll.Add(.GetProperty("CashShortOverSign"))

          coll.Add(.GetProperty("CashShortOver"))

          coll.Add(.GetProperty("WTDCashShortOver"))

        End With
        Return coll
      End Function

      ''' <summary>
      ''' Because it delegates to PropertyInformation, each call also builds a fresh collection. If
      ''' reader columns need names that differ from the properties, this method is the one to
      ''' change, and PropertyInformation can stay as it is.
      ''' </summary>
      Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' The reader columns use the same names as the properties, so the reader list is the same
        ' set as PropertyInformation.
        Return PropertyInformation()
      End Function

#End Region

    End Class
End Namespace
