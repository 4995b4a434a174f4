' Holds one register's daily sales and cash figures as an EntityBase entity and moves those 37
' values between several storage shapes. The constructors fill them from explicit arguments, a
' DataRow, an IDataReader, an IDictionary or another DailyReport. The row, reader and dictionary
' forms look each value up by the same column names, and an absent value becomes a sentinel:
' MinValue of the numeric type, DATETIME_NULL, Nothing or an empty string, or False. Items exposes
' the values as a name-to-value dictionary built on first read. PropertyInformation lists the
' matching properties by reflection, Empty supplies one shared all-sentinel instance, and NetCash
' is recomputed from the stored figures on each read.
Imports Brinofen.Common
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Reflection
Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.MxUtilities
Imports RENVATEC.Utilities.MxConstants
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

Imports System.Xml.Serialization
Imports System.Xml.Schema
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web

<Serializable()> _
    Partial Public Class DailyReport

        Inherits EntityBase

#Region " Fields "

        ''' <summary>
        ''' Cache behind Items. It stays Nothing until Items is first read, and then holds the boxed
        ''' field values taken at that moment.
        ''' </summary>
        Dim _items As Dictionary(Of String, Object)

#End Region

#Region "ContructorsOverloads "


        ''' <summary>
        ''' Assigns no field itself. Empty starts from this constructor and then sets every field to
        ''' its sentinel through the property setters.
        ''' </summary>
        Public Sub New()
            MyBase.New()

        End Sub

        ''' <summary>
        ''' Arguments map one-to-one, in this order, onto the fields. Some figures (CashPayouts,
        ''' CashInDrawer, OtherCashRcv, ClctdSales, CashOver, CashShort, TransCount, the Cnt counts,
        ''' ChangeFundRebank and TotalDeposit) are Double, while the other amounts are Decimal, so
        ''' each argument must fit the type of its slot.
        ''' </summary>
        Public Sub New( _
             entityID As Long, _
             [date] As DateTime, _
             cashier As String, _
             registerNumber As Integer, _
             resetRegRdngs As Decimal, _
             overrings As Decimal, _
             discounts As Decimal, _
             quareBexCardSold As Decimal, _
             grossSales As Decimal, _
             cashPayouts As Double, _
             tBCSale As Decimal, _
             card As Decimal, _
             giftCrtRdm As Decimal, _
             quareBexCrdRdm As Decimal, _
             cashInDrawer As Double, _
             otherCashRcv As Double, _
             clctdSales As Double, _
             cashOver As Double, _
             cashShort As Double, _
             netSales As Decimal, _
             netOutSales As Decimal, _
             netInSales As Decimal, _
             transCount As Double, _
             checkAvg As Decimal, _
             dGNotRung As Decimal, _
             dGWnoCoup As Decimal, _
             dltBfTotalCnt As Double, _
             dltBfTotal As Decimal, _
             dltAfTotalCnt As Double, _
             dltAfTotal As Decimal, _
             ordersClearedCnt As Double, _
             ordersCleared As Decimal, _
             premiumsCnt As Double, _
             premiums As Decimal, _
             changeFundRebank As Double, _
             totalDeposit As Double, _
             showChangeFundDeposit As Boolean)
            MyBase.New()
            ' Values go straight into the fields, so no property setter logic runs and _items
            ' stays Nothing until Items is read.
            MyClass._entityID = entityID
            MyClass._date = [date]
            MyClass._cashier = cashier
            MyClass._registerNumber = registerNumber
            MyClass._resetRegRdngs = resetRegRdngs
            MyClass._overrings = overrings
            MyClass._discounts = discounts
            MyClass._quareBexCardSold = quareBexCardSold
            MyClass._grossSales = grossSales
            MyClass._cashPayouts = cashPayouts
            MyClass._tBCSale = tBCSale
            MyClass._card = card
            MyClass._giftCrtRdm = giftCrtRdm
            MyClass._quareBexCrdRdm = quareBexCrdRdm
            MyClass._cashInDrawer = cashInDrawer
            MyClass._otherCashRcv = otherCashRcv
            MyClass._clctdSales = clctdSales
            MyClass._cashOver = cashOver
            MyClass._cashShort = cashShort
            MyClass._netSales = netSales
            MyClass._netOutSales = netOutSales
            MyClass._netInSales = netInSales
            MyClass._transCount = transCount
            MyClass._checkAvg = checkAvg
            MyClass._dGNotRung = dGNotRung
            MyClass._dGWnoCoup = dGWnoCoup
            MyClass._dltBfTotalCnt = dltBfTotalCnt
            MyClass._dltBfTotal = dltBfTotal
            MyClass._dltAfTotalCnt = dltAfTotalCnt
            MyClass._dltAfTotal = dltAfTotal
            MyClass._ordersClearedCnt = ordersClearedCnt
            MyClass._ordersCleared = ordersCleared
            MyClass._premiumsCnt = premiumsCnt
            MyClass._premiums = premiums
            MyClass._changeFundRebank = changeFundRebank
            MyClass._totalDeposit = totalDeposit
            MyClass._showChangeFundDeposit = showChangeFundDeposit

        End Sub

        ''' <summary>
        ''' Reads each value by column name from the row. When the helper cannot supply a column,
        ''' the field keeps the fallback passed as the third argument, so a row without GrossSales
        ''' gives GrossSales = Decimal.MinValue rather than 0.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            ' These column names are the same strings used as Items keys and as the names in
            ' PropertyInformation. Renaming one means changing it in each constructor, in Items
            ' and in PropertyInformation together, or the values will no longer line up.
            MyClass._entityID = DataHelper.TryGetValueFromRow(Of Long)(row, "EntityID", Long.MinValue)
            ' A missing date becomes DATETIME_NULL, the same marker Empty holds, so comparing with
            ' MxConstants.DATETIME_NULL tells an absent date from a real one.
            MyClass._date = DataHelper.TryGetValueFromRow(Of DateTime)(row, "Date", DATETIME_NULL)
            ' Cashier falls back to Nothing here and in the reader constructor, whereas the
            ' dictionary constructor and Empty use String.Empty. Code testing for a missing
            ' cashier has to accept both.
            MyClass._cashier = DataHelper.TryGetValueFromRow(Of String)(row, "Cashier", Nothing)
            MyClass._registerNumber = DataHelper.TryGetValueFromRow(Of Integer)(row, "RegisterNumber", Integer.MinValue)
            MyClass._resetRegRdngs = DataHelper.TryGetValueFromRow(Of Decimal)(row, "ResetRegRdngs", Decimal.MinValue)
            MyClass._overrings = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Overrings", Decimal.MinValue)
            MyClass._discounts = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Discounts", Decimal.MinValue)
            MyClass._quareBexCardSold = DataHelper.TryGetValueFromRow(Of Decimal)(row, "QUAREBEXCardSold", Decimal.MinValue)
            MyClass._grossSales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "GrossSales", Decimal.MinValue)
            MyClass._cashPayouts = DataHelper.TryGetValueFromRow(Of Double)(row, "CashPayouts", Double.MinValue)
            MyClass._tBCSale = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TBCSale", Decimal.MinValue)
            MyClass._card = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Card", Decimal.MinValue)
            MyClass._giftCrtRdm = DataHelper.TryGetValueFromRow(Of Decimal)(row, "GiftCrtRdm", Decimal.MinValue)
            MyClass._quareBexCrdRdm = DataHelper.TryGetValueFromRow(Of Decimal)(row, "QUAREBEXCrdRdm", Decimal.MinValue)
            MyClass._cashInDrawer = DataHelper.TryGetValueFromRow(Of Double)(row, "CashInDrawer", Double.MinValue)
            MyClass._otherCashRcv = DataHelper.TryGetValueFromRow(Of Double)(row, "OtherCashRcv", Double.MinValue)
            MyClass._clctdSales = DataHelper.TryGetValueFromRow(Of Double)(row, "ClctdSales", Double.MinValue)
            MyClass._cashOver = DataHelper.TryGetValueFromRow(Of Double)(row, "CashOver", Double.MinValue)
            MyClass._cashShort = DataHelper.TryGetValueFromRow(Of Double)(row, "CashShort", Double.MinValue)
            MyClass._netSales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "NetSales", Decimal.MinValue)
            MyClass._netOutSales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "NetOutSales", Decimal.MinValue)
            MyClass._netInSales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "NetInSales", Decimal.MinValue)
            MyClass._transCount = DataHelper.TryGetValueFromRow(Of Double)(row, "TransCount", Double.MinValue)
            MyClass._checkAvg = DataHelper.TryGetValueFromRow(Of Decimal)(row, "CheckAvg", Decimal.MinValue)
            MyClass._dGNotRung = DataHelper.TryGetValueFromRow(Of Decimal)(row, "DGNotRung", Decimal.MinValue)
            MyClass._dGWnoCoup = DataHelper.TryGetValueFromRow(Of Decimal)(row, "DGWnoCoup", Decimal.MinValue)
            MyClass._dltBfTotalCnt = DataHelper.TryGetValueFromRow(Of Double)(row, "DltBfTotalCnt", Double.MinValue)
            MyClass._dltBfTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "DltBfTotal", Decimal.MinValue)
            MyClass._dltAfTotalCnt = DataHelper.TryGetValueFromRow(Of Double)(row, "DltAfTotalCnt", Double.MinValue)
            MyClass._dltAfTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "DltAfTotal", Decimal.MinValue)
            MyClass._ordersClearedCnt = DataHelper.TryGetValueFromRow(Of Double)(row, "OrdersClearedCnt", Double.MinValue)
            MyClass._ordersCleared = DataHelper.TryGetValueFromRow(Of Decimal)(row, "OrdersCleared", Decimal.MinValue)
            MyClass._premiumsCnt = DataHelper.TryGetValueFromRow(Of Double)(row, "PremiumsCnt", Double.MinValue)
            MyClass._premiums = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Premiums", Decimal.MinValue)
            MyClass._changeFundRebank = DataHelper.TryGetValueFromRow(Of Double)(row, "ChangeFundRebank", Double.MinValue)
            MyClass._totalDeposit = DataHelper.TryGetValueFromRow(Of Double)(row, "TotalDeposit", Double.MinValue)
            ' Boolean has no spare value for a sentinel, so a missing flag reads as False and
            ' cannot be told apart from a stored False.
            MyClass._showChangeFundDeposit = DataHelper.TryGetValueFromRow(Of Boolean)(row, "ShowChangeFundDeposit", False)
        End Sub

        ''' <summary>
        ''' Closes the reader once the values are copied, which suits a reader holding the single
        ''' record wanted. To walk several records, use the overload below with False.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Takes its values from the record the reader currently exposes, using the same names and
        ''' fallbacks as the DataRow constructor.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyClass._entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
            MyClass._date = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "Date", DATETIME_NULL)
            MyClass._cashier = DataHelper.TryGetValueFromReader(Of String)(reader, "Cashier", Nothing)
            MyClass._registerNumber = DataHelper.TryGetValueFromReader(Of Integer)(reader, "RegisterNumber", Integer.MinValue)
            MyClass._resetRegRdngs = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ResetRegRdngs", Decimal.MinValue)
            MyClass._overrings = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Overrings", Decimal.MinValue)
            MyClass._discounts = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Discounts", Decimal.MinValue)
            MyClass._quareBexCardSold = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "QUAREBEXCardSold", Decimal.MinValue)
            MyClass._grossSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "GrossSales", Decimal.MinValue)
            MyClass._cashPayouts = DataHelper.TryGetValueFromReader(Of Double)(reader, "CashPayouts", Double.MinValue)
            MyClass._tBCSale = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TBCSale", Decimal.MinValue)
            MyClass._card = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Card", Decimal.MinValue)
            MyClass._giftCrtRdm = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "GiftCrtRdm", Decimal.MinValue)
            MyClass._quareBexCrdRdm = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "QUAREBEXCrdRdm", Decimal.MinValue)
            MyClass._cashInDrawer = DataHelper.TryGetValueFromReader(Of Double)(reader, "CashInDrawer", Double.MinValue)
            MyClass._otherCashRcv = DataHelper.TryGetValueFromReader(Of Double)(reader, "OtherCashRcv", Double.MinValue)
            MyClass._clctdSales = DataHelper.TryGetValueFromReader(Of Double)(reader, "ClctdSales", Double.MinValue)
            MyClass._cashOver = DataHelper.TryGetValueFromReader(Of Double)(reader, "CashOver", Double.MinValue)
            MyClass._cashShort = DataHelper.TryGetValueFromReader(Of Double)(reader, "CashShort", Double.MinValue)
            MyClass._netSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "NetSales", Decimal.MinValue)
            MyClass._netOutSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "NetOutSales", Decimal.MinValue)
            MyClass._netInSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "NetInSales", Decimal.MinValue)
            MyClass._transCount = DataHelper.TryGetValueFromReader(Of Double)(reader, "TransCount", Double.MinValue)
            MyClass._checkAvg = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CheckAvg", Decimal.MinValue)
            MyClass._dGNotRung = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "DGNotRung", Decimal.MinValue)
            MyClass._dGWnoCoup = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "DGWnoCoup", Decimal.MinValue)
            MyClass._dltBfTotalCnt = DataHelper.TryGetValueFromReader(Of Double)(reader, "DltBfTotalCnt", Double.MinValue)
            MyClass._dltBfTotal = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "DltBfTotal", Decimal.MinValue)
            MyClass._dltAfTotalCnt = DataHelper.TryGetValueFromReader(Of Double)(reader, "DltAfTotalCnt", Double.MinValue)
            MyClass._dltAfTotal = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "DltAfTotal", Decimal.MinValue)
            MyClass._ordersClearedCnt = DataHelper.TryGetValueFromReader(Of Double)(reader, "OrdersClearedCnt", Double.MinValue)
            MyClass._ordersCleared = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "OrdersCleared", Decimal.MinValue)
            MyClass._premiumsCnt = DataHelper.TryGetValueFromReader(Of Double)(reader, "PremiumsCnt", Double.MinValue)
            MyClass._premiums = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Premiums", Decimal.MinValue)
            MyClass._changeFundRebank = DataHelper.TryGetValueFromReader(Of Double)(reader, "ChangeFundRebank", Double.MinValue)
            MyClass._totalDeposit = DataHelper.TryGetValueFromReader(Of Double)(reader, "TotalDeposit", Double.MinValue)
            MyClass._showChangeFundDeposit = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowChangeFundDeposit", False)
            ' With True, the reader is closed before the constructor returns, so no further
            ' records can be read from it. With False, the reader stays open and the caller
            ' remains responsible for closing it.
            If (closeAfterRead) Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Uses the same keys as the DataRow constructor. Passing another report's Items works
        ''' because Dictionary(Of String, Object) implements IDictionary and its keys are exactly
        ''' the names read here.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)

            MyClass._entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
            MyClass._date = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "Date", DATETIME_NULL)
            ' Unlike the row and reader constructors, a missing Cashier becomes String.Empty here,
            ' matching Empty.
            MyClass._cashier = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Cashier", String.Empty)
            MyClass._registerNumber = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "RegisterNumber", Integer.MinValue)
            MyClass._resetRegRdngs = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ResetRegRdngs", Decimal.MinValue)
            MyClass._overrings = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Overrings", Decimal.MinValue)
            MyClass._discounts = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Discounts", Decimal.MinValue)
            MyClass._quareBexCardSold = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "QUAREBEXCardSold", Decimal.MinValue)
            MyClass._grossSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "GrossSales", Decimal.MinValue)
            MyClass._cashPayouts = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CashPayouts", Double.MinValue)
            MyClass._tBCSale = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TBCSale", Decimal.MinValue)
            MyClass._card = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Card", Decimal.MinValue)
            MyClass._giftCrtRdm = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "GiftCrtRdm", Decimal.MinValue)
            MyClass._quareBexCrdRdm = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "QUAREBEXCrdRdm", Decimal.MinValue)
            MyClass._cashInDrawer = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CashInDrawer", Double.MinValue)
            MyClass._otherCashRcv = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "OtherCashRcv", Double.MinValue)
            MyClass._clctdSales = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ClctdSales", Double.MinValue)
            MyClass._cashOver = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CashOver", Double.MinValue)
            MyClass._cashShort = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CashShort", Double.MinValue)
            MyClass._netSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSales", Decimal.MinValue)
            MyClass._netOutSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetOutSales", Decimal.MinValue)
            MyClass._netInSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetInSales", Decimal.MinValue)
            MyClass._transCount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TransCount", Double.MinValue)
            MyClass._checkAvg = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CheckAvg", Decimal.MinValue)
            MyClass._dGNotRung = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "DGNotRung", Decimal.MinValue)
            MyClass._dGWnoCoup = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "DGWnoCoup", Decimal.MinValue)
            MyClass._dltBfTotalCnt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "DltBfTotalCnt", Double.MinValue)
            MyClass._dltBfTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "DltBfTotal", Decimal.MinValue)
            MyClass._dltAfTotalCnt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "DltAfTotalCnt", Double.MinValue)
            MyClass._dltAfTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "DltAfTotal", Decimal.MinValue)
            MyClass._ordersClearedCnt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "OrdersClearedCnt", Double.MinValue)
            MyClass._ordersCleared = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "OrdersCleared", Decimal.MinValue)
            MyClass._premiumsCnt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "PremiumsCnt", Double.MinValue)
            MyClass._premiums = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Premiums", Decimal.MinValue)
            MyClass._changeFundRebank = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ChangeFundRebank", Double.MinValue)
            MyClass._totalDeposit = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TotalDeposit", Double.MinValue)
            MyClass._showChangeFundDeposit = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowChangeFundDeposit", False)
        End Sub

        ''' <summary>
        ''' Copies through the public properties rather than the fields, so any logic in those
        ''' setters runs once per value. _items is not copied, and this instance rebuilds it from
        ''' its own values on its first Items read. A Nothing source throws NullReferenceException
        ''' on the first line.
        ''' </summary>
        Public Sub New(ByVal source As DailyReport)
            Me.EntityID = source.EntityID
            Me.Date = source.Date
            Me.Cashier = source.Cashier
            Me.RegisterNumber = source.RegisterNumber
            Me.ResetRegRdngs = source.ResetRegRdngs
            Me.Overrings = source.Overrings
            Me.Discounts = source.Discounts
            Me.QUAREBEXCardSold = source.QUAREBEXCardSold
            Me.GrossSales = source.GrossSales
            Me.CashPayouts = source.CashPayouts
            Me.TBCSale = source.TBCSale
            Me.Card = source.Card
            Me.GiftCrtRdm = source.GiftCrtRdm
            Me.QUAREBEXCrdRdm = source.QUAREBEXCrdRdm
            Me.CashInDrawer = source.CashInDrawer
            Me.OtherCashRcv = source.OtherCashRcv
            Me.ClctdSales = source.ClctdSales
            Me.CashOver = source.CashOver
            Me.CashShort = source.CashShort
            Me.NetSales = source.NetSales
            Me.NetOutSales = source.NetOutSales
            Me.NetInSales = source.NetInSales
            Me.TransCount = source.TransCount
            Me.CheckAvg = source.CheckAvg
            Me.DGNotRung = source.DGNotRung
            Me.DGWnoCoup = source.DGWnoCoup
            Me.DltBfTotalCnt = source.DltBfTotalCnt
            Me.DltBfTotal = source.DltBfTotal
            Me.DltAfTotalCnt = source.DltAfTotalCnt
            Me.DltAfTotal = source.DltAfTotal
            Me.OrdersClearedCnt = source.OrdersClearedCnt
            Me.OrdersCleared = source.OrdersCleared
            Me.PremiumsCnt = source.PremiumsCnt
            Me.Premiums = source.Premiums
            Me.ChangeFundRebank = source.ChangeFundRebank
            Me.TotalDeposit = source.TotalDeposit
            Me.ShowChangeFundDeposit = source.ShowChangeFundDeposit
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Computed on every read from ten fields. Example: ResetRegRdngs 1000 - Overrings 20 -
        ''' Discounts 30 - CashPayouts 50 + OtherCashRcv 10 - TBCSale 0 + ClctdSales 0 - Card 300 -
        ''' GiftCrtRdm 25 - QUAREBEXCrdRdm 15 = 570. CashInDrawer, CashOver, CashShort, GrossSales
        ''' and the deposit fields play no part. It is not in Items or PropertyInformation, and no
        ''' setter raises a change for it.
        ''' </summary>
        Public ReadOnly Property NetCash As Double
            Get
                ' VB evaluates left to right, so the first three terms are Decimal arithmetic.
                ' Subtracting the Double CashPayouts widens the running total to Double, and the
                ' remaining Decimal terms are converted, so the result carries Double rounding. If
                ' ResetRegRdngs still holds Decimal.MinValue and Overrings is 1 or more, the
                ' Decimal step throws OverflowException.
                Return Me.ResetRegRdngs - Me.Overrings - Me.Discounts -
                           Me.CashPayouts + Me.OtherCashRcv - Me.TBCSale +
                           Me.ClctdSales - Me.Card - Me.GiftCrtRdm - Me.QUAREBEXCrdRdm

            End Get
        End Property

        ''' <summary>
        ''' XmlIgnore keeps this dictionary out of XmlSerializer output, since XmlSerializer cannot
        ''' write a Dictionary.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()>
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Built only on the first read and returned unchanged afterwards. If Items is read
                ' while GrossSales is 100 and GrossSales is then set to 120, this getter still
                ' returns 100 for "GrossSales" unless _items is set back to Nothing.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    ' Value-type fields are boxed as they are added, so the entries are copies
                    ' rather than links to the fields. Each key appears once, because
                    ' Dictionary.Add throws ArgumentException on a repeated key.
                    _items.Add("EntityID", _entityID)
                    _items.Add("Date", _date)
                    _items.Add("Cashier", _cashier)
                    _items.Add("RegisterNumber", _registerNumber)
                    _items.Add("ResetRegRdngs", _resetRegRdngs)
                    _items.Add("Overrings", _overrings)
                    _items.Add("Discounts", _discounts)
                    _items.Add("QUAREBEXCardSold", _quareBexCardSold)
                    _items.Add("GrossSales", _grossSales)
                    _items.Add("CashPayouts", _cashPayouts)
                    _items.Add("TBCSale", _tBCSale)
                    _items.Add("Card", _card)
                    _items.Add("GiftCrtRdm", _giftCrtRdm)
                    _items.Add("QUAREBEXCrdRdm", _quareBexCrdRdm)
                    _items.Add("CashInDrawer", _cashInDrawer)
                    _items.Add("OtherCashRcv", _otherCashRcv)
                    _items.Add("ClctdSales", _clctdSales)
                    _items.Add("CashOver", _cashOver)
                    _items.Add("CashShort", _cashShort)
                    _items.Add("NetSales", _netSales)
                    _items.Add("NetOutSales", _netOutSales)
                    _items.Add("NetInSales", _netInSales)
                    _items.Add("TransCount", _transCount)
                    _items.Add("CheckAvg", _checkAvg)
                    _items.Add("DGNotRung", _dGNotRung)
                    _items.Add("DGWnoCoup", _dGWnoCoup)
                    _items.Add("DltBfTotalCnt", _dltBfTotalCnt)
                    _items.Add("DltBfTotal", _dltBfTotal)
                    _items.Add("DltAfTotalCnt", _dltAfTotalCnt)
                    _items.Add("DltAfTotal", _dltAfTotal)
                    _items.Add("OrdersClearedCnt", _ordersClearedCnt)
                    _items.Add("OrdersCleared", _ordersCleared)
                    _items.Add("PremiumsCnt", _premiumsCnt)
                    _items.Add("Premiums", _premiums)
                    _items.Add("ChangeFundRebank", _changeFundRebank)
                    _items.Add("TotalDeposit", _totalDeposit)
                    _items.Add("ShowChangeFundDeposit", _showChangeFundDeposit)
                End If
                ' Callers receive the cached dictionary itself, so entries they add or change stay
                ' in it for later readers of Items on this instance.
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Hides the cached instance from debugger variable windows. This field is the single
        ''' backing store for Empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As DailyReport
        Public Shared ReadOnly Property Empty() As DailyReport
            Get
                ' Created on first use and reused afterwards, so every later call returns the same
                ' object. A change made through its setters is therefore seen by all later readers
                ' of Empty.
                If _empty Is Nothing Then
                    Dim emptyInstance As New DailyReport()
                    ' Sets each field to the sentinel the row and reader constructors use for a
                    ' missing value, so a loaded figure can be compared with the matching Empty
                    ' figure. For example, GrossSales = Decimal.MinValue means the column was
                    ' absent. Cashier is the exception, since loaded rows give Nothing.
                    With emptyInstance
                        .EntityID = Long.MinValue
                        .Date = MxConstants.DATETIME_NULL
                        .Cashier = String.Empty
                        .RegisterNumber = Integer.MinValue
                        .ResetRegRdngs = Decimal.MinValue
                        .Overrings = Decimal.MinValue
                        .Discounts = Decimal.MinValue
                        .QUAREBEXCardSold = Decimal.MinValue
                        .GrossSales = Decimal.MinValue
                        .CashPayouts = Double.MinValue
                        .TBCSale = Decimal.MinValue
                        .Card = Decimal.MinValue
                        .GiftCrtRdm = Decimal.MinValue
                        .QUAREBEXCrdRdm = Decimal.MinValue
                        .CashInDrawer = Double.MinValue
                        .OtherCashRcv = Double.MinValue
                        .ClctdSales = Double.MinValue
                        .CashOver = Double.MinValue
                        .CashShort = Double.MinValue
                        .NetSales = Decimal.MinValue
                        .NetOutSales = Decimal.MinValue
                        .NetInSales = Decimal.MinValue
                        .TransCount = Double.MinValue
                        .CheckAvg = Decimal.MinValue
                        .DGNotRung = Decimal.MinValue
                        .DGWnoCoup = Decimal.MinValue
                        .DltBfTotalCnt = Double.MinValue
                        .DltBfTotal = Decimal.MinValue
                        .DltAfTotalCnt = Double.MinValue
                        .DltAfTotal = Decimal.MinValue
                        .OrdersClearedCnt = Double.MinValue
                        .OrdersCleared = Decimal.MinValue
                        .PremiumsCnt = Double.MinValue
                        .Premiums = Decimal.MinValue
                        .ChangeFundRebank = Double.MinValue
                        .TotalDeposit = Double.MinValue
                        .ShowChangeFundDeposit = False
                    End With
                    ' Published only after every setter has run, so within one thread _empty never
                    ' refers to a partly filled instance.
                    _empty = emptyInstance

                End If
                Return _empty
            End Get
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Returns a new collection on every call, with the public properties listed in the same
        ''' names and order as the Items keys. NetCash and Items are left out.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection

            Dim pic As New PropertyInfoCollection
            Dim _myType As Type = GetType(DailyReport)

            ' GetProperty returns Nothing when no public property has that exact name. A renamed
            ' property would therefore add Nothing here without any compile error, so these
            ' strings must track the property names.
            pic.Add(_myType.GetProperty("EntityID"))
            pic.Add(_myType.GetProperty("Date"))
            pic.Add(_myType.GetProperty("Cashier"))
            pic.Add(_myType.GetProperty("RegisterNumber"))
            pic.Add(_myType.GetProperty("ResetRegRdngs"))
            pic.Add(_myType.GetProperty("Overrings"))
            pic.Add(_myType.GetProperty("Discounts"))
            pic.Add(_myType.GetProperty("QUAREBEXCardSold"))
            pic.Add(_myType.GetProperty("GrossSales"))
            pic.Add(_myType.GetProperty("CashPayouts"))
            pic.Add(_myType.GetProperty("TBCSale"))
            pic.Add(_myType.GetProperty("Card"))
            pic.Add(_myType.GetProperty("GiftCrtRdm"))
            pic.Add(_myType.GetProperty("QUAREBEXCrdRdm"))
            pic.Add(_myType.GetProperty("CashInDrawer"))
            pic.Add(_myType.GetProperty("OtherCashRcv"))
            pic.Add(_myType.GetProperty("ClctdSales"))
            pic.Add(_myType.GetProperty("CashOver"))
            pic.Add(_myType.GetProperty("CashShort"))
            pic.Add(_myType.GetProperty("NetSales"))
            pic.Add(_myType.GetProperty("NetOutSales"))
            pic.Add(_myType.GetProperty("NetInSales"))
            pic.Add(_myType.GetProperty("TransCount"))
            pic.Add(_myType.GetProperty("CheckAvg"))
            pic.Add(_myType.GetProperty("DGNotRung"))
            pic.Add(_myType.GetProperty("DGWnoCoup"))
            pic.Add(_myType.GetProperty("DltBfTotalCnt"))
            pic.Add(_myType.GetProperty("DltBfTotal"))
            pic.Add(_myType.GetProperty("DltAfTotalCnt"))
            pic.Add(_myType.GetProperty("DltAfTotal"))
            pic.Add(_myType.GetProperty("OrdersClearedCnt"))
            pic.Add(_myType.GetProperty("OrdersCleared"))
            pic.Add(_myType.GetProperty("PremiumsCnt"))
            pic.Add(_myType.GetProperty("Premiums"))
            pic.Add(_myType.GetProperty("ChangeFundRebank"))
            pic.Add(_myType.GetProperty("TotalDeposit"))
            pic.Add(_myType.GetProperty("ShowChangeFundDeposit"))

            Return pic

        End Function

        ''' <summary>
        ''' Gives the same list as PropertyInformation, because the reader constructor reads exactly
        ''' the columns named by these properties.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

            ' Each call builds a fresh collection through PropertyInformation, so results from
            ' separate calls are distinct objects.
            Return PropertyInformation()

        End Function

#End Region

    End Class
