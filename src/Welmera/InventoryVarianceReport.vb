Imports System.ComponentModel
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports System.Reflection

Namespace Welmera

    ''' <summary>
    ''' Represents a business object for Inventory Variance Report (User Story 13023)
    ''' </summary>
    ''' <remarks>
    ''' Not using the ValueObject base class b/c it is mutable
    ''' </remarks>
    <Serializable()> _
    Public Class InventoryVarianceReport
        Inherits EntityBase

#Region " Constructors "

        ''' <summary>
        ''' Creates a new instance of this business object
        ''' </summary>
        ''' <remarks/>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Creates a new instance of the InventoryVarianceReport class.
        ''' </summary>
        Public Sub New(ByVal reportLevel As String, _
                            ByVal reportLevelName As String, _
                            ByVal corporate As String, _
                            ByVal area As String, _
                            ByVal district As String, _
                            ByVal entityId As Long, _
                            ByVal store As String, _
                            ByVal storeNumber As String, _
                            ByVal areaManager As String, _
                            ByVal storeLevel As Integer, _
                            ByVal storeDays As Integer, _
                            ByVal storeClosedDays As Integer, _
                            ByVal startDate As Date, _
                            ByVal endDate As Date, _
                            ByVal beginStockCount As Decimal, _
                            ByVal stockCountOpening As Decimal, _
                            ByVal stockCountClosing As Decimal, _
                            ByVal purchase As Decimal, _
                            ByVal transferIn As Decimal, _
                            ByVal transferOut As Decimal, _
                            ByVal wastage As Decimal, _
                            ByVal sold As Decimal, _
                            ByVal stockCountOpeningBEVERAGE As Decimal, _
                            ByVal stockCountClosingBEVERAGE As Decimal, _
                            ByVal purchaseBEVERAGE As Decimal, _
                            ByVal transferInBEVERAGE As Decimal, _
                            ByVal transferOutBEVERAGE As Decimal, _
                            ByVal wastageBEVERAGE As Decimal, _
                            ByVal soldBEVERAGE As Decimal, _
                            ByVal stockCountOpeningBLENDEDBEVERAGEMIX As Decimal, _
                            ByVal stockCountClosingBLENDEDBEVERAGEMIX As Decimal, _
                            ByVal purchaseBLENDEDBEVERAGEMIX As Decimal, _
                            ByVal transferInBLENDEDBEVERAGEMIX As Decimal, _
                            ByVal transferOutBLENDEDBEVERAGEMIX As Decimal, _
                            ByVal wastageBLENDEDBEVERAGEMIX As Decimal, _
                            ByVal soldBLENDEDBEVERAGEMIX As Decimal, _
                            ByVal stockCountOpeningBREWING As Decimal, _
                            ByVal stockCountClosingBREWING As Decimal, _
                            ByVal purchaseBREWING As Decimal, _
                            ByVal transferInBREWING As Decimal, _
                            ByVal transferOutBREWING As Decimal, _
                            ByVal wastageBREWING As Decimal, _
                            ByVal soldBREWING As Decimal, _
                            ByVal stockCountOpeningFOOD As Decimal, _
                            ByVal stockCountClosingFOOD As Decimal, _
                            ByVal purchaseFOOD As Decimal, _
                            ByVal transferInFOOD As Decimal, _
                            ByVal transferOutFOOD As Decimal, _
                            ByVal wastageFOOD As Decimal, _
                            ByVal soldFOOD As Decimal, _
                            ByVal stockCountOpeningPACKAGEDFOOD As Decimal, _
                            ByVal stockCountClosingPACKAGEDFOOD As Decimal, _
                            ByVal purchasePACKAGEDFOOD As Decimal, _
                            ByVal transferInPACKAGEDFOOD As Decimal, _
                            ByVal transferOutPACKAGEDFOOD As Decimal, _
                            ByVal wastagePACKAGEDFOOD As Decimal, _
                            ByVal soldPACKAGEDFOOD As Decimal, _
                            ByVal stockCountOpeningPAPERPACKAGING As Decimal, _
                            ByVal stockCountClosingPAPERPACKAGING As Decimal, _
                            ByVal purchasePAPERPACKAGING As Decimal, _
                            ByVal transferInPAPERPACKAGING As Decimal, _
                            ByVal transferOutPAPERPACKAGING As Decimal, _
                            ByVal wastagePAPERPACKAGING As Decimal, _
                            ByVal soldPAPERPACKAGING As Decimal, _
                            ByVal stockCountOpeningROASTEDCOFFEE As Decimal, _
                            ByVal stockCountClosingROASTEDCOFFEE As Decimal, _
                            ByVal purchaseROASTEDCOFFEE As Decimal, _
                            ByVal transferInROASTEDCOFFEE As Decimal, _
                            ByVal transferOutROASTEDCOFFEE As Decimal, _
                            ByVal wastageROASTEDCOFFEE As Decimal, _
                            ByVal soldROASTEDCOFFEE As Decimal, _
                            ByVal stockCountOpeningSERVEWARE As Decimal, _
                            ByVal stockCountClosingSERVEWARE As Decimal, _
                            ByVal purchaseSERVEWARE As Decimal, _
                            ByVal transferInSERVEWARE As Decimal, _
                            ByVal transferOutSERVEWARE As Decimal, _
                            ByVal wastageSERVEWARE As Decimal, _
                            ByVal soldSERVEWARE As Decimal, _
                            ByVal stockCountOpeningSUPPLIES As Decimal, _
                            ByVal stockCountClosingSUPPLIES As Decimal, _
                            ByVal purchaseSUPPLIES As Decimal, _
                            ByVal transferInSUPPLIES As Decimal, _
                            ByVal transferOutSUPPLIES As Decimal, _
                            ByVal wastageSUPPLIES As Decimal, _
                            ByVal soldSUPPLIES As Decimal)

            ' The parameter list runs: level and place names, entity id, store details, the three
            ' day counts, the two dates, BeginStockCount, then the overall amounts, then each
            ' category in turn. Each block of seven is opening count, closing count, purchase,
            ' transfer in, transfer out, wastage and sold. Nearly all of them are Decimal, so a
            ' shifted argument compiles without error. Fields are assigned directly, so
            ' OnPropertyChanged is not called and _items stays Nothing.
            _reportLevel = reportLevel
            ' Text arguments are stored exactly as given, with no change test and no conversion,
            ' so Nothing stays Nothing here. That differs from Empty, whose text properties hold
            ' String.Empty, and from the IDictionary constructor. Code that compares a report
            ' built here with Empty must allow for both forms.
            _reportLevelName = reportLevelName
            _corporate = corporate
            _area = area
            _district = district
            ' entityId is the only Long parameter. An Integer argument widens to Long without a
            ' cast. Long.MinValue, if passed, is the same value Empty stores for a report with no
            ' entity id.
            _entityId = entityId
            _store = store
            _storeNumber = storeNumber
            _areaManager = areaManager
            ' storeLevel and the two day counts are stored without range checks, so negative
            ' numbers and Integer.MinValue are kept as they are. An object built with 0 in these
            ' three places differs from Empty, which holds Integer.MinValue in them.
            _storeLevel = storeLevel
            _storeDays = storeDays
            _storeClosedDays = storeClosedDays
            ' Each Date is stored with its Kind. The setters later compare dates with
            ' DateTime.Equals, which looks only at ticks. The Kind set here therefore stays on the
            ' field until a value with different ticks is assigned.
            _startDate = startDate
            _endDate = endDate
            ' BeginStockCount stands apart from every block of seven and has no category
            ' counterpart. It is kept and exposed, but no Used property receives it, so its value
            ' here moves no calculated figure.
            _beginStockCount = beginStockCount
            ' Take an overall block of opening 120, closing 90, purchase 30, no transfers, wastage
            ' 10 and sold 45. That gives Used 120 + 30 - 90 - 10 = 50, Variance 5 and
            ' VariancePercentage 0.1 on the first read.
            _stockCountOpening = stockCountOpening
            _stockCountClosing = stockCountClosing
            _purchase = purchase
            _transferIn = transferIn
            _transferOut = transferOut
            _wastage = wastage
            ' sold is the one overall amount not handed to CalculateUsedAmount; Variance subtracts
            ' it from Used. With Used 50 and sold 55, Variance reads -5 and VariancePercentage
            ' reads -0.1.
            _sold = sold
            ' The beverage arguments reach only the BEVERAGE properties. The overall arguments
            ' above are never summed from the categories here, so totals passed in must already
            ' agree with the category figures if the report is to add up.
            _stockCountOpeningBEVERAGE = stockCountOpeningBEVERAGE
            _stockCountClosingBEVERAGE = stockCountClosingBEVERAGE
            _purchaseBEVERAGE = purchaseBEVERAGE
            _transferInBEVERAGE = transferInBEVERAGE
            _transferOutBEVERAGE = transferOutBEVERAGE
            _wastageBEVERAGE = wastageBEVERAGE
            _soldBEVERAGE = soldBEVERAGE
            ' Blended mix amounts may carry fractions, and Decimal addition keeps them exact. A
            ' purchase of 10.25 together with wastage of 0.25 moves UsedBLENDEDBEVERAGEMIX by
            ' exactly 10, with no binary rounding.
            _stockCountOpeningBLENDEDBEVERAGEMIX = stockCountOpeningBLENDEDBEVERAGEMIX
            _stockCountClosingBLENDEDBEVERAGEMIX = stockCountClosingBLENDEDBEVERAGEMIX
            _purchaseBLENDEDBEVERAGEMIX = purchaseBLENDEDBEVERAGEMIX
            _transferInBLENDEDBEVERAGEMIX = transferInBLENDEDBEVERAGEMIX
            _transferOutBLENDEDBEVERAGEMIX = transferOutBLENDEDBEVERAGEMIX
            _wastageBLENDEDBEVERAGEMIX = wastageBLENDEDBEVERAGEMIX
            _soldBLENDEDBEVERAGEMIX = soldBLENDEDBEVERAGEMIX
            ' Zero for all seven brewing arguments gives UsedBREWING 0 and VarianceBREWING 0.
            ' VariancePercentageBREWING then returns 0 from its guard instead of dividing.
            _stockCountOpeningBREWING = stockCountOpeningBREWING
            _stockCountClosingBREWING = stockCountClosingBREWING
            _purchaseBREWING = purchaseBREWING
            _transferInBREWING = transferInBREWING
            _transferOutBREWING = transferOutBREWING
            _wastageBREWING = wastageBREWING
            _soldBREWING = soldBREWING
            ' A food block of opening 80, closing 60, purchase 40, no transfers, wastage 5 and
            ' sold 50 gives UsedFOOD 80 + 40 - 60 - 5 = 55. VarianceFOOD is then 5 and the ratio
            ' about 0.0909.
            _stockCountOpeningFOOD = stockCountOpeningFOOD
            _stockCountClosingFOOD = stockCountClosingFOOD
            _purchaseFOOD = purchaseFOOD
            _transferInFOOD = transferInFOOD
            _transferOutFOOD = transferOutFOOD
            _wastageFOOD = wastageFOOD
            _soldFOOD = soldFOOD
            ' Waste larger than the rest of a block turns its used amount negative. Packaged food
            ' opening 10, closing 10, no purchase or transfers and wastage 3 gives
            ' UsedPACKAGEDFOOD -3, which is stored and reported as is.
            _stockCountOpeningPACKAGEDFOOD = stockCountOpeningPACKAGEDFOOD
            _stockCountClosingPACKAGEDFOOD = stockCountClosingPACKAGEDFOOD
            _purchasePACKAGEDFOOD = purchasePACKAGEDFOOD
            _transferInPACKAGEDFOOD = transferInPACKAGEDFOOD
            _transferOutPACKAGEDFOOD = transferOutPACKAGEDFOOD
            _wastagePACKAGEDFOOD = wastagePACKAGEDFOOD
            _soldPACKAGEDFOOD = soldPACKAGEDFOOD
            ' Paper packaging opening 400, purchase 100, closing 450 and nothing else gives
            ' UsedPAPERPACKAGING 50. These arguments touch no other category.
            _stockCountOpeningPAPERPACKAGING = stockCountOpeningPAPERPACKAGING
            _stockCountClosingPAPERPACKAGING = stockCountClosingPAPERPACKAGING
            _purchasePAPERPACKAGING = purchasePAPERPACKAGING
            _transferInPAPERPACKAGING = transferInPAPERPACKAGING
            _transferOutPAPERPACKAGING = transferOutPAPERPACKAGING
            _wastagePAPERPACKAGING = wastagePAPERPACKAGING
            _soldPAPERPACKAGING = soldPAPERPACKAGING
            ' Transfer in raises the used amount one for one. Roasted coffee opening 20, closing
            ' 15, transfer in 4 and nothing else gives UsedROASTEDCOFFEE 9.
            _stockCountOpeningROASTEDCOFFEE = stockCountOpeningROASTEDCOFFEE
            _stockCountClosingROASTEDCOFFEE = stockCountClosingROASTEDCOFFEE
            _purchaseROASTEDCOFFEE = purchaseROASTEDCOFFEE
            _transferInROASTEDCOFFEE = transferInROASTEDCOFFEE
            _transferOutROASTEDCOFFEE = transferOutROASTEDCOFFEE
            _wastageROASTEDCOFFEE = wastageROASTEDCOFFEE
            _soldROASTEDCOFFEE = soldROASTEDCOFFEE
            ' Serveware opening 12, closing 9, no purchase or transfers and wastage 1 give
            ' UsedSERVEWARE 2. With soldSERVEWARE 2, the variance is 0 and the ratio is 0 by a
            ' real division.
            _stockCountOpeningSERVEWARE = stockCountOpeningSERVEWARE
            _stockCountClosingSERVEWARE = stockCountClosingSERVEWARE
            _purchaseSERVEWARE = purchaseSERVEWARE
            _transferInSERVEWARE = transferInSERVEWARE
            _transferOutSERVEWARE = transferOutSERVEWARE
            _wastageSERVEWARE = wastageSERVEWARE
            _soldSERVEWARE = soldSERVEWARE
            ' Supplies opening 5, purchase 10, closing 8 and wastage 2 give UsedSUPPLIES 5.
            ' soldSUPPLIES 4 then leaves a variance of 1 and a ratio of 0.2.
            _stockCountOpeningSUPPLIES = stockCountOpeningSUPPLIES
            _stockCountClosingSUPPLIES = stockCountClosingSUPPLIES
            _purchaseSUPPLIES = purchaseSUPPLIES
            _transferInSUPPLIES = transferInSUPPLIES
            _transferOutSUPPLIES = transferOutSUPPLIES
            _wastageSUPPLIES = wastageSUPPLIES
            ' After the last assignment the object holds no cached dictionary. The first Items
            ' read therefore builds one from exactly the values passed to this constructor.
            _soldSUPPLIES = soldSUPPLIES
        End Sub

        ''' <summary>
        ''' The names used here are the same as the Items keys and the IDictionary constructor's
        ''' keys, so a column rename must be made in all three places. Strings pass Nothing as the
        ''' last argument here, while the IDictionary constructor passes String.Empty. Code that
        ''' compares a text field with String.Empty should also allow for Nothing on objects built
        ''' from a row.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            ' A string field loaded here can end up Nothing. The setters handle Nothing on either
            ' side.
            _reportLevel = DataHelper.TryGetValueFromRow(Of String)(row, "ReportLevel", Nothing)
            ' Every read passes a type argument matching the declared type of the field it fills,
            ' so the returned value is stored with no further conversion in this class.
            _reportLevelName = DataHelper.TryGetValueFromRow(Of String)(row, "ReportLevelName", Nothing)
            _corporate = DataHelper.TryGetValueFromRow(Of String)(row, "Corporate", Nothing)
            _area = DataHelper.TryGetValueFromRow(Of String)(row, "Area", Nothing)
            _district = DataHelper.TryGetValueFromRow(Of String)(row, "District", Nothing)
            ' Long.MinValue stands in for an entity id with no value, matching Empty.
            _entityId = DataHelper.TryGetValueFromRow(Of Long)(row, "EntityId", Long.MinValue)
            _store = DataHelper.TryGetValueFromRow(Of String)(row, "Store", Nothing)
            _storeNumber = DataHelper.TryGetValueFromRow(Of String)(row, "StoreNumber", Nothing)
            _areaManager = DataHelper.TryGetValueFromRow(Of String)(row, "AreaManager", Nothing)
            ' Integer.MinValue is given for the store level and the two day counts, the same
            ' values Empty uses.
            _storeLevel = DataHelper.TryGetValueFromRow(Of Integer)(row, "StoreLevel", Integer.MinValue)
            ' StoreDays and StoreClosedDays are read independently and nothing here compares them.
            ' A row with more closed days than store days loads unchanged.
            _storeDays = DataHelper.TryGetValueFromRow(Of Integer)(row, "StoreDays", Integer.MinValue)
            _storeClosedDays = DataHelper.TryGetValueFromRow(Of Integer)(row, "StoreClosedDays", Integer.MinValue)
            ' The start and end dates use the same MxConstants.DATETIME_NULL value that Empty
            ' sets.
            _startDate = DataHelper.TryGetValueFromRow(Of Date)(row, "StartDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
            ' EndDate is read apart from StartDate and the two are not compared, so a row whose
            ' end date falls before its start date loads as it stands.
            _endDate = DataHelper.TryGetValueFromRow(Of Date)(row, "EndDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
            ' Every amount passes 0 as its last argument, the value the field initializers and
            ' Empty also use. Used and Variance are therefore always computable on a loaded
            ' object.
            _beginStockCount = DataHelper.TryGetValueFromRow(Of Decimal)(row, "BeginStockCount", 0)
            ' Take row values of opening 300, closing 250, purchase 100, no transfers, wastage 30
            ' and sold 100. They give Used 300 + 100 - 250 - 30 = 120, Variance 20 and
            ' VariancePercentage about 0.1667 on the loaded report.
            _stockCountOpening = DataHelper.TryGetValueFromRow(Of Decimal)(row, "StockCountOpening", 0)
            _stockCountClosing = DataHelper.TryGetValueFromRow(Of Decimal)(row, "StockCountClosing", 0)
            _purchase = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Purchase", 0)
            _transferIn = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransferIn", 0)
            _transferOut = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransferOut", 0)
            _wastage = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Wastage", 0)
            ' When Sold comes back as 0, Variance equals Used, and VariancePercentage is 1 for any
            ' nonzero Used. For example, Used 120 with Sold 0 gives Variance 120.
            _sold = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Sold", 0)
            ' Each category column name is the overall name with the upper-case category appended,
            ' such as SoldBEVERAGE. Each one fills the field of the same name with a lower-case
            ' first letter.
            _stockCountOpeningBEVERAGE = DataHelper.TryGetValueFromRow(Of Decimal)(row, "StockCountOpeningBEVERAGE", 0)
            _stockCountClosingBEVERAGE = DataHelper.TryGetValueFromRow(Of Decimal)(row, "StockCountClosingBEVERAGE", 0)
            _purchaseBEVERAGE = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PurchaseBEVERAGE", 0)
            _transferInBEVERAGE = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransferInBEVERAGE", 0)
            _transferOutBEVERAGE = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransferOutBEVERAGE", 0)
            _wastageBEVERAGE = DataHelper.TryGetValueFromRow(Of Decimal)(row, "WastageBEVERAGE", 0)
            _soldBEVERAGE = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SoldBEVERAGE", 0)
            ' A blended mix column holding a fraction such as 12.5 loads into a Decimal field. The
            ' value keeps its exact decimal form for the used calculation.
            _stockCountOpeningBLENDEDBEVERAGEMIX = DataHelper.TryGetValueFromRow(Of Decimal)(row, "StockCountOpeningBLENDEDBEVERAGEMIX", 0)
            _stockCountClosingBLENDEDBEVERAGEMIX = DataHelper.TryGetValueFromRow(Of Decimal)(row, "StockCountClosingBLENDEDBEVERAGEMIX", 0)
            _purchaseBLENDEDBEVERAGEMIX = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PurchaseBLENDEDBEVERAGEMIX", 0)
            _transferInBLENDEDBEVERAGEMIX = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransferInBLENDEDBEVERAGEMIX", 0)
            _transferOutBLENDEDBEVERAGEMIX = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransferOutBLENDEDBEVERAGEMIX", 0)
            _wastageBLENDEDBEVERAGEMIX = DataHelper.TryGetValueFromRow(Of Decimal)(row, "WastageBLENDEDBEVERAGEMIX", 0)
            _soldBLENDEDBEVERAGEMIX = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SoldBLENDEDBEVERAGEMIX", 0)
            ' If all seven brewing columns give 0, then UsedBREWING, VarianceBREWING and
            ' VariancePercentageBREWING all read 0 on the loaded report.
            _stockCountOpeningBREWING = DataHelper.TryGetValueFromRow(Of Decimal)(row, "StockCountOpeningBREWING", 0)
            _stockCountClosingBREWING = DataHelper.TryGetValueFromRow(Of Decimal)(row, "StockCountClosingBREWING", 0)
            _purchaseBREWING = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PurchaseBREWING", 0)
            _transferInBREWING = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransferInBREWING", 0)
            _transferOutBREWING = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransferOutBREWING", 0)
            _wastageBREWING = DataHelper.TryGetValueFromRow(Of Decimal)(row, "WastageBREWING", 0)
            _soldBREWING = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SoldBREWING", 0)
            ' Food columns load into the FOOD fields only. The PACKAGEDFOOD columns fill a
            ' separate block, and the two used amounts never read each other's values.
            _stockCountOpeningFOOD = DataHelper.TryGetValueFromRow(Of Decimal)(row, "StockCountOpeningFOOD", 0)
            _stockCountClosingFOOD = DataHelper.TryGetValueFromRow(Of Decimal)(row, "StockCountClosingFOOD", 0)
            _purchaseFOOD = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PurchaseFOOD", 0)
            _transferInFOOD = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransferInFOOD", 0)
            _transferOutFOOD = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransferOutFOOD", 0)
            _wastageFOOD = DataHelper.TryGetValueFromRow(Of Decimal)(row, "WastageFOOD", 0)
            _soldFOOD = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SoldFOOD", 0)
            _stockCountOpeningPACKAGEDFOOD = DataHelper.TryGetValueFromRow(Of Decimal)(row, "StockCountOpeningPACKAGEDFOOD", 0)
            _stockCountClosingPACKAGEDFOOD = DataHelper.TryGetValueFromRow(Of Decimal)(row, "StockCountClosingPACKAGEDFOOD", 0)
            _purchasePACKAGEDFOOD = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PurchasePACKAGEDFOOD", 0)
            _transferInPACKAGEDFOOD = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransferInPACKAGEDFOOD", 0)
            _transferOutPACKAGEDFOOD = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransferOutPACKAGEDFOOD", 0)
            _wastagePACKAGEDFOOD = DataHelper.TryGetValueFromRow(Of Decimal)(row, "WastagePACKAGEDFOOD", 0)
            _soldPACKAGEDFOOD = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SoldPACKAGEDFOOD", 0)
            _stockCountOpeningPAPERPACKAGING = DataHelper.TryGetValueFromRow(Of Decimal)(row, "StockCountOpeningPAPERPACKAGING", 0)
            _stockCountClosingPAPERPACKAGING = DataHelper.TryGetValueFromRow(Of Decimal)(row, "StockCountClosingPAPERPACKAGING", 0)
            _purchasePAPERPACKAGING = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PurchasePAPERPACKAGING", 0)
            _transferInPAPERPACKAGING = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransferInPAPERPACKAGING", 0)
            _transferOutPAPERPACKAGING = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransferOutPAPERPACKAGING", 0)
            _wastagePAPERPACKAGING = DataHelper.TryGetValueFromRow(Of Decimal)(row, "WastagePAPERPACKAGING", 0)
            _soldPAPERPACKAGING = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SoldPAPERPACKAGING", 0)
            ' Roasted coffee columns are read in the order of the fields they fill. That is also
            ' the order in which CalculateUsedAmount takes its first six arguments, with sold left
            ' over for the variance.
            _stockCountOpeningROASTEDCOFFEE = DataHelper.TryGetValueFromRow(Of Decimal)(row, "StockCountOpeningROASTEDCOFFEE", 0)
            _stockCountClosingROASTEDCOFFEE = DataHelper.TryGetValueFromRow(Of Decimal)(row, "StockCountClosingROASTEDCOFFEE", 0)
            _purchaseROASTEDCOFFEE = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PurchaseROASTEDCOFFEE", 0)
            _transferInROASTEDCOFFEE = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransferInROASTEDCOFFEE", 0)
            _transferOutROASTEDCOFFEE = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransferOutROASTEDCOFFEE", 0)
            _wastageROASTEDCOFFEE = DataHelper.TryGetValueFromRow(Of Decimal)(row, "WastageROASTEDCOFFEE", 0)
            _soldROASTEDCOFFEE = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SoldROASTEDCOFFEE", 0)
            _stockCountOpeningSERVEWARE = DataHelper.TryGetValueFromRow(Of Decimal)(row, "StockCountOpeningSERVEWARE", 0)
            _stockCountClosingSERVEWARE = DataHelper.TryGetValueFromRow(Of Decimal)(row, "StockCountClosingSERVEWARE", 0)
            _purchaseSERVEWARE = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PurchaseSERVEWARE", 0)
            _transferInSERVEWARE = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransferInSERVEWARE", 0)
            _transferOutSERVEWARE = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransferOutSERVEWARE", 0)
            _wastageSERVEWARE = DataHelper.TryGetValueFromRow(Of Decimal)(row, "WastageSERVEWARE", 0)
            _soldSERVEWARE = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SoldSERVEWARE", 0)
            ' Supplies is the last category read. A column added to the source has no effect here
            ' until a read for it is written and a field exists to hold it.
            _stockCountOpeningSUPPLIES = DataHelper.TryGetValueFromRow(Of Decimal)(row, "StockCountOpeningSUPPLIES", 0)
            _stockCountClosingSUPPLIES = DataHelper.TryGetValueFromRow(Of Decimal)(row, "StockCountClosingSUPPLIES", 0)
            _purchaseSUPPLIES = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PurchaseSUPPLIES", 0)
            _transferInSUPPLIES = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransferInSUPPLIES", 0)
            _transferOutSUPPLIES = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransferOutSUPPLIES", 0)
            _wastageSUPPLIES = DataHelper.TryGetValueFromRow(Of Decimal)(row, "WastageSUPPLIES", 0)
            ' No field in this constructor is set through its property, so OnPropertyChanged has
            ' not run for any value loaded from the row.
            _soldSUPPLIES = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SoldSUPPLIES", 0)
        End Sub

        ''' <summary>
        ''' The keys match the Items dictionary, so the Items of one report can be passed here to
        ''' build another. Strings pass String.Empty here, unlike the Nothing passed by the DataRow
        ''' constructor, so the two paths can give different text values for the same absent data.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            ' Text fields read from a dictionary pass String.Empty, matching what Empty sets.
            _reportLevel = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReportLevel", String.Empty)
            ' The parameter is the non-generic IDictionary. Dictionary(Of String, Object)
            ' implements it, so a dictionary of that type can be passed with no conversion.
            _reportLevelName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReportLevelName", String.Empty)
            _corporate = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Corporate", String.Empty)
            _area = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Area", String.Empty)
            _district = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "District", String.Empty)
            ' The numeric and date sentinels here are the same as in the DataRow constructor and
            ' Empty.
            _entityId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityId", Long.MinValue)
            _store = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Store", String.Empty)
            _storeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
            _areaManager = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AreaManager", String.Empty)
            ' StoreLevel and the day counts are requested as Integer. A report's Items holds them
            ' as boxed Integer values under these same keys.
            _storeLevel = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "StoreLevel", Integer.MinValue)
            _storeDays = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "StoreDays", Integer.MinValue)
            _storeClosedDays = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "StoreClosedDays", Integer.MinValue)
            ' Dates are requested as Date. A report's Items holds each one as a boxed DateTime,
            ' Kind included, under the same key.
            _startDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "StartDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
            _endDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "EndDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
            ' All amounts pass 0, so the calculated properties always have numbers to work with.
            _beginStockCount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "BeginStockCount", 0)
            ' Take dictionary entries of StockCountOpening 50, StockCountClosing 45, Purchase 15,
            ' both transfers 0, Wastage 5 and Sold 12. They give Used 50 + 15 - 45 - 5 = 15,
            ' Variance 3 and VariancePercentage 0.2.
            _stockCountOpening = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "StockCountOpening", 0)
            _stockCountClosing = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "StockCountClosing", 0)
            _purchase = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Purchase", 0)
            _transferIn = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferIn", 0)
            _transferOut = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferOut", 0)
            _wastage = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Wastage", 0)
            ' Sold is requested like every other amount, but only Variance and VariancePercentage
            ' respond to it. No value under this key changes Used.
            _sold = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sold", 0)
            ' The category keys follow the same pattern as the DataRow column names, so one naming
            ' rule serves both loading paths.
            _stockCountOpeningBEVERAGE = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "StockCountOpeningBEVERAGE", 0)
            _stockCountClosingBEVERAGE = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "StockCountClosingBEVERAGE", 0)
            _purchaseBEVERAGE = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PurchaseBEVERAGE", 0)
            _transferInBEVERAGE = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferInBEVERAGE", 0)
            _transferOutBEVERAGE = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferOutBEVERAGE", 0)
            _wastageBEVERAGE = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "WastageBEVERAGE", 0)
            _soldBEVERAGE = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SoldBEVERAGE", 0)
            _stockCountOpeningBLENDEDBEVERAGEMIX = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "StockCountOpeningBLENDEDBEVERAGEMIX", 0)
            _stockCountClosingBLENDEDBEVERAGEMIX = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "StockCountClosingBLENDEDBEVERAGEMIX", 0)
            _purchaseBLENDEDBEVERAGEMIX = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PurchaseBLENDEDBEVERAGEMIX", 0)
            _transferInBLENDEDBEVERAGEMIX = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferInBLENDEDBEVERAGEMIX", 0)
            _transferOutBLENDEDBEVERAGEMIX = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferOutBLENDEDBEVERAGEMIX", 0)
            _wastageBLENDEDBEVERAGEMIX = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "WastageBLENDEDBEVERAGEMIX", 0)
            _soldBLENDEDBEVERAGEMIX = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SoldBLENDEDBEVERAGEMIX", 0)
            _stockCountOpeningBREWING = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "StockCountOpeningBREWING", 0)
            _stockCountClosingBREWING = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "StockCountClosingBREWING", 0)
            _purchaseBREWING = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PurchaseBREWING", 0)
            _transferInBREWING = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferInBREWING", 0)
            _transferOutBREWING = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferOutBREWING", 0)
            _wastageBREWING = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "WastageBREWING", 0)
            _soldBREWING = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SoldBREWING", 0)
            ' Food keys fill the FOOD block. A dictionary taken from a report holding the UsedFOOD
            ' example values gives UsedFOOD 150 on the new object as well.
            _stockCountOpeningFOOD = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "StockCountOpeningFOOD", 0)
            _stockCountClosingFOOD = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "StockCountClosingFOOD", 0)
            _purchaseFOOD = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PurchaseFOOD", 0)
            _transferInFOOD = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferInFOOD", 0)
            _transferOutFOOD = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferOutFOOD", 0)
            _wastageFOOD = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "WastageFOOD", 0)
            _soldFOOD = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SoldFOOD", 0)
            _stockCountOpeningPACKAGEDFOOD = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "StockCountOpeningPACKAGEDFOOD", 0)
            _stockCountClosingPACKAGEDFOOD = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "StockCountClosingPACKAGEDFOOD", 0)
            _purchasePACKAGEDFOOD = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PurchasePACKAGEDFOOD", 0)
            _transferInPACKAGEDFOOD = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferInPACKAGEDFOOD", 0)
            _transferOutPACKAGEDFOOD = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferOutPACKAGEDFOOD", 0)
            _wastagePACKAGEDFOOD = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "WastagePACKAGEDFOOD", 0)
            _soldPACKAGEDFOOD = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SoldPACKAGEDFOOD", 0)
            _stockCountOpeningPAPERPACKAGING = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "StockCountOpeningPAPERPACKAGING", 0)
            _stockCountClosingPAPERPACKAGING = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "StockCountClosingPAPERPACKAGING", 0)
            _purchasePAPERPACKAGING = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PurchasePAPERPACKAGING", 0)
            _transferInPAPERPACKAGING = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferInPAPERPACKAGING", 0)
            _transferOutPAPERPACKAGING = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferOutPAPERPACKAGING", 0)
            _wastagePAPERPACKAGING = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "WastagePAPERPACKAGING", 0)
            _soldPAPERPACKAGING = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SoldPAPERPACKAGING", 0)
            _stockCountOpeningROASTEDCOFFEE = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "StockCountOpeningROASTEDCOFFEE", 0)
            _stockCountClosingROASTEDCOFFEE = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "StockCountClosingROASTEDCOFFEE", 0)
            _purchaseROASTEDCOFFEE = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PurchaseROASTEDCOFFEE", 0)
            _transferInROASTEDCOFFEE = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferInROASTEDCOFFEE", 0)
            _transferOutROASTEDCOFFEE = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferOutROASTEDCOFFEE", 0)
            _wastageROASTEDCOFFEE = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "WastageROASTEDCOFFEE", 0)
            _soldROASTEDCOFFEE = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SoldROASTEDCOFFEE", 0)
            _stockCountOpeningSERVEWARE = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "StockCountOpeningSERVEWARE", 0)
            _stockCountClosingSERVEWARE = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "StockCountClosingSERVEWARE", 0)
            _purchaseSERVEWARE = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PurchaseSERVEWARE", 0)
            _transferInSERVEWARE = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferInSERVEWARE", 0)
            _transferOutSERVEWARE = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferOutSERVEWARE", 0)
            _wastageSERVEWARE = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "WastageSERVEWARE", 0)
            _soldSERVEWARE = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SoldSERVEWARE", 0)
            _stockCountOpeningSUPPLIES = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "StockCountOpeningSUPPLIES", 0)
            _stockCountClosingSUPPLIES = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "StockCountClosingSUPPLIES", 0)
            _purchaseSUPPLIES = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PurchaseSUPPLIES", 0)
            _transferInSUPPLIES = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferInSUPPLIES", 0)
            _transferOutSUPPLIES = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferOutSUPPLIES", 0)
            _wastageSUPPLIES = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "WastageSUPPLIES", 0)
            ' The new object has no cached dictionary of its own. Its first Items read builds a
            ' fresh one rather than sharing the instance passed in.
            _soldSUPPLIES = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SoldSUPPLIES", 0)
        End Sub

#End Region

#Region " Constants "

#End Region ' Constants

#Region " Private Fields "

        ''' <summary>
        ''' Each category has seven fields in a fixed order: opening count, closing count, purchase,
        ''' transfer in, transfer out, wastage and sold. The constructors, Items, Empty and
        ''' PropertyInformation all list them in that same order. The attribute hides the fields in
        ''' debugger windows, where the properties show the same values. XmlSerializer can only
        ''' create this type through the parameterless constructor, which leaves every field at its
        ''' starting value.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reportLevel As String
        ''' <summary>
        ''' Under the parameterless constructor, this and the other text fields start as Nothing.
        ''' That is the state the first of the three tests in each text setter looks for.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reportLevelName As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _corporate As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _area As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _district As String
        ''' <summary>
        ''' _entityId is Long while the store level and day counts are Integer, which is why their
        ''' values for no data differ: Long.MinValue here and Integer.MinValue there.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityId As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _store As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeNumber As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _areaManager As String
        ''' <summary>
        ''' The three Integer fields have no initializer. A parameterless object starts them at 0,
        ''' not at the Integer.MinValue that Empty and both loading constructors put there.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeLevel As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeDays As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeClosedDays As Integer
        ''' <summary>
        ''' The Date fields also lack initializers and start at the default Date value. When Empty
        ''' assigns its date values, the StartDate and EndDate setters compare them with this
        ''' default.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _startDate As Date
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _endDate As Date
        ''' <summary>
        ''' Field initializers run in every constructor before its body, so all amounts start at 0
        ''' even in the parameterless constructor.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _beginStockCount As Decimal = 0
        ''' <summary>
        ''' Of the overall block, Used reads the opening and closing counts, purchase, both
        ''' transfers and wastage. The seventh field, _sold, feeds only Variance.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockCountOpening As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockCountClosing As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchase As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferIn As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferOut As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wastage As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sold As Decimal = 0
        ''' <summary>
        ''' The beverage block has the same seven-field shape. UsedBEVERAGE reads the first six
        ''' fields and VarianceBEVERAGE the seventh.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockCountOpeningBEVERAGE As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockCountClosingBEVERAGE As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseBEVERAGE As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferInBEVERAGE As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferOutBEVERAGE As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wastageBEVERAGE As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _soldBEVERAGE As Decimal = 0
        ''' <summary>
        ''' Decimal keeps blended mix quantities such as 12.5 or 1.5 exact. Sums built from them
        ''' carry none of the binary rounding that Double values would.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockCountOpeningBLENDEDBEVERAGEMIX As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockCountClosingBLENDEDBEVERAGEMIX As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseBLENDEDBEVERAGEMIX As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferInBLENDEDBEVERAGEMIX As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferOutBLENDEDBEVERAGEMIX As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wastageBLENDEDBEVERAGEMIX As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _soldBLENDEDBEVERAGEMIX As Decimal = 0
        ''' <summary>
        ''' Left at 0, the brewing fields make UsedBREWING, VarianceBREWING and
        ''' VariancePercentageBREWING all read 0.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockCountOpeningBREWING As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockCountClosingBREWING As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseBREWING As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferInBREWING As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferOutBREWING As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wastageBREWING As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _soldBREWING As Decimal = 0
        ''' <summary>
        ''' The food and packaged food blocks are separate. UsedFOOD and UsedPACKAGEDFOOD never read
        ''' each other's fields.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockCountOpeningFOOD As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockCountClosingFOOD As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseFOOD As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferInFOOD As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferOutFOOD As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wastageFOOD As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _soldFOOD As Decimal = 0
        ''' <summary>
        ''' Packaged food fields are plain Decimal values with no guard, so zero and negative
        ''' amounts are held like any others.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockCountOpeningPACKAGEDFOOD As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockCountClosingPACKAGEDFOOD As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchasePACKAGEDFOOD As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferInPACKAGEDFOOD As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferOutPACKAGEDFOOD As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wastagePACKAGEDFOOD As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _soldPACKAGEDFOOD As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockCountOpeningPAPERPACKAGING As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockCountClosingPAPERPACKAGING As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchasePAPERPACKAGING As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferInPAPERPACKAGING As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferOutPAPERPACKAGING As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wastagePAPERPACKAGING As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _soldPAPERPACKAGING As Decimal = 0
        ''' <summary>
        ''' Roasted coffee fields start at 0 like every amount. A transfer in set alone therefore
        ''' makes UsedROASTEDCOFFEE equal to that transfer.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockCountOpeningROASTEDCOFFEE As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockCountClosingROASTEDCOFFEE As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseROASTEDCOFFEE As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferInROASTEDCOFFEE As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferOutROASTEDCOFFEE As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wastageROASTEDCOFFEE As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _soldROASTEDCOFFEE As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockCountOpeningSERVEWARE As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockCountClosingSERVEWARE As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseSERVEWARE As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferInSERVEWARE As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferOutSERVEWARE As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wastageSERVEWARE As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _soldSERVEWARE As Decimal = 0
        ''' <summary>
        ''' Supplies is the last block. A new category needs seven fields here, plus matching lines
        ''' in the three constructors, the properties, Items, Empty and PropertyInformation, to stay
        ''' in step with the rest.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockCountOpeningSUPPLIES As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockCountClosingSUPPLIES As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseSUPPLIES As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferInSUPPLIES As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferOutSUPPLIES As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wastageSUPPLIES As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _soldSUPPLIES As Decimal = 0

#End Region ' Private Fields

#Region " Public Properties "
        ''' <summary>
        ''' Used has no setter and no field. It moves only through its six inputs, and a change to
        ''' any of them shows on the next read.
        ''' </summary>
        Public ReadOnly Property Used As Decimal
            Get
                ' Nothing is cached: every read recomputes from the current property values.
                ' Because it reads through the Overridable properties, an override in a derived
                ' class changes this result. The overall figure uses only the overall fields and
                ' is never summed from the categories, so the two can differ if the source values
                ' differ.
                Return CalculateUsedAmount(Me.StockCountOpening, Me.StockCountClosing, _
                        Me.Purchase, Me.TransferIn, Me.TransferOut, Me.Wastage)
            End Get
        End Property

        ''' <summary>
        ''' Each read of Variance runs CalculateUsedAmount again through Used; nothing is kept
        ''' between reads.
        ''' </summary>
        Public ReadOnly Property Variance As Decimal
            Get
                ' Positive when more was used than sold. For example, used 85 and sold 80 gives 5.
                ' It goes negative when sales exceed usage.
                Return Me.Used - Me.Sold
            End Get
        End Property

        ''' <summary>
        ''' With nonzero usage, one read runs CalculateUsedAmount three times: once in the test,
        ''' once inside Variance and once as the divisor.
        ''' </summary>
        Public ReadOnly Property VariancePercentage As Decimal
            Get
                ' Not applies to the whole comparison, because comparison binds tighter than Not
                ' in Visual Basic. The guard is there because Decimal division by zero throws
                ' DivideByZeroException. Returning 0 means a 0 here can stand for either no usage
                ' or no variance.
                If Not Me.Used = 0 Then
                    ' The result is a fraction, not a percentage. A variance of 5 on a used amount
                    ' of 85 gives about 0.0588, not 5.88, so anything that shows it must scale or
                    ' format it. If Used is negative the sign flips: used -20 with nothing sold
                    ' gives a variance of -20 and a ratio of 1.
                    Return Me.Variance / Me.Used
                Else : Return 0
                End If
            End Get
        End Property

        ''' <summary>
        ''' Opening 50, purchase 30, closing 20, no transfers and waste 4 gives 50 + 30 - 20 - 4 =
        ''' 56.
        ''' </summary>
        Public ReadOnly Property UsedBEVERAGE As Decimal
            Get
                Return CalculateUsedAmount(Me.StockCountOpeningBEVERAGE, Me.StockCountClosingBEVERAGE, _
                        Me.PurchaseBEVERAGE, Me.TransferInBEVERAGE, Me.TransferOutBEVERAGE, Me.WastageBEVERAGE)
            End Get
        End Property

        ''' <summary>
        ''' VarianceBEVERAGE reads UsedBEVERAGE fresh on each call, so it reflects any beverage
        ''' setter called since the last read.
        ''' </summary>
        Public ReadOnly Property VarianceBEVERAGE As Decimal
            Get
                ' Used 56 and sold 50 gives a beverage variance of 6.
                Return Me.UsedBEVERAGE - Me.SoldBEVERAGE
            End Get
        End Property

        Public ReadOnly Property VariancePercentageBEVERAGE As Decimal
            Get
                ' With a variance of 6 on 56 used this returns about 0.107. With nothing used it
                ' returns 0 rather than dividing.
                If Not Me.UsedBEVERAGE = 0 Then
                    ' 6 / 56 has no finite decimal expansion, so Decimal division rounds the
                    ' quotient. An equality test against a typed-in value such as 0.107 will not
                    ' match.
                    Return Me.VarianceBEVERAGE / Me.UsedBEVERAGE
                Else : Return 0
                End If
            End Get
        End Property

        ''' <summary>
        ''' Opening 12.5, purchase 10, closing 8, transfer in 2, no transfer out and waste 1.5 gives
        ''' 15. Fractional counts carry through unrounded.
        ''' </summary>
        Public ReadOnly Property UsedBLENDEDBEVERAGEMIX As Decimal
            Get
                ' Decimal arithmetic makes 12.5 + 10 - 8 + 2 - 1.5 exactly 15. The zero variance
                ' in the example is therefore a true 0, not a tiny remainder.
                Return CalculateUsedAmount(Me.StockCountOpeningBLENDEDBEVERAGEMIX, Me.StockCountClosingBLENDEDBEVERAGEMIX, _
                        Me.PurchaseBLENDEDBEVERAGEMIX, Me.TransferInBLENDEDBEVERAGEMIX, Me.TransferOutBLENDEDBEVERAGEMIX, Me.WastageBLENDEDBEVERAGEMIX)
            End Get
        End Property

        Public ReadOnly Property VarianceBLENDEDBEVERAGEMIX As Decimal
            Get
                ' If 15 is used and 15 is sold the variance is exactly 0.
                Return Me.UsedBLENDEDBEVERAGEMIX - Me.SoldBLENDEDBEVERAGEMIX
            End Get
        End Property

        Public ReadOnly Property VariancePercentageBLENDEDBEVERAGEMIX As Decimal
            Get
                ' A zero variance returns 0 here, the same value the zero-usage guard returns, so
                ' the two cases cannot be told apart from this result.
                If Not Me.UsedBLENDEDBEVERAGEMIX = 0 Then
                    ' Only a nonzero UsedBLENDEDBEVERAGEMIX reaches this division. With 15 used
                    ' and 15 sold, it returns 0 from a real division rather than from the guard.
                    Return Me.VarianceBLENDEDBEVERAGEMIX / Me.UsedBLENDEDBEVERAGEMIX
                Else : Return 0
                End If
            End Get
        End Property

        ''' <summary>
        ''' A category with every amount zero, as on Empty, gives a used amount of 0.
        ''' </summary>
        Public ReadOnly Property UsedBREWING As Decimal
            Get
                ' Every input here is read through an Overridable brewing property. A derived
                ' class that overrides one of them changes UsedBREWING as well.
                Return CalculateUsedAmount(Me.StockCountOpeningBREWING, Me.StockCountClosingBREWING, _
                        Me.PurchaseBREWING, Me.TransferInBREWING, Me.TransferOutBREWING, Me.WastageBREWING)
            End Get
        End Property

        Public ReadOnly Property VarianceBREWING As Decimal
            Get
                ' With nothing used, the brewing variance is simply the negated sold figure.
                Return Me.UsedBREWING - Me.SoldBREWING
            End Get
        End Property

        Public ReadOnly Property VariancePercentageBREWING As Decimal
            Get
                ' The guard looks at the used amount only. A nonzero variance on zero usage still
                ' gives 0.
                If Not Me.UsedBREWING = 0 Then
                    ' With 8 used and 2 sold, this returns 6 / 8 = 0.75.
                    Return Me.VarianceBREWING / Me.UsedBREWING
                Else : Return 0
                End If
            End Get
        End Property

        ''' <summary>
        ''' Opening 200, purchase 150, closing 180, no transfers and waste 20 gives 200 + 150 - 180
        ''' - 20 = 150.
        ''' </summary>
        Public ReadOnly Property UsedFOOD As Decimal
            Get
                ' The food inputs are taken at read time. A food setter called between two reads
                ' of UsedFOOD changes the second result.
                Return CalculateUsedAmount(Me.StockCountOpeningFOOD, Me.StockCountClosingFOOD, _
                        Me.PurchaseFOOD, Me.TransferInFOOD, Me.TransferOutFOOD, Me.WastageFOOD)
            End Get
        End Property

        Public ReadOnly Property VarianceFOOD As Decimal
            Get
                ' Used 150 and sold 160 gives -10, meaning more food was sold than the counts
                ' account for.
                Return Me.UsedFOOD - Me.SoldFOOD
            End Get
        End Property

        Public ReadOnly Property VariancePercentageFOOD As Decimal
            Get
                ' A variance of -10 on 150 used returns about -0.0667. The sign follows the
                ' variance when usage is positive.
                If Not Me.UsedFOOD = 0 Then
                    Return Me.VarianceFOOD / Me.UsedFOOD
                Else : Return 0
                End If
            End Get
        End Property

        ''' <summary>
        ''' A closing count above the opening count with no purchase gives a negative used amount.
        ''' Opening 30 and closing 40 gives -10.
        ''' </summary>
        Public ReadOnly Property UsedPACKAGEDFOOD As Decimal
            Get
                ' Nothing in this class rejects negative counts, so they pass through here like
                ' any other value. Opening -5 with closing 0 and nothing else gives -5.
                Return CalculateUsedAmount(Me.StockCountOpeningPACKAGEDFOOD, Me.StockCountClosingPACKAGEDFOOD, _
                        Me.PurchasePACKAGEDFOOD, Me.TransferInPACKAGEDFOOD, Me.TransferOutPACKAGEDFOOD, Me.WastagePACKAGEDFOOD)
            End Get
        End Property

        Public ReadOnly Property VariancePACKAGEDFOOD As Decimal
            Get
                ' Used -10 with nothing sold gives a variance of -10.
                Return Me.UsedPACKAGEDFOOD - Me.SoldPACKAGEDFOOD
            End Get
        End Property

        Public ReadOnly Property VariancePercentagePACKAGEDFOOD As Decimal
            Get
                ' With both values at -10 the ratio is 1, the same as a category with positive
                ' usage and no sales.
                If Not Me.UsedPACKAGEDFOOD = 0 Then
                    ' Two negative operands give a positive result: a variance of -15 on -10 used
                    ' returns 1.5.
                    Return Me.VariancePACKAGEDFOOD / Me.UsedPACKAGEDFOOD
                Else : Return 0
                End If
            End Get
        End Property

        ''' <summary>
        ''' Opening 1000, purchase 500, closing 900, no transfers and no waste gives 600.
        ''' </summary>
        Public ReadOnly Property UsedPAPERPACKAGING As Decimal
            Get
                Return CalculateUsedAmount(Me.StockCountOpeningPAPERPACKAGING, Me.StockCountClosingPAPERPACKAGING, _
                        Me.PurchasePAPERPACKAGING, Me.TransferInPAPERPACKAGING, Me.TransferOutPAPERPACKAGING, Me.WastagePAPERPACKAGING)
            End Get
        End Property

        Public ReadOnly Property VariancePAPERPACKAGING As Decimal
            Get
                ' Used 600 and sold 590 gives a variance of 10.
                Return Me.UsedPAPERPACKAGING - Me.SoldPAPERPACKAGING
            End Get
        End Property

        Public ReadOnly Property VariancePercentagePAPERPACKAGING As Decimal
            Get
                ' A variance of 10 on 600 used returns about 0.0167, shown as roughly 1.67 percent
                ' once scaled.
                If Not Me.UsedPAPERPACKAGING = 0 Then
                    ' 10 / 600 does not terminate, so the value returned is Decimal's rounded form
                    ' of one sixtieth, not an exact fraction.
                    Return Me.VariancePAPERPACKAGING / Me.UsedPAPERPACKAGING
                Else : Return 0
                End If
            End Get
        End Property

        ''' <summary>
        ''' Opening 40, purchase 25, closing 30, transfer in 5, no transfer out and waste 2 gives 40
        ''' + 25 - 30 + 5 - 2 = 38.
        ''' </summary>
        Public ReadOnly Property UsedROASTEDCOFFEE As Decimal
            Get
                Return CalculateUsedAmount(Me.StockCountOpeningROASTEDCOFFEE, Me.StockCountClosingROASTEDCOFFEE, _
                        Me.PurchaseROASTEDCOFFEE, Me.TransferInROASTEDCOFFEE, Me.TransferOutROASTEDCOFFEE, Me.WastageROASTEDCOFFEE)
            End Get
        End Property

        Public ReadOnly Property VarianceROASTEDCOFFEE As Decimal
            Get
                ' Used 38 and sold 36 gives a roasted coffee variance of 2.
                Return Me.UsedROASTEDCOFFEE - Me.SoldROASTEDCOFFEE
            End Get
        End Property

        Public ReadOnly Property VariancePercentageROASTEDCOFFEE As Decimal
            Get
                ' A variance of 2 on 38 used returns about 0.0526.
                If Not Me.UsedROASTEDCOFFEE = 0 Then
                    ' When VarianceROASTEDCOFFEE is 0 but usage is not, the division itself
                    ' returns 0. The guard is not the only source of a 0 result.
                    Return Me.VarianceROASTEDCOFFEE / Me.UsedROASTEDCOFFEE
                Else : Return 0
                End If
            End Get
        End Property

        ''' <summary>
        ''' Opening and closing of 10 each, with no purchase, transfers or waste, gives a used
        ''' amount of 0.
        ''' </summary>
        Public ReadOnly Property UsedSERVEWARE As Decimal
            Get
                Return CalculateUsedAmount(Me.StockCountOpeningSERVEWARE, Me.StockCountClosingSERVEWARE, _
                        Me.PurchaseSERVEWARE, Me.TransferInSERVEWARE, Me.TransferOutSERVEWARE, Me.WastageSERVEWARE)
            End Get
        End Property

        Public ReadOnly Property VarianceSERVEWARE As Decimal
            Get
                ' With 0 used and 3 sold the serveware variance is -3.
                Return Me.UsedSERVEWARE - Me.SoldSERVEWARE
            End Get
        End Property

        Public ReadOnly Property VariancePercentageSERVEWARE As Decimal
            Get
                ' The guard tests the used amount, so a variance of -3 on zero usage still returns
                ' 0.
                If Not Me.UsedSERVEWARE = 0 Then
                    ' With usage -1 and 3 sold, the variance is -4 and this returns 4, a ratio
                    ' above 1.
                    Return Me.VarianceSERVEWARE / Me.UsedSERVEWARE
                Else : Return 0
                End If
            End Get
        End Property

        ''' <summary>
        ''' Opening 60, purchase 20, closing 50 and nothing else gives 30.
        ''' </summary>
        Public ReadOnly Property UsedSUPPLIES As Decimal
            Get
                Return CalculateUsedAmount(Me.StockCountOpeningSUPPLIES, Me.StockCountClosingSUPPLIES, _
                        Me.PurchaseSUPPLIES, Me.TransferInSUPPLIES, Me.TransferOutSUPPLIES, Me.WastageSUPPLIES)
            End Get
        End Property

        Public ReadOnly Property VarianceSUPPLIES As Decimal
            Get
                ' Used 30 with nothing sold leaves the whole 30 as variance.
                Return Me.UsedSUPPLIES - Me.SoldSUPPLIES
            End Get
        End Property

        Public ReadOnly Property VariancePercentageSUPPLIES As Decimal
            Get
                ' A variance equal to the used amount returns 1, and larger ratios are possible
                ' when sales are negative.
                If Not Me.UsedSUPPLIES = 0 Then
                    ' With 30 used and 40 sold, the variance is -10 and this returns about -0.333.
                    Return Me.VarianceSUPPLIES / Me.UsedSUPPLIES
                Else : Return 0
                End If
            End Get
        End Property

#End Region ' Public Properties

#Region " Private Methods "

        ''' <summary>
        ''' Every Used property passes the opening count, closing count, purchase, transfer in,
        ''' transfer out and wastage of one category, in this order. All six parameters are Decimal,
        ''' so two swapped arguments still compile and silently change the result. beginCount always
        ''' receives a StockCountOpening value here, never BeginStockCount.
        ''' </summary>
        Private Function CalculateUsedAmount(ByVal beginCount As Decimal, ByVal endCount As Decimal, ByVal purchase As Decimal, _
                                             ByVal transferIn As Decimal, ByVal transferOut As Decimal, ByVal waste As Decimal) As Decimal
            ' With opening 100, purchase 40, closing 60, transfer in 10, transfer out 0 and waste
            ' 5 this gives 100 + 40 - 60 + 10 + 0 - 5 = 85. The bracketed part is the stock that
            ' left between the two counts. Wastage is taken off before Variance sets the result
            ' against the sold figure. All terms are Decimal, so a total beyond the Decimal range
            ' throws OverflowException and does not wrap.
            Return (beginCount + purchase - endCount) + transferIn + transferOut - waste
        End Function

#End Region ' Private Methods

#Region " Public Methods "
#End Region ' Public Methods

#Region " Domain Properties "
        ''' <summary>
        ''' ReportLevel accepts any text, including String.Empty. This class holds no list of
        ''' allowed levels.
        ''' </summary>
        Public Overridable Property ReportLevel() As String
            Get
                Return _reportLevel
            End Get
            Set(ByVal Value As String)

                ' AndAlso binds tighter than OrElse, so this reads as three alternatives: old
                ' value Nothing and new value set, both set and different, or new value Nothing
                ' and old value set. The middle test calls Equals on the old value only after the
                ' first test has failed, so it never runs on a Nothing field. String.Equals is
                ' ordinal and case-sensitive, so "abc" to "ABC" counts as a change.
                If _reportLevel Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is Nothing AndAlso Not _reportLevel.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _reportLevel Is Nothing) Then
                    ' The field is written before _items is cleared and OnPropertyChanged runs.
                    ' Code reached from that call that reads ReportLevel gets the new string.
                    _reportLevel = Value
                    ' The cached dictionary is cleared before OnPropertyChanged runs.
                    ' Anything reached from that call that reads Items gets the new value.
                    _items = Nothing
                    OnPropertyChanged("ReportLevel")
                End If

            End Set
        End Property


        Public Overridable Property ReportLevelName() As String
            Get
                Return _reportLevelName
            End Get
            Set(ByVal Value As String)

                ' The same three-way Nothing-safe test as ReportLevel. Only a real change reaches
                ' OnPropertyChanged.
                If _reportLevelName Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is Nothing AndAlso Not _reportLevelName.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _reportLevelName Is Nothing) Then
                    ' String.Empty over Nothing satisfies the first test, so it is stored and
                    ' notified. That is how Empty's text values come to differ from those of a
                    ' parameterless object.
                    _reportLevelName = Value
                    _items = Nothing
                    OnPropertyChanged("ReportLevelName")
                End If

            End Set
        End Property


        Public Overridable Property Corporate() As String
            Get
                Return _corporate
            End Get
            Set(ByVal Value As String)

                ' Setting Nothing over a stored value counts as a change, and so does setting a
                ' value over Nothing.
                If _corporate Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is Nothing AndAlso Not _corporate.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _corporate Is Nothing) Then
                    ' A value that differs only by trailing spaces, such as "North " after
                    ' "North", counts as a change, because Equals does no trimming.
                    _corporate = Value
                    _items = Nothing
                    OnPropertyChanged("Corporate")
                End If

            End Set
        End Property


        Public Overridable Property Area() As String
            Get
                Return _area
            End Get
            Set(ByVal Value As String)

                ' Comparing with Equals on the stored string is only reached once both sides are
                ' known not to be Nothing.
                If _area Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is Nothing AndAlso Not _area.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _area Is Nothing) Then
                    ' Assigning the same Area again returns without clearing _items, so a cached
                    ' Items dictionary survives repeated identical writes.
                    _area = Value
                    _items = Nothing
                    OnPropertyChanged("Area")
                End If

            End Set
        End Property


        Public Overridable Property District() As String
            Get
                Return _district
            End Get
            Set(ByVal Value As String)

                ' An equal string, even from another instance, leaves the field and the cached
                ' Items untouched.
                If _district Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is Nothing AndAlso Not _district.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _district Is Nothing) Then
                    _district = Value
                    _items = Nothing
                    OnPropertyChanged("District")
                End If

            End Set
        End Property


        Public Overridable Property EntityId() As Long
            Get
                Return _entityId
            End Get
            Set(ByVal Value As Long)

                ' CObj boxes the Long, and a boxed value is never Nothing. So for this and every
                ' other value-type property only the middle test can be true, and the check comes
                ' down to Equals on the two values.
                If CObj(_entityId) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _entityId.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_entityId) Is Nothing) Then
                    ' Long.MinValue over a starting 0 counts as a change, so Empty's EntityId
                    ' assignment stores that value and notifies.
                    _entityId = Value
                    _items = Nothing
                    OnPropertyChanged("EntityId")
                End If

            End Set
        End Property


        Public Overridable Property Store() As String
            Get
                Return _store
            End Get
            Set(ByVal Value As String)

                ' Ordinal comparison means a change in case alone is treated as a new value.
                If _store Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is Nothing AndAlso Not _store.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _store Is Nothing) Then
                    _store = Value
                    _items = Nothing
                    OnPropertyChanged("Store")
                End If

            End Set
        End Property


        Public Overridable Property StoreNumber() As String
            Get
                Return _storeNumber
            End Get
            Set(ByVal Value As String)

                ' The store number is held as text, so "0012" and "12" are different values.
                If _storeNumber Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is Nothing AndAlso Not _storeNumber.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _storeNumber Is Nothing) Then
                    _storeNumber = Value
                    _items = Nothing
                    OnPropertyChanged("StoreNumber")
                End If

            End Set
        End Property


        Public Overridable Property AreaManager() As String
            Get
                Return _areaManager
            End Get
            Set(ByVal Value As String)

                ' As with the other text properties, a new value clears the Items cache before
                ' OnPropertyChanged.
                If _areaManager Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is Nothing AndAlso Not _areaManager.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _areaManager Is Nothing) Then
                    _areaManager = Value
                    _items = Nothing
                    OnPropertyChanged("AreaManager")
                End If

            End Set
        End Property


        Public Overridable Property StoreLevel() As Integer
            Get
                Return _storeLevel
            End Get
            Set(ByVal Value As Integer)

                ' Integer.Equals compares values, so assigning the current level again does
                ' nothing.
                If CObj(_storeLevel) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _storeLevel.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_storeLevel) Is Nothing) Then
                    ' No range check applies here. Negative levels and Integer.MinValue are stored
                    ' the same way as any other Integer.
                    _storeLevel = Value
                    _items = Nothing
                    OnPropertyChanged("StoreLevel")
                End If

            End Set
        End Property


        Public Overridable Property StoreDays() As Integer
            Get
                Return _storeDays
            End Get
            Set(ByVal Value As Integer)

                ' Setting Integer.MinValue over the starting 0 counts as a change, as Empty relies
                ' on.
                If CObj(_storeDays) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _storeDays.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_storeDays) Is Nothing) Then
                    _storeDays = Value
                    _items = Nothing
                    OnPropertyChanged("StoreDays")
                End If

            End Set
        End Property


        Public Overridable Property StoreClosedDays() As Integer
            Get
                Return _storeClosedDays
            End Get
            Set(ByVal Value As Integer)

                ' Same rule as StoreDays: only a different value reaches OnPropertyChanged.
                If CObj(_storeClosedDays) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _storeClosedDays.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_storeClosedDays) Is Nothing) Then
                    ' The closed-day count is never compared with StoreDays, so a value above
                    ' StoreDays is stored as given.
                    _storeClosedDays = Value
                    _items = Nothing
                    OnPropertyChanged("StoreClosedDays")
                End If

            End Set
        End Property


        Public Overridable Property StartDate() As Date
            Get
                Return _startDate
            End Get
            Set(ByVal Value As Date)

                ' DateTime.Equals compares ticks only and ignores Kind. Setting the same instant
                ' with another Kind does not count as a change, and the field keeps its old Kind.
                If CObj(_startDate) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _startDate.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_startDate) Is Nothing) Then
                    ' When the ticks differ, both the ticks and the Kind come from the new value
                    ' and replace the old ones.
                    _startDate = Value
                    _items = Nothing
                    OnPropertyChanged("StartDate")
                End If

            End Set
        End Property


        Public Overridable Property EndDate() As Date
            Get
                Return _endDate
            End Get
            Set(ByVal Value As Date)

                ' As with StartDate, a value equal in ticks but different in Kind is not stored.
                If CObj(_endDate) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _endDate.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_endDate) Is Nothing) Then
                    ' The EndDate and StartDate setters never read each other's field, so an end
                    ' date earlier than the start date is stored.
                    _endDate = Value
                    _items = Nothing
                    OnPropertyChanged("EndDate")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the BeginStockCount.
        ''' </summary>
        Public Overridable Property BeginStockCount() As Decimal
            Get
                Return _beginStockCount
            End Get
            Set(ByVal Value As Decimal)

                ' Decimal.Equals compares numeric value, not scale. Setting 1.00 over 1.0 is not a
                ' change: the field keeps 1.0 and OnPropertyChanged is not called.
                If CObj(_beginStockCount) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _beginStockCount.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_beginStockCount) Is Nothing) Then
                    _beginStockCount = Value
                    _items = Nothing
                    ' The notification goes out even though no calculated property reads
                    ' BeginStockCount. The change shows only in this property and, after a
                    ' rebuild, in Items.
                    OnPropertyChanged("BeginStockCount")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the StockCountOpening.
        ''' </summary>
        Public Overridable Property StockCountOpening() As Decimal
            Get
                Return _stockCountOpening
            End Get
            Set(ByVal Value As Decimal)

                ' Start from the CalculateUsedAmount example. An opening count of 110 instead of
                ' 100 raises Used from 85 to 95, and Variance against sold 80 from 5 to 15.
                If CObj(_stockCountOpening) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _stockCountOpening.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_stockCountOpening) Is Nothing) Then
                    _stockCountOpening = Value
                    ' OnPropertyChanged is called with this name only. Used, Variance and
                    ' VariancePercentage all change with the opening count, but no call names
                    ' them, because they are worked out on read and have nothing stored to
                    ' refresh.
                    _items = Nothing
                    OnPropertyChanged("StockCountOpening")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the StockCountClosing.
        ''' </summary>
        Public Overridable Property StockCountClosing() As Decimal
            Get
                Return _stockCountClosing
            End Get
            Set(ByVal Value As Decimal)

                ' A change here moves Used, and with it Variance and VariancePercentage, on their
                ' next read.
                If CObj(_stockCountClosing) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _stockCountClosing.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_stockCountClosing) Is Nothing) Then
                    ' In that example, raising closing from 60 to 65 lowers Used to 80. Against
                    ' sold 80, that gives Variance 0 and VariancePercentage 0.
                    _stockCountClosing = Value
                    _items = Nothing
                    OnPropertyChanged("StockCountClosing")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the Purchase.
        ''' </summary>
        Public Overridable Property Purchase() As Decimal
            Get
                Return _purchase
            End Get
            Set(ByVal Value As Decimal)

                ' Purchases add to Used, so a larger purchase with unchanged counts raises the
                ' variance.
                If CObj(_purchase) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _purchase.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_purchase) Is Nothing) Then
                    ' Raising purchase from 40 to 50 gives Used 95. With sold 80, Variance is 15,
                    ' a ratio of about 0.158.
                    _purchase = Value
                    _items = Nothing
                    OnPropertyChanged("Purchase")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the TransferIn.
        ''' </summary>
        Public Overridable Property TransferIn() As Decimal
            Get
                Return _transferIn
            End Get
            Set(ByVal Value As Decimal)

                ' Transfer in is added to Used on the next read.
                If CObj(_transferIn) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _transferIn.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_transferIn) Is Nothing) Then
                    ' Dropping transfer in from 10 to 0 gives Used 75 and Variance -5 against sold
                    ' 80.
                    _transferIn = Value
                    _items = Nothing
                    OnPropertyChanged("TransferIn")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the TransferOut.
        ''' </summary>
        Public Overridable Property TransferOut() As Decimal
            Get
                Return _transferOut
            End Get
            Set(ByVal Value As Decimal)

                ' Transfer out enters Used on the next read through CalculateUsedAmount.
                If CObj(_transferOut) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _transferOut.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_transferOut) Is Nothing) Then
                    ' With the other figures from the CalculateUsedAmount example, transfer out 3
                    ' reads back as Used 88, because that function adds its fifth argument.
                    _transferOut = Value
                    _items = Nothing
                    OnPropertyChanged("TransferOut")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the Wastage.
        ''' </summary>
        Public Overridable Property Wastage() As Decimal
            Get
                Return _wastage
            End Get
            Set(ByVal Value As Decimal)

                ' Wastage is taken off Used, so more waste lowers the variance.
                If CObj(_wastage) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _wastage.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_wastage) Is Nothing) Then
                    ' Raising wastage from 5 to 10 gives Used 80, which matches sold 80 for a
                    ' Variance of 0.
                    _wastage = Value
                    _items = Nothing
                    OnPropertyChanged("Wastage")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the Sold.
        ''' </summary>
        Public Overridable Property Sold() As Decimal
            Get
                Return _sold
            End Get
            Set(ByVal Value As Decimal)

                ' In the CalculateUsedAmount example, raising sold from 80 to 85 makes Variance
                ' and VariancePercentage 0 while Used stays 85.
                If CObj(_sold) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _sold.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_sold) Is Nothing) Then
                    _sold = Value
                    ' Changing the sold figure moves Variance and VariancePercentage but not Used.
                    ' As with the stock fields, only this property's own name is passed to
                    ' OnPropertyChanged.
                    _items = Nothing
                    OnPropertyChanged("Sold")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the StockCountOpeningBEVERAGE.
        ''' </summary>
        Public Overridable Property StockCountOpeningBEVERAGE() As Decimal
            Get
                Return _stockCountOpeningBEVERAGE
            End Get
            Set(ByVal Value As Decimal)

                ' Same value-type rule as the overall counts: only Decimal.Equals decides whether
                ' anything happens.
                If CObj(_stockCountOpeningBEVERAGE) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _stockCountOpeningBEVERAGE.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_stockCountOpeningBEVERAGE) Is Nothing) Then
                    ' In the UsedBEVERAGE example, raising the opening count from 50 to 55 lifts
                    ' UsedBEVERAGE to 61 and VarianceBEVERAGE to 11 on their next reads. Nothing
                    ' is stored for them, so nothing else needs updating here.
                    _stockCountOpeningBEVERAGE = Value
                    _items = Nothing
                    OnPropertyChanged("StockCountOpeningBEVERAGE")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the StockCountClosingBEVERAGE.
        ''' </summary>
        Public Overridable Property StockCountClosingBEVERAGE() As Decimal
            Get
                Return _stockCountClosingBEVERAGE
            End Get
            Set(ByVal Value As Decimal)

                ' The closing count is subtracted in CalculateUsedAmount, so it moves the result
                ' the opposite way from the opening count. Raising closing from 20 to 26 in the
                ' UsedBEVERAGE example drops the used amount from 56 to 50 and the variance from 6
                ' to 0.
                If CObj(_stockCountClosingBEVERAGE) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _stockCountClosingBEVERAGE.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_stockCountClosingBEVERAGE) Is Nothing) Then
                    _stockCountClosingBEVERAGE = Value
                    _items = Nothing
                    OnPropertyChanged("StockCountClosingBEVERAGE")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the PurchaseBEVERAGE.
        ''' </summary>
        Public Overridable Property PurchaseBEVERAGE() As Decimal
            Get
                Return _purchaseBEVERAGE
            End Get
            Set(ByVal Value As Decimal)

                ' Purchases add one for one. Raising purchase from 30 to 40 in the UsedBEVERAGE
                ' example gives a used amount of 66 and a variance of 16 against sold 50.
                If CObj(_purchaseBEVERAGE) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _purchaseBEVERAGE.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_purchaseBEVERAGE) Is Nothing) Then
                    _purchaseBEVERAGE = Value
                    _items = Nothing
                    OnPropertyChanged("PurchaseBEVERAGE")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the TransferInBEVERAGE.
        ''' </summary>
        Public Overridable Property TransferInBEVERAGE() As Decimal
            Get
                Return _transferInBEVERAGE
            End Get
            Set(ByVal Value As Decimal)

                ' Transfer in is added after the bracketed term. A beverage transfer in of 3 on
                ' the UsedBEVERAGE example gives 59.
                If CObj(_transferInBEVERAGE) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _transferInBEVERAGE.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_transferInBEVERAGE) Is Nothing) Then
                    _transferInBEVERAGE = Value
                    _items = Nothing
                    OnPropertyChanged("TransferInBEVERAGE")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the TransferOutBEVERAGE.
        ''' </summary>
        Public Overridable Property TransferOutBEVERAGE() As Decimal
            Get
                Return _transferOutBEVERAGE
            End Get
            Set(ByVal Value As Decimal)

                If CObj(_transferOutBEVERAGE) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _transferOutBEVERAGE.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_transferOutBEVERAGE) Is Nothing) Then
                    _transferOutBEVERAGE = Value
                    _items = Nothing
                    OnPropertyChanged("TransferOutBEVERAGE")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the WastageBEVERAGE.
        ''' </summary>
        Public Overridable Property WastageBEVERAGE() As Decimal
            Get
                Return _wastageBEVERAGE
            End Get
            Set(ByVal Value As Decimal)

                ' Waste is taken off last. Raising beverage wastage from 4 to 10 lowers
                ' UsedBEVERAGE from 56 to 50. Against sold 50, VarianceBEVERAGE becomes 0 and
                ' VariancePercentageBEVERAGE is 0 from a real division, not from the guard.
                If CObj(_wastageBEVERAGE) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _wastageBEVERAGE.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_wastageBEVERAGE) Is Nothing) Then
                    _wastageBEVERAGE = Value
                    _items = Nothing
                    OnPropertyChanged("WastageBEVERAGE")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the SoldBEVERAGE.
        ''' </summary>
        Public Overridable Property SoldBEVERAGE() As Decimal
            Get
                Return _soldBEVERAGE
            End Get
            Set(ByVal Value As Decimal)

                ' SoldBEVERAGE is not an input to UsedBEVERAGE; it feeds only VarianceBEVERAGE.
                ' Raising sold from 50 to 56 makes the variance 0 while the used amount stays 56.
                If CObj(_soldBEVERAGE) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _soldBEVERAGE.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_soldBEVERAGE) Is Nothing) Then
                    _soldBEVERAGE = Value
                    _items = Nothing
                    OnPropertyChanged("SoldBEVERAGE")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the StockCountOpeningBLENDEDBEVERAGEMIX.
        ''' </summary>
        Public Overridable Property StockCountOpeningBLENDEDBEVERAGEMIX() As Decimal
            Get
                Return _stockCountOpeningBLENDEDBEVERAGEMIX
            End Get
            Set(ByVal Value As Decimal)

                ' Fractional values compare by value through Decimal.Equals, so setting 12.50 over
                ' 12.5 is not a change and the Items cache survives.
                If CObj(_stockCountOpeningBLENDEDBEVERAGEMIX) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _stockCountOpeningBLENDEDBEVERAGEMIX.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_stockCountOpeningBLENDEDBEVERAGEMIX) Is Nothing) Then
                    _stockCountOpeningBLENDEDBEVERAGEMIX = Value
                    _items = Nothing
                    OnPropertyChanged("StockCountOpeningBLENDEDBEVERAGEMIX")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the StockCountClosingBLENDEDBEVERAGEMIX.
        ''' </summary>
        Public Overridable Property StockCountClosingBLENDEDBEVERAGEMIX() As Decimal
            Get
                Return _stockCountClosingBLENDEDBEVERAGEMIX
            End Get
            Set(ByVal Value As Decimal)

                ' A closing count of 9 instead of 8 in the UsedBLENDEDBEVERAGEMIX example gives
                ' 14. With 15 sold, the variance becomes -1.
                If CObj(_stockCountClosingBLENDEDBEVERAGEMIX) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _stockCountClosingBLENDEDBEVERAGEMIX.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_stockCountClosingBLENDEDBEVERAGEMIX) Is Nothing) Then
                    _stockCountClosingBLENDEDBEVERAGEMIX = Value
                    _items = Nothing
                    OnPropertyChanged("StockCountClosingBLENDEDBEVERAGEMIX")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the PurchaseBLENDEDBEVERAGEMIX.
        ''' </summary>
        Public Overridable Property PurchaseBLENDEDBEVERAGEMIX() As Decimal
            Get
                Return _purchaseBLENDEDBEVERAGEMIX
            End Get
            Set(ByVal Value As Decimal)

                ' Purchase 10.75 instead of 10 gives a used amount of 15.75. With 15 sold, the
                ' variance is 0.75 and the ratio about 0.0476.
                If CObj(_purchaseBLENDEDBEVERAGEMIX) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _purchaseBLENDEDBEVERAGEMIX.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_purchaseBLENDEDBEVERAGEMIX) Is Nothing) Then
                    _purchaseBLENDEDBEVERAGEMIX = Value
                    _items = Nothing
                    OnPropertyChanged("PurchaseBLENDEDBEVERAGEMIX")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the TransferInBLENDEDBEVERAGEMIX.
        ''' </summary>
        Public Overridable Property TransferInBLENDEDBEVERAGEMIX() As Decimal
            Get
                Return _transferInBLENDEDBEVERAGEMIX
            End Get
            Set(ByVal Value As Decimal)

                ' Dropping the transfer in from 2 to 0 in the blended mix example takes
                ' UsedBLENDEDBEVERAGEMIX from 15 to 13. With 15 sold, the variance is then -2.
                If CObj(_transferInBLENDEDBEVERAGEMIX) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _transferInBLENDEDBEVERAGEMIX.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_transferInBLENDEDBEVERAGEMIX) Is Nothing) Then
                    _transferInBLENDEDBEVERAGEMIX = Value
                    _items = Nothing
                    OnPropertyChanged("TransferInBLENDEDBEVERAGEMIX")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the TransferOutBLENDEDBEVERAGEMIX.
        ''' </summary>
        Public Overridable Property TransferOutBLENDEDBEVERAGEMIX() As Decimal
            Get
                Return _transferOutBLENDEDBEVERAGEMIX
            End Get
            Set(ByVal Value As Decimal)

                ' The three statements below sit inside the If. Writing the same transfer out
                ' again raises no notification and keeps the cached Items dictionary.
                If CObj(_transferOutBLENDEDBEVERAGEMIX) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _transferOutBLENDEDBEVERAGEMIX.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_transferOutBLENDEDBEVERAGEMIX) Is Nothing) Then
                    _transferOutBLENDEDBEVERAGEMIX = Value
                    _items = Nothing
                    OnPropertyChanged("TransferOutBLENDEDBEVERAGEMIX")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the WastageBLENDEDBEVERAGEMIX.
        ''' </summary>
        Public Overridable Property WastageBLENDEDBEVERAGEMIX() As Decimal
            Get
                Return _wastageBLENDEDBEVERAGEMIX
            End Get
            Set(ByVal Value As Decimal)

                ' Raising wastage from 1.5 to 2.5 takes the blended mix used amount from 15 to 14.
                If CObj(_wastageBLENDEDBEVERAGEMIX) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _wastageBLENDEDBEVERAGEMIX.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_wastageBLENDEDBEVERAGEMIX) Is Nothing) Then
                    _wastageBLENDEDBEVERAGEMIX = Value
                    _items = Nothing
                    OnPropertyChanged("WastageBLENDEDBEVERAGEMIX")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the SoldBLENDEDBEVERAGEMIX.
        ''' </summary>
        Public Overridable Property SoldBLENDEDBEVERAGEMIX() As Decimal
            Get
                Return _soldBLENDEDBEVERAGEMIX
            End Get
            Set(ByVal Value As Decimal)

                ' With 15 used, a sold figure of 12 gives a variance of 3 and a ratio of 0.2.
                If CObj(_soldBLENDEDBEVERAGEMIX) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _soldBLENDEDBEVERAGEMIX.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_soldBLENDEDBEVERAGEMIX) Is Nothing) Then
                    _soldBLENDEDBEVERAGEMIX = Value
                    _items = Nothing
                    OnPropertyChanged("SoldBLENDEDBEVERAGEMIX")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the StockCountOpeningBREWING.
        ''' </summary>
        Public Overridable Property StockCountOpeningBREWING() As Decimal
            Get
                Return _stockCountOpeningBREWING
            End Get
            Set(ByVal Value As Decimal)

                ' On an all-zero brewing block, an opening count of 8 alone gives UsedBREWING 8.
                ' VarianceBREWING is then 8 and VariancePercentageBREWING is 1 until a sold figure
                ' is set.
                If CObj(_stockCountOpeningBREWING) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _stockCountOpeningBREWING.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_stockCountOpeningBREWING) Is Nothing) Then
                    _stockCountOpeningBREWING = Value
                    _items = Nothing
                    OnPropertyChanged("StockCountOpeningBREWING")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the StockCountClosingBREWING.
        ''' </summary>
        Public Overridable Property StockCountClosingBREWING() As Decimal
            Get
                Return _stockCountClosingBREWING
            End Get
            Set(ByVal Value As Decimal)

                ' A closing count alone, with everything else zero, makes UsedBREWING negative:
                ' closing 5 gives -5.
                If CObj(_stockCountClosingBREWING) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _stockCountClosingBREWING.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_stockCountClosingBREWING) Is Nothing) Then
                    _stockCountClosingBREWING = Value
                    _items = Nothing
                    OnPropertyChanged("StockCountClosingBREWING")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the PurchaseBREWING.
        ''' </summary>
        Public Overridable Property PurchaseBREWING() As Decimal
            Get
                Return _purchaseBREWING
            End Get
            Set(ByVal Value As Decimal)

                ' Opening 8, purchase 4 and closing 10 give UsedBREWING 8 + 4 - 10 = 2.
                If CObj(_purchaseBREWING) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _purchaseBREWING.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_purchaseBREWING) Is Nothing) Then
                    _purchaseBREWING = Value
                    _items = Nothing
                    OnPropertyChanged("PurchaseBREWING")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the TransferInBREWING.
        ''' </summary>
        Public Overridable Property TransferInBREWING() As Decimal
            Get
                Return _transferInBREWING
            End Get
            Set(ByVal Value As Decimal)

                ' A transfer in on an otherwise zero brewing block moves UsedBREWING from 0 to
                ' that amount. That also takes VariancePercentageBREWING off its guard branch.
                If CObj(_transferInBREWING) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _transferInBREWING.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_transferInBREWING) Is Nothing) Then
                    _transferInBREWING = Value
                    _items = Nothing
                    OnPropertyChanged("TransferInBREWING")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the TransferOutBREWING.
        ''' </summary>
        Public Overridable Property TransferOutBREWING() As Decimal
            Get
                Return _transferOutBREWING
            End Get
            Set(ByVal Value As Decimal)

                If CObj(_transferOutBREWING) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _transferOutBREWING.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_transferOutBREWING) Is Nothing) Then
                    _transferOutBREWING = Value
                    _items = Nothing
                    ' The name is a string literal and nothing ties it to the property at compile
                    ' time. Renaming TransferOutBREWING means updating this text by hand.
                    OnPropertyChanged("TransferOutBREWING")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the WastageBREWING.
        ''' </summary>
        Public Overridable Property WastageBREWING() As Decimal
            Get
                Return _wastageBREWING
            End Get
            Set(ByVal Value As Decimal)

                ' Waste on an otherwise zero brewing block gives a negative used amount: wastage 2
                ' gives UsedBREWING -2.
                If CObj(_wastageBREWING) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _wastageBREWING.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_wastageBREWING) Is Nothing) Then
                    _wastageBREWING = Value
                    _items = Nothing
                    OnPropertyChanged("WastageBREWING")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the SoldBREWING.
        ''' </summary>
        Public Overridable Property SoldBREWING() As Decimal
            Get
                Return _soldBREWING
            End Get
            Set(ByVal Value As Decimal)

                ' After opening 8 alone, sold 2 gives a brewing variance of 6 and a ratio of 0.75.
                If CObj(_soldBREWING) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _soldBREWING.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_soldBREWING) Is Nothing) Then
                    _soldBREWING = Value
                    _items = Nothing
                    OnPropertyChanged("SoldBREWING")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the StockCountOpeningFOOD.
        ''' </summary>
        Public Overridable Property StockCountOpeningFOOD() As Decimal
            Get
                Return _stockCountOpeningFOOD
            End Get
            Set(ByVal Value As Decimal)

                ' Raising opening from 200 to 215 in the UsedFOOD example gives a used amount of
                ' 165. With 160 sold, the variance is 5.
                If CObj(_stockCountOpeningFOOD) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _stockCountOpeningFOOD.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_stockCountOpeningFOOD) Is Nothing) Then
                    _stockCountOpeningFOOD = Value
                    _items = Nothing
                    OnPropertyChanged("StockCountOpeningFOOD")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the StockCountClosingFOOD.
        ''' </summary>
        Public Overridable Property StockCountClosingFOOD() As Decimal
            Get
                Return _stockCountClosingFOOD
            End Get
            Set(ByVal Value As Decimal)

                ' Cutting closing from 180 to 170 gives UsedFOOD 160, which matches 160 sold.
                ' VarianceFOOD and VariancePercentageFOOD both read 0.
                If CObj(_stockCountClosingFOOD) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _stockCountClosingFOOD.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_stockCountClosingFOOD) Is Nothing) Then
                    _stockCountClosingFOOD = Value
                    _items = Nothing
                    OnPropertyChanged("StockCountClosingFOOD")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the PurchaseFOOD.
        ''' </summary>
        Public Overridable Property PurchaseFOOD() As Decimal
            Get
                Return _purchaseFOOD
            End Get
            Set(ByVal Value As Decimal)

                ' Raising food purchase from 150 to 170 gives UsedFOOD 170 and a variance of 10
                ' against 160 sold, a ratio of about 0.0588.
                If CObj(_purchaseFOOD) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _purchaseFOOD.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_purchaseFOOD) Is Nothing) Then
                    _purchaseFOOD = Value
                    _items = Nothing
                    OnPropertyChanged("PurchaseFOOD")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the TransferInFOOD.
        ''' </summary>
        Public Overridable Property TransferInFOOD() As Decimal
            Get
                Return _transferInFOOD
            End Get
            Set(ByVal Value As Decimal)

                ' A food transfer in of 10 on the UsedFOOD example gives 160, leaving no variance
                ' against 160 sold.
                If CObj(_transferInFOOD) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _transferInFOOD.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_transferInFOOD) Is Nothing) Then
                    _transferInFOOD = Value
                    _items = Nothing
                    OnPropertyChanged("TransferInFOOD")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the TransferOutFOOD.
        ''' </summary>
        Public Overridable Property TransferOutFOOD() As Decimal
            Get
                Return _transferOutFOOD
            End Get
            Set(ByVal Value As Decimal)

                If CObj(_transferOutFOOD) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _transferOutFOOD.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_transferOutFOOD) Is Nothing) Then
                    _transferOutFOOD = Value
                    ' Clearing _items means the next Items read rebuilds every entry, not just
                    ' this one. Several setter calls in a row therefore cost a single rebuild, on
                    ' the first read after them.
                    _items = Nothing
                    OnPropertyChanged("TransferOutFOOD")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the WastageFOOD.
        ''' </summary>
        Public Overridable Property WastageFOOD() As Decimal
            Get
                Return _wastageFOOD
            End Get
            Set(ByVal Value As Decimal)

                ' Cutting food wastage from 20 to 10 gives UsedFOOD 160. Waste and the closing
                ' count are the two inputs subtracted in CalculateUsedAmount.
                If CObj(_wastageFOOD) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _wastageFOOD.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_wastageFOOD) Is Nothing) Then
                    _wastageFOOD = Value
                    _items = Nothing
                    OnPropertyChanged("WastageFOOD")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the SoldFOOD.
        ''' </summary>
        Public Overridable Property SoldFOOD() As Decimal
            Get
                Return _soldFOOD
            End Get
            Set(ByVal Value As Decimal)

                ' Cutting food sold from 160 to 150 brings VarianceFOOD to 0 without touching
                ' UsedFOOD.
                If CObj(_soldFOOD) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _soldFOOD.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_soldFOOD) Is Nothing) Then
                    _soldFOOD = Value
                    _items = Nothing
                    OnPropertyChanged("SoldFOOD")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the StockCountOpeningPACKAGEDFOOD.
        ''' </summary>
        Public Overridable Property StockCountOpeningPACKAGEDFOOD() As Decimal
            Get
                Return _stockCountOpeningPACKAGEDFOOD
            End Get
            Set(ByVal Value As Decimal)

                ' Raising opening from 30 to 45 in the UsedPACKAGEDFOOD example turns the used
                ' amount positive, at 5.
                If CObj(_stockCountOpeningPACKAGEDFOOD) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _stockCountOpeningPACKAGEDFOOD.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_stockCountOpeningPACKAGEDFOOD) Is Nothing) Then
                    _stockCountOpeningPACKAGEDFOOD = Value
                    _items = Nothing
                    OnPropertyChanged("StockCountOpeningPACKAGEDFOOD")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the StockCountClosingPACKAGEDFOOD.
        ''' </summary>
        Public Overridable Property StockCountClosingPACKAGEDFOOD() As Decimal
            Get
                Return _stockCountClosingPACKAGEDFOOD
            End Get
            Set(ByVal Value As Decimal)

                ' Cutting closing from 40 to 30 makes UsedPACKAGEDFOOD 0.
                ' VariancePercentagePACKAGEDFOOD then returns 0 from its guard, even with a sold
                ' figure set.
                If CObj(_stockCountClosingPACKAGEDFOOD) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _stockCountClosingPACKAGEDFOOD.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_stockCountClosingPACKAGEDFOOD) Is Nothing) Then
                    _stockCountClosingPACKAGEDFOOD = Value
                    _items = Nothing
                    OnPropertyChanged("StockCountClosingPACKAGEDFOOD")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the PurchasePACKAGEDFOOD.
        ''' </summary>
        Public Overridable Property PurchasePACKAGEDFOOD() As Decimal
            Get
                Return _purchasePACKAGEDFOOD
            End Get
            Set(ByVal Value As Decimal)

                ' A purchase of 25 in the UsedPACKAGEDFOOD example gives 30 + 25 - 40 = 15 used.
                If CObj(_purchasePACKAGEDFOOD) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _purchasePACKAGEDFOOD.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_purchasePACKAGEDFOOD) Is Nothing) Then
                    _purchasePACKAGEDFOOD = Value
                    _items = Nothing
                    OnPropertyChanged("PurchasePACKAGEDFOOD")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the TransferInPACKAGEDFOOD.
        ''' </summary>
        Public Overridable Property TransferInPACKAGEDFOOD() As Decimal
            Get
                Return _transferInPACKAGEDFOOD
            End Get
            Set(ByVal Value As Decimal)

                ' A transfer in of 4 on the example moves UsedPACKAGEDFOOD from -10 to -6.
                If CObj(_transferInPACKAGEDFOOD) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _transferInPACKAGEDFOOD.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_transferInPACKAGEDFOOD) Is Nothing) Then
                    _transferInPACKAGEDFOOD = Value
                    _items = Nothing
                    OnPropertyChanged("TransferInPACKAGEDFOOD")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the TransferOutPACKAGEDFOOD.
        ''' </summary>
        Public Overridable Property TransferOutPACKAGEDFOOD() As Decimal
            Get
                Return _transferOutPACKAGEDFOOD
            End Get
            Set(ByVal Value As Decimal)

                If CObj(_transferOutPACKAGEDFOOD) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _transferOutPACKAGEDFOOD.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_transferOutPACKAGEDFOOD) Is Nothing) Then
                    _transferOutPACKAGEDFOOD = Value
                    _items = Nothing
                    OnPropertyChanged("TransferOutPACKAGEDFOOD")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the WastagePACKAGEDFOOD.
        ''' </summary>
        Public Overridable Property WastagePACKAGEDFOOD() As Decimal
            Get
                Return _wastagePACKAGEDFOOD
            End Get
            Set(ByVal Value As Decimal)

                ' Waste of 2 on the example takes the used amount from -10 down to -12.
                If CObj(_wastagePACKAGEDFOOD) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _wastagePACKAGEDFOOD.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_wastagePACKAGEDFOOD) Is Nothing) Then
                    _wastagePACKAGEDFOOD = Value
                    _items = Nothing
                    OnPropertyChanged("WastagePACKAGEDFOOD")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the SoldPACKAGEDFOOD.
        ''' </summary>
        Public Overridable Property SoldPACKAGEDFOOD() As Decimal
            Get
                Return _soldPACKAGEDFOOD
            End Get
            Set(ByVal Value As Decimal)

                ' With UsedPACKAGEDFOOD at -10, sold 5 gives a variance of -15 and a ratio of 1.5,
                ' since two negatives divide to a positive.
                If CObj(_soldPACKAGEDFOOD) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _soldPACKAGEDFOOD.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_soldPACKAGEDFOOD) Is Nothing) Then
                    _soldPACKAGEDFOOD = Value
                    _items = Nothing
                    OnPropertyChanged("SoldPACKAGEDFOOD")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the StockCountOpeningPAPERPACKAGING.
        ''' </summary>
        Public Overridable Property StockCountOpeningPAPERPACKAGING() As Decimal
            Get
                Return _stockCountOpeningPAPERPACKAGING
            End Get
            Set(ByVal Value As Decimal)

                ' Raising opening from 1000 to 1010 gives UsedPAPERPACKAGING 610 and a variance of
                ' 20 against 590 sold.
                If CObj(_stockCountOpeningPAPERPACKAGING) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _stockCountOpeningPAPERPACKAGING.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_stockCountOpeningPAPERPACKAGING) Is Nothing) Then
                    _stockCountOpeningPAPERPACKAGING = Value
                    _items = Nothing
                    OnPropertyChanged("StockCountOpeningPAPERPACKAGING")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the StockCountClosingPAPERPACKAGING.
        ''' </summary>
        Public Overridable Property StockCountClosingPAPERPACKAGING() As Decimal
            Get
                Return _stockCountClosingPAPERPACKAGING
            End Get
            Set(ByVal Value As Decimal)

                ' Raising closing from 900 to 910 gives 590 used, which matches 590 sold for a
                ' variance of 0.
                If CObj(_stockCountClosingPAPERPACKAGING) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _stockCountClosingPAPERPACKAGING.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_stockCountClosingPAPERPACKAGING) Is Nothing) Then
                    _stockCountClosingPAPERPACKAGING = Value
                    _items = Nothing
                    OnPropertyChanged("StockCountClosingPAPERPACKAGING")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the PurchasePAPERPACKAGING.
        ''' </summary>
        Public Overridable Property PurchasePAPERPACKAGING() As Decimal
            Get
                Return _purchasePAPERPACKAGING
            End Get
            Set(ByVal Value As Decimal)

                ' Cutting purchase from 500 to 480 gives 580 used. With 590 sold, the variance is
                ' -10, a ratio of about -0.0172.
                If CObj(_purchasePAPERPACKAGING) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _purchasePAPERPACKAGING.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_purchasePAPERPACKAGING) Is Nothing) Then
                    _purchasePAPERPACKAGING = Value
                    _items = Nothing
                    OnPropertyChanged("PurchasePAPERPACKAGING")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the TransferInPAPERPACKAGING.
        ''' </summary>
        Public Overridable Property TransferInPAPERPACKAGING() As Decimal
            Get
                Return _transferInPAPERPACKAGING
            End Get
            Set(ByVal Value As Decimal)

                ' A paper transfer in of 15 gives 615 used and a variance of 25 against 590 sold.
                If CObj(_transferInPAPERPACKAGING) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _transferInPAPERPACKAGING.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_transferInPAPERPACKAGING) Is Nothing) Then
                    _transferInPAPERPACKAGING = Value
                    _items = Nothing
                    OnPropertyChanged("TransferInPAPERPACKAGING")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the TransferOutPAPERPACKAGING.
        ''' </summary>
        Public Overridable Property TransferOutPAPERPACKAGING() As Decimal
            Get
                Return _transferOutPAPERPACKAGING
            End Get
            Set(ByVal Value As Decimal)

                If CObj(_transferOutPAPERPACKAGING) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _transferOutPAPERPACKAGING.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_transferOutPAPERPACKAGING) Is Nothing) Then
                    _transferOutPAPERPACKAGING = Value
                    _items = Nothing
                    OnPropertyChanged("TransferOutPAPERPACKAGING")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the WastagePAPERPACKAGING.
        ''' </summary>
        Public Overridable Property WastagePAPERPACKAGING() As Decimal
            Get
                Return _wastagePAPERPACKAGING
            End Get
            Set(ByVal Value As Decimal)

                ' A paper wastage of 10 takes the used amount to 590 and the variance to 0.
                If CObj(_wastagePAPERPACKAGING) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _wastagePAPERPACKAGING.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_wastagePAPERPACKAGING) Is Nothing) Then
                    _wastagePAPERPACKAGING = Value
                    _items = Nothing
                    OnPropertyChanged("WastagePAPERPACKAGING")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the SoldPAPERPACKAGING.
        ''' </summary>
        Public Overridable Property SoldPAPERPACKAGING() As Decimal
            Get
                Return _soldPAPERPACKAGING
            End Get
            Set(ByVal Value As Decimal)

                ' Raising sold from 590 to 600 makes the variance 0, while the used amount stays
                ' 600.
                If CObj(_soldPAPERPACKAGING) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _soldPAPERPACKAGING.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_soldPAPERPACKAGING) Is Nothing) Then
                    _soldPAPERPACKAGING = Value
                    _items = Nothing
                    OnPropertyChanged("SoldPAPERPACKAGING")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the StockCountOpeningROASTEDCOFFEE.
        ''' </summary>
        Public Overridable Property StockCountOpeningROASTEDCOFFEE() As Decimal
            Get
                Return _stockCountOpeningROASTEDCOFFEE
            End Get
            Set(ByVal Value As Decimal)

                ' Cutting opening from 40 to 35 gives UsedROASTEDCOFFEE 33. With 36 sold, the
                ' variance is -3.
                If CObj(_stockCountOpeningROASTEDCOFFEE) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _stockCountOpeningROASTEDCOFFEE.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_stockCountOpeningROASTEDCOFFEE) Is Nothing) Then
                    _stockCountOpeningROASTEDCOFFEE = Value
                    _items = Nothing
                    OnPropertyChanged("StockCountOpeningROASTEDCOFFEE")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the StockCountClosingROASTEDCOFFEE.
        ''' </summary>
        Public Overridable Property StockCountClosingROASTEDCOFFEE() As Decimal
            Get
                Return _stockCountClosingROASTEDCOFFEE
            End Get
            Set(ByVal Value As Decimal)

                ' Raising closing from 30 to 32 gives 36 used, which matches 36 sold.
                If CObj(_stockCountClosingROASTEDCOFFEE) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _stockCountClosingROASTEDCOFFEE.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_stockCountClosingROASTEDCOFFEE) Is Nothing) Then
                    _stockCountClosingROASTEDCOFFEE = Value
                    _items = Nothing
                    OnPropertyChanged("StockCountClosingROASTEDCOFFEE")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the PurchaseROASTEDCOFFEE.
        ''' </summary>
        Public Overridable Property PurchaseROASTEDCOFFEE() As Decimal
            Get
                Return _purchaseROASTEDCOFFEE
            End Get
            Set(ByVal Value As Decimal)

                ' Raising purchase from 25 to 27 gives 40 used and a variance of 4, a ratio of
                ' 0.1.
                If CObj(_purchaseROASTEDCOFFEE) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _purchaseROASTEDCOFFEE.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_purchaseROASTEDCOFFEE) Is Nothing) Then
                    _purchaseROASTEDCOFFEE = Value
                    _items = Nothing
                    OnPropertyChanged("PurchaseROASTEDCOFFEE")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the TransferInROASTEDCOFFEE.
        ''' </summary>
        Public Overridable Property TransferInROASTEDCOFFEE() As Decimal
            Get
                Return _transferInROASTEDCOFFEE
            End Get
            Set(ByVal Value As Decimal)

                ' Dropping transfer in from 5 to 0 gives 33 used.
                If CObj(_transferInROASTEDCOFFEE) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _transferInROASTEDCOFFEE.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_transferInROASTEDCOFFEE) Is Nothing) Then
                    _transferInROASTEDCOFFEE = Value
                    _items = Nothing
                    OnPropertyChanged("TransferInROASTEDCOFFEE")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the TransferOutROASTEDCOFFEE.
        ''' </summary>
        Public Overridable Property TransferOutROASTEDCOFFEE() As Decimal
            Get
                Return _transferOutROASTEDCOFFEE
            End Get
            Set(ByVal Value As Decimal)

                If CObj(_transferOutROASTEDCOFFEE) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _transferOutROASTEDCOFFEE.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_transferOutROASTEDCOFFEE) Is Nothing) Then
                    _transferOutROASTEDCOFFEE = Value
                    _items = Nothing
                    OnPropertyChanged("TransferOutROASTEDCOFFEE")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the WastageROASTEDCOFFEE.
        ''' </summary>
        Public Overridable Property WastageROASTEDCOFFEE() As Decimal
            Get
                Return _wastageROASTEDCOFFEE
            End Get
            Set(ByVal Value As Decimal)

                ' Raising waste from 2 to 4 gives 36 used and no variance against 36 sold.
                If CObj(_wastageROASTEDCOFFEE) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _wastageROASTEDCOFFEE.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_wastageROASTEDCOFFEE) Is Nothing) Then
                    _wastageROASTEDCOFFEE = Value
                    _items = Nothing
                    OnPropertyChanged("WastageROASTEDCOFFEE")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the SoldROASTEDCOFFEE.
        ''' </summary>
        Public Overridable Property SoldROASTEDCOFFEE() As Decimal
            Get
                Return _soldROASTEDCOFFEE
            End Get
            Set(ByVal Value As Decimal)

                ' Raising sold from 36 to 38 makes the coffee variance 0.
                ' VariancePercentageROASTEDCOFFEE is then 0 through a real division of 0 by 38.
                If CObj(_soldROASTEDCOFFEE) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _soldROASTEDCOFFEE.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_soldROASTEDCOFFEE) Is Nothing) Then
                    _soldROASTEDCOFFEE = Value
                    _items = Nothing
                    OnPropertyChanged("SoldROASTEDCOFFEE")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the StockCountOpeningSERVEWARE.
        ''' </summary>
        Public Overridable Property StockCountOpeningSERVEWARE() As Decimal
            Get
                Return _stockCountOpeningSERVEWARE
            End Get
            Set(ByVal Value As Decimal)

                ' Raising opening from 10 to 13 gives UsedSERVEWARE 3, so the 3 sold then leave no
                ' variance.
                If CObj(_stockCountOpeningSERVEWARE) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _stockCountOpeningSERVEWARE.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_stockCountOpeningSERVEWARE) Is Nothing) Then
                    _stockCountOpeningSERVEWARE = Value
                    _items = Nothing
                    OnPropertyChanged("StockCountOpeningSERVEWARE")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the StockCountClosingSERVEWARE.
        ''' </summary>
        Public Overridable Property StockCountClosingSERVEWARE() As Decimal
            Get
                Return _stockCountClosingSERVEWARE
            End Get
            Set(ByVal Value As Decimal)

                ' Cutting closing from 10 to 6 gives 4 used. With 3 sold, the variance is 1 and
                ' the ratio 0.25.
                If CObj(_stockCountClosingSERVEWARE) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _stockCountClosingSERVEWARE.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_stockCountClosingSERVEWARE) Is Nothing) Then
                    _stockCountClosingSERVEWARE = Value
                    _items = Nothing
                    OnPropertyChanged("StockCountClosingSERVEWARE")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the PurchaseSERVEWARE.
        ''' </summary>
        Public Overridable Property PurchaseSERVEWARE() As Decimal
            Get
                Return _purchaseSERVEWARE
            End Get
            Set(ByVal Value As Decimal)

                ' A serveware purchase of 5 with unchanged counts gives 5 used. With 3 sold, the
                ' variance is 2 and the ratio 0.4.
                If CObj(_purchaseSERVEWARE) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _purchaseSERVEWARE.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_purchaseSERVEWARE) Is Nothing) Then
                    _purchaseSERVEWARE = Value
                    _items = Nothing
                    OnPropertyChanged("PurchaseSERVEWARE")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the TransferInSERVEWARE.
        ''' </summary>
        Public Overridable Property TransferInSERVEWARE() As Decimal
            Get
                Return _transferInSERVEWARE
            End Get
            Set(ByVal Value As Decimal)

                ' A serveware transfer in of 2 with equal counts gives 2 used. With 3 sold, the
                ' variance is -1 and the ratio -0.5.
                If CObj(_transferInSERVEWARE) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _transferInSERVEWARE.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_transferInSERVEWARE) Is Nothing) Then
                    _transferInSERVEWARE = Value
                    _items = Nothing
                    OnPropertyChanged("TransferInSERVEWARE")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the TransferOutSERVEWARE.
        ''' </summary>
        Public Overridable Property TransferOutSERVEWARE() As Decimal
            Get
                Return _transferOutSERVEWARE
            End Get
            Set(ByVal Value As Decimal)

                If CObj(_transferOutSERVEWARE) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _transferOutSERVEWARE.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_transferOutSERVEWARE) Is Nothing) Then
                    _transferOutSERVEWARE = Value
                    _items = Nothing
                    OnPropertyChanged("TransferOutSERVEWARE")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the WastageSERVEWARE.
        ''' </summary>
        Public Overridable Property WastageSERVEWARE() As Decimal
            Get
                Return _wastageSERVEWARE
            End Get
            Set(ByVal Value As Decimal)

                ' Serveware waste of 1 with equal counts gives UsedSERVEWARE -1. The 3 sold then
                ' give a variance of -4 and a ratio of 4.
                If CObj(_wastageSERVEWARE) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _wastageSERVEWARE.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_wastageSERVEWARE) Is Nothing) Then
                    _wastageSERVEWARE = Value
                    _items = Nothing
                    OnPropertyChanged("WastageSERVEWARE")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the SoldSERVEWARE.
        ''' </summary>
        Public Overridable Property SoldSERVEWARE() As Decimal
            Get
                Return _soldSERVEWARE
            End Get
            Set(ByVal Value As Decimal)

                ' In the example, cutting sold from 3 to 0 brings VarianceSERVEWARE to 0, since
                ' nothing was used.
                If CObj(_soldSERVEWARE) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _soldSERVEWARE.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_soldSERVEWARE) Is Nothing) Then
                    _soldSERVEWARE = Value
                    _items = Nothing
                    OnPropertyChanged("SoldSERVEWARE")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the StockCountOpeningSUPPLIES.
        ''' </summary>
        Public Overridable Property StockCountOpeningSUPPLIES() As Decimal
            Get
                Return _stockCountOpeningSUPPLIES
            End Get
            Set(ByVal Value As Decimal)

                ' Raising opening from 60 to 70 in the UsedSUPPLIES example gives 40 used.
                If CObj(_stockCountOpeningSUPPLIES) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _stockCountOpeningSUPPLIES.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_stockCountOpeningSUPPLIES) Is Nothing) Then
                    _stockCountOpeningSUPPLIES = Value
                    _items = Nothing
                    OnPropertyChanged("StockCountOpeningSUPPLIES")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the StockCountClosingSUPPLIES.
        ''' </summary>
        Public Overridable Property StockCountClosingSUPPLIES() As Decimal
            Get
                Return _stockCountClosingSUPPLIES
            End Get
            Set(ByVal Value As Decimal)

                ' Raising closing from 50 to 80 gives 0 used, which is the guard case for
                ' VariancePercentageSUPPLIES.
                If CObj(_stockCountClosingSUPPLIES) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _stockCountClosingSUPPLIES.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_stockCountClosingSUPPLIES) Is Nothing) Then
                    _stockCountClosingSUPPLIES = Value
                    _items = Nothing
                    OnPropertyChanged("StockCountClosingSUPPLIES")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the PurchaseSUPPLIES.
        ''' </summary>
        Public Overridable Property PurchaseSUPPLIES() As Decimal
            Get
                Return _purchaseSUPPLIES
            End Get
            Set(ByVal Value As Decimal)

                ' Cutting purchase from 20 to 0 gives 60 - 50 = 10 used.
                If CObj(_purchaseSUPPLIES) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _purchaseSUPPLIES.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_purchaseSUPPLIES) Is Nothing) Then
                    _purchaseSUPPLIES = Value
                    _items = Nothing
                    OnPropertyChanged("PurchaseSUPPLIES")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the TransferInSUPPLIES.
        ''' </summary>
        Public Overridable Property TransferInSUPPLIES() As Decimal
            Get
                Return _transferInSUPPLIES
            End Get
            Set(ByVal Value As Decimal)

                ' A supplies transfer in of 6 gives 36 used.
                If CObj(_transferInSUPPLIES) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _transferInSUPPLIES.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_transferInSUPPLIES) Is Nothing) Then
                    _transferInSUPPLIES = Value
                    _items = Nothing
                    OnPropertyChanged("TransferInSUPPLIES")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the TransferOutSUPPLIES.
        ''' </summary>
        Public Overridable Property TransferOutSUPPLIES() As Decimal
            Get
                Return _transferOutSUPPLIES
            End Get
            Set(ByVal Value As Decimal)

                If CObj(_transferOutSUPPLIES) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _transferOutSUPPLIES.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_transferOutSUPPLIES) Is Nothing) Then
                    _transferOutSUPPLIES = Value
                    _items = Nothing
                    OnPropertyChanged("TransferOutSUPPLIES")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the WastageSUPPLIES.
        ''' </summary>
        Public Overridable Property WastageSUPPLIES() As Decimal
            Get
                Return _wastageSUPPLIES
            End Get
            Set(ByVal Value As Decimal)

                ' Waste of 5 gives 25 used. With 20 sold, the variance is 5 and the ratio 0.2.
                If CObj(_wastageSUPPLIES) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _wastageSUPPLIES.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_wastageSUPPLIES) Is Nothing) Then
                    _wastageSUPPLIES = Value
                    _items = Nothing
                    OnPropertyChanged("WastageSUPPLIES")
                End If

            End Set
        End Property


        ''' <summary>
        '''Gets or sets the SoldSUPPLIES.
        ''' </summary>
        Public Overridable Property SoldSUPPLIES() As Decimal
            Get
                Return _soldSUPPLIES
            End Get
            Set(ByVal Value As Decimal)

                ' In the example, sold 30 brings the supplies variance to 0. Sold 40 gives -10 and
                ' a ratio of about -0.333.
                If CObj(_soldSUPPLIES) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _soldSUPPLIES.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_soldSUPPLIES) Is Nothing) Then
                    _soldSUPPLIES = Value
                    _items = Nothing
                    OnPropertyChanged("SoldSUPPLIES")
                End If

            End Set
        End Property


#End Region ' Domain Properties

#Region " Domain Collection Methods "

#End Region ' Domain Collection Methods 

#Region " Domain Items Dictionary "

        ''' <summary>
        ''' This holds the cache behind Items. Every setter sets it back to Nothing when its value
        ''' changes.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' XmlSerializer cannot handle types that implement IDictionary, so without XmlIgnore
        ''' building a serializer for this class would fail. XmlIgnore has no effect on
        ''' [Serializable] field serialization, so a cached dictionary travels with the fields
        ''' there.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' The dictionary is built on first read and reused until any property setter sets
                ' _items back to Nothing. Its keys are the same strings the IDictionary
                ' constructor looks up. Dictionary.Add throws ArgumentException on a repeated key,
                ' so adding a key twice breaks this getter. The derived Used, Variance and
                ' VariancePercentage values are not included.
                If _items Is Nothing Then
                    ' The dictionary uses the default string comparer, so lookups are
                    ' case-sensitive. Items("reportlevel") throws KeyNotFoundException, while
                    ' Items("ReportLevel") succeeds.
                    _items = New Dictionary(Of String, Object)()
                    ' Values come straight from the fields, not through the Overridable
                    ' properties. An override in a derived class therefore does not show up in
                    ' this dictionary.
                    _items.Add("ReportLevel", _reportLevel)
                    ' A Nothing text field is added as a Nothing value under its key. The key is
                    ' therefore present even when the field was never set.
                    _items.Add("ReportLevelName", _reportLevelName)
                    _items.Add("Corporate", _corporate)
                    _items.Add("Area", _area)
                    _items.Add("District", _district)
                    ' EntityId is boxed as Long. A DirectCast of that value to Integer throws
                    ' InvalidCastException, so readers must unbox it to Long.
                    _items.Add("EntityId", _entityId)
                    _items.Add("Store", _store)
                    _items.Add("StoreNumber", _storeNumber)
                    _items.Add("AreaManager", _areaManager)
                    ' The Integer fields are boxed as Integer, so a value of Integer.MinValue
                    ' shows up as that number, not as Nothing.
                    _items.Add("StoreLevel", _storeLevel)
                    _items.Add("StoreDays", _storeDays)
                    _items.Add("StoreClosedDays", _storeClosedDays)
                    ' Boxing copies the whole DateTime, so the Kind held in the field travels with
                    ' the value.
                    _items.Add("StartDate", _startDate)
                    _items.Add("EndDate", _endDate)
                    ' BeginStockCount sits between the dates and the overall block, the same place
                    ' it has in the constructors and in PropertyInformation.
                    _items.Add("BeginStockCount", _beginStockCount)
                    _items.Add("StockCountOpening", _stockCountOpening)
                    _items.Add("StockCountClosing", _stockCountClosing)
                    _items.Add("Purchase", _purchase)
                    _items.Add("TransferIn", _transferIn)
                    _items.Add("TransferOut", _transferOut)
                    _items.Add("Wastage", _wastage)
                    _items.Add("Sold", _sold)
                    ' Each amount is boxed with the scale it was stored with. 1.50 and 1.5 keep
                    ' their separate forms here, even though the setters treat them as equal.
                    _items.Add("StockCountOpeningBEVERAGE", _stockCountOpeningBEVERAGE)
                    _items.Add("StockCountClosingBEVERAGE", _stockCountClosingBEVERAGE)
                    _items.Add("PurchaseBEVERAGE", _purchaseBEVERAGE)
                    _items.Add("TransferInBEVERAGE", _transferInBEVERAGE)
                    _items.Add("TransferOutBEVERAGE", _transferOutBEVERAGE)
                    _items.Add("WastageBEVERAGE", _wastageBEVERAGE)
                    _items.Add("SoldBEVERAGE", _soldBEVERAGE)
                    ' Each category adds seven consecutive keys in field order. Dictionary does
                    ' not promise to enumerate in insertion order, so a consumer must not rely on
                    ' that order when walking the entries.
                    _items.Add("StockCountOpeningBLENDEDBEVERAGEMIX", _stockCountOpeningBLENDEDBEVERAGEMIX)
                    _items.Add("StockCountClosingBLENDEDBEVERAGEMIX", _stockCountClosingBLENDEDBEVERAGEMIX)
                    _items.Add("PurchaseBLENDEDBEVERAGEMIX", _purchaseBLENDEDBEVERAGEMIX)
                    _items.Add("TransferInBLENDEDBEVERAGEMIX", _transferInBLENDEDBEVERAGEMIX)
                    _items.Add("TransferOutBLENDEDBEVERAGEMIX", _transferOutBLENDEDBEVERAGEMIX)
                    _items.Add("WastageBLENDEDBEVERAGEMIX", _wastageBLENDEDBEVERAGEMIX)
                    _items.Add("SoldBLENDEDBEVERAGEMIX", _soldBLENDEDBEVERAGEMIX)
                    _items.Add("StockCountOpeningBREWING", _stockCountOpeningBREWING)
                    _items.Add("StockCountClosingBREWING", _stockCountClosingBREWING)
                    _items.Add("PurchaseBREWING", _purchaseBREWING)
                    _items.Add("TransferInBREWING", _transferInBREWING)
                    _items.Add("TransferOutBREWING", _transferOutBREWING)
                    _items.Add("WastageBREWING", _wastageBREWING)
                    _items.Add("SoldBREWING", _soldBREWING)
                    _items.Add("StockCountOpeningFOOD", _stockCountOpeningFOOD)
                    _items.Add("StockCountClosingFOOD", _stockCountClosingFOOD)
                    _items.Add("PurchaseFOOD", _purchaseFOOD)
                    _items.Add("TransferInFOOD", _transferInFOOD)
                    _items.Add("TransferOutFOOD", _transferOutFOOD)
                    _items.Add("WastageFOOD", _wastageFOOD)
                    _items.Add("SoldFOOD", _soldFOOD)
                    _items.Add("StockCountOpeningPACKAGEDFOOD", _stockCountOpeningPACKAGEDFOOD)
                    _items.Add("StockCountClosingPACKAGEDFOOD", _stockCountClosingPACKAGEDFOOD)
                    _items.Add("PurchasePACKAGEDFOOD", _purchasePACKAGEDFOOD)
                    _items.Add("TransferInPACKAGEDFOOD", _transferInPACKAGEDFOOD)
                    _items.Add("TransferOutPACKAGEDFOOD", _transferOutPACKAGEDFOOD)
                    _items.Add("WastagePACKAGEDFOOD", _wastagePACKAGEDFOOD)
                    _items.Add("SoldPACKAGEDFOOD", _soldPACKAGEDFOOD)
                    _items.Add("StockCountOpeningPAPERPACKAGING", _stockCountOpeningPAPERPACKAGING)
                    _items.Add("StockCountClosingPAPERPACKAGING", _stockCountClosingPAPERPACKAGING)
                    _items.Add("PurchasePAPERPACKAGING", _purchasePAPERPACKAGING)
                    _items.Add("TransferInPAPERPACKAGING", _transferInPAPERPACKAGING)
                    _items.Add("TransferOutPAPERPACKAGING", _transferOutPAPERPACKAGING)
                    _items.Add("WastagePAPERPACKAGING", _wastagePAPERPACKAGING)
                    _items.Add("SoldPAPERPACKAGING", _soldPAPERPACKAGING)
                    _items.Add("StockCountOpeningROASTEDCOFFEE", _stockCountOpeningROASTEDCOFFEE)
                    _items.Add("StockCountClosingROASTEDCOFFEE", _stockCountClosingROASTEDCOFFEE)
                    _items.Add("PurchaseROASTEDCOFFEE", _purchaseROASTEDCOFFEE)
                    _items.Add("TransferInROASTEDCOFFEE", _transferInROASTEDCOFFEE)
                    _items.Add("TransferOutROASTEDCOFFEE", _transferOutROASTEDCOFFEE)
                    _items.Add("WastageROASTEDCOFFEE", _wastageROASTEDCOFFEE)
                    _items.Add("SoldROASTEDCOFFEE", _soldROASTEDCOFFEE)
                    _items.Add("StockCountOpeningSERVEWARE", _stockCountOpeningSERVEWARE)
                    _items.Add("StockCountClosingSERVEWARE", _stockCountClosingSERVEWARE)
                    _items.Add("PurchaseSERVEWARE", _purchaseSERVEWARE)
                    _items.Add("TransferInSERVEWARE", _transferInSERVEWARE)
                    _items.Add("TransferOutSERVEWARE", _transferOutSERVEWARE)
                    _items.Add("WastageSERVEWARE", _wastageSERVEWARE)
                    _items.Add("SoldSERVEWARE", _soldSERVEWARE)
                    _items.Add("StockCountOpeningSUPPLIES", _stockCountOpeningSUPPLIES)
                    _items.Add("StockCountClosingSUPPLIES", _stockCountClosingSUPPLIES)
                    _items.Add("PurchaseSUPPLIES", _purchaseSUPPLIES)
                    _items.Add("TransferInSUPPLIES", _transferInSUPPLIES)
                    _items.Add("TransferOutSUPPLIES", _transferOutSUPPLIES)
                    _items.Add("WastageSUPPLIES", _wastageSUPPLIES)
                    ' This is the last Add. A key added after it also needs a read in the
                    ' IDictionary constructor, or a copy made from Items drops that value.
                    _items.Add("SoldSUPPLIES", _soldSUPPLIES)
                End If
                ' The same Dictionary instance is returned on every read until a setter clears it.
                ' Entries a caller adds or changes are seen by later readers and never reach the
                ' fields.
                Return _items
            End Get
        End Property

#End Region ' Domain Items Dictionary 

#Region " Empty Object "

        ''' <summary>
        ''' A Shared field belongs to the type, not to any instance, so it is not part of an
        ''' instance's serialized state.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As InventoryVarianceReport

        ''' <summary>
        ''' Get an empty instance of this object
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property Empty() As InventoryVarianceReport
            Get
                ' Every caller gets this one shared instance. A property set on it through Empty
                ' is seen by all later callers for the life of the process.
                If _empty Is Nothing Then
                    ' A parameterless instance starts with Nothing text, 0 numbers and default
                    ' dates. The With block below moves it to the values Empty stands for.
                    Dim emptyInstance As New InventoryVarianceReport()
                    ' The values go in through the properties, not the fields. Each one that
                    ' differs from the field's starting value goes through the change check and
                    ' calls OnPropertyChanged. The zero amounts equal the field initializers, so
                    ' those setters change nothing.
                    With emptyInstance
                        ' Going from Nothing to String.Empty satisfies the first test in the text
                        ' setter, so each text line stores its value and notifies once.
                        .ReportLevel = String.Empty
                        .ReportLevelName = String.Empty
                        .Corporate = String.Empty
                        .Area = String.Empty
                        .District = String.Empty
                        ' These sentinels, Long.MinValue, Integer.MinValue and
                        ' MxConstants.DATETIME_NULL, are the same values both loading constructors
                        ' pass for these fields.
                        .EntityId = Long.MinValue
                        .Store = String.Empty
                        .StoreNumber = String.Empty
                        .AreaManager = String.Empty
                        .StoreLevel = Integer.MinValue
                        .StoreDays = Integer.MinValue
                        .StoreClosedDays = Integer.MinValue
                        ' Whether this line stores anything depends on DATETIME_NULL differing
                        ' from the default Date the new instance holds. The setter's Equals test
                        ' decides.
                        .StartDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                        .EndDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                        ' While the field initializers stay at 0, removing these zero assignments
                        ' would leave Empty unchanged, because each of these setters finds the
                        ' value already equal.
                        .BeginStockCount = 0
                        .StockCountOpening = 0
                        .StockCountClosing = 0
                        .Purchase = 0
                        .TransferIn = 0
                        .TransferOut = 0
                        .Wastage = 0
                        .Sold = 0
                        .StockCountOpeningBEVERAGE = 0
                        .StockCountClosingBEVERAGE = 0
                        .PurchaseBEVERAGE = 0
                        .TransferInBEVERAGE = 0
                        .TransferOutBEVERAGE = 0
                        .WastageBEVERAGE = 0
                        .SoldBEVERAGE = 0
                        .StockCountOpeningBLENDEDBEVERAGEMIX = 0
                        .StockCountClosingBLENDEDBEVERAGEMIX = 0
                        .PurchaseBLENDEDBEVERAGEMIX = 0
                        .TransferInBLENDEDBEVERAGEMIX = 0
                        .TransferOutBLENDEDBEVERAGEMIX = 0
                        .WastageBLENDEDBEVERAGEMIX = 0
                        .SoldBLENDEDBEVERAGEMIX = 0
                        .StockCountOpeningBREWING = 0
                        .StockCountClosingBREWING = 0
                        .PurchaseBREWING = 0
                        .TransferInBREWING = 0
                        .TransferOutBREWING = 0
                        .WastageBREWING = 0
                        .SoldBREWING = 0
                        .StockCountOpeningFOOD = 0
                        .StockCountClosingFOOD = 0
                        .PurchaseFOOD = 0
                        .TransferInFOOD = 0
                        .TransferOutFOOD = 0
                        .WastageFOOD = 0
                        .SoldFOOD = 0
                        .StockCountOpeningPACKAGEDFOOD = 0
                        .StockCountClosingPACKAGEDFOOD = 0
                        .PurchasePACKAGEDFOOD = 0
                        .TransferInPACKAGEDFOOD = 0
                        .TransferOutPACKAGEDFOOD = 0
                        .WastagePACKAGEDFOOD = 0
                        .SoldPACKAGEDFOOD = 0
                        .StockCountOpeningPAPERPACKAGING = 0
                        .StockCountClosingPAPERPACKAGING = 0
                        .PurchasePAPERPACKAGING = 0
                        .TransferInPAPERPACKAGING = 0
                        .TransferOutPAPERPACKAGING = 0
                        .WastagePAPERPACKAGING = 0
                        .SoldPAPERPACKAGING = 0
                        .StockCountOpeningROASTEDCOFFEE = 0
                        .StockCountClosingROASTEDCOFFEE = 0
                        .PurchaseROASTEDCOFFEE = 0
                        .TransferInROASTEDCOFFEE = 0
                        .TransferOutROASTEDCOFFEE = 0
                        .WastageROASTEDCOFFEE = 0
                        .SoldROASTEDCOFFEE = 0
                        .StockCountOpeningSERVEWARE = 0
                        .StockCountClosingSERVEWARE = 0
                        .PurchaseSERVEWARE = 0
                        .TransferInSERVEWARE = 0
                        .TransferOutSERVEWARE = 0
                        .WastageSERVEWARE = 0
                        .SoldSERVEWARE = 0
                        .StockCountOpeningSUPPLIES = 0
                        .StockCountClosingSUPPLIES = 0
                        .PurchaseSUPPLIES = 0
                        .TransferInSUPPLIES = 0
                        .TransferOutSUPPLIES = 0
                        .WastageSUPPLIES = 0
                        .SoldSUPPLIES = 0
                    End With
                    ' _empty is assigned only after the With block finishes. An exception from any
                    ' setter leaves _empty as Nothing, and the next read starts over.
                    _empty = emptyInstance
                End If
                ' Repeated reads return the same reference, so ReferenceEquals with Empty tells
                ' whether an object is this shared instance.
                Return _empty
            End Get
        End Property

#End Region ' Empty Object 

#Region " Property Reflection Information "

        ''' <summary>
        ''' Type.GetProperty returns Nothing when no public property has the given name. A
        ''' misspelled or renamed name is not caught at compile time, and GetProperty throws
        ''' AmbiguousMatchException if more than one property comes to share a name. The read-only
        ''' Used, Variance and VariancePercentage properties are not in this list, so code driven by
        ''' it does not see them.
        ''' </summary>
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection

            ' A new collection is built on every call, so callers may change the result without
            ' affecting other callers.
            Dim properties As New RENVATEC.Utilities.PropertyInfoCollection

            ' GetType names this class, not the runtime type, so a derived class calling this
            ' shared method gets this class's properties only.
            Dim type As Type = GetType(InventoryVarianceReport)

            ' The order follows the constructors and the Items dictionary. Each string must match
            ' a property name exactly.
            properties.Add(type.GetProperty("ReportLevel"))
            ' GetProperty(String) searches both public instance and Shared properties, so a name
            ' listed here could also match Empty or Items.
            properties.Add(type.GetProperty("ReportLevelName"))
            properties.Add(type.GetProperty("Corporate"))
            properties.Add(type.GetProperty("Area"))
            properties.Add(type.GetProperty("District"))
            ' Names are looked up on every call and not cached, so each call repeats all the
            ' reflection lookups.
            properties.Add(type.GetProperty("EntityId"))
            properties.Add(type.GetProperty("Store"))
            properties.Add(type.GetProperty("StoreNumber"))
            properties.Add(type.GetProperty("AreaManager"))
            properties.Add(type.GetProperty("StoreLevel"))
            properties.Add(type.GetProperty("StoreDays"))
            properties.Add(type.GetProperty("StoreClosedDays"))
            properties.Add(type.GetProperty("StartDate"))
            properties.Add(type.GetProperty("EndDate"))
            ' BeginStockCount is listed even though no calculated property uses it, so code driven
            ' by this list treats it like any other amount.
            properties.Add(type.GetProperty("BeginStockCount"))
            properties.Add(type.GetProperty("StockCountOpening"))
            properties.Add(type.GetProperty("StockCountClosing"))
            properties.Add(type.GetProperty("Purchase"))
            properties.Add(type.GetProperty("TransferIn"))
            properties.Add(type.GetProperty("TransferOut"))
            properties.Add(type.GetProperty("Wastage"))
            properties.Add(type.GetProperty("Sold"))
            ' The category names follow, seven per category in field order, matching the Items
            ' keys one for one.
            properties.Add(type.GetProperty("StockCountOpeningBEVERAGE"))
            properties.Add(type.GetProperty("StockCountClosingBEVERAGE"))
            properties.Add(type.GetProperty("PurchaseBEVERAGE"))
            properties.Add(type.GetProperty("TransferInBEVERAGE"))
            properties.Add(type.GetProperty("TransferOutBEVERAGE"))
            properties.Add(type.GetProperty("WastageBEVERAGE"))
            properties.Add(type.GetProperty("SoldBEVERAGE"))
            properties.Add(type.GetProperty("StockCountOpeningBLENDEDBEVERAGEMIX"))
            properties.Add(type.GetProperty("StockCountClosingBLENDEDBEVERAGEMIX"))
            properties.Add(type.GetProperty("PurchaseBLENDEDBEVERAGEMIX"))
            properties.Add(type.GetProperty("TransferInBLENDEDBEVERAGEMIX"))
            properties.Add(type.GetProperty("TransferOutBLENDEDBEVERAGEMIX"))
            properties.Add(type.GetProperty("WastageBLENDEDBEVERAGEMIX"))
            properties.Add(type.GetProperty("SoldBLENDEDBEVERAGEMIX"))
            properties.Add(type.GetProperty("StockCountOpeningBREWING"))
            properties.Add(type.GetProperty("StockCountClosingBREWING"))
            properties.Add(type.GetProperty("PurchaseBREWING"))
            properties.Add(type.GetProperty("TransferInBREWING"))
            properties.Add(type.GetProperty("TransferOutBREWING"))
            properties.Add(type.GetProperty("WastageBREWING"))
            properties.Add(type.GetProperty("SoldBREWING"))
            properties.Add(type.GetProperty("StockCountOpeningFOOD"))
            properties.Add(type.GetProperty("StockCountClosingFOOD"))
            properties.Add(type.GetProperty("PurchaseFOOD"))
            properties.Add(type.GetProperty("TransferInFOOD"))
            properties.Add(type.GetProperty("TransferOutFOOD"))
            properties.Add(type.GetProperty("WastageFOOD"))
            properties.Add(type.GetProperty("SoldFOOD"))
            properties.Add(type.GetProperty("StockCountOpeningPACKAGEDFOOD"))
            properties.Add(type.GetProperty("StockCountClosingPACKAGEDFOOD"))
            properties.Add(type.GetProperty("PurchasePACKAGEDFOOD"))
            properties.Add(type.GetProperty("TransferInPACKAGEDFOOD"))
            properties.Add(type.GetProperty("TransferOutPACKAGEDFOOD"))
            properties.Add(type.GetProperty("WastagePACKAGEDFOOD"))
            properties.Add(type.GetProperty("SoldPACKAGEDFOOD"))
            properties.Add(type.GetProperty("StockCountOpeningPAPERPACKAGING"))
            properties.Add(type.GetProperty("StockCountClosingPAPERPACKAGING"))
            properties.Add(type.GetProperty("PurchasePAPERPACKAGING"))
            properties.Add(type.GetProperty("TransferInPAPERPACKAGING"))
            properties.Add(type.GetProperty("TransferOutPAPERPACKAGING"))
            properties.Add(type.GetProperty("WastagePAPERPACKAGING"))
            properties.Add(type.GetProperty("SoldPAPERPACKAGING"))
            properties.Add(type.GetProperty("StockCountOpeningROASTEDCOFFEE"))
            properties.Add(type.GetProperty("StockCountClosingROASTEDCOFFEE"))
            properties.Add(type.GetProperty("PurchaseROASTEDCOFFEE"))
            properties.Add(type.GetProperty("TransferInROASTEDCOFFEE"))
            properties.Add(type.GetProperty("TransferOutROASTEDCOFFEE"))
            properties.Add(type.GetProperty("WastageROASTEDCOFFEE"))
            properties.Add(type.GetProperty("SoldROASTEDCOFFEE"))
            properties.Add(type.GetProperty("StockCountOpeningSERVEWARE"))
            properties.Add(type.GetProperty("StockCountClosingSERVEWARE"))
            properties.Add(type.GetProperty("PurchaseSERVEWARE"))
            properties.Add(type.GetProperty("TransferInSERVEWARE"))
            properties.Add(type.GetProperty("TransferOutSERVEWARE"))
            properties.Add(type.GetProperty("WastageSERVEWARE"))
            properties.Add(type.GetProperty("SoldSERVEWARE"))
            properties.Add(type.GetProperty("StockCountOpeningSUPPLIES"))
            properties.Add(type.GetProperty("StockCountClosingSUPPLIES"))
            properties.Add(type.GetProperty("PurchaseSUPPLIES"))
            properties.Add(type.GetProperty("TransferInSUPPLIES"))
            properties.Add(type.GetProperty("TransferOutSUPPLIES"))
            properties.Add(type.GetProperty("WastageSUPPLIES"))
            properties.Add(type.GetProperty("SoldSUPPLIES"))

            ' 85 names are passed to Add: the 14 text, number and date properties,
            ' BeginStockCount, the overall seven and seven for each of the nine categories.
            Return properties

        End Function ' PropertyInformation 

        ''' <summary>
        ''' Each call builds a fresh collection through PropertyInformation, so any change to that
        ''' list also changes what the reader receives.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            ' This returns the same list as PropertyInformation, so the reader sees exactly the
            ' properties listed there.
            Return PropertyInformation()
        End Function

#End Region ' Property Reflection Information 

    End Class ' InventoryVarianceReport

End Namespace
