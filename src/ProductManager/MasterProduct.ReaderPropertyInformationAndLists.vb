' Describes MasterProduct's properties through reflection and defines list types that fill
' themselves with MasterProduct or ProductTemplate entities from a data reader or DataTable. They
' can also expose their contents again as a data reader. The reader constructors call Read until
' it returns False and build one entity from each row, then close the reader in a Finally block
' when asked to. CreateReader hands the list, together with the type's ReaderPropertyInformation
' collection, to MxBusinessObjectDataReader. GenericComboKeyValuePair is a separate holder for an
' id string and a display string.
Imports Brinofen.Common.Domain
Imports Microsoft.SqlServer.Server
Imports Brinofen.BusinessObjects.Base
Imports System.Reflection
Imports Brinofen.BusinessObjects.ReportManager
Imports RENVATEC.Utilities

Namespace ProductManager
    Partial Public Class MasterProduct
        Inherits EntityBase


#Region " Class Member Declarations "

        ''' <summary>
        ''' Builds a new PropertyInfoCollection on every call, so callers never share one instance
        ''' and may change what they get back. Properties are looked up by exact, case-sensitive
        ''' name, and entries are added in the order written here. Type.GetProperty returns Nothing
        ''' when no public property has that name, and that Nothing is added like any other entry.
        ''' Renaming a property on MasterProduct therefore means changing its string here too.
        ''' GetProperty throws AmbiguousMatchException if more than one property matches a name.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Dim propertyInfoColl As PropertyInfoCollection = New PropertyInfoCollection

            ' The type is taken with GetType rather than from an instance, because this is a
            ' Shared method and needs no MasterProduct object.
            Dim productType As System.Type = GetType(MasterProduct)

            'Initialize your PropertyInfo objects here, passing in the property name via GetProperty.
            propertyInfoColl.Add(productType.GetProperty("CommandToPerform"))
            ' The collection holds one entry for each Add call below. Inserting, removing or
            ' moving a line changes the position of every entry after it.
            propertyInfoColl.Add(productType.GetProperty("Id"))
            propertyInfoColl.Add(productType.GetProperty("SalesItemID"))
            propertyInfoColl.Add(productType.GetProperty("ItemCode"))
            propertyInfoColl.Add(productType.GetProperty("ItemID"))
            propertyInfoColl.Add(productType.GetProperty("Description"))
            propertyInfoColl.Add(productType.GetProperty("Description2"))
            propertyInfoColl.Add(productType.GetProperty("GroupID"))
            propertyInfoColl.Add(productType.GetProperty("ItemClassID"))
            propertyInfoColl.Add(productType.GetProperty("SalesUnit"))
            propertyInfoColl.Add(productType.GetProperty("InventoryUnitCost"))
            propertyInfoColl.Add(productType.GetProperty("SalesUnitAmount"))
            propertyInfoColl.Add(productType.GetProperty("SalesUnitCost"))
            propertyInfoColl.Add(productType.GetProperty("SalesUnitPrice"))
            propertyInfoColl.Add(productType.GetProperty("SalesItemPackSizeID"))
            propertyInfoColl.Add(productType.GetProperty("PerformVarianceAnalysis"))
            propertyInfoColl.Add(productType.GetProperty("PerformPackSizeAnalysis"))
            propertyInfoColl.Add(productType.GetProperty("Brand_Make"))
            propertyInfoColl.Add(productType.GetProperty("Flavour_Model"))
            propertyInfoColl.Add(productType.GetProperty("ItemSize"))
            propertyInfoColl.Add(productType.GetProperty("Barcode"))
            propertyInfoColl.Add(productType.GetProperty("DisplayImage"))
            propertyInfoColl.Add(productType.GetProperty("NI_HeartTick"))
            propertyInfoColl.Add(productType.GetProperty("NI_Calories"))
            propertyInfoColl.Add(productType.GetProperty("NI_Protein"))
            propertyInfoColl.Add(productType.GetProperty("NI_Carbohydrates"))
            propertyInfoColl.Add(productType.GetProperty("NI_Energy"))
            propertyInfoColl.Add(productType.GetProperty("NI_Fat"))
            propertyInfoColl.Add(productType.GetProperty("NI_SaturatedFat"))
            propertyInfoColl.Add(productType.GetProperty("NI_DietryFibre"))
            propertyInfoColl.Add(productType.GetProperty("NI_Sodium"))
            propertyInfoColl.Add(productType.GetProperty("NI_Sugar"))
            propertyInfoColl.Add(productType.GetProperty("NI_Cholesterol"))
            propertyInfoColl.Add(productType.GetProperty("Web_ListItem"))
            propertyInfoColl.Add(productType.GetProperty("Web_DisplayImage"))
            propertyInfoColl.Add(productType.GetProperty("Web_NutritionalInfo"))
            propertyInfoColl.Add(productType.GetProperty("Type"))
            propertyInfoColl.Add(productType.GetProperty("InventoryLink"))
            propertyInfoColl.Add(productType.GetProperty("InventoryLinkID"))
            propertyInfoColl.Add(productType.GetProperty("SalesCategoryID"))
            propertyInfoColl.Add(productType.GetProperty("PackagingCost"))
            propertyInfoColl.Add(productType.GetProperty("LabourCost"))
            propertyInfoColl.Add(productType.GetProperty("WastageCost"))
            propertyInfoColl.Add(productType.GetProperty("BaseCost"))
            propertyInfoColl.Add(productType.GetProperty("IncidenceCode"))
            propertyInfoColl.Add(productType.GetProperty("CountsAsItem"))
            propertyInfoColl.Add(productType.GetProperty("CostCenterCode"))
            propertyInfoColl.Add(productType.GetProperty("SalesItemDeptID"))
            propertyInfoColl.Add(productType.GetProperty("SalesUnitPrice2"))
            propertyInfoColl.Add(productType.GetProperty("SalesUnitPrice3"))
            propertyInfoColl.Add(productType.GetProperty("LastPriceChange"))
            propertyInfoColl.Add(productType.GetProperty("LastPriceChangeUpdatedBy"))
            propertyInfoColl.Add(productType.GetProperty("SalesItemGroup"))
            propertyInfoColl.Add(productType.GetProperty("SalesItemTypeID"))
            propertyInfoColl.Add(productType.GetProperty("SalesItemStyleID"))
            propertyInfoColl.Add(productType.GetProperty("BreakTableUsage"))
            propertyInfoColl.Add(productType.GetProperty("IncludeInForecast"))
            propertyInfoColl.Add(productType.GetProperty("NoOfCovers"))
            propertyInfoColl.Add(productType.GetProperty("BrandID"))
            propertyInfoColl.Add(productType.GetProperty("BasketCategoryValueId"))
            propertyInfoColl.Add(productType.GetProperty("ValidForSaleFrom"))
            propertyInfoColl.Add(productType.GetProperty("ValidForSaleTo"))
            propertyInfoColl.Add(productType.GetProperty("OnlineName"))
            propertyInfoColl.Add(productType.GetProperty("OnlineDescription"))
            propertyInfoColl.Add(productType.GetProperty("OnlineSummary"))
            propertyInfoColl.Add(productType.GetProperty("InUse"))
            propertyInfoColl.Add(productType.GetProperty("GST"))
            propertyInfoColl.Add(productType.GetProperty("Waste"))
            propertyInfoColl.Add(productType.GetProperty("ItemKitID"))
            propertyInfoColl.Add(productType.GetProperty("Supplier"))
            propertyInfoColl.Add(productType.GetProperty("PurchaseUnit"))
            propertyInfoColl.Add(productType.GetProperty("InventoryUnit"))
            propertyInfoColl.Add(productType.GetProperty("PerformStockTake"))
            propertyInfoColl.Add(productType.GetProperty("PerformStockTakeAnalysis"))
            propertyInfoColl.Add(productType.GetProperty("PerformSalesAnalysis"))
            propertyInfoColl.Add(productType.GetProperty("ItemSalesCategoryID"))
            propertyInfoColl.Add(productType.GetProperty("SubCategoryID"))
            propertyInfoColl.Add(productType.GetProperty("BaseUnit"))
            propertyInfoColl.Add(productType.GetProperty("PerformForecast"))
            propertyInfoColl.Add(productType.GetProperty("ForecastUnit"))
            propertyInfoColl.Add(productType.GetProperty("ClassCode"))
            propertyInfoColl.Add(productType.GetProperty("ItemType"))
            propertyInfoColl.Add(productType.GetProperty("TaxableFlag"))
            propertyInfoColl.Add(productType.GetProperty("TrackSalesFlag"))
            propertyInfoColl.Add(productType.GetProperty("AverageCost"))
            propertyInfoColl.Add(productType.GetProperty("LastCost"))
            propertyInfoColl.Add(productType.GetProperty("LastSalesDate"))
            propertyInfoColl.Add(productType.GetProperty("LastSalesReturnDate"))
            propertyInfoColl.Add(productType.GetProperty("LastPurcahseDate"))
            propertyInfoColl.Add(productType.GetProperty("LastPurchaseRetrunDate"))
            propertyInfoColl.Add(productType.GetProperty("LastVendor"))
            propertyInfoColl.Add(productType.GetProperty("ManufacturerID"))
            propertyInfoColl.Add(productType.GetProperty("EasyOrderFlag"))
            propertyInfoColl.Add(productType.GetProperty("ItemRoyaltyGroupID"))
            propertyInfoColl.Add(productType.GetProperty("SubGroupID"))
            propertyInfoColl.Add(productType.GetProperty("StocktakeUnit1"))
            propertyInfoColl.Add(productType.GetProperty("StocktakeUnit2"))
            propertyInfoColl.Add(productType.GetProperty("StocktakeUnit4"))
            propertyInfoColl.Add(productType.GetProperty("TrackSales"))
            propertyInfoColl.Add(productType.GetProperty("Rebate"))
            propertyInfoColl.Add(productType.GetProperty("StocktakeGroupID"))
            propertyInfoColl.Add(productType.GetProperty("YieldClassID"))
            propertyInfoColl.Add(productType.GetProperty("IncludeInYield"))
            propertyInfoColl.Add(productType.GetProperty("CountType"))
            propertyInfoColl.Add(productType.GetProperty("OtherID"))
            propertyInfoColl.Add(productType.GetProperty("InventoryUpdateMethod"))
            propertyInfoColl.Add(productType.GetProperty("OrderClassID"))
            propertyInfoColl.Add(productType.GetProperty("MultiOrder"))
            propertyInfoColl.Add(productType.GetProperty("ExpiryTime"))
            propertyInfoColl.Add(productType.GetProperty("OrderCategoryID"))
            propertyInfoColl.Add(productType.GetProperty("LocalOrderItem"))
            propertyInfoColl.Add(productType.GetProperty("PurchasesItemDeptID"))
            propertyInfoColl.Add(productType.GetProperty("PreparationUnitID"))
            propertyInfoColl.Add(productType.GetProperty("PreparationGroupID"))
            propertyInfoColl.Add(productType.GetProperty("PreparationThawGroupID"))
            propertyInfoColl.Add(productType.GetProperty("ProductionUnitID"))
            propertyInfoColl.Add(productType.GetProperty("VendorItemID"))
            propertyInfoColl.Add(productType.GetProperty("VendorID"))
            propertyInfoColl.Add(productType.GetProperty("VendorName"))
            propertyInfoColl.Add(productType.GetProperty("VendorPrice"))
            propertyInfoColl.Add(productType.GetProperty("VendorCode"))
            propertyInfoColl.Add(productType.GetProperty("VendorBin"))
            propertyInfoColl.Add(productType.GetProperty("VendorDescription"))
            propertyInfoColl.Add(productType.GetProperty("PurchaseUnitID"))
            propertyInfoColl.Add(productType.GetProperty("LocalVendor"))
            propertyInfoColl.Add(productType.GetProperty("ItemGroupID"))
            propertyInfoColl.Add(productType.GetProperty("ItemGroup"))
            propertyInfoColl.Add(productType.GetProperty("MinOrderQty"))
            propertyInfoColl.Add(productType.GetProperty("MaxOrderQty"))
            propertyInfoColl.Add(productType.GetProperty("RestrictedOrder"))
            propertyInfoColl.Add(productType.GetProperty("IntroductionDate"))
            propertyInfoColl.Add(productType.GetProperty("DiscontinueDate"))
            propertyInfoColl.Add(productType.GetProperty("BillingVendorID"))
            propertyInfoColl.Add(productType.GetProperty("InnerUnitID"))

            ' CreateReader calls this method again for each reader it builds, so every reader
            ' receives its own fresh collection.
            Return propertyInfoColl
        End Function
#End Region

    End Class


    ''' <summary>
    ''' Plain holder for two strings, with no validation or relation between them. Either value may
    ''' be Nothing, empty or duplicated across instances.
    ''' </summary>
    Public Class GenericComboKeyValuePair
        Private _idField As String
        Private _displayField As String

        Public Property IdField() As String
            Get
                Return _idField
            End Get
            Set(value As String)
                _idField = value
            End Set
        End Property

        Public Property DisplayField() As String
            Get
                Return _displayField
            End Get
            Set(value As String)
                _displayField = value
            End Set
        End Property


        ''' <summary>
        ''' Leaves both fields Nothing until they are assigned through IdField and DisplayField.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Stores both arguments exactly as given, including Nothing.
        ''' </summary>
        Public Sub New(idField As String, displayField As String)
            _idField = idField
            _displayField = displayField
        End Sub
    End Class

    ''' <summary>
    ''' A List(Of MasterProduct), so it has every List member (Add, Sort, indexer and so on).
    ''' Serializable is applied to the list class itself. Binary serialization of a filled list also
    ''' needs each MasterProduct to be serializable.
    ''' </summary>
    <Serializable()> _
    Public Class MasterProductList
        Inherits List(Of MasterProduct)
#Region "Constructors"

        ''' <summary>
        ''' Creates an empty list; the constructor body is deliberately empty.
        ''' </summary>
        Public Sub New()
            ' neccessary for serialization
        End Sub

        ''' <summary>
        ''' Copies the elements of collection in their enumeration order. The base List constructor
        ''' throws ArgumentNullException if collection is Nothing.
        ''' </summary>
        Public Sub New(collection As IEnumerable(Of MasterProduct))
            MyBase.New(collection)
        End Sub


        ''' <summary>Populate the list with a single DataReader Resultset and closes the reader.</summary>
        Public Sub New(reader As IDataReader)
            ' Delegates with closeAfterRead set to True, so the reader is closed once the rows are
            ' loaded.
            Me.New(reader, True)
        End Sub

        ''' <summary>Populate the list with a single DataReader Resultset and closes the reader.</summary>
        Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
            ' Only the current result set is read, because NextResult is never called. Each Read
            ' advances one row, and MasterProduct(reader, False) builds the entity from that row.
            ' An empty result set gives an empty list. If an entity constructor throws, the
            ' exception propagates and the list is never returned, but the Finally block still
            ' runs.
            Try
                While reader.Read()
                    Me.Add(New MasterProduct(reader, False))
                End While
            Finally
                ' Close is skipped when the reader is already closed. With closeAfterRead False,
                ' the caller keeps ownership and must close the reader itself.
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub


        ''' <summary>Populates the list based on a DataTable of values.</summary>
        Public Sub New(table As DataTable)

            ' Adds one MasterProduct per DataRow, in the order of table.Rows. A table with no rows
            ' gives an empty list.
            For Each row As DataRow In table.Rows
                Me.Add(New MasterProduct(row))
            Next

        End Sub

#End Region

        ''' <summary>
        ''' Returns a separate List(Of EntityBase) holding the same object references. The
        ''' MasterProduct array converts to an EntityBase sequence because MasterProduct inherits
        ''' EntityBase. Adding to or removing from the result does not change this list, but changes
        ''' made to the items are seen through both lists.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(Me.ToArray())
        End Function

        ''' <summary>Creates an MxBusinessObjectDataReader that wraps this instance of MasterProductList.</summary>
        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of MasterProduct)
            ' Passes this list instance, not a copy, along with a freshly built property
            ' collection. The resulting reader exposes the MasterProduct properties in the order
            ' ReaderPropertyInformation lists them.
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of MasterProduct)(Me, MasterProduct.ReaderPropertyInformation())
        End Function

    End Class


    ''' <summary>
    ''' Same reader-loading pattern as MasterProductList, but for ProductTemplate. It has no
    ''' constructor taking an IEnumerable or a DataTable.
    ''' </summary>
    <Serializable()> _
    Public Class ProductTemplateList
        Inherits List(Of ProductTemplate)

#Region "Constructors"

        Public Sub New()
            ' neccessary for serialization
        End Sub

#End Region
        ''' <summary>
        ''' Delegates with closeAfterRead set to True, matching the MasterProductList constructor
        ''' that takes only a reader.
        ''' </summary>
        Public Sub New(reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>Populate the list with a single DataReader Resultset and closes the reader.</summary>
        Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
            ' Reads only the current result set and builds each row with ProductTemplate(reader,
            ' False). If a constructor throws, the Finally block below still closes the reader
            ' when closeAfterRead is True.
            Try
                While reader.Read()
                    Me.Add(New ProductTemplate(reader, False))
                End While
            Finally
                ' An already closed reader is not closed again. When closeAfterRead is False, the
                ' reader stays open for the caller.
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub
        ''' <summary>
        ''' Copies the references into a new List(Of EntityBase). Changing the membership of either
        ''' list leaves the other unchanged, while the items themselves are shared.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(Me.ToArray())
        End Function

        ''' <summary>Creates an MxBusinessObjectDataReader that wraps this instance of ProductTemplateList.</summary>
        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ProductTemplate)
            ' Column metadata comes from ProductTemplate.ReaderPropertyInformation, so the
            ' reader's fields follow ProductTemplate's property list, not MasterProduct's.
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ProductTemplate)(Me, ProductTemplate.ReaderPropertyInformation())
        End Function

    End Class

End Namespace
