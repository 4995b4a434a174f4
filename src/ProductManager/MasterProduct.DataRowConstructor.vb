' Builds a MasterProduct from one DataRow by copying each named column into its backing field. The
' column is read through DataHelper.TryGetValueFromRow, with a fallback for each type passed as
' the third argument. Non-nullable numbers fall back to their type's MinValue. Nullable types fall
' back to Nothing, Booleans to False, and DateTime fields to MxConstants.DATETIME_NULL. A few
' fields break this pattern: PerformStockTake, TaxableFlag, MultiOrder and ClassCode. The second
' constructor takes an IDataReader and forwards it, together with True, to the class's
' two-argument constructor, so reader-based construction runs through that overload instead.
Imports Brinofen.BusinessObjects.Recipe

Imports Brinofen.Common
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.XsltExports.BusinessObjects
Imports Brinofen.XsltExports.BusinessObjects.Enterprise
Imports RENVATEC.Utilities
Imports Brinofen.Configuration

Namespace ProductManager

    ''' <summary>
    ''' Enterprise Master Products
    ''' </summary>
    Partial Public Class MasterProduct
        Inherits EntityBase

#Region " Partial "

#Region " references "
#End Region

#End Region

#Region " Members "

#End Region

#Region " Constructors "


        ''' <summary>
        ''' Initialises a new instance with values from the specified data row.
        ''' </summary>
        ''' <param name="row">The row contains values to initialise the new instance properties.</param>
        Public Sub New(ByVal row As DataRow)
            ' No MyBase call appears, so this constructor implicitly runs EntityBase's
            ' parameterless constructor before these assignments. Each assignment reads its own
            ' column and sets its own field, so the order of the lines has no effect. Every column
            ' name is a string literal that must match the row's column name exactly, or the
            ' fallback comes into play.
            Me._commandToPerform = DataHelper.TryGetValueFromRow(Of String)(row, "CommandToPerform", Nothing)
            Me._id = DataHelper.TryGetValueFromRow(Of String)(row, "Id", Nothing)
            ' Non-nullable Long IDs fall back to Long.MinValue, which is -9223372036854775808,
            ' rather than 0. A stored ID of 0 therefore stays distinct from the fallback. ItemID,
            ' GroupID, InventoryLinkID and the other Long IDs below follow the same rule.
            Me._salesItemID = DataHelper.TryGetValueFromRow(Of Long)(row, "SalesItemID", Long.MinValue)
            Me._itemCode = DataHelper.TryGetValueFromRow(Of String)(row, "ItemCode", Nothing)
            Me._itemID = DataHelper.TryGetValueFromRow(Of Long)(row, "ItemID", Long.MinValue)
            Me._description = DataHelper.TryGetValueFromRow(Of String)(row, "Description", Nothing)
            Me._description2 = DataHelper.TryGetValueFromRow(Of String)(row, "Description2", Nothing)
            Me._groupID = DataHelper.TryGetValueFromRow(Of Long)(row, "GroupID", Long.MinValue)
            ' ItemClassID is read as System.Nullable(Of Long), which is the same type as the Long?
            ' written for SalesItemPackSizeID. Its fallback is Nothing, not the Long.MinValue
            ' sentinel used for GroupID just above, so code that tests these two fields for a
            ' missing value needs different checks.
            Me._itemClassID = DataHelper.TryGetValueFromRow(Of System.Nullable(Of Long))(row, "ItemClassID", Nothing)
            Me._salesUnit = DataHelper.TryGetValueFromRow(Of String)(row, "SalesUnit", Nothing)
            ' Decimal money fields fall back to Decimal.MinValue, which is
            ' -79228162514264337593543950335. Any sum or average over costs or prices has to leave
            ' out that sentinel, or a single fallback swamps the total. The same applies to
            ' PackagingCost through BaseCost, SalesUnitPrice2 and 3, AverageCost, LastCost and
            ' VendorPrice.
            Me._inventoryUnitCost = DataHelper.TryGetValueFromRow(Of Decimal)(row, "InventoryUnitCost", Decimal.MinValue)
            ' Double quantities fall back to Double.MinValue, which is about -1.797E+308.
            ' NoOfCovers, MinOrderQty and MaxOrderQty follow the same rule. Multiplying by this
            ' fallback gives a huge negative value or overflows to negative infinity.
            Me._salesUnitAmount = DataHelper.TryGetValueFromRow(Of Double)(row, "SalesUnitAmount", Double.MinValue)
            Me._salesUnitCost = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesUnitCost", Decimal.MinValue)
            Me._salesUnitPrice = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesUnitPrice", Decimal.MinValue)
            Me._salesItemPackSizeID = DataHelper.TryGetValueFromRow(Of Long?)(row, "SalesItemPackSizeID", Nothing)
            ' These analysis flags are plain Integers that fall back to Integer.MinValue, which is
            ' -2147483648, not 0. A test such as "flag <> 0" therefore counts a fallback as set.
            Me._performVarianceAnalysis = DataHelper.TryGetValueFromRow(Of Integer)(row, "PerformVarianceAnalysis", Integer.MinValue)
            Me._performPackSizeAnalysis = DataHelper.TryGetValueFromRow(Of Integer)(row, "PerformPackSizeAnalysis", Integer.MinValue)
            Me._brand_Make = DataHelper.TryGetValueFromRow(Of String)(row, "Brand_Make", Nothing)
            Me._flavour_Model = DataHelper.TryGetValueFromRow(Of String)(row, "Flavour_Model", Nothing)
            Me._itemSize = DataHelper.TryGetValueFromRow(Of String)(row, "ItemSize", Nothing)
            Me._barcode = DataHelper.TryGetValueFromRow(Of String)(row, "Barcode", Nothing)
            ' From here through NI_Cholesterol, the fields are nullable Integer or Double and fall
            ' back to Nothing. A missing nutritional figure stays Nothing rather than turning into
            ' 0 or a MinValue sentinel.
            Me._displayImage = DataHelper.TryGetValueFromRow(Of Integer?)(row, "DisplayImage", Nothing)
            Me._nI_HeartTick = DataHelper.TryGetValueFromRow(Of Integer?)(row, "NI_HeartTick", Nothing)
            Me._nI_Calories = DataHelper.TryGetValueFromRow(Of Double?)(row, "NI_Calories", Nothing)
            Me._nI_Protein = DataHelper.TryGetValueFromRow(Of Double?)(row, "NI_Protein", Nothing)
            Me._nI_Carbohydrates = DataHelper.TryGetValueFromRow(Of Double?)(row, "NI_Carbohydrates", Nothing)
            Me._nI_Energy = DataHelper.TryGetValueFromRow(Of Double?)(row, "NI_Energy", Nothing)
            Me._nI_Fat = DataHelper.TryGetValueFromRow(Of Double?)(row, "NI_Fat", Nothing)
            Me._nI_SaturatedFat = DataHelper.TryGetValueFromRow(Of Double?)(row, "NI_SaturatedFat", Nothing)
            Me._nI_DietryFibre = DataHelper.TryGetValueFromRow(Of Double?)(row, "NI_DietryFibre", Nothing)
            Me._nI_Sodium = DataHelper.TryGetValueFromRow(Of Double?)(row, "NI_Sodium", Nothing)
            Me._nI_Sugar = DataHelper.TryGetValueFromRow(Of Double?)(row, "NI_Sugar", Nothing)
            Me._nI_Cholesterol = DataHelper.TryGetValueFromRow(Of Double?)(row, "NI_Cholesterol", Nothing)
            ' The Web_ flags go back to non-nullable Integer with the Integer.MinValue fallback,
            ' unlike the nullable DisplayImage and NI_HeartTick fields just above.
            Me._web_ListItem = DataHelper.TryGetValueFromRow(Of Integer)(row, "Web_ListItem", Integer.MinValue)
            Me._web_DisplayImage = DataHelper.TryGetValueFromRow(Of Integer)(row, "Web_DisplayImage", Integer.MinValue)
            Me._web_NutritionalInfo = DataHelper.TryGetValueFromRow(Of Integer)(row, "Web_NutritionalInfo", Integer.MinValue)
            Me._type = DataHelper.TryGetValueFromRow(Of String)(row, "Type", Nothing)
            Me._inventoryLink = DataHelper.TryGetValueFromRow(Of String)(row, "InventoryLink", Nothing)
            Me._inventoryLinkID = DataHelper.TryGetValueFromRow(Of Long)(row, "InventoryLinkID", Long.MinValue)
            Me._salesCategoryID = DataHelper.TryGetValueFromRow(Of Long)(row, "SalesCategoryID", Long.MinValue)
            Me._packagingCost = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PackagingCost", Decimal.MinValue)
            Me._labourCost = DataHelper.TryGetValueFromRow(Of Decimal)(row, "LabourCost", Decimal.MinValue)
            Me._wastageCost = DataHelper.TryGetValueFromRow(Of Decimal)(row, "WastageCost", Decimal.MinValue)
            Me._baseCost = DataHelper.TryGetValueFromRow(Of Decimal)(row, "BaseCost", Decimal.MinValue)
            Me._incidenceCode = DataHelper.TryGetValueFromRow(Of String)(row, "IncidenceCode", Nothing)
            Me._countsAsItem = DataHelper.TryGetValueFromRow(Of Integer)(row, "CountsAsItem", Integer.MinValue)
            Me._costCenterCode = DataHelper.TryGetValueFromRow(Of String)(row, "CostCenterCode", Nothing)
            Me._salesItemDeptID = DataHelper.TryGetValueFromRow(Of Long)(row, "SalesItemDeptID", Long.MinValue)
            Me._salesUnitPrice2 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesUnitPrice2", Decimal.MinValue)
            Me._salesUnitPrice3 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesUnitPrice3", Decimal.MinValue)
            ' Non-nullable DateTime fields fall back to MxConstants.DATETIME_NULL. Checks for a
            ' missing date should compare against that same constant, not against a literal date
            ' or DateTime.MinValue. LastSalesDate and the three related purchase and return dates
            ' use the same constant.
            Me._lastPriceChange = DataHelper.TryGetValueFromRow(Of DateTime)(row, "LastPriceChange", MxConstants.DATETIME_NULL)
            Me._lastPriceChangeUpdatedBy = DataHelper.TryGetValueFromRow(Of String)(row, "LastPriceChangeUpdatedBy", Nothing)
            Me._salesItemGroup = DataHelper.TryGetValueFromRow(Of String)(row, "SalesItemGroup", Nothing)
            Me._salesItemTypeID = DataHelper.TryGetValueFromRow(Of Integer?)(row, "SalesItemTypeID", Nothing)
            Me._salesItemStyleID = DataHelper.TryGetValueFromRow(Of Integer?)(row, "SalesItemStyleID", Nothing)
            ' Boolean fields fall back to False, so a missing flag looks the same as an explicit
            ' False. BreakTableUsage, IncludeInForecast, LocalOrderItem, LocalVendor and the
            ' Update flags all behave this way.
            Me._breakTableUsage = DataHelper.TryGetValueFromRow(Of Boolean)(row, "BreakTableUsage", False)
            Me._includeInForecast = DataHelper.TryGetValueFromRow(Of Boolean)(row, "IncludeInForecast", False)
            Me._noOfCovers = DataHelper.TryGetValueFromRow(Of Double)(row, "NoOfCovers", Double.MinValue)
            Me._brandID = DataHelper.TryGetValueFromRow(Of Integer?)(row, "BrandID", Nothing)
            Me._basketCategoryValueId = DataHelper.TryGetValueFromRow(Of Integer?)(row, "BasketCategoryValueId", Nothing)
            ' The sale window uses DateTime?, so a missing bound stays Nothing. This differs from
            ' LastPriceChange, which gets the MxConstants.DATETIME_NULL sentinel.
            Me._validForSaleFrom = DataHelper.TryGetValueFromRow(Of DateTime?)(row, "ValidForSaleFrom", Nothing)
            Me._validForSaleTo = DataHelper.TryGetValueFromRow(Of DateTime?)(row, "ValidForSaleTo", Nothing)
            Me._onlineName = DataHelper.TryGetValueFromRow(Of String)(row, "OnlineName", Nothing)
            Me._onlineDescription = DataHelper.TryGetValueFromRow(Of String)(row, "OnlineDescription", Nothing)
            Me._onlineSummary = DataHelper.TryGetValueFromRow(Of String)(row, "OnlineSummary", Nothing)
            Me._inUse = DataHelper.TryGetValueFromRow(Of Integer)(row, "InUse", Integer.MinValue)
            Me._gST = DataHelper.TryGetValueFromRow(Of Integer)(row, "GST", Integer.MinValue)
            Me._waste = DataHelper.TryGetValueFromRow(Of Integer)(row, "Waste", Integer.MinValue)
            Me._itemKitID = DataHelper.TryGetValueFromRow(Of Long)(row, "ItemKitID", Long.MinValue)
            Me._supplier = DataHelper.TryGetValueFromRow(Of String)(row, "Supplier", Nothing)
            Me._purchaseUnit = DataHelper.TryGetValueFromRow(Of String)(row, "PurchaseUnit", Nothing)
            Me._inventoryUnit = DataHelper.TryGetValueFromRow(Of String)(row, "InventoryUnit", Nothing)
            ' PerformStockTake falls back to 0, while PerformStockTakeAnalysis on the next line
            ' falls back to Integer.MinValue. A missing PerformStockTake therefore reads as an
            ' ordinary zero flag.
            Me._performStockTake = DataHelper.TryGetValueFromRow(Of Integer)(row, "PerformStockTake", 0)
            Me._performStockTakeAnalysis = DataHelper.TryGetValueFromRow(Of Integer)(row, "PerformStockTakeAnalysis", Integer.MinValue)
            Me._performSalesAnalysis = DataHelper.TryGetValueFromRow(Of Integer)(row, "PerformSalesAnalysis", Integer.MinValue)
            Me._itemSalesCategoryID = DataHelper.TryGetValueFromRow(Of Long)(row, "ItemSalesCategoryID", Long.MinValue)
            Me._subCategoryID = DataHelper.TryGetValueFromRow(Of Long)(row, "SubCategoryID", Long.MinValue)
            Me._baseUnit = DataHelper.TryGetValueFromRow(Of String)(row, "BaseUnit", Nothing)
            Me._performForecast = DataHelper.TryGetValueFromRow(Of Integer)(row, "PerformForecast", Integer.MinValue)
            Me._forecastUnit = DataHelper.TryGetValueFromRow(Of String)(row, "ForecastUnit", Nothing)
            ' ClassCode is the only String field here whose fallback is not Nothing. It falls back
            ' to "IV", so the field is never Nothing from the fallback alone.
            Me._classCode = DataHelper.TryGetValueFromRow(Of String)(row, "ClassCode", "IV")
            Me._itemType = DataHelper.TryGetValueFromRow(Of String)(row, "ItemType", Nothing)
            ' TaxableFlag, like PerformStockTake, falls back to 0 instead of Integer.MinValue.
            ' TrackSalesFlag, on the next line, uses the MinValue sentinel.
            Me._taxableFlag = DataHelper.TryGetValueFromRow(Of Integer)(row, "TaxableFlag", 0)
            Me._trackSalesFlag = DataHelper.TryGetValueFromRow(Of Integer)(row, "TrackSalesFlag", Integer.MinValue)
            Me._averageCost = DataHelper.TryGetValueFromRow(Of Decimal)(row, "AverageCost", Decimal.MinValue)
            Me._lastCost = DataHelper.TryGetValueFromRow(Of Decimal)(row, "LastCost", Decimal.MinValue)
            Me._lastSalesDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "LastSalesDate", MxConstants.DATETIME_NULL)
            Me._lastSalesReturnDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "LastSalesReturnDate", MxConstants.DATETIME_NULL)
            ' The field name and the column literal share the spelling LastPurcahseDate, and
            ' LastPurchaseRetrunDate on the next line does the same. Changing either spelling
            ' means changing the source column name to match.
            Me._lastPurcahseDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "LastPurcahseDate", MxConstants.DATETIME_NULL)
            Me._lastPurchaseRetrunDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "LastPurchaseRetrunDate", MxConstants.DATETIME_NULL)
            Me._lastVendor = DataHelper.TryGetValueFromRow(Of String)(row, "LastVendor", Nothing)
            Me._manufacturerID = DataHelper.TryGetValueFromRow(Of Long)(row, "ManufacturerID", Long.MinValue)
            Me._easyOrderFlag = DataHelper.TryGetValueFromRow(Of Integer)(row, "EasyOrderFlag", Integer.MinValue)
            Me._itemRoyaltyGroupID = DataHelper.TryGetValueFromRow(Of Long)(row, "ItemRoyaltyGroupID", Long.MinValue)
            Me._subGroupID = DataHelper.TryGetValueFromRow(Of Long)(row, "SubGroupID", Long.MinValue)
            ' for secondary data
            Me._stocktakeUnit1 = DataHelper.TryGetValueFromRow(Of String)(row, "StocktakeUnit1", Nothing)
            Me._stocktakeUnit2 = DataHelper.TryGetValueFromRow(Of String)(row, "StocktakeUnit2", Nothing)
            Me._stocktakeUnit4 = DataHelper.TryGetValueFromRow(Of String)(row, "StocktakeUnit4", Nothing)
            ' TrackSales is a separate column from TrackSalesFlag above, and each is read into its
            ' own field with the Integer.MinValue fallback.
            Me._trackSales = DataHelper.TryGetValueFromRow(Of Integer)(row, "TrackSales", Integer.MinValue)
            Me._rebate = DataHelper.TryGetValueFromRow(Of Integer)(row, "Rebate", Integer.MinValue)
            Me._stocktakeGroupID = DataHelper.TryGetValueFromRow(Of Long)(row, "StocktakeGroupID", Long.MinValue)
            Me._yieldClassID = DataHelper.TryGetValueFromRow(Of Long)(row, "YieldClassID", Long.MinValue)
            Me._includeInYield = DataHelper.TryGetValueFromRow(Of Integer)(row, "IncludeInYield", Integer.MinValue)
            ' CountType is read as a Long with the Long.MinValue fallback, the same as the ID
            ' fields.
            Me._countType = DataHelper.TryGetValueFromRow(Of Long)(row, "CountType", Long.MinValue)
            Me._otherID = DataHelper.TryGetValueFromRow(Of String)(row, "OtherID", Nothing)
            Me._inventoryUpdateMethod = DataHelper.TryGetValueFromRow(Of String)(row, "InventoryUpdateMethod", Nothing)
            Me._orderClassID = DataHelper.TryGetValueFromRow(Of Integer)(row, "OrderClassID", Integer.MinValue)
            ' MultiOrder is a Byte with fallback 0. Byte.MinValue is also 0, so for this field the
            ' fallback cannot be told apart from a stored zero, unlike the MinValue sentinels used
            ' elsewhere.
            Me._multiOrder = DataHelper.TryGetValueFromRow(Of Byte)(row, "MultiOrder", 0)
            Me._expiryTime = DataHelper.TryGetValueFromRow(Of Integer)(row, "ExpiryTime", Integer.MinValue)
            Me._orderCategoryID = DataHelper.TryGetValueFromRow(Of Integer)(row, "OrderCategoryID", Integer.MinValue)
            Me._localOrderItem = DataHelper.TryGetValueFromRow(Of Boolean)(row, "LocalOrderItem", False)
            Me._purchasesItemDeptID = DataHelper.TryGetValueFromRow(Of Integer)(row, "PurchasesItemDeptID", Integer.MinValue)
            ' Short unit IDs fall back to Short.MinValue, which is -32768. ProductionUnitID,
            ' PurchaseUnitID and InnerUnitID follow the same rule, while the group IDs read
            ' alongside them are Long with Long.MinValue.
            Me._preparationUnitID = DataHelper.TryGetValueFromRow(Of Short)(row, "PreparationUnitID", Short.MinValue)
            Me._preparationGroupID = DataHelper.TryGetValueFromRow(Of Long)(row, "PreparationGroupID", Long.MinValue)
            Me._preparationThawGroupID = DataHelper.TryGetValueFromRow(Of Long)(row, "PreparationThawGroupID", Long.MinValue)
            Me._productionUnitID = DataHelper.TryGetValueFromRow(Of Short)(row, "ProductionUnitID", Short.MinValue)
            Me._vendorItemID = DataHelper.TryGetValueFromRow(Of Long)(row, "VendorItemID", Long.MinValue)
            ' VendorID is a non-nullable Long with the Long.MinValue fallback, whereas
            ' BillingVendorID further down is Long? and falls back to Nothing.
            Me._vendorID = DataHelper.TryGetValueFromRow(Of Long)(row, "VendorID", Long.MinValue)
            Me._vendorName = DataHelper.TryGetValueFromRow(Of String)(row, "VendorName", Nothing)
            Me._vendorPrice = DataHelper.TryGetValueFromRow(Of Decimal)(row, "VendorPrice", Decimal.MinValue)
            Me._vendorCode = DataHelper.TryGetValueFromRow(Of String)(row, "VendorCode", Nothing)
            Me._vendorBin = DataHelper.TryGetValueFromRow(Of String)(row, "VendorBin", Nothing)
            Me._vendorDescription = DataHelper.TryGetValueFromRow(Of String)(row, "VendorDescription", Nothing)
            Me._purchaseUnitID = DataHelper.TryGetValueFromRow(Of Short)(row, "PurchaseUnitID", Short.MinValue)
            Me._localVendor = DataHelper.TryGetValueFromRow(Of Boolean)(row, "LocalVendor", False)
            Me._updateStores = DataHelper.TryGetValueFromRow(Of Boolean)(row, "UpdateStores", False)
            Me._itemGroupID = DataHelper.TryGetValueFromRow(Of Long)(row, "ItemGroupID", Long.MinValue)
            Me._itemGroup = DataHelper.TryGetValueFromRow(Of String)(row, "ItemGroup", Nothing)
            Me._minOrderQty = DataHelper.TryGetValueFromRow(Of Double)(row, "MinOrderQty", Double.MinValue)
            Me._maxOrderQty = DataHelper.TryGetValueFromRow(Of Double)(row, "MaxOrderQty", Double.MinValue)
            Me._restrictedOrder = DataHelper.TryGetValueFromRow(Of Boolean)(row, "RestrictedOrder", False)
            ' IntroductionDate and DiscontinueDate are DateTime? with a Nothing fallback, matching
            ' the ValidForSale pair rather than the MxConstants.DATETIME_NULL sentinel.
            Me._introductionDate = DataHelper.TryGetValueFromRow(Of DateTime?)(row, "IntroductionDate", Nothing)
            Me._discontinueDate = DataHelper.TryGetValueFromRow(Of DateTime?)(row, "DiscontinueDate", Nothing)
            Me._billingVendorID = DataHelper.TryGetValueFromRow(Of Long?)(row, "BillingVendorID", Nothing)
            Me._updateEntityPrice = DataHelper.TryGetValueFromRow(Of Boolean)(row, "UpdateEntityPrice", False)
            Me._updateEntityUnit = DataHelper.TryGetValueFromRow(Of Boolean)(row, "UpdateEntityUnit", False)
            ' InnerUnitID is the last field read, and no further setup follows. The instance is
            ' fully populated once this line runs.
            Me._innerUnitID = DataHelper.TryGetValueFromRow(Of Short)(row, "InnerUnitID", Short.MinValue)
        End Sub

        ''' <summary>
        ''' Initialises New instance of <see cref="Brinofen.BusinessObjects.ProductManager.MasterProduct">MasterProduct</see> class with values
        ''' from specified data reader argument.
        ''' </summary>
        ''' <param name="reader">The reader contains values to initialisie the new instance properties.</param>
        Public Sub New(ByVal reader As IDataReader)
            ' Delegates to the constructor taking an IDataReader and a Boolean, passing True.
            ' Nothing in this overload reads from the reader itself.
            Me.New(reader, True)
        End Sub

#End Region

    End Class

End Namespace
