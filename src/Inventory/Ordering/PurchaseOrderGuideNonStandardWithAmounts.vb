' Represents one row of purchase-order-guide data for a single item at a location. It holds text
' fields, numeric quantities, a safety-stock unit code and a set of Boolean show flags. An
' instance is filled in one of three ways: through the full constructor, from the current row of
' an IDataReader, or from an IDictionary; the reader and dictionary paths look up each value under
' the same name its property uses. Every property setter compares the new value with the stored
' one, and only on a real change does it store the value, discard the cached Items dictionary and
' raise OnPropertyChanged. Items rebuilds that name-to-value dictionary lazily from the fields,
' while Empty supplies a shared blank instance and PropertyInformation the reflected list of the
' 29 data properties.
#Region " Namespaces "

Imports System.Data
Imports RENVATEC
Imports RENVATEC.Utilities
Imports System.Reflection
Imports Brinofen.Common
Imports Brinofen.Common.Data
Imports Brinofen.Common.Requests
Imports Brinofen.Common.Domain
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Web.Services
Imports System.Xml.Schema

#End Region

Namespace Inventory.Ordering

    ''' <summary>
    ''' Marked Serializable, so binary serialization copies every private field, including the
    ''' cached _items dictionary when it has been built; OnPropertyChanged and the Items member
    ''' overridden here come from EntityBase.
    ''' </summary>
    <Serializable()> _
    Public Class PurchaseOrderGuideNonStandardWithAmounts
        Inherits EntityBase

#Region " Generated Properties "

        ''' <summary>
        ''' Backing fields for the properties below, hidden from the debugger's variable view so
        ''' each value shows once, through its property; the constructors write these fields
        ''' directly, bypassing the setters' change checks and notifications.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entity As String

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _headerTitle As String

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemCode As String

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _description As String

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _purchaseUnit As String

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _location As String

        ''' <summary>
        ''' Numeric fields hold their type's minimum (Long.MinValue, Integer.MinValue or
        ''' Double.MinValue) when a reader or dictionary supplies no value, and Empty uses the same
        ''' minimums; only an instance made with the parameterless constructor starts at zero
        ''' instead.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityLocationID As Long

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _locationSortOrder As Integer

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _travelPath As Integer

        ''' <summary>
        ''' Quantities are stored as Double exactly as given; nothing in this class rounds or
        ''' validates them, so negative or fractional amounts pass through unchanged.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _onHandAmount As Double

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _onOrderAmount As Double

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _lastOrderAmount As Double

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _projectedAmount As Double

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _buildToLevelQty As Double

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _usage As Double

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _safetyStock As Double

        ''' <summary>
        ''' Integer code that SafetyStockUnitDesc casts to EntityItem.EntityItemSafetyStock, with 0
        ''' mapped to an empty description.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _safetyStockUnit As Integer

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _uPTQuantity As Double

        ''' <summary>
        ''' Show flags default to False whenever a reader or dictionary does not supply them, and
        ''' Empty leaves them at False as well.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _showPurchaseUnit As Boolean

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _showBuildToLevelQty As Boolean

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _showOnHandQty As Boolean

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _showOnOrderQty As Boolean

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _showCount As Boolean

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _showLastOrder As Boolean

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _showOrderAmount As Boolean

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _showUsageQty As Boolean

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _showProjectedQty As Boolean

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _showSafetyStock As Boolean

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _showUPTQuantity As Boolean

#End Region

#Region " Properties "

        ''' <summary>
        ''' Turns the SafetyStockUnit code into display text through the enum's description,
        ''' returning an empty string for 0 or when the lookup throws ArgumentException or
        ''' OverflowException. Integer.MinValue, which the reader and dictionary constructors store
        ''' for a missing unit, is not 0, so it goes on to the enum lookup rather than taking the
        ''' early return.
        ''' </summary>
        Public ReadOnly Property SafetyStockUnitDesc() As String
            Get
                Dim unitDescription As String

                ' Zero short-circuits before any enum work and yields String.Empty without calling
                ' EnumUtils.
                If Me.SafetyStockUnit = 0 Then
                    Return String.Empty
                End If

                Try
                    ' CType from Integer to an enum does not check that the value is a defined
                    ' member, so an undefined code still reaches GetDescription; if the enum's
                    ' underlying type is narrower than Integer, the conversion itself can raise
                    ' OverflowException. The two catches turn either failure into an empty
                    ' description, so the getter does not throw.
                    unitDescription = EnumUtils(Of EntityItem.EntityItemSafetyStock).GetDescription(CType(Me.SafetyStockUnit, EntityItem.EntityItemSafetyStock))
                Catch e As ArgumentException
                    ' Example: a code the description lookup rejects with ArgumentException gives
                    ' "" here, the same result as a code of 0.
                    unitDescription = String.Empty
                Catch e As OverflowException
                    unitDescription = String.Empty
                End Try

                ' Only the three paths above reach this point: a description from the lookup, or
                ' String.Empty from one of the catches.
                Return unitDescription
            End Get
        End Property

        ''' <summary>
        ''' The string setters treat Nothing and any string as different values and compare two
        ''' strings with String.Equals, which is ordinal and case-sensitive, so a change in letter
        ''' case alone counts as a change.
        ''' </summary>
        Public Overridable Property Entity() As String
            Get
                Return Me._entity
            End Get
            Set(ByVal value As String)
                ' OrElse short-circuits, so _entity.Equals runs only when _entity is not Nothing.
                ' Trace: Nothing to "A" makes the first clause true; "A" to "B" makes the second
                ' true; "A" to Nothing makes the third true. When both are Nothing, or both are
                ' "A", every clause is false, so nothing is stored and no event is raised.
                If (Me._entity Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._entity.Equals(value)) OrElse (value Is Nothing AndAlso Me._entity IsNot Nothing) Then
                    Me._entity = value
                    ' The cache is cleared before the event is raised, so a handler that reads
                    ' Items during the notification gets a dictionary rebuilt with the new value.
                    Me._items = Nothing
                    ' The event carries the property name as a literal, and it must match the
                    ' property's real name for anything listening by name to recognise the change.
                    Me.OnPropertyChanged("Entity")
                End If
            End Set
        End Property

        Public Overridable Property HeaderTitle() As String
            Get
                Return Me._headerTitle
            End Get
            Set(ByVal value As String)
                If (Me._headerTitle Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._headerTitle.Equals(value)) OrElse (value Is Nothing AndAlso Me._headerTitle IsNot Nothing) Then
                    Me._headerTitle = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("HeaderTitle")
                End If
            End Set
        End Property

        Public Overridable Property ItemCode() As String
            Get
                Return Me._itemCode
            End Get
            Set(ByVal value As String)
                If (Me._itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._itemCode.Equals(value)) OrElse (value Is Nothing AndAlso Me._itemCode IsNot Nothing) Then
                    Me._itemCode = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("ItemCode")
                End If
            End Set
        End Property

        Public Overridable Property Description() As String
            Get
                Return Me._description
            End Get
            Set(ByVal value As String)
                If (Me._description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._description.Equals(value)) OrElse (value Is Nothing AndAlso Me._description IsNot Nothing) Then
                    Me._description = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("Description")
                End If
            End Set
        End Property

        Public Overridable Property PurchaseUnit() As String
            Get
                Return Me._purchaseUnit
            End Get
            Set(ByVal value As String)
                If (Me._purchaseUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._purchaseUnit.Equals(value)) OrElse (value Is Nothing AndAlso Me._purchaseUnit IsNot Nothing) Then
                    Me._purchaseUnit = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("PurchaseUnit")
                End If
            End Set
        End Property

        Public Overridable Property Location() As String
            Get
                Return Me._location
            End Get
            Set(ByVal value As String)
                If (Me._location Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._location.Equals(value)) OrElse (value Is Nothing AndAlso Me._location IsNot Nothing) Then
                    Me._location = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("Location")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Value-type properties compare with the type's own Equals on the stored field, so
        ''' assigning the current value again is a no-op with no cache clear and no event.
        ''' </summary>
        Public Overridable Property EntityLocationID() As Long
            Get
                Return Me._entityLocationID
            End Get
            Set(ByVal value As Long)
                ' Example: setting EntityLocationID to 5 while it holds 5 does nothing; setting it
                ' to 6 stores 6, clears Items and raises "EntityLocationID".
                If Not Me._entityLocationID.Equals(value) Then
                    Me._entityLocationID = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("EntityLocationID")
                End If
            End Set
        End Property

        Public Overridable Property LocationSortOrder() As Integer
            Get
                Return Me._locationSortOrder
            End Get
            Set(ByVal value As Integer)
                If Not Me._locationSortOrder.Equals(value) Then
                    Me._locationSortOrder = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("LocationSortOrder")
                End If
            End Set
        End Property

        Public Overridable Property TravelPath() As Integer
            Get
                Return Me._travelPath
            End Get
            Set(ByVal value As Integer)
                If Not Me._travelPath.Equals(value) Then
                    Me._travelPath = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("TravelPath")
                End If
            End Set
        End Property

        Public Overridable Property OnHandAmount() As Double
            Get
                Return Me._onHandAmount
            End Get
            Set(ByVal value As Double)
                ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so neither of
                ' those reassignments counts as a change.
                If Not Me._onHandAmount.Equals(value) Then
                    Me._onHandAmount = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("OnHandAmount")
                End If
            End Set
        End Property

        Public Overridable Property OnOrderAmount() As Double
            Get
                Return Me._onOrderAmount
            End Get
            Set(ByVal value As Double)
                If Not Me._onOrderAmount.Equals(value) Then
                    Me._onOrderAmount = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("OnOrderAmount")
                End If
            End Set
        End Property

        Public Overridable Property LastOrderAmount() As Double
            Get
                Return Me._lastOrderAmount
            End Get
            Set(ByVal value As Double)
                If Not Me._lastOrderAmount.Equals(value) Then
                    Me._lastOrderAmount = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("LastOrderAmount")
                End If
            End Set
        End Property

        Public Overridable Property ProjectedAmount() As Double
            Get
                Return Me._projectedAmount
            End Get
            Set(ByVal value As Double)
                If Not Me._projectedAmount.Equals(value) Then
                    Me._projectedAmount = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("ProjectedAmount")
                End If
            End Set
        End Property

        Public Overridable Property BuildToLevelQty() As Double
            Get
                Return Me._buildToLevelQty
            End Get
            Set(ByVal value As Double)
                If Not Me._buildToLevelQty.Equals(value) Then
                    Me._buildToLevelQty = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("BuildToLevelQty")
                End If
            End Set
        End Property

        Public Overridable Property Usage() As Double
            Get
                Return Me._usage
            End Get
            Set(ByVal value As Double)
                If Not Me._usage.Equals(value) Then
                    Me._usage = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("Usage")
                End If
            End Set
        End Property

        Public Overridable Property SafetyStock() As Double
            Get
                Return Me._safetyStock
            End Get
            Set(ByVal value As Double)
                If Not Me._safetyStock.Equals(value) Then
                    Me._safetyStock = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SafetyStock")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Changing this code also changes what SafetyStockUnitDesc returns, but only
        ''' "SafetyStockUnit" is announced; the derived description raises no event of its own.
        ''' </summary>
        Public Overridable Property SafetyStockUnit() As Integer
            Get
                Return Me._safetyStockUnit
            End Get
            Set(ByVal value As Integer)
                If Not Me._safetyStockUnit.Equals(value) Then
                    Me._safetyStockUnit = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SafetyStockUnit")
                End If
            End Set
        End Property

        Public Overridable Property UPTQuantity() As Double
            Get
                Return Me._uPTQuantity
            End Get
            Set(ByVal value As Double)
                If Not Me._uPTQuantity.Equals(value) Then
                    Me._uPTQuantity = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("UPTQuantity")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The show flags use the same change check; Boolean.Equals makes assigning False over
        ''' False a no-op, which is why Empty's Nothing assignments raise no events.
        ''' </summary>
        Public Overridable Property ShowPurchaseUnit() As Boolean
            Get
                Return Me._showPurchaseUnit
            End Get
            Set(ByVal value As Boolean)
                If Not Me._showPurchaseUnit.Equals(value) Then
                    Me._showPurchaseUnit = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("ShowPurchaseUnit")
                End If
            End Set
        End Property

        Public Overridable Property ShowBuildToLevelQty() As Boolean
            Get
                Return Me._showBuildToLevelQty
            End Get
            Set(ByVal value As Boolean)
                If Not Me._showBuildToLevelQty.Equals(value) Then
                    Me._showBuildToLevelQty = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("ShowBuildToLevelQty")
                End If
            End Set
        End Property

        Public Overridable Property ShowOnHandQty() As Boolean
            Get
                Return Me._showOnHandQty
            End Get
            Set(ByVal value As Boolean)
                If Not Me._showOnHandQty.Equals(value) Then
                    Me._showOnHandQty = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("ShowOnHandQty")
                End If
            End Set
        End Property

        Public Overridable Property ShowOnOrderQty() As Boolean
            Get
                Return Me._showOnOrderQty
            End Get
            Set(ByVal value As Boolean)
                If Not Me._showOnOrderQty.Equals(value) Then
                    Me._showOnOrderQty = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("ShowOnOrderQty")
                End If
            End Set
        End Property

        Public Overridable Property ShowCount() As Boolean
            Get
                Return Me._showCount
            End Get
            Set(ByVal value As Boolean)
                If Not Me._showCount.Equals(value) Then
                    Me._showCount = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("ShowCount")
                End If
            End Set
        End Property

        Public Overridable Property ShowLastOrder() As Boolean
            Get
                Return Me._showLastOrder
            End Get
            Set(ByVal value As Boolean)
                If Not Me._showLastOrder.Equals(value) Then
                    Me._showLastOrder = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("ShowLastOrder")
                End If
            End Set
        End Property

        Public Overridable Property ShowOrderAmount() As Boolean
            Get
                Return Me._showOrderAmount
            End Get
            Set(ByVal value As Boolean)
                If Not Me._showOrderAmount.Equals(value) Then
                    Me._showOrderAmount = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("ShowOrderAmount")
                End If
            End Set
        End Property

        Public Overridable Property ShowUsageQty() As Boolean
            Get
                Return Me._showUsageQty
            End Get
            Set(ByVal value As Boolean)
                If Not Me._showUsageQty.Equals(value) Then
                    Me._showUsageQty = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("ShowUsageQty")
                End If
            End Set
        End Property

        Public Overridable Property ShowProjectedQty() As Boolean
            Get
                Return Me._showProjectedQty
            End Get
            Set(ByVal value As Boolean)
                If Not Me._showProjectedQty.Equals(value) Then
                    Me._showProjectedQty = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("ShowProjectedQty")
                End If
            End Set
        End Property

        Public Overridable Property ShowSafetyStock() As Boolean
            Get
                Return Me._showSafetyStock
            End Get
            Set(ByVal value As Boolean)
                If Not Me._showSafetyStock.Equals(value) Then
                    Me._showSafetyStock = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("ShowSafetyStock")
                End If
            End Set
        End Property

        Public Overridable Property ShowUPTQuantity() As Boolean
            Get
                Return Me._showUPTQuantity
            End Get
            Set(ByVal value As Boolean)
                If Not Me._showUPTQuantity.Equals(value) Then
                    Me._showUPTQuantity = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("ShowUPTQuantity")
                End If
            End Set
        End Property
#End Region

#Region " Constructs "

        ''' <summary>
        ''' Leaves every field at its type default: Nothing for strings, 0 for numbers and False for
        ''' flags. Empty starts from this constructor and then assigns its own values through the
        ''' setters.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Copies each argument straight into its field without going through the setters, so no
        ''' PropertyChanged events are raised and Items is first built on its first read. The
        ''' parameter order matches the field order, the Items key order and the PropertyInformation
        ''' order.
        ''' </summary>
        Public Sub New(ByVal entity As String, ByVal headerTitle As String, ByVal itemCode As String, ByVal description As String, ByVal purchaseUnit As String, ByVal location As String, ByVal entityLocationID As Long, ByVal locationSortOrder As Integer, ByVal travelPath As Integer, ByVal onHandAmount As Double, ByVal onOrderAmount As Double, ByVal lastOrderAmount As Double, ByVal projectedAmount As Double, ByVal buildToLevelQty As Double, ByVal usage As Double, ByVal safetyStock As Double, ByVal safetyStockUnit As Integer, ByVal uPTQuantity As Double, ByVal showPurchaseUnit As Boolean, ByVal showBuildToLevelQty As Boolean, ByVal showOnHandQty As Boolean, ByVal showOnOrderQty As Boolean, ByVal showCount As Boolean, ByVal showLastOrder As Boolean, ByVal showOrderAmount As Boolean, ByVal showUsageQty As Boolean, ByVal showProjectedQty As Boolean, ByVal showSafetyStock As Boolean, ByVal showUPTQuantity As Boolean)
            MyBase.New()

            Me._entity = entity
            Me._headerTitle = headerTitle
            Me._itemCode = itemCode
            Me._description = description
            Me._purchaseUnit = purchaseUnit
            Me._location = location
            Me._entityLocationID = entityLocationID
            Me._locationSortOrder = locationSortOrder
            Me._travelPath = travelPath
            Me._onHandAmount = onHandAmount
            Me._onOrderAmount = onOrderAmount
            Me._lastOrderAmount = lastOrderAmount
            Me._projectedAmount = projectedAmount
            Me._buildToLevelQty = buildToLevelQty
            Me._usage = usage
            Me._safetyStock = safetyStock
            Me._safetyStockUnit = safetyStockUnit
            Me._uPTQuantity = uPTQuantity
            Me._showPurchaseUnit = showPurchaseUnit
            Me._showBuildToLevelQty = showBuildToLevelQty
            Me._showOnHandQty = showOnHandQty
            Me._showOnOrderQty = showOnOrderQty
            Me._showCount = showCount
            Me._showLastOrder = showLastOrder
            Me._showOrderAmount = showOrderAmount
            Me._showUsageQty = showUsageQty
            Me._showProjectedQty = showProjectedQty
            Me._showSafetyStock = showSafetyStock
            Me._showUPTQuantity = showUPTQuantity

        End Sub

        ''' <summary>
        ''' Reads the reader's current row and then closes the reader; a caller that reads several
        ''' rows must use the overload with closeAfterRead set to False, because a closed reader
        ''' cannot move to the next row.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Each field is looked up by a column name identical to its property name, with a fallback
        ''' when the column yields nothing: Nothing for strings, the type's MinValue for numbers and
        ''' False for flags. The reader is not advanced here, so it must already be positioned on a
        ''' row.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()

            ' Missing text columns come back as Nothing here, whereas the dictionary constructor
            ' and Empty use String.Empty; the string setters treat those two values as different.
            Me._entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
            Me._headerTitle = DataHelper.TryGetValueFromReader(Of String)(reader, "HeaderTitle", Nothing)
            Me._itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
            Me._description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
            Me._purchaseUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "PurchaseUnit", Nothing)
            Me._location = DataHelper.TryGetValueFromReader(Of String)(reader, "Location", Nothing)
            ' Example: a row without an EntityLocationID value leaves the field at Long.MinValue,
            ' the same value Empty holds.
            Me._entityLocationID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityLocationID", Long.MinValue)
            Me._locationSortOrder = DataHelper.TryGetValueFromReader(Of Integer)(reader, "LocationSortOrder", Integer.MinValue)
            Me._travelPath = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TravelPath", Integer.MinValue)
            Me._onHandAmount = DataHelper.TryGetValueFromReader(Of Double)(reader, "OnHandAmount", Double.MinValue)
            Me._onOrderAmount = DataHelper.TryGetValueFromReader(Of Double)(reader, "OnOrderAmount", Double.MinValue)
            Me._lastOrderAmount = DataHelper.TryGetValueFromReader(Of Double)(reader, "LastOrderAmount", Double.MinValue)
            Me._projectedAmount = DataHelper.TryGetValueFromReader(Of Double)(reader, "ProjectedAmount", Double.MinValue)
            Me._buildToLevelQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "BuildToLevelQty", Double.MinValue)
            Me._usage = DataHelper.TryGetValueFromReader(Of Double)(reader, "Usage", Double.MinValue)
            Me._safetyStock = DataHelper.TryGetValueFromReader(Of Double)(reader, "SafetyStock", Double.MinValue)
            ' A missing SafetyStockUnit becomes Integer.MinValue, not 0, so SafetyStockUnitDesc
            ' tries the enum lookup for it instead of returning early.
            Me._safetyStockUnit = DataHelper.TryGetValueFromReader(Of Integer)(reader, "SafetyStockUnit", Integer.MinValue)
            Me._uPTQuantity = DataHelper.TryGetValueFromReader(Of Double)(reader, "UPTQuantity", Double.MinValue)
            Me._showPurchaseUnit = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowPurchaseUnit", False)
            Me._showBuildToLevelQty = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowBuildToLevelQty", False)
            Me._showOnHandQty = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowOnHandQty", False)
            Me._showOnOrderQty = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowOnOrderQty", False)
            Me._showCount = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowCount", False)
            Me._showLastOrder = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowLastOrder", False)
            Me._showOrderAmount = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowOrderAmount", False)
            Me._showUsageQty = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowUsageQty", False)
            Me._showProjectedQty = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowProjectedQty", False)
            Me._showSafetyStock = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowSafetyStock", False)
            Me._showUPTQuantity = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowUPTQuantity", False)

            ' Closing comes only after every field has been read, because reading from a closed
            ' reader fails.
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Builds the object from a name-keyed dictionary using the same names as the reader
        ''' columns; missing text entries become String.Empty, missing numbers their type's MinValue
        ''' and missing flags False. No events are raised because the fields are set directly.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            MyBase.New()

            ' Example: a dictionary holding only "ItemCode" gives ItemCode that value, Entity
            ' String.Empty, OnHandAmount Double.MinValue and ShowCount False.
            Me._entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
            Me._headerTitle = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "HeaderTitle", String.Empty)
            Me._itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
            Me._description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
            Me._purchaseUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PurchaseUnit", String.Empty)
            Me._location = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Location", String.Empty)
            Me._entityLocationID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityLocationID", Long.MinValue)
            Me._locationSortOrder = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "LocationSortOrder", Integer.MinValue)
            Me._travelPath = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TravelPath", Integer.MinValue)
            Me._onHandAmount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "OnHandAmount", Double.MinValue)
            Me._onOrderAmount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "OnOrderAmount", Double.MinValue)
            Me._lastOrderAmount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "LastOrderAmount", Double.MinValue)
            Me._projectedAmount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ProjectedAmount", Double.MinValue)
            Me._buildToLevelQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "BuildToLevelQty", Double.MinValue)
            Me._usage = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Usage", Double.MinValue)
            Me._safetyStock = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SafetyStock", Double.MinValue)
            Me._safetyStockUnit = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "SafetyStockUnit", Integer.MinValue)
            Me._uPTQuantity = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "UPTQuantity", Double.MinValue)
            Me._showPurchaseUnit = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowPurchaseUnit", False)
            Me._showBuildToLevelQty = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowBuildToLevelQty", False)
            Me._showOnHandQty = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowOnHandQty", False)
            Me._showOnOrderQty = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowOnOrderQty", False)
            Me._showCount = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowCount", False)
            Me._showLastOrder = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowLastOrder", False)
            Me._showOrderAmount = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowOrderAmount", False)
            Me._showUsageQty = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowUsageQty", False)
            Me._showProjectedQty = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowProjectedQty", False)
            Me._showSafetyStock = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowSafetyStock", False)
            Me._showUPTQuantity = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowUPTQuantity", False)

        End Sub

#End Region

#Region " Static Properties "

        ''' <summary>
        ''' Cache mapping property names to boxed values, built on demand by Items and reset to
        ''' Nothing by every setter that actually changes a value.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        ''' <summary>
        ''' XmlIgnore keeps this derived dictionary out of XML serialization, which cannot handle a
        ''' Dictionary of String to Object; the individual properties carry the same data.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Built only on the first read after construction, or after a setter has cleared
                ' it; later reads return the same dictionary until a property changes.
                If Me._items Is Nothing Then
                    Me._items = New Dictionary(Of String, Object)()

                    ' Values are boxed at build time, so editing an entry in the returned
                    ' dictionary does not change the object's fields. The 29 keys are distinct,
                    ' which keeps Dictionary.Add from throwing on a duplicate; a new property
                    ' added here must use a new key.
                    Me._items.Add("Entity", Me._entity)
                    Me._items.Add("HeaderTitle", Me._headerTitle)
                    Me._items.Add("ItemCode", Me._itemCode)
                    Me._items.Add("Description", Me._description)
                    Me._items.Add("PurchaseUnit", Me._purchaseUnit)
                    Me._items.Add("Location", Me._location)
                    Me._items.Add("EntityLocationID", Me._entityLocationID)
                    Me._items.Add("LocationSortOrder", Me._locationSortOrder)
                    Me._items.Add("TravelPath", Me._travelPath)
                    Me._items.Add("OnHandAmount", Me._onHandAmount)
                    Me._items.Add("OnOrderAmount", Me._onOrderAmount)
                    Me._items.Add("LastOrderAmount", Me._lastOrderAmount)
                    Me._items.Add("ProjectedAmount", Me._projectedAmount)
                    Me._items.Add("BuildToLevelQty", Me._buildToLevelQty)
                    Me._items.Add("Usage", Me._usage)
                    Me._items.Add("SafetyStock", Me._safetyStock)
                    Me._items.Add("SafetyStockUnit", Me._safetyStockUnit)
                    Me._items.Add("UPTQuantity", Me._uPTQuantity)
                    Me._items.Add("ShowPurchaseUnit", Me._showPurchaseUnit)
                    Me._items.Add("ShowBuildToLevelQty", Me._showBuildToLevelQty)
                    Me._items.Add("ShowOnHandQty", Me._showOnHandQty)
                    Me._items.Add("ShowOnOrderQty", Me._showOnOrderQty)
                    Me._items.Add("ShowCount", Me._showCount)
                    Me._items.Add("ShowLastOrder", Me._showLastOrder)
                    Me._items.Add("ShowOrderAmount", Me._showOrderAmount)
                    Me._items.Add("ShowUsageQty", Me._showUsageQty)
                    Me._items.Add("ShowProjectedQty", Me._showProjectedQty)
                    Me._items.Add("ShowSafetyStock", Me._showSafetyStock)
                    Me._items.Add("ShowUPTQuantity", Me._showUPTQuantity)
                End If

                ' Callers receive the cached instance itself, so entries a caller adds or removes
                ' are seen by later callers until a property change forces a rebuild.
                Return Me._items
            End Get
        End Property

        ''' <summary>
        ''' Shared across all instances and created the first time Empty is read.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As PurchaseOrderGuideNonStandardWithAmounts

        ''' <summary>
        ''' Returns one shared blank instance whose strings are String.Empty, numbers their type's
        ''' MinValue and flags False. Every read after the first returns the same object, so a
        ''' change made through its setters is seen by every later caller of Empty.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As PurchaseOrderGuideNonStandardWithAmounts
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New PurchaseOrderGuideNonStandardWithAmounts()
                    With emptyInstance
                        ' Unlike the constructors, these assignments go through the setters: each
                        ' string moves from Nothing to String.Empty and each number from 0 to its
                        ' MinValue, so each one clears Items and raises OnPropertyChanged on the
                        ' new instance.
                        .Entity = String.Empty
                        .HeaderTitle = String.Empty
                        .ItemCode = String.Empty
                        .Description = String.Empty
                        .PurchaseUnit = String.Empty
                        .Location = String.Empty
                        .EntityLocationID = Long.MinValue
                        .LocationSortOrder = Integer.MinValue
                        .TravelPath = Integer.MinValue
                        .OnHandAmount = Double.MinValue
                        .OnOrderAmount = Double.MinValue
                        .LastOrderAmount = Double.MinValue
                        .ProjectedAmount = Double.MinValue
                        .BuildToLevelQty = Double.MinValue
                        .Usage = Double.MinValue
                        .SafetyStock = Double.MinValue
                        .SafetyStockUnit = Integer.MinValue
                        .UPTQuantity = Double.MinValue
                        ' Nothing assigned to a Boolean is False, which already equals the field's
                        ' default, so these setters see no change and raise nothing.
                        .ShowPurchaseUnit = Nothing
                        .ShowBuildToLevelQty = Nothing
                        .ShowOnHandQty = Nothing
                        .ShowOnOrderQty = Nothing
                        .ShowCount = Nothing
                        .ShowLastOrder = Nothing
                        .ShowOrderAmount = Nothing
                        .ShowUsageQty = Nothing
                        .ShowProjectedQty = Nothing
                        .ShowSafetyStock = Nothing
                        .ShowUPTQuantity = Nothing
                    End With
                    ' Stored only after every property has been assigned, so the shared field is
                    ' set once, to a fully filled instance.
                    _empty = emptyInstance
                End If

                Return _empty
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Returns reflected PropertyInfo for the 29 data properties, in the same order as the
        ''' constructor parameters and the Items keys; SafetyStockUnitDesc and Items are not
        ''' included. Type.GetProperty returns Nothing for a name it cannot find, so renaming a
        ''' property without updating its string here adds Nothing to the collection rather than
        ''' failing. A new collection is built on every call.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim props As New PropertyInfoCollection()
            Dim t As Type = GetType(PurchaseOrderGuideNonStandardWithAmounts)

            props.Add(t.GetProperty("Entity"))
            props.Add(t.GetProperty("HeaderTitle"))
            props.Add(t.GetProperty("ItemCode"))
            props.Add(t.GetProperty("Description"))
            props.Add(t.GetProperty("PurchaseUnit"))
            props.Add(t.GetProperty("Location"))
            props.Add(t.GetProperty("EntityLocationID"))
            props.Add(t.GetProperty("LocationSortOrder"))
            props.Add(t.GetProperty("TravelPath"))
            props.Add(t.GetProperty("OnHandAmount"))
            props.Add(t.GetProperty("OnOrderAmount"))
            props.Add(t.GetProperty("LastOrderAmount"))
            props.Add(t.GetProperty("ProjectedAmount"))
            props.Add(t.GetProperty("BuildToLevelQty"))
            props.Add(t.GetProperty("Usage"))
            props.Add(t.GetProperty("SafetyStock"))
            props.Add(t.GetProperty("SafetyStockUnit"))
            props.Add(t.GetProperty("UPTQuantity"))
            props.Add(t.GetProperty("ShowPurchaseUnit"))
            props.Add(t.GetProperty("ShowBuildToLevelQty"))
            props.Add(t.GetProperty("ShowOnHandQty"))
            props.Add(t.GetProperty("ShowOnOrderQty"))
            props.Add(t.GetProperty("ShowCount"))
            props.Add(t.GetProperty("ShowLastOrder"))
            props.Add(t.GetProperty("ShowOrderAmount"))
            props.Add(t.GetProperty("ShowUsageQty"))
            props.Add(t.GetProperty("ShowProjectedQty"))
            props.Add(t.GetProperty("ShowSafetyStock"))
            props.Add(t.GetProperty("ShowUPTQuantity"))

            Return props
        End Function

        ''' <summary>
        ''' The reader columns share the property names, so the reader's property list is the same
        ''' as PropertyInformation's; each call still gets its own new collection.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

    End Class
End Namespace
