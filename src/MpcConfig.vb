' Holds one configuration record of 29 values (ids, three-part time settings, minimum quantities,
' four flags, a sort order and a report display mode) and moves it between data sources and
' callers. Instances are filled positionally or from a DataRow, IDataReader or IDictionary through
' DataHelper lookups that fall back to MinValue sentinels, Nothing or String.Empty, or False when
' a value is absent; these constructors write fields directly and raise no notifications. After
' construction, a setter that sees a real change stores it, drops the lazily built Items
' dictionary and raises PropertyChanged, so the next read of Items rebuilds it from current
' fields. Computed properties map the numeric type id and the display byte onto the nested enums,
' a shared Empty instance carries the sentinels, and PropertyInformation lists the properties by
' reflection in the same order as Items.
Imports System.Xml.Serialization
Imports Brinofen

''' <summary>
''' Serializable lets the runtime formatter copy every instance field, and that includes the _items
''' cache along with the 29 data fields.
''' </summary>
<Serializable()> _
Public Class MpcConfig
    Inherits Brinofen.Common.Domain.EntityBase

#Region " Properties "
    ''' <summary>
    ''' The numbering starts at 1 and SalesItem takes 2 implicitly, so there is no member for 0, the
    ''' value a new instance's type id holds before it is set.
    ''' </summary>
    Public Enum MpcConfigItemType
        <RENVATEC.Utilities.EnumDescription("Inventory Item")> InventoryItem = 1
        <RENVATEC.Utilities.EnumDescription("Sales Item")> SalesItem
    End Enum
    ''' <summary>
    ''' The values are stored in the Byte field _reportDisplayType rather than as the enum itself,
    ''' and the EnumDescription texts are what ReportDisplayTypeDesc returns for display.
    ''' </summary>
    Public Enum ReportDisplayTypeEnum
        <RENVATEC.Utilities.EnumDescription("Full")> Full = 0
        <RENVATEC.Utilities.EnumDescription("Build To")> BuildToGuide = 1
        <RENVATEC.Utilities.EnumDescription("Off")> Off = 2
    End Enum

    ''' <summary>
    ''' Every backing field is hidden from the debugger's variable view so only the matching public
    ''' property shows. Each field is also copied into Items under its property's name.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mPCConfigID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mPCConfigTypeID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _divisor As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _holdTime As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _holdTimeDescription As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _holdTimeMins As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _cookTime As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _cookTimeDescription As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _cookTimeMins As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _preparationTime As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _preparationTimeDescription As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _preparationTimeMins As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _projectionInterval As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _projectionIntervalDescription As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _projectionIntervalMins As Integer
    ''' <summary>
    ''' This text field is separate from the numeric _mPCConfigTypeID. Type and the Is… properties
    ''' read only the numeric id, and nothing in this class keeps the two in step.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mPCConfigType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    ''' <summary>
    ''' Stored as an Integer, not a Boolean, and passed through as is. The row, reader and
    ''' dictionary constructors default it to Integer.MinValue when the value is absent, not to 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemEnabled As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _minimumHoldQuantity As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _minimumCookQuantity As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _productionFlag As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _preparationFlag As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _binFlag As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _thawFlag As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sortOrder As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _thawTime As Double
    ''' <summary>
    ''' Holds a ReportDisplayTypeEnum value as a Byte: 0 is Full, 1 BuildToGuide and 2 Off. Zero is
    ''' both the CLR default and the fallback every loading constructor uses, so an unset record
    ''' reads as Full.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reportDisplayType As Byte

    ''' <summary>
    ''' Narrows the Long type id with CInt before the enum cast. CInt raises OverflowException for
    ''' values outside the Integer range, so this getter throws on the Long.MinValue sentinel that
    ''' Empty and the loading constructors use for a missing id. Values inside the range that match
    ''' no member, such as 0 or 3, are cast without error to an unnamed enum value.
    ''' </summary>
    Public ReadOnly Property Type() As MpcConfig.MpcConfigItemType
        Get
            Return CType(CInt(Me.MPCConfigTypeID), MpcConfigItemType)
        End Get
    End Property
    ''' <summary>
    ''' Goes through Type, so it throws in the same overflow case. For an id of 1 it returns True;
    ''' for 2 or any other in-range value it returns False.
    ''' </summary>
    Public ReadOnly Property IsInventoryItem() As Boolean
        Get
            Return Type = MpcConfigItemType.InventoryItem
        End Get
    End Property
    ''' <summary>
    ''' True only for an id of 2. Ids that match neither member make this and IsInventoryItem both
    ''' False, so callers cannot treat the two as complements.
    ''' </summary>
    Public ReadOnly Property IsSalesItem() As Boolean
        Get
            Return Type = MpcConfigItemType.SalesItem
        End Get
    End Property
    ''' <summary>
    ''' Casts the stored byte to ReportDisplayTypeEnum and asks the shared EnumUtils helper for that
    ''' member's EnumDescription text, e.g. a stored 1 becomes BuildToGuide and yields "Build To".
    ''' </summary>
    Public ReadOnly Property ReportDisplayTypeDesc() As String
        Get

            Return RENVATEC.Utilities.EnumUtils(Of ReportDisplayTypeEnum).GetDescription(CType(Me.ReportDisplayType, ReportDisplayTypeEnum))
        End Get
    End Property
    ''' <summary>
    ''' Backing store for the shared Empty instance. It is created on the first read of Empty and
    ''' then reused for the lifetime of the process.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As MpcConfig

    ''' <summary>
    ''' All properties use the same setter pattern: store, clear the Items cache, then raise
    ''' PropertyChanged, and only when the value actually changes.
    ''' </summary>
    Public Overridable Property MPCConfigID() As Long
        Get
            Return _mPCConfigID
        End Get
        Set(ByVal value As Long)
            ' For a Long the boxed CObj values are never Nothing, so the first and third clauses
            ' are always False and the test reduces to Not _mPCConfigID.Equals(value). Setting 5
            ' over 5 changes nothing and raises no event; setting 6 over 5 stores it, clears the
            ' cache and notifies.
            If (CObj(_mPCConfigID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _mPCConfigID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_mPCConfigID) IsNot Nothing) Then
                _mPCConfigID = value
                ' The cache is cleared before the event is raised, so a handler that reads Items
                ' during the event sees the new value.
                _items = Nothing
                OnPropertyChanged("MPCConfigID")
            End If
        End Set
    End Property
    Public Overridable Property MPCConfigTypeID() As Long
        Get
            Return _mPCConfigTypeID
        End Get
        Set(ByVal value As Long)
            ' Changing the type id also changes what Type, IsInventoryItem and IsSalesItem return,
            ' but only the "MPCConfigTypeID" name is raised here, so listeners bound to those
            ' computed properties get no separate notification.
            If (CObj(_mPCConfigTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _mPCConfigTypeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_mPCConfigTypeID) IsNot Nothing) Then
                _mPCConfigTypeID = value
                _items = Nothing
                OnPropertyChanged("MPCConfigTypeID")
            End If
        End Set
    End Property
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
    ''' Any Integer is accepted, including zero and negative numbers; this class does no range
    ''' checking on the value.
    ''' </summary>
    Public Overridable Property Divisor() As Integer
        Get
            Return _divisor
        End Get
        Set(ByVal value As Integer)
            If (CObj(_divisor) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _divisor.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_divisor) IsNot Nothing) Then
                _divisor = value
                _items = Nothing
                OnPropertyChanged("Divisor")
            End If
        End Set
    End Property
    Public Overridable Property HoldTime() As Integer
        Get
            Return _holdTime
        End Get
        Set(ByVal value As Integer)
            If (CObj(_holdTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _holdTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_holdTime) IsNot Nothing) Then
                _holdTime = value
                _items = Nothing
                OnPropertyChanged("HoldTime")
            End If
        End Set
    End Property
    Public Overridable Property HoldTimeDescription() As String
        Get
            Return _holdTimeDescription
        End Get
        Set(ByVal value As String)
            ' For strings all three clauses matter. Nothing to "a" hits the first; "a" to "b" hits
            ' the second, which OrElse reaches only when _holdTimeDescription is not Nothing; "a"
            ' to Nothing hits the third. String.Equals is ordinal and case-sensitive, so "abc" to
            ' "ABC" counts as a change, and "" to Nothing counts too.
            If (_holdTimeDescription Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _holdTimeDescription.Equals(value)) OrElse (value Is Nothing AndAlso _holdTimeDescription IsNot Nothing) Then
                _holdTimeDescription = value
                _items = Nothing
                OnPropertyChanged("HoldTimeDescription")
            End If
        End Set
    End Property
    Public Overridable Property HoldTimeMins() As Integer
        Get
            Return _holdTimeMins
        End Get
        Set(ByVal value As Integer)
            If (CObj(_holdTimeMins) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _holdTimeMins.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_holdTimeMins) IsNot Nothing) Then
                _holdTimeMins = value
                _items = Nothing
                OnPropertyChanged("HoldTimeMins")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same value-type pattern as MPCConfigID. This field and CookTimeMins are stored
    ''' independently, and neither setter updates or checks the other.
    ''' </summary>
    Public Overridable Property CookTime() As Integer
        Get
            Return _cookTime
        End Get
        Set(ByVal value As Integer)
            If (CObj(_cookTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _cookTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_cookTime) IsNot Nothing) Then
                _cookTime = value
                _items = Nothing
                OnPropertyChanged("CookTime")
            End If
        End Set
    End Property
    Public Overridable Property CookTimeDescription() As String
        Get
            Return _cookTimeDescription
        End Get
        Set(ByVal value As String)
            If (_cookTimeDescription Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _cookTimeDescription.Equals(value)) OrElse (value Is Nothing AndAlso _cookTimeDescription IsNot Nothing) Then
                _cookTimeDescription = value
                _items = Nothing
                OnPropertyChanged("CookTimeDescription")
            End If
        End Set
    End Property
    Public Overridable Property CookTimeMins() As Integer
        Get
            Return _cookTimeMins
        End Get
        Set(ByVal value As Integer)
            If (CObj(_cookTimeMins) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _cookTimeMins.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_cookTimeMins) IsNot Nothing) Then
                _cookTimeMins = value
                _items = Nothing
                OnPropertyChanged("CookTimeMins")
            End If
        End Set
    End Property
    Public Overridable Property PreparationTime() As Integer
        Get
            Return _preparationTime
        End Get
        Set(ByVal value As Integer)
            If (CObj(_preparationTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _preparationTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_preparationTime) IsNot Nothing) Then
                _preparationTime = value
                _items = Nothing
                OnPropertyChanged("PreparationTime")
            End If
        End Set
    End Property
    Public Overridable Property PreparationTimeDescription() As String
        Get
            Return _preparationTimeDescription
        End Get
        Set(ByVal value As String)
            If (_preparationTimeDescription Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _preparationTimeDescription.Equals(value)) OrElse (value Is Nothing AndAlso _preparationTimeDescription IsNot Nothing) Then
                _preparationTimeDescription = value
                _items = Nothing
                OnPropertyChanged("PreparationTimeDescription")
            End If
        End Set
    End Property
    Public Overridable Property PreparationTimeMins() As Integer
        Get
            Return _preparationTimeMins
        End Get
        Set(ByVal value As Integer)
            If (CObj(_preparationTimeMins) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _preparationTimeMins.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_preparationTimeMins) IsNot Nothing) Then
                _preparationTimeMins = value
                _items = Nothing
                OnPropertyChanged("PreparationTimeMins")
            End If
        End Set
    End Property
    Public Overridable Property ProjectionInterval() As Integer
        Get
            Return _projectionInterval
        End Get
        Set(ByVal value As Integer)
            If (CObj(_projectionInterval) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _projectionInterval.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_projectionInterval) IsNot Nothing) Then
                _projectionInterval = value
                _items = Nothing
                OnPropertyChanged("ProjectionInterval")
            End If
        End Set
    End Property
    Public Overridable Property ProjectionIntervalDescription() As String
        Get
            Return _projectionIntervalDescription
        End Get
        Set(ByVal value As String)
            If (_projectionIntervalDescription Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _projectionIntervalDescription.Equals(value)) OrElse (value Is Nothing AndAlso _projectionIntervalDescription IsNot Nothing) Then
                _projectionIntervalDescription = value
                _items = Nothing
                OnPropertyChanged("ProjectionIntervalDescription")
            End If
        End Set
    End Property
    Public Overridable Property ProjectionIntervalMins() As Integer
        Get
            Return _projectionIntervalMins
        End Get
        Set(ByVal value As Integer)
            If (CObj(_projectionIntervalMins) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _projectionIntervalMins.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_projectionIntervalMins) IsNot Nothing) Then
                _projectionIntervalMins = value
                _items = Nothing
                OnPropertyChanged("ProjectionIntervalMins")
            End If
        End Set
    End Property
    ''' <summary>
    ''' The description-style string setters all follow HoldTimeDescription's null-aware test, so an
    ''' assignment of Nothing over an empty string raises PropertyChanged.
    ''' </summary>
    Public Overridable Property MPCConfigType() As String
        Get
            Return _mPCConfigType
        End Get
        Set(ByVal value As String)
            If (_mPCConfigType Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _mPCConfigType.Equals(value)) OrElse (value Is Nothing AndAlso _mPCConfigType IsNot Nothing) Then
                _mPCConfigType = value
                _items = Nothing
                OnPropertyChanged("MPCConfigType")
            End If
        End Set
    End Property
    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            If (_description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property
    Public Overridable Property ItemEnabled() As Integer
        Get
            Return _itemEnabled
        End Get
        Set(ByVal value As Integer)
            If (CObj(_itemEnabled) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _itemEnabled.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_itemEnabled) IsNot Nothing) Then
                _itemEnabled = value
                _items = Nothing
                OnPropertyChanged("ItemEnabled")
            End If
        End Set
    End Property
    Public Overridable Property MinimumHoldQuantity() As Double
        Get
            Return _minimumHoldQuantity
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN, so assigning Double.NaN over a stored NaN
            ' is seen as no change and raises no event, even though NaN = NaN with the = operator
            ' is False.
            If (CObj(_minimumHoldQuantity) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _minimumHoldQuantity.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_minimumHoldQuantity) IsNot Nothing) Then
                _minimumHoldQuantity = value
                _items = Nothing
                OnPropertyChanged("MinimumHoldQuantity")
            End If
        End Set
    End Property
    Public Overridable Property MinimumCookQuantity() As Double
        Get
            Return _minimumCookQuantity
        End Get
        Set(ByVal value As Double)
            If (CObj(_minimumCookQuantity) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _minimumCookQuantity.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_minimumCookQuantity) IsNot Nothing) Then
                _minimumCookQuantity = value
                _items = Nothing
                OnPropertyChanged("MinimumCookQuantity")
            End If
        End Set
    End Property
    Public Overridable Property ProductionFlag() As Boolean
        Get
            Return _productionFlag
        End Get
        Set(ByVal value As Boolean)
            ' For the Boolean flags the test reduces to a plain inequality, so only a True/False
            ' flip stores, clears Items and notifies.
            If (CObj(_productionFlag) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _productionFlag.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_productionFlag) IsNot Nothing) Then
                _productionFlag = value
                _items = Nothing
                OnPropertyChanged("ProductionFlag")
            End If
        End Set
    End Property
    Public Overridable Property PreparationFlag() As Boolean
        Get
            Return _preparationFlag
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_preparationFlag) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _preparationFlag.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_preparationFlag) IsNot Nothing) Then
                _preparationFlag = value
                _items = Nothing
                OnPropertyChanged("PreparationFlag")
            End If
        End Set
    End Property
    Public Overridable Property BinFlag() As Boolean
        Get
            Return _binFlag
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_binFlag) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _binFlag.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_binFlag) IsNot Nothing) Then
                _binFlag = value
                _items = Nothing
                OnPropertyChanged("BinFlag")
            End If
        End Set
    End Property
    Public Overridable Property ThawFlag() As Boolean
        Get
            Return _thawFlag
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_thawFlag) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _thawFlag.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_thawFlag) IsNot Nothing) Then
                _thawFlag = value
                _items = Nothing
                OnPropertyChanged("ThawFlag")
            End If
        End Set
    End Property
    Public Overridable Property SortOrder() As Integer
        Get
            Return _sortOrder
        End Get
        Set(ByVal value As Integer)
            If (CObj(_sortOrder) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _sortOrder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sortOrder) IsNot Nothing) Then
                _sortOrder = value
                _items = Nothing
                OnPropertyChanged("SortOrder")
            End If
        End Set
    End Property
    Public Overridable Property ThawTime() As Double
        Get
            Return _thawTime
        End Get
        Set(ByVal value As Double)
            If (CObj(_thawTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _thawTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_thawTime) IsNot Nothing) Then
                _thawTime = value
                _items = Nothing
                OnPropertyChanged("ThawTime")
            End If
        End Set
    End Property
    ''' <summary>
    ''' ReportDisplayTypeDesc depends on this value, but only "ReportDisplayType" is raised, so a
    ''' binding to the description is not told to refresh.
    ''' </summary>
    Public Overridable Property ReportDisplayType() As Byte
        Get
            Return _reportDisplayType
        End Get
        Set(ByVal value As Byte)
            ' Any Byte from 0 to 255 is accepted. Values above 2 are stored as given and later
            ' cast to an enum value that has no named member in ReportDisplayTypeEnum.
            If (CObj(_reportDisplayType) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _reportDisplayType.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_reportDisplayType) IsNot Nothing) Then
                _reportDisplayType = value
                _items = Nothing
                OnPropertyChanged("ReportDisplayType")
            End If
        End Set
    End Property
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Leaves every field at its CLR default (0, 0.0, False, Nothing), which differs from the
    ''' MinValue sentinels Empty uses. A public parameterless constructor is also what
    ''' XmlSerializer, whose XmlIgnore marks Items, needs in order to create instances.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Assigns fields directly, so no setter runs: no PropertyChanged is raised and _items stays
    ''' Nothing until the first read of Items. Arguments are positional, so callers must pass them
    ''' in exactly this field order; two adjacent Integer or String arguments swapped compile
    ''' without error.
    ''' </summary>
    Public Sub New(ByVal mPCConfigID As Long, ByVal mPCConfigTypeID As Long, ByVal itemID As Long, ByVal divisor As Integer, ByVal holdTime As Integer, ByVal holdTimeDescription As String, ByVal holdTimeMins As Integer, ByVal cookTime As Integer, ByVal cookTimeDescription As String, ByVal cookTimeMins As Integer, ByVal preparationTime As Integer, ByVal preparationTimeDescription As String, ByVal preparationTimeMins As Integer, ByVal projectionInterval As Integer, ByVal projectionIntervalDescription As String, ByVal projectionIntervalMins As Integer, ByVal mPCConfigType As String, ByVal description As String, ByVal entityID As Long, ByVal itemEnabled As Integer, ByVal minimumHoldQuantity As Double, ByVal minimumCookQuantity As Double, ByVal productionFlag As Boolean, ByVal preparationFlag As Boolean, ByVal binFlag As Boolean, ByVal thawFlag As Boolean, ByVal sortOrder As Integer, ByVal thawTime As Double, ByVal reportDisplayType As Byte)
        ' VB identifiers are case-insensitive, so Me._MPCConfigID here is the same field declared
        ' as _mPCConfigID, and likewise for every other assignment below.
        Me._MPCConfigID = mPCConfigID
        Me._MPCConfigTypeID = mPCConfigTypeID
        Me._ItemID = itemID
        Me._Divisor = divisor
        Me._HoldTime = holdTime
        Me._HoldTimeDescription = holdTimeDescription
        Me._HoldTimeMins = holdTimeMins
        Me._CookTime = cookTime
        Me._CookTimeDescription = cookTimeDescription
        Me._CookTimeMins = cookTimeMins
        Me._PreparationTime = preparationTime
        Me._PreparationTimeDescription = preparationTimeDescription
        Me._PreparationTimeMins = preparationTimeMins
        Me._ProjectionInterval = projectionInterval
        Me._ProjectionIntervalDescription = projectionIntervalDescription
        Me._ProjectionIntervalMins = projectionIntervalMins
        Me._MPCConfigType = mPCConfigType
        Me._Description = description
        Me._EntityID = entityID
        Me._ItemEnabled = itemEnabled
        Me._MinimumHoldQuantity = minimumHoldQuantity
        Me._MinimumCookQuantity = minimumCookQuantity
        Me._ProductionFlag = productionFlag
        Me._PreparationFlag = preparationFlag
        Me._binFlag = binFlag
        Me._ThawFlag = thawFlag
        Me._SortOrder = sortOrder
        Me._ThawTime = thawTime
        Me._ReportDisplayType = reportDisplayType
    End Sub
    ''' <summary>
    ''' Each column goes through TryGetValueFromRow with a fallback, so a table that lacks a column
    ''' still builds an object. Numeric fields fall back to their type's MinValue, strings to
    ''' Nothing, flags to False and ReportDisplayType to 0.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        Me._MPCConfigID = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "MPCConfigID", Long.MinValue)
        Me._MPCConfigTypeID = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "MPCConfigTypeID", Long.MinValue)
        Me._ItemID = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "ItemID", Long.MinValue)
        Me._Divisor = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "Divisor", Integer.MinValue)
        Me._HoldTime = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "HoldTime", Integer.MinValue)
        ' The explicit (Of String) fixes the result type because the fallback Nothing carries no
        ' type for inference, unlike the MinValue fallbacks on the numeric lines.
        Me._HoldTimeDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "HoldTimeDescription", Nothing)
        Me._HoldTimeMins = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "HoldTimeMins", Integer.MinValue)
        Me._CookTime = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "CookTime", Integer.MinValue)
        Me._CookTimeDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "CookTimeDescription", Nothing)
        Me._CookTimeMins = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "CookTimeMins", Integer.MinValue)
        Me._PreparationTime = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "PreparationTime", Integer.MinValue)
        Me._PreparationTimeDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "PreparationTimeDescription", Nothing)
        Me._PreparationTimeMins = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "PreparationTimeMins", Integer.MinValue)
        Me._ProjectionInterval = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "ProjectionInterval", Integer.MinValue)
        Me._ProjectionIntervalDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "ProjectionIntervalDescription", Nothing)
        Me._ProjectionIntervalMins = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "ProjectionIntervalMins", Integer.MinValue)
        Me._MPCConfigType = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "MPCConfigType", Nothing)
        Me._Description = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "Description", Nothing)
        Me._EntityID = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "EntityID", Long.MinValue)
        Me._ItemEnabled = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "ItemEnabled", Integer.MinValue)
        Me._MinimumHoldQuantity = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "MinimumHoldQuantity", Double.MinValue)
        Me._MinimumCookQuantity = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "MinimumCookQuantity", Double.MinValue)
        ' With False as the fallback, a missing flag column cannot be told apart from a stored
        ' False.
        Me._ProductionFlag = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Boolean)(row, "ProductionFlag", False)
        Me._PreparationFlag = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Boolean)(row, "PreparationFlag", False)
        Me._binFlag = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Boolean)(row, "BinFlag", False)
        Me._ThawFlag = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Boolean)(row, "ThawFlag", False)
        Me._SortOrder = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "SortOrder", Integer.MinValue)
        Me._ThawTime = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "ThawTime", Double.MinValue)
        ' CType(0, Byte) types the fallback as Byte so the call returns a Byte; a plain 0 literal
        ' would be an Integer.
        Me._ReportDisplayType = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "ReportDisplayType", CType(0, Byte))
    End Sub
    ''' <summary>
    ''' Delegates with closeAfterRead set to True, so this form always closes the reader after one
    ''' object is built.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Reads every field through TryGetValueFromReader with the same fallbacks as the DataRow
    ''' constructor: MinValue for numbers, Nothing for strings, False for flags and 0 for
    ''' ReportDisplayType.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Me._MPCConfigID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "MPCConfigID", Long.MinValue)
        Me._MPCConfigTypeID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "MPCConfigTypeID", Long.MinValue)
        Me._ItemID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ItemID", Long.MinValue)
        Me._Divisor = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Divisor", Integer.MinValue)
        Me._HoldTime = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "HoldTime", Integer.MinValue)
        Me._HoldTimeDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "HoldTimeDescription", Nothing)
        Me._HoldTimeMins = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "HoldTimeMins", Integer.MinValue)
        Me._CookTime = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "CookTime", Integer.MinValue)
        Me._CookTimeDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "CookTimeDescription", Nothing)
        Me._CookTimeMins = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "CookTimeMins", Integer.MinValue)
        Me._PreparationTime = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "PreparationTime", Integer.MinValue)
        Me._PreparationTimeDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "PreparationTimeDescription", Nothing)
        Me._PreparationTimeMins = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "PreparationTimeMins", Integer.MinValue)
        Me._ProjectionInterval = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ProjectionInterval", Integer.MinValue)
        Me._ProjectionIntervalDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ProjectionIntervalDescription", Nothing)
        Me._ProjectionIntervalMins = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ProjectionIntervalMins", Integer.MinValue)
        Me._MPCConfigType = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "MPCConfigType", Nothing)
        Me._Description = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        Me._EntityID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        Me._ItemEnabled = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ItemEnabled", Integer.MinValue)
        Me._MinimumHoldQuantity = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "MinimumHoldQuantity", Double.MinValue)
        Me._MinimumCookQuantity = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "MinimumCookQuantity", Double.MinValue)
        Me._ProductionFlag = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ProductionFlag", False)
        Me._PreparationFlag = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "PreparationFlag", False)
        Me._binFlag = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "BinFlag", False)
        Me._ThawFlag = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ThawFlag", False)
        Me._SortOrder = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "SortOrder", Integer.MinValue)
        Me._ThawTime = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ThawTime", Double.MinValue)
        Me._ReportDisplayType = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ReportDisplayType", CType(0, Byte))
        ' IDataReader.Close ends the reader, so no further rows can be read from it afterwards.
        ' Pass False here when one reader is walked to build several objects, and close it once at
        ' the end.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub
    ''' <summary>
    ''' Uses the same MinValue and False fallbacks as the row and reader constructors, but strings
    ''' fall back to String.Empty rather than Nothing. The same missing column therefore yields ""
    ''' when loaded from a dictionary and Nothing when loaded from a row or reader.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me._MPCConfigID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "MPCConfigID", Long.MinValue)
        Me._MPCConfigTypeID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "MPCConfigTypeID", Long.MinValue)
        Me._ItemID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ItemID", Long.MinValue)
        Me._Divisor = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Divisor", Integer.MinValue)
        Me._HoldTime = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "HoldTime", Integer.MinValue)
        Me._HoldTimeDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "HoldTimeDescription", String.Empty)
        Me._HoldTimeMins = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "HoldTimeMins", Integer.MinValue)
        Me._CookTime = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CookTime", Integer.MinValue)
        Me._CookTimeDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CookTimeDescription", String.Empty)
        Me._CookTimeMins = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CookTimeMins", Integer.MinValue)
        Me._PreparationTime = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PreparationTime", Integer.MinValue)
        Me._PreparationTimeDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PreparationTimeDescription", String.Empty)
        Me._PreparationTimeMins = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PreparationTimeMins", Integer.MinValue)
        Me._ProjectionInterval = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ProjectionInterval", Integer.MinValue)
        Me._ProjectionIntervalDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ProjectionIntervalDescription", String.Empty)
        Me._ProjectionIntervalMins = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ProjectionIntervalMins", Integer.MinValue)
        Me._MPCConfigType = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "MPCConfigType", String.Empty)
        Me._Description = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        Me._EntityID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        Me._ItemEnabled = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ItemEnabled", Integer.MinValue)
        Me._MinimumHoldQuantity = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "MinimumHoldQuantity", Double.MinValue)
        Me._MinimumCookQuantity = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "MinimumCookQuantity", Double.MinValue)
        Me._ProductionFlag = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ProductionFlag", False)
        Me._PreparationFlag = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "PreparationFlag", False)
        Me._binFlag = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "BinFlag", False)
        Me._ThawFlag = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ThawFlag", False)
        Me._SortOrder = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "SortOrder", Integer.MinValue)
        Me._ThawTime = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ThawTime", Double.MinValue)
        Me._ReportDisplayType = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ReportDisplayType", CType(0, Byte))
    End Sub
    ''' <summary>
    ''' Cache behind Items. Every property setter sets it to Nothing on a real change, and
    ''' constructors leave it Nothing, so it is only filled on demand.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlIgnore keeps XmlSerializer from writing this derived dictionary; the 29 individual
    ''' properties carry the data instead.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is built only when the cache is empty, so repeated reads cost nothing
            ' until a setter invalidates it.
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                ' Fields are read directly and boxed into Object entries, so the dictionary holds
                ' a snapshot. Editing an entry does not write back to the field, and no setter or
                ' PropertyChanged runs.
                _items.Add("MPCConfigID", _MPCConfigID)
                _items.Add("MPCConfigTypeID", _MPCConfigTypeID)
                _items.Add("ItemID", _ItemID)
                _items.Add("Divisor", _Divisor)
                _items.Add("HoldTime", _HoldTime)
                _items.Add("HoldTimeDescription", _HoldTimeDescription)
                _items.Add("HoldTimeMins", _HoldTimeMins)
                _items.Add("CookTime", _CookTime)
                _items.Add("CookTimeDescription", _CookTimeDescription)
                _items.Add("CookTimeMins", _CookTimeMins)
                _items.Add("PreparationTime", _PreparationTime)
                _items.Add("PreparationTimeDescription", _PreparationTimeDescription)
                _items.Add("PreparationTimeMins", _PreparationTimeMins)
                _items.Add("ProjectionInterval", _ProjectionInterval)
                _items.Add("ProjectionIntervalDescription", _ProjectionIntervalDescription)
                _items.Add("ProjectionIntervalMins", _ProjectionIntervalMins)
                _items.Add("MPCConfigType", _MPCConfigType)
                _items.Add("Description", _Description)
                _items.Add("EntityID", _EntityID)
                _items.Add("ItemEnabled", _ItemEnabled)
                _items.Add("MinimumHoldQuantity", _MinimumHoldQuantity)
                _items.Add("MinimumCookQuantity", _MinimumCookQuantity)
                _items.Add("ProductionFlag", _ProductionFlag)
                _items.Add("PreparationFlag", _PreparationFlag)
                ' The key uses the property name "BinFlag" while the field is _binFlag; keys must
                ' match the property names listed in PropertyInformation.
                _items.Add("BinFlag", _binFlag)
                _items.Add("ThawFlag", _ThawFlag)
                _items.Add("SortOrder", _SortOrder)
                _items.Add("ThawTime", _ThawTime)
                _items.Add("ReportDisplayType", _ReportDisplayType)
            End If
            ' The same dictionary instance is returned on every read until a setter clears _items.
            ' A caller holding an older reference keeps the stale snapshot, since clearing
            ' replaces the reference instead of editing the old dictionary.
            Return _items
        End Get
    End Property
    ''' <summary>
    ''' Returns a shared instance whose numbers are their type's MinValue, whose strings are
    ''' String.Empty, whose flags are False and whose ReportDisplayType is 0. Reading Type on it
    ''' throws, because CInt cannot narrow Long.MinValue.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As MpcConfig
        Get
            ' The instance is built on the first call and kept in _empty, so later calls return
            ' that same object.
            If _empty Is Nothing Then
                Dim emptyInstance As New MpcConfig
                With emptyInstance
                    ' These go through the property setters, not the fields, so each one compares
                    ' against the CLR default. For example Long.MinValue differs from 0, so the
                    ' value is stored and PropertyChanged is raised on the new, not yet shared,
                    ' instance.
                    .MPCConfigID = Long.MinValue
                    .MPCConfigTypeID = Long.MinValue
                    .ItemID = Long.MinValue
                    .Divisor = Integer.MinValue
                    .HoldTime = Integer.MinValue
                    ' String.Empty differs from the starting Nothing, so the null-aware setter
                    ' stores it. Empty's strings are therefore "", matching the dictionary
                    ' constructor rather than the row and reader constructors.
                    .HoldTimeDescription = String.Empty
                    .HoldTimeMins = Integer.MinValue
                    .CookTime = Integer.MinValue
                    .CookTimeDescription = String.Empty
                    .CookTimeMins = Integer.MinValue
                    .PreparationTime = Integer.MinValue
                    .PreparationTimeDescription = String.Empty
                    .PreparationTimeMins = Integer.MinValue
                    .ProjectionInterval = Integer.MinValue
                    .ProjectionIntervalDescription = String.Empty
                    .ProjectionIntervalMins = Integer.MinValue
                    .MPCConfigType = String.Empty
                    .Description = String.Empty
                    .EntityID = Long.MinValue
                    .ItemEnabled = Integer.MinValue
                    .MinimumHoldQuantity = Double.MinValue
                    .MinimumCookQuantity = Double.MinValue
                    ' False equals the field's default, so the setter sees no change, stores
                    ' nothing and raises no event; the field keeps its default False, which is the
                    ' same value.
                    .ProductionFlag = False
                    .PreparationFlag = False
                    .BinFlag = False
                    .ThawFlag = False
                    .SortOrder = Integer.MinValue
                    .ThawTime = Double.MinValue
                    ' 0 also matches the Byte default, so this assignment raises no event either.
                    .ReportDisplayType = CType(0, Byte)
                End With
                ' The fully populated instance is stored only after every property has been
                ' assigned.
                _empty = emptyInstance
            End If

            ' Every caller receives the same object, so a change made to any property of Empty is
            ' seen by every later caller of Empty and raises PropertyChanged on that shared
            ' instance.
            Return _empty
        End Get
    End Property
    ''' <summary>
    ''' Builds a new collection on each call, adding one PropertyInfo per property in the same order
    ''' as the Items keys. Type.GetProperty returns Nothing for a name it cannot find, so a renamed
    ''' property whose string here is not updated adds a Nothing entry instead of failing.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim infoCollection As New RENVATEC.Utilities.PropertyInfoCollection
        ' GetType(MpcConfig) is fixed, so calling this from a derived type still describes only
        ' these 29 properties.
        Dim targetType As System.Type = GetType(MpcConfig)

        infoCollection.Add(targetType.GetProperty("MPCConfigID"))
        infoCollection.Add(targetType.GetProperty("MPCConfigTypeID"))
        infoCollection.Add(targetType.GetProperty("ItemID"))
        infoCollection.Add(targetType.GetProperty("Divisor"))
        infoCollection.Add(targetType.GetProperty("HoldTime"))
        infoCollection.Add(targetType.GetProperty("HoldTimeDescription"))
        infoCollection.Add(targetType.GetProperty("HoldTimeMins"))
        infoCollection.Add(targetType.GetProperty("CookTime"))
        infoCollection.Add(targetType.GetProperty("CookTimeDescription"))
        infoCollection.Add(targetType.GetProperty("CookTimeMins"))
        infoCollection.Add(targetType.GetProperty("PreparationTime"))
        infoCollection.Add(targetType.GetProperty("PreparationTimeDescription"))
        infoCollection.Add(targetType.GetProperty("PreparationTimeMins"))
        infoCollection.Add(targetType.GetProperty("ProjectionInterval"))
        infoCollection.Add(targetType.GetProperty("ProjectionIntervalDescription"))
        infoCollection.Add(targetType.GetProperty("ProjectionIntervalMins"))
        infoCollection.Add(targetType.GetProperty("MPCConfigType"))
        infoCollection.Add(targetType.GetProperty("Description"))
        infoCollection.Add(targetType.GetProperty("EntityID"))
        infoCollection.Add(targetType.GetProperty("ItemEnabled"))
        infoCollection.Add(targetType.GetProperty("MinimumHoldQuantity"))
        infoCollection.Add(targetType.GetProperty("MinimumCookQuantity"))
        infoCollection.Add(targetType.GetProperty("ProductionFlag"))
        infoCollection.Add(targetType.GetProperty("PreparationFlag"))
        infoCollection.Add(targetType.GetProperty("BinFlag"))
        infoCollection.Add(targetType.GetProperty("ThawFlag"))
        infoCollection.Add(targetType.GetProperty("SortOrder"))
        infoCollection.Add(targetType.GetProperty("ThawTime"))
        infoCollection.Add(targetType.GetProperty("ReportDisplayType"))

        Return infoCollection
    End Function
    ''' <summary>
    ''' Returns exactly the same list as PropertyInformation, so reader mapping and general property
    ''' mapping use the same 29 properties in the same order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
