' Holds one sales-item transaction record as a serializable entity. It can be filled from a
' DataRow, an IDataReader, a non-generic IDictionary or explicit arguments, and it can be turned
' back into a name-to-value dictionary. Each mapped property setter compares the new value with
' the stored one, and only on a real change does it store the value, discard the cached Items
' dictionary and call OnPropertyChanged. Items rebuilds that dictionary lazily from the backing
' fields, so any code that writes a mapped field after Items has been read must also set _items to
' Nothing, or the cache goes stale. The loading constructors pair each column name with a per-type
' value (a MinValue, MxConstants.DATETIME_NULL or Nothing), and PropertyInformation lists the same
' mapped names through reflection; three properties near the top sit outside all of this mapping.
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.ComponentModel
Imports System.Reflection
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

''' <summary>
''' No field in this class is marked NonSerialized, so binary serialization carries the _items
''' cache, the linked id list and the three unmapped values along with the mapped fields; the shared
''' _empty belongs to the type, not to an instance, and is not part of that. XmlIgnore keeps Items
''' out of XML output, while the public mapped properties are written and then read back through
''' their setters.
''' </summary>
<Serializable()> _
Public Class TransactionSalesItem
    Inherits EntityBase

    ''' <summary>
    ''' Backing store for the Empty property, created on the first read of Empty and then handed to
    ''' every later caller, so it is one shared instance rather than a fresh blank object per call.
    ''' </summary>
    Private Shared _empty As TransactionSalesItem
    ''' <summary>
    ''' Cache filled by the Items getter. Nothing means not built yet or out of date. Each mapped
    ''' setter resets it to Nothing when the value really changes, so the next Items call rebuilds
    ''' it from the current fields.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)

    ''' <summary>
    ''' Added IV-194121i 30Apr2024
    ''' </summary>
    Private _linkedSalesItemIds As New List(Of Long)
    ''' <summary>
    ''' Each instance starts with its own empty list. The property is not among the mapped names, so
    ''' Items, PropertyInformation and the row, reader and dictionary constructors all ignore it,
    ''' and an object copied through Items comes back with an empty list. The getter returns the
    ''' stored list itself, so a caller that adds ids changes this object directly, with no change
    ''' notice and no cache reset.
    ''' </summary>
    Public Property LinkedSalesItemIds() As List(Of Long)
        Get
            Return _linkedSalesItemIds
        End Get
        Set(value As List(Of Long))
            ' Replaces the list reference outright with no check. Passing Nothing is accepted, and
            ' the getter then returns Nothing until another list is assigned.
            _linkedSalesItemIds = value
        End Set
    End Property
    Private _totalToppingCount As Int32 = 0
    ''' <summary>
    ''' A plain stored count with no change test, no OnPropertyChanged call and no reset of _items.
    ''' It is not a mapped name, so loaders and Items never touch it, and it stays 0 unless code
    ''' sets it explicitly.
    ''' </summary>
    Public Property TotalToppingCount() As Int32
        Get
            Return _totalToppingCount
        End Get
        Set(value As Int32)
            _totalToppingCount = value
        End Set
    End Property
    Private _breakSetId As Integer = 0
    ''' <summary>
    ''' Kept outside the mapping in the same way as TotalToppingCount. Listeners of
    ''' OnPropertyChanged are never told when it changes, and it is not copied by Items or set by
    ''' any constructor, so it starts at 0.
    ''' </summary>
    Public Property BreakSetId() As Integer
        Get
            Return Me._breakSetId
        End Get
        Set(value As Integer)
            Me._breakSetId = value
        End Set
    End Property

    ''' <summary>
    ''' Added by IV-159759i 14Feb2022
    ''' </summary>
    Sub New(ByVal transactionSalesItemID As Int64, _
            ByVal salesItemID As Int64, _
            ByVal entityID As Int64, _
            ByVal fiscalYear As String, _
            ByVal startDate As Date, ByVal endDate As Date, _
            ByVal periodNo As Int32, ByVal transactionTime As Date, _
            ByVal quantity As Double, _
            ByVal sales_Incl_GST As Decimal, ByVal sales_Excl_GST As Decimal, _
            ByVal zoneID As Int32, ByVal serviceTypeID As Int32, ByVal businessDay As Date, _
            ByVal sequenceNo As Int32?, ByVal revenueCentreID As Byte?)
        ' Writes the given backing fields directly instead of going through the setters, so
        ' construction raises no change notices and leaves _items as Nothing. Mapped fields that
        ' are not parameters here, such as EntityTypeID, OwnerEntityID, GSTRate, ApplyGST and
        ' Status, keep their type defaults (0, Nothing or no value). They do not get the MinValue
        ' values that the row, reader and dictionary constructors pass for those columns.
        MyBase.New()
        Me._transactionSalesItemID = transactionSalesItemID
        Me._salesItemID = salesItemID
        Me._entityID = entityID
        Me._fiscalYear = fiscalYear
        Me._startDate = startDate
        Me._endDate = endDate
        Me._periodNo = periodNo
        ' In this overload transactionTime comes right after periodNo, while the full constructor
        ' takes it after applyGST, so positional callers must match the overload they call.
        Me._transactionTime = transactionTime
        Me._quantity = quantity
        Me._sales_Incl_GST = sales_Incl_GST
        Me._sales_Excl_GST = sales_Excl_GST
        Me._zoneID = zoneID
        Me._serviceTypeID = serviceTypeID
        ' The businessDay parameter here is a plain Date. Converting it into the nullable field
        ' always gives a value, so an object built with this overload never has BusinessDay
        ' without a value.
        Me._businessDay = businessDay
        ' This overload takes sequenceNo before revenueCentreID, which is the reverse of the full
        ' constructor's order. Both parameters are nullable, so Nothing for either leaves that
        ' field without a value.
        Me._sequenceNo = sequenceNo
        Me._revenueCentreID = revenueCentreID
    End Sub
    Private _transactionSalesItemID As Long
    ''' <summary>
    ''' Overridable, like every mapped property. A subclass override changes what callers of the
    ''' property see, but Items, the constructors and PropertyInformation's reflection targets still
    ''' work with _transactionSalesItemID and this declaration directly.
    ''' </summary>
    Public Overridable Property TransactionSalesItemID() As Long
        Get
            Return _transactionSalesItemID
        End Get
        Set(ByVal value As Long)
            ' The three clauses are written to handle a Nothing on either side, but for a Long,
            ' IsNothing is always False because a boxed value type is never Nothing. The test
            ' therefore reduces to Not _transactionSalesItemID.Equals(value). Example: with 42
            ' stored, assigning 42 makes Equals True and nothing happens; assigning 43 stores 43,
            ' clears the cache and calls OnPropertyChanged.
            If (IsNothing(_transactionSalesItemID) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _transactionSalesItemID.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_transactionSalesItemID)) Then
                _transactionSalesItemID = value
                ' _items is cleared before the notice. A handler that reads Items while
                ' the notice is running therefore gets the new value.
                _items = Nothing
                OnPropertyChanged("TransactionSalesItemID")
            End If
        End Set
    End Property
    Private _salesItemID As Long
    ''' <summary>
    ''' The row, reader and dictionary constructors pair this column with Int64.MinValue, and Empty
    ''' stores the same value through this setter. A test against Int64.MinValue therefore treats a
    ''' loaded object and Empty alike.
    ''' </summary>
    Public Overridable Property SalesItemID() As Long
        Get
            Return _salesItemID
        End Get
        Set(ByVal value As Long)
            If (IsNothing(_salesItemID) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _salesItemID.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_salesItemID)) Then
                _salesItemID = value
                _items = Nothing
                OnPropertyChanged("SalesItemID")
            End If
        End Set
    End Property
    Private _entityID As Long
    ''' <summary>
    ''' Set by both argument constructors. When Empty is first built, this setter sees 0 and
    ''' receives Int64.MinValue, so it counts as a change, clears _items and calls OnPropertyChanged
    ''' on the new shared object.
    ''' </summary>
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            If (IsNothing(_entityID) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _entityID.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_entityID)) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property
    Private _entityTypeID As Long
    ''' <summary>
    ''' Not a parameter of the shorter argument constructor, so an object built that way keeps 0
    ''' here. An object loaded from a row, reader or dictionary gets whatever those loaders return
    ''' for the column, which is paired with Int64.MinValue.
    ''' </summary>
    Public Overridable Property EntityTypeID() As Long
        Get
            Return _entityTypeID
        End Get
        Set(ByVal value As Long)
            If (IsNothing(_entityTypeID) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _entityTypeID.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_entityTypeID)) Then
                _entityTypeID = value
                _items = Nothing
                OnPropertyChanged("EntityTypeID")
            End If
        End Set
    End Property
    Private _ownerEntityID As Long
    Public Overridable Property OwnerEntityID() As Long
        Get
            Return _ownerEntityID
        End Get
        Set(ByVal value As Long)
            ' Long.Equals compares numerically, with no special case for negative numbers.
            ' Int64.MinValue is an ordinary value to this test, so moving between 0 and
            ' Int64.MinValue counts as a change in either direction.
            If (IsNothing(_ownerEntityID) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _ownerEntityID.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_ownerEntityID)) Then
                _ownerEntityID = value
                _items = Nothing
                OnPropertyChanged("OwnerEntityID")
            End If
        End Set
    End Property
    Private _fiscalYear As String
    ''' <summary>
    ''' Row and reader loads pair this column with Nothing, while the dictionary constructor and
    ''' Empty use String.Empty. An object without a year can therefore hold either Nothing or an
    ''' empty string, depending on how it was made, and code that checks for absence should accept
    ''' both.
    ''' </summary>
    Public Overridable Property FiscalYear() As String
        Get
            Return _fiscalYear
        End Get
        Set(ByVal value As String)
            ' For a String, all three clauses matter. A move from Nothing to any string, including
            ' an empty one, is a change; a move from a string to Nothing is a change; and two
            ' non-Nothing strings are compared with String.Equals, which is ordinal and
            ' case-sensitive. Example: with Nothing stored, assigning "" makes the first clause
            ' True, so "" is stored and a notice goes out; with "" stored, assigning "" makes
            ' every clause False.
            If (IsNothing(_fiscalYear) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _fiscalYear.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_fiscalYear)) Then
                _fiscalYear = value
                _items = Nothing
                OnPropertyChanged("FiscalYear")
            End If
        End Set
    End Property
    Private _startDate As Date
    ''' <summary>
    ''' Date.Equals compares ticks only, so assigning the same instant with a different DateTimeKind
    ''' does not count as a change and the stored Kind is left as it was. Loaders and Empty use
    ''' MxConstants.DATETIME_NULL for this field.
    ''' </summary>
    Public Overridable Property StartDate() As Date
        Get
            Return _startDate
        End Get
        Set(ByVal value As Date)
            If (IsNothing(_startDate) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _startDate.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_startDate)) Then
                _startDate = value
                _items = Nothing
                OnPropertyChanged("StartDate")
            End If
        End Set
    End Property
    Private _endDate As Date
    ''' <summary>
    ''' No code in this class ties EndDate to StartDate. Either one can be set to any Date,
    ''' including MxConstants.DATETIME_NULL, in any order, and no range check runs.
    ''' </summary>
    Public Overridable Property EndDate() As Date
        Get
            Return _endDate
        End Get
        Set(ByVal value As Date)
            If (IsNothing(_endDate) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _endDate.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_endDate)) Then
                _endDate = value
                _items = Nothing
                OnPropertyChanged("EndDate")
            End If
        End Set
    End Property
    Private _periodNo As Int32
    ''' <summary>
    ''' An Int32 whose loaders and Empty use Int32.MinValue. Example: with 3 stored, assigning 3 has
    ''' no effect; assigning 4 stores it, clears _items and calls OnPropertyChanged("PeriodNo").
    ''' </summary>
    Public Overridable Property PeriodNo() As Int32
        Get
            Return _periodNo
        End Get
        Set(ByVal value As Int32)
            If (IsNothing(_periodNo) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _periodNo.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_periodNo)) Then
                _periodNo = value
                _items = Nothing
                OnPropertyChanged("PeriodNo")
            End If
        End Set
    End Property
    Private _quantity As Double
    ''' <summary>
    ''' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so assigning either of
    ''' these over its counterpart is not a change: the field keeps its old bit pattern and no
    ''' notice goes out.
    ''' </summary>
    Public Overridable Property Quantity() As Double
        Get
            Return _quantity
        End Get
        Set(ByVal value As Double)
            If (IsNothing(_quantity) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _quantity.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_quantity)) Then
                _quantity = value
                _items = Nothing
                OnPropertyChanged("Quantity")
            End If
        End Set
    End Property
    Private _sales_Incl_GST As Decimal
    ''' <summary>
    ''' Decimal.Equals compares numeric value, not scale. With 1.0 stored, assigning 1.00 is not a
    ''' change, so the field and any cached Items entry keep the old scale of 1.0.
    ''' </summary>
    Public Overridable Property Sales_Incl_GST() As Decimal
        Get
            Return _sales_Incl_GST
        End Get
        Set(ByVal value As Decimal)
            If (IsNothing(_sales_Incl_GST) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _sales_Incl_GST.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_sales_Incl_GST)) Then
                _sales_Incl_GST = value
                _items = Nothing
                OnPropertyChanged("Sales_Incl_GST")
            End If
        End Set
    End Property
    Private _sales_Excl_GST As Decimal
    ''' <summary>
    ''' No relation between Sales_Excl_GST, Sales_Incl_GST and GSTRate is computed or checked in
    ''' this class. Each of the three is stored exactly as given, and callers must keep them
    ''' consistent.
    ''' </summary>
    Public Overridable Property Sales_Excl_GST() As Decimal
        Get
            Return _sales_Excl_GST
        End Get
        Set(ByVal value As Decimal)
            If (IsNothing(_sales_Excl_GST) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _sales_Excl_GST.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_sales_Excl_GST)) Then
                _sales_Excl_GST = value
                _items = Nothing
                OnPropertyChanged("Sales_Excl_GST")
            End If
        End Set
    End Property
    Private _gSTRate As Double
    ''' <summary>
    ''' Not set by the shorter argument constructor, where it stays 0.0. Loaders and Empty use
    ''' Double.MinValue for it, and its change test follows the Double rules described for Quantity.
    ''' </summary>
    Public Overridable Property GSTRate() As Double
        Get
            Return _gSTRate
        End Get
        Set(ByVal value As Double)
            If (IsNothing(_gSTRate) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _gSTRate.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_gSTRate)) Then
                _gSTRate = value
                _items = Nothing
                OnPropertyChanged("GSTRate")
            End If
        End Set
    End Property
    Private _applyGST As Int32
    ''' <summary>
    ''' Stored as an Int32 rather than a Boolean, and any Int32 is accepted. Empty and the loaders
    ''' use Int32.MinValue, so code that reads it as an on/off flag has to decide how to treat that
    ''' value.
    ''' </summary>
    Public Overridable Property ApplyGST() As Int32
        Get
            Return _applyGST
        End Get
        Set(ByVal value As Int32)
            If (IsNothing(_applyGST) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _applyGST.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_applyGST)) Then
                _applyGST = value
                _items = Nothing
                OnPropertyChanged("ApplyGST")
            End If
        End Set
    End Property
    Private _transactionTime As Date
    ''' <summary>
    ''' Set by both argument constructors, but at different positions in their parameter lists. The
    ''' change test uses Date.Equals, so a different Kind at the same instant is ignored, as with
    ''' StartDate.
    ''' </summary>
    Public Overridable Property TransactionTime() As Date
        Get
            Return _transactionTime
        End Get
        Set(ByVal value As Date)
            If (IsNothing(_transactionTime) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _transactionTime.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_transactionTime)) Then
                _transactionTime = value
                _items = Nothing
                OnPropertyChanged("TransactionTime")
            End If
        End Set
    End Property
    Private _status As Int32
    ''' <summary>
    ''' Any Int32 is accepted without validation. The shorter argument constructor leaves it at 0,
    ''' whereas the loaders and Empty use Int32.MinValue.
    ''' </summary>
    Public Overridable Property Status() As Int32
        Get
            Return _status
        End Get
        Set(ByVal value As Int32)
            If (IsNothing(_status) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _status.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_status)) Then
                _status = value
                _items = Nothing
                OnPropertyChanged("Status")
            End If
        End Set
    End Property
    Private _inventoryUpdate As Int32
    ''' <summary>
    ''' First of several Int32 and Date pairs (inventory, category sales, variance, sales general
    ''' and items per sale). Nothing in this class updates the date when its flag changes, or the
    ''' reverse; each half has its own setter and notice.
    ''' </summary>
    Public Overridable Property InventoryUpdate() As Int32
        Get
            Return _inventoryUpdate
        End Get
        Set(ByVal value As Int32)
            If (IsNothing(_inventoryUpdate) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _inventoryUpdate.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_inventoryUpdate)) Then
                _inventoryUpdate = value
                _items = Nothing
                OnPropertyChanged("InventoryUpdate")
            End If
        End Set
    End Property
    Private _inventoryUpdateDate As Date
    ''' <summary>
    ''' Date half of the inventory pair, with loaders and Empty using MxConstants.DATETIME_NULL. It
    ''' must be set separately from InventoryUpdate.
    ''' </summary>
    Public Overridable Property InventoryUpdateDate() As Date
        Get
            Return _inventoryUpdateDate
        End Get
        Set(ByVal value As Date)
            If (IsNothing(_inventoryUpdateDate) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _inventoryUpdateDate.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_inventoryUpdateDate)) Then
                _inventoryUpdateDate = value
                _items = Nothing
                OnPropertyChanged("InventoryUpdateDate")
            End If
        End Set
    End Property
    Private _salesItemType As String
    ''' <summary>
    ''' A string, like FiscalYear: row and reader loads pair it with Nothing, and the dictionary
    ''' constructor and Empty use String.Empty. The change test is ordinal and case-sensitive.
    ''' </summary>
    Public Overridable Property SalesItemType() As String
        Get
            Return _salesItemType
        End Get
        Set(ByVal value As String)
            If (IsNothing(_salesItemType) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _salesItemType.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_salesItemType)) Then
                _salesItemType = value
                _items = Nothing
                OnPropertyChanged("SalesItemType")
            End If
        End Set
    End Property
    Private _inventoryLink As String
    ''' <summary>
    ''' Stored independently of InventoryLinkID. Setting one does not set or check the other, so
    ''' callers must keep the text and the id in agreement themselves.
    ''' </summary>
    Public Overridable Property InventoryLink() As String
        Get
            Return _inventoryLink
        End Get
        Set(ByVal value As String)
            If (IsNothing(_inventoryLink) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _inventoryLink.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_inventoryLink)) Then
                _inventoryLink = value
                _items = Nothing
                OnPropertyChanged("InventoryLink")
            End If
        End Set
    End Property
    Private _inventoryLinkID As Long
    ''' <summary>
    ''' Long counterpart of InventoryLink. Its change test reduces to Long.Equals, as explained for
    ''' TransactionSalesItemID.
    ''' </summary>
    Public Overridable Property InventoryLinkID() As Long
        Get
            Return _inventoryLinkID
        End Get
        Set(ByVal value As Long)
            If (IsNothing(_inventoryLinkID) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _inventoryLinkID.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_inventoryLinkID)) Then
                _inventoryLinkID = value
                _items = Nothing
                OnPropertyChanged("InventoryLinkID")
            End If
        End Set
    End Property
    Private _categorySalesUpdate As Int32
    ''' <summary>
    ''' Int32 flag of the category sales pair. It uses Int32.MinValue from the loaders and Empty,
    ''' and it is not tied to CategorySalesUpdateDate.
    ''' </summary>
    Public Overridable Property CategorySalesUpdate() As Int32
        Get
            Return _categorySalesUpdate
        End Get
        Set(ByVal value As Int32)
            If (IsNothing(_categorySalesUpdate) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _categorySalesUpdate.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_categorySalesUpdate)) Then
                _categorySalesUpdate = value
                _items = Nothing
                OnPropertyChanged("CategorySalesUpdate")
            End If
        End Set
    End Property
    Private _categorySalesUpdateDate As Date
    ''' <summary>
    ''' Date half of the category sales pair. A move between MxConstants.DATETIME_NULL and a real
    ''' date is an ordinary Date change to this setter.
    ''' </summary>
    Public Overridable Property CategorySalesUpdateDate() As Date
        Get
            Return _categorySalesUpdateDate
        End Get
        Set(ByVal value As Date)
            If (IsNothing(_categorySalesUpdateDate) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _categorySalesUpdateDate.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_categorySalesUpdateDate)) Then
                _categorySalesUpdateDate = value
                _items = Nothing
                OnPropertyChanged("CategorySalesUpdateDate")
            End If
        End Set
    End Property
    Private _itemSalesCategoryID As Long
    ''' <summary>
    ''' Long id with no check against any other field. The shorter argument constructor leaves it at
    ''' 0.
    ''' </summary>
    Public Overridable Property ItemSalesCategoryID() As Long
        Get
            Return _itemSalesCategoryID
        End Get
        Set(ByVal value As Long)
            If (IsNothing(_itemSalesCategoryID) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _itemSalesCategoryID.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_itemSalesCategoryID)) Then
                _itemSalesCategoryID = value
                _items = Nothing
                OnPropertyChanged("ItemSalesCategoryID")
            End If
        End Set
    End Property
    Private _varianceUpdate As Int32
    ''' <summary>
    ''' Int32 flag of the variance pair, accepted without range checks, like the other update flags.
    ''' </summary>
    Public Overridable Property VarianceUpdate() As Int32
        Get
            Return _varianceUpdate
        End Get
        Set(ByVal value As Int32)
            If (IsNothing(_varianceUpdate) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _varianceUpdate.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_varianceUpdate)) Then
                _varianceUpdate = value
                _items = Nothing
                OnPropertyChanged("VarianceUpdate")
            End If
        End Set
    End Property
    Private _varianceUpdateDate As Date
    ''' <summary>
    ''' Date half of the variance pair, with the same tick-only comparison as the other Date
    ''' setters.
    ''' </summary>
    Public Overridable Property VarianceUpdateDate() As Date
        Get
            Return _varianceUpdateDate
        End Get
        Set(ByVal value As Date)
            If (IsNothing(_varianceUpdateDate) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _varianceUpdateDate.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_varianceUpdateDate)) Then
                _varianceUpdateDate = value
                _items = Nothing
                OnPropertyChanged("VarianceUpdateDate")
            End If
        End Set
    End Property
    Private _monthName As String
    ''' <summary>
    ''' Stored as given and not derived from StartDate, PeriodNo or any other field here. Row and
    ''' reader loads pair it with Nothing, while the dictionary constructor and Empty use
    ''' String.Empty.
    ''' </summary>
    Public Overridable Property MonthName() As String
        Get
            Return _monthName
        End Get
        Set(ByVal value As String)
            If (IsNothing(_monthName) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _monthName.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_monthName)) Then
                _monthName = value
                _items = Nothing
                OnPropertyChanged("MonthName")
            End If
        End Set
    End Property
    Private _pOSTransactionID As Long
    ''' <summary>
    ''' One of three independent Long ids on this record, along with TransactionSalesItemID and
    ''' SystemTransactionID. None of them is derived from or checked against another.
    ''' </summary>
    Public Overridable Property POSTransactionID() As Long
        Get
            Return _pOSTransactionID
        End Get
        Set(ByVal value As Long)
            If (IsNothing(_pOSTransactionID) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _pOSTransactionID.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_pOSTransactionID)) Then
                _pOSTransactionID = value
                _items = Nothing
                OnPropertyChanged("POSTransactionID")
            End If
        End Set
    End Property
    Private _clerkIDName As String
    ''' <summary>
    ''' Free string with the usual ordinal change test. Row and reader loads pair it with Nothing,
    ''' and the dictionary constructor and Empty use String.Empty.
    ''' </summary>
    Public Overridable Property ClerkIDName() As String
        Get
            Return _clerkIDName
        End Get
        Set(ByVal value As String)
            If (IsNothing(_clerkIDName) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _clerkIDName.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_clerkIDName)) Then
                _clerkIDName = value
                _items = Nothing
                OnPropertyChanged("ClerkIDName")
            End If
        End Set
    End Property
    Private _registerNumber As Int32
    ''' <summary>
    ''' Int32 accepted without checks, with Int32.MinValue from the loaders and Empty.
    ''' </summary>
    Public Overridable Property RegisterNumber() As Int32
        Get
            Return _registerNumber
        End Get
        Set(ByVal value As Int32)
            If (IsNothing(_registerNumber) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _registerNumber.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_registerNumber)) Then
                _registerNumber = value
                _items = Nothing
                OnPropertyChanged("RegisterNumber")
            End If
        End Set
    End Property
    Private _salesGeneralUpdate As Int32
    ''' <summary>
    ''' Int32 flag of the sales general pair, independent of SalesGeneralUpdateDate.
    ''' </summary>
    Public Overridable Property SalesGeneralUpdate() As Int32
        Get
            Return _salesGeneralUpdate
        End Get
        Set(ByVal value As Int32)
            If (IsNothing(_salesGeneralUpdate) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _salesGeneralUpdate.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_salesGeneralUpdate)) Then
                _salesGeneralUpdate = value
                _items = Nothing
                OnPropertyChanged("SalesGeneralUpdate")
            End If
        End Set
    End Property
    Private _salesGeneralUpdateDate As Date
    ''' <summary>
    ''' Date half of the sales general pair. Like every mapped setter, a real change clears _items
    ''' before the notice is raised.
    ''' </summary>
    Public Overridable Property SalesGeneralUpdateDate() As Date
        Get
            Return _salesGeneralUpdateDate
        End Get
        Set(ByVal value As Date)
            If (IsNothing(_salesGeneralUpdateDate) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _salesGeneralUpdateDate.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_salesGeneralUpdateDate)) Then
                _salesGeneralUpdateDate = value
                _items = Nothing
                OnPropertyChanged("SalesGeneralUpdateDate")
            End If
        End Set
    End Property
    Private _itemsPerSaleUpdate As Int32
    ''' <summary>
    ''' Int32 flag of the items-per-sale pair, set separately from ItemsPerSaleUpdateDate.
    ''' </summary>
    Public Overridable Property ItemsPerSaleUpdate() As Int32
        Get
            Return _itemsPerSaleUpdate
        End Get
        Set(ByVal value As Int32)
            If (IsNothing(_itemsPerSaleUpdate) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _itemsPerSaleUpdate.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_itemsPerSaleUpdate)) Then
                _itemsPerSaleUpdate = value
                _items = Nothing
                OnPropertyChanged("ItemsPerSaleUpdate")
            End If
        End Set
    End Property
    Private _itemsPerSaleUpdateDate As Date
    ''' <summary>
    ''' Date half of the items-per-sale pair, with MxConstants.DATETIME_NULL from the loaders and
    ''' Empty.
    ''' </summary>
    Public Overridable Property ItemsPerSaleUpdateDate() As Date
        Get
            Return _itemsPerSaleUpdateDate
        End Get
        Set(ByVal value As Date)
            If (IsNothing(_itemsPerSaleUpdateDate) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _itemsPerSaleUpdateDate.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_itemsPerSaleUpdateDate)) Then
                _itemsPerSaleUpdateDate = value
                _items = Nothing
                OnPropertyChanged("ItemsPerSaleUpdateDate")
            End If
        End Set
    End Property
    Private _systemTransactionID As Long
    ''' <summary>
    ''' Long id stored independently of POSTransactionID and TransactionSalesItemID. The shorter
    ''' argument constructor leaves it at 0.
    ''' </summary>
    Public Overridable Property SystemTransactionID() As Long
        Get
            Return _systemTransactionID
        End Get
        Set(ByVal value As Long)
            If (IsNothing(_systemTransactionID) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _systemTransactionID.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_systemTransactionID)) Then
                _systemTransactionID = value
                _items = Nothing
                OnPropertyChanged("SystemTransactionID")
            End If
        End Set
    End Property
    Private _otherInfo1 As String
    ''' <summary>
    ''' In the full constructor the parameters run OtherInfo1, CurrentDayNumber, CurrentShiftNumber,
    ''' OtherInfo2, OtherInfo3. The three string fields are not adjacent, so positional callers must
    ''' keep that interleaved order.
    ''' </summary>
    Public Overridable Property OtherInfo1() As String
        Get
            Return _otherInfo1
        End Get
        Set(ByVal value As String)
            If (IsNothing(_otherInfo1) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _otherInfo1.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_otherInfo1)) Then
                _otherInfo1 = value
                _items = Nothing
                OnPropertyChanged("OtherInfo1")
            End If
        End Set
    End Property
    Private _currentDayNumber As Long
    ''' <summary>
    ''' Long counter that is stored as given and never advanced by this class. Loaders and Empty use
    ''' Int64.MinValue.
    ''' </summary>
    Public Overridable Property CurrentDayNumber() As Long
        Get
            Return _currentDayNumber
        End Get
        Set(ByVal value As Long)
            If (IsNothing(_currentDayNumber) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _currentDayNumber.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_currentDayNumber)) Then
                _currentDayNumber = value
                _items = Nothing
                OnPropertyChanged("CurrentDayNumber")
            End If
        End Set
    End Property
    Private _currentShiftNumber As Long
    ''' <summary>
    ''' Long counter paired in the parameter lists with CurrentDayNumber. No relation between the
    ''' two is enforced here.
    ''' </summary>
    Public Overridable Property CurrentShiftNumber() As Long
        Get
            Return _currentShiftNumber
        End Get
        Set(ByVal value As Long)
            If (IsNothing(_currentShiftNumber) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _currentShiftNumber.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_currentShiftNumber)) Then
                _currentShiftNumber = value
                _items = Nothing
                OnPropertyChanged("CurrentShiftNumber")
            End If
        End Set
    End Property
    Private _otherInfo2 As String
    ''' <summary>
    ''' String with the same ordinal change test and the same Nothing or String.Empty split between
    ''' the loaders as OtherInfo1.
    ''' </summary>
    Public Overridable Property OtherInfo2() As String
        Get
            Return _otherInfo2
        End Get
        Set(ByVal value As String)
            If (IsNothing(_otherInfo2) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _otherInfo2.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_otherInfo2)) Then
                _otherInfo2 = value
                _items = Nothing
                OnPropertyChanged("OtherInfo2")
            End If
        End Set
    End Property
    Private _otherInfo3 As String
    ''' <summary>
    ''' Last of the three free strings. Its handling matches OtherInfo2.
    ''' </summary>
    Public Overridable Property OtherInfo3() As String
        Get
            Return _otherInfo3
        End Get
        Set(ByVal value As String)
            If (IsNothing(_otherInfo3) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _otherInfo3.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_otherInfo3)) Then
                _otherInfo3 = value
                _items = Nothing
                OnPropertyChanged("OtherInfo3")
            End If
        End Set
    End Property
    Private _inOutDel As Int32
    ''' <summary>
    ''' Int32 accepted without a range check, with Int32.MinValue from the loaders and Empty.
    ''' </summary>
    Public Overridable Property InOutDel() As Int32
        Get
            Return _inOutDel
        End Get
        Set(ByVal value As Int32)
            If (IsNothing(_inOutDel) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _inOutDel.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_inOutDel)) Then
                _inOutDel = value
                _items = Nothing
                OnPropertyChanged("InOutDel")
            End If
        End Set
    End Property
    Private _salesCost As Decimal
    ''' <summary>
    ''' Decimal compared by numeric value, as for Sales_Incl_GST, and not derived from the quantity
    ''' or the sales amounts.
    ''' </summary>
    Public Overridable Property SalesCost() As Decimal
        Get
            Return _salesCost
        End Get
        Set(ByVal value As Decimal)
            If (IsNothing(_salesCost) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _salesCost.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_salesCost)) Then
                _salesCost = value
                _items = Nothing
                OnPropertyChanged("SalesCost")
            End If
        End Set
    End Property
    Private _businessDay As Nullable(Of DateTime)
    ''' <summary>
    ''' Nullable Date: the row, reader and dictionary loaders and Empty use no value here instead of
    ''' MxConstants.DATETIME_NULL. As a result, an unset BusinessDay is tested with HasValue, while
    ''' the other dates are compared with the marker constant.
    ''' </summary>
    Public Overridable Property BusinessDay() As Nullable(Of DateTime)
        Get
            Return _businessDay
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            ' The first clause catches a move from no value to a value. The second catches any
            ' move away from a stored value: old.Value.Equals receives value boxed, which is
            ' Nothing when it has no value, so Equals is False. Example: stored no value, assign
            ' no value, and both clauses are False, so nothing happens; stored a day, assign the
            ' same day, and Equals is True, so nothing happens.
            If ((Not _businessDay.HasValue AndAlso value.HasValue) OrElse (_businessDay.HasValue AndAlso Not _businessDay.Value.Equals(value))) Then
                _businessDay = value
                _items = Nothing
                OnPropertyChanged("BusinessDay")
            End If
        End Set
    End Property
    Private _zoneID As Int32
    ''' <summary>
    ''' Int32 set by both argument constructors, with Int32.MinValue from the loaders and Empty.
    ''' </summary>
    Public Overridable Property ZoneID() As Int32
        Get
            Return _zoneID
        End Get
        Set(ByVal value As Int32)
            If (IsNothing(_zoneID) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _zoneID.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_zoneID)) Then
                _zoneID = value
                _items = Nothing
                OnPropertyChanged("ZoneID")
            End If
        End Set
    End Property
    Private _serviceTypeID As Int32
    ''' <summary>
    ''' Int32 set by both argument constructors. The change test reduces to Int32.Equals, as for the
    ''' other value-type fields.
    ''' </summary>
    Public Overridable Property ServiceTypeID() As Int32
        Get
            Return _serviceTypeID
        End Get
        Set(ByVal value As Int32)
            If (IsNothing(_serviceTypeID) AndAlso Not IsNothing(value)) OrElse (Not IsNothing(value) AndAlso Not _serviceTypeID.Equals(value)) OrElse (IsNothing(value) AndAlso Not IsNothing(_serviceTypeID)) Then
                _serviceTypeID = value
                _items = Nothing
                OnPropertyChanged("ServiceTypeID")
            End If
        End Set
    End Property
    Private _revenueCentreID As Nullable(Of Byte)
    ''' <summary>
    ''' Nullable Byte, so any stored value lies between 0 and 255. Callers that work with an Int32
    ''' must convert before assigning, and values outside that range cannot be stored.
    ''' </summary>
    Public Overridable Property RevenueCentreID() As Nullable(Of Byte)
        Get
            Return _revenueCentreID
        End Get
        Set(ByVal value As Nullable(Of Byte))
            ' Same two-clause test as BusinessDay. Example: with 3 stored, assigning 3 makes
            ' Byte.Equals of the boxed 3 True, so there is no change; assigning Nothing makes
            ' 3.Equals(Nothing) False, so the field loses its value and a notice goes out.
            If ((Not _revenueCentreID.HasValue AndAlso value.HasValue) OrElse (_revenueCentreID.HasValue AndAlso Not _revenueCentreID.Value.Equals(value))) Then
                _revenueCentreID = value
                _items = Nothing
                OnPropertyChanged("RevenueCentreID")
            End If
        End Set
    End Property
    Private _sequenceNo As Nullable(Of Int32)
    ''' <summary>
    ''' Nullable Int32 set by both argument constructors, in the opposite order relative to
    ''' RevenueCentreID. Its change test follows the nullable pattern.
    ''' </summary>
    Public Overridable Property SequenceNo() As Nullable(Of Int32)
        Get
            Return _sequenceNo
        End Get
        Set(ByVal value As Nullable(Of Int32))
            If ((Not _sequenceNo.HasValue AndAlso value.HasValue) OrElse (_sequenceNo.HasValue AndAlso Not _sequenceNo.Value.Equals(value))) Then
                _sequenceNo = value
                _items = Nothing
                OnPropertyChanged("SequenceNo")
            End If
        End Set
    End Property
    Private _locationNumber As Nullable(Of Byte)
    ''' <summary>
    ''' Nullable Byte limited to 0 to 255. It is not a parameter of the shorter argument
    ''' constructor, so it has no value there.
    ''' </summary>
    Public Overridable Property LocationNumber() As Nullable(Of Byte)
        Get
            Return _locationNumber
        End Get
        Set(ByVal value As Nullable(Of Byte))
            If ((Not _locationNumber.HasValue AndAlso value.HasValue) OrElse (_locationNumber.HasValue AndAlso Not _locationNumber.Value.Equals(value))) Then
                _locationNumber = value
                _items = Nothing
                OnPropertyChanged("LocationNumber")
            End If
        End Set
    End Property
    Private _taxCodeID As Nullable(Of Int16)
    ''' <summary>
    ''' Nullable Int16, so any stored value lies between -32768 and 32767. With no value stored,
    ''' assigning no value again is not a change.
    ''' </summary>
    Public Overridable Property TaxCodeID() As Nullable(Of Int16)
        Get
            Return _taxCodeID
        End Get
        Set(ByVal value As Nullable(Of Int16))
            If ((Not _taxCodeID.HasValue AndAlso value.HasValue) OrElse (_taxCodeID.HasValue AndAlso Not _taxCodeID.Value.Equals(value))) Then
                _taxCodeID = value
                _items = Nothing
                OnPropertyChanged("TaxCodeID")
            End If
        End Set
    End Property
    Private _usageQuantity As Nullable(Of Double)
    ''' <summary>
    ''' Nullable Double, separate from Quantity and with no value from the loaders and Empty.
    ''' Double.Equals on the stored value treats NaN as equal to a boxed NaN.
    ''' </summary>
    Public Overridable Property UsageQuantity() As Nullable(Of Double)
        Get
            Return _usageQuantity
        End Get
        Set(ByVal value As Nullable(Of Double))
            If ((Not _usageQuantity.HasValue AndAlso value.HasValue) OrElse (_usageQuantity.HasValue AndAlso Not _usageQuantity.Value.Equals(value))) Then
                _usageQuantity = value
                _items = Nothing
                OnPropertyChanged("UsageQuantity")
            End If
        End Set
    End Property
    Private _customerInformationId As Nullable(Of Long)
    ''' <summary>
    ''' Nullable Long. The loaders pair its column with a Nullable(Of Int64) that has no value,
    ''' matching this field's type.
    ''' </summary>
    Public Overridable Property CustomerInformationId() As Nullable(Of Long)
        Get
            Return _customerInformationId
        End Get
        Set(ByVal value As Nullable(Of Long))
            If ((Not _customerInformationId.HasValue AndAlso value.HasValue) OrElse (_customerInformationId.HasValue AndAlso Not _customerInformationId.Value.Equals(value))) Then
                _customerInformationId = value
                _items = Nothing
                OnPropertyChanged("CustomerInformationId")
            End If
        End Set
    End Property
    Private _refundQuantity As Nullable(Of Int32)
    ''' <summary>
    ''' Nullable Int32, unlike the Double Quantity, so a fractional refund cannot be stored here. No
    ''' check links it to Quantity.
    ''' </summary>
    Public Overridable Property RefundQuantity() As Nullable(Of Int32)
        Get
            Return _refundQuantity
        End Get
        Set(ByVal value As Nullable(Of Int32))
            If ((Not _refundQuantity.HasValue AndAlso value.HasValue) OrElse (_refundQuantity.HasValue AndAlso Not _refundQuantity.Value.Equals(value))) Then
                _refundQuantity = value
                _items = Nothing
                OnPropertyChanged("RefundQuantity")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The default constructor which instantiates the object with default values or nulls. Use this when creating a new object before setting properties and also for compatibility with serialization
    ''' </summary>
    ''' <remarks>Created 20100218</remarks>
    Public Sub New()
        ' Leaves every mapped field at its type default (0, Nothing or no value) and initializes
        ' only the field initializers' LinkedSalesItemIds list. These defaults differ from the
        ' MinValue values that Empty stores, and Empty is itself built from this constructor and
        ' then filled through the setters.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Instantiate a new TransactionSalesItem object initialized with the given values.
    ''' </summary>
    ''' <param name="transactionSalesItemID">Map to property TransactionSalesItemID</param>
    ''' <param name="salesItemID">Map to property SalesItemID</param>
    ''' <param name="entityID">Map to property EntityID</param>
    ''' <param name="entityTypeID">Map to property EntityTypeID</param>
    ''' <param name="ownerEntityID">Map to property OwnerEntityID</param>
    ''' <param name="fiscalYear">Map to property FiscalYear</param>
    ''' <param name="startDate">Map to property StartDate</param>
    ''' <param name="endDate">Map to property EndDate</param>
    ''' <param name="periodNo">Map to property PeriodNo</param>
    ''' <param name="quantity">Map to property Quantity</param>
    ''' <param name="sales_Incl_GST">Map to property Sales_Incl_GST</param>
    ''' <param name="sales_Excl_GST">Map to property Sales_Excl_GST</param>
    ''' <param name="gSTRate">Map to property GSTRate</param>
    ''' <param name="applyGST">Map to property ApplyGST</param>
    ''' <param name="transactionTime">Map to property TransactionTime</param>
    ''' <param name="status">Map to property Status</param>
    ''' <param name="inventoryUpdate">Map to property InventoryUpdate</param>
    ''' <param name="inventoryUpdateDate">Map to property InventoryUpdateDate</param>
    ''' <param name="salesItemType">Map to property SalesItemType</param>
    ''' <param name="inventoryLink">Map to property InventoryLink</param>
    ''' <param name="inventoryLinkID">Map to property InventoryLinkID</param>
    ''' <param name="categorySalesUpdate">Map to property CategorySalesUpdate</param>
    ''' <param name="categorySalesUpdateDate">Map to property CategorySalesUpdateDate</param>
    ''' <param name="itemSalesCategoryID">Map to property ItemSalesCategoryID</param>
    ''' <param name="varianceUpdate">Map to property VarianceUpdate</param>
    ''' <param name="varianceUpdateDate">Map to property VarianceUpdateDate</param>
    ''' <param name="monthName">Map to property MonthName</param>
    ''' <param name="pOSTransactionID">Map to property POSTransactionID</param>
    ''' <param name="clerkIDName">Map to property ClerkIDName</param>
    ''' <param name="registerNumber">Map to property RegisterNumber</param>
    ''' <param name="salesGeneralUpdate">Map to property SalesGeneralUpdate</param>
    ''' <param name="salesGeneralUpdateDate">Map to property SalesGeneralUpdateDate</param>
    ''' <param name="itemsPerSaleUpdate">Map to property ItemsPerSaleUpdate</param>
    ''' <param name="itemsPerSaleUpdateDate">Map to property ItemsPerSaleUpdateDate</param>
    ''' <param name="systemTransactionID">Map to property SystemTransactionID</param>
    ''' <param name="otherInfo1">Map to property OtherInfo1</param>
    ''' <param name="currentDayNumber">Map to property CurrentDayNumber</param>
    ''' <param name="currentShiftNumber">Map to property CurrentShiftNumber</param>
    ''' <param name="otherInfo2">Map to property OtherInfo2</param>
    ''' <param name="otherInfo3">Map to property OtherInfo3</param>
    ''' <param name="inOutDel">Map to property InOutDel</param>
    ''' <param name="salesCost">Map to property SalesCost</param>
    ''' <param name="businessDay">Map to property BusinessDay</param>
    ''' <param name="zoneID">Map to property ZoneID</param>
    ''' <param name="serviceTypeID">Map to property ServiceTypeID</param>
    ''' <param name="revenueCentreID">Map to property RevenueCentreID</param>
    ''' <param name="sequenceNo">Map to property SequenceNo</param>
    ''' <param name="locationNumber">Map to property LocationNumber</param>
    ''' <param name="taxCodeID">Map to property TaxCodeID</param>
    ''' <param name="usageQuantity">Map to property UsageQuantity</param>
    ''' <param name="customerInformationId">Map to property CustomerInformationId</param>
    ''' <param name="refundQuantity">Map to property RefundQuantity</param>
    ''' <remarks>Created 8 22 2012 1:18:20 PM</remarks>
    Public Sub New( _
        ByVal transactionSalesItemID As Long, _
        ByVal salesItemID As Long, _
        ByVal entityID As Long, _
        ByVal entityTypeID As Long, _
        ByVal ownerEntityID As Long, _
        ByVal fiscalYear As String, _
        ByVal startDate As Date, _
        ByVal endDate As Date, _
        ByVal periodNo As Int32, _
        ByVal quantity As Double, _
        ByVal sales_Incl_GST As Decimal, _
        ByVal sales_Excl_GST As Decimal, _
        ByVal gSTRate As Double, _
        ByVal applyGST As Int32, _
        ByVal transactionTime As Date, _
        ByVal status As Int32, _
        ByVal inventoryUpdate As Int32, _
        ByVal inventoryUpdateDate As Date, _
        ByVal salesItemType As String, _
        ByVal inventoryLink As String, _
        ByVal inventoryLinkID As Long, _
        ByVal categorySalesUpdate As Int32, _
        ByVal categorySalesUpdateDate As Date, _
        ByVal itemSalesCategoryID As Long, _
        ByVal varianceUpdate As Int32, _
        ByVal varianceUpdateDate As Date, _
        ByVal monthName As String, _
        ByVal pOSTransactionID As Long, _
        ByVal clerkIDName As String, _
        ByVal registerNumber As Int32, _
        ByVal salesGeneralUpdate As Int32, _
        ByVal salesGeneralUpdateDate As Date, _
        ByVal itemsPerSaleUpdate As Int32, _
        ByVal itemsPerSaleUpdateDate As Date, _
        ByVal systemTransactionID As Long, _
        ByVal otherInfo1 As String, _
        ByVal currentDayNumber As Long, _
        ByVal currentShiftNumber As Long, _
        ByVal otherInfo2 As String, _
        ByVal otherInfo3 As String, _
        ByVal inOutDel As Int32, _
        ByVal salesCost As Decimal, _
        ByVal businessDay As Nullable(Of DateTime), _
        ByVal zoneID As Int32, _
        ByVal serviceTypeID As Int32, _
        ByVal revenueCentreID As Nullable(Of Byte), _
        ByVal sequenceNo As Nullable(Of Int32), _
        ByVal locationNumber As Nullable(Of Byte), _
        ByVal taxCodeID As Nullable(Of Int16), _
        ByVal usageQuantity As Nullable(Of Double), _
        ByVal customerInformationId As Nullable(Of Long), _
        ByVal refundQuantity As Nullable(Of Int32))
        ' Assigns all 52 mapped fields directly and bypasses the setters, so no notices are raised
        ' and _items stays Nothing until the first Items call builds it from these values.
        ' Arguments are positional, and many neighbours share a type (runs of Int32, Long, String
        ' and Date), so a swapped pair still compiles.
        MyBase.New()
        Me._transactionSalesItemID = transactionSalesItemID
        Me._salesItemID = salesItemID
        Me._entityID = entityID
        Me._entityTypeID = entityTypeID
        Me._ownerEntityID = ownerEntityID
        Me._fiscalYear = fiscalYear
        Me._startDate = startDate
        Me._endDate = endDate
        Me._periodNo = periodNo
        Me._quantity = quantity
        Me._sales_Incl_GST = sales_Incl_GST
        Me._sales_Excl_GST = sales_Excl_GST
        Me._gSTRate = gSTRate
        Me._applyGST = applyGST
        Me._transactionTime = transactionTime
        Me._status = status
        Me._inventoryUpdate = inventoryUpdate
        Me._inventoryUpdateDate = inventoryUpdateDate
        Me._salesItemType = salesItemType
        Me._inventoryLink = inventoryLink
        Me._inventoryLinkID = inventoryLinkID
        Me._categorySalesUpdate = categorySalesUpdate
        Me._categorySalesUpdateDate = categorySalesUpdateDate
        Me._itemSalesCategoryID = itemSalesCategoryID
        Me._varianceUpdate = varianceUpdate
        Me._varianceUpdateDate = varianceUpdateDate
        Me._monthName = monthName
        Me._pOSTransactionID = pOSTransactionID
        Me._clerkIDName = clerkIDName
        Me._registerNumber = registerNumber
        Me._salesGeneralUpdate = salesGeneralUpdate
        Me._salesGeneralUpdateDate = salesGeneralUpdateDate
        Me._itemsPerSaleUpdate = itemsPerSaleUpdate
        Me._itemsPerSaleUpdateDate = itemsPerSaleUpdateDate
        Me._systemTransactionID = systemTransactionID
        Me._otherInfo1 = otherInfo1
        Me._currentDayNumber = currentDayNumber
        Me._currentShiftNumber = currentShiftNumber
        Me._otherInfo2 = otherInfo2
        Me._otherInfo3 = otherInfo3
        Me._inOutDel = inOutDel
        Me._salesCost = salesCost
        ' The field takes the nullable argument as it is, so passing Nothing here leaves
        ' BusinessDay without a value. This differs from the shorter constructor, which always
        ' supplies a date.
        Me._businessDay = businessDay
        Me._zoneID = zoneID
        Me._serviceTypeID = serviceTypeID
        Me._revenueCentreID = revenueCentreID
        Me._sequenceNo = sequenceNo
        Me._locationNumber = locationNumber
        Me._taxCodeID = taxCodeID
        Me._usageQuantity = usageQuantity
        Me._customerInformationId = customerInformationId
        Me._refundQuantity = refundQuantity
    End Sub

    ''' <summary>
    ''' Instantiate a new TransactionSalesItem from the given row.
    ''' </summary>
    ''' <param name="row">The row to use to initialize the values of the object.</param>
    ''' <remarks>Created 8 22 2012 1:18:20 PM</remarks>
    Public Sub New(ByVal row As DataRow)
        ' Reads each of the 52 mapped columns by name through the TryGetValueFromRow extension.
        ' Each call pairs the column with a value of the field's type: MinValue for numbers,
        ' MxConstants.DATETIME_NULL for dates, Nothing for strings and nullables. Fields are
        ' written directly, so no notices fire, and the unmapped properties keep their initial
        ' values.
        MyBase.New()
        Me._transactionSalesItemID = row.TryGetValueFromRow("TransactionSalesItemID", Int64.MinValue)
        Me._salesItemID = row.TryGetValueFromRow("SalesItemID", Int64.MinValue)
        Me._entityID = row.TryGetValueFromRow("EntityID", Int64.MinValue)
        Me._entityTypeID = row.TryGetValueFromRow("EntityTypeID", Int64.MinValue)
        Me._ownerEntityID = row.TryGetValueFromRow("OwnerEntityID", Int64.MinValue)
        ' Strings are paired with Nothing here and in the reader constructor, but with
        ' String.Empty in the dictionary constructor and Empty, so the way an object was loaded
        ' decides which of the two an absent text field holds.
        Me._fiscalYear = row.TryGetValueFromRow("FiscalYear", CType(Nothing, String))
        Me._startDate = row.TryGetValueFromRow("StartDate", MxConstants.DATETIME_NULL)
        Me._endDate = row.TryGetValueFromRow("EndDate", MxConstants.DATETIME_NULL)
        Me._periodNo = row.TryGetValueFromRow("PeriodNo", Int32.MinValue)
        Me._quantity = row.TryGetValueFromRow("Quantity", Double.MinValue)
        Me._sales_Incl_GST = row.TryGetValueFromRow("Sales_Incl_GST", Decimal.MinValue)
        Me._sales_Excl_GST = row.TryGetValueFromRow("Sales_Excl_GST", Decimal.MinValue)
        Me._gSTRate = row.TryGetValueFromRow("GSTRate", Double.MinValue)
        Me._applyGST = row.TryGetValueFromRow("ApplyGST", Int32.MinValue)
        Me._transactionTime = row.TryGetValueFromRow("TransactionTime", MxConstants.DATETIME_NULL)
        Me._status = row.TryGetValueFromRow("Status", Int32.MinValue)
        Me._inventoryUpdate = row.TryGetValueFromRow("InventoryUpdate", Int32.MinValue)
        Me._inventoryUpdateDate = row.TryGetValueFromRow("InventoryUpdateDate", MxConstants.DATETIME_NULL)
        Me._salesItemType = row.TryGetValueFromRow("SalesItemType", CType(Nothing, String))
        Me._inventoryLink = row.TryGetValueFromRow("InventoryLink", CType(Nothing, String))
        Me._inventoryLinkID = row.TryGetValueFromRow("InventoryLinkID", Int64.MinValue)
        Me._categorySalesUpdate = row.TryGetValueFromRow("CategorySalesUpdate", Int32.MinValue)
        Me._categorySalesUpdateDate = row.TryGetValueFromRow("CategorySalesUpdateDate", MxConstants.DATETIME_NULL)
        Me._itemSalesCategoryID = row.TryGetValueFromRow("ItemSalesCategoryID", Int64.MinValue)
        Me._varianceUpdate = row.TryGetValueFromRow("VarianceUpdate", Int32.MinValue)
        Me._varianceUpdateDate = row.TryGetValueFromRow("VarianceUpdateDate", MxConstants.DATETIME_NULL)
        Me._monthName = row.TryGetValueFromRow("MonthName", CType(Nothing, String))
        Me._pOSTransactionID = row.TryGetValueFromRow("POSTransactionID", Int64.MinValue)
        Me._clerkIDName = row.TryGetValueFromRow("ClerkIDName", CType(Nothing, String))
        Me._registerNumber = row.TryGetValueFromRow("RegisterNumber", Int32.MinValue)
        Me._salesGeneralUpdate = row.TryGetValueFromRow("SalesGeneralUpdate", Int32.MinValue)
        Me._salesGeneralUpdateDate = row.TryGetValueFromRow("SalesGeneralUpdateDate", MxConstants.DATETIME_NULL)
        Me._itemsPerSaleUpdate = row.TryGetValueFromRow("ItemsPerSaleUpdate", Int32.MinValue)
        Me._itemsPerSaleUpdateDate = row.TryGetValueFromRow("ItemsPerSaleUpdateDate", MxConstants.DATETIME_NULL)
        Me._systemTransactionID = row.TryGetValueFromRow("SystemTransactionID", Int64.MinValue)
        Me._otherInfo1 = row.TryGetValueFromRow("OtherInfo1", CType(Nothing, String))
        Me._currentDayNumber = row.TryGetValueFromRow("CurrentDayNumber", Int64.MinValue)
        Me._currentShiftNumber = row.TryGetValueFromRow("CurrentShiftNumber", Int64.MinValue)
        Me._otherInfo2 = row.TryGetValueFromRow("OtherInfo2", CType(Nothing, String))
        Me._otherInfo3 = row.TryGetValueFromRow("OtherInfo3", CType(Nothing, String))
        Me._inOutDel = row.TryGetValueFromRow("InOutDel", Int32.MinValue)
        Me._salesCost = row.TryGetValueFromRow("SalesCost", Decimal.MinValue)
        ' The nullable columns from here on are paired with a nullable value that has no value,
        ' rather than a marker constant, so code reading them checks HasValue.
        Me._businessDay = row.TryGetValueFromRow("BusinessDay", CType(Nothing, Nullable(Of DateTime)))
        Me._zoneID = row.TryGetValueFromRow("ZoneID", Int32.MinValue)
        Me._serviceTypeID = row.TryGetValueFromRow("ServiceTypeID", Int32.MinValue)
        Me._revenueCentreID = row.TryGetValueFromRow("RevenueCentreID", CType(Nothing, Nullable(Of Byte)))
        Me._sequenceNo = row.TryGetValueFromRow("SequenceNo", CType(Nothing, Nullable(Of Int32)))
        Me._locationNumber = row.TryGetValueFromRow("LocationNumber", CType(Nothing, Nullable(Of Byte)))
        Me._taxCodeID = row.TryGetValueFromRow("TaxCodeID", CType(Nothing, Nullable(Of Int16)))
        Me._usageQuantity = row.TryGetValueFromRow("UsageQuantity", CType(Nothing, Nullable(Of Double)))
        Me._customerInformationId = row.TryGetValueFromRow("CustomerInformationId", CType(Nothing, Nullable(Of Int64)))
        Me._refundQuantity = row.TryGetValueFromRow("RefundQuantity", CType(Nothing, Nullable(Of Int32)))
    End Sub

    ''' <summary>
    ''' Instantiate a new TransactionSalesItem from information returned from the given reader. 
    ''' This constructor will consume the current record and and also close the given reader.
    ''' </summary>
    ''' <param name="reader">The reader to use to initialize the object</param>
    ''' <remarks>Created 8 22 2012 1:18:20 PM</remarks>
    Public Sub New(ByVal reader As IDataReader)
        ' Delegates with closeAfterRead True, so the reader is closed after this single record.
        ' Building several objects from one reader needs the two-argument overload with False.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Instantiate a new TransactionSalesItem from information returned off the given reader.
    ''' This constructor will consume the current record and optionally close the given reader.
    ''' </summary>
    ''' <param name="reader">The reader to use to initialize the object</param>
    ''' <param name="closeAfterRead">Set to true to close the reader after use, otherwise false to keep it open after use.</param>
    ''' <remarks>Created 8 22 2012 1:18:20 PM</remarks>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Works only on the reader's current record: nothing here calls Read. The caller must
        ' already have advanced the reader onto a row, and must call Read again before building
        ' the next object from the same reader.
        MyBase.New()
        Me._transactionSalesItemID = reader.TryGetValueFromReader("TransactionSalesItemID", Int64.MinValue)
        Me._salesItemID = reader.TryGetValueFromReader("SalesItemID", Int64.MinValue)
        Me._entityID = reader.TryGetValueFromReader("EntityID", Int64.MinValue)
        Me._entityTypeID = reader.TryGetValueFromReader("EntityTypeID", Int64.MinValue)
        Me._ownerEntityID = reader.TryGetValueFromReader("OwnerEntityID", Int64.MinValue)
        Me._fiscalYear = reader.TryGetValueFromReader("FiscalYear", CType(Nothing, String))
        Me._startDate = reader.TryGetValueFromReader("StartDate", MxConstants.DATETIME_NULL)
        Me._endDate = reader.TryGetValueFromReader("EndDate", MxConstants.DATETIME_NULL)
        Me._periodNo = reader.TryGetValueFromReader("PeriodNo", Int32.MinValue)
        Me._quantity = reader.TryGetValueFromReader("Quantity", Double.MinValue)
        Me._sales_Incl_GST = reader.TryGetValueFromReader("Sales_Incl_GST", Decimal.MinValue)
        Me._sales_Excl_GST = reader.TryGetValueFromReader("Sales_Excl_GST", Decimal.MinValue)
        Me._gSTRate = reader.TryGetValueFromReader("GSTRate", Double.MinValue)
        Me._applyGST = reader.TryGetValueFromReader("ApplyGST", Int32.MinValue)
        Me._transactionTime = reader.TryGetValueFromReader("TransactionTime", MxConstants.DATETIME_NULL)
        Me._status = reader.TryGetValueFromReader("Status", Int32.MinValue)
        Me._inventoryUpdate = reader.TryGetValueFromReader("InventoryUpdate", Int32.MinValue)
        Me._inventoryUpdateDate = reader.TryGetValueFromReader("InventoryUpdateDate", MxConstants.DATETIME_NULL)
        Me._salesItemType = reader.TryGetValueFromReader("SalesItemType", CType(Nothing, String))
        Me._inventoryLink = reader.TryGetValueFromReader("InventoryLink", CType(Nothing, String))
        Me._inventoryLinkID = reader.TryGetValueFromReader("InventoryLinkID", Int64.MinValue)
        Me._categorySalesUpdate = reader.TryGetValueFromReader("CategorySalesUpdate", Int32.MinValue)
        Me._categorySalesUpdateDate = reader.TryGetValueFromReader("CategorySalesUpdateDate", MxConstants.DATETIME_NULL)
        Me._itemSalesCategoryID = reader.TryGetValueFromReader("ItemSalesCategoryID", Int64.MinValue)
        Me._varianceUpdate = reader.TryGetValueFromReader("VarianceUpdate", Int32.MinValue)
        Me._varianceUpdateDate = reader.TryGetValueFromReader("VarianceUpdateDate", MxConstants.DATETIME_NULL)
        Me._monthName = reader.TryGetValueFromReader("MonthName", CType(Nothing, String))
        Me._pOSTransactionID = reader.TryGetValueFromReader("POSTransactionID", Int64.MinValue)
        Me._clerkIDName = reader.TryGetValueFromReader("ClerkIDName", CType(Nothing, String))
        Me._registerNumber = reader.TryGetValueFromReader("RegisterNumber", Int32.MinValue)
        Me._salesGeneralUpdate = reader.TryGetValueFromReader("SalesGeneralUpdate", Int32.MinValue)
        Me._salesGeneralUpdateDate = reader.TryGetValueFromReader("SalesGeneralUpdateDate", MxConstants.DATETIME_NULL)
        Me._itemsPerSaleUpdate = reader.TryGetValueFromReader("ItemsPerSaleUpdate", Int32.MinValue)
        Me._itemsPerSaleUpdateDate = reader.TryGetValueFromReader("ItemsPerSaleUpdateDate", MxConstants.DATETIME_NULL)
        Me._systemTransactionID = reader.TryGetValueFromReader("SystemTransactionID", Int64.MinValue)
        Me._otherInfo1 = reader.TryGetValueFromReader("OtherInfo1", CType(Nothing, String))
        Me._currentDayNumber = reader.TryGetValueFromReader("CurrentDayNumber", Int64.MinValue)
        Me._currentShiftNumber = reader.TryGetValueFromReader("CurrentShiftNumber", Int64.MinValue)
        Me._otherInfo2 = reader.TryGetValueFromReader("OtherInfo2", CType(Nothing, String))
        Me._otherInfo3 = reader.TryGetValueFromReader("OtherInfo3", CType(Nothing, String))
        Me._inOutDel = reader.TryGetValueFromReader("InOutDel", Int32.MinValue)
        Me._salesCost = reader.TryGetValueFromReader("SalesCost", Decimal.MinValue)
        Me._businessDay = reader.TryGetValueFromReader("BusinessDay", CType(Nothing, Nullable(Of DateTime)))
        Me._zoneID = reader.TryGetValueFromReader("ZoneID", Int32.MinValue)
        Me._serviceTypeID = reader.TryGetValueFromReader("ServiceTypeID", Int32.MinValue)
        Me._revenueCentreID = reader.TryGetValueFromReader("RevenueCentreID", CType(Nothing, Nullable(Of Byte)))
        Me._sequenceNo = reader.TryGetValueFromReader("SequenceNo", CType(Nothing, Nullable(Of Int32)))
        Me._locationNumber = reader.TryGetValueFromReader("LocationNumber", CType(Nothing, Nullable(Of Byte)))
        Me._taxCodeID = reader.TryGetValueFromReader("TaxCodeID", CType(Nothing, Nullable(Of Int16)))
        Me._usageQuantity = reader.TryGetValueFromReader("UsageQuantity", CType(Nothing, Nullable(Of Double)))
        Me._customerInformationId = reader.TryGetValueFromReader("CustomerInformationId", CType(Nothing, Nullable(Of Int64)))
        Me._refundQuantity = reader.TryGetValueFromReader("RefundQuantity", CType(Nothing, Nullable(Of Int32)))
        ' The close happens only after every column has been read. If a read throws first, control
        ' leaves before this line and the reader remains open for the caller to dispose. With
        ' False, the caller keeps ownership and must close it.
        If (closeAfterRead) Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Instantiate a new TransactionSalesItem from information off the given dictionary
    ''' </summary>
    ''' <param name="dictionary">The dictionary to use to instantiate a new object.</param>
    ''' <remarks>Created 8 22 2012 1:18:20 PM</remarks>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Looks up the same 52 names that Items uses as keys, so passing another instance's Items,
        ' a Dictionary(Of String, Object) that also implements IDictionary, copies its mapped
        ' values. LinkedSalesItemIds, TotalToppingCount and BreakSetId are not among those keys
        ' and are not copied.
        MyBase.New()
        Me._transactionSalesItemID = dictionary.TryGetValueFromDictionary("TransactionSalesItemID", Int64.MinValue)
        Me._salesItemID = dictionary.TryGetValueFromDictionary("SalesItemID", Int64.MinValue)
        Me._entityID = dictionary.TryGetValueFromDictionary("EntityID", Int64.MinValue)
        Me._entityTypeID = dictionary.TryGetValueFromDictionary("EntityTypeID", Int64.MinValue)
        Me._ownerEntityID = dictionary.TryGetValueFromDictionary("OwnerEntityID", Int64.MinValue)
        ' Unlike the row and reader constructors, string fields here are paired with String.Empty,
        ' which matches what Empty stores.
        Me._fiscalYear = dictionary.TryGetValueFromDictionary("FiscalYear", String.Empty)
        Me._startDate = dictionary.TryGetValueFromDictionary("StartDate", MxConstants.DATETIME_NULL)
        Me._endDate = dictionary.TryGetValueFromDictionary("EndDate", MxConstants.DATETIME_NULL)
        Me._periodNo = dictionary.TryGetValueFromDictionary("PeriodNo", Int32.MinValue)
        Me._quantity = dictionary.TryGetValueFromDictionary("Quantity", Double.MinValue)
        Me._sales_Incl_GST = dictionary.TryGetValueFromDictionary("Sales_Incl_GST", Decimal.MinValue)
        Me._sales_Excl_GST = dictionary.TryGetValueFromDictionary("Sales_Excl_GST", Decimal.MinValue)
        Me._gSTRate = dictionary.TryGetValueFromDictionary("GSTRate", Double.MinValue)
        Me._applyGST = dictionary.TryGetValueFromDictionary("ApplyGST", Int32.MinValue)
        Me._transactionTime = dictionary.TryGetValueFromDictionary("TransactionTime", MxConstants.DATETIME_NULL)
        Me._status = dictionary.TryGetValueFromDictionary("Status", Int32.MinValue)
        Me._inventoryUpdate = dictionary.TryGetValueFromDictionary("InventoryUpdate", Int32.MinValue)
        Me._inventoryUpdateDate = dictionary.TryGetValueFromDictionary("InventoryUpdateDate", MxConstants.DATETIME_NULL)
        Me._salesItemType = dictionary.TryGetValueFromDictionary("SalesItemType", String.Empty)
        Me._inventoryLink = dictionary.TryGetValueFromDictionary("InventoryLink", String.Empty)
        Me._inventoryLinkID = dictionary.TryGetValueFromDictionary("InventoryLinkID", Int64.MinValue)
        Me._categorySalesUpdate = dictionary.TryGetValueFromDictionary("CategorySalesUpdate", Int32.MinValue)
        Me._categorySalesUpdateDate = dictionary.TryGetValueFromDictionary("CategorySalesUpdateDate", MxConstants.DATETIME_NULL)
        Me._itemSalesCategoryID = dictionary.TryGetValueFromDictionary("ItemSalesCategoryID", Int64.MinValue)
        Me._varianceUpdate = dictionary.TryGetValueFromDictionary("VarianceUpdate", Int32.MinValue)
        Me._varianceUpdateDate = dictionary.TryGetValueFromDictionary("VarianceUpdateDate", MxConstants.DATETIME_NULL)
        Me._monthName = dictionary.TryGetValueFromDictionary("MonthName", String.Empty)
        Me._pOSTransactionID = dictionary.TryGetValueFromDictionary("POSTransactionID", Int64.MinValue)
        Me._clerkIDName = dictionary.TryGetValueFromDictionary("ClerkIDName", String.Empty)
        Me._registerNumber = dictionary.TryGetValueFromDictionary("RegisterNumber", Int32.MinValue)
        Me._salesGeneralUpdate = dictionary.TryGetValueFromDictionary("SalesGeneralUpdate", Int32.MinValue)
        Me._salesGeneralUpdateDate = dictionary.TryGetValueFromDictionary("SalesGeneralUpdateDate", MxConstants.DATETIME_NULL)
        Me._itemsPerSaleUpdate = dictionary.TryGetValueFromDictionary("ItemsPerSaleUpdate", Int32.MinValue)
        Me._itemsPerSaleUpdateDate = dictionary.TryGetValueFromDictionary("ItemsPerSaleUpdateDate", MxConstants.DATETIME_NULL)
        Me._systemTransactionID = dictionary.TryGetValueFromDictionary("SystemTransactionID", Int64.MinValue)
        Me._otherInfo1 = dictionary.TryGetValueFromDictionary("OtherInfo1", String.Empty)
        Me._currentDayNumber = dictionary.TryGetValueFromDictionary("CurrentDayNumber", Int64.MinValue)
        Me._currentShiftNumber = dictionary.TryGetValueFromDictionary("CurrentShiftNumber", Int64.MinValue)
        Me._otherInfo2 = dictionary.TryGetValueFromDictionary("OtherInfo2", String.Empty)
        Me._otherInfo3 = dictionary.TryGetValueFromDictionary("OtherInfo3", String.Empty)
        Me._inOutDel = dictionary.TryGetValueFromDictionary("InOutDel", Int32.MinValue)
        Me._salesCost = dictionary.TryGetValueFromDictionary("SalesCost", Decimal.MinValue)
        ' Nullable fields are paired with a nullable value that has no value, as in the row and
        ' reader paths.
        Me._businessDay = dictionary.TryGetValueFromDictionary("BusinessDay", CType(Nothing, Nullable(Of DateTime)))
        Me._zoneID = dictionary.TryGetValueFromDictionary("ZoneID", Int32.MinValue)
        Me._serviceTypeID = dictionary.TryGetValueFromDictionary("ServiceTypeID", Int32.MinValue)
        Me._revenueCentreID = dictionary.TryGetValueFromDictionary("RevenueCentreID", CType(Nothing, Nullable(Of Byte)))
        Me._sequenceNo = dictionary.TryGetValueFromDictionary("SequenceNo", CType(Nothing, Nullable(Of Int32)))
        Me._locationNumber = dictionary.TryGetValueFromDictionary("LocationNumber", CType(Nothing, Nullable(Of Byte)))
        Me._taxCodeID = dictionary.TryGetValueFromDictionary("TaxCodeID", CType(Nothing, Nullable(Of Int16)))
        Me._usageQuantity = dictionary.TryGetValueFromDictionary("UsageQuantity", CType(Nothing, Nullable(Of Double)))
        Me._customerInformationId = dictionary.TryGetValueFromDictionary("CustomerInformationId", CType(Nothing, Nullable(Of Int64)))
        Me._refundQuantity = dictionary.TryGetValueFromDictionary("RefundQuantity", CType(Nothing, Nullable(Of Int32)))
    End Sub

    ''' <summary>
    ''' Get a dictionary of values or set the values of this object from the given dictionary of values.
    ''' </summary>
    ''' <value>A dictionary of values representing this object.</value>
    ''' <returns>Returns a dictionary that represents the values of this object.</returns>
    ''' <remarks>Created 8 22 2012 1:18:20 PM</remarks>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            ' Built once and then reused until a mapped setter sets _items to Nothing again.
            ' Value-type fields are boxed into the dictionary at build time, so entries are
            ' snapshots. The dictionary returned is the cache itself: a caller's Add, Remove or
            ' overwrite stays in it until the next real setter change and is never written back to
            ' the fields.
            If (_items Is Nothing) Then
                _items = New Generic.Dictionary(Of String, Object)
                ' Dictionary.Add throws on a repeated key, so each name may appear only once in
                ' this list. The names must also match those in the constructors and
                ' PropertyInformation for round trips to line up.
                Me._items.Add("TransactionSalesItemID", Me._transactionSalesItemID)
                Me._items.Add("SalesItemID", Me._salesItemID)
                Me._items.Add("EntityID", Me._entityID)
                Me._items.Add("EntityTypeID", Me._entityTypeID)
                Me._items.Add("OwnerEntityID", Me._ownerEntityID)
                Me._items.Add("FiscalYear", Me._fiscalYear)
                Me._items.Add("StartDate", Me._startDate)
                Me._items.Add("EndDate", Me._endDate)
                Me._items.Add("PeriodNo", Me._periodNo)
                Me._items.Add("Quantity", Me._quantity)
                Me._items.Add("Sales_Incl_GST", Me._sales_Incl_GST)
                Me._items.Add("Sales_Excl_GST", Me._sales_Excl_GST)
                Me._items.Add("GSTRate", Me._gSTRate)
                Me._items.Add("ApplyGST", Me._applyGST)
                Me._items.Add("TransactionTime", Me._transactionTime)
                Me._items.Add("Status", Me._status)
                Me._items.Add("InventoryUpdate", Me._inventoryUpdate)
                Me._items.Add("InventoryUpdateDate", Me._inventoryUpdateDate)
                Me._items.Add("SalesItemType", Me._salesItemType)
                Me._items.Add("InventoryLink", Me._inventoryLink)
                Me._items.Add("InventoryLinkID", Me._inventoryLinkID)
                Me._items.Add("CategorySalesUpdate", Me._categorySalesUpdate)
                Me._items.Add("CategorySalesUpdateDate", Me._categorySalesUpdateDate)
                Me._items.Add("ItemSalesCategoryID", Me._itemSalesCategoryID)
                Me._items.Add("VarianceUpdate", Me._varianceUpdate)
                Me._items.Add("VarianceUpdateDate", Me._varianceUpdateDate)
                Me._items.Add("MonthName", Me._monthName)
                Me._items.Add("POSTransactionID", Me._pOSTransactionID)
                Me._items.Add("ClerkIDName", Me._clerkIDName)
                Me._items.Add("RegisterNumber", Me._registerNumber)
                Me._items.Add("SalesGeneralUpdate", Me._salesGeneralUpdate)
                Me._items.Add("SalesGeneralUpdateDate", Me._salesGeneralUpdateDate)
                Me._items.Add("ItemsPerSaleUpdate", Me._itemsPerSaleUpdate)
                Me._items.Add("ItemsPerSaleUpdateDate", Me._itemsPerSaleUpdateDate)
                Me._items.Add("SystemTransactionID", Me._systemTransactionID)
                Me._items.Add("OtherInfo1", Me._otherInfo1)
                Me._items.Add("CurrentDayNumber", Me._currentDayNumber)
                Me._items.Add("CurrentShiftNumber", Me._currentShiftNumber)
                Me._items.Add("OtherInfo2", Me._otherInfo2)
                Me._items.Add("OtherInfo3", Me._otherInfo3)
                Me._items.Add("InOutDel", Me._inOutDel)
                Me._items.Add("SalesCost", Me._salesCost)
                ' A nullable field with no value boxes to Nothing, so this key and the nullable
                ' keys after it can be present with a Nothing value. Callers should check the
                ' value rather than only whether the key exists.
                Me._items.Add("BusinessDay", Me._businessDay)
                Me._items.Add("ZoneID", Me._zoneID)
                Me._items.Add("ServiceTypeID", Me._serviceTypeID)
                Me._items.Add("RevenueCentreID", Me._revenueCentreID)
                Me._items.Add("SequenceNo", Me._sequenceNo)
                Me._items.Add("LocationNumber", Me._locationNumber)
                Me._items.Add("TaxCodeID", Me._taxCodeID)
                Me._items.Add("UsageQuantity", Me._usageQuantity)
                Me._items.Add("CustomerInformationId", Me._customerInformationId)
                Me._items.Add("RefundQuantity", Me._refundQuantity)
            End If
            ' Returns the same dictionary instance on every call until a setter clears it, so two
            ' reads between changes give the identical object.
            Return Me._items
        End Get
    End Property

    ''' <summary>
    ''' Gets the empty TransactionSalesItem object.
    ''' </summary>
    ''' <remarks>Created 8 22 2012 1:18:20 PM</remarks>
    Public Shared ReadOnly Property Empty() As TransactionSalesItem
        Get
            ' Checked on every read. Once _empty is set, later calls skip the whole block and
            ' return that one shared object, so assigning a property on Empty changes it for every
            ' other user of Empty.
            If (_empty Is Nothing) Then
                ' Starts from the parameterless constructor, which leaves every field at its type
                ' default, and then fills the fields through the public setters rather than
                ' writing them directly.
                _empty = New TransactionSalesItem()
                With _empty
                    ' The field starts at 0, so assigning Int64.MinValue passes the change test,
                    ' clears _items and calls OnPropertyChanged on the new object. The same
                    ' happens for each numeric and date assignment below that differs from its
                    ' type default.
                    .TransactionSalesItemID = Int64.MinValue
                    .SalesItemID = Int64.MinValue
                    .EntityID = Int64.MinValue
                    .EntityTypeID = Int64.MinValue
                    .OwnerEntityID = Int64.MinValue
                    ' String fields start as Nothing, so assigning String.Empty counts as a change
                    ' under the first setter clause. An object loaded from a row or reader would
                    ' hold Nothing in these fields instead.
                    .FiscalYear = String.Empty
                    .StartDate = MxConstants.DATETIME_NULL
                    .EndDate = MxConstants.DATETIME_NULL
                    .PeriodNo = Int32.MinValue
                    .Quantity = Double.MinValue
                    .Sales_Incl_GST = Decimal.MinValue
                    .Sales_Excl_GST = Decimal.MinValue
                    .GSTRate = Double.MinValue
                    .ApplyGST = Int32.MinValue
                    .TransactionTime = MxConstants.DATETIME_NULL
                    .Status = Int32.MinValue
                    .InventoryUpdate = Int32.MinValue
                    .InventoryUpdateDate = MxConstants.DATETIME_NULL
                    .SalesItemType = String.Empty
                    .InventoryLink = String.Empty
                    .InventoryLinkID = Int64.MinValue
                    .CategorySalesUpdate = Int32.MinValue
                    .CategorySalesUpdateDate = MxConstants.DATETIME_NULL
                    .ItemSalesCategoryID = Int64.MinValue
                    .VarianceUpdate = Int32.MinValue
                    .VarianceUpdateDate = MxConstants.DATETIME_NULL
                    .MonthName = String.Empty
                    .POSTransactionID = Int64.MinValue
                    .ClerkIDName = String.Empty
                    .RegisterNumber = Int32.MinValue
                    .SalesGeneralUpdate = Int32.MinValue
                    .SalesGeneralUpdateDate = MxConstants.DATETIME_NULL
                    .ItemsPerSaleUpdate = Int32.MinValue
                    .ItemsPerSaleUpdateDate = MxConstants.DATETIME_NULL
                    .SystemTransactionID = Int64.MinValue
                    .OtherInfo1 = String.Empty
                    .CurrentDayNumber = Int64.MinValue
                    .CurrentShiftNumber = Int64.MinValue
                    .OtherInfo2 = String.Empty
                    .OtherInfo3 = String.Empty
                    .InOutDel = Int32.MinValue
                    .SalesCost = Decimal.MinValue
                    ' These nullable fields already have no value, so assigning Nothing fails both
                    ' clauses of their change test. They are left unchanged and raise no notice.
                    .BusinessDay = CType(Nothing, Nullable(Of DateTime))
                    .ZoneID = Int32.MinValue
                    .ServiceTypeID = Int32.MinValue
                    .RevenueCentreID = CType(Nothing, Nullable(Of Byte))
                    .SequenceNo = CType(Nothing, Nullable(Of Int32))
                    .LocationNumber = CType(Nothing, Nullable(Of Byte))
                    .TaxCodeID = CType(Nothing, Nullable(Of Int16))
                    .UsageQuantity = CType(Nothing, Nullable(Of Double))
                    .CustomerInformationId = CType(Nothing, Nullable(Of Int64))
                    .RefundQuantity = CType(Nothing, Nullable(Of Int32))
                End With
            End If
            ' The same instance is returned on every later call, with whatever changes callers
            ' have made to it since.
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Gets the property information for this object and its properties.
    ''' </summary>
    ''' <returns>Returns the PropertyInfoCollection for the this object.</returns>
    ''' <remarks>Created 8 22 2012 1:18:20 PM</remarks>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' Builds a new collection on every call by looking up each mapped property by name through
        ' reflection, in the same order as Items and the full constructor. Type.GetProperty
        ' returns Nothing for a name it cannot find, so renaming a property without updating its
        ' string here adds Nothing instead of failing at this point.
        Dim propertyInfo As PropertyInfoCollection = New PropertyInfoCollection()
        ' Uses this class's own type, so the lookups find the declarations in this class by name
        ' rather than depending on the runtime type of any instance.
        Dim type As System.Type = GetType(TransactionSalesItem)
        propertyInfo.Add(type.GetProperty("TransactionSalesItemID"))
        propertyInfo.Add(type.GetProperty("SalesItemID"))
        propertyInfo.Add(type.GetProperty("EntityID"))
        propertyInfo.Add(type.GetProperty("EntityTypeID"))
        propertyInfo.Add(type.GetProperty("OwnerEntityID"))
        propertyInfo.Add(type.GetProperty("FiscalYear"))
        propertyInfo.Add(type.GetProperty("StartDate"))
        propertyInfo.Add(type.GetProperty("EndDate"))
        propertyInfo.Add(type.GetProperty("PeriodNo"))
        propertyInfo.Add(type.GetProperty("Quantity"))
        propertyInfo.Add(type.GetProperty("Sales_Incl_GST"))
        propertyInfo.Add(type.GetProperty("Sales_Excl_GST"))
        propertyInfo.Add(type.GetProperty("GSTRate"))
        propertyInfo.Add(type.GetProperty("ApplyGST"))
        propertyInfo.Add(type.GetProperty("TransactionTime"))
        propertyInfo.Add(type.GetProperty("Status"))
        propertyInfo.Add(type.GetProperty("InventoryUpdate"))
        propertyInfo.Add(type.GetProperty("InventoryUpdateDate"))
        propertyInfo.Add(type.GetProperty("SalesItemType"))
        propertyInfo.Add(type.GetProperty("InventoryLink"))
        propertyInfo.Add(type.GetProperty("InventoryLinkID"))
        propertyInfo.Add(type.GetProperty("CategorySalesUpdate"))
        propertyInfo.Add(type.GetProperty("CategorySalesUpdateDate"))
        propertyInfo.Add(type.GetProperty("ItemSalesCategoryID"))
        propertyInfo.Add(type.GetProperty("VarianceUpdate"))
        propertyInfo.Add(type.GetProperty("VarianceUpdateDate"))
        propertyInfo.Add(type.GetProperty("MonthName"))
        propertyInfo.Add(type.GetProperty("POSTransactionID"))
        propertyInfo.Add(type.GetProperty("ClerkIDName"))
        propertyInfo.Add(type.GetProperty("RegisterNumber"))
        propertyInfo.Add(type.GetProperty("SalesGeneralUpdate"))
        propertyInfo.Add(type.GetProperty("SalesGeneralUpdateDate"))
        propertyInfo.Add(type.GetProperty("ItemsPerSaleUpdate"))
        propertyInfo.Add(type.GetProperty("ItemsPerSaleUpdateDate"))
        propertyInfo.Add(type.GetProperty("SystemTransactionID"))
        propertyInfo.Add(type.GetProperty("OtherInfo1"))
        propertyInfo.Add(type.GetProperty("CurrentDayNumber"))
        propertyInfo.Add(type.GetProperty("CurrentShiftNumber"))
        propertyInfo.Add(type.GetProperty("OtherInfo2"))
        propertyInfo.Add(type.GetProperty("OtherInfo3"))
        propertyInfo.Add(type.GetProperty("InOutDel"))
        propertyInfo.Add(type.GetProperty("SalesCost"))
        propertyInfo.Add(type.GetProperty("BusinessDay"))
        propertyInfo.Add(type.GetProperty("ZoneID"))
        propertyInfo.Add(type.GetProperty("ServiceTypeID"))
        propertyInfo.Add(type.GetProperty("RevenueCentreID"))
        propertyInfo.Add(type.GetProperty("SequenceNo"))
        propertyInfo.Add(type.GetProperty("LocationNumber"))
        propertyInfo.Add(type.GetProperty("TaxCodeID"))
        propertyInfo.Add(type.GetProperty("UsageQuantity"))
        propertyInfo.Add(type.GetProperty("CustomerInformationId"))
        propertyInfo.Add(type.GetProperty("RefundQuantity"))
        Return propertyInfo
    End Function

    ''' <summary>
    ''' Gets the reader property information for this object and its properties.
    ''' </summary>
    ''' <returns>Returns the PropertyInfoCollection for this object.</returns>
    ''' <remarks>Created 8 22 2012 1:18:20 PM</remarks>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Returns a fresh result of PropertyInformation, so reader-based mapping and general
        ' mapping share one list of names. Any change to that list affects both.
        Return TransactionSalesItem.PropertyInformation()
    End Function

End Class
