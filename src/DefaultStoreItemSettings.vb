' Holds one set of per-item default settings as an entity with 36 backing fields. Each field is
' exposed through an overridable property whose setter writes the field, drops the cached Items
' dictionary and raises OnPropertyChanged, but only when the value actually differs. Instances
' come from four sources: an import record (three fields copied), a positional constructor, a data
' reader row, or a string-keyed dictionary; all four write fields directly and raise no events.
' Items lazily builds a name-to-value snapshot from the fields and reuses it until a setter or
' CopyImportValues sets _items back to Nothing. Empty returns one shared instance whose values
' match the third arguments the two loaders pass, and PropertyInformation lists the same 36
' properties by reflection in the same order as Items.
Option Strict On
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

<Serializable()> Public Class DefaultStoreItemSettings
    Inherits EntityBase

    ''' <summary>
    ''' The debugger attribute on each backing field hides it from watch windows so only the
    ''' properties show; it has no effect on running code. This field starts at 0 on a fresh
    ''' instance, while Empty assigns Long.MinValue and both loaders pass Long.MinValue as their
    ''' third argument.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _defaultEntityItemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnitCost As Decimal
    ''' <summary>
    ''' String fields start as Nothing, and the matching setters compare with a null-aware test, so
    ''' Nothing and any text are always treated as different values.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseUnit As String = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _easyOrderFlag As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stocktakeUnit1 As String = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stocktakeUnit2 As String = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stocktakeUnit4 As String = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inUse As Boolean
    ''' <summary>
    ''' Starts at 0, the same value Empty assigns and the loaders pass for this column, so all
    ''' sources agree on it.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _performStockCount As Integer = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _countType As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _waste As Boolean
    ''' <summary>
    ''' Short.MinValue here is the same value Empty assigns and the loaders pass, so a fresh
    ''' instance and Empty agree on this field; the same holds for ReceiveUnitID and TaxCodeID.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reportingUnitID As Short = Short.MinValue
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taxableFlag As Short = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateEntityItem As Boolean
    ''' <summary>
    ''' The only Boolean whose initializer is True; Empty, the import constructor and both loaders'
    ''' third arguments also give True.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferable As Boolean = True
    ''' <summary>
    ''' Integer.MinValue matches what Empty assigns and what the loaders pass, so a fresh instance
    ''' already equals Empty here.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderCategoryID As Integer = Integer.MinValue
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _autoStockCount As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _zeroLineOnDeliveryFlag As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _receiveUnitID As Short = Short.MinValue
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _locked As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taxCodeID As Short = Short.MinValue
    ''' <summary>
    ''' Both tax dates start at MxConstants.DATETIME_NULL, the same constant Empty assigns and the
    ''' loaders pass, so every source starts from that one value.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taxEffectiveFrom As DateTime = MxConstants.DATETIME_NULL
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taxDiscontinueFrom As DateTime = MxConstants.DATETIME_NULL
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _zeroCostItem As Boolean = False
    ''' <summary>
    ''' The seven Boolean? fields start with no value. The setters, the loaders and Items all keep
    ''' Nothing as a third state distinct from False and True.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _disableCountStkUnit1 As Boolean?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _disableCountStkUnit2 As Boolean?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _disableCountStkInvUnit As Boolean?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _disableCountStkUnit4 As Boolean?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _canSample As Boolean?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _uPTAutoCalc As Boolean?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _safetyStockAutoCalc As Boolean?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _isSuggestedItem As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _isKeyItem As Boolean = False
    ''' <summary>
    ''' Byte limits ProcessingTime to 0 through 255. With Option Strict On, callers must convert
    ''' wider numbers explicitly, and CByte on a value outside that range throws OverflowException.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _processingTime As Byte = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _useProcessingTime As Boolean = False
    ''' <summary>
    ''' Backing store for the shared Empty instance; it is created on first access and never reset
    ''' by this class.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As DefaultStoreItemSettings
    ''' <summary>
    ''' Cache behind Items; Nothing means it must be rebuilt. Every setter and CopyImportValues reset
    ''' it, but the direct field writes in the constructors do not.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#Region " Constructor "
    ''' <summary>
    ''' Field initializers run before this body, so every field except ItemID, InUse and Waste keeps
    ''' its declared default. For example, DefaultEntityItemID is 0 here, not Long.MinValue, and no
    ''' PropertyChanged event is raised.
    ''' </summary>
    Sub New(ByVal itemImport As CustomIDMappedItemImport)
        CopyImportValues(itemImport)
        ' Written after the copy, so Transferable is True on every instance built this way,
        ' whatever CopyImportValues does.
        _transferable = True
    End Sub

    ''' <summary>
    ''' Copies only ItemID, InUse and Waste, writing straight into the fields. No PropertyChanged
    ''' events are raised, and an Items dictionary that was already built is cleared, so it is
    ''' rebuilt from the new values. Every other field keeps what it held before the call.
    ''' Passing Nothing throws NullReferenceException at the first member access.
    ''' </summary>
    Public Sub CopyImportValues(ByVal itemImport As CustomIDMappedItemImport)
        With itemImport
            _itemID = .ItemID
            _inUse = .InUse
            _waste = .Waste
        End With
        _items = Nothing
    End Sub
#End Region

    ''' <summary>
    ''' Every property is Overridable and _items is private, so an override of a setter must call
    ''' MyBase to keep the Items cache in step with the field.
    ''' </summary>
    Public Overridable Property DefaultEntityItemID() As Long
        Get
            Return _defaultEntityItemID
        End Get
        Set(ByVal value As Long)
            ' For a value type, CObj always returns a boxed, non-Nothing object, so the first and
            ' third clauses are never true and the test reduces to Not old.Equals(value). For
            ' example, setting 5 when the field already holds 5 skips the write, the cache reset
            ' and the event.
            If (CObj(_defaultEntityItemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _defaultEntityItemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_defaultEntityItemID) IsNot Nothing) Then
                _defaultEntityItemID = value
                ' The cache is cleared before OnPropertyChanged runs, so anything that reads Items
                ' during that call sees the new value. A new setter must also clear _items, or
                ' Items keeps returning old values.
                _items = Nothing
                OnPropertyChanged("DefaultEntityItemID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ItemID is one of the three fields CopyImportValues writes directly, bypassing this setter.
    ''' Like DefaultEntityItemID, it starts at 0, while Empty and the loaders use Long.MinValue.
    ''' </summary>
    Public Overridable Property ItemID() As Long
        Get
            Return _itemID
        End Get
        Set(ByVal value As Long)
            If (CObj(_itemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _itemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_itemID) IsNot Nothing) Then
                _itemID = value
                _items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Decimal.Equals compares numeric value and ignores scale, so changing 1.0 to 1.00 counts as
    ''' no change and raises no event. The field starts at 0, while Empty and the loaders use
    ''' Decimal.MinValue.
    ''' </summary>
    Public Overridable Property InventoryUnitCost() As Decimal
        Get
            Return _inventoryUnitCost
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_inventoryUnitCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _inventoryUnitCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_inventoryUnitCost) IsNot Nothing) Then
                _inventoryUnitCost = value
                _items = Nothing
                OnPropertyChanged("InventoryUnitCost")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The unit text is stored exactly as given; no trimming or case folding happens here, so
    ''' whatever the caller passes is what Items and PropertyChanged listeners see.
    ''' </summary>
    Public Overridable Property PurchaseUnit() As String
        Get
            Return _purchaseUnit
        End Get
        Set(ByVal value As String)
            ' This is a real null-aware test: Nothing to text, text to different text, and text to
            ' Nothing all count as changes. String.Equals is ordinal and case-sensitive, so "abc"
            ' to "ABC" counts as a change and raises an event.
            If (_purchaseUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _purchaseUnit.Equals(value)) OrElse (value Is Nothing AndAlso _purchaseUnit IsNot Nothing) Then
                _purchaseUnit = value
                _items = Nothing
                OnPropertyChanged("PurchaseUnit")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Booleans compare by value, so setting False on a fresh instance raises nothing, while
    ''' setting True raises exactly one event.
    ''' </summary>
    Public Overridable Property EasyOrderFlag() As Boolean
        Get
            Return _easyOrderFlag
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_easyOrderFlag) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _easyOrderFlag.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_easyOrderFlag) IsNot Nothing) Then
                _easyOrderFlag = value
                _items = Nothing
                OnPropertyChanged("EasyOrderFlag")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The stocktake units are numbered 1, 2 and 4 in this class. Each has its own independent
    ''' null-aware setter, and setting one never touches the others.
    ''' </summary>
    Public Overridable Property StocktakeUnit1() As String
        Get
            Return _stocktakeUnit1
        End Get
        Set(ByVal value As String)
            If (_stocktakeUnit1 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _stocktakeUnit1.Equals(value)) OrElse (value Is Nothing AndAlso _stocktakeUnit1 IsNot Nothing) Then
                _stocktakeUnit1 = value
                _items = Nothing
                OnPropertyChanged("StocktakeUnit1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same test as StocktakeUnit1. Both loaders pass Nothing as the third argument,
    ''' matching the field's starting value.
    ''' </summary>
    Public Overridable Property StocktakeUnit2() As String
        Get
            Return _stocktakeUnit2
        End Get
        Set(ByVal value As String)
            If (_stocktakeUnit2 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _stocktakeUnit2.Equals(value)) OrElse (value Is Nothing AndAlso _stocktakeUnit2 IsNot Nothing) Then
                _stocktakeUnit2 = value
                _items = Nothing
                OnPropertyChanged("StocktakeUnit2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this to Nothing from a text value takes the third clause of the test, which clears
    ''' the field, resets the cache and raises the event.
    ''' </summary>
    Public Overridable Property StocktakeUnit4() As String
        Get
            Return _stocktakeUnit4
        End Get
        Set(ByVal value As String)
            If (_stocktakeUnit4 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _stocktakeUnit4.Equals(value)) OrElse (value Is Nothing AndAlso _stocktakeUnit4 IsNot Nothing) Then
                _stocktakeUnit4 = value
                _items = Nothing
                OnPropertyChanged("StocktakeUnit4")
            End If
        End Set
    End Property

    ''' <summary>
    ''' CopyImportValues writes _inUse directly, so an import never raises this property's event,
    ''' even when the value flips.
    ''' </summary>
    Public Overridable Property InUse() As Boolean
        Get
            Return _inUse
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_inUse) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _inUse.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_inUse) IsNot Nothing) Then
                _inUse = value
                _items = Nothing
                OnPropertyChanged("InUse")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any Integer is accepted, including negatives; 0 is the starting value, Empty's value and the
    ''' loaders' third argument.
    ''' </summary>
    Public Overridable Property PerformStockCount() As Integer
        Get
            Return _performStockCount
        End Get
        Set(ByVal value As Integer)
            If (CObj(_performStockCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _performStockCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_performStockCount) IsNot Nothing) Then
                _performStockCount = value
                _items = Nothing
                OnPropertyChanged("PerformStockCount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts at 0 on a fresh instance, but is Long.MinValue on Empty and in the loaders' third
    ''' argument. Code that compares against one of these will not match the other.
    ''' </summary>
    Public Overridable Property CountType() As Long
        Get
            Return _countType
        End Get
        Set(ByVal value As Long)
            If (CObj(_countType) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _countType.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_countType) IsNot Nothing) Then
                _countType = value
                _items = Nothing
                OnPropertyChanged("CountType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Waste is the third field written directly by CopyImportValues, so imported values arrive
    ''' without an event.
    ''' </summary>
    Public Overridable Property Waste() As Boolean
        Get
            Return _waste
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_waste) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _waste.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_waste) IsNot Nothing) Then
                _waste = value
                _items = Nothing
                OnPropertyChanged("Waste")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Short type limits values to -32768 through 32767, and the starting value is the lowest
    ''' of these, which is also what Empty and the loaders use.
    ''' </summary>
    Public Overridable Property ReportingUnitID() As Short
        Get
            Return _reportingUnitID
        End Get
        Set(ByVal value As Short)
            If (CObj(_reportingUnitID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _reportingUnitID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_reportingUnitID) IsNot Nothing) Then
                _reportingUnitID = value
                _items = Nothing
                OnPropertyChanged("ReportingUnitID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Short rather than a Boolean, so any Short value is stored as given; 0 is the starting
    ''' value and the loaders' third argument.
    ''' </summary>
    Public Overridable Property TaxableFlag() As Short
        Get
            Return _taxableFlag
        End Get
        Set(ByVal value As Short)
            If (CObj(_taxableFlag) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _taxableFlag.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_taxableFlag) IsNot Nothing) Then
                _taxableFlag = value
                _items = Nothing
                OnPropertyChanged("TaxableFlag")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored and reported like the other Booleans; no other member in this class reads it.
    ''' </summary>
    Public Overridable Property UpdateEntityItem() As Boolean
        Get
            Return _updateEntityItem
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_updateEntityItem) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _updateEntityItem.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateEntityItem) IsNot Nothing) Then
                _updateEntityItem = value
                _items = Nothing
                OnPropertyChanged("UpdateEntityItem")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Empty assigns True to a field that already holds True, so that assignment raises no event.
    ''' </summary>
    Public Overridable Property Transferable() As Boolean
        Get
            Return _transferable
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_transferable) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _transferable.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transferable) IsNot Nothing) Then
                _transferable = value
                _items = Nothing
                OnPropertyChanged("Transferable")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts at Integer.MinValue, which is also Empty's value, so Empty's assignment here raises
    ''' no event.
    ''' </summary>
    Public Overridable Property OrderCategoryID() As Integer
        Get
            Return _orderCategoryID
        End Get
        Set(ByVal value As Integer)
            If (CObj(_orderCategoryID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _orderCategoryID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_orderCategoryID) IsNot Nothing) Then
                _orderCategoryID = value
                _items = Nothing
                OnPropertyChanged("OrderCategoryID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A plain Boolean defaulting to False; it is independent of PerformStockCount and CountType,
    ''' and no setter here changes one because of another.
    ''' </summary>
    Public Overridable Property AutoStockCount() As Boolean
        Get
            Return _autoStockCount
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_autoStockCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _autoStockCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_autoStockCount) IsNot Nothing) Then
                _autoStockCount = value
                _items = Nothing
                OnPropertyChanged("AutoStockCount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False everywhere: initializer, Empty and both loaders' third arguments.
    ''' </summary>
    Public Overridable Property ZeroLineOnDeliveryFlag() As Boolean
        Get
            Return _zeroLineOnDeliveryFlag
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_zeroLineOnDeliveryFlag) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _zeroLineOnDeliveryFlag.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_zeroLineOnDeliveryFlag) IsNot Nothing) Then
                _zeroLineOnDeliveryFlag = value
                _items = Nothing
                OnPropertyChanged("ZeroLineOnDeliveryFlag")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same Short.MinValue default as ReportingUnitID. The two unit IDs are stored
    ''' separately and never compared here.
    ''' </summary>
    Public Overridable Property ReceiveUnitID() As Short
        Get
            Return _receiveUnitID
        End Get
        Set(ByVal value As Short)
            If (CObj(_receiveUnitID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _receiveUnitID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_receiveUnitID) IsNot Nothing) Then
                _receiveUnitID = value
                _items = Nothing
                OnPropertyChanged("ReceiveUnitID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored like any other Boolean. None of the setters in this class read it before writing
    ''' their own field.
    ''' </summary>
    Public Overridable Property Locked() As Boolean
        Get
            Return _locked
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_locked) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _locked.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_locked) IsNot Nothing) Then
                _locked = value
                _items = Nothing
                OnPropertyChanged("Locked")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts at Short.MinValue. Nothing here links it to TaxableFlag or to the two tax dates.
    ''' </summary>
    Public Overridable Property TaxCodeID() As Short
        Get
            Return _taxCodeID
        End Get
        Set(ByVal value As Short)
            If (CObj(_taxCodeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _taxCodeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_taxCodeID) IsNot Nothing) Then
                _taxCodeID = value
                _items = Nothing
                OnPropertyChanged("TaxCodeID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime.Equals compares ticks only, so two values for the same instant with different Kind
    ''' count as equal and raise no event.
    ''' </summary>
    Public Overridable Property TaxEffectiveFrom() As DateTime
        Get
            Return _taxEffectiveFrom
        End Get
        Set(ByVal value As DateTime)
            If (CObj(_taxEffectiveFrom) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _taxEffectiveFrom.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_taxEffectiveFrom) IsNot Nothing) Then
                _taxEffectiveFrom = value
                _items = Nothing
                OnPropertyChanged("TaxEffectiveFrom")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The two tax dates are set independently and nothing here compares them, so they may be
    ''' assigned in either order.
    ''' </summary>
    Public Overridable Property TaxDiscontinueFrom() As DateTime
        Get
            Return _taxDiscontinueFrom
        End Get
        Set(ByVal value As DateTime)
            If (CObj(_taxDiscontinueFrom) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _taxDiscontinueFrom.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_taxDiscontinueFrom) IsNot Nothing) Then
                _taxDiscontinueFrom = value
                _items = Nothing
                OnPropertyChanged("TaxDiscontinueFrom")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored separately from InventoryUnitCost; setting either one leaves the other unchanged.
    ''' </summary>
    Public Overridable Property ZeroCostItem() As Boolean
        Get
            Return _zeroCostItem
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_zeroCostItem) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _zeroCostItem.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_zeroCostItem) IsNot Nothing) Then
                _zeroCostItem = value
                _items = Nothing
                OnPropertyChanged("ZeroCostItem")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A three-state flag: Nothing, True or False. Empty and the loaders use Nothing, the same as
    ''' the initializer.
    ''' </summary>
    Public Overridable Property DisableCountStkUnit1() As Boolean?
        Get
            Return _disableCountStkUnit1
        End Get
        Set(ByVal value As Boolean?)
            ' Trace of the nullable test: no value to True passes the first clause, and True to
            ' False passes the second. True to Nothing also passes the second, because Nothing
            ' boxes to a null reference and Boolean.Equals on a null returns False. Nothing to
            ' Nothing fails both clauses, so no event is raised.
            If (Not _disableCountStkUnit1.HasValue AndAlso value.HasValue) OrElse (_disableCountStkUnit1.HasValue AndAlso Not _disableCountStkUnit1.Value.Equals(value)) Then
                _disableCountStkUnit1 = value
                _items = Nothing
                OnPropertyChanged("DisableCountStkUnit1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same three-state test as DisableCountStkUnit1. Clearing it back to Nothing raises
    ''' an event just like a True or False change.
    ''' </summary>
    Public Overridable Property DisableCountStkUnit2() As Boolean?
        Get
            Return _disableCountStkUnit2
        End Get
        Set(ByVal value As Boolean?)
            If (Not _disableCountStkUnit2.HasValue AndAlso value.HasValue) OrElse (_disableCountStkUnit2.HasValue AndAlso Not _disableCountStkUnit2.Value.Equals(value)) Then
                _disableCountStkUnit2 = value
                _items = Nothing
                OnPropertyChanged("DisableCountStkUnit2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The inventory-unit flag follows the same three-state rules as the numbered unit flags and is
    ''' stored independently of them.
    ''' </summary>
    Public Overridable Property DisableCountStkInvUnit() As Boolean?
        Get
            Return _disableCountStkInvUnit
        End Get
        Set(ByVal value As Boolean?)
            If (Not _disableCountStkInvUnit.HasValue AndAlso value.HasValue) OrElse (_disableCountStkInvUnit.HasValue AndAlso Not _disableCountStkInvUnit.Value.Equals(value)) Then
                _disableCountStkInvUnit = value
                _items = Nothing
                OnPropertyChanged("DisableCountStkInvUnit")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same three-state test; it is independent of StocktakeUnit4, and setting one never
    ''' touches the other.
    ''' </summary>
    Public Overridable Property DisableCountStkUnit4() As Boolean?
        Get
            Return _disableCountStkUnit4
        End Get
        Set(ByVal value As Boolean?)
            If (Not _disableCountStkUnit4.HasValue AndAlso value.HasValue) OrElse (_disableCountStkUnit4.HasValue AndAlso Not _disableCountStkUnit4.Value.Equals(value)) Then
                _disableCountStkUnit4 = value
                _items = Nothing
                OnPropertyChanged("DisableCountStkUnit4")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing is stored as a separate state from False, both in the field and in the Items value
    ''' for this key.
    ''' </summary>
    Public Overridable Property CanSample() As Boolean?
        Get
            Return _canSample
        End Get
        Set(ByVal value As Boolean?)
            If (Not _canSample.HasValue AndAlso value.HasValue) OrElse (_canSample.HasValue AndAlso Not _canSample.Value.Equals(value)) Then
                _canSample = value
                _items = Nothing
                OnPropertyChanged("CanSample")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same three-state test as the other Boolean? properties; Empty's assignment of
    ''' Nothing on a fresh instance raises no event.
    ''' </summary>
    Public Overridable Property UPTAutoCalc() As Boolean?
        Get
            Return _uPTAutoCalc
        End Get
        Set(ByVal value As Boolean?)
            If (Not _uPTAutoCalc.HasValue AndAlso value.HasValue) OrElse (_uPTAutoCalc.HasValue AndAlso Not _uPTAutoCalc.Value.Equals(value)) Then
                _uPTAutoCalc = value
                _items = Nothing
                OnPropertyChanged("UPTAutoCalc")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same three-state test. Both loaders pass Nothing as the third argument for this
    ''' column, matching the initializer.
    ''' </summary>
    Public Overridable Property SafetyStockAutoCalc() As Boolean?
        Get
            Return _safetyStockAutoCalc
        End Get
        Set(ByVal value As Boolean?)
            If (Not _safetyStockAutoCalc.HasValue AndAlso value.HasValue) OrElse (_safetyStockAutoCalc.HasValue AndAlso Not _safetyStockAutoCalc.Value.Equals(value)) Then
                _safetyStockAutoCalc = value
                _items = Nothing
                OnPropertyChanged("SafetyStockAutoCalc")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A plain Boolean defaulting to False in every source, so only setting True on a fresh
    ''' instance raises an event.
    ''' </summary>
    Public Overridable Property IsSuggestedItem() As Boolean
        Get
            Return _isSuggestedItem
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_isSuggestedItem) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _isSuggestedItem.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_isSuggestedItem) IsNot Nothing) Then
                _isSuggestedItem = value
                _items = Nothing
                OnPropertyChanged("IsSuggestedItem")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of IsSuggestedItem; the two flags are stored and reported separately and may
    ''' both be True.
    ''' </summary>
    Public Overridable Property IsKeyItem() As Boolean
        Get
            Return _isKeyItem
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_isKeyItem) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _isKeyItem.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_isKeyItem) IsNot Nothing) Then
                _isKeyItem = value
                _items = Nothing
                OnPropertyChanged("IsKeyItem")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter stores any Byte; there is no further range check here beyond the type's 0 through
    ''' 255.
    ''' </summary>
    Public Overridable Property ProcessingTime() As Byte
        Get
            Return _processingTime
        End Get
        Set(ByVal value As Byte)
            If (CObj(_processingTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _processingTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_processingTime) IsNot Nothing) Then
                _processingTime = value
                _items = Nothing
                OnPropertyChanged("ProcessingTime")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored separately from ProcessingTime, and neither setter changes the other, so a caller
    ''' must set both to keep them consistent.
    ''' </summary>
    Public Overridable Property UseProcessingTime() As Boolean
        Get
            Return _useProcessingTime
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_useProcessingTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _useProcessingTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_useProcessingTime) IsNot Nothing) Then
                _useProcessingTime = value
                _items = Nothing
                OnPropertyChanged("UseProcessingTime")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Leaves every field at its declared initializer. This differs from Empty for
    ''' DefaultEntityItemID, ItemID, InventoryUnitCost and CountType, which are 0 here and MinValue
    ''' there.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Arguments must follow the field order exactly. Several neighbours share a type (the three
    ''' stocktake Strings, the seven Boolean? values), so a swapped pair compiles without warning.
    ''' No event is raised and _items stays Nothing, so Items is built from these values on first
    ''' read.
    ''' </summary>
    Public Sub New(ByVal defaultEntityItemID As Long, ByVal itemID As Long, ByVal inventoryUnitCost As Decimal, ByVal purchaseUnit As String, ByVal easyOrderFlag As Boolean, ByVal stocktakeUnit1 As String, ByVal stocktakeUnit2 As String, ByVal stocktakeUnit4 As String, ByVal inUse As Boolean, ByVal performStockCount As Integer, ByVal countType As Long, ByVal waste As Boolean, ByVal reportingUnitID As Short, ByVal taxableFlag As Short, ByVal updateEntityItem As Boolean, ByVal transferable As Boolean, ByVal orderCategoryID As Integer, ByVal autoStockCount As Boolean, ByVal zeroLineOnDeliveryFlag As Boolean, ByVal receiveUnitID As Short, ByVal locked As Boolean, ByVal taxCodeID As Short, ByVal taxEffectiveFrom As DateTime, ByVal taxDiscontinueFrom As DateTime, ByVal zeroCostItem As Boolean, ByVal disableCountStkUnit1 As Boolean?, ByVal disableCountStkUnit2 As Boolean?, ByVal disableCountStkInvUnit As Boolean?, ByVal disableCountStkUnit4 As Boolean?, ByVal canSample As Boolean?, ByVal uPTAutoCalc As Boolean?, ByVal safetyStockAutoCalc As Boolean?, ByVal isSuggestedItem As Boolean, ByVal isKeyItem As Boolean, ByVal processingTime As Byte, ByVal useProcessingTime As Boolean)
        _defaultEntityItemID = defaultEntityItemID
        _itemID = itemID
        _inventoryUnitCost = inventoryUnitCost
        _purchaseUnit = purchaseUnit
        _easyOrderFlag = easyOrderFlag
        _stocktakeUnit1 = stocktakeUnit1
        _stocktakeUnit2 = stocktakeUnit2
        _stocktakeUnit4 = stocktakeUnit4
        _inUse = inUse
        _performStockCount = performStockCount
        _countType = countType
        _waste = waste
        _reportingUnitID = reportingUnitID
        _taxableFlag = taxableFlag
        _updateEntityItem = updateEntityItem
        _transferable = transferable
        _orderCategoryID = orderCategoryID
        _autoStockCount = autoStockCount
        _zeroLineOnDeliveryFlag = zeroLineOnDeliveryFlag
        _receiveUnitID = receiveUnitID
        _locked = locked
        _taxCodeID = taxCodeID
        _taxEffectiveFrom = taxEffectiveFrom
        _taxDiscontinueFrom = taxDiscontinueFrom
        _zeroCostItem = zeroCostItem
        _disableCountStkUnit1 = disableCountStkUnit1
        _disableCountStkUnit2 = disableCountStkUnit2
        _disableCountStkInvUnit = disableCountStkInvUnit
        _disableCountStkUnit4 = disableCountStkUnit4
        _canSample = canSample
        _uPTAutoCalc = uPTAutoCalc
        _safetyStockAutoCalc = safetyStockAutoCalc
        _isSuggestedItem = isSuggestedItem
        _isKeyItem = isKeyItem
        _processingTime = processingTime
        _useProcessingTime = useProcessingTime
    End Sub

    ''' <summary>
    ''' Passes True, so the reader is closed once this one row is read. To load several rows from
    ''' one reader, use the two-argument form with closeAfterRead set to False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' No Read call is made in this constructor, so the caller must position the reader on the
    ''' wanted row first.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Each third argument passed to DataHelper equals the value Empty assigns for that field,
        ' not the field initializer. For example, DefaultEntityItemID gets Long.MinValue here,
        ' while New() leaves 0.
        _defaultEntityItemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "DefaultEntityItemID", Long.MinValue)
        _itemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
        _inventoryUnitCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "InventoryUnitCost", Decimal.MinValue)
        _purchaseUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "PurchaseUnit", Nothing)
        _easyOrderFlag = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "EasyOrderFlag", False)
        _stocktakeUnit1 = DataHelper.TryGetValueFromReader(Of String)(reader, "StocktakeUnit1", Nothing)
        _stocktakeUnit2 = DataHelper.TryGetValueFromReader(Of String)(reader, "StocktakeUnit2", Nothing)
        _stocktakeUnit4 = DataHelper.TryGetValueFromReader(Of String)(reader, "StocktakeUnit4", Nothing)
        _inUse = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "InUse", False)
        _performStockCount = DataHelper.TryGetValueFromReader(Of Integer)(reader, "PerformStockCount", 0)
        _countType = DataHelper.TryGetValueFromReader(Of Long)(reader, "CountType", Long.MinValue)
        _waste = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Waste", False)
        _reportingUnitID = DataHelper.TryGetValueFromReader(Of Short)(reader, "ReportingUnitID", Short.MinValue)
        _taxableFlag = DataHelper.TryGetValueFromReader(Of Short)(reader, "TaxableFlag", 0S)
        _updateEntityItem = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "UpdateEntityItem", False)
        _transferable = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Transferable", True)
        _orderCategoryID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "OrderCategoryID", Integer.MinValue)
        _autoStockCount = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "AutoStockCount", False)
        _zeroLineOnDeliveryFlag = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ZeroLineOnDeliveryFlag", False)
        _receiveUnitID = DataHelper.TryGetValueFromReader(Of Short)(reader, "ReceiveUnitID", Short.MinValue)
        _locked = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Locked", False)
        _taxCodeID = DataHelper.TryGetValueFromReader(Of Short)(reader, "TaxCodeID", Short.MinValue)
        _taxEffectiveFrom = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "TaxEffectiveFrom", MxConstants.DATETIME_NULL)
        _taxDiscontinueFrom = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "TaxDiscontinueFrom", MxConstants.DATETIME_NULL)
        _zeroCostItem = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ZeroCostItem", False)
        _disableCountStkUnit1 = DataHelper.TryGetValueFromReader(Of Boolean?)(reader, "DisableCountStkUnit1", Nothing)
        _disableCountStkUnit2 = DataHelper.TryGetValueFromReader(Of Boolean?)(reader, "DisableCountStkUnit2", Nothing)
        _disableCountStkInvUnit = DataHelper.TryGetValueFromReader(Of Boolean?)(reader, "DisableCountStkInvUnit", Nothing)
        _disableCountStkUnit4 = DataHelper.TryGetValueFromReader(Of Boolean?)(reader, "DisableCountStkUnit4", Nothing)
        _canSample = DataHelper.TryGetValueFromReader(Of Boolean?)(reader, "CanSample", Nothing)
        _uPTAutoCalc = DataHelper.TryGetValueFromReader(Of Boolean?)(reader, "UPTAutoCalc", Nothing)
        _safetyStockAutoCalc = DataHelper.TryGetValueFromReader(Of Boolean?)(reader, "SafetyStockAutoCalc", Nothing)
        _isSuggestedItem = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsSuggestedItem", False)
        _isKeyItem = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsKeyItem", False)
        _processingTime = DataHelper.TryGetValueFromReader(Of Byte)(reader, "ProcessingTime", CByte(0))
        _useProcessingTime = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "UseProcessingTime", False)
        ' Closing happens only after every field has been read. If any read throws, this point is
        ' not reached and the reader stays open.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same keys and third arguments as the reader constructor and closes nothing. Items
    ''' returns a Dictionary(Of String, Object) keyed by exactly these names, and that type
    ''' implements IDictionary, so its output can be passed here.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _defaultEntityItemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "DefaultEntityItemID", Long.MinValue)
        _itemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
        _inventoryUnitCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "InventoryUnitCost", Decimal.MinValue)
        _purchaseUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PurchaseUnit", Nothing)
        _easyOrderFlag = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "EasyOrderFlag", False)
        _stocktakeUnit1 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StocktakeUnit1", Nothing)
        _stocktakeUnit2 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StocktakeUnit2", Nothing)
        _stocktakeUnit4 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StocktakeUnit4", Nothing)
        _inUse = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "InUse", False)
        _performStockCount = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PerformStockCount", 0)
        _countType = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "CountType", Long.MinValue)
        _waste = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Waste", False)
        _reportingUnitID = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "ReportingUnitID", Short.MinValue)
        _taxableFlag = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "TaxableFlag", 0S)
        _updateEntityItem = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateEntityItem", False)
        _transferable = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Transferable", True)
        _orderCategoryID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "OrderCategoryID", Integer.MinValue)
        _autoStockCount = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "AutoStockCount", False)
        _zeroLineOnDeliveryFlag = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ZeroLineOnDeliveryFlag", False)
        _receiveUnitID = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "ReceiveUnitID", Short.MinValue)
        _locked = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Locked", False)
        _taxCodeID = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "TaxCodeID", Short.MinValue)
        _taxEffectiveFrom = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "TaxEffectiveFrom", MxConstants.DATETIME_NULL)
        _taxDiscontinueFrom = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "TaxDiscontinueFrom", MxConstants.DATETIME_NULL)
        _zeroCostItem = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ZeroCostItem", False)
        _disableCountStkUnit1 = DataHelper.TryGetValueFromDictionary(Of Boolean?)(dictionary, "DisableCountStkUnit1", Nothing)
        _disableCountStkUnit2 = DataHelper.TryGetValueFromDictionary(Of Boolean?)(dictionary, "DisableCountStkUnit2", Nothing)
        _disableCountStkInvUnit = DataHelper.TryGetValueFromDictionary(Of Boolean?)(dictionary, "DisableCountStkInvUnit", Nothing)
        _disableCountStkUnit4 = DataHelper.TryGetValueFromDictionary(Of Boolean?)(dictionary, "DisableCountStkUnit4", Nothing)
        _canSample = DataHelper.TryGetValueFromDictionary(Of Boolean?)(dictionary, "CanSample", Nothing)
        _uPTAutoCalc = DataHelper.TryGetValueFromDictionary(Of Boolean?)(dictionary, "UPTAutoCalc", Nothing)
        _safetyStockAutoCalc = DataHelper.TryGetValueFromDictionary(Of Boolean?)(dictionary, "SafetyStockAutoCalc", Nothing)
        _isSuggestedItem = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsSuggestedItem", False)
        _isKeyItem = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsKeyItem", False)
        _processingTime = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "ProcessingTime", CByte(0))
        _useProcessingTime = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UseProcessingTime", False)
    End Sub

    ''' <summary>
    ''' Overrides the base member. XmlIgnore keeps XmlSerializer from treating this read-only
    ''' snapshot as serialized data.
    ''' </summary>
    <XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is rebuilt only when _items is Nothing: on a new instance, after a
            ' setter that changed a value, or after CopyImportValues. The positional and loader
            ' constructors leave it Nothing, so the first read reflects their values.
            If _items Is Nothing Then
                ' Keys are added in field order and match the property names. Add throws
                ' ArgumentException on a repeated key, so a new field needs its own distinct key
                ' here.
                _items = New Dictionary(Of String, Object)()
                _items.Add("DefaultEntityItemID", _defaultEntityItemID)
                _items.Add("ItemID", _itemID)
                _items.Add("InventoryUnitCost", _inventoryUnitCost)
                _items.Add("PurchaseUnit", _purchaseUnit)
                _items.Add("EasyOrderFlag", _easyOrderFlag)
                _items.Add("StocktakeUnit1", _stocktakeUnit1)
                _items.Add("StocktakeUnit2", _stocktakeUnit2)
                _items.Add("StocktakeUnit4", _stocktakeUnit4)
                _items.Add("InUse", _inUse)
                _items.Add("PerformStockCount", _performStockCount)
                _items.Add("CountType", _countType)
                _items.Add("Waste", _waste)
                _items.Add("ReportingUnitID", _reportingUnitID)
                _items.Add("TaxableFlag", _taxableFlag)
                _items.Add("UpdateEntityItem", _updateEntityItem)
                _items.Add("Transferable", _transferable)
                _items.Add("OrderCategoryID", _orderCategoryID)
                _items.Add("AutoStockCount", _autoStockCount)
                _items.Add("ZeroLineOnDeliveryFlag", _zeroLineOnDeliveryFlag)
                _items.Add("ReceiveUnitID", _receiveUnitID)
                _items.Add("Locked", _locked)
                _items.Add("TaxCodeID", _taxCodeID)
                _items.Add("TaxEffectiveFrom", _taxEffectiveFrom)
                _items.Add("TaxDiscontinueFrom", _taxDiscontinueFrom)
                _items.Add("ZeroCostItem", _zeroCostItem)
                ' A Boolean? with no value boxes to Nothing and otherwise to a plain Boolean, so
                ' readers of the dictionary still see three states.
                _items.Add("DisableCountStkUnit1", _disableCountStkUnit1)
                _items.Add("DisableCountStkUnit2", _disableCountStkUnit2)
                _items.Add("DisableCountStkInvUnit", _disableCountStkInvUnit)
                _items.Add("DisableCountStkUnit4", _disableCountStkUnit4)
                _items.Add("CanSample", _canSample)
                _items.Add("UPTAutoCalc", _uPTAutoCalc)
                _items.Add("SafetyStockAutoCalc", _safetyStockAutoCalc)
                _items.Add("IsSuggestedItem", _isSuggestedItem)
                _items.Add("IsKeyItem", _isKeyItem)
                _items.Add("ProcessingTime", _processingTime)
                _items.Add("UseProcessingTime", _useProcessingTime)
            End If
            ' The same dictionary object is returned until the cache is cleared. A caller that
            ' edits an entry changes what later readers of Items get, without touching the field
            ' or raising an event.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Builds one shared instance on first access and returns it on every later call, so a change
    ''' made through it is seen by all later callers of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As DefaultStoreItemSettings
        Get
            If _empty Is Nothing Then
                ' Values are assigned through the setters, so OnPropertyChanged runs only where a
                ' value differs from the initializer. DefaultEntityItemID, ItemID,
                ' InventoryUnitCost and CountType each raise one event; the other assignments
                ' raise none.
                _empty = New DefaultStoreItemSettings()
                With _empty
                    .DefaultEntityItemID = Long.MinValue
                    .ItemID = Long.MinValue
                    .InventoryUnitCost = Decimal.MinValue
                    .PurchaseUnit = Nothing
                    .EasyOrderFlag = False
                    .StocktakeUnit1 = Nothing
                    .StocktakeUnit2 = Nothing
                    .StocktakeUnit4 = Nothing
                    .InUse = False
                    .PerformStockCount = 0
                    .CountType = Long.MinValue
                    .Waste = False
                    .ReportingUnitID = Short.MinValue
                    .TaxableFlag = 0
                    .UpdateEntityItem = False
                    .Transferable = True
                    .OrderCategoryID = Integer.MinValue
                    .AutoStockCount = False
                    .ZeroLineOnDeliveryFlag = False
                    .ReceiveUnitID = Short.MinValue
                    .Locked = False
                    .TaxCodeID = Short.MinValue
                    .TaxEffectiveFrom = MxConstants.DATETIME_NULL
                    .TaxDiscontinueFrom = MxConstants.DATETIME_NULL
                    .ZeroCostItem = False
                    .DisableCountStkUnit1 = Nothing
                    .DisableCountStkUnit2 = Nothing
                    .DisableCountStkInvUnit = Nothing
                    .DisableCountStkUnit4 = Nothing
                    .CanSample = Nothing
                    .UPTAutoCalc = Nothing
                    .SafetyStockAutoCalc = Nothing
                    .IsSuggestedItem = False
                    .IsKeyItem = False
                    .ProcessingTime = 0
                    .UseProcessingTime = False
                End With
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on every call by looking up the 36 public properties by name, in the
    ''' same order as Items and the loaders. Type.GetProperty returns Nothing for a name that
    ''' matches no public property, so a renamed property must be renamed in this list too.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection()
        Dim entityType As Type = GetType(DefaultStoreItemSettings)
        properties.Add(entityType.GetProperty("DefaultEntityItemID"))
        properties.Add(entityType.GetProperty("ItemID"))
        properties.Add(entityType.GetProperty("InventoryUnitCost"))
        properties.Add(entityType.GetProperty("PurchaseUnit"))
        properties.Add(entityType.GetProperty("EasyOrderFlag"))
        properties.Add(entityType.GetProperty("StocktakeUnit1"))
        properties.Add(entityType.GetProperty("StocktakeUnit2"))
        properties.Add(entityType.GetProperty("StocktakeUnit4"))
        properties.Add(entityType.GetProperty("InUse"))
        properties.Add(entityType.GetProperty("PerformStockCount"))
        properties.Add(entityType.GetProperty("CountType"))
        properties.Add(entityType.GetProperty("Waste"))
        properties.Add(entityType.GetProperty("ReportingUnitID"))
        properties.Add(entityType.GetProperty("TaxableFlag"))
        properties.Add(entityType.GetProperty("UpdateEntityItem"))
        properties.Add(entityType.GetProperty("Transferable"))
        properties.Add(entityType.GetProperty("OrderCategoryID"))
        properties.Add(entityType.GetProperty("AutoStockCount"))
        properties.Add(entityType.GetProperty("ZeroLineOnDeliveryFlag"))
        properties.Add(entityType.GetProperty("ReceiveUnitID"))
        properties.Add(entityType.GetProperty("Locked"))
        properties.Add(entityType.GetProperty("TaxCodeID"))
        properties.Add(entityType.GetProperty("TaxEffectiveFrom"))
        properties.Add(entityType.GetProperty("TaxDiscontinueFrom"))
        properties.Add(entityType.GetProperty("ZeroCostItem"))
        properties.Add(entityType.GetProperty("DisableCountStkUnit1"))
        properties.Add(entityType.GetProperty("DisableCountStkUnit2"))
        properties.Add(entityType.GetProperty("DisableCountStkInvUnit"))
        properties.Add(entityType.GetProperty("DisableCountStkUnit4"))
        properties.Add(entityType.GetProperty("CanSample"))
        properties.Add(entityType.GetProperty("UPTAutoCalc"))
        properties.Add(entityType.GetProperty("SafetyStockAutoCalc"))
        properties.Add(entityType.GetProperty("IsSuggestedItem"))
        properties.Add(entityType.GetProperty("IsKeyItem"))
        properties.Add(entityType.GetProperty("ProcessingTime"))
        properties.Add(entityType.GetProperty("UseProcessingTime"))
        Return properties
    End Function

    ''' <summary>
    ''' Returns the PropertyInformation list unchanged, also newly built on each call, so reader
    ''' mapping and general property mapping use one set of names.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
End Class
