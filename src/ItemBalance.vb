' Holds one row of item balance figures as an MxBusinessObject: an item and entity key, a fiscal
' period, and paired amount and quantity totals for each kind of movement. Instances come from the
' positional constructor, from the current row of an IDataReader, or from an IDictionary, and each
' source uses the same names that Items exposes as keys. Items builds a name-to-value dictionary
' on first use and caches it in _items, and every property setter clears that cache so the next
' read rebuilds it from the current fields. The shared Empty property returns one lazily built
' instance whose fields hold the same sentinel values that the reader and dictionary constructors
' pass for each column.
Imports System
Imports System.Collections.Generic
Imports System.Xml.Serialization

Imports RENVATEC.Utilities
Imports Brinofen.Common.Collections
Imports Brinofen.Common.DataAccess
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Security


Imports Microsoft.VisualBasic

<Serializable()>
Public class ItemBalance
    inherits MxBusinessObject

#Region " Class Member Declarations "
    ''' <summary>
    ''' Key fields; the reader and dictionary constructors pass Long.MinValue for them, and Empty
    ''' stores the same value, so code comparing against Empty should test for Long.MinValue rather
    ''' than zero.
    ''' </summary>
    Private _itemID As Long
    Private _entityID As Long
    ''' <summary>
    ''' The reader constructor passes Nothing for this field while the dictionary constructor and
    ''' Empty use String.Empty, so a check for a blank year should handle both Nothing and an empty
    ''' string.
    ''' </summary>
    Private _fiscalYear As String
    ''' <summary>
    ''' StartDate, EndDate and LastAdjustDate all use MxConstants.DATETIME_NULL in the reader,
    ''' dictionary and Empty paths, not DateTime.MinValue, which is what the parameterless
    ''' constructor leaves.
    ''' </summary>
    Private _startDate As DateTime
    Private _endDate As DateTime
    ''' <summary>
    ''' PeriodNo uses Integer.MinValue as its sentinel in every construction path and in Empty.
    ''' </summary>
    Private _periodNo As Integer
    ''' <summary>
    ''' Money fields ending in _amt are Decimal and quantity fields ending in _qty are Double; every
    ''' movement type has one of each, and the pairs stay together in every constructor, in Items
    ''' and in Empty. COGS_amt is the only amount with no matching quantity.
    ''' </summary>
    Private _cOGS_amt As Decimal
    Private _sales_amt As Decimal
    Private _sales_qty As Double
    Private _salesReturn_amt As Decimal
    Private _salesReturn_qty As Double
    Private _purchase_amt As Decimal
    Private _purchase_qty As Double
    Private _purchaseReturn_amt As Decimal
    Private _purchaseReturn_qty As Double
    Private _spoilage_amt As Decimal
    Private _spoilage_qty As Double
    Private _adjust_amt As Decimal
    Private _adjust_qty As Double
    Private _transferOut_amt As Decimal
    Private _transferOut_qty As Double
    Private _transferIn_amt As Decimal
    Private _transferIn_qty As Double
    Private _inventory_amt As Decimal
    Private _inventory_qty As Double
    ''' <summary>
    ''' LastAdjustDate sits between the inventory pair and the internal-use pair in the field order,
    ''' and the constructors, Items and Empty follow that same order.
    ''' </summary>
    Private _lastAdjustDate As DateTime
    Private _internalUse_amt As Decimal
    Private _internalUse_qty As Double

    ''' <summary>
    ''' Backing store for the shared Empty instance; it is Nothing until Empty is first read and
    ''' then keeps that one instance for the life of the application domain.
    ''' </summary>
    Private Shared _empty As ItemBalance
    ''' <summary>
    ''' Cache behind Items; Nothing means it must be rebuilt. Setters drop the cache instead of
    ''' editing the dictionary, so a dictionary a caller obtained earlier keeps the values it had
    ''' when it was built.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region

#Region " Public Properties "
    ''' <summary>
    ''' Every setter in this region follows the same pattern: store the value, then set _items to
    ''' Nothing so that Items reflects the change on its next read.
    ''' </summary>
    Public Property ItemID() As Long
        Get
            Return _itemID
        End Get
        Set
            _itemID = value
            ' The cache is cleared even when the new value equals the old one, so any assignment
            ' forces a rebuild.
            _items = Nothing
        End Set
    End Property
    Public Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set
            _entityID = value
            _items = Nothing
        End Set
    End Property
    Public Property FiscalYear() As String
        Get
            Return _fiscalYear
        End Get
        Set
            ' Nothing is accepted here; Items will then hold Nothing under the FiscalYear key.
            _fiscalYear = value
            _items = Nothing
        End Set
    End Property
    Public Property StartDate() As DateTime
        Get
            Return _startDate
        End Get
        Set
            _startDate = value
            _items = Nothing
        End Set
    End Property
    Public Property EndDate() As DateTime
        Get
            Return _endDate
        End Get
        Set
            _endDate = value
            _items = Nothing
        End Set
    End Property
    Public Property PeriodNo() As Integer
        Get
            Return _periodNo
        End Get
        Set
            _periodNo = value
            _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' COGS_amt has no _qty partner, unlike every other amount, and it comes right after PeriodNo
    ''' in the positional constructor and in Items.
    ''' </summary>
    Public Property COGS_amt() As Decimal
        Get
            Return _cOGS_amt
        End Get
        Set
            _cOGS_amt = value
            _items = Nothing
        End Set
    End Property
    Public Property Sales_amt() As Decimal
        Get
            Return _sales_amt
        End Get
        Set
            _sales_amt = value
            _items = Nothing
        End Set
    End Property
    Public Property Sales_qty() As Double
        Get
            Return _sales_qty
        End Get
        Set
            _sales_qty = value
            _items = Nothing
        End Set
    End Property
    Public Property SalesReturn_amt() As Decimal
        Get
            Return _salesReturn_amt
        End Get
        Set
            _salesReturn_amt = value
            _items = Nothing
        End Set
    End Property
    Public Property SalesReturn_qty() As Double
        Get
            Return _salesReturn_qty
        End Get
        Set
            _salesReturn_qty = value
            _items = Nothing
        End Set
    End Property
    Public Property Purchase_amt() As Decimal
        Get
            Return _purchase_amt
        End Get
        Set
            _purchase_amt = value
            _items = Nothing
        End Set
    End Property
    Public Property Purchase_qty() As Double
        Get
            Return _purchase_qty
        End Get
        Set
            _purchase_qty = value
            _items = Nothing
        End Set
    End Property
    Public Property PurchaseReturn_amt() As Decimal
        Get
            Return _purchaseReturn_amt
        End Get
        Set
            _purchaseReturn_amt = value
            _items = Nothing
        End Set
    End Property
    Public Property PurchaseReturn_qty() As Double
        Get
            Return _purchaseReturn_qty
        End Get
        Set
            _purchaseReturn_qty = value
            _items = Nothing
        End Set
    End Property
    Public Property Spoilage_amt() As Decimal
        Get
            Return _spoilage_amt
        End Get
        Set
            _spoilage_amt = value
            _items = Nothing
        End Set
    End Property
    Public Property Spoilage_qty() As Double
        Get
            Return _spoilage_qty
        End Get
        Set
            _spoilage_qty = value
            _items = Nothing
        End Set
    End Property
    Public Property Adjust_amt() As Decimal
        Get
            Return _adjust_amt
        End Get
        Set
            _adjust_amt = value
            _items = Nothing
        End Set
    End Property
    Public Property Adjust_qty() As Double
        Get
            Return _adjust_qty
        End Get
        Set
            _adjust_qty = value
            _items = Nothing
        End Set
    End Property
    Public Property TransferOut_amt() As Decimal
        Get
            Return _transferOut_amt
        End Get
        Set
            _transferOut_amt = value
            _items = Nothing
        End Set
    End Property
    Public Property TransferOut_qty() As Double
        Get
            Return _transferOut_qty
        End Get
        Set
            _transferOut_qty = value
            _items = Nothing
        End Set
    End Property
    Public Property TransferIn_amt() As Decimal
        Get
            Return _transferIn_amt
        End Get
        Set
            _transferIn_amt = value
            _items = Nothing
        End Set
    End Property
    Public Property TransferIn_qty() As Double
        Get
            Return _transferIn_qty
        End Get
        Set
            _transferIn_qty = value
            _items = Nothing
        End Set
    End Property
    Public Property Inventory_amt() As Decimal
        Get
            Return _inventory_amt
        End Get
        Set
            _inventory_amt = value
            _items = Nothing
        End Set
    End Property
    Public Property Inventory_qty() As Double
        Get
            Return _inventory_qty
        End Get
        Set
            _inventory_qty = value
            _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' The only date among the movement fields; Empty sets it to MxConstants.DATETIME_NULL like the
    ''' period dates.
    ''' </summary>
    Public Property LastAdjustDate() As DateTime
        Get
            Return _lastAdjustDate
        End Get
        Set
            _lastAdjustDate = value
            _items = Nothing
        End Set
    End Property
    Public Property InternalUse_amt() As Decimal
        Get
            Return _internalUse_amt
        End Get
        Set
            _internalUse_amt = value
            _items = Nothing
        End Set
    End Property
    Public Property InternalUse_qty() As Double
        Get
            Return _internalUse_qty
        End Get
        Set
            _internalUse_qty = value
            _items = Nothing
        End Set
    End Property
#End Region

#Region " Class Constructors "
    ''' <summary>
    ''' Leaves every field at its .NET default (0, Nothing, DateTime.MinValue), not at the sentinels
    ''' used elsewhere. Empty starts from this constructor and then assigns the sentinels through
    ''' the setters.
    ''' </summary>
    Public Sub New()
        MyBase.new()
    End Sub

    ''' <summary>
    ''' The arguments follow the same order as the fields and the Items keys. Values go straight
    ''' into the fields, so no setter runs; _items is still Nothing, so Items builds from these
    ''' values the first time it is read.
    ''' </summary>
    Public Sub New( _
             ByVal itemID As Long, _
             ByVal entityID As Long, _
             ByVal fiscalYear As String, _
             ByVal startDate As DateTime, _
             ByVal endDate As DateTime, _
             ByVal periodNo As Integer, _
             ByVal cOGS_amt As Decimal, _
             ByVal sales_amt As Decimal, _
             ByVal sales_qty As Double, _
             ByVal salesReturn_amt As Decimal, _
             ByVal salesReturn_qty As Double, _
             ByVal purchase_amt As Decimal, _
             ByVal purchase_qty As Double, _
             ByVal purchaseReturn_amt As Decimal, _
             ByVal purchaseReturn_qty As Double, _
             ByVal spoilage_amt As Decimal, _
             ByVal spoilage_qty As Double, _
             ByVal adjust_amt As Decimal, _
             ByVal adjust_qty As Double, _
             ByVal transferOut_amt As Decimal, _
             ByVal transferOut_qty As Double, _
             ByVal transferIn_amt As Decimal, _
             ByVal transferIn_qty As Double, _
             ByVal inventory_amt As Decimal, _
             ByVal inventory_qty As Double, _
             ByVal lastAdjustDate As DateTime, _
             ByVal internalUse_amt As Decimal, _
             ByVal internalUse_qty As Double )
        MyBase.New()
        _itemID = itemID
        _entityID = entityID
        _fiscalYear = fiscalYear
        _startDate = startDate
        _endDate = endDate
        _periodNo = periodNo
        _cOGS_amt = cOGS_amt
        _sales_amt = sales_amt
        _sales_qty = sales_qty
        _salesReturn_amt = salesReturn_amt
        _salesReturn_qty = salesReturn_qty
        _purchase_amt = purchase_amt
        _purchase_qty = purchase_qty
        _purchaseReturn_amt = purchaseReturn_amt
        _purchaseReturn_qty = purchaseReturn_qty
        _spoilage_amt = spoilage_amt
        _spoilage_qty = spoilage_qty
        _adjust_amt = adjust_amt
        _adjust_qty = adjust_qty
        _transferOut_amt = transferOut_amt
        _transferOut_qty = transferOut_qty
        _transferIn_amt = transferIn_amt
        _transferIn_qty = transferIn_qty
        _inventory_amt = inventory_amt
        _inventory_qty = inventory_qty
        _lastAdjustDate = lastAdjustDate
        _internalUse_amt = internalUse_amt
        _internalUse_qty = internalUse_qty
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is already on and never calls Read, so the caller must advance
    ''' the reader first, as ItemBalanceList does in its loop. Each column is fetched by name
    ''' through MxDataUtility.TryGetValueFromReader, with a third argument equal to the sentinel
    ''' that Empty stores for that field.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = true)
        MyBase.New()

        _itemID = MxDataUtility.TryGetValueFromReader(reader, "ItemID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        ' The explicit Of String fixes the type argument, because Nothing carries no type of its
        ' own for inference to use; the other calls get theirs from their typed third argument.
        _fiscalYear = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FiscalYear", Nothing)
        _startDate = MxDataUtility.TryGetValueFromReader(reader, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = MxDataUtility.TryGetValueFromReader(reader, "EndDate", MxConstants.DATETIME_NULL)
        _periodNo = MxDataUtility.TryGetValueFromReader(reader, "PeriodNo", Integer.MinValue)
        _cOGS_amt = MxDataUtility.TryGetValueFromReader(reader, "COGS_amt", Decimal.MinValue)
        _sales_amt = MxDataUtility.TryGetValueFromReader(reader, "Sales_amt", Decimal.MinValue)
        _sales_qty = MxDataUtility.TryGetValueFromReader(reader, "Sales_qty", Double.MinValue)
        _salesReturn_amt = MxDataUtility.TryGetValueFromReader(reader, "SalesReturn_amt", Decimal.MinValue)
        _salesReturn_qty = MxDataUtility.TryGetValueFromReader(reader, "SalesReturn_qty", Double.MinValue)
        _purchase_amt = MxDataUtility.TryGetValueFromReader(reader, "Purchase_amt", Decimal.MinValue)
        _purchase_qty = MxDataUtility.TryGetValueFromReader(reader, "Purchase_qty", Double.MinValue)
        _purchaseReturn_amt = MxDataUtility.TryGetValueFromReader(reader, "PurchaseReturn_amt", Decimal.MinValue)
        _purchaseReturn_qty = MxDataUtility.TryGetValueFromReader(reader, "PurchaseReturn_qty", Double.MinValue)
        _spoilage_amt = MxDataUtility.TryGetValueFromReader(reader, "Spoilage_amt", Decimal.MinValue)
        _spoilage_qty = MxDataUtility.TryGetValueFromReader(reader, "Spoilage_qty", Double.MinValue)
        _adjust_amt = MxDataUtility.TryGetValueFromReader(reader, "Adjust_amt", Decimal.MinValue)
        _adjust_qty = MxDataUtility.TryGetValueFromReader(reader, "Adjust_qty", Double.MinValue)
        _transferOut_amt = MxDataUtility.TryGetValueFromReader(reader, "TransferOut_amt", Decimal.MinValue)
        _transferOut_qty = MxDataUtility.TryGetValueFromReader(reader, "TransferOut_qty", Double.MinValue)
        _transferIn_amt = MxDataUtility.TryGetValueFromReader(reader, "TransferIn_amt", Decimal.MinValue)
        _transferIn_qty = MxDataUtility.TryGetValueFromReader(reader, "TransferIn_qty", Double.MinValue)
        _inventory_amt = MxDataUtility.TryGetValueFromReader(reader, "Inventory_amt", Decimal.MinValue)
        _inventory_qty = MxDataUtility.TryGetValueFromReader(reader, "Inventory_qty", Double.MinValue)
        _lastAdjustDate = MxDataUtility.TryGetValueFromReader(reader, "LastAdjustDate", MxConstants.DATETIME_NULL)
        _internalUse_amt = MxDataUtility.TryGetValueFromReader(reader, "InternalUse_amt", Decimal.MinValue)
        _internalUse_qty = MxDataUtility.TryGetValueFromReader(reader, "InternalUse_qty", Double.MinValue)

        ' closeAfterRead defaults to True, which suits building a single object. List constructors
        ' pass False so the reader stays open for the following rows, and they close it themselves
        ' after the loop.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same key names as the reader columns and the Items keys, so the dictionary returned
    ''' by Items on one instance can be passed to this constructor.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.new()

        _itemID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        ' Passes String.Empty for FiscalYear, where the reader constructor passes Nothing.
        _fiscalYear = MxDataUtility.TryGetValueFromDictionary(dictionary, "FiscalYear", String.Empty)
        _startDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "EndDate", MxConstants.DATETIME_NULL)
        _periodNo = MxDataUtility.TryGetValueFromDictionary(dictionary, "PeriodNo", Integer.MinValue)
        _cOGS_amt = MxDataUtility.TryGetValueFromDictionary(dictionary, "COGS_amt", Decimal.MinValue)
        _sales_amt = MxDataUtility.TryGetValueFromDictionary(dictionary, "Sales_amt", Decimal.MinValue)
        _sales_qty = MxDataUtility.TryGetValueFromDictionary(dictionary, "Sales_qty", Double.MinValue)
        _salesReturn_amt = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesReturn_amt", Decimal.MinValue)
        _salesReturn_qty = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesReturn_qty", Double.MinValue)
        _purchase_amt = MxDataUtility.TryGetValueFromDictionary(dictionary, "Purchase_amt", Decimal.MinValue)
        _purchase_qty = MxDataUtility.TryGetValueFromDictionary(dictionary, "Purchase_qty", Double.MinValue)
        _purchaseReturn_amt = MxDataUtility.TryGetValueFromDictionary(dictionary, "PurchaseReturn_amt", Decimal.MinValue)
        _purchaseReturn_qty = MxDataUtility.TryGetValueFromDictionary(dictionary, "PurchaseReturn_qty", Double.MinValue)
        _spoilage_amt = MxDataUtility.TryGetValueFromDictionary(dictionary, "Spoilage_amt", Decimal.MinValue)
        _spoilage_qty = MxDataUtility.TryGetValueFromDictionary(dictionary, "Spoilage_qty", Double.MinValue)
        _adjust_amt = MxDataUtility.TryGetValueFromDictionary(dictionary, "Adjust_amt", Decimal.MinValue)
        _adjust_qty = MxDataUtility.TryGetValueFromDictionary(dictionary, "Adjust_qty", Double.MinValue)
        _transferOut_amt = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransferOut_amt", Decimal.MinValue)
        _transferOut_qty = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransferOut_qty", Double.MinValue)
        _transferIn_amt = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransferIn_amt", Decimal.MinValue)
        _transferIn_qty = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransferIn_qty", Double.MinValue)
        _inventory_amt = MxDataUtility.TryGetValueFromDictionary(dictionary, "Inventory_amt", Decimal.MinValue)
        _inventory_qty = MxDataUtility.TryGetValueFromDictionary(dictionary, "Inventory_qty", Double.MinValue)
        _lastAdjustDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "LastAdjustDate", MxConstants.DATETIME_NULL)
        _internalUse_amt = MxDataUtility.TryGetValueFromDictionary(dictionary, "InternalUse_amt", Decimal.MinValue)
        _internalUse_qty = MxDataUtility.TryGetValueFromDictionary(dictionary, "InternalUse_qty", Double.MinValue)
    End Sub
#End Region

#Region " Overridden Properties "
    ''' <summary>
    ''' XmlIgnore keeps this dictionary view out of XML serialization; the same values travel
    ''' through the public properties.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' A rebuild happens only when _items is Nothing, either before the first read or after
            ' a setter cleared it. Otherwise the same dictionary object goes back to every caller,
            ' so edits a caller makes to it are seen by later callers until the next setter call.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Each value is a boxed snapshot of its field at this moment. For example, after
                ' Sales_qty = 5 the next Items read shows 5 under Sales_qty, but a dictionary
                ' fetched before that assignment still shows the old value.
                _items.Add("ItemID", _itemID)
                _items.Add("EntityID", _entityID)
                _items.Add("FiscalYear", _fiscalYear)
                _items.Add("StartDate", _startDate)
                _items.Add("EndDate", _endDate)
                _items.Add("PeriodNo", _periodNo)
                _items.Add("COGS_amt", _cOGS_amt)
                _items.Add("Sales_amt", _sales_amt)
                _items.Add("Sales_qty", _sales_qty)
                _items.Add("SalesReturn_amt", _salesReturn_amt)
                _items.Add("SalesReturn_qty", _salesReturn_qty)
                _items.Add("Purchase_amt", _purchase_amt)
                _items.Add("Purchase_qty", _purchase_qty)
                _items.Add("PurchaseReturn_amt", _purchaseReturn_amt)
                _items.Add("PurchaseReturn_qty", _purchaseReturn_qty)
                _items.Add("Spoilage_amt", _spoilage_amt)
                _items.Add("Spoilage_qty", _spoilage_qty)
                _items.Add("Adjust_amt", _adjust_amt)
                _items.Add("Adjust_qty", _adjust_qty)
                _items.Add("TransferOut_amt", _transferOut_amt)
                _items.Add("TransferOut_qty", _transferOut_qty)
                _items.Add("TransferIn_amt", _transferIn_amt)
                _items.Add("TransferIn_qty", _transferIn_qty)
                _items.Add("Inventory_amt", _inventory_amt)
                _items.Add("Inventory_qty", _inventory_qty)
                _items.Add("LastAdjustDate", _lastAdjustDate)
                _items.Add("InternalUse_amt", _internalUse_amt)
                _items.Add("InternalUse_qty", _internalUse_qty)
            End If
            return _items
        End Get
    End Property
#End Region

#Region " Overridden Shared Properties "
    ''' <summary>
    ''' Built once on first access and stored in _empty; later calls return that same instance, so
    ''' anything changed through its setters is seen by every caller of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ItemBalance
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ItemBalance
                With emptyInstance
                    ' Values are assigned through the setters, which also clear _items on the new
                    ' instance; Items then builds from these sentinels when first read.
                    .ItemID = Long.MinValue
                    .EntityID = Long.MinValue
                    ' FiscalYear gets String.Empty here, matching the dictionary constructor
                    ' rather than the reader constructor's Nothing.
                    .FiscalYear = String.Empty
                    .StartDate = MxConstants.DATETIME_NULL
                    .EndDate = MxConstants.DATETIME_NULL
                    .PeriodNo = Integer.MinValue
                    .COGS_amt = Decimal.MinValue
                    .Sales_amt = Decimal.MinValue
                    .Sales_qty = Double.MinValue
                    .SalesReturn_amt = Decimal.MinValue
                    .SalesReturn_qty = Double.MinValue
                    .Purchase_amt = Decimal.MinValue
                    .Purchase_qty = Double.MinValue
                    .PurchaseReturn_amt = Decimal.MinValue
                    .PurchaseReturn_qty = Double.MinValue
                    .Spoilage_amt = Decimal.MinValue
                    .Spoilage_qty = Double.MinValue
                    .Adjust_amt = Decimal.MinValue
                    .Adjust_qty = Double.MinValue
                    .TransferOut_amt = Decimal.MinValue
                    .TransferOut_qty = Double.MinValue
                    .TransferIn_amt = Decimal.MinValue
                    .TransferIn_qty = Double.MinValue
                    .Inventory_amt = Decimal.MinValue
                    .Inventory_qty = Double.MinValue
                    .LastAdjustDate = MxConstants.DATETIME_NULL
                    .InternalUse_amt = Decimal.MinValue
                    .InternalUse_qty = Double.MinValue
                End With
                ' _empty is stored only after every property is set, so it changes from Nothing
                ' straight to a fully filled instance.
                _empty = emptyInstance
            End If
            return _empty
        End Get
    End Property
#End Region

End Class
