' Exposes a product's stored values as a name-keyed dictionary, and supplies one shared
' MasterProduct whose members all hold marker values. The Items getter fills its dictionary from
' the backing fields the first time it is read and returns that same dictionary from then on. A
' field reassigned after that first read therefore keeps its old value in the dictionary. The
' Empty getter fills a fresh instance by assigning each of its members, then publishes it into the
' shared _empty field with an atomic compare-and-swap, and hands every caller that one object. The
' two members share no state, but reading Items on Empty yields the marker values set below.
Imports System
Imports System.Web
Imports System.Xml.Serialization

Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Context
Imports Brinofen.Common.Validation
Imports Brinofen.Common.PreCondition
Imports Brinofen.Common.Extensions
Imports Brinofen.Common.DataAccess
Imports Brinofen.Common.Exceptions

Imports Brinofen.BusinessObjects.Core

Namespace ProductManager

    Partial Public Class MasterProduct
        Inherits EntityBase

#Region "Members"

#Region "Items Collection"

        ''' <summary>
        ''' XmlSerializer cannot serialize types that implement IDictionary, so XmlIgnore keeps this
        ''' dictionary out of XML serialization of the product. The property overrides the
        ''' EntityBase member, so code holding the base type gets this dictionary.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get

                ' The dictionary is created once and then cached in _items, and nothing in this
                ' getter rebuilds it. For example, if _salesUnitPrice holds 4.50 at the first read
                ' and later becomes 5.00, Items("SalesUnitPrice") still returns 4.50.
                If _items Is Nothing Then

                    ' The dictionary uses the default string comparer, so lookups are
                    ' case-sensitive. Items("ItemCode") works, while Items("itemcode") throws
                    ' KeyNotFoundException.
                    _items = New Dictionary(Of String, Object)

                    ' Each key is the backing field's name without the leading underscore, spelled
                    ' exactly as written here. Keys must be unique, because Add throws
                    ' ArgumentException on a duplicate, and that error would surface on the first
                    ' read of Items.
                    _items.Add("CommandToPerform", _commandToPerform)
                    _items.Add("Id", _id)
                    _items.Add("SalesItemID", _salesItemID)
                    _items.Add("ItemCode", _itemCode)
                    _items.Add("ItemID", _itemID)
                    _items.Add("Description", _description)
                    _items.Add("Description2", _description2)
                    _items.Add("GroupID", _groupID)
                    _items.Add("ItemClassID", _itemClassID)
                    _items.Add("SalesUnit", _salesUnit)
                    ' Value-type fields are boxed when added, so each entry is a copy taken at
                    ' this moment. It must be cast back to the field's own type when read.
                    _items.Add("InventoryUnitCost", _inventoryUnitCost)
                    _items.Add("SalesUnitAmount", _salesUnitAmount)
                    _items.Add("SalesUnitCost", _salesUnitCost)
                    _items.Add("SalesUnitPrice", _salesUnitPrice)
                    _items.Add("SalesItemPackSizeID", _salesItemPackSizeID)
                    _items.Add("PerformVarianceAnalysis", _performVarianceAnalysis)
                    _items.Add("PerformPackSizeAnalysis", _performPackSizeAnalysis)
                    _items.Add("Brand_Make", _brand_Make)
                    _items.Add("Flavour_Model", _flavour_Model)
                    _items.Add("ItemSize", _itemSize)
                    _items.Add("Barcode", _barcode)
                    _items.Add("DisplayImage", _displayImage)
                    _items.Add("NI_HeartTick", _nI_HeartTick)
                    _items.Add("NI_Calories", _nI_Calories)
                    _items.Add("NI_Protein", _nI_Protein)
                    _items.Add("NI_Carbohydrates", _nI_Carbohydrates)
                    _items.Add("NI_Energy", _nI_Energy)
                    _items.Add("NI_Fat", _nI_Fat)
                    _items.Add("NI_SaturatedFat", _nI_SaturatedFat)
                    _items.Add("NI_DietryFibre", _nI_DietryFibre)
                    _items.Add("NI_Sodium", _nI_Sodium)
                    _items.Add("NI_Sugar", _nI_Sugar)
                    _items.Add("NI_Cholesterol", _nI_Cholesterol)
                    _items.Add("Web_ListItem", _web_ListItem)
                    _items.Add("Web_DisplayImage", _web_DisplayImage)
                    _items.Add("Web_NutritionalInfo", _web_NutritionalInfo)
                    _items.Add("Type", _type)
                    _items.Add("InventoryLink", _inventoryLink)
                    _items.Add("InventoryLinkID", _inventoryLinkID)
                    _items.Add("SalesCategoryID", _salesCategoryID)
                    _items.Add("PackagingCost", _packagingCost)
                    _items.Add("LabourCost", _labourCost)
                    _items.Add("WastageCost", _wastageCost)
                    _items.Add("BaseCost", _baseCost)
                    _items.Add("IncidenceCode", _incidenceCode)
                    _items.Add("CountsAsItem", _countsAsItem)
                    _items.Add("CostCenterCode", _costCenterCode)
                    _items.Add("SalesItemDeptID", _salesItemDeptID)
                    _items.Add("SalesUnitPrice2", _salesUnitPrice2)
                    _items.Add("SalesUnitPrice3", _salesUnitPrice3)
                    _items.Add("LastPriceChange", _lastPriceChange)
                    _items.Add("LastPriceChangeUpdatedBy", _lastPriceChangeUpdatedBy)
                    _items.Add("SalesItemGroup", _salesItemGroup)
                    _items.Add("SalesItemTypeID", _salesItemTypeID)
                    _items.Add("SalesItemStyleID", _salesItemStyleID)
                    _items.Add("BreakTableUsage", _breakTableUsage)
                    _items.Add("IncludeInForecast", _includeInForecast)
                    _items.Add("NoOfCovers", _noOfCovers)
                    _items.Add("BrandID", _brandID)
                    _items.Add("BasketCategoryValueId", _basketCategoryValueId)
                    _items.Add("ValidForSaleFrom", _validForSaleFrom)
                    _items.Add("ValidForSaleTo", _validForSaleTo)
                    _items.Add("OnlineName", _onlineName)
                    _items.Add("OnlineDescription", _onlineDescription)
                    _items.Add("OnlineSummary", _onlineSummary)
                    _items.Add("InUse", _inUse)
                    _items.Add("GST", _gST)
                    _items.Add("Waste", _waste)
                    _items.Add("ItemKitID", _itemKitID)
                    _items.Add("Supplier", _supplier)
                    _items.Add("PurchaseUnit", _purchaseUnit)
                    _items.Add("InventoryUnit", _inventoryUnit)
                    _items.Add("PerformStockTake", _performStockTake)
                    _items.Add("PerformStockTakeAnalysis", _performStockTakeAnalysis)
                    _items.Add("PerformSalesAnalysis", _performSalesAnalysis)
                    _items.Add("ItemSalesCategoryID", _itemSalesCategoryID)
                    _items.Add("SubCategoryID", _subCategoryID)
                    _items.Add("BaseUnit", _baseUnit)
                    _items.Add("PerformForecast", _performForecast)
                    _items.Add("ForecastUnit", _forecastUnit)
                    _items.Add("ClassCode", _classCode)
                    _items.Add("ItemType", _itemType)
                    _items.Add("TaxableFlag", _taxableFlag)
                    _items.Add("TrackSalesFlag", _trackSalesFlag)
                    _items.Add("AverageCost", _averageCost)
                    _items.Add("LastCost", _lastCost)
                    _items.Add("LastSalesDate", _lastSalesDate)
                    _items.Add("LastSalesReturnDate", _lastSalesReturnDate)
                    _items.Add("LastPurcahseDate", _lastPurcahseDate)
                    _items.Add("LastPurchaseRetrunDate", _lastPurchaseRetrunDate)
                    _items.Add("LastVendor", _lastVendor)
                    _items.Add("ManufacturerID", _manufacturerID)
                    _items.Add("EasyOrderFlag", _easyOrderFlag)
                    _items.Add("ItemRoyaltyGroupID", _itemRoyaltyGroupID)
                    _items.Add("SubGroupID", _subGroupID)
                    _items.Add("StocktakeUnit1", _stocktakeUnit1)
                    _items.Add("StocktakeUnit2", _stocktakeUnit2)
                    _items.Add("StocktakeUnit4", _stocktakeUnit4)
                    _items.Add("TrackSales", _trackSales)
                    _items.Add("Rebate", _rebate)
                    _items.Add("StocktakeGroupID", _stocktakeGroupID)
                    _items.Add("YieldClassID", _yieldClassID)
                    _items.Add("IncludeInYield", _includeInYield)
                    _items.Add("CountType", _countType)
                    _items.Add("OtherID", _otherID)
                    _items.Add("InventoryUpdateMethod", _inventoryUpdateMethod)
                    _items.Add("OrderClassID", _orderClassID)
                    _items.Add("MultiOrder", _multiOrder)
                    _items.Add("ExpiryTime", _expiryTime)
                    _items.Add("OrderCategoryID", _orderCategoryID)
                    _items.Add("LocalOrderItem", _localOrderItem)
                    _items.Add("PurchasesItemDeptID", _purchasesItemDeptID)
                    _items.Add("PreparationUnitID", _preparationUnitID)
                    _items.Add("PreparationGroupID", _preparationGroupID)
                    _items.Add("PreparationThawGroupID", _preparationThawGroupID)
                    _items.Add("ProductionUnitID", _productionUnitID)
                    _items.Add("VendorItemID", _vendorItemID)
                    _items.Add("VendorID", _vendorID)
                    _items.Add("VendorName", _vendorName)
                    _items.Add("VendorPrice", _vendorPrice)
                    _items.Add("VendorCode", _vendorCode)
                    _items.Add("VendorBin", _vendorBin)
                    _items.Add("VendorDescription", _vendorDescription)
                    _items.Add("PurchaseUnitID", _purchaseUnitID)
                    _items.Add("LocalVendor", _localVendor)
                    _items.Add("UpdateStores", _updateStores)
                    _items.Add("ItemGroupID", _itemGroupID)
                    _items.Add("ItemGroup", _itemGroup)
                    _items.Add("MinOrderQty", _minOrderQty)
                    _items.Add("MaxOrderQty", _maxOrderQty)
                    _items.Add("RestrictedOrder", _restrictedOrder)
                    _items.Add("IntroductionDate", _introductionDate)
                    _items.Add("DiscontinueDate", _discontinueDate)
                    _items.Add("BillingVendorID", _billingVendorID)
                    _items.Add("UpdateEntityPrice", _updateEntityPrice)
                    _items.Add("UpdateEntityUnit", _updateEntityUnit)
                    ' A member added to the class appears in Items only if a matching Add is
                    ' placed in this block.
                    _items.Add("InnerUnitID", _innerUnitID)

                End If

                ' Every read after the first returns the same dictionary object. A caller that
                ' adds, removes or changes entries changes what all later readers of Items on this
                ' instance see.
                Return _items
            End Get
        End Property
#End Region

#Region "Shared Empty Instance"

        ''' <summary>
        ''' Provides a shared placeholder product whose members hold marker values. These are
        ''' String.Empty for most text, MinValue for most numbers, DATETIME_NULL for most dates,
        ''' False for flags, and Nothing elsewhere.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As MasterProduct
            Get
                ' Empty is built only on the first read. The properties are set on a new instance
                ' before it is stored in _empty, and only the first completed instance is kept.
                If _empty Is Nothing Then

                    ' Any value the constructor gives these members is overwritten by the
                    ' assignments below. Members not listed keep whatever the constructor set.
                    Dim emptyProduct As New MasterProduct()
                    With emptyProduct
                        .CommandToPerform = String.Empty
                        .Id = String.Empty
                        ' Long.MinValue is -9223372036854775808, far below any positive key. A
                        ' comparison with Long.MinValue therefore separates these IDs from real
                        ' values such as 0 or 1.
                        .SalesItemID = Long.MinValue
                        .ItemCode = String.Empty
                        .ItemID = Long.MinValue
                        .Description = String.Empty
                        .Description2 = String.Empty
                        .GroupID = Long.MinValue
                        ' Assigning Nothing gives the property type's default if it is a value
                        ' type (0 for numbers, False for Boolean), or a null reference otherwise.
                        ' These members may therefore not equal the MinValue marker used around
                        ' them.
                        .ItemClassID = Nothing
                        .SalesUnit = String.Empty
                        ' Decimal.MinValue is -79228162514264337593543950335. Subtracting from it,
                        ' or multiplying it by a number above 1, throws OverflowException, so
                        ' Empty's cost values must be tested before they are used in arithmetic.
                        .InventoryUnitCost = Decimal.MinValue
                        .SalesUnitAmount = Double.MinValue
                        .SalesUnitCost = Decimal.MinValue
                        .SalesUnitPrice = Decimal.MinValue
                        .SalesItemPackSizeID = Nothing
                        ' Integer.MinValue is -2147483648, which is neither 0 nor 1, so these
                        ' flag-like members of Empty read as neither off nor on.
                        .PerformVarianceAnalysis = Integer.MinValue
                        .PerformPackSizeAnalysis = Integer.MinValue
                        .Brand_Make = String.Empty
                        .Flavour_Model = String.Empty
                        .ItemSize = String.Empty
                        .Barcode = String.Empty
                        .DisplayImage = Nothing
                        .NI_HeartTick = Nothing
                        .NI_Calories = Nothing
                        .NI_Protein = Nothing
                        .NI_Carbohydrates = Nothing
                        .NI_Energy = Nothing
                        .NI_Fat = Nothing
                        .NI_SaturatedFat = Nothing
                        .NI_DietryFibre = Nothing
                        .NI_Sodium = Nothing
                        .NI_Sugar = Nothing
                        .NI_Cholesterol = Nothing
                        .Web_ListItem = Integer.MinValue
                        .Web_DisplayImage = Integer.MinValue
                        .Web_NutritionalInfo = Integer.MinValue
                        .Type = String.Empty
                        .InventoryLink = String.Empty
                        .InventoryLinkID = Long.MinValue
                        .SalesCategoryID = Long.MinValue
                        .PackagingCost = Decimal.MinValue
                        .LabourCost = Decimal.MinValue
                        .WastageCost = Decimal.MinValue
                        .BaseCost = Decimal.MinValue
                        .IncidenceCode = String.Empty
                        .CountsAsItem = Integer.MinValue
                        .CostCenterCode = String.Empty
                        .SalesItemDeptID = Long.MinValue
                        .SalesUnitPrice2 = Decimal.MinValue
                        .SalesUnitPrice3 = Decimal.MinValue
                        ' The date members take DATETIME_NULL from the utility constants, so code
                        ' testing Empty's dates should compare with that constant rather than with
                        ' Nothing.
                        .LastPriceChange = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                        .LastPriceChangeUpdatedBy = String.Empty
                        .SalesItemGroup = String.Empty
                        .SalesItemTypeID = Nothing
                        .SalesItemStyleID = Nothing
                        ' A Boolean has no spare value to act as a marker, so False here cannot be
                        ' told apart from a real False.
                        .BreakTableUsage = False
                        .IncludeInForecast = False
                        .NoOfCovers = Double.MinValue
                        .BrandID = Nothing
                        .BasketCategoryValueId = Nothing
                        ' ValidForSaleFrom and ValidForSaleTo are set to Nothing, not
                        ' DATETIME_NULL. A test against DATETIME_NULL matches them only if that
                        ' constant equals the value Nothing gives their type.
                        .ValidForSaleFrom = Nothing
                        .ValidForSaleTo = Nothing
                        .OnlineName = String.Empty
                        .OnlineDescription = String.Empty
                        .OnlineSummary = String.Empty
                        .InUse = Integer.MinValue
                        .GST = Integer.MinValue
                        .Waste = Integer.MinValue
                        .ItemKitID = Long.MinValue
                        .Supplier = String.Empty
                        .PurchaseUnit = Nothing
                        .InventoryUnit = Nothing
                        ' PerformStockTake is set to 0, unlike the Integer.MinValue used for
                        ' PerformStockTakeAnalysis and PerformSalesAnalysis, so a MinValue test
                        ' treats it as holding a value. TaxableFlag and MultiOrder are set to 0 in
                        ' the same way.
                        .PerformStockTake = 0
                        .PerformStockTakeAnalysis = Integer.MinValue
                        .PerformSalesAnalysis = Integer.MinValue
                        .ItemSalesCategoryID = Long.MinValue
                        .SubCategoryID = Long.MinValue
                        .BaseUnit = Nothing
                        .PerformForecast = Integer.MinValue
                        .ForecastUnit = Nothing
                        ' ClassCode is the one text member given a non-empty string.
                        ' Empty.ClassCode is "IV", so a test for String.Empty on it returns False.
                        .ClassCode = "IV"
                        .ItemType = String.Empty
                        .TaxableFlag = 0
                        .TrackSalesFlag = Integer.MinValue
                        .AverageCost = Decimal.MinValue
                        .LastCost = Decimal.MinValue
                        .LastSalesDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                        .LastSalesReturnDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                        .LastPurcahseDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                        .LastPurchaseRetrunDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                        .LastVendor = String.Empty
                        .ManufacturerID = Long.MinValue
                        .EasyOrderFlag = Integer.MinValue
                        .ItemRoyaltyGroupID = Long.MinValue
                        .SubGroupID = Long.MinValue
                        .StocktakeUnit1 = Nothing
                        .StocktakeUnit2 = Nothing
                        .StocktakeUnit4 = Nothing
                        .TrackSales = Integer.MinValue
                        .Rebate = Integer.MinValue
                        .StocktakeGroupID = Long.MinValue
                        .YieldClassID = Long.MinValue
                        .IncludeInYield = Integer.MinValue
                        .CountType = Long.MinValue
                        .OtherID = String.Empty
                        .InventoryUpdateMethod = String.Empty
                        .OrderClassID = Integer.MinValue
                        .MultiOrder = 0
                        .ExpiryTime = Integer.MinValue
                        .OrderCategoryID = Integer.MinValue
                        .LocalOrderItem = False
                        .PurchasesItemDeptID = Integer.MinValue
                        ' Int16.MinValue is -32768. These unit IDs must be compared with
                        ' Int16.MinValue rather than Integer.MinValue, which is -2147483648.
                        .PreparationUnitID = Int16.MinValue
                        .PreparationGroupID = Long.MinValue
                        .PreparationThawGroupID = Long.MinValue
                        .ProductionUnitID = Int16.MinValue
                        .VendorItemID = Long.MinValue
                        .VendorID = Long.MinValue
                        .VendorName = String.Empty
                        .VendorPrice = Decimal.MinValue
                        .VendorCode = String.Empty
                        .VendorBin = String.Empty
                        .VendorDescription = String.Empty
                        .PurchaseUnitID = Int16.MinValue
                        .LocalVendor = False
                        .UpdateStores = False
                        .ItemGroupID = Long.MinValue
                        .ItemGroup = String.Empty
                        .MinOrderQty = Double.MinValue
                        .MaxOrderQty = Double.MinValue
                        .RestrictedOrder = False
                        .IntroductionDate = Nothing
                        .DiscontinueDate = Nothing
                        ' BillingVendorID is set to Nothing, while VendorID above uses
                        ' Long.MinValue, so the two vendor IDs of Empty do not share a marker.
                        .BillingVendorID = Nothing
                        .UpdateEntityPrice = False
                        .UpdateEntityUnit = False
                        .InnerUnitID = Int16.MinValue
                    End With
                    ' CompareExchange writes emptyProduct into _empty only if _empty is still
                    ' Nothing, as one atomic step. If another thread has already stored an
                    ' instance, the write is skipped and this thread's emptyProduct is dropped.
                    System.Threading.Interlocked.CompareExchange(_empty, emptyProduct, Nothing)

                End If

                ' The getter returns the field rather than emptyProduct, so a thread that lost the
                ' exchange still returns the stored instance. Every caller gets that same object,
                ' so setting a member on Empty changes it for all later readers.
                Return _empty

            End Get

        End Property


#End Region

#End Region


    End Class

End Namespace
