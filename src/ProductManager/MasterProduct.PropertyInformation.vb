Imports RENVATEC.Utilities
Imports Brinofen.Common
Imports Brinofen.Configuration

Imports System.Web
Imports Brinofen.XsltExports.BusinessObjects

Namespace ProductManager

    Partial Public Class MasterProduct
        Inherits Brinofen.Common.Domain.EntityBase

#Region "Generated Code DO NOT CHANGE DIRECTLY, USE Field MANAGER!"
        ' ********************************************************************************************
        ' ************************ BEGIN AUTOMATICALLY GENERATED CODE ********************************

#Region "Property Information used for UI and Validation"

        ''' <summary>
        ''' Shared members cannot be overridden, so Shadows only hides the base version by name.
        ''' Code that calls PropertyInformation through EntityBase gets the base list, not this one.
        ''' Callers who want this list must name MasterProduct.
        ''' </summary>
        Public Shared Shadows Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            ' A new collection is built on every call, so one caller can change its result without
            ' affecting others. The cost is that every reflection lookup below runs again on each
            ' call.
            Dim myReturn As New RENVATEC.Utilities.PropertyInfoCollection
            ' The type is fixed to MasterProduct. A subclass calling this gets no properties
            ' declared only on the subclass.
            Dim myType As System.Type = GetType(MasterProduct)

            ' GetProperty looks for public properties, including inherited ones, and matches the
            ' name exactly and case-sensitively. If no property matches, it returns Nothing
            ' instead of throwing. So renaming a property without updating its string here
            ' compiles cleanly but leaves a Nothing entry. It throws AmbiguousMatchException when
            ' more than one public property has the same name.
            myReturn.Add(myType.GetProperty("CommandToPerform"))
            ' CommandToPerform (the line above) and Id are both String parameters of the long
            ' constructor, unlike the Int64 SalesItemID and ItemID that follow. From here to the
            ' end, entries are added in the same sequence as that constructor's parameters. A new
            ' property keeps both lists aligned only if it goes in at the same position in each.
            myReturn.Add(myType.GetProperty("Id"))
            myReturn.Add(myType.GetProperty("SalesItemID"))
            myReturn.Add(myType.GetProperty("ItemCode"))
            myReturn.Add(myType.GetProperty("ItemID"))
            myReturn.Add(myType.GetProperty("Description"))
            myReturn.Add(myType.GetProperty("Description2"))
            myReturn.Add(myType.GetProperty("GroupID"))
            myReturn.Add(myType.GetProperty("ItemClassID"))
            ' The constructor takes SalesUnit, PurchaseUnit, InventoryUnit, BaseUnit and
            ' ForecastUnit as text. PurchaseUnitID, InnerUnitID and the preparation and production
            ' unit IDs are Int16 numbers. Each name is a separate entry and is looked up on its
            ' own.
            myReturn.Add(myType.GetProperty("SalesUnit"))
            myReturn.Add(myType.GetProperty("InventoryUnitCost"))
            myReturn.Add(myType.GetProperty("SalesUnitAmount"))
            myReturn.Add(myType.GetProperty("SalesUnitCost"))
            myReturn.Add(myType.GetProperty("SalesUnitPrice"))
            myReturn.Add(myType.GetProperty("SalesItemPackSizeID"))
            myReturn.Add(myType.GetProperty("PerformVarianceAnalysis"))
            myReturn.Add(myType.GetProperty("PerformPackSizeAnalysis"))
            ' Underscores are part of the name, so "Brand_Make" and "Flavour_Model" only match
            ' properties spelled with the underscore. A lookup for "BrandMake" would add a Nothing
            ' entry.
            myReturn.Add(myType.GetProperty("Brand_Make"))
            myReturn.Add(myType.GetProperty("Flavour_Model"))
            myReturn.Add(myType.GetProperty("ItemSize"))
            myReturn.Add(myType.GetProperty("Barcode"))
            myReturn.Add(myType.GetProperty("DisplayImage"))
            ' All NI_ names share a prefix but each is looked up separately. One misspelled name
            ' leaves one Nothing entry while the rest still resolve.
            myReturn.Add(myType.GetProperty("NI_HeartTick"))
            myReturn.Add(myType.GetProperty("NI_Calories"))
            myReturn.Add(myType.GetProperty("NI_Protein"))
            myReturn.Add(myType.GetProperty("NI_Carbohydrates"))
            myReturn.Add(myType.GetProperty("NI_Energy"))
            myReturn.Add(myType.GetProperty("NI_Fat"))
            myReturn.Add(myType.GetProperty("NI_SaturatedFat"))
            myReturn.Add(myType.GetProperty("NI_DietryFibre"))
            myReturn.Add(myType.GetProperty("NI_Sodium"))
            myReturn.Add(myType.GetProperty("NI_Sugar"))
            myReturn.Add(myType.GetProperty("NI_Cholesterol"))
            myReturn.Add(myType.GetProperty("Web_ListItem"))
            myReturn.Add(myType.GetProperty("Web_DisplayImage"))
            myReturn.Add(myType.GetProperty("Web_NutritionalInfo"))
            ' GetProperty searches properties only, so "Type" is matched against a property of
            ' that name and never against the GetType method every object has.
            myReturn.Add(myType.GetProperty("Type"))
            myReturn.Add(myType.GetProperty("InventoryLink"))
            myReturn.Add(myType.GetProperty("InventoryLinkID"))
            myReturn.Add(myType.GetProperty("SalesCategoryID"))
            myReturn.Add(myType.GetProperty("PackagingCost"))
            myReturn.Add(myType.GetProperty("LabourCost"))
            myReturn.Add(myType.GetProperty("WastageCost"))
            myReturn.Add(myType.GetProperty("BaseCost"))
            myReturn.Add(myType.GetProperty("IncidenceCode"))
            myReturn.Add(myType.GetProperty("CountsAsItem"))
            myReturn.Add(myType.GetProperty("CostCenterCode"))
            myReturn.Add(myType.GetProperty("SalesItemDeptID"))
            ' SalesUnitPrice2 and SalesUnitPrice3 come after SalesItemDeptID here, not next to
            ' SalesUnitPrice, because the sequence tracks the constructor rather than grouping
            ' related prices.
            myReturn.Add(myType.GetProperty("SalesUnitPrice2"))
            myReturn.Add(myType.GetProperty("SalesUnitPrice3"))
            myReturn.Add(myType.GetProperty("LastPriceChange"))
            myReturn.Add(myType.GetProperty("LastPriceChangeUpdatedBy"))
            myReturn.Add(myType.GetProperty("SalesItemGroup"))
            myReturn.Add(myType.GetProperty("SalesItemTypeID"))
            myReturn.Add(myType.GetProperty("SalesItemStyleID"))
            myReturn.Add(myType.GetProperty("BreakTableUsage"))
            myReturn.Add(myType.GetProperty("IncludeInForecast"))
            myReturn.Add(myType.GetProperty("NoOfCovers"))
            myReturn.Add(myType.GetProperty("BrandID"))
            myReturn.Add(myType.GetProperty("BasketCategoryValueId"))
            ' ValidForSaleFrom and ValidForSaleTo are two independent entries. The constructor
            ' takes both as Nullable(Of DateTime) and checks neither against the other.
            myReturn.Add(myType.GetProperty("ValidForSaleFrom"))
            myReturn.Add(myType.GetProperty("ValidForSaleTo"))
            myReturn.Add(myType.GetProperty("OnlineName"))
            myReturn.Add(myType.GetProperty("OnlineDescription"))
            myReturn.Add(myType.GetProperty("OnlineSummary"))
            myReturn.Add(myType.GetProperty("InUse"))
            ' The match is case-sensitive. The constructor parameter is spelled gST, but this
            ' entry needs the property name exactly as "GST".
            myReturn.Add(myType.GetProperty("GST"))
            myReturn.Add(myType.GetProperty("Waste"))
            myReturn.Add(myType.GetProperty("ItemKitID"))
            myReturn.Add(myType.GetProperty("Supplier"))
            myReturn.Add(myType.GetProperty("PurchaseUnit"))
            myReturn.Add(myType.GetProperty("InventoryUnit"))
            myReturn.Add(myType.GetProperty("PerformStockTake"))
            myReturn.Add(myType.GetProperty("PerformStockTakeAnalysis"))
            myReturn.Add(myType.GetProperty("PerformSalesAnalysis"))
            myReturn.Add(myType.GetProperty("ItemSalesCategoryID"))
            myReturn.Add(myType.GetProperty("SubCategoryID"))
            myReturn.Add(myType.GetProperty("BaseUnit"))
            myReturn.Add(myType.GetProperty("PerformForecast"))
            myReturn.Add(myType.GetProperty("ForecastUnit"))
            myReturn.Add(myType.GetProperty("ClassCode"))
            myReturn.Add(myType.GetProperty("ItemType"))
            myReturn.Add(myType.GetProperty("TaxableFlag"))
            ' TrackSalesFlag here and TrackSales further down are different names, so both are
            ' added and each needs its own declared property.
            myReturn.Add(myType.GetProperty("TrackSalesFlag"))
            myReturn.Add(myType.GetProperty("AverageCost"))
            myReturn.Add(myType.GetProperty("LastCost"))
            myReturn.Add(myType.GetProperty("LastSalesDate"))
            myReturn.Add(myType.GetProperty("LastSalesReturnDate"))
            ' This string and the next must stay letter-for-letter identical to the declared
            ' property names. Changing the spelling here alone makes GetProperty return Nothing.
            myReturn.Add(myType.GetProperty("LastPurcahseDate"))
            myReturn.Add(myType.GetProperty("LastPurchaseRetrunDate"))
            myReturn.Add(myType.GetProperty("LastVendor"))
            myReturn.Add(myType.GetProperty("ManufacturerID"))
            myReturn.Add(myType.GetProperty("EasyOrderFlag"))
            myReturn.Add(myType.GetProperty("ItemRoyaltyGroupID"))
            myReturn.Add(myType.GetProperty("SubGroupID"))
            ' Only names written in this method are returned, so any public property not named
            ' here never reaches the collection. The stocktake units listed are 1, 2 and 4,
            ' matching the constructor's parameters.
            myReturn.Add(myType.GetProperty("StocktakeUnit1"))
            myReturn.Add(myType.GetProperty("StocktakeUnit2"))
            myReturn.Add(myType.GetProperty("StocktakeUnit4"))
            myReturn.Add(myType.GetProperty("TrackSales"))
            myReturn.Add(myType.GetProperty("Rebate"))
            myReturn.Add(myType.GetProperty("StocktakeGroupID"))
            myReturn.Add(myType.GetProperty("YieldClassID"))
            myReturn.Add(myType.GetProperty("IncludeInYield"))
            myReturn.Add(myType.GetProperty("CountType"))
            myReturn.Add(myType.GetProperty("OtherID"))
            myReturn.Add(myType.GetProperty("InventoryUpdateMethod"))
            myReturn.Add(myType.GetProperty("OrderClassID"))
            myReturn.Add(myType.GetProperty("MultiOrder"))
            myReturn.Add(myType.GetProperty("ExpiryTime"))
            myReturn.Add(myType.GetProperty("OrderCategoryID"))
            myReturn.Add(myType.GetProperty("LocalOrderItem"))
            ' From here to the end, the entries name the properties declared in the purchasing
            ' partial file of MasterProduct. Their setters clear _items and call OnPropertyChanged
            ' only when the value actually changes.
            myReturn.Add(myType.GetProperty("PurchasesItemDeptID"))
            myReturn.Add(myType.GetProperty("PreparationUnitID"))
            myReturn.Add(myType.GetProperty("PreparationGroupID"))
            myReturn.Add(myType.GetProperty("PreparationThawGroupID"))
            myReturn.Add(myType.GetProperty("ProductionUnitID"))
            ' The Vendor entries run from VendorItemID through VendorDescription in the same order
            ' their properties are declared in the purchasing file.
            myReturn.Add(myType.GetProperty("VendorItemID"))
            myReturn.Add(myType.GetProperty("VendorID"))
            myReturn.Add(myType.GetProperty("VendorName"))
            myReturn.Add(myType.GetProperty("VendorPrice"))
            myReturn.Add(myType.GetProperty("VendorCode"))
            myReturn.Add(myType.GetProperty("VendorBin"))
            myReturn.Add(myType.GetProperty("VendorDescription"))
            ' PurchaseUnitID is separate from the text PurchaseUnit added earlier. The
            ' PurchaseUnitID setter writes only its own field.
            myReturn.Add(myType.GetProperty("PurchaseUnitID"))
            myReturn.Add(myType.GetProperty("LocalVendor"))
            myReturn.Add(myType.GetProperty("UpdateStores"))
            myReturn.Add(myType.GetProperty("ItemGroupID"))
            myReturn.Add(myType.GetProperty("ItemGroup"))
            myReturn.Add(myType.GetProperty("MinOrderQty"))
            myReturn.Add(myType.GetProperty("MaxOrderQty"))
            myReturn.Add(myType.GetProperty("RestrictedOrder"))
            ' IntroductionDate, DiscontinueDate and BillingVendorID are declared Nullable, so
            ' reading them through these entries yields Nothing when no value is set.
            myReturn.Add(myType.GetProperty("IntroductionDate"))
            myReturn.Add(myType.GetProperty("DiscontinueDate"))
            myReturn.Add(myType.GetProperty("BillingVendorID"))
            myReturn.Add(myType.GetProperty("UpdateEntityPrice"))
            myReturn.Add(myType.GetProperty("UpdateEntityUnit"))
            ' InnerUnitID is the last entry, matching the constructor's last parameter. Appending
            ' new names after it leaves the existing sequence unchanged.
            myReturn.Add(myType.GetProperty("InnerUnitID"))

            ' The caller receives the filled collection as is. No entry is checked for Nothing
            ' first, so code that iterates it must allow for a name that failed to resolve.
            Return myReturn
        End Function
#End Region

#End Region

    End Class


End Namespace
