Imports System.Collections.Generic
Imports System.Data
Imports System.Reflection
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Inventory.Ordering

    ''' <summary>
    ''' UnProcessedOrderDetail entity.
    ''' </summary>
    <Serializable()> _
    Public Class UnProcessedOrderDetail
        Inherits EntityBase

        ''' <summary>
        ''' Missing numeric values are held as the type's MinValue, and missing strings as Nothing
        ''' or String.Empty depending on the source. Empty uses the same markers. Check for these
        ''' markers before doing any arithmetic, sorting or display.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _subHeading As Integer
        ''' <summary>
        ''' Loaded from the sDescription column or key. The row and reader constructors read that
        ''' same column again in NewExtended and write it into _description, so after those loads
        ''' both fields come from one source column. The dictionary and parameter constructors keep
        ''' the two fields independent.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sDescription As String
        ''' <summary>
        ''' The row, reader and dictionary constructors set each Double quantity field to
        ''' Double.MinValue when its value is missing. The parameterless constructor leaves 0.0
        ''' instead. A record made with New() and never filled therefore shows zero quantities that
        ''' look real, not markers.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fOrdered_qty As Double
        ''' <summary>
        ''' The setter compares with Double.Equals and applies no tolerance. Setting 2.0 over 2.0 is
        ''' not a change, but setting 2.0 over 2.0000001 is.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fShipped_qty As Double
        ''' <summary>
        ''' Double.MinValue is negative, so a test such as "quantity &lt; 0" is also true for a
        ''' missing value. Code that treats negative quantities specially has to test for the marker
        ''' first.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fBackorder_qty As Double
        ''' <summary>
        ''' Stored apart from the ordered, shipped and backorder quantities. Nothing in this class
        ''' derives any of them from the others or keeps their totals consistent.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fReturned_qty As Double
        ''' <summary>
        ''' The header strings are Nothing when loaded from a row or reader, and String.Empty when
        ''' loaded from a dictionary or taken from Empty. String.IsNullOrEmpty is true for both. A
        ''' plain "Is Nothing" or "= String.Empty" test matches only one of the sources.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _headerTitle As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _headerColour As String
        ''' <summary>
        ''' Integer.MinValue is -2147483648 and has no positive counterpart. Negating it or
        ''' subtracting 1 from it overflows, and with VB's default overflow checking that raises
        ''' OverflowException instead of wrapping.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _headerType As Integer
        ''' <summary>
        ''' Held as Integer, not Boolean, so any value fits, including the Integer.MinValue marker.
        ''' Nothing here limits it to 0 and 1.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iTaxableFlag As Integer
        ''' <summary>
        ''' Kept as text, not as a number. Nothing in this class parses or checks it, so values such
        ''' as "12" and "12pt" are both stored as given.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _headerFontSize As String
        ''' <summary>
        ''' Integer, not Boolean. The missing marker Integer.MinValue is nonzero, so CBool on a
        ''' missing value gives True, the same as a stored 1.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _headerVisible As Integer
        ''' <summary>
        ''' The column, the property, the Items key and the PropertyInformation entry all use this
        ''' same underscore spelling. Renaming any one of them breaks the pairing by name.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sales_Qty As Double
        ''' <summary>
        ''' A missing on-hand value falls back to Double.MinValue. Adding it to a real stock figure
        ''' such as 12.0 still gives about -1.8E+308, which looks like a huge shortage rather than
        ''' an error.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fOnHand_qty As Double
        ''' <summary>
        ''' Paired by name with _onOrder_PU, but the two come from separate columns and are set
        ''' through separate properties. Nothing here converts one into the other.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fOnOrder_qty As Double
        ''' <summary>
        ''' One of the three Double fields whose names end in _PU. They follow the same loading and
        ''' marker rules as the other quantities, and none is computed from another field.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _onOrder_PU As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _onHand_PU As Double
        ''' <summary>
        ''' Read from the Sales_Qty_PU column, separately from Sales_Qty. Changing one property does
        ''' not touch the other.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sales_Qty_PU As Double
        ''' <summary>
        ''' In an ascending sort on this Integer field, a missing value (Integer.MinValue) comes
        ''' before every real value, including negative ones such as -1.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sortOrder As Integer
        ''' <summary>
        ''' Long, while the integer header fields are Integer. Keep the column types compatible when
        ''' these are read through the typed helpers.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorID As Long
        ''' <summary>
        ''' Held as String, while the other _PU fields are Double. It cannot be added to them
        ''' without parsing, and a missing value is Nothing or String.Empty rather than
        ''' Double.MinValue.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastOrder_PU As String
        ''' <summary>
        ''' As a String, this value sorts by characters, not by date, if a caller sorts on it.
        ''' Nothing in this class converts it.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _weekEndingDate As String
        ''' <summary>
        ''' Integer, unlike the Long identifier fields ItemID and TransactionSalesOrderDetailID. Its
        ''' missing marker is therefore Integer.MinValue, not Long.MinValue.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iTransaction_num As Integer
        ''' <summary>
        ''' Source of ItemCode whenever the record is loaded from a row or reader, because
        ''' NewExtended reads this column into _itemCode.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sItem_cd As String
        ''' <summary>
        ''' A unit code kept as text. Nothing here checks it against _sIVUnit_cd or against any list
        ''' of codes.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sSellUnit_cd As String
        ''' <summary>
        ''' Decimal, not Double, so amounts keep exact base-10 digits. For example, 0.1D + 0.2D
        ''' equals 0.3D, which does not hold for the Double quantity fields.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mSellUnitPrice_amt As Decimal
        ''' <summary>
        ''' Loaded and set on its own. It is not recalculated from the unit price or a quantity when
        ''' either of those changes.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mSellUnitExtended_amt As Decimal
        ''' <summary>
        ''' Long identifier whose missing marker is Long.MinValue, -9223372036854775808. The
        ''' parameterless constructor leaves 0 here, so a zero ItemID can come from a record built
        ''' with New() as well as from a stored 0.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionSalesOrderDetailID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sIVUnit_cd As String
        ''' <summary>
        ''' The only Byte field. Its loaders fall back to 0, which is also Byte.MinValue, so it
        ''' still follows the marker pattern of the other numeric fields even though the marker
        ''' looks like an ordinary zero.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _multiOrder As Byte
        ''' <summary>
        ''' Loaded from a column spelled genericDescription with a lower-case first letter. The
        ''' property and the Items key use the same spelling.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _genericDescription As String
        ''' <summary>
        ''' Long, with a lower-case first letter in the column, property and Items names. A missing
        ''' value falls back to Long.MinValue.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _firstItemInstance As Long
        ''' <summary>
        ''' Loaded and set like any other quantity. Changing an ordered quantity through its setter
        ''' leaves this value untouched.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _originalOrderQty As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _minOrderQty As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _maxOrderQty As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorShippedQty As Double
        ''' <summary>
        ''' A Boolean has only two states and no marker. The loaders, the parameterless constructor
        ''' and Empty all leave it False when no value is given.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderByMultipleMinQty As Boolean
        ''' <summary>
        ''' Stored as text and not interpreted here. No member of this class sorts by it.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sortField As String
        ''' <summary>
        ''' Uses the same Double.MinValue marker as the other quantities. When this field is
        ''' missing, a test such as onHand &gt;= buildToLevel is true for any real on-hand figure.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _buildToLevelQty As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _usage As Double
        ''' <summary>
        ''' Written twice during row and reader loading: first from the ItemCode column, then by
        ''' NewExtended from sItem_cd. Only the dictionary and parameter constructors keep a value
        ''' taken from an ItemCode source.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
        ''' <summary>
        ''' Mirrors _itemCode. After row or reader loading it holds the sDescription column value,
        ''' which NewExtended writes over the value read from the Description column.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description As String
        ''' <summary>
        ''' When records are sorted by location and then by travel path, missing values in either
        ''' Integer field (Integer.MinValue) come first.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _locationSortOrder As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _travelPath As Integer
        ''' <summary>
        ''' Backing field for the [Group] property. Only the property name needs brackets, not this
        ''' field name.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _group As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _subGroup As String
        ''' <summary>
        ''' Long, while the other sort fields are Integer, so comparing it with them widens those
        ''' values to Long. Its missing marker Long.MinValue is below every Integer value.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorItemSortOrder As Long

        ''' <summary>
        ''' Leaves every field at the .NET default (0, Nothing, False), not at the MinValue markers.
        ''' Use Empty when the marker values are wanted.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Parameters are taken in field order and stored as given, with no checks and no change
        ''' notices. ItemCode and Description stay exactly as passed, unlike the row and reader
        ''' constructors.
        ''' </summary>
        Public Sub New(ByVal subHeading As Integer, ByVal sDescription As String, ByVal fOrdered_qty As Double, ByVal fShipped_qty As Double, ByVal fBackorder_qty As Double, ByVal fReturned_qty As Double, ByVal headerTitle As String, ByVal headerColour As String, ByVal headerType As Integer, ByVal iTaxableFlag As Integer, ByVal headerFontSize As String, ByVal headerVisible As Integer, ByVal sales_Qty As Double, ByVal fOnHand_qty As Double, ByVal fOnOrder_qty As Double, ByVal onOrder_PU As Double, ByVal onHand_PU As Double, ByVal sales_Qty_PU As Double, ByVal sortOrder As Integer, ByVal vendorID As Long, ByVal lastOrder_PU As String, ByVal weekEndingDate As String, ByVal iTransaction_num As Integer, ByVal sItem_cd As String, ByVal sSellUnit_cd As String, ByVal mSellUnitPrice_amt As Decimal, ByVal mSellUnitExtended_amt As Decimal, ByVal itemID As Long, ByVal transactionSalesOrderDetailID As Long, ByVal sIVUnit_cd As String, ByVal multiOrder As Byte, ByVal genericDescription As String, ByVal firstItemInstance As Long, ByVal originalOrderQty As Double, ByVal minOrderQty As Double, ByVal maxOrderQty As Double, ByVal vendorShippedQty As Double, ByVal orderByMultipleMinQty As Boolean, ByVal sortField As String, ByVal buildToLevelQty As Double, ByVal usage As Double, ByVal itemCode As String, ByVal description As String, ByVal locationSortOrder As Integer, ByVal travelPath As Integer, ByVal group As String, ByVal subGroup As String, ByVal vendorItemSortOrder As Long)
            ' Direct field assignment, so no change notice is raised while building the record.
            _subHeading = subHeading
            ' Strings are stored exactly as passed, Nothing included. This overload substitutes no
            ' markers, so Double.MinValue or Integer.MinValue appears only if the caller passes
            ' it.
            _sDescription = sDescription
            _fOrdered_qty = fOrdered_qty
            _fShipped_qty = fShipped_qty
            _fBackorder_qty = fBackorder_qty
            _fReturned_qty = fReturned_qty
            _headerTitle = headerTitle
            _headerColour = headerColour
            _headerType = headerType
            _iTaxableFlag = iTaxableFlag
            _headerFontSize = headerFontSize
            _headerVisible = headerVisible
            _sales_Qty = sales_Qty
            _fOnHand_qty = fOnHand_qty
            _fOnOrder_qty = fOnOrder_qty
            _onOrder_PU = onOrder_PU
            _onHand_PU = onHand_PU
            _sales_Qty_PU = sales_Qty_PU
            _sortOrder = sortOrder
            ' The parameter is Long. An Integer argument widens to it implicitly, so a caller
            ' holding an Integer value needs no conversion.
            _vendorID = vendorID
            _lastOrder_PU = lastOrder_PU
            _weekEndingDate = weekEndingDate
            _iTransaction_num = iTransaction_num
            _sItem_cd = sItem_cd
            _sSellUnit_cd = sSellUnit_cd
            _mSellUnitPrice_amt = mSellUnitPrice_amt
            _mSellUnitExtended_amt = mSellUnitExtended_amt
            _itemID = itemID
            _transactionSalesOrderDetailID = transactionSalesOrderDetailID
            _sIVUnit_cd = sIVUnit_cd
            ' The parameter is a Byte, so a caller passing an Integer must convert it first. A
            ' value above 255 fails during that conversion, before this constructor runs.
            _multiOrder = multiOrder
            _genericDescription = genericDescription
            _firstItemInstance = firstItemInstance
            _originalOrderQty = originalOrderQty
            _minOrderQty = minOrderQty
            _maxOrderQty = maxOrderQty
            _vendorShippedQty = vendorShippedQty
            _orderByMultipleMinQty = orderByMultipleMinQty
            _sortField = sortField
            _buildToLevelQty = buildToLevelQty
            _usage = usage
            _itemCode = itemCode
            _description = description
            _locationSortOrder = locationSortOrder
            _travelPath = travelPath
            _group = group
            _subGroup = subGroup
            _vendorItemSortOrder = vendorItemSortOrder
        End Sub

        ''' <summary>
        ''' Each missing or unreadable column falls back to the marker given in its call. Strings
        ''' fall back to Nothing here, not String.Empty.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            ' Each call passes the column name as a literal together with a typed fallback. If a
            ' source column is renamed, the record quietly gets the fallback for that field
            ' instead of an error.
            _subHeading = DataHelper.TryGetValueFromRow(Of Integer)(row, "SubHeading", Integer.MinValue)
            _sDescription = DataHelper.TryGetValueFromRow(Of String)(row, "sDescription", Nothing)
            ' Double.MinValue is about -1.8E+308, so adding two missing quantities gives negative
            ' infinity rather than an error. A total over several lines silently becomes -Infinity
            ' if one marker slips through.
            _fOrdered_qty = DataHelper.TryGetValueFromRow(Of Double)(row, "fOrdered_qty", Double.MinValue)
            ' Example: a row with fShipped_qty = 4 and no fBackorder_qty column gives fShipped_qty
            ' 4.0 and fBackorder_qty Double.MinValue. Each line reads its own column, independent
            ' of the others.
            _fShipped_qty = DataHelper.TryGetValueFromRow(Of Double)(row, "fShipped_qty", Double.MinValue)
            _fBackorder_qty = DataHelper.TryGetValueFromRow(Of Double)(row, "fBackorder_qty", Double.MinValue)
            _fReturned_qty = DataHelper.TryGetValueFromRow(Of Double)(row, "fReturned_qty", Double.MinValue)
            _headerTitle = DataHelper.TryGetValueFromRow(Of String)(row, "HeaderTitle", Nothing)
            _headerColour = DataHelper.TryGetValueFromRow(Of String)(row, "HeaderColour", Nothing)
            ' Integer fields use Integer.MinValue as their fallback, and each column is read on
            ' its own, so one missing column does not change what the following lines read.
            _headerType = DataHelper.TryGetValueFromRow(Of Integer)(row, "HeaderType", Integer.MinValue)
            _iTaxableFlag = DataHelper.TryGetValueFromRow(Of Integer)(row, "iTaxableFlag", Integer.MinValue)
            _headerFontSize = DataHelper.TryGetValueFromRow(Of String)(row, "HeaderFontSize", Nothing)
            _headerVisible = DataHelper.TryGetValueFromRow(Of Integer)(row, "HeaderVisible", Integer.MinValue)
            _sales_Qty = DataHelper.TryGetValueFromRow(Of Double)(row, "Sales_Qty", Double.MinValue)
            _fOnHand_qty = DataHelper.TryGetValueFromRow(Of Double)(row, "fOnHand_qty", Double.MinValue)
            _fOnOrder_qty = DataHelper.TryGetValueFromRow(Of Double)(row, "fOnOrder_qty", Double.MinValue)
            _onOrder_PU = DataHelper.TryGetValueFromRow(Of Double)(row, "OnOrder_PU", Double.MinValue)
            _onHand_PU = DataHelper.TryGetValueFromRow(Of Double)(row, "OnHand_PU", Double.MinValue)
            _sales_Qty_PU = DataHelper.TryGetValueFromRow(Of Double)(row, "Sales_Qty_PU", Double.MinValue)
            _sortOrder = DataHelper.TryGetValueFromRow(Of Integer)(row, "SortOrder", Integer.MinValue)
            ' Read as Long to match the field. Its fallback Long.MinValue differs from the
            ' Integer.MinValue used by the header and sort fields, so a marker check must use the
            ' MinValue of the field's own type.
            _vendorID = DataHelper.TryGetValueFromRow(Of Long)(row, "VendorID", Long.MinValue)
            _lastOrder_PU = DataHelper.TryGetValueFromRow(Of String)(row, "LastOrder_PU", Nothing)
            ' Kept as text exactly as the source holds it; nothing here parses or checks it as a
            ' date.
            _weekEndingDate = DataHelper.TryGetValueFromRow(Of String)(row, "WeekEndingDate", Nothing)
            _iTransaction_num = DataHelper.TryGetValueFromRow(Of Integer)(row, "iTransaction_num", Integer.MinValue)
            _sItem_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sItem_cd", Nothing)
            _sSellUnit_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sSellUnit_cd", Nothing)
            ' Decimal.MinValue is the smallest decimal. Subtracting even 1 from it, or multiplying
            ' it by a quantity above 1, throws OverflowException, so check for the marker before
            ' pricing or extending.
            _mSellUnitPrice_amt = DataHelper.TryGetValueFromRow(Of Decimal)(row, "mSellUnitPrice_amt", Decimal.MinValue)
            _mSellUnitExtended_amt = DataHelper.TryGetValueFromRow(Of Decimal)(row, "mSellUnitExtended_amt", Decimal.MinValue)
            ' ItemID and TransactionSalesOrderDetailID both fall back to Long.MinValue. Two
            ' unrelated rows that lack these columns therefore carry equal identifiers.
            _itemID = DataHelper.TryGetValueFromRow(Of Long)(row, "ItemID", Long.MinValue)
            _transactionSalesOrderDetailID = DataHelper.TryGetValueFromRow(Of Long)(row, "TransactionSalesOrderDetailID", Long.MinValue)
            _sIVUnit_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sIVUnit_cd", Nothing)
            ' The fallback 0 is also a real stored value. A missing MultiOrder column cannot be
            ' told apart from a row that holds 0.
            _multiOrder = DataHelper.TryGetValueFromRow(Of Byte)(row, "MultiOrder", 0)
            ' The column literal starts with a lower-case letter, matching the property. Keep that
            ' spelling when the column list changes.
            _genericDescription = DataHelper.TryGetValueFromRow(Of String)(row, "genericDescription", Nothing)
            _firstItemInstance = DataHelper.TryGetValueFromRow(Of Long)(row, "firstItemInstance", Long.MinValue)
            _originalOrderQty = DataHelper.TryGetValueFromRow(Of Double)(row, "OriginalOrderQty", Double.MinValue)
            _minOrderQty = DataHelper.TryGetValueFromRow(Of Double)(row, "MinOrderQty", Double.MinValue)
            _maxOrderQty = DataHelper.TryGetValueFromRow(Of Double)(row, "MaxOrderQty", Double.MinValue)
            _vendorShippedQty = DataHelper.TryGetValueFromRow(Of Double)(row, "VendorShippedQty", Double.MinValue)
            ' A missing column and a stored False both end up as False, so this flag has no "not
            ' loaded" state.
            _orderByMultipleMinQty = DataHelper.TryGetValueFromRow(Of Boolean)(row, "OrderByMultipleMinQty", False)
            _sortField = DataHelper.TryGetValueFromRow(Of String)(row, "SortField", Nothing)
            _buildToLevelQty = DataHelper.TryGetValueFromRow(Of Double)(row, "BuildToLevelQty", Double.MinValue)
            _usage = DataHelper.TryGetValueFromRow(Of Double)(row, "Usage", Double.MinValue)
            _itemCode = DataHelper.TryGetValueFromRow(Of String)(row, "ItemCode", Nothing)
            _description = DataHelper.TryGetValueFromRow(Of String)(row, "Description", Nothing)
            _locationSortOrder = DataHelper.TryGetValueFromRow(Of Integer)(row, "LocationSortOrder", Integer.MinValue)
            _travelPath = DataHelper.TryGetValueFromRow(Of Integer)(row, "TravelPath", Integer.MinValue)
            ' "Group" is passed as an ordinary string, so the keyword clash that needs [Group] on
            ' the property does not arise here.
            _group = DataHelper.TryGetValueFromRow(Of String)(row, "Group", Nothing)
            _subGroup = DataHelper.TryGetValueFromRow(Of String)(row, "SubGroup", Nothing)
            _vendorItemSortOrder = DataHelper.TryGetValueFromRow(Of Long)(row, "VendorItemSortOrder", Long.MinValue)
            ' NewExtended runs after every column has been read, so the sItem_cd and sDescription
            ' columns overwrite the ItemCode and Description values read just above. Moving this
            ' call earlier would let the ItemCode and Description columns win instead.
            NewExtended(row)
        End Sub

        ''' <summary>
        ''' Hands everything to the two-argument overload, so column names and fallbacks exist only
        ''' there. A change made in that overload applies to both.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            ' Closes the reader after one record is read, so this overload cannot be used to walk
            ' a multi-row reader. Use the two-argument overload with False to keep reading.
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Every value comes from the reader's current row. The caller must have positioned the
        ''' reader before calling. Pass False for closeAfterRead when more rows follow, and close
        ''' the reader yourself afterwards.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Column names and fallbacks mirror the DataRow constructor line for line. A column
            ' added to one constructor but not the other makes reader-built and row-built records
            ' disagree on that field.
            _subHeading = DataHelper.TryGetValueFromReader(Of Integer)(reader, "SubHeading", Integer.MinValue)
            _sDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "sDescription", Nothing)
            _fOrdered_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "fOrdered_qty", Double.MinValue)
            _fShipped_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "fShipped_qty", Double.MinValue)
            _fBackorder_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "fBackorder_qty", Double.MinValue)
            _fReturned_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "fReturned_qty", Double.MinValue)
            _headerTitle = DataHelper.TryGetValueFromReader(Of String)(reader, "HeaderTitle", Nothing)
            _headerColour = DataHelper.TryGetValueFromReader(Of String)(reader, "HeaderColour", Nothing)
            _headerType = DataHelper.TryGetValueFromReader(Of Integer)(reader, "HeaderType", Integer.MinValue)
            _iTaxableFlag = DataHelper.TryGetValueFromReader(Of Integer)(reader, "iTaxableFlag", Integer.MinValue)
            _headerFontSize = DataHelper.TryGetValueFromReader(Of String)(reader, "HeaderFontSize", Nothing)
            _headerVisible = DataHelper.TryGetValueFromReader(Of Integer)(reader, "HeaderVisible", Integer.MinValue)
            _sales_Qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "Sales_Qty", Double.MinValue)
            _fOnHand_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "fOnHand_qty", Double.MinValue)
            _fOnOrder_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "fOnOrder_qty", Double.MinValue)
            _onOrder_PU = DataHelper.TryGetValueFromReader(Of Double)(reader, "OnOrder_PU", Double.MinValue)
            _onHand_PU = DataHelper.TryGetValueFromReader(Of Double)(reader, "OnHand_PU", Double.MinValue)
            _sales_Qty_PU = DataHelper.TryGetValueFromReader(Of Double)(reader, "Sales_Qty_PU", Double.MinValue)
            _sortOrder = DataHelper.TryGetValueFromReader(Of Integer)(reader, "SortOrder", Integer.MinValue)
            _vendorID = DataHelper.TryGetValueFromReader(Of Long)(reader, "VendorID", Long.MinValue)
            _lastOrder_PU = DataHelper.TryGetValueFromReader(Of String)(reader, "LastOrder_PU", Nothing)
            _weekEndingDate = DataHelper.TryGetValueFromReader(Of String)(reader, "WeekEndingDate", Nothing)
            _iTransaction_num = DataHelper.TryGetValueFromReader(Of Integer)(reader, "iTransaction_num", Integer.MinValue)
            ' sItem_cd is read twice from the same current record: here into _sItem_cd, and again
            ' inside NewExtended into _itemCode.
            _sItem_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sItem_cd", Nothing)
            _sSellUnit_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sSellUnit_cd", Nothing)
            _mSellUnitPrice_amt = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "mSellUnitPrice_amt", Decimal.MinValue)
            _mSellUnitExtended_amt = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "mSellUnitExtended_amt", Decimal.MinValue)
            _itemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
            _transactionSalesOrderDetailID = DataHelper.TryGetValueFromReader(Of Long)(reader, "TransactionSalesOrderDetailID", Long.MinValue)
            _sIVUnit_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sIVUnit_cd", Nothing)
            _multiOrder = DataHelper.TryGetValueFromReader(Of Byte)(reader, "MultiOrder", 0)
            _genericDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "genericDescription", Nothing)
            _firstItemInstance = DataHelper.TryGetValueFromReader(Of Long)(reader, "firstItemInstance", Long.MinValue)
            _originalOrderQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "OriginalOrderQty", Double.MinValue)
            _minOrderQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "MinOrderQty", Double.MinValue)
            _maxOrderQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "MaxOrderQty", Double.MinValue)
            _vendorShippedQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "VendorShippedQty", Double.MinValue)
            _orderByMultipleMinQty = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "OrderByMultipleMinQty", False)
            _sortField = DataHelper.TryGetValueFromReader(Of String)(reader, "SortField", Nothing)
            _buildToLevelQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "BuildToLevelQty", Double.MinValue)
            _usage = DataHelper.TryGetValueFromReader(Of Double)(reader, "Usage", Double.MinValue)
            _itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
            _description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
            _locationSortOrder = DataHelper.TryGetValueFromReader(Of Integer)(reader, "LocationSortOrder", Integer.MinValue)
            _travelPath = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TravelPath", Integer.MinValue)
            _group = DataHelper.TryGetValueFromReader(Of String)(reader, "Group", Nothing)
            _subGroup = DataHelper.TryGetValueFromReader(Of String)(reader, "SubGroup", Nothing)
            _vendorItemSortOrder = DataHelper.TryGetValueFromReader(Of Long)(reader, "VendorItemSortOrder", Long.MinValue)
            ' NewExtended reads from the reader, so it must run before the reader can be closed on
            ' the next line.
            NewExtended(reader)
            ' Closing runs only after all fields and NewExtended have been read. With True the
            ' reader is no longer usable by the caller.
            If closeAfterRead Then reader.Close()
        End Sub

        ''' <summary>
        ''' Unlike the row and reader constructors, this one does not call NewExtended. ItemCode and
        ''' Description come from their own keys, and a missing string key gives String.Empty rather
        ''' than Nothing.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            ' The dictionary is the non-generic IDictionary, so values arrive as Object and each
            ' call asks DataHelper for the field's type. Keys are matched by whatever comparer the
            ' passed dictionary uses.
            _subHeading = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "SubHeading", Integer.MinValue)
            ' String.Empty here but Nothing in the row and reader constructors. A test such as "Is
            ' Nothing" behaves differently depending on which source built the record.
            _sDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sDescription", String.Empty)
            ' The numeric fallbacks are the same markers as in the row and reader constructors.
            ' Only the string fallbacks differ.
            _fOrdered_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "fOrdered_qty", Double.MinValue)
            _fShipped_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "fShipped_qty", Double.MinValue)
            _fBackorder_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "fBackorder_qty", Double.MinValue)
            _fReturned_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "fReturned_qty", Double.MinValue)
            _headerTitle = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "HeaderTitle", String.Empty)
            _headerColour = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "HeaderColour", String.Empty)
            _headerType = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "HeaderType", Integer.MinValue)
            _iTaxableFlag = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "iTaxableFlag", Integer.MinValue)
            _headerFontSize = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "HeaderFontSize", String.Empty)
            _headerVisible = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "HeaderVisible", Integer.MinValue)
            _sales_Qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Sales_Qty", Double.MinValue)
            _fOnHand_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "fOnHand_qty", Double.MinValue)
            _fOnOrder_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "fOnOrder_qty", Double.MinValue)
            _onOrder_PU = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "OnOrder_PU", Double.MinValue)
            _onHand_PU = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "OnHand_PU", Double.MinValue)
            _sales_Qty_PU = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Sales_Qty_PU", Double.MinValue)
            _sortOrder = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "SortOrder", Integer.MinValue)
            _vendorID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "VendorID", Long.MinValue)
            _lastOrder_PU = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LastOrder_PU", String.Empty)
            _weekEndingDate = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "WeekEndingDate", String.Empty)
            _iTransaction_num = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "iTransaction_num", Integer.MinValue)
            ' sItem_cd and ItemCode are separate keys here. A dictionary holding only sItem_cd =
            ' "A1" gives sItem_cd "A1" but ItemCode String.Empty. A row holding only the sItem_cd
            ' column gives ItemCode "A1".
            _sItem_cd = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sItem_cd", String.Empty)
            _sSellUnit_cd = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sSellUnit_cd", String.Empty)
            _mSellUnitPrice_amt = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "mSellUnitPrice_amt", Decimal.MinValue)
            _mSellUnitExtended_amt = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "mSellUnitExtended_amt", Decimal.MinValue)
            _itemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
            _transactionSalesOrderDetailID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionSalesOrderDetailID", Long.MinValue)
            _sIVUnit_cd = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sIVUnit_cd", String.Empty)
            _multiOrder = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "MultiOrder", 0)
            _genericDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "genericDescription", String.Empty)
            _firstItemInstance = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "firstItemInstance", Long.MinValue)
            _originalOrderQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "OriginalOrderQty", Double.MinValue)
            _minOrderQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MinOrderQty", Double.MinValue)
            _maxOrderQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MaxOrderQty", Double.MinValue)
            _vendorShippedQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "VendorShippedQty", Double.MinValue)
            _orderByMultipleMinQty = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "OrderByMultipleMinQty", False)
            _sortField = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SortField", String.Empty)
            _buildToLevelQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "BuildToLevelQty", Double.MinValue)
            _usage = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Usage", Double.MinValue)
            ' Taken from the ItemCode key, not from sItem_cd. Unlike the row and reader loaders,
            ' the value from this key is the one that stays.
            _itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
            ' Likewise, the Description key's value is kept, so Description and sDescription can
            ' differ on a record built from a dictionary.
            _description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
            _locationSortOrder = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "LocationSortOrder", Integer.MinValue)
            _travelPath = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TravelPath", Integer.MinValue)
            _group = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Group", String.Empty)
            _subGroup = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SubGroup", String.Empty)
            _vendorItemSortOrder = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "VendorItemSortOrder", Long.MinValue)
        End Sub

        ''' <summary>
        ''' Makes ItemCode and Description copies of sItem_cd and sDescription for rows and readers.
        ''' The dictionary constructor never calls this, so there the two pairs can differ.
        ''' </summary>
        Private Sub NewExtended(ByVal row As DataRow)
            ' Whatever this returns replaces the ItemCode column value, including the Nothing
            ' fallback passed here. A row that has ItemCode but no sItem_cd can therefore lose its
            ' ItemCode.
            _itemCode = MxDataUtility.TryGetValueFromRow(Of String)(row, "sItem_cd", Nothing)
            ' The same holds for Description. A row that has a Description column but no
            ' sDescription column ends up with whatever the helper returns for the missing column,
            ' and Nothing is the fallback passed here.
            _description = MxDataUtility.TryGetValueFromRow(Of String)(row, "sDescription", Nothing)
        End Sub

        ''' <summary>
        ''' Same override as the DataRow overload. It reads from the reader's current row, so it
        ''' must run while the reader is still open.
        ''' </summary>
        Private Sub NewExtended(ByVal reader As IDataReader)
            ' Uses MxDataUtility rather than the DataHelper used by the constructors. Both look up
            ' the column by the name sItem_cd in the same current record.
            _itemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "sItem_cd", Nothing)
            ' Runs after _description was set from the Description column, so the value read here
            ' is the one the record keeps.
            _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "sDescription", Nothing)
        End Sub

        ''' <summary>
        ''' The property is Overridable, but _items is Private. An override whose setter does not
        ''' call MyBase.SubHeading cannot clear the Items snapshot, so Items would keep reporting
        ''' the old value.
        ''' </summary>
        Public Overridable Property SubHeading() As Integer
            Get
                Return _subHeading
            End Get
            Set(ByVal value As Integer)
                ' Boxing a value type never yields Nothing, so for this property only the Equals
                ' test decides. Assigning the current value raises no change notice and keeps the
                ' cached Items dictionary.
                If CObj(_subHeading) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _subHeading.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_subHeading) IsNot Nothing Then
                    _subHeading = value
                    ' Drops the cached Items snapshot so the next read of Items rebuilds it with
                    ' the new value. Every setter must do this, or Items keeps reporting the old
                    ' value.
                    _items = Nothing
                    ' Raised last, after the field and the cache are updated. A handler that reads
                    ' SubHeading or Items during the notice sees the new value.
                    OnPropertyChanged("SubHeading")
                End If
            End Set
        End Property

        Public Overridable Property sDescription() As String
            Get
                Return _sDescription
            End Get
            Set(ByVal value As String)
                ' Handles all three null cases for strings. Nothing to Nothing is not a change,
                ' but Nothing to String.Empty is. Equals compares ordinally and is case-sensitive,
                ' so "abc" to "ABC" raises a change.
                If _sDescription Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _sDescription.Equals(value)) OrElse _
                    value Is Nothing AndAlso _sDescription IsNot Nothing Then
                    _sDescription = value
                    _items = Nothing
                    ' The name passed here matches the property, the Items key and the
                    ' PropertyInformation entry. All four spellings must agree.
                    OnPropertyChanged("sDescription")
                End If
            End Set
        End Property

        Public Overridable Property fOrdered_qty() As Double
            Get
                ' Returns the stored field unchanged, marker included. A caller receives
                ' Double.MinValue for a missing ordered quantity, never Nothing.
                Return _fOrdered_qty
            End Get
            Set(ByVal value As Double)
                ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0. Setting NaN
                ' over NaN, or -0.0 over 0.0, raises no notice.
                If CObj(_fOrdered_qty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _fOrdered_qty.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_fOrdered_qty) IsNot Nothing Then
                    _fOrdered_qty = value
                    _items = Nothing
                    OnPropertyChanged("fOrdered_qty")
                End If
            End Set
        End Property

        Public Overridable Property fShipped_qty() As Double
            Get
                Return _fShipped_qty
            End Get
            Set(ByVal value As Double)
                ' Example: with the field at 5.0, setting 5.0 makes Equals true, so nothing
                ' happens. Setting 5.5 makes Equals false, so the field becomes 5.5, Items is
                ' cleared, and a notice naming fShipped_qty is raised.
                If CObj(_fShipped_qty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _fShipped_qty.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_fShipped_qty) IsNot Nothing Then
                    _fShipped_qty = value
                    _items = Nothing
                    OnPropertyChanged("fShipped_qty")
                End If
            End Set
        End Property

        Public Overridable Property fBackorder_qty() As Double
            Get
                Return _fBackorder_qty
            End Get
            Set(ByVal value As Double)
                ' Double compares exactly. A recomputed backorder such as 0.1 + 0.2, set over a
                ' stored 0.3, counts as a change because the sum is 0.30000000000000004.
                If CObj(_fBackorder_qty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _fBackorder_qty.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_fBackorder_qty) IsNot Nothing Then
                    _fBackorder_qty = value
                    _items = Nothing
                    OnPropertyChanged("fBackorder_qty")
                End If
            End Set
        End Property

        Public Overridable Property fReturned_qty() As Double
            Get
                Return _fReturned_qty
            End Get
            Set(ByVal value As Double)
                ' Setting Double.MinValue over a stored real quantity such as 3.0 is a change. The
                ' field takes the marker, Items is cleared and a notice is raised, so a quantity
                ' can be marked missing again through the property.
                If CObj(_fReturned_qty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _fReturned_qty.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_fReturned_qty) IsNot Nothing Then
                    _fReturned_qty = value
                    _items = Nothing
                    OnPropertyChanged("fReturned_qty")
                End If
            End Set
        End Property

        Public Overridable Property HeaderTitle() As String
            Get
                Return _headerTitle
            End Get
            Set(ByVal value As String)
                ' Short-circuiting means Equals is never called on a Nothing field. If
                ' _headerTitle is Nothing, either value is set and the first clause is already
                ' true, or value is also Nothing and the middle clause stops at its first test.
                If _headerTitle Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _headerTitle.Equals(value)) OrElse _
                    value Is Nothing AndAlso _headerTitle IsNot Nothing Then
                    _headerTitle = value
                    _items = Nothing
                    OnPropertyChanged("HeaderTitle")
                End If
            End Set
        End Property

        Public Overridable Property HeaderColour() As String
            Get
                Return _headerColour
            End Get
            Set(ByVal value As String)
                ' Example: with the field Nothing, setting "" makes the first clause true. The
                ' field becomes String.Empty and a notice is raised, even though both values look
                ' blank on screen.
                If _headerColour Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _headerColour.Equals(value)) OrElse _
                    value Is Nothing AndAlso _headerColour IsNot Nothing Then
                    _headerColour = value
                    _items = Nothing
                    OnPropertyChanged("HeaderColour")
                End If
            End Set
        End Property

        Public Overridable Property HeaderType() As Integer
            Get
                Return _headerType
            End Get
            Set(ByVal value As Integer)
                ' Example: with the field at Integer.MinValue from loading, setting 2 makes Equals
                ' false. HeaderType becomes 2, and the next read of Items rebuilds the snapshot
                ' with 2.
                If CObj(_headerType) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _headerType.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_headerType) IsNot Nothing Then
                    _headerType = value
                    _items = Nothing
                    OnPropertyChanged("HeaderType")
                End If
            End Set
        End Property

        Public Overridable Property iTaxableFlag() As Integer
            Get
                Return _iTaxableFlag
            End Get
            Set(ByVal value As Integer)
                ' No range check is made. Any Integer, negative values included, is accepted and
                ' stored.
                If CObj(_iTaxableFlag) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _iTaxableFlag.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_iTaxableFlag) IsNot Nothing Then
                    _iTaxableFlag = value
                    _items = Nothing
                    OnPropertyChanged("iTaxableFlag")
                End If
            End Set
        End Property

        Public Overridable Property HeaderFontSize() As String
            Get
                Return _headerFontSize
            End Get
            Set(ByVal value As String)
                ' String.Equals counts trailing spaces and nothing is trimmed, so setting "10 "
                ' over "10" is a change.
                If _headerFontSize Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _headerFontSize.Equals(value)) OrElse _
                    value Is Nothing AndAlso _headerFontSize IsNot Nothing Then
                    _headerFontSize = value
                    _items = Nothing
                    OnPropertyChanged("HeaderFontSize")
                End If
            End Set
        End Property

        Public Overridable Property HeaderVisible() As Integer
            Get
                Return _headerVisible
            End Get
            Set(ByVal value As Integer)
                ' Setting 1 over 1 raises nothing. Only a different Integer clears Items and calls
                ' OnPropertyChanged.
                If CObj(_headerVisible) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _headerVisible.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_headerVisible) IsNot Nothing Then
                    _headerVisible = value
                    _items = Nothing
                    OnPropertyChanged("HeaderVisible")
                End If
            End Set
        End Property

        Public Overridable Property Sales_Qty() As Double
            Get
                Return _sales_Qty
            End Get
            Set(ByVal value As Double)
                If CObj(_sales_Qty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _sales_Qty.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_sales_Qty) IsNot Nothing Then
                    _sales_Qty = value
                    _items = Nothing
                    OnPropertyChanged("Sales_Qty")
                End If
            End Set
        End Property

        Public Overridable Property fOnHand_qty() As Double
            Get
                Return _fOnHand_qty
            End Get
            Set(ByVal value As Double)
                ' Any Double is accepted, including negative values, infinities and NaN. Nothing
                ' here limits the range of quantities.
                If CObj(_fOnHand_qty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _fOnHand_qty.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_fOnHand_qty) IsNot Nothing Then
                    _fOnHand_qty = value
                    _items = Nothing
                    OnPropertyChanged("fOnHand_qty")
                End If
            End Set
        End Property

        Public Overridable Property fOnOrder_qty() As Double
            Get
                Return _fOnOrder_qty
            End Get
            Set(ByVal value As Double)
                ' Setting Double.MinValue over Double.MinValue is not a change, so marking an
                ' already-missing value as missing raises nothing.
                If CObj(_fOnOrder_qty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _fOnOrder_qty.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_fOnOrder_qty) IsNot Nothing Then
                    _fOnOrder_qty = value
                    _items = Nothing
                    OnPropertyChanged("fOnOrder_qty")
                End If
            End Set
        End Property

        Public Overridable Property OnOrder_PU() As Double
            Get
                Return _onOrder_PU
            End Get
            Set(ByVal value As Double)
                If CObj(_onOrder_PU) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _onOrder_PU.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_onOrder_PU) IsNot Nothing Then
                    _onOrder_PU = value
                    _items = Nothing
                    OnPropertyChanged("OnOrder_PU")
                End If
            End Set
        End Property

        Public Overridable Property OnHand_PU() As Double
            Get
                Return _onHand_PU
            End Get
            Set(ByVal value As Double)
                If CObj(_onHand_PU) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _onHand_PU.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_onHand_PU) IsNot Nothing Then
                    _onHand_PU = value
                    _items = Nothing
                    OnPropertyChanged("OnHand_PU")
                End If
            End Set
        End Property

        Public Overridable Property Sales_Qty_PU() As Double
            Get
                Return _sales_Qty_PU
            End Get
            Set(ByVal value As Double)
                If CObj(_sales_Qty_PU) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _sales_Qty_PU.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_sales_Qty_PU) IsNot Nothing Then
                    _sales_Qty_PU = value
                    _items = Nothing
                    OnPropertyChanged("Sales_Qty_PU")
                End If
            End Set
        End Property

        Public Overridable Property SortOrder() As Integer
            Get
                Return _sortOrder
            End Get
            Set(ByVal value As Integer)
                ' Only this record's field changes. Nothing in this class reorders a collection
                ' that holds the record.
                If CObj(_sortOrder) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _sortOrder.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_sortOrder) IsNot Nothing Then
                    _sortOrder = value
                    _items = Nothing
                    OnPropertyChanged("SortOrder")
                End If
            End Set
        End Property

        Public Overridable Property VendorID() As Long
            Get
                Return _vendorID
            End Get
            Set(ByVal value As Long)
                ' Example: with the field at Long.MinValue from a row without VendorID, setting 42
                ' stores 42, and the next read of Items boxes 42 as a Long.
                If CObj(_vendorID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _vendorID.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_vendorID) IsNot Nothing Then
                    _vendorID = value
                    _items = Nothing
                    OnPropertyChanged("VendorID")
                End If
            End Set
        End Property

        Public Overridable Property LastOrder_PU() As String
            Get
                Return _lastOrder_PU
            End Get
            Set(ByVal value As String)
                If _lastOrder_PU Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _lastOrder_PU.Equals(value)) OrElse _
                    value Is Nothing AndAlso _lastOrder_PU IsNot Nothing Then
                    _lastOrder_PU = value
                    _items = Nothing
                    OnPropertyChanged("LastOrder_PU")
                End If
            End Set
        End Property

        Public Overridable Property WeekEndingDate() As String
            Get
                Return _weekEndingDate
            End Get
            Set(ByVal value As String)
                ' The text is compared exactly as given, so two different spellings of the same
                ' date count as a change and raise a notice.
                If _weekEndingDate Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _weekEndingDate.Equals(value)) OrElse _
                    value Is Nothing AndAlso _weekEndingDate IsNot Nothing Then
                    _weekEndingDate = value
                    _items = Nothing
                    OnPropertyChanged("WeekEndingDate")
                End If
            End Set
        End Property

        Public Overridable Property iTransaction_num() As Integer
            Get
                Return _iTransaction_num
            End Get
            Set(ByVal value As Integer)
                ' Integer.MinValue set over a real transaction number is accepted like any other
                ' value. No setter treats the marker specially.
                If CObj(_iTransaction_num) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _iTransaction_num.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_iTransaction_num) IsNot Nothing Then
                    _iTransaction_num = value
                    _items = Nothing
                    OnPropertyChanged("iTransaction_num")
                End If
            End Set
        End Property

        Public Overridable Property sItem_cd() As String
            Get
                Return _sItem_cd
            End Get
            Set(ByVal value As String)
                ' Ordinal, case-sensitive comparison. An item code that differs only in letter
                ' case counts as a change and is stored as given.
                If _sItem_cd Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _sItem_cd.Equals(value)) OrElse _
                    value Is Nothing AndAlso _sItem_cd IsNot Nothing Then
                    _sItem_cd = value
                    _items = Nothing
                    OnPropertyChanged("sItem_cd")
                End If
            End Set
        End Property

        Public Overridable Property sSellUnit_cd() As String
            Get
                Return _sSellUnit_cd
            End Get
            Set(ByVal value As String)
                ' Setting Nothing over String.Empty is a change through the third clause. The
                ' field goes back to Nothing and a notice is raised.
                If _sSellUnit_cd Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _sSellUnit_cd.Equals(value)) OrElse _
                    value Is Nothing AndAlso _sSellUnit_cd IsNot Nothing Then
                    _sSellUnit_cd = value
                    _items = Nothing
                    OnPropertyChanged("sSellUnit_cd")
                End If
            End Set
        End Property

        Public Overridable Property mSellUnitPrice_amt() As Decimal
            Get
                Return _mSellUnitPrice_amt
            End Get
            Set(ByVal value As Decimal)
                ' Decimal.Equals compares numeric value and ignores scale. Setting 1.00 over 1.0
                ' is not a change, so the stored value keeps its old scale.
                If CObj(_mSellUnitPrice_amt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _mSellUnitPrice_amt.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_mSellUnitPrice_amt) IsNot Nothing Then
                    _mSellUnitPrice_amt = value
                    _items = Nothing
                    OnPropertyChanged("mSellUnitPrice_amt")
                End If
            End Set
        End Property

        Public Overridable Property mSellUnitExtended_amt() As Decimal
            Get
                Return _mSellUnitExtended_amt
            End Get
            Set(ByVal value As Decimal)
                ' Same value comparison as mSellUnitPrice_amt. This setter does not recompute
                ' anything from price and quantity, and nothing here keeps the two in step.
                If CObj(_mSellUnitExtended_amt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _mSellUnitExtended_amt.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_mSellUnitExtended_amt) IsNot Nothing Then
                    _mSellUnitExtended_amt = value
                    _items = Nothing
                    OnPropertyChanged("mSellUnitExtended_amt")
                End If
            End Set
        End Property

        Public Overridable Property ItemID() As Long
            Get
                Return _itemID
            End Get
            Set(ByVal value As Long)
                ' ItemID can change freely here. Nothing in this class ties it to sItem_cd or
                ' ItemCode, so updating one leaves the others as they were.
                If CObj(_itemID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _itemID.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_itemID) IsNot Nothing Then
                    _itemID = value
                    _items = Nothing
                    OnPropertyChanged("ItemID")
                End If
            End Set
        End Property

        Public Overridable Property TransactionSalesOrderDetailID() As Long
            Get
                Return _transactionSalesOrderDetailID
            End Get
            Set(ByVal value As Long)
                If CObj(_transactionSalesOrderDetailID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _transactionSalesOrderDetailID.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_transactionSalesOrderDetailID) IsNot Nothing Then
                    _transactionSalesOrderDetailID = value
                    _items = Nothing
                    OnPropertyChanged("TransactionSalesOrderDetailID")
                End If
            End Set
        End Property

        Public Overridable Property sIVUnit_cd() As String
            Get
                Return _sIVUnit_cd
            End Get
            Set(ByVal value As String)
                ' Unit codes are compared case-sensitively, so setting "ea" over "EA" replaces the
                ' stored code and raises a notice.
                If _sIVUnit_cd Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _sIVUnit_cd.Equals(value)) OrElse _
                    value Is Nothing AndAlso _sIVUnit_cd IsNot Nothing Then
                    _sIVUnit_cd = value
                    _items = Nothing
                    OnPropertyChanged("sIVUnit_cd")
                End If
            End Set
        End Property

        Public Overridable Property MultiOrder() As Byte
            Get
                Return _multiOrder
            End Get
            Set(ByVal value As Byte)
                ' A Byte setter takes only 0 to 255. A wider value must be converted by the
                ' caller, and it cannot hold the MinValue markers used by the other numeric
                ' fields.
                If CObj(_multiOrder) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _multiOrder.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_multiOrder) IsNot Nothing Then
                    _multiOrder = value
                    _items = Nothing
                    OnPropertyChanged("MultiOrder")
                End If
            End Set
        End Property

        Public Overridable Property genericDescription() As String
            Get
                Return _genericDescription
            End Get
            Set(ByVal value As String)
                If _genericDescription Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _genericDescription.Equals(value)) OrElse _
                    value Is Nothing AndAlso _genericDescription IsNot Nothing Then
                    _genericDescription = value
                    _items = Nothing
                    OnPropertyChanged("genericDescription")
                End If
            End Set
        End Property

        Public Overridable Property firstItemInstance() As Long
            Get
                Return _firstItemInstance
            End Get
            Set(ByVal value As Long)
                If CObj(_firstItemInstance) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _firstItemInstance.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_firstItemInstance) IsNot Nothing Then
                    _firstItemInstance = value
                    _items = Nothing
                    OnPropertyChanged("firstItemInstance")
                End If
            End Set
        End Property

        Public Overridable Property OriginalOrderQty() As Double
            Get
                Return _originalOrderQty
            End Get
            Set(ByVal value As Double)
                ' Changing MinOrderQty, MaxOrderQty or an ordered quantity does not touch
                ' OriginalOrderQty. Each setter writes only its own field.
                If CObj(_originalOrderQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _originalOrderQty.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_originalOrderQty) IsNot Nothing Then
                    _originalOrderQty = value
                    _items = Nothing
                    OnPropertyChanged("OriginalOrderQty")
                End If
            End Set
        End Property

        Public Overridable Property MinOrderQty() As Double
            Get
                Return _minOrderQty
            End Get
            Set(ByVal value As Double)
                ' MinOrderQty can be set above MaxOrderQty. Each setter compares only with its own
                ' old value, and either field may also hold Double.MinValue.
                If CObj(_minOrderQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _minOrderQty.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_minOrderQty) IsNot Nothing Then
                    _minOrderQty = value
                    _items = Nothing
                    OnPropertyChanged("MinOrderQty")
                End If
            End Set
        End Property

        Public Overridable Property MaxOrderQty() As Double
            Get
                Return _maxOrderQty
            End Get
            Set(ByVal value As Double)
                If CObj(_maxOrderQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _maxOrderQty.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_maxOrderQty) IsNot Nothing Then
                    _maxOrderQty = value
                    _items = Nothing
                    OnPropertyChanged("MaxOrderQty")
                End If
            End Set
        End Property

        Public Overridable Property VendorShippedQty() As Double
            Get
                Return _vendorShippedQty
            End Get
            Set(ByVal value As Double)
                If CObj(_vendorShippedQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _vendorShippedQty.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_vendorShippedQty) IsNot Nothing Then
                    _vendorShippedQty = value
                    _items = Nothing
                    OnPropertyChanged("VendorShippedQty")
                End If
            End Set
        End Property

        Public Overridable Property OrderByMultipleMinQty() As Boolean
            Get
                Return _orderByMultipleMinQty
            End Get
            Set(ByVal value As Boolean)
                ' A Boolean is compared by value. Setting True over True does nothing, and only a
                ' flip clears Items.
                If CObj(_orderByMultipleMinQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _orderByMultipleMinQty.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_orderByMultipleMinQty) IsNot Nothing Then
                    _orderByMultipleMinQty = value
                    _items = Nothing
                    OnPropertyChanged("OrderByMultipleMinQty")
                End If
            End Set
        End Property

        Public Overridable Property SortField() As String
            Get
                Return _sortField
            End Get
            Set(ByVal value As String)
                If _sortField Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _sortField.Equals(value)) OrElse _
                    value Is Nothing AndAlso _sortField IsNot Nothing Then
                    _sortField = value
                    _items = Nothing
                    OnPropertyChanged("SortField")
                End If
            End Set
        End Property

        Public Overridable Property BuildToLevelQty() As Double
            Get
                Return _buildToLevelQty
            End Get
            Set(ByVal value As Double)
                ' Negative build-to levels are stored as given. Nothing clamps them here.
                If CObj(_buildToLevelQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _buildToLevelQty.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_buildToLevelQty) IsNot Nothing Then
                    _buildToLevelQty = value
                    _items = Nothing
                    OnPropertyChanged("BuildToLevelQty")
                End If
            End Set
        End Property

        Public Overridable Property Usage() As Double
            Get
                Return _usage
            End Get
            Set(ByVal value As Double)
                If CObj(_usage) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _usage.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_usage) IsNot Nothing Then
                    _usage = value
                    _items = Nothing
                    OnPropertyChanged("Usage")
                End If
            End Set
        End Property

        Public Overridable Property ItemCode() As String
            Get
                Return _itemCode
            End Get
            Set(ByVal value As String)
                ' Setting ItemCode does not update sItem_cd, and setting sItem_cd does not update
                ' ItemCode. Only loading from a row or reader copies one into the other.
                If _itemCode Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse _
                    value Is Nothing AndAlso _itemCode IsNot Nothing Then
                    ' This field is also written by NewExtended during loading. A value set here
                    ' stays only until the record is reloaded from a row or reader.
                    _itemCode = value
                    _items = Nothing
                    OnPropertyChanged("ItemCode")
                End If
            End Set
        End Property

        Public Overridable Property Description() As String
            Get
                Return _description
            End Get
            Set(ByVal value As String)
                If _description Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse _
                    value Is Nothing AndAlso _description IsNot Nothing Then
                    ' Like ItemCode, this field is overwritten from sDescription by NewExtended
                    ' when the record comes from a row or reader.
                    _description = value
                    _items = Nothing
                    OnPropertyChanged("Description")
                End If
            End Set
        End Property

        Public Overridable Property LocationSortOrder() As Integer
            Get
                Return _locationSortOrder
            End Get
            Set(ByVal value As Integer)
                If CObj(_locationSortOrder) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _locationSortOrder.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_locationSortOrder) IsNot Nothing Then
                    _locationSortOrder = value
                    _items = Nothing
                    OnPropertyChanged("LocationSortOrder")
                End If
            End Set
        End Property

        Public Overridable Property TravelPath() As Integer
            Get
                Return _travelPath
            End Get
            Set(ByVal value As Integer)
                If CObj(_travelPath) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _travelPath.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_travelPath) IsNot Nothing Then
                    _travelPath = value
                    _items = Nothing
                    OnPropertyChanged("TravelPath")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Callers write obj.Group without brackets. The notice and the Items key use the plain
        ''' name.
        ''' </summary>
        Public Overridable Property [Group]() As String
            Get
                Return _group
            End Get
            Set(ByVal value As String)
                If _group Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _group.Equals(value)) OrElse _
                    value Is Nothing AndAlso _group IsNot Nothing Then
                    _group = value
                    _items = Nothing
                    OnPropertyChanged("Group")
                End If
            End Set
        End Property

        Public Overridable Property SubGroup() As String
            Get
                Return _subGroup
            End Get
            Set(ByVal value As String)
                ' Example: with the field Nothing, setting Nothing makes all three clauses false.
                ' No notice is raised and Items keeps its snapshot.
                If _subGroup Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _subGroup.Equals(value)) OrElse _
                    value Is Nothing AndAlso _subGroup IsNot Nothing Then
                    _subGroup = value
                    _items = Nothing
                    OnPropertyChanged("SubGroup")
                End If
            End Set
        End Property

        Public Overridable Property VendorItemSortOrder() As Long
            Get
                Return _vendorItemSortOrder
            End Get
            Set(ByVal value As Long)
                ' Same value-type rule as the other numeric setters: only a real change in the
                ' Long value raises a notice and clears Items.
                If CObj(_vendorItemSortOrder) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _vendorItemSortOrder.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_vendorItemSortOrder) IsNot Nothing Then
                    _vendorItemSortOrder = value
                    _items = Nothing
                    OnPropertyChanged("VendorItemSortOrder")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Lazily built snapshot of all field values. Every setter resets it to Nothing when a
        ''' value really changes. Constructors assign fields directly and leave it Nothing, so the
        ''' first read always sees the loaded values.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        ''' <summary>
        ''' Kept out of XML output; the same values already appear through the individual
        ''' properties.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Built only on first read after a change. Between changes, every caller gets the
                ' same dictionary instance.
                If _items Is Nothing Then
                    ' Each rebuild creates a new dictionary, so a reference kept from before a
                    ' change still holds the old values and is not updated.
                    _items = New Dictionary(Of String, Object)
                    ' Keys must match the property names and the PropertyInformation list.
                    ' Dictionary.Add throws ArgumentException on a repeated key, so a new field
                    ' added under an existing name fails on the first read of Items.
                    _items.Add("SubHeading", _subHeading)
                    ' Values are boxed with their declared types, such as Integer for SubHeading
                    ' and Double for the quantities. A consumer must unbox each entry with that
                    ' same type.
                    _items.Add("sDescription", _sDescription)
                    _items.Add("fOrdered_qty", _fOrdered_qty)
                    _items.Add("fShipped_qty", _fShipped_qty)
                    _items.Add("fBackorder_qty", _fBackorder_qty)
                    _items.Add("fReturned_qty", _fReturned_qty)
                    _items.Add("HeaderTitle", _headerTitle)
                    _items.Add("HeaderColour", _headerColour)
                    _items.Add("HeaderType", _headerType)
                    _items.Add("iTaxableFlag", _iTaxableFlag)
                    _items.Add("HeaderFontSize", _headerFontSize)
                    _items.Add("HeaderVisible", _headerVisible)
                    _items.Add("Sales_Qty", _sales_Qty)
                    _items.Add("fOnHand_qty", _fOnHand_qty)
                    _items.Add("fOnOrder_qty", _fOnOrder_qty)
                    _items.Add("OnOrder_PU", _onOrder_PU)
                    _items.Add("OnHand_PU", _onHand_PU)
                    _items.Add("Sales_Qty_PU", _sales_Qty_PU)
                    _items.Add("SortOrder", _sortOrder)
                    ' VendorID is boxed as a Long. DirectCast of this entry to Integer throws
                    ' InvalidCastException, while CInt converts it.
                    _items.Add("VendorID", _vendorID)
                    _items.Add("LastOrder_PU", _lastOrder_PU)
                    _items.Add("WeekEndingDate", _weekEndingDate)
                    _items.Add("iTransaction_num", _iTransaction_num)
                    _items.Add("sItem_cd", _sItem_cd)
                    _items.Add("sSellUnit_cd", _sSellUnit_cd)
                    ' Boxed Decimal, with the marker left in. A consumer adding these entries must
                    ' skip Decimal.MinValue: adding a second marker, or any negative amount,
                    ' throws OverflowException.
                    _items.Add("mSellUnitPrice_amt", _mSellUnitPrice_amt)
                    _items.Add("mSellUnitExtended_amt", _mSellUnitExtended_amt)
                    _items.Add("ItemID", _itemID)
                    _items.Add("TransactionSalesOrderDetailID", _transactionSalesOrderDetailID)
                    _items.Add("sIVUnit_cd", _sIVUnit_cd)
                    ' Boxed as a Byte, the only Byte entry.
                    _items.Add("MultiOrder", _multiOrder)
                    _items.Add("genericDescription", _genericDescription)
                    _items.Add("firstItemInstance", _firstItemInstance)
                    _items.Add("OriginalOrderQty", _originalOrderQty)
                    _items.Add("MinOrderQty", _minOrderQty)
                    _items.Add("MaxOrderQty", _maxOrderQty)
                    _items.Add("VendorShippedQty", _vendorShippedQty)
                    ' Boxed Boolean. Unlike the other entries, it has no missing marker.
                    _items.Add("OrderByMultipleMinQty", _orderByMultipleMinQty)
                    _items.Add("SortField", _sortField)
                    _items.Add("BuildToLevelQty", _buildToLevelQty)
                    _items.Add("Usage", _usage)
                    ' Holds whatever the setter or NewExtended last wrote into _itemCode. After
                    ' row or reader loading, that value came from the sItem_cd column.
                    _items.Add("ItemCode", _itemCode)
                    _items.Add("Description", _description)
                    _items.Add("LocationSortOrder", _locationSortOrder)
                    _items.Add("TravelPath", _travelPath)
                    ' The key is "Group" without brackets, matching the property name at run time.
                    _items.Add("Group", _group)
                    _items.Add("SubGroup", _subGroup)
                    ' The last of 48 entries, one for each field, in the order the fields are
                    ' declared.
                    _items.Add("VendorItemSortOrder", _vendorItemSortOrder)
                End If
                ' Values are boxed copies taken when the snapshot was built. Editing the returned
                ' dictionary does not change the record, and the edit stays visible to other
                ' readers until the next real property change.
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' One instance shared by every caller. It is created on first use of Empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As UnProcessedOrderDetail
        ''' <summary>
        ''' Shared, so one instance serves the whole application domain, and it is never reset once
        ''' created.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As UnProcessedOrderDetail
            Get
                ' Created once and then reused. A property set on the returned object is seen by
                ' every later caller of Empty.
                If _empty Is Nothing Then
                    ' Built with New(), which leaves every field at its default. It is then filled
                    ' through the property setters in a local variable before _empty is assigned.
                    Dim emptyInstance As New UnProcessedOrderDetail
                    ' Goes through the setters rather than the fields, so each assignment that
                    ' differs from the field's initial value raises a change notice and clears the
                    ' Items cache.
                    With emptyInstance
                        .SubHeading = Integer.MinValue
                        ' String.Empty, matching the dictionary constructor. A record loaded from
                        ' a row or reader holds Nothing for a missing string, so it will not
                        ' compare equal to Empty field by field.
                        .sDescription = String.Empty
                        .fOrdered_qty = Double.MinValue
                        .fShipped_qty = Double.MinValue
                        .fBackorder_qty = Double.MinValue
                        .fReturned_qty = Double.MinValue
                        .HeaderTitle = String.Empty
                        .HeaderColour = String.Empty
                        .HeaderType = Integer.MinValue
                        .iTaxableFlag = Integer.MinValue
                        .HeaderFontSize = String.Empty
                        .HeaderVisible = Integer.MinValue
                        .Sales_Qty = Double.MinValue
                        .fOnHand_qty = Double.MinValue
                        .fOnOrder_qty = Double.MinValue
                        .OnOrder_PU = Double.MinValue
                        .OnHand_PU = Double.MinValue
                        .Sales_Qty_PU = Double.MinValue
                        .SortOrder = Integer.MinValue
                        .VendorID = Long.MinValue
                        .LastOrder_PU = String.Empty
                        .WeekEndingDate = String.Empty
                        .iTransaction_num = Integer.MinValue
                        .sItem_cd = String.Empty
                        .sSellUnit_cd = String.Empty
                        ' Decimal.MinValue here too, so any pricing arithmetic on Empty needs the
                        ' same marker check as on a loaded record.
                        .mSellUnitPrice_amt = Decimal.MinValue
                        .mSellUnitExtended_amt = Decimal.MinValue
                        .ItemID = Long.MinValue
                        .TransactionSalesOrderDetailID = Long.MinValue
                        .sIVUnit_cd = String.Empty
                        ' 0 is already the field's initial value, so this setter call records no
                        ' change.
                        .MultiOrder = 0
                        .genericDescription = String.Empty
                        .firstItemInstance = Long.MinValue
                        .OriginalOrderQty = Double.MinValue
                        .MinOrderQty = Double.MinValue
                        .MaxOrderQty = Double.MinValue
                        .VendorShippedQty = Double.MinValue
                        ' False is already the field's initial value, so no change is recorded
                        ' here either.
                        .OrderByMultipleMinQty = False
                        .SortField = String.Empty
                        .BuildToLevelQty = Double.MinValue
                        .Usage = Double.MinValue
                        ' New() left ItemCode as Nothing, so this String.Empty assignment is a
                        ' real change. Empty ends up with both ItemCode and sItem_cd as
                        ' String.Empty without any NewExtended step.
                        .ItemCode = String.Empty
                        .Description = String.Empty
                        .LocationSortOrder = Integer.MinValue
                        .TravelPath = Integer.MinValue
                        .Group = String.Empty
                        .SubGroup = String.Empty
                        ' The last setter call stores Long.MinValue over the initial 0, so Items
                        ' on Empty is Nothing again. Its first read is built from these marker
                        ' values.
                        .VendorItemSortOrder = Long.MinValue
                    End With
                    _empty = emptyInstance
                End If
                ' The same reference is returned every time. ReferenceEquals(record,
                ' UnProcessedOrderDetail.Empty) therefore identifies the shared instance, while a
                ' loaded record holding only markers is a different object.
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Lists the public properties in the same order as the Items keys. Reporting code can pair
        ''' them by position as well as by name.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            ' A new collection is created on each call, so callers can keep or change the result
            ' without affecting each other.
            Dim piList As New PropertyInfoCollection()
            ' GetType names this class, so properties declared only in a derived class are not
            ' looked up here.
            Dim thisType As Type = GetType(UnProcessedOrderDetail)

            ' Type.GetProperty returns Nothing for a name that does not exist. A misspelled or
            ' renamed property adds a Nothing entry here instead of failing.
            piList.Add(thisType.GetProperty("SubHeading"))
            ' GetProperty with only a name finds public instance or static properties by exact,
            ' case-sensitive name. "sDescription" and "Description" are therefore separate
            ' entries.
            piList.Add(thisType.GetProperty("sDescription"))
            piList.Add(thisType.GetProperty("fOrdered_qty"))
            piList.Add(thisType.GetProperty("fShipped_qty"))
            piList.Add(thisType.GetProperty("fBackorder_qty"))
            piList.Add(thisType.GetProperty("fReturned_qty"))
            piList.Add(thisType.GetProperty("HeaderTitle"))
            piList.Add(thisType.GetProperty("HeaderColour"))
            piList.Add(thisType.GetProperty("HeaderType"))
            piList.Add(thisType.GetProperty("iTaxableFlag"))
            piList.Add(thisType.GetProperty("HeaderFontSize"))
            piList.Add(thisType.GetProperty("HeaderVisible"))
            piList.Add(thisType.GetProperty("Sales_Qty"))
            piList.Add(thisType.GetProperty("fOnHand_qty"))
            piList.Add(thisType.GetProperty("fOnOrder_qty"))
            piList.Add(thisType.GetProperty("OnOrder_PU"))
            piList.Add(thisType.GetProperty("OnHand_PU"))
            piList.Add(thisType.GetProperty("Sales_Qty_PU"))
            piList.Add(thisType.GetProperty("SortOrder"))
            piList.Add(thisType.GetProperty("VendorID"))
            piList.Add(thisType.GetProperty("LastOrder_PU"))
            piList.Add(thisType.GetProperty("WeekEndingDate"))
            piList.Add(thisType.GetProperty("iTransaction_num"))
            piList.Add(thisType.GetProperty("sItem_cd"))
            piList.Add(thisType.GetProperty("sSellUnit_cd"))
            piList.Add(thisType.GetProperty("mSellUnitPrice_amt"))
            piList.Add(thisType.GetProperty("mSellUnitExtended_amt"))
            piList.Add(thisType.GetProperty("ItemID"))
            piList.Add(thisType.GetProperty("TransactionSalesOrderDetailID"))
            piList.Add(thisType.GetProperty("sIVUnit_cd"))
            piList.Add(thisType.GetProperty("MultiOrder"))
            piList.Add(thisType.GetProperty("genericDescription"))
            piList.Add(thisType.GetProperty("firstItemInstance"))
            piList.Add(thisType.GetProperty("OriginalOrderQty"))
            piList.Add(thisType.GetProperty("MinOrderQty"))
            piList.Add(thisType.GetProperty("MaxOrderQty"))
            piList.Add(thisType.GetProperty("VendorShippedQty"))
            piList.Add(thisType.GetProperty("OrderByMultipleMinQty"))
            piList.Add(thisType.GetProperty("SortField"))
            piList.Add(thisType.GetProperty("BuildToLevelQty"))
            piList.Add(thisType.GetProperty("Usage"))
            piList.Add(thisType.GetProperty("ItemCode"))
            ' ItemCode and Description are listed as well as sItem_cd and sDescription, even
            ' though row and reader loading fills both pairs from the same columns.
            piList.Add(thisType.GetProperty("Description"))
            piList.Add(thisType.GetProperty("LocationSortOrder"))
            piList.Add(thisType.GetProperty("TravelPath"))
            ' The property is declared as [Group] only because Group is a keyword; its runtime
            ' name is plain "Group".
            piList.Add(thisType.GetProperty("Group"))
            piList.Add(thisType.GetProperty("SubGroup"))
            ' The last of 48 entries, matching the 48 Items keys in the same order.
            piList.Add(thisType.GetProperty("VendorItemSortOrder"))
            Return piList
        End Function

        ''' <summary>
        ''' Returns the same list as PropertyInformation, because the reader constructor reads the
        ''' same columns under the same names.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Builds a fresh collection on every call through PropertyInformation. The reader list
            ' and the plain list cannot drift apart, because they come from the same code.
            Return PropertyInformation()
        End Function

    End Class

End Namespace
