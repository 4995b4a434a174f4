' Builds a MasterProduct from a non-generic IDictionary by filling one private field at a time
' through DataHelper.TryGetValueFromDictionary, passing a key string and a fallback argument of
' the field's type. No assignment reads another field, so the order of the lines has no effect on
' the result. The fallbacks follow a few patterns: MinValue for plain numeric types, String.Empty
' or Nothing for strings, Nothing for Nullable types, False for Boolean, and
' MxConstants.DATETIME_NULL for non-nullable DateTime. Code that needs to tell a real value from a
' fallback must compare against the fallback passed on that field's line.
#Region "Imports directives"

Imports System
Imports System.Collections
Imports System.Collections.Generic

Imports RENVATEC.Utilities
Imports Brinofen.Common.Data

#End Region

Namespace ProductManager

    Partial Public Class MasterProduct
        Inherits Brinofen.Common.Domain.EntityBase

#Region "Extended constructor"

        ''' <summary>
        ''' Extended constructor.
        ''' Population of the entity from a dictionary.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            ' The constructor has no MyBase.New call, so Visual Basic runs the parameterless
            ' EntityBase constructor before this first assignment. Each key is passed exactly as
            ' written. If a key is renamed here but not where the dictionary is filled, this line
            ' asks for a different entry.
            Me._commandToPerform = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CommandToPerform", String.Empty)
            ' Id is held as a String with an empty-string fallback, unlike the Int64 identifiers
            ' below.
            Me._id = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Id", String.Empty)

            ' Salestable fields
            Me._salesItemID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "SalesItemID", Int64.MinValue)
            Me._itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
            ' Int64 identifiers use Int64.MinValue as their fallback rather than 0, so a supplied
            ' ID of 0 stays distinguishable from the fallback.
            Me._itemID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ItemID", Int64.MinValue)
            Me._description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
            Me._description2 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description2", String.Empty)
            Me._groupID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "GroupID", Int64.MinValue)
            ' ItemClassID is Nullable(Of Int64), so its fallback is Nothing, while GroupID above
            ' uses Int64.MinValue. A test for an unset class must use HasValue, not a MinValue
            ' comparison.
            Me._itemClassID = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Int64))(dictionary, "ItemClassID", Nothing)
            Me._salesUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SalesUnit", String.Empty)
            ' Money fields are Decimal with a Decimal.MinValue fallback. Adding two such
            ' fallbacks, for example InventoryUnitCost plus SalesUnitCost, exceeds the Decimal
            ' range and throws OverflowException.
            Me._inventoryUnitCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "InventoryUnitCost", Decimal.MinValue)
            ' Double.MinValue is a finite value of about -1.8E308, not NaN, so a Double.IsNaN
            ' check does not detect this fallback.
            Me._salesUnitAmount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SalesUnitAmount", Double.MinValue)
            Me._salesUnitCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesUnitCost", Decimal.MinValue)
            Me._salesUnitPrice = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesUnitPrice", Decimal.MinValue)
            Me._salesItemPackSizeID = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Int64))(dictionary, "SalesItemPackSizeID", Nothing)
            ' Flags such as PerformVarianceAnalysis are Integer rather than Boolean. With the
            ' Int32.MinValue fallback, a test written as "= 1" treats the fallback as off, while
            ' "<> 0" treats it as on.
            Me._performVarianceAnalysis = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PerformVarianceAnalysis", Int32.MinValue)
            Me._performPackSizeAnalysis = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PerformPackSizeAnalysis", Int32.MinValue)
            Me._brand_Make = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Brand_Make", String.Empty)
            Me._flavour_Model = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Flavour_Model", String.Empty)
            Me._itemSize = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemSize", String.Empty)
            Me._barcode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Barcode", String.Empty)
            ' DisplayImage is Nullable(Of Int32), whereas Web_DisplayImage further down is a plain
            ' Integer with an Int32.MinValue fallback. The two need different unset checks.
            Me._displayImage = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Int32))(dictionary, "DisplayImage", Nothing)
            ' The NI_ values from here through NI_Cholesterol are all Nullable types that fall
            ' back to Nothing, not to a MinValue sentinel.
            Me._nI_HeartTick = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Int32))(dictionary, "NI_HeartTick", Nothing)
            Me._nI_Calories = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Double))(dictionary, "NI_Calories", Nothing)
            Me._nI_Protein = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Double))(dictionary, "NI_Protein", Nothing)
            Me._nI_Carbohydrates = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Double))(dictionary, "NI_Carbohydrates", Nothing)
            Me._nI_Energy = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Double))(dictionary, "NI_Energy", Nothing)
            Me._nI_Fat = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Double))(dictionary, "NI_Fat", Nothing)
            Me._nI_SaturatedFat = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Double))(dictionary, "NI_SaturatedFat", Nothing)
            Me._nI_DietryFibre = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Double))(dictionary, "NI_DietryFibre", Nothing)
            Me._nI_Sodium = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Double))(dictionary, "NI_Sodium", Nothing)
            Me._nI_Sugar = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Double))(dictionary, "NI_Sugar", Nothing)
            Me._nI_Cholesterol = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Double))(dictionary, "NI_Cholesterol", Nothing)
            ' The Web_ fields are Integer flags with Int32.MinValue fallbacks, the same pattern as
            ' the Perform fields.
            Me._web_ListItem = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Web_ListItem", Int32.MinValue)
            Me._web_DisplayImage = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Web_DisplayImage", Int32.MinValue)
            Me._web_NutritionalInfo = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Web_NutritionalInfo", Int32.MinValue)
            Me._type = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Type", String.Empty)
            Me._inventoryLink = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryLink", String.Empty)
            ' InventoryLinkID and the InventoryLink string above are read independently. Nothing
            ' here keeps them consistent with each other.
            Me._inventoryLinkID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "InventoryLinkID", Int64.MinValue)
            Me._salesCategoryID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "SalesCategoryID", Int64.MinValue)
            ' PackagingCost, LabourCost, WastageCost and BaseCost are read as separate values. No
            ' total is derived here, so each keeps its own Decimal.MinValue fallback.
            Me._packagingCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PackagingCost", Decimal.MinValue)
            Me._labourCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "LabourCost", Decimal.MinValue)
            Me._wastageCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "WastageCost", Decimal.MinValue)
            Me._baseCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "BaseCost", Decimal.MinValue)
            Me._incidenceCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "IncidenceCode", String.Empty)
            Me._countsAsItem = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "CountsAsItem", Int32.MinValue)
            Me._costCenterCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CostCenterCode", String.Empty)
            Me._salesItemDeptID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "SalesItemDeptID", Int64.MinValue)
            Me._salesUnitPrice2 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesUnitPrice2", Decimal.MinValue)
            Me._salesUnitPrice3 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesUnitPrice3", Decimal.MinValue)
            ' LastPriceChange is a non-nullable DateTime and cannot hold Nothing as an unset
            ' marker. Comparisons must use MxConstants.DATETIME_NULL, the fallback passed here.
            Me._lastPriceChange = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "LastPriceChange", MxConstants.DATETIME_NULL)
            ' LastPriceChangeUpdatedBy is read separately from LastPriceChange, so either can be
            ' set without the other.
            Me._lastPriceChangeUpdatedBy = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LastPriceChangeUpdatedBy", String.Empty)
            Me._salesItemGroup = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SalesItemGroup", String.Empty)
            ' SalesItemTypeID and SalesItemStyleID are Nullable(Of Int32), unlike most identifiers
            ' here, which are Int64.
            Me._salesItemTypeID = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Int32))(dictionary, "SalesItemTypeID", Nothing)
            Me._salesItemStyleID = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Int32))(dictionary, "SalesItemStyleID", Nothing)
            ' Boolean fields fall back to False, so the fallback cannot be told apart from a
            ' supplied False.
            Me._breakTableUsage = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "BreakTableUsage", False)
            Me._includeInForecast = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IncludeInForecast", False)
            Me._noOfCovers = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "NoOfCovers", Double.MinValue)
            Me._brandID = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Int32))(dictionary, "BrandID", Nothing)
            Me._basketCategoryValueId = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Int32))(dictionary, "BasketCategoryValueId", Nothing)
            ' ValidForSaleFrom and ValidForSaleTo are each Nullable, and either may be Nothing on
            ' its own. No check here requires From to be earlier than To.
            Me._validForSaleFrom = DataHelper.TryGetValueFromDictionary(Of Nullable(Of DateTime))(dictionary, "ValidForSaleFrom", Nothing)
            Me._validForSaleTo = DataHelper.TryGetValueFromDictionary(Of Nullable(Of DateTime))(dictionary, "ValidForSaleTo", Nothing)
            ' The online text fields fall back to String.Empty, so string methods can be called on
            ' them without a null test when the fallback applies.
            Me._onlineName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "OnlineName", String.Empty)
            Me._onlineDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "OnlineDescription", String.Empty)
            Me._onlineSummary = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "OnlineSummary", String.Empty)
            Me._inUse = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "InUse", Int32.MinValue)

            ' Inventorytable fields
            Me._gST = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "GST", Int32.MinValue)
            ' GST on the line above and Waste are both Integer values with Int32.MinValue
            ' fallbacks.
            Me._waste = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Waste", Int32.MinValue)
            Me._itemKitID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ItemKitID", Int64.MinValue)
            Me._supplier = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Supplier", String.Empty)
            ' PurchaseUnit's fallback is Nothing, a null reference, unlike most strings here.
            ' Calling Trim or Length on it then throws NullReferenceException. InventoryUnit,
            ' BaseUnit, ForecastUnit and the StocktakeUnit fields follow the same pattern.
            Me._purchaseUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PurchaseUnit", Nothing)
            Me._inventoryUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", Nothing)
            ' In Visual Basic, Nothing passed for an Integer type argument is 0. PerformStockTake
            ' therefore falls back to 0, whereas the neighbouring Integer flags fall back to
            ' Int32.MinValue.
            Me._performStockTake = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PerformStockTake", Nothing)
            Me._performStockTakeAnalysis = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PerformStockTakeAnalysis", Int32.MinValue)
            Me._performSalesAnalysis = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PerformSalesAnalysis", Int32.MinValue)
            ' ItemSalesCategoryID is read independently of SalesCategoryID in the sales group. The
            ' two are not reconciled here.
            Me._itemSalesCategoryID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ItemSalesCategoryID", Int64.MinValue)
            Me._subCategoryID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "SubCategoryID", Int64.MinValue)
            Me._baseUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "BaseUnit", Nothing)
            Me._performForecast = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PerformForecast", Int32.MinValue)
            Me._forecastUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ForecastUnit", Nothing)
            ' ClassCode is the only field here with a non-empty literal fallback. When the
            ' fallback applies, the entity carries "IV" rather than an empty string.
            Me._classCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ClassCode", "IV")
            Me._itemType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemType", String.Empty)
            ' Like PerformStockTake, TaxableFlag receives Nothing for an Integer type argument, so
            ' its fallback is 0.
            Me._taxableFlag = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TaxableFlag", Nothing)
            Me._trackSalesFlag = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TrackSalesFlag", Int32.MinValue)
            Me._averageCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "AverageCost", Decimal.MinValue)
            Me._lastCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "LastCost", Decimal.MinValue)
            ' All the Last...Date fields are non-nullable DateTime and share the
            ' MxConstants.DATETIME_NULL fallback.
            Me._lastSalesDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "LastSalesDate", MxConstants.DATETIME_NULL)
            Me._lastSalesReturnDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "LastSalesReturnDate", MxConstants.DATETIME_NULL)
            ' The keys LastPurcahseDate and LastPurchaseRetrunDate are matched as written, so
            ' whatever fills the dictionary must use these exact spellings.
            Me._lastPurcahseDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "LastPurcahseDate", MxConstants.DATETIME_NULL)
            Me._lastPurchaseRetrunDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "LastPurchaseRetrunDate", MxConstants.DATETIME_NULL)
            Me._lastVendor = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LastVendor", String.Empty)
            Me._manufacturerID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ManufacturerID", Int64.MinValue)
            Me._easyOrderFlag = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "EasyOrderFlag", Int32.MinValue)
            Me._itemRoyaltyGroupID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ItemRoyaltyGroupID", Int64.MinValue)
            Me._subGroupID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "SubGroupID", Int64.MinValue)
            Me._stocktakeUnit1 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StocktakeUnit1", Nothing)
            Me._stocktakeUnit2 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StocktakeUnit2", Nothing)
            Me._stocktakeUnit4 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StocktakeUnit4", Nothing)
            Me._trackSales = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TrackSales", Int32.MinValue)
            Me._rebate = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Rebate", Int32.MinValue)
            Me._stocktakeGroupID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "StocktakeGroupID", Int64.MinValue)
            Me._yieldClassID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "YieldClassID", Int64.MinValue)
            Me._includeInYield = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "IncludeInYield", Int32.MinValue)
            ' CountType is Int64, so it falls back to Int64.MinValue, not Int32.MinValue.
            Me._countType = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "CountType", Int64.MinValue)
            Me._otherID = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "OtherID", String.Empty)
            Me._inventoryUpdateMethod = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUpdateMethod", String.Empty)
            Me._orderClassID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "OrderClassID", Int32.MinValue)
            ' MultiOrder is a Byte, which has no negative range, so Nothing gives a fallback of 0.
            Me._multiOrder = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "MultiOrder", Nothing)
            Me._expiryTime = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ExpiryTime", Int32.MinValue)
            Me._orderCategoryID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "OrderCategoryID", Int32.MinValue)
            ' LocalOrderItem is a Boolean with a False fallback, although many neighbouring flags
            ' are Integer.
            Me._localOrderItem = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "LocalOrderItem", False)
            Me._purchasesItemDeptID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PurchasesItemDeptID", Int32.MinValue)
            ' PreparationUnitID, ProductionUnitID, PurchaseUnitID and InnerUnitID are Int16 fields
            ' with an Int16.MinValue fallback of -32768. The type argument must stay Int16 to
            ' match the field.
            Me._preparationUnitID = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "PreparationUnitID", Int16.MinValue)
            Me._preparationGroupID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "PreparationGroupID", Int64.MinValue)
            ' PreparationThawGroupID is read separately from PreparationGroupID on the line above.
            ' Both use Int64.MinValue.
            Me._preparationThawGroupID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "PreparationThawGroupID", Int64.MinValue)
            Me._productionUnitID = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "ProductionUnitID", Int16.MinValue)

            ' Vendortable fields
            Me._vendorItemID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "VendorItemID", Int64.MinValue)
            ' The vendor group holds scalar values for one vendor. No collection of vendors is
            ' read here.
            Me._vendorID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "VendorID", Int64.MinValue)
            Me._vendorName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorName", String.Empty)
            ' VendorPrice is Decimal with a Decimal.MinValue fallback, the same as the sales
            ' prices.
            Me._vendorPrice = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "VendorPrice", Decimal.MinValue)
            Me._vendorCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorCode", String.Empty)
            Me._vendorBin = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorBin", String.Empty)
            Me._vendorDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorDescription", String.Empty)
            ' PurchaseUnitID is an Int16 read independently of the PurchaseUnit string, so the two
            ' are not checked against each other.
            Me._purchaseUnitID = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "PurchaseUnitID", Int16.MinValue)
            Me._localVendor = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "LocalVendor", False)

            ' Itemstoretable fields
            Me._updateStores = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateStores", False)
            ' ItemGroupID and the ItemGroup text on the next line are separate entries, and either
            ' may hold its fallback alone.
            Me._itemGroupID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ItemGroupID", Int64.MinValue)
            Me._itemGroup = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemGroup", String.Empty)
            ' MinOrderQty and MaxOrderQty both fall back to Double.MinValue. Nothing here checks
            ' that the minimum does not exceed the maximum.
            Me._minOrderQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MinOrderQty", Double.MinValue)
            Me._maxOrderQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MaxOrderQty", Double.MinValue)
            Me._restrictedOrder = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "RestrictedOrder", False)
            ' IntroductionDate and DiscontinueDate are Nullable(Of DateTime) and use Nothing,
            ' unlike the Last...Date fields, which use MxConstants.DATETIME_NULL.
            Me._introductionDate = DataHelper.TryGetValueFromDictionary(Of Nullable(Of DateTime))(dictionary, "IntroductionDate", Nothing)
            Me._discontinueDate = DataHelper.TryGetValueFromDictionary(Of Nullable(Of DateTime))(dictionary, "DiscontinueDate", Nothing)
            ' BillingVendorID is Nullable(Of Int64), whereas VendorID uses an Int64.MinValue
            ' fallback. The two need different unset checks.
            Me._billingVendorID = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Int64))(dictionary, "BillingVendorID", Nothing)

            ' Itemunittable fields
            Me._updateEntityPrice = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateEntityPrice", False)
            ' UpdateEntityPrice and UpdateEntityUnit fall back to False.
            Me._updateEntityUnit = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateEntityUnit", False)
            ' InnerUnitID follows the Int16.MinValue pattern of the other unit identifiers and is
            ' the last field filled.
            Me._innerUnitID = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "InnerUnitID", Int16.MinValue)

        End Sub

#End Region

    End Class
End Namespace
