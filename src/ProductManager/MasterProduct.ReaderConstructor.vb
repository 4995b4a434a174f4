' Builds a MasterProduct from one row of an IDataReader by copying each named column into a
' matching backing field inside a single constructor. Every field goes through
' DataHelper.TryGetValueFromReader with the column name and a fallback value of the field's type.
' Where the helper falls back, those values act as markers for "no value": MinValue for most
' numbers, Nothing for strings and nullables, False for booleans and the shared DATETIME_NULL
' constant for several dates. Nothing here moves the reader, so the caller must position it on the
' wanted row first. The closeAfterRead flag decides whether the reader is closed after the last
' field is copied.
Option Explicit On
Option Strict On

Imports System
Imports System.Data
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.BusinessObjects.Tasks
Imports Brinofen.BusinessObjects.Corp.StockTakes

Imports RenvatecUtils = RENVATEC.Utilities
Imports Brinofen.Configuration

Namespace ProductManager

    Partial Public Class MasterProduct
        Inherits EntityBase

#Region "Constructors, Destructors and related methods"

        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <param name="reader"></param>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' No base constructor is called explicitly, so EntityBase's parameterless constructor
            ' runs before any of these assignments. Columns are addressed by name, and each
            ' assignment stands alone, so the order of these lines has no effect. Each name string
            ' must match the result set exactly as spelled, and renaming a field does not change
            ' which column it reads.
            Me._commandToPerform = DataHelper.TryGetValueFromReader(reader, "CommandToPerform", CStr(Nothing))
            ' String fallbacks throughout are Nothing, so code that tests these fields for a
            ' missing value has to handle Nothing.
            Me._id = DataHelper.TryGetValueFromReader(reader, "Id", CStr(Nothing))
            ' With Long.MinValue as the fallback, a missing SalesItemID holds -9223372036854775808
            ' rather than 0, which keeps a real ID of 0 distinct from "no value". Callers must
            ' compare against Long.MinValue, not zero.
            Me._salesItemID = DataHelper.TryGetValueFromReader(reader, "SalesItemID", Long.MinValue)
            Me._itemCode = DataHelper.TryGetValueFromReader(reader, "ItemCode", CStr(Nothing))
            Me._itemID = DataHelper.TryGetValueFromReader(reader, "ItemID", Long.MinValue)
            Me._description = DataHelper.TryGetValueFromReader(reader, "Description", CStr(Nothing))
            Me._description2 = DataHelper.TryGetValueFromReader(reader, "Description2", CStr(Nothing))
            Me._groupID = DataHelper.TryGetValueFromReader(reader, "GroupID", Long.MinValue)
            ' ItemClassID uses Nullable(Of Long) while GroupID above uses Long.MinValue. Both
            ' conventions for a missing ID coexist, so check a field's type before testing it for
            ' absence.
            Me._itemClassID = DataHelper.TryGetValueFromReader(reader, "ItemClassID", CType(Nothing, Nullable(Of Long)))
            Me._salesUnit = DataHelper.TryGetValueFromReader(reader, "SalesUnit", CStr(Nothing))
            ' Money fields fall back to Decimal.MinValue, and Decimal has no room below it. For
            ' example, subtracting 1 from a missing cost throws OverflowException, while adding 5
            ' silently gives -79228162514264337593543950330.
            Me._inventoryUnitCost = DataHelper.TryGetValueFromReader(reader, "InventoryUnitCost", Decimal.MinValue)
            ' Double arithmetic never throws, so a missing SalesUnitAmount does not fail loudly.
            ' For example, Double.MinValue * 2 yields negative infinity and spreads through any
            ' total.
            Me._salesUnitAmount = DataHelper.TryGetValueFromReader(reader, "SalesUnitAmount", Double.MinValue)
            Me._salesUnitCost = DataHelper.TryGetValueFromReader(reader, "SalesUnitCost", Decimal.MinValue)
            Me._salesUnitPrice = DataHelper.TryGetValueFromReader(reader, "SalesUnitPrice", Decimal.MinValue)
            Me._salesItemPackSizeID = DataHelper.TryGetValueFromReader(reader, "SalesItemPackSizeID", CType(Nothing, Nullable(Of Long)))
            ' Integer flags fall back to Int32.MinValue. A test such as "> 0" therefore treats a
            ' missing flag as off, while "<> 0" treats it as on, so pick comparisons with the
            ' sentinel in mind.
            Me._performVarianceAnalysis = DataHelper.TryGetValueFromReader(reader, "PerformVarianceAnalysis", Int32.MinValue)
            Me._performPackSizeAnalysis = DataHelper.TryGetValueFromReader(reader, "PerformPackSizeAnalysis", Int32.MinValue)
            Me._brand_Make = DataHelper.TryGetValueFromReader(reader, "Brand_Make", CStr(Nothing))
            Me._flavour_Model = DataHelper.TryGetValueFromReader(reader, "Flavour_Model", CStr(Nothing))
            Me._itemSize = DataHelper.TryGetValueFromReader(reader, "ItemSize", CStr(Nothing))
            Me._barcode = DataHelper.TryGetValueFromReader(reader, "Barcode", CStr(Nothing))
            Me._displayImage = DataHelper.TryGetValueFromReader(reader, "DisplayImage", CType(Nothing, Nullable(Of Integer)))
            ' The nutrition values are nullable, so an absent reading stays Nothing and is never
            ' confused with a measured 0.
            Me._nI_HeartTick = DataHelper.TryGetValueFromReader(reader, "NI_HeartTick", CType(Nothing, Nullable(Of Integer)))
            Me._nI_Calories = DataHelper.TryGetValueFromReader(reader, "NI_Calories", CType(Nothing, Nullable(Of Double)))
            Me._nI_Protein = DataHelper.TryGetValueFromReader(reader, "NI_Protein", CType(Nothing, Nullable(Of Double)))
            Me._nI_Carbohydrates = DataHelper.TryGetValueFromReader(reader, "NI_Carbohydrates", CType(Nothing, Nullable(Of Double)))
            Me._nI_Energy = DataHelper.TryGetValueFromReader(reader, "NI_Energy", CType(Nothing, Nullable(Of Double)))
            Me._nI_Fat = DataHelper.TryGetValueFromReader(reader, "NI_Fat", CType(Nothing, Nullable(Of Double)))
            Me._nI_SaturatedFat = DataHelper.TryGetValueFromReader(reader, "NI_SaturatedFat", CType(Nothing, Nullable(Of Double)))
            Me._nI_DietryFibre = DataHelper.TryGetValueFromReader(reader, "NI_DietryFibre", CType(Nothing, Nullable(Of Double)))
            Me._nI_Sodium = DataHelper.TryGetValueFromReader(reader, "NI_Sodium", CType(Nothing, Nullable(Of Double)))
            Me._nI_Sugar = DataHelper.TryGetValueFromReader(reader, "NI_Sugar", CType(Nothing, Nullable(Of Double)))
            Me._nI_Cholesterol = DataHelper.TryGetValueFromReader(reader, "NI_Cholesterol", CType(Nothing, Nullable(Of Double)))
            ' The Web_ flags share the Int32.MinValue fallback of the other integer flags above.
            Me._web_ListItem = DataHelper.TryGetValueFromReader(reader, "Web_ListItem", Int32.MinValue)
            Me._web_DisplayImage = DataHelper.TryGetValueFromReader(reader, "Web_DisplayImage", Int32.MinValue)
            Me._web_NutritionalInfo = DataHelper.TryGetValueFromReader(reader, "Web_NutritionalInfo", Int32.MinValue)
            Me._type = DataHelper.TryGetValueFromReader(reader, "Type", CStr(Nothing))
            Me._inventoryLink = DataHelper.TryGetValueFromReader(reader, "InventoryLink", CStr(Nothing))
            Me._inventoryLinkID = DataHelper.TryGetValueFromReader(reader, "InventoryLinkID", Long.MinValue)
            Me._salesCategoryID = DataHelper.TryGetValueFromReader(reader, "SalesCategoryID", Long.MinValue)
            ' These four cost components fall back to Decimal.MinValue each. A sum over them must
            ' skip sentinels, or one missing component drags the total to a huge negative value.
            Me._packagingCost = DataHelper.TryGetValueFromReader(reader, "PackagingCost", Decimal.MinValue)
            Me._labourCost = DataHelper.TryGetValueFromReader(reader, "LabourCost", Decimal.MinValue)
            Me._wastageCost = DataHelper.TryGetValueFromReader(reader, "WastageCost", Decimal.MinValue)
            Me._baseCost = DataHelper.TryGetValueFromReader(reader, "BaseCost", Decimal.MinValue)
            Me._incidenceCode = DataHelper.TryGetValueFromReader(reader, "IncidenceCode", CStr(Nothing))
            Me._countsAsItem = DataHelper.TryGetValueFromReader(reader, "CountsAsItem", Int32.MinValue)
            Me._costCenterCode = DataHelper.TryGetValueFromReader(reader, "CostCenterCode", CStr(Nothing))
            Me._salesItemDeptID = DataHelper.TryGetValueFromReader(reader, "SalesItemDeptID", Long.MinValue)
            Me._salesUnitPrice2 = DataHelper.TryGetValueFromReader(reader, "SalesUnitPrice2", Decimal.MinValue)
            Me._salesUnitPrice3 = DataHelper.TryGetValueFromReader(reader, "SalesUnitPrice3", Decimal.MinValue)
            ' Several dates use RenvatecUtils.MxConstants.DATETIME_NULL as their fallback rather
            ' than a nullable. Test them against that constant, not against Nothing.
            Me._lastPriceChange = DataHelper.TryGetValueFromReader(reader, "LastPriceChange", RenvatecUtils.MxConstants.DATETIME_NULL)
            Me._lastPriceChangeUpdatedBy = DataHelper.TryGetValueFromReader(reader, "LastPriceChangeUpdatedBy", CStr(Nothing))
            Me._salesItemGroup = DataHelper.TryGetValueFromReader(reader, "SalesItemGroup", CStr(Nothing))
            Me._salesItemTypeID = DataHelper.TryGetValueFromReader(reader, "SalesItemTypeID", CType(Nothing, Nullable(Of Integer)))
            Me._salesItemStyleID = DataHelper.TryGetValueFromReader(reader, "SalesItemStyleID", CType(Nothing, Nullable(Of Integer)))
            ' The Boolean fallback is False, so a missing BreakTableUsage cannot be told apart
            ' from a stored False.
            Me._breakTableUsage = DataHelper.TryGetValueFromReader(reader, "BreakTableUsage", False)
            Me._includeInForecast = DataHelper.TryGetValueFromReader(reader, "IncludeInForecast", False)
            ' NoOfCovers follows the Double.MinValue convention used for SalesUnitAmount.
            Me._noOfCovers = DataHelper.TryGetValueFromReader(reader, "NoOfCovers", Double.MinValue)
            Me._brandID = DataHelper.TryGetValueFromReader(reader, "BrandID", CType(Nothing, Nullable(Of Integer)))
            Me._basketCategoryValueId = DataHelper.TryGetValueFromReader(reader, "BasketCategoryValueId", CType(Nothing, Nullable(Of Integer)))
            ' The sale-validity dates are Nullable(Of DateTime), unlike LastPriceChange, which
            ' uses the DATETIME_NULL constant. A date range check must handle Nothing on either
            ' end.
            Me._validForSaleFrom = DataHelper.TryGetValueFromReader(reader, "ValidForSaleFrom", CType(Nothing, Nullable(Of DateTime)))
            Me._validForSaleTo = DataHelper.TryGetValueFromReader(reader, "ValidForSaleTo", CType(Nothing, Nullable(Of DateTime)))
            Me._onlineName = DataHelper.TryGetValueFromReader(reader, "OnlineName", CStr(Nothing))
            Me._onlineDescription = DataHelper.TryGetValueFromReader(reader, "OnlineDescription", CStr(Nothing))
            Me._onlineSummary = DataHelper.TryGetValueFromReader(reader, "OnlineSummary", CStr(Nothing))
            ' InUse, GST and Waste are integer flags with the Int32.MinValue fallback.
            Me._inUse = DataHelper.TryGetValueFromReader(reader, "InUse", Int32.MinValue)
            Me._gST = DataHelper.TryGetValueFromReader(reader, "GST", Int32.MinValue)
            Me._waste = DataHelper.TryGetValueFromReader(reader, "Waste", Int32.MinValue)
            Me._itemKitID = DataHelper.TryGetValueFromReader(reader, "ItemKitID", Long.MinValue)
            Me._supplier = DataHelper.TryGetValueFromReader(reader, "Supplier", CStr(Nothing))
            Me._purchaseUnit = DataHelper.TryGetValueFromReader(reader, "PurchaseUnit", CStr(Nothing))
            Me._inventoryUnit = DataHelper.TryGetValueFromReader(reader, "InventoryUnit", CStr(Nothing))
            ' PerformStockTake falls back to 0 rather than Int32.MinValue like its neighbours. A
            ' missing column therefore reads the same as a stored 0.
            Me._performStockTake = DataHelper.TryGetValueFromReader(reader, "PerformStockTake", 0)
            Me._performStockTakeAnalysis = DataHelper.TryGetValueFromReader(reader, "PerformStockTakeAnalysis", Int32.MinValue)
            Me._performSalesAnalysis = DataHelper.TryGetValueFromReader(reader, "PerformSalesAnalysis", Int32.MinValue)
            Me._itemSalesCategoryID = DataHelper.TryGetValueFromReader(reader, "ItemSalesCategoryID", Long.MinValue)
            Me._subCategoryID = DataHelper.TryGetValueFromReader(reader, "SubCategoryID", Long.MinValue)
            Me._baseUnit = DataHelper.TryGetValueFromReader(reader, "BaseUnit", CStr(Nothing))
            Me._performForecast = DataHelper.TryGetValueFromReader(reader, "PerformForecast", Int32.MinValue)
            Me._forecastUnit = DataHelper.TryGetValueFromReader(reader, "ForecastUnit", CStr(Nothing))
            ' ClassCode is the only string here with a non-Nothing fallback, so it is never
            ' Nothing when the helper falls back.
            Me._classCode = DataHelper.TryGetValueFromReader(reader, "ClassCode", "IV")
            Me._itemType = DataHelper.TryGetValueFromReader(reader, "ItemType", CStr(Nothing))
            ' TaxableFlag shares the 0 fallback of PerformStockTake, while TrackSalesFlag on the
            ' next line keeps Int32.MinValue.
            Me._taxableFlag = DataHelper.TryGetValueFromReader(reader, "TaxableFlag", 0)
            Me._trackSalesFlag = DataHelper.TryGetValueFromReader(reader, "TrackSalesFlag", Int32.MinValue)
            Me._averageCost = DataHelper.TryGetValueFromReader(reader, "AverageCost", Decimal.MinValue)
            Me._lastCost = DataHelper.TryGetValueFromReader(reader, "LastCost", Decimal.MinValue)
            ' The sales and purchase history dates all use the DATETIME_NULL fallback.
            Me._lastSalesDate = DataHelper.TryGetValueFromReader(reader, "LastSalesDate", RenvatecUtils.MxConstants.DATETIME_NULL)
            Me._lastSalesReturnDate = DataHelper.TryGetValueFromReader(reader, "LastSalesReturnDate", RenvatecUtils.MxConstants.DATETIME_NULL)
            Me._lastPurcahseDate = DataHelper.TryGetValueFromReader(reader, "LastPurcahseDate", RenvatecUtils.MxConstants.DATETIME_NULL)
            Me._lastPurchaseRetrunDate = DataHelper.TryGetValueFromReader(reader, "LastPurchaseRetrunDate", RenvatecUtils.MxConstants.DATETIME_NULL)
            Me._lastVendor = DataHelper.TryGetValueFromReader(reader, "LastVendor", CStr(Nothing))
            Me._manufacturerID = DataHelper.TryGetValueFromReader(reader, "ManufacturerID", Long.MinValue)
            Me._easyOrderFlag = DataHelper.TryGetValueFromReader(reader, "EasyOrderFlag", Int32.MinValue)
            Me._itemRoyaltyGroupID = DataHelper.TryGetValueFromReader(reader, "ItemRoyaltyGroupID", Long.MinValue)
            Me._subGroupID = DataHelper.TryGetValueFromReader(reader, "SubGroupID", Long.MinValue)
            ' Only stocktake units 1, 2 and 4 are read from the row.
            Me._stocktakeUnit1 = DataHelper.TryGetValueFromReader(reader, "StocktakeUnit1", CStr(Nothing))
            Me._stocktakeUnit2 = DataHelper.TryGetValueFromReader(reader, "StocktakeUnit2", CStr(Nothing))
            Me._stocktakeUnit4 = DataHelper.TryGetValueFromReader(reader, "StocktakeUnit4", CStr(Nothing))
            Me._trackSales = DataHelper.TryGetValueFromReader(reader, "TrackSales", Int32.MinValue)
            Me._rebate = DataHelper.TryGetValueFromReader(reader, "Rebate", Int32.MinValue)
            Me._stocktakeGroupID = DataHelper.TryGetValueFromReader(reader, "StocktakeGroupID", Long.MinValue)
            Me._yieldClassID = DataHelper.TryGetValueFromReader(reader, "YieldClassID", Long.MinValue)
            Me._includeInYield = DataHelper.TryGetValueFromReader(reader, "IncludeInYield", Int32.MinValue)
            ' CountType is read as Long with the Long.MinValue fallback, not as an integer flag.
            Me._countType = DataHelper.TryGetValueFromReader(reader, "CountType", Long.MinValue)
            Me._otherID = DataHelper.TryGetValueFromReader(reader, "OtherID", CStr(Nothing))
            Me._inventoryUpdateMethod = DataHelper.TryGetValueFromReader(reader, "InventoryUpdateMethod", CStr(Nothing))
            Me._orderClassID = DataHelper.TryGetValueFromReader(reader, "OrderClassID", Int32.MinValue)
            ' MultiOrder is byte-sized, and its fallback CByte(0) makes a missing value equal a
            ' stored 0.
            Me._multiOrder = DataHelper.TryGetValueFromReader(reader, "MultiOrder", CByte(0))
            Me._expiryTime = DataHelper.TryGetValueFromReader(reader, "ExpiryTime", Int32.MinValue)
            Me._orderCategoryID = DataHelper.TryGetValueFromReader(reader, "OrderCategoryID", Int32.MinValue)
            ' As with the other Boolean columns, absence and False are indistinguishable.
            Me._localOrderItem = DataHelper.TryGetValueFromReader(reader, "LocalOrderItem", False)
            Me._purchasesItemDeptID = DataHelper.TryGetValueFromReader(reader, "PurchasesItemDeptID", Int32.MinValue)
            ' Unit IDs use Int16.MinValue, so a missing PreparationUnitID holds -32768.
            ' ProductionUnitID, PurchaseUnitID and InnerUnitID follow the same rule.
            Me._preparationUnitID = DataHelper.TryGetValueFromReader(reader, "PreparationUnitID", Int16.MinValue)
            Me._preparationGroupID = DataHelper.TryGetValueFromReader(reader, "PreparationGroupID", Long.MinValue)
            Me._preparationThawGroupID = DataHelper.TryGetValueFromReader(reader, "PreparationThawGroupID", Long.MinValue)
            Me._productionUnitID = DataHelper.TryGetValueFromReader(reader, "ProductionUnitID", Int16.MinValue)
            ' Vendor data sits in single fields on the same row, so one MasterProduct carries the
            ' values of at most one vendor.
            Me._vendorItemID = DataHelper.TryGetValueFromReader(reader, "VendorItemID", Long.MinValue)
            Me._vendorID = DataHelper.TryGetValueFromReader(reader, "VendorID", Long.MinValue)
            Me._vendorName = DataHelper.TryGetValueFromReader(reader, "VendorName", CStr(Nothing))
            Me._vendorPrice = DataHelper.TryGetValueFromReader(reader, "VendorPrice", Decimal.MinValue)
            Me._vendorCode = DataHelper.TryGetValueFromReader(reader, "VendorCode", CStr(Nothing))
            Me._vendorBin = DataHelper.TryGetValueFromReader(reader, "VendorBin", CStr(Nothing))
            Me._vendorDescription = DataHelper.TryGetValueFromReader(reader, "VendorDescription", CStr(Nothing))
            Me._purchaseUnitID = DataHelper.TryGetValueFromReader(reader, "PurchaseUnitID", Int16.MinValue)
            Me._localVendor = DataHelper.TryGetValueFromReader(reader, "LocalVendor", False)
            Me._itemGroupID = DataHelper.TryGetValueFromReader(reader, "ItemGroupID", Long.MinValue)
            Me._itemGroup = DataHelper.TryGetValueFromReader(reader, "ItemGroup", CStr(Nothing))
            ' The order quantity limits fall back to Double.MinValue. A limit check that does not
            ' exclude the sentinel will see a missing minimum as satisfied by any quantity.
            Me._minOrderQty = DataHelper.TryGetValueFromReader(reader, "MinOrderQty", Double.MinValue)
            Me._maxOrderQty = DataHelper.TryGetValueFromReader(reader, "MaxOrderQty", Double.MinValue)
            Me._restrictedOrder = DataHelper.TryGetValueFromReader(reader, "RestrictedOrder", False)
            ' Introduction and discontinue dates are nullable, matching the sale-validity dates
            ' rather than the DATETIME_NULL fields.
            Me._introductionDate = DataHelper.TryGetValueFromReader(reader, "IntroductionDate", CType(Nothing, Nullable(Of DateTime)))
            Me._discontinueDate = DataHelper.TryGetValueFromReader(reader, "DiscontinueDate", CType(Nothing, Nullable(Of DateTime)))
            ' BillingVendorID is a nullable Int64, whereas VendorID above is a plain Long with the
            ' Long.MinValue fallback.
            Me._billingVendorID = DataHelper.TryGetValueFromReader(reader, "BillingVendorID", CType(Nothing, Nullable(Of Int64)))
            Me._innerUnitID = DataHelper.TryGetValueFromReader(reader, "InnerUnitID", Int16.MinValue)
            ' When closeAfterRead is True the reader is closed, and the caller can read no further
            ' rows from it. Pass False to build several instances from one result set while
            ' keeping ownership of the reader. The close runs only after every field has been
            ' read, so an exception from any earlier read leaves the reader open for the caller to
            ' dispose.
            If closeAfterRead = True Then reader.Close()
        End Sub


#End Region

    End Class

End Namespace
