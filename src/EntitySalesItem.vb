' Holds one sales item's prices, cost breakdown and point-of-sale flags for an entity, and loads
' them from a DataRow, an open IDataReader or an IDictionary, with a fixed default per column.
' Every property setter stores a value only when it differs from the current one, then drops the
' cached Items dictionary and calls OnPropertyChanged. Items rebuilds that name-to-value map on
' its next read, so it always reflects the latest setter calls. Empty hands out one shared
' instance filled with sentinel values, and PropertyInformation lists the same properties, in the
' same order, through reflection.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

''' <summary>
''' Because the type is marked Serializable, binary serialization includes every instance field,
''' including the _items cache.
''' </summary>
<Serializable()> _
Public Class EntitySalesItem
    Inherits EntityBase

    ''' <summary>
    ''' Every property below uses the same setter shape: compare, assign, clear _items, notify. Copy
    ''' all four steps when adding a property, or Items will keep returning the old value.
    ''' </summary>
    Public Overridable Property EntityID As Long
        Get
            Return _entityID
        End Get
        Set(value As Long)

            ' CObj boxes the Long, and a boxed value type is never Nothing, so the first and third
            ' clauses are always False. The test reduces to Not _entityID.Equals(value): setting 5
            ' over 5 does nothing, while setting 6 over 5 stores it and notifies.
            If CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value) OrElse _
                CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing Then
                _entityID = value
                ' Clearing the cache makes the next Items read rebuild the dictionary from the
                ' fields. Without this step, Items would keep the value it captured before this
                ' change.
                _items = Nothing
                ' The assignment and the cache reset come before the notification. A handler that
                ' reads EntityID or Items during the call therefore already sees the new value.
                OnPropertyChanged("EntityID")
            End If

        End Set
    End Property

    ''' <summary>
    ''' Hides the backing field from debugger variable windows, so only the property shows. The same
    ''' attribute sits on every backing field in this class.
    ''' </summary>
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _entityID As Long

    Public Overridable Property SalesItemID As Long
        Get
            Return _salesItemID
        End Get
        Set(value As Long)

            If CObj(_salesItemID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                CObj(value) IsNot Nothing AndAlso Not _salesItemID.Equals(value) OrElse _
                CObj(value) Is Nothing AndAlso CObj(_salesItemID) IsNot Nothing Then
                _salesItemID = value
                _items = Nothing
                OnPropertyChanged("SalesItemID")
            End If

        End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _salesItemID As Long

    ''' <summary>
    ''' All three loaders pass Decimal.MinValue as the default for this price. The cost fields, in
    ''' contrast, get Decimal.Zero, so a missing price and a price of zero can be told apart.
    ''' </summary>
    Public Overridable Property SalesUnitPrice As Decimal
        Get
            Return _salesUnitPrice
        End Get
        Set(value As Decimal)

            ' Decimal.Equals compares numeric value, not scale. If the field holds 1.0 and 1.00 is
            ' assigned, they count as equal: nothing is stored, and the field keeps the 1.0 form.
            If CObj(_salesUnitPrice) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                CObj(value) IsNot Nothing AndAlso Not _salesUnitPrice.Equals(value) OrElse _
                CObj(value) Is Nothing AndAlso CObj(_salesUnitPrice) IsNot Nothing Then
                _salesUnitPrice = value
                _items = Nothing
                OnPropertyChanged("SalesUnitPrice")
            End If

        End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _salesUnitPrice As Decimal

    ''' <summary>
    ''' InUse is an Integer rather than a Boolean. The loaders and Empty use Integer.MinValue as its
    ''' default, so callers cannot assume it holds only 0 or 1.
    ''' </summary>
    Public Overridable Property InUse As Integer
        Get
            Return _inUse
        End Get
        Set(value As Integer)

            If CObj(_inUse) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                CObj(value) IsNot Nothing AndAlso Not _inUse.Equals(value) OrElse _
                CObj(value) Is Nothing AndAlso CObj(_inUse) IsNot Nothing Then
                _inUse = value
                _items = Nothing
                OnPropertyChanged("InUse")
            End If

        End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _inUse As Integer

    ''' <summary>
    ''' GST and Waste follow the Integer pattern of InUse, with Integer.MinValue passed as their
    ''' default by every loader.
    ''' </summary>
    Public Overridable Property GST As Integer
        Get
            Return _gST
        End Get
        Set(value As Integer)

            If CObj(_gST) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                CObj(value) IsNot Nothing AndAlso Not _gST.Equals(value) OrElse _
                CObj(value) Is Nothing AndAlso CObj(_gST) IsNot Nothing Then
                _gST = value
                _items = Nothing
                OnPropertyChanged("GST")
            End If

        End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _gST As Integer

    Public Overridable Property Waste As Integer
        Get
            Return _waste
        End Get
        Set(value As Integer)

            If CObj(_waste) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                CObj(value) IsNot Nothing AndAlso Not _waste.Equals(value) OrElse _
                CObj(value) Is Nothing AndAlso CObj(_waste) IsNot Nothing Then
                _waste = value
                _items = Nothing
                OnPropertyChanged("Waste")
            End If

        End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _waste As Integer

    ''' <summary>
    ''' BaseCost and the cost fields after it are passed Decimal.Zero as their default everywhere. A
    ''' missing cost therefore reads as zero, not as a sentinel.
    ''' </summary>
    Public Overridable Property BaseCost As Decimal
        Get
            Return _baseCost
        End Get
        Set(value As Decimal)

            If CObj(_baseCost) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                CObj(value) IsNot Nothing AndAlso Not _baseCost.Equals(value) OrElse _
                CObj(value) Is Nothing AndAlso CObj(_baseCost) IsNot Nothing Then
                _baseCost = value
                _items = Nothing
                OnPropertyChanged("BaseCost")
            End If

        End Set
    End Property

    ''' <summary>
    ''' The 0.0 literal converts to a Decimal zero, the same value the field would have anyway. This
    ''' is why Empty's BaseCost assignment of Decimal.Zero is treated as no change.
    ''' </summary>
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _baseCost As Decimal = 0.0

    Public Overridable Property PackagingCost As Decimal
        Get
            Return _packagingCost
        End Get
        Set(value As Decimal)

            If CObj(_packagingCost) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                CObj(value) IsNot Nothing AndAlso Not _packagingCost.Equals(value) OrElse _
                CObj(value) Is Nothing AndAlso CObj(_packagingCost) IsNot Nothing Then
                _packagingCost = value
                _items = Nothing
                OnPropertyChanged("PackagingCost")
            End If

        End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _packagingCost As Decimal = 0.0

    Public Overridable Property LabourCost As Decimal
        Get
            Return _labourCost
        End Get
        Set(value As Decimal)

            If CObj(_labourCost) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                CObj(value) IsNot Nothing AndAlso Not _labourCost.Equals(value) OrElse _
                CObj(value) Is Nothing AndAlso CObj(_labourCost) IsNot Nothing Then
                _labourCost = value
                _items = Nothing
                OnPropertyChanged("LabourCost")
            End If

        End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _labourCost As Decimal = 0.0

    Public Overridable Property WastageCost As Decimal
        Get
            Return _wastageCost
        End Get
        Set(value As Decimal)

            If CObj(_wastageCost) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                CObj(value) IsNot Nothing AndAlso Not _wastageCost.Equals(value) OrElse _
                CObj(value) Is Nothing AndAlso CObj(_wastageCost) IsNot Nothing Then
                _wastageCost = value
                _items = Nothing
                OnPropertyChanged("WastageCost")
            End If

        End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _wastageCost As Decimal = 0.0

    ''' <summary>
    ''' SalesUnitCost and InventoryUnitCost are separate stored values. Nothing in this class
    ''' computes them from BaseCost, PackagingCost, LabourCost or WastageCost, so callers must keep
    ''' them consistent themselves.
    ''' </summary>
    Public Overridable Property SalesUnitCost As Decimal
        Get
            Return _salesUnitCost
        End Get
        Set(value As Decimal)

            If CObj(_salesUnitCost) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                CObj(value) IsNot Nothing AndAlso Not _salesUnitCost.Equals(value) OrElse _
                CObj(value) Is Nothing AndAlso CObj(_salesUnitCost) IsNot Nothing Then
                _salesUnitCost = value
                _items = Nothing
                OnPropertyChanged("SalesUnitCost")
            End If

        End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _salesUnitCost As Decimal = 0.0

    Public Overridable Property InventoryUnitCost As Decimal
        Get
            Return _inventoryUnitCost
        End Get
        Set(value As Decimal)

            If CObj(_inventoryUnitCost) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                CObj(value) IsNot Nothing AndAlso Not _inventoryUnitCost.Equals(value) OrElse _
                CObj(value) Is Nothing AndAlso CObj(_inventoryUnitCost) IsNot Nothing Then
                _inventoryUnitCost = value
                _items = Nothing
                OnPropertyChanged("InventoryUnitCost")
            End If

        End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _inventoryUnitCost As Decimal = 0.0

    ''' <summary>
    ''' SalesUnitPrice2 and SalesUnitPrice3 use the Decimal.MinValue default like SalesUnitPrice,
    ''' not the zero default of the cost fields.
    ''' </summary>
    Public Overridable Property SalesUnitPrice2 As Decimal
        Get
            Return _salesUnitPrice2
        End Get
        Set(value As Decimal)

            If CObj(_salesUnitPrice2) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                CObj(value) IsNot Nothing AndAlso Not _salesUnitPrice2.Equals(value) OrElse _
                CObj(value) Is Nothing AndAlso CObj(_salesUnitPrice2) IsNot Nothing Then
                _salesUnitPrice2 = value
                _items = Nothing
                OnPropertyChanged("SalesUnitPrice2")
            End If

        End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _salesUnitPrice2 As Decimal

    Public Overridable Property SalesUnitPrice3 As Decimal
        Get
            Return _salesUnitPrice3
        End Get
        Set(value As Decimal)

            If CObj(_salesUnitPrice3) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                CObj(value) IsNot Nothing AndAlso Not _salesUnitPrice3.Equals(value) OrElse _
                CObj(value) Is Nothing AndAlso CObj(_salesUnitPrice3) IsNot Nothing Then
                _salesUnitPrice3 = value
                _items = Nothing
                OnPropertyChanged("SalesUnitPrice3")
            End If

        End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _salesUnitPrice3 As Decimal

    ''' <summary>
    ''' The Date properties use MxConstants.DATETIME_NULL as their loader and Empty default. A bare
    ''' New() leaves them at the Date type's own default instead.
    ''' </summary>
    Public Overridable Property LastPriceChange As Date
        Get
            Return _lastPriceChange
        End Get
        Set(value As Date)

            ' Date.Equals compares ticks only and ignores Kind. Assigning the same instant with a
            ' different Kind counts as equal, so nothing is stored and the old Kind remains.
            If CObj(_lastPriceChange) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                CObj(value) IsNot Nothing AndAlso Not _lastPriceChange.Equals(value) OrElse _
                CObj(value) Is Nothing AndAlso CObj(_lastPriceChange) IsNot Nothing Then
                _lastPriceChange = value
                _items = Nothing
                OnPropertyChanged("LastPriceChange")
            End If

        End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _lastPriceChange As Date

    Public Overridable Property ApplyPriceChangeToPOS As Date
        Get
            Return _applyPriceChangeToPOS
        End Get
        Set(value As Date)

            If CObj(_applyPriceChangeToPOS) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                CObj(value) IsNot Nothing AndAlso Not _applyPriceChangeToPOS.Equals(value) OrElse _
                CObj(value) Is Nothing AndAlso CObj(_applyPriceChangeToPOS) IsNot Nothing Then
                _applyPriceChangeToPOS = value
                _items = Nothing
                OnPropertyChanged("ApplyPriceChangeToPOS")
            End If

        End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _applyPriceChangeToPOS As Date

    ''' <summary>
    ''' This String setter has no CObj calls, because a String field can really hold Nothing. All
    ''' three clauses of the guard can therefore apply.
    ''' </summary>
    Public Overridable Property LastPriceChangeUpdatedBy As String
        Get
            Return _lastPriceChangeUpdatedBy
        End Get
        Set(value As String)

            ' Going from Nothing to "x" passes the first clause. Going from "x" to Nothing passes
            ' the third. "x" to "x" passes none. Equals is ordinal and case-sensitive, so "X" over
            ' "x" counts as a change.
            If _lastPriceChangeUpdatedBy Is Nothing AndAlso value IsNot Nothing OrElse _
                value IsNot Nothing AndAlso Not _lastPriceChangeUpdatedBy.Equals(value) OrElse _
                value Is Nothing AndAlso _lastPriceChangeUpdatedBy IsNot Nothing Then
                _lastPriceChangeUpdatedBy = value
                _items = Nothing
                OnPropertyChanged("LastPriceChangeUpdatedBy")
            End If

        End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _lastPriceChangeUpdatedBy As String

    Public Overridable Property POSStatus As String
        Get
            Return _pOSStatus
        End Get
        Set(value As String)

            ' The same String rules apply to POSStatus: a change between Nothing and String.Empty
            ' also counts, so it stores and notifies.
            If _pOSStatus Is Nothing AndAlso value IsNot Nothing OrElse _
                value IsNot Nothing AndAlso Not _pOSStatus.Equals(value) OrElse _
                value Is Nothing AndAlso _pOSStatus IsNot Nothing Then
                _pOSStatus = value
                _items = Nothing
                OnPropertyChanged("POSStatus")
            End If

        End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _pOSStatus As String

    ''' <summary>
    ''' POSSent is an Integer and gets Integer.MinValue as its default in every loader.
    ''' </summary>
    Public Overridable Property POSSent As Integer
        Get
            Return _pOSSent
        End Get
        Set(value As Integer)

            If CObj(_pOSSent) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                CObj(value) IsNot Nothing AndAlso Not _pOSSent.Equals(value) OrElse _
                CObj(value) Is Nothing AndAlso CObj(_pOSSent) IsNot Nothing Then
                _pOSSent = value
                _items = Nothing
                OnPropertyChanged("POSSent")
            End If

        End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _pOSSent As Integer

    ''' <summary>
    ''' PosDepartmentID gets Long.MinValue as its default, like EntityID and SalesItemID.
    ''' </summary>
    Public Overridable Property PosDepartmentID As Long
        Get
            Return _posDepartmentID
        End Get
        Set(value As Long)

            If CObj(_posDepartmentID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                CObj(value) IsNot Nothing AndAlso Not _posDepartmentID.Equals(value) OrElse _
                CObj(value) Is Nothing AndAlso CObj(_posDepartmentID) IsNot Nothing Then
                _posDepartmentID = value
                _items = Nothing
                OnPropertyChanged("PosDepartmentID")
            End If

        End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _posDepartmentID As Long

    ''' <summary>
    ''' CanSample defaults to False in every loader and in Empty. A missing column cannot be told
    ''' apart from a stored False.
    ''' </summary>
    Public Overridable Property CanSample As Boolean
        Get
            Return _canSample
        End Get
        Set(value As Boolean)

            If CObj(_canSample) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                CObj(value) IsNot Nothing AndAlso Not _canSample.Equals(value) OrElse _
                CObj(value) Is Nothing AndAlso CObj(_canSample) IsNot Nothing Then
                _canSample = value
                _items = Nothing
                OnPropertyChanged("CanSample")
            End If

        End Set
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _canSample As Boolean

    ''' <summary>
    ''' Leaves every field at its type default (0, Nothing, False or the default Date), not the
    ''' MinValue sentinels Empty uses. _items starts as Nothing and is built on first read.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Writes the backing fields directly instead of going through the setters. Construction
    ''' therefore raises no OnPropertyChanged calls and skips the equality checks.
    ''' </summary>
    Public Sub New( _
                    entityID As Long, _
                    salesItemID As Long, _
                    salesUnitPrice As Decimal, _
                    inUse As Integer, _
                    gST As Integer, _
                    waste As Integer, _
                    baseCost As Decimal, _
                    packagingCost As Decimal, _
                    labourCost As Decimal, _
                    wastageCost As Decimal, _
                    salesUnitCost As Decimal, _
                    inventoryUnitCost As Decimal, _
                    salesUnitPrice2 As Decimal, _
                    salesUnitPrice3 As Decimal, _
                    lastPriceChange As Date, _
                    applyPriceChangeToPOS As Date, _
                    lastPriceChangeUpdatedBy As String, _
                    pOSStatus As String, _
                    pOSSent As Integer, _
                    posDepartmentID As Long, _
                    canSample As Boolean _
                  )

        _entityID = entityID
        _salesItemID = salesItemID
        _salesUnitPrice = salesUnitPrice
        _inUse = inUse
        _gST = gST
        _waste = waste
        _baseCost = baseCost
        _packagingCost = packagingCost
        _labourCost = labourCost
        _wastageCost = wastageCost
        _salesUnitCost = salesUnitCost
        _inventoryUnitCost = inventoryUnitCost
        _salesUnitPrice2 = salesUnitPrice2
        _salesUnitPrice3 = salesUnitPrice3
        _lastPriceChange = lastPriceChange
        _applyPriceChangeToPOS = applyPriceChangeToPOS
        _lastPriceChangeUpdatedBy = lastPriceChangeUpdatedBy
        _pOSStatus = pOSStatus
        _pOSSent = pOSSent
        _posDepartmentID = posDepartmentID
        _canSample = canSample
    End Sub

    ''' <summary>
    ''' Fills each field with DataHelper.TryGetValueFromRow, naming the column and passing the same
    ''' default that Empty uses. String columns are the exception: they get Nothing here, where
    ''' Empty uses String.Empty.
    ''' </summary>
    Public Sub New(row As DataRow)
        _entityID = DataHelper.TryGetValueFromRow(Of Long)(row, "EntityID", Long.MinValue)
        _salesItemID = DataHelper.TryGetValueFromRow(Of Long)(row, "SalesItemID", Long.MinValue)
        _salesUnitPrice = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesUnitPrice", Decimal.MinValue)
        _inUse = DataHelper.TryGetValueFromRow(Of Integer)(row, "InUse", Integer.MinValue)
        _gST = DataHelper.TryGetValueFromRow(Of Integer)(row, "GST", Integer.MinValue)
        _waste = DataHelper.TryGetValueFromRow(Of Integer)(row, "Waste", Integer.MinValue)
        _baseCost = DataHelper.TryGetValueFromRow(Of Decimal)(row, "BaseCost", Decimal.Zero)
        _packagingCost = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PackagingCost", Decimal.Zero)
        _labourCost = DataHelper.TryGetValueFromRow(Of Decimal)(row, "LabourCost", Decimal.Zero)
        _wastageCost = DataHelper.TryGetValueFromRow(Of Decimal)(row, "WastageCost", Decimal.Zero)
        _salesUnitCost = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesUnitCost", Decimal.Zero)
        _inventoryUnitCost = DataHelper.TryGetValueFromRow(Of Decimal)(row, "InventoryUnitCost", Decimal.Zero)
        _salesUnitPrice2 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesUnitPrice2", Decimal.MinValue)
        _salesUnitPrice3 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesUnitPrice3", Decimal.MinValue)
        ' MxConstants.DATETIME_NULL is the Date default used throughout this class. Compare
        ' against it rather than a literal when testing for an unset date.
        _lastPriceChange = DataHelper.TryGetValueFromRow(Of Date)(row, "LastPriceChange", MxConstants.DATETIME_NULL)
        _applyPriceChangeToPOS = DataHelper.TryGetValueFromRow(Of Date)(row, "ApplyPriceChangeToPOS", MxConstants.DATETIME_NULL)
        _lastPriceChangeUpdatedBy = DataHelper.TryGetValueFromRow(Of String)(row, "LastPriceChangeUpdatedBy", Nothing)
        _pOSStatus = DataHelper.TryGetValueFromRow(Of String)(row, "POSStatus", Nothing)
        _pOSSent = DataHelper.TryGetValueFromRow(Of Integer)(row, "POSSent", Integer.MinValue)
        _posDepartmentID = DataHelper.TryGetValueFromRow(Of Long)(row, "PosDepartmentID", Long.MinValue)
        _canSample = DataHelper.TryGetValueFromRow(Of Boolean)(row, "CanSample", False)
    End Sub

    ''' <summary>
    ''' Delegates with closeAfterRead True, so this overload always closes the reader. The caller
    ''' cannot read further rows from it afterwards.
    ''' </summary>
    Public Sub New(reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' This constructor does not call Read. The caller must position the reader on the wanted
    ''' record before constructing.
    ''' </summary>
    Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
        _entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _salesItemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "SalesItemID", Long.MinValue)
        _salesUnitPrice = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "SalesUnitPrice", Decimal.MinValue)
        _inUse = DataHelper.TryGetValueFromReader(Of Integer)(reader, "InUse", Integer.MinValue)
        _gST = DataHelper.TryGetValueFromReader(Of Integer)(reader, "GST", Integer.MinValue)
        _waste = DataHelper.TryGetValueFromReader(Of Integer)(reader, "Waste", Integer.MinValue)
        _baseCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "BaseCost", Decimal.Zero)
        _packagingCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PackagingCost", Decimal.Zero)
        _labourCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "LabourCost", Decimal.Zero)
        _wastageCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "WastageCost", Decimal.Zero)
        _salesUnitCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "SalesUnitCost", Decimal.Zero)
        _inventoryUnitCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "InventoryUnitCost", Decimal.Zero)
        _salesUnitPrice2 = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "SalesUnitPrice2", Decimal.MinValue)
        _salesUnitPrice3 = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "SalesUnitPrice3", Decimal.MinValue)
        _lastPriceChange = DataHelper.TryGetValueFromReader(Of Date)(reader, "LastPriceChange", MxConstants.DATETIME_NULL)
        _applyPriceChangeToPOS = DataHelper.TryGetValueFromReader(Of Date)(reader, "ApplyPriceChangeToPOS", MxConstants.DATETIME_NULL)
        _lastPriceChangeUpdatedBy = DataHelper.TryGetValueFromReader(Of String)(reader, "LastPriceChangeUpdatedBy", Nothing)
        _pOSStatus = DataHelper.TryGetValueFromReader(Of String)(reader, "POSStatus", Nothing)
        _pOSSent = DataHelper.TryGetValueFromReader(Of Integer)(reader, "POSSent", Integer.MinValue)
        _posDepartmentID = DataHelper.TryGetValueFromReader(Of Long)(reader, "PosDepartmentID", Long.MinValue)
        _canSample = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "CanSample", False)

        ' The reader is closed only after all twenty-one columns have been read. Pass False to
        ' keep reading more records into further instances.
        If closeAfterRead Then
            reader.Close()
        End If

    End Sub

    ''' <summary>
    ''' Reads the same keys as the row and reader constructors. This makes Items, or any dictionary
    ''' with matching keys, usable to rebuild an instance.
    ''' </summary>
    Public Sub New(dictionary As IDictionary)
        _entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _salesItemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemID", Long.MinValue)
        _salesUnitPrice = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesUnitPrice", Decimal.MinValue)
        _inUse = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "InUse", Integer.MinValue)
        _gST = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "GST", Integer.MinValue)
        _waste = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Waste", Integer.MinValue)
        _baseCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "BaseCost", Decimal.Zero)
        _packagingCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PackagingCost", Decimal.Zero)
        _labourCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "LabourCost", Decimal.Zero)
        _wastageCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "WastageCost", Decimal.Zero)
        _salesUnitCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesUnitCost", Decimal.Zero)
        _inventoryUnitCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "InventoryUnitCost", Decimal.Zero)
        _salesUnitPrice2 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesUnitPrice2", Decimal.MinValue)
        _salesUnitPrice3 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesUnitPrice3", Decimal.MinValue)
        _lastPriceChange = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "LastPriceChange", MxConstants.DATETIME_NULL)
        _applyPriceChangeToPOS = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "ApplyPriceChangeToPOS", MxConstants.DATETIME_NULL)
        ' This loader passes String.Empty as the string default, where the row and reader loaders
        ' pass Nothing. The same missing column can therefore give different values depending on
        ' the source.
        _lastPriceChangeUpdatedBy = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LastPriceChangeUpdatedBy", String.Empty)
        _pOSStatus = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "POSStatus", String.Empty)
        _pOSSent = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "POSSent", Integer.MinValue)
        _posDepartmentID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "PosDepartmentID", Long.MinValue)
        _canSample = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "CanSample", False)
    End Sub

    ''' <summary>
    ''' Cache behind Items. Every setter resets it to Nothing, and only the Items getter creates it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' XmlIgnore keeps this derived dictionary out of XML serialization, since it only repeats the
    ''' property values.
    ''' </summary>
    <Xml.Serialization.XmlIgnoreAttribute()>
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built on the first read after construction or after any setter
            ' call. Later reads return the same instance until another change clears it.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Keys match the property names exactly, and Add throws on a duplicate key. Each
                ' key must appear once, and each must stay in step with the loaders' column names.
                _items.Add("EntityID", _entityID)
                _items.Add("SalesItemID", _salesItemID)
                _items.Add("SalesUnitPrice", _salesUnitPrice)
                _items.Add("InUse", _inUse)
                _items.Add("GST", _gST)
                _items.Add("Waste", _waste)
                _items.Add("BaseCost", _baseCost)
                _items.Add("PackagingCost", _packagingCost)
                _items.Add("LabourCost", _labourCost)
                _items.Add("WastageCost", _wastageCost)
                _items.Add("SalesUnitCost", _salesUnitCost)
                _items.Add("InventoryUnitCost", _inventoryUnitCost)
                _items.Add("SalesUnitPrice2", _salesUnitPrice2)
                _items.Add("SalesUnitPrice3", _salesUnitPrice3)
                _items.Add("LastPriceChange", _lastPriceChange)
                _items.Add("ApplyPriceChangeToPOS", _applyPriceChangeToPOS)
                _items.Add("LastPriceChangeUpdatedBy", _lastPriceChangeUpdatedBy)
                _items.Add("POSStatus", _pOSStatus)
                _items.Add("POSSent", _pOSSent)
                _items.Add("PosDepartmentID", _posDepartmentID)
                _items.Add("CanSample", _canSample)
            End If

            ' Returns the cached instance itself, not a copy. Edits a caller makes to it last
            ' until the next setter call discards it.
            Return _items
        End Get
    End Property

    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private Shared _empty As EntitySalesItem
    ''' <summary>
    ''' Lazily creates one shared instance on first access and returns that same instance on every
    ''' later call.
    ''' </summary>
    Public Shared ReadOnly Property Empty As EntitySalesItem
        Get
            If _empty Is Nothing Then
                ' The instance is filled through its setters, so each field that differs from its
                ' type default is stored and notified, on an object nobody observes yet.
                Dim emptyInstance As New EntitySalesItem()

                With emptyInstance
                    .EntityID = Long.MinValue
                    .SalesItemID = Long.MinValue
                    .SalesUnitPrice = Decimal.MinValue
                    .InUse = Integer.MinValue
                    .GST = Integer.MinValue
                    .Waste = Integer.MinValue
                    ' BaseCost and the other cost fields already start at zero, so these
                    ' assignments fail the equality check and change nothing.
                    .BaseCost = Decimal.Zero
                    .PackagingCost = Decimal.Zero
                    .LabourCost = Decimal.Zero
                    .WastageCost = Decimal.Zero
                    .SalesUnitCost = Decimal.Zero
                    .InventoryUnitCost = Decimal.Zero
                    .SalesUnitPrice2 = Decimal.MinValue
                    .SalesUnitPrice3 = Decimal.MinValue
                    .LastPriceChange = MxConstants.DATETIME_NULL
                    .ApplyPriceChangeToPOS = MxConstants.DATETIME_NULL
                    ' The two strings start as Nothing, so String.Empty counts as a change and is
                    ' stored, unlike the Nothing the row and reader loaders use.
                    .LastPriceChangeUpdatedBy = String.Empty
                    .POSStatus = String.Empty
                    .POSSent = Integer.MinValue
                    .PosDepartmentID = Long.MinValue
                    .CanSample = False

                End With
                ' _empty is assigned only after every property is set. Other callers never see a
                ' partly filled instance through this field.
                _empty = emptyInstance

            End If

            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on each call. It holds the PropertyInfo of the twenty-one data
    ''' properties, in the same order as Items and the constructors.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propInfo As PropertyInfoCollection = New PropertyInfoCollection()
        Dim entityType As Type = GetType(EntitySalesItem)
        ' Type.GetProperty returns Nothing for a name it cannot find. A renamed property would put
        ' Nothing into the collection without raising an error.
        propInfo.Add(entityType.GetProperty("EntityID"))
        propInfo.Add(entityType.GetProperty("SalesItemID"))
        propInfo.Add(entityType.GetProperty("SalesUnitPrice"))
        propInfo.Add(entityType.GetProperty("InUse"))
        propInfo.Add(entityType.GetProperty("GST"))
        propInfo.Add(entityType.GetProperty("Waste"))
        propInfo.Add(entityType.GetProperty("BaseCost"))
        propInfo.Add(entityType.GetProperty("PackagingCost"))
        propInfo.Add(entityType.GetProperty("LabourCost"))
        propInfo.Add(entityType.GetProperty("WastageCost"))
        propInfo.Add(entityType.GetProperty("SalesUnitCost"))
        propInfo.Add(entityType.GetProperty("InventoryUnitCost"))
        propInfo.Add(entityType.GetProperty("SalesUnitPrice2"))
        propInfo.Add(entityType.GetProperty("SalesUnitPrice3"))
        propInfo.Add(entityType.GetProperty("LastPriceChange"))
        propInfo.Add(entityType.GetProperty("ApplyPriceChangeToPOS"))
        propInfo.Add(entityType.GetProperty("LastPriceChangeUpdatedBy"))
        propInfo.Add(entityType.GetProperty("POSStatus"))
        propInfo.Add(entityType.GetProperty("POSSent"))
        propInfo.Add(entityType.GetProperty("PosDepartmentID"))
        propInfo.Add(entityType.GetProperty("CanSample"))
        Return propInfo
    End Function

    ''' <summary>
    ''' Returns exactly the same list as PropertyInformation, because the reader constructor reads
    ''' the same columns as the other loaders.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function


End Class
