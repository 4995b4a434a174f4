' Holds one sales-item row of forty fields as an in-memory object, filled from a positional
' argument list, from the current row of an IDataReader, or from an IDictionary keyed by column
' name. Every property setter discards the cached Items dictionary, so the Items getter rebuilds a
' name-to-value map from the fields on its next read. A shared Empty instance is a placeholder
' with Int64.MinValue as its ID and empty strings elsewhere. PosStmSalesItemList drives the reader
' constructor row by row, keeps the reader open until its loop ends, and can copy itself into a
' list of the base type.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

''' <summary>
''' All state lives in the forty private fields below, and the constructors, Items and Empty each
''' read or write them directly. A new column therefore has to be added in every one of those
''' places: the field, its property, all three filling constructors, the Items block and the Empty
''' block.
''' </summary>
<Serializable()> _
Public Class PosStmSalesItem : Inherits MxBusinessObject

#Region "Instance Variables"

    ''' <summary>
    ''' The only numeric field. The reader and dictionary constructors pass Int64.MinValue as its
    ''' default, and Empty uses the same value, so code that tests for "no ID" compares against
    ''' Int64.MinValue rather than zero.
    ''' </summary>
    Private _salesItemID As Int64
    ''' <summary>
    ''' Every other field is a String, including those named as quantities and ratios. Nothing in
    ''' this class parses or checks them, so numeric conversion and range checks fall to callers.
    ''' </summary>
    Private _productCode As String
    Private _hOProductCode As String
    Private _condiment As String
    Private _piecesPackSize As String
    Private _piecesType As String
    Private _stdRecipeCondiment As String
    Private _displayOnPack As String
    Private _discountAllowed As String
    Private _voucherAllowed As String
    Private _onPrepPrinters As String
    ''' <summary>
    ''' The numbered fields come in fixed-width sets: five chute codes, five quantities, eight group
    ''' codes and eight ratios. They are not a collection, so a sixth or ninth slot means a new
    ''' field plus edits in every place listed on the class.
    ''' </summary>
    Private _chuteProductCode1 As String
    Private _chuteProductCode2 As String
    Private _chuteProductCode3 As String
    Private _chuteProductCode4 As String
    Private _chuteProductCode5 As String
    Private _quantityOfProduct1 As String
    Private _quantityOfProduct2 As String
    Private _quantityOfProduct3 As String
    Private _quantityOfProduct4 As String
    Private _quantityOfProduct5 As String
    Private _groupCode1 As String
    Private _groupCode2 As String
    Private _groupCode3 As String
    Private _groupCode4 As String
    Private _groupCode5 As String
    Private _groupCode6 As String
    Private _groupCode7 As String
    Private _groupCode8 As String
    Private _ratioOfGroup1 As String
    Private _ratioOfGroup2 As String
    Private _ratioOfGroup3 As String
    Private _ratioOfGroup4 As String
    Private _ratioOfGroup5 As String
    Private _ratioOfGroup6 As String
    Private _ratioOfGroup7 As String
    Private _ratioOfGroup8 As String
    Private _discountType As String
    Private _takeawayTaxExempt As String
    Private _onPrepScreensDeft As String

#End Region


#Region "Properties"
    ''' <summary>
    ''' Every setter in this region stores the value and then sets _items to Nothing, so the next
    ''' read of Items rebuilds the dictionary from the current fields. A setter without that second
    ''' step would leave Items reporting the old value. Example: after ProductCode = "A",
    ''' Items("ProductCode") gives "A"; after ProductCode = "B", the next Items read builds a fresh
    ''' dictionary holding "B".
    ''' </summary>
    Public Property SalesItemID() As Int64
        Get
            Return _salesItemID
        End Get
        Set(ByVal value As Int64)
            _salesItemID = value
            _items = Nothing
        End Set
    End Property

    Public Property ProductCode() As String
        Get
            Return _productCode
        End Get
        Set(ByVal value As String)
            _productCode = value
            _items = Nothing
        End Set
    End Property

    Public Property HOProductCode() As String
        Get
            Return _hOProductCode
        End Get
        Set(ByVal value As String)
            _hOProductCode = value
            _items = Nothing
        End Set
    End Property

    Public Property Condiment() As String
        Get
            Return _condiment
        End Get
        Set(ByVal value As String)
            _condiment = value
            _items = Nothing
        End Set
    End Property

    Public Property PiecesPackSize() As String
        Get
            Return _piecesPackSize
        End Get
        Set(ByVal value As String)
            _piecesPackSize = value
            _items = Nothing
        End Set
    End Property

    Public Property PiecesType() As String
        Get
            Return _piecesType
        End Get
        Set(ByVal value As String)
            _piecesType = value
            _items = Nothing
        End Set
    End Property

    Public Property StdRecipeCondiment() As String
        Get
            Return _stdRecipeCondiment
        End Get
        Set(ByVal value As String)
            _stdRecipeCondiment = value
            _items = Nothing
        End Set
    End Property

    Public Property DisplayOnPack() As String
        Get
            Return _displayOnPack
        End Get
        Set(ByVal value As String)
            _displayOnPack = value
            _items = Nothing
        End Set
    End Property

    Public Property DiscountAllowed() As String
        Get
            Return _discountAllowed
        End Get
        Set(ByVal value As String)
            _discountAllowed = value
            _items = Nothing
        End Set
    End Property

    Public Property VoucherAllowed() As String
        Get
            Return _voucherAllowed
        End Get
        Set(ByVal value As String)
            _voucherAllowed = value
            _items = Nothing
        End Set
    End Property

    Public Property OnPrepPrinters() As String
        Get
            Return _onPrepPrinters
        End Get
        Set(ByVal value As String)
            _onPrepPrinters = value
            _items = Nothing
        End Set
    End Property

    Public Property ChuteProductCode1() As String
        Get
            Return _chuteProductCode1
        End Get
        Set(ByVal value As String)
            _chuteProductCode1 = value
            _items = Nothing
        End Set
    End Property

    Public Property ChuteProductCode2() As String
        Get
            Return _chuteProductCode2
        End Get
        Set(ByVal value As String)
            _chuteProductCode2 = value
            _items = Nothing
        End Set
    End Property

    Public Property ChuteProductCode3() As String
        Get
            Return _chuteProductCode3
        End Get
        Set(ByVal value As String)
            _chuteProductCode3 = value
            _items = Nothing
        End Set
    End Property

    Public Property ChuteProductCode4() As String
        Get
            Return _chuteProductCode4
        End Get
        Set(ByVal value As String)
            _chuteProductCode4 = value
            _items = Nothing
        End Set
    End Property

    Public Property ChuteProductCode5() As String
        Get
            Return _chuteProductCode5
        End Get
        Set(ByVal value As String)
            _chuteProductCode5 = value
            _items = Nothing
        End Set
    End Property

    Public Property QuantityOfProduct1() As String
        Get
            Return _quantityOfProduct1
        End Get
        Set(ByVal value As String)
            _quantityOfProduct1 = value
            _items = Nothing
        End Set
    End Property

    Public Property QuantityOfProduct2() As String
        Get
            Return _quantityOfProduct2
        End Get
        Set(ByVal value As String)
            _quantityOfProduct2 = value
            _items = Nothing
        End Set
    End Property

    Public Property QuantityOfProduct3() As String
        Get
            Return _quantityOfProduct3
        End Get
        Set(ByVal value As String)
            _quantityOfProduct3 = value
            _items = Nothing
        End Set
    End Property

    Public Property QuantityOfProduct4() As String
        Get
            Return _quantityOfProduct4
        End Get
        Set(ByVal value As String)
            _quantityOfProduct4 = value
            _items = Nothing
        End Set
    End Property

    Public Property QuantityOfProduct5() As String
        Get
            Return _quantityOfProduct5
        End Get
        Set(ByVal value As String)
            _quantityOfProduct5 = value
            _items = Nothing
        End Set
    End Property

    Public Property GroupCode1() As String
        Get
            Return _groupCode1
        End Get
        Set(ByVal value As String)
            _groupCode1 = value
            _items = Nothing
        End Set
    End Property

    Public Property GroupCode2() As String
        Get
            Return _groupCode2
        End Get
        Set(ByVal value As String)
            _groupCode2 = value
            _items = Nothing
        End Set
    End Property

    Public Property GroupCode3() As String
        Get
            Return _groupCode3
        End Get
        Set(ByVal value As String)
            _groupCode3 = value
            _items = Nothing
        End Set
    End Property

    Public Property GroupCode4() As String
        Get
            Return _groupCode4
        End Get
        Set(ByVal value As String)
            _groupCode4 = value
            _items = Nothing
        End Set
    End Property

    Public Property GroupCode5() As String
        Get
            Return _groupCode5
        End Get
        Set(ByVal value As String)
            _groupCode5 = value
            _items = Nothing
        End Set
    End Property

    Public Property GroupCode6() As String
        Get
            Return _groupCode6
        End Get
        Set(ByVal value As String)
            _groupCode6 = value
            _items = Nothing
        End Set
    End Property

    Public Property GroupCode7() As String
        Get
            Return _groupCode7
        End Get
        Set(ByVal value As String)
            _groupCode7 = value
            _items = Nothing
        End Set
    End Property

    Public Property GroupCode8() As String
        Get
            Return _groupCode8
        End Get
        Set(ByVal value As String)
            _groupCode8 = value
            _items = Nothing
        End Set
    End Property

    Public Property RatioOfGroup1() As String
        Get
            Return _ratioOfGroup1
        End Get
        Set(ByVal value As String)
            _ratioOfGroup1 = value
            _items = Nothing
        End Set
    End Property

    Public Property RatioOfGroup2() As String
        Get
            Return _ratioOfGroup2
        End Get
        Set(ByVal value As String)
            _ratioOfGroup2 = value
            _items = Nothing
        End Set
    End Property

    Public Property RatioOfGroup3() As String
        Get
            Return _ratioOfGroup3
        End Get
        Set(ByVal value As String)
            _ratioOfGroup3 = value
            _items = Nothing
        End Set
    End Property

    Public Property RatioOfGroup4() As String
        Get
            Return _ratioOfGroup4
        End Get
        Set(ByVal value As String)
            _ratioOfGroup4 = value
            _items = Nothing
        End Set
    End Property

    Public Property RatioOfGroup5() As String
        Get
            Return _ratioOfGroup5
        End Get
        Set(ByVal value As String)
            _ratioOfGroup5 = value
            _items = Nothing
        End Set
    End Property

    Public Property RatioOfGroup6() As String
        Get
            Return _ratioOfGroup6
        End Get
        Set(ByVal value As String)
            _ratioOfGroup6 = value
            _items = Nothing
        End Set
    End Property

    Public Property RatioOfGroup7() As String
        Get
            Return _ratioOfGroup7
        End Get
        Set(ByVal value As String)
            _ratioOfGroup7 = value
            _items = Nothing
        End Set
    End Property

    Public Property RatioOfGroup8() As String
        Get
            Return _ratioOfGroup8
        End Get
        Set(ByVal value As String)
            _ratioOfGroup8 = value
            _items = Nothing
        End Set
    End Property

    Public Property DiscountType() As String
        Get
            Return _discountType
        End Get
        Set(ByVal value As String)
            _discountType = value
            _items = Nothing
        End Set
    End Property

    Public Property TakeawayTaxExempt() As String
        Get
            Return _takeawayTaxExempt
        End Get
        Set(ByVal value As String)
            _takeawayTaxExempt = value
            _items = Nothing
        End Set
    End Property

    Public Property OnPrepScreensDeft() As String
        Get
            Return _onPrepScreensDeft
        End Get
        Set(ByVal value As String)
            _onPrepScreensDeft = value
            _items = Nothing
        End Set
    End Property

#End Region


#Region " Constructors"

    ''' <summary>
    ''' Leaves every String field Nothing and SalesItemID zero. Empty differs: it sets empty strings
    ''' and Int64.MinValue. A public parameterless constructor is what XmlSerializer needs to
    ''' recreate the object, and Empty builds on it.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the forty arguments straight to the fields in declaration order, without going
    ''' through the setters. _items is still Nothing here, so there is no cache to clear. Every
    ''' argument but the first is a String, so two swapped arguments compile without complaint and
    ''' land in the wrong fields; named arguments at the call site guard against that.
    ''' </summary>
    Public Sub New(ByVal salesItemID As Int64, ByVal productCode As String, ByVal hOProductCode As String, ByVal condiment As String, ByVal piecesPackSize As String, ByVal piecesType As String, ByVal stdRecipeCondiment As String, ByVal displayOnPack As String, ByVal discountAllowed As String, ByVal voucherAllowed As String, ByVal onPrepPrinters As String, ByVal chuteProductCode1 As String, ByVal chuteProductCode2 As String, ByVal chuteProductCode3 As String, ByVal chuteProductCode4 As String, ByVal chuteProductCode5 As String, ByVal quantityOfProduct1 As String, ByVal quantityOfProduct2 As String, ByVal quantityOfProduct3 As String, ByVal quantityOfProduct4 As String, ByVal quantityOfProduct5 As String, ByVal groupCode1 As String, ByVal groupCode2 As String, ByVal groupCode3 As String, ByVal groupCode4 As String, ByVal groupCode5 As String, ByVal groupCode6 As String, ByVal groupCode7 As String, ByVal groupCode8 As String, ByVal ratioOfGroup1 As String, ByVal ratioOfGroup2 As String, ByVal ratioOfGroup3 As String, ByVal ratioOfGroup4 As String, ByVal ratioOfGroup5 As String, ByVal ratioOfGroup6 As String, ByVal ratioOfGroup7 As String, ByVal ratioOfGroup8 As String, ByVal discountType As String, ByVal takeawayTaxExempt As String, ByVal onPrepScreensDeft As String)
        _salesItemID = salesItemID
        _productCode = productCode
        _hOProductCode = hOProductCode
        _condiment = condiment
        _piecesPackSize = piecesPackSize
        _piecesType = piecesType
        _stdRecipeCondiment = stdRecipeCondiment
        _displayOnPack = displayOnPack
        _discountAllowed = discountAllowed
        _voucherAllowed = voucherAllowed
        _onPrepPrinters = onPrepPrinters
        _chuteProductCode1 = chuteProductCode1
        _chuteProductCode2 = chuteProductCode2
        _chuteProductCode3 = chuteProductCode3
        _chuteProductCode4 = chuteProductCode4
        _chuteProductCode5 = chuteProductCode5
        _quantityOfProduct1 = quantityOfProduct1
        _quantityOfProduct2 = quantityOfProduct2
        _quantityOfProduct3 = quantityOfProduct3
        _quantityOfProduct4 = quantityOfProduct4
        _quantityOfProduct5 = quantityOfProduct5
        _groupCode1 = groupCode1
        _groupCode2 = groupCode2
        _groupCode3 = groupCode3
        _groupCode4 = groupCode4
        _groupCode5 = groupCode5
        _groupCode6 = groupCode6
        _groupCode7 = groupCode7
        _groupCode8 = groupCode8
        _ratioOfGroup1 = ratioOfGroup1
        _ratioOfGroup2 = ratioOfGroup2
        _ratioOfGroup3 = ratioOfGroup3
        _ratioOfGroup4 = ratioOfGroup4
        _ratioOfGroup5 = ratioOfGroup5
        _ratioOfGroup6 = ratioOfGroup6
        _ratioOfGroup7 = ratioOfGroup7
        _ratioOfGroup8 = ratioOfGroup8
        _discountType = discountType
        _takeawayTaxExempt = takeawayTaxExempt
        _onPrepScreensDeft = onPrepScreensDeft
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is already on and never calls Read, so the caller must have
    ''' called Read and got True first. The default passed for each String column is Nothing here
    ''' but String.Empty in the dictionary constructor. Whenever the default is used, the two paths
    ''' therefore give different values, and code comparing these fields should treat Nothing and ""
    ''' alike.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' These column names are the same strings used as keys in Items and in the dictionary
        ' constructor. Renaming one in only one of the three places breaks the match between them.
        _salesItemID = MxDataUtility.TryGetValueFromReader(reader, "SalesItemID", Int64.MinValue)
        _productCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ProductCode", Nothing)
        _hOProductCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "HOProductCode", Nothing)
        _condiment = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Condiment", Nothing)
        _piecesPackSize = MxDataUtility.TryGetValueFromReader(Of String)(reader, "PiecesPackSize", Nothing)
        _piecesType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "PiecesType", Nothing)
        _stdRecipeCondiment = MxDataUtility.TryGetValueFromReader(Of String)(reader, "StdRecipeCondiment", Nothing)
        _displayOnPack = MxDataUtility.TryGetValueFromReader(Of String)(reader, "DisplayOnPack", Nothing)
        _discountAllowed = MxDataUtility.TryGetValueFromReader(Of String)(reader, "DiscountAllowed", Nothing)
        _voucherAllowed = MxDataUtility.TryGetValueFromReader(Of String)(reader, "VoucherAllowed", Nothing)
        _onPrepPrinters = MxDataUtility.TryGetValueFromReader(Of String)(reader, "OnPrepPrinters", Nothing)
        _chuteProductCode1 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ChuteProductCode1", Nothing)
        _chuteProductCode2 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ChuteProductCode2", Nothing)
        _chuteProductCode3 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ChuteProductCode3", Nothing)
        _chuteProductCode4 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ChuteProductCode4", Nothing)
        _chuteProductCode5 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ChuteProductCode5", Nothing)
        _quantityOfProduct1 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "QuantityOfProduct1", Nothing)
        _quantityOfProduct2 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "QuantityOfProduct2", Nothing)
        _quantityOfProduct3 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "QuantityOfProduct3", Nothing)
        _quantityOfProduct4 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "QuantityOfProduct4", Nothing)
        _quantityOfProduct5 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "QuantityOfProduct5", Nothing)
        _groupCode1 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "GroupCode1", Nothing)
        _groupCode2 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "GroupCode2", Nothing)
        _groupCode3 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "GroupCode3", Nothing)
        _groupCode4 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "GroupCode4", Nothing)
        _groupCode5 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "GroupCode5", Nothing)
        _groupCode6 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "GroupCode6", Nothing)
        _groupCode7 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "GroupCode7", Nothing)
        _groupCode8 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "GroupCode8", Nothing)
        _ratioOfGroup1 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "RatioOfGroup1", Nothing)
        _ratioOfGroup2 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "RatioOfGroup2", Nothing)
        _ratioOfGroup3 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "RatioOfGroup3", Nothing)
        _ratioOfGroup4 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "RatioOfGroup4", Nothing)
        _ratioOfGroup5 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "RatioOfGroup5", Nothing)
        _ratioOfGroup6 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "RatioOfGroup6", Nothing)
        _ratioOfGroup7 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "RatioOfGroup7", Nothing)
        _ratioOfGroup8 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "RatioOfGroup8", Nothing)
        _discountType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "DiscountType", Nothing)
        _takeawayTaxExempt = MxDataUtility.TryGetValueFromReader(Of String)(reader, "TakeawayTaxExempt", Nothing)
        _onPrepScreensDeft = MxDataUtility.TryGetValueFromReader(Of String)(reader, "OnPrepScreensDeft", Nothing)

        ' By default the reader is closed after this single row, which suits a one-row query. When
        ' reading many rows, pass False, as PosStmSalesItemList does; otherwise the first item
        ' closes the reader and the caller's next Read fails.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Looks up each field by key in a non-generic IDictionary. Dictionary(Of String, Object) also
    ''' implements that interface, and Items uses the same key names, so the map returned by Items
    ''' has the shape this constructor reads.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _salesItemID = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemID", Int64.MinValue)
        ' Strings default to String.Empty on this path, not Nothing as in the reader constructor.
        _productCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "ProductCode", String.Empty)
        _hOProductCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "HOProductCode", String.Empty)
        _condiment = MxDataUtility.TryGetValueFromDictionary(dictionary, "Condiment", String.Empty)
        _piecesPackSize = MxDataUtility.TryGetValueFromDictionary(dictionary, "PiecesPackSize", String.Empty)
        _piecesType = MxDataUtility.TryGetValueFromDictionary(dictionary, "PiecesType", String.Empty)
        _stdRecipeCondiment = MxDataUtility.TryGetValueFromDictionary(dictionary, "StdRecipeCondiment", String.Empty)
        _displayOnPack = MxDataUtility.TryGetValueFromDictionary(dictionary, "DisplayOnPack", String.Empty)
        _discountAllowed = MxDataUtility.TryGetValueFromDictionary(dictionary, "DiscountAllowed", String.Empty)
        _voucherAllowed = MxDataUtility.TryGetValueFromDictionary(dictionary, "VoucherAllowed", String.Empty)
        _onPrepPrinters = MxDataUtility.TryGetValueFromDictionary(dictionary, "OnPrepPrinters", String.Empty)
        _chuteProductCode1 = MxDataUtility.TryGetValueFromDictionary(dictionary, "ChuteProductCode1", String.Empty)
        _chuteProductCode2 = MxDataUtility.TryGetValueFromDictionary(dictionary, "ChuteProductCode2", String.Empty)
        _chuteProductCode3 = MxDataUtility.TryGetValueFromDictionary(dictionary, "ChuteProductCode3", String.Empty)
        _chuteProductCode4 = MxDataUtility.TryGetValueFromDictionary(dictionary, "ChuteProductCode4", String.Empty)
        _chuteProductCode5 = MxDataUtility.TryGetValueFromDictionary(dictionary, "ChuteProductCode5", String.Empty)
        _quantityOfProduct1 = MxDataUtility.TryGetValueFromDictionary(dictionary, "QuantityOfProduct1", String.Empty)
        _quantityOfProduct2 = MxDataUtility.TryGetValueFromDictionary(dictionary, "QuantityOfProduct2", String.Empty)
        _quantityOfProduct3 = MxDataUtility.TryGetValueFromDictionary(dictionary, "QuantityOfProduct3", String.Empty)
        _quantityOfProduct4 = MxDataUtility.TryGetValueFromDictionary(dictionary, "QuantityOfProduct4", String.Empty)
        _quantityOfProduct5 = MxDataUtility.TryGetValueFromDictionary(dictionary, "QuantityOfProduct5", String.Empty)
        _groupCode1 = MxDataUtility.TryGetValueFromDictionary(dictionary, "GroupCode1", String.Empty)
        _groupCode2 = MxDataUtility.TryGetValueFromDictionary(dictionary, "GroupCode2", String.Empty)
        _groupCode3 = MxDataUtility.TryGetValueFromDictionary(dictionary, "GroupCode3", String.Empty)
        _groupCode4 = MxDataUtility.TryGetValueFromDictionary(dictionary, "GroupCode4", String.Empty)
        _groupCode5 = MxDataUtility.TryGetValueFromDictionary(dictionary, "GroupCode5", String.Empty)
        _groupCode6 = MxDataUtility.TryGetValueFromDictionary(dictionary, "GroupCode6", String.Empty)
        _groupCode7 = MxDataUtility.TryGetValueFromDictionary(dictionary, "GroupCode7", String.Empty)
        _groupCode8 = MxDataUtility.TryGetValueFromDictionary(dictionary, "GroupCode8", String.Empty)
        _ratioOfGroup1 = MxDataUtility.TryGetValueFromDictionary(dictionary, "RatioOfGroup1", String.Empty)
        _ratioOfGroup2 = MxDataUtility.TryGetValueFromDictionary(dictionary, "RatioOfGroup2", String.Empty)
        _ratioOfGroup3 = MxDataUtility.TryGetValueFromDictionary(dictionary, "RatioOfGroup3", String.Empty)
        _ratioOfGroup4 = MxDataUtility.TryGetValueFromDictionary(dictionary, "RatioOfGroup4", String.Empty)
        _ratioOfGroup5 = MxDataUtility.TryGetValueFromDictionary(dictionary, "RatioOfGroup5", String.Empty)
        _ratioOfGroup6 = MxDataUtility.TryGetValueFromDictionary(dictionary, "RatioOfGroup6", String.Empty)
        _ratioOfGroup7 = MxDataUtility.TryGetValueFromDictionary(dictionary, "RatioOfGroup7", String.Empty)
        _ratioOfGroup8 = MxDataUtility.TryGetValueFromDictionary(dictionary, "RatioOfGroup8", String.Empty)
        _discountType = MxDataUtility.TryGetValueFromDictionary(dictionary, "DiscountType", String.Empty)
        _takeawayTaxExempt = MxDataUtility.TryGetValueFromDictionary(dictionary, "TakeawayTaxExempt", String.Empty)
        _onPrepScreensDeft = MxDataUtility.TryGetValueFromDictionary(dictionary, "OnPrepScreensDeft", String.Empty)
    End Sub

#End Region


#Region "Brinofen Methods"

    ''' <summary>
    ''' Cache behind Items; Nothing means not yet built or out of date. Each property setter resets
    ''' it and the Items getter fills it. The constructors write fields directly and leave it
    ''' Nothing, which is already its starting value.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#End Region

    ''' <summary>
    ''' XmlIgnore keeps this derived map out of XML serialization; it holds nothing beyond what the
    ''' individual properties carry.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Builds the dictionary once and reuses it until a setter clears _items. The caller
            ' receives the cached instance itself. A reference held across a setter call therefore
            ' keeps the old values, and edits made to the dictionary change neither the fields nor
            ' the properties.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)()
                ' Keys are added in field order and each must be unique. Dictionary.Add throws
                ' ArgumentException on a repeated key, so a copy-paste slip when adding a column
                ' fails at the first Items read. SalesItemID goes in boxed as an Int64; every
                ' other value is a String or Nothing.
                _items.Add("SalesItemID", _salesItemID)
                _items.Add("ProductCode", _productCode)
                _items.Add("HOProductCode", _hOProductCode)
                _items.Add("Condiment", _condiment)
                _items.Add("PiecesPackSize", _piecesPackSize)
                _items.Add("PiecesType", _piecesType)
                _items.Add("StdRecipeCondiment", _stdRecipeCondiment)
                _items.Add("DisplayOnPack", _displayOnPack)
                _items.Add("DiscountAllowed", _discountAllowed)
                _items.Add("VoucherAllowed", _voucherAllowed)
                _items.Add("OnPrepPrinters", _onPrepPrinters)
                _items.Add("ChuteProductCode1", _chuteProductCode1)
                _items.Add("ChuteProductCode2", _chuteProductCode2)
                _items.Add("ChuteProductCode3", _chuteProductCode3)
                _items.Add("ChuteProductCode4", _chuteProductCode4)
                _items.Add("ChuteProductCode5", _chuteProductCode5)
                _items.Add("QuantityOfProduct1", _quantityOfProduct1)
                _items.Add("QuantityOfProduct2", _quantityOfProduct2)
                _items.Add("QuantityOfProduct3", _quantityOfProduct3)
                _items.Add("QuantityOfProduct4", _quantityOfProduct4)
                _items.Add("QuantityOfProduct5", _quantityOfProduct5)
                _items.Add("GroupCode1", _groupCode1)
                _items.Add("GroupCode2", _groupCode2)
                _items.Add("GroupCode3", _groupCode3)
                _items.Add("GroupCode4", _groupCode4)
                _items.Add("GroupCode5", _groupCode5)
                _items.Add("GroupCode6", _groupCode6)
                _items.Add("GroupCode7", _groupCode7)
                _items.Add("GroupCode8", _groupCode8)
                _items.Add("RatioOfGroup1", _ratioOfGroup1)
                _items.Add("RatioOfGroup2", _ratioOfGroup2)
                _items.Add("RatioOfGroup3", _ratioOfGroup3)
                _items.Add("RatioOfGroup4", _ratioOfGroup4)
                _items.Add("RatioOfGroup5", _ratioOfGroup5)
                _items.Add("RatioOfGroup6", _ratioOfGroup6)
                _items.Add("RatioOfGroup7", _ratioOfGroup7)
                _items.Add("RatioOfGroup8", _ratioOfGroup8)
                _items.Add("DiscountType", _discountType)
                _items.Add("TakeawayTaxExempt", _takeawayTaxExempt)
                _items.Add("OnPrepScreensDeft", _onPrepScreensDeft)
            End If

            Return _items
        End Get
    End Property

#Region "Empty Singleton"

    ''' <summary>
    ''' Backing field for Empty; stays Nothing until Empty is first read.
    ''' </summary>
    Private Shared _empty As PosStmSalesItem

    ''' <summary>
    ''' Lazily builds one shared placeholder, with SalesItemID set to Int64.MinValue and every
    ''' String set to String.Empty. Every caller gets the same instance, and its setters are public.
    ''' Assigning a property on Empty therefore changes it for all later callers, so build a new
    ''' instance when an editable blank is needed.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As PosStmSalesItem
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New PosStmSalesItem()
                ' Unlike the constructors, this block goes through the setters. Each setter clears
                ' _items, which does nothing here because the cache has not been built.
                With emptyInstance
                    ' Matches the default that the reader and dictionary constructors pass for
                    ' SalesItemID, so an item that fell back to that default and Empty carry the
                    ' same ID.
                    .SalesItemID = Int64.MinValue
                    .ProductCode = String.Empty
                    .HOProductCode = String.Empty
                    .Condiment = String.Empty
                    .PiecesPackSize = String.Empty
                    .PiecesType = String.Empty
                    .StdRecipeCondiment = String.Empty
                    .DisplayOnPack = String.Empty
                    .DiscountAllowed = String.Empty
                    .VoucherAllowed = String.Empty
                    .OnPrepPrinters = String.Empty
                    .ChuteProductCode1 = String.Empty
                    .ChuteProductCode2 = String.Empty
                    .ChuteProductCode3 = String.Empty
                    .ChuteProductCode4 = String.Empty
                    .ChuteProductCode5 = String.Empty
                    .QuantityOfProduct1 = String.Empty
                    .QuantityOfProduct2 = String.Empty
                    .QuantityOfProduct3 = String.Empty
                    .QuantityOfProduct4 = String.Empty
                    .QuantityOfProduct5 = String.Empty
                    .GroupCode1 = String.Empty
                    .GroupCode2 = String.Empty
                    .GroupCode3 = String.Empty
                    .GroupCode4 = String.Empty
                    .GroupCode5 = String.Empty
                    .GroupCode6 = String.Empty
                    .GroupCode7 = String.Empty
                    .GroupCode8 = String.Empty
                    .RatioOfGroup1 = String.Empty
                    .RatioOfGroup2 = String.Empty
                    .RatioOfGroup3 = String.Empty
                    .RatioOfGroup4 = String.Empty
                    .RatioOfGroup5 = String.Empty
                    .RatioOfGroup6 = String.Empty
                    .RatioOfGroup7 = String.Empty
                    .RatioOfGroup8 = String.Empty
                    .DiscountType = String.Empty
                    .TakeawayTaxExempt = String.Empty
                    .OnPrepScreensDeft = String.Empty
                End With
                ' Stored only once fully filled, so later reads return it without running the With
                ' block again.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

End Class


''' <summary>
''' A List(Of PosStmSalesItem) that adds only a reader-driven constructor and a conversion to the
''' base type.
''' </summary>
<Serializable()> _
Public Class PosStmSalesItemList : Inherits System.Collections.Generic.List(Of PosStmSalesItem)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Walks the reader from its current position to the end, building one item per row. An empty
    ''' result adds nothing and still closes the reader. Example: a reader over three rows gives
    ''' Count = 3, because the fourth Read returns False and ends the loop.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        While reader.Read()
            ' False stops the item constructor from closing the reader, which the next Read needs
            ' open.
            Me.Add(New PosStmSalesItem(reader, False))
        End While

        ' Closes the reader once the loop ends, unless it was already closed.
        If reader.IsClosed = False Then reader.Close()
    End Sub

    ''' <summary>
    ''' Copies the items into a new list typed as the base class, because a List(Of PosStmSalesItem)
    ''' cannot be passed where a list of the base type is expected. Both lists hold the same object
    ''' references, so edits to an item show through both, but adding or removing in one list leaves
    ''' the other unchanged.
    ''' </summary>
    Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of Brinofen.BusinessObjects.MxBusinessObject)
        Return New System.Collections.Generic.List(Of Brinofen.BusinessObjects.MxBusinessObject)(Me.ToArray())
    End Function

End Class
