' Holds one action item record as a mutable, serializable entity. Each column has a hidden backing
' field and an Overridable property whose setter acts only when the value really changes: it then
' clears the cached Items dictionary and notifies through the inherited OnPropertyChanged.
' Instances come from four sources. Three of them write the fields directly with no notifications:
' an explicit all-columns constructor, a data reader row, or a key/value dictionary. The fourth is
' a copy of another item, which goes through the setters. Items, Empty and PropertyInformation all
' list the columns in one shared order. Date checks go to an attached DatePattern, which must be
' set before MatchesDate or FindActualDate is called.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

''' <summary>
''' Serializable means binary serialization carries every instance field of this class, including
''' the cached _items dictionary and the attached _pattern, along with the column fields.
''' </summary>
<Serializable()> _
Public Class ActionItem
    Inherits EntityBase


#Region "Properties"
    ''' <summary>
    ''' Each backing field is marked DebuggerBrowsable Never, so debugger variable windows show only
    ''' the public properties. Every column below pairs a hidden field with an Overridable property
    ''' in this same way.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _actionItemID As Integer
    ''' <summary>
    ''' Overridable, so a derived type can replace the accessors. The copy constructor and Empty
    ''' assign through these properties and so run any such override. The reader, dictionary and
    ''' full constructors write _actionItemID directly and bypass it.
    ''' </summary>
    Public Overridable Property ActionItemID As Integer
        Get
            Return _actionItemID
        End Get
        Set(ByVal value As Integer)
            ' AndAlso binds tighter than OrElse, so the test is three cases: old is zero and new
            ' is not; new is non-zero and differs; or new is zero and old is not. For an Integer,
            ' Nothing means 0, so together they fire exactly when old and new differ. For example,
            ' 0 to 5 hits the first case, 5 to 7 the second and 5 to 0 the third. 5 to 5 hits none
            ' and leaves the field, the cache and any listeners untouched.
            If _actionItemID = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _actionItemID.Equals(value)) OrElse value = Nothing AndAlso _actionItemID <> Nothing Then
                _actionItemID = value
                ' Drops the cached Items dictionary so its next read rebuilds it from the fields.
                ' Without this, Items would keep returning the values held before the change.
                ' Every setter in the class clears the cache the same way before notifying.
                _items = Nothing
                ' The field and the cache are updated before this call, so any handler reached
                ' from it reads the new value and a freshly built Items.
                OnPropertyChanged("ActionItemID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _actionTypeID As ActionType
    Public Overridable Property ActionTypeID As ActionType
        Get
            Return _actionTypeID
        End Get
        Set(ByVal value As ActionType)
            ' ActionType has None at 0, so Nothing means None here. None to Order (0 to 2) matches
            ' the first case and Order to None the third. A value outside the declared members is
            ' stored as given, since an enum variable holds any Short.
            If _actionTypeID = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _actionTypeID.Equals(value)) OrElse value = Nothing AndAlso _actionTypeID <> Nothing Then
                _actionTypeID = value
                _items = Nothing
                OnPropertyChanged("ActionTypeID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    ''' <summary>
    ''' The reader and dictionary constructors pass Long.MinValue as the fallback for this column.
    ''' The setter treats that like any other non-zero value, so moving from Long.MinValue to 0
    ''' fires the third case and raises a change.
    ''' </summary>
    Public Overridable Property EntityID As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            If _entityID = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _entityID.Equals(value)) OrElse value = Nothing AndAlso _entityID <> Nothing Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _zoneID As Integer
    Public Overridable Property ZoneID As Integer
        Get
            Return _zoneID
        End Get
        Set(ByVal value As Integer)
            If _zoneID = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _zoneID.Equals(value)) OrElse value = Nothing AndAlso _zoneID <> Nothing Then
                _zoneID = value
                _items = Nothing
                OnPropertyChanged("ZoneID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _title As String
    Public Overridable Property Title As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            ' Strings use Is Nothing rather than =, because VB's = would treat Nothing and "" as
            ' equal. Here they are distinct: Nothing to "" fires the first case and "" to Nothing
            ' the third. The middle case calls String.Equals, which is ordinal and case-sensitive,
            ' so "Open" to "open" counts as a change. _title.Equals is reached only when value is
            ' not Nothing and the first case failed, which means _title is not Nothing either.
            If _title Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso _
                    Not _title.Equals(value)) OrElse value Is Nothing AndAlso _title IsNot Nothing Then
                _title = value
                _items = Nothing
                OnPropertyChanged("Title")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    ''' <summary>
    ''' Fallbacks differ by source: the reader constructor gives Nothing, while the dictionary
    ''' constructor and Empty give String.Empty. An item built one way and then assigned the other
    ''' default raises a change, because this setter tells the two apart.
    ''' </summary>
    Public Overridable Property Description As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            If _description Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso _
                    Not _description.Equals(value)) OrElse value Is Nothing AndAlso _description IsNot Nothing Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _datePatternID As Long
    ''' <summary>
    ''' Changing the id does not touch the Pattern property. MatchesDate and FindActualDate keep
    ''' using whichever DatePattern was last assigned until Pattern itself is set again.
    ''' </summary>
    Public Overridable Property DatePatternID As Long
        Get
            Return _datePatternID
        End Get
        Set(ByVal value As Long)
            If _datePatternID = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _datePatternID.Equals(value)) OrElse value = Nothing AndAlso _
                        _datePatternID <> Nothing Then
                _datePatternID = value
                _items = Nothing
                OnPropertyChanged("DatePatternID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _status As StatusType
    Public Overridable Property Status As StatusType
        Get
            Return _status
        End Get
        Set(ByVal value As StatusType)
            ' StatusType.Active is 0, so Active plays the role of Nothing. Active to Deleted fires
            ' the first case and Deleted to Active the third. Status and IsActive are separate,
            ' and neither setter changes the other.
            If _status = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _status.Equals(value)) OrElse value = Nothing AndAlso _status <> Nothing Then
                _status = value
                _items = Nothing
                OnPropertyChanged("Status")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _isActive As Boolean
    Public Overridable Property IsActive As Boolean
        Get
            Return _isActive
        End Get
        Set(ByVal value As Boolean)
            ' For a Boolean, Nothing is False, so the three cases reduce to old <> new. False to
            ' True fires the first case, True to False the third, and setting the current value
            ' again does nothing.
            If _isActive = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _isActive.Equals(value)) OrElse value = Nothing AndAlso _isActive <> Nothing Then
                _isActive = value
                _items = Nothing
                OnPropertyChanged("IsActive")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _injectWorkFlow As Boolean
    Public Overridable Property InjectWorkFlow As Boolean
        Get
            Return _injectWorkFlow
        End Get
        Set(ByVal value As Boolean)
            If _injectWorkFlow = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _injectWorkFlow.Equals(value)) OrElse value = Nothing AndAlso _injectWorkFlow <> Nothing Then
                _injectWorkFlow = value
                _items = Nothing
                OnPropertyChanged("InjectWorkFlow")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reminderInMinutes As Integer
    ''' <summary>
    ''' Any Integer is accepted, including negatives. The Integer.MinValue that the data
    ''' constructors and Empty assign is stored like a real count, and nothing here tells it apart
    ''' from a genuine number of minutes.
    ''' </summary>
    Public Overridable Property ReminderInMinutes As Integer
        Get
            Return _reminderInMinutes
        End Get
        Set(ByVal value As Integer)
            If _reminderInMinutes = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _reminderInMinutes.Equals(value)) OrElse value = Nothing AndAlso _reminderInMinutes <> Nothing Then
                _reminderInMinutes = value
                _items = Nothing
                OnPropertyChanged("ReminderInMinutes")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _actionItemIDParent As Integer
    ''' <summary>
    ''' Only the number is kept. No reference to another ActionItem object is held, and the setter
    ''' does not compare this value with ActionItemID.
    ''' </summary>
    Public Overridable Property ActionItemIDParent As Integer
        Get
            Return _actionItemIDParent
        End Get
        Set(ByVal value As Integer)
            If _actionItemIDParent = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _actionItemIDParent.Equals(value)) OrElse value = Nothing AndAlso _
                        _actionItemIDParent <> Nothing Then
                _actionItemIDParent = value
                _items = Nothing
                OnPropertyChanged("ActionItemIDParent")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _orderTypeID As Long
    Public Overridable Property OrderTypeID As Long
        Get
            Return _orderTypeID
        End Get
        Set(ByVal value As Long)
            If _orderTypeID = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _orderTypeID.Equals(value)) OrElse value = Nothing AndAlso _orderTypeID <> Nothing Then
                _orderTypeID = value
                _items = Nothing
                OnPropertyChanged("OrderTypeID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorID As Long
    Public Overridable Property VendorID As Long
        Get
            Return _vendorID
        End Get
        Set(ByVal value As Long)
            If _vendorID = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _vendorID.Equals(value)) OrElse value = Nothing AndAlso _vendorID <> Nothing Then
                _vendorID = value
                _items = Nothing
                OnPropertyChanged("VendorID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _orderClassID As Integer
    Public Overridable Property OrderClassID As Integer
        Get
            Return _orderClassID
        End Get
        Set(ByVal value As Integer)
            If _orderClassID = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _orderClassID.Equals(value)) OrElse value = Nothing AndAlso _orderClassID <> Nothing Then
                _orderClassID = value
                _items = Nothing
                OnPropertyChanged("OrderClassID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _orderFrequency As Short
    ''' <summary>
    ''' Short covers -32768 to 32767. Short.MinValue, the fallback in the data constructors and
    ''' Empty, is -32768 and goes through the same non-zero branch as any other value.
    ''' </summary>
    Public Overridable Property OrderFrequency As Short
        Get
            Return _orderFrequency
        End Get
        Set(ByVal value As Short)
            If _orderFrequency = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _orderFrequency.Equals(value)) OrElse value = Nothing AndAlso _orderFrequency <> Nothing Then
                _orderFrequency = value
                _items = Nothing
                OnPropertyChanged("OrderFrequency")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _orderRequiredOffset As Integer
    ''' <summary>
    ''' Stored as given, negatives included. Nothing in this class applies the offset to a date.
    ''' </summary>
    Public Overridable Property OrderRequiredOffset As Integer
        Get
            Return _orderRequiredOffset
        End Get
        Set(ByVal value As Integer)
            If _orderRequiredOffset = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _orderRequiredOffset.Equals(value)) OrElse value = Nothing AndAlso _
                        _orderRequiredOffset <> Nothing Then
                _orderRequiredOffset = value
                _items = Nothing
                OnPropertyChanged("OrderRequiredOffset")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _orderPriorDaysToShow As Integer
    ''' <summary>
    ''' Sets how many days past a test date FindActualDate searches. See that method for how 0,
    ''' negative and Integer.MinValue values behave.
    ''' </summary>
    Public Overridable Property OrderPriorDaysToShow As Integer
        Get
            Return _orderPriorDaysToShow
        End Get
        Set(ByVal value As Integer)
            If _orderPriorDaysToShow = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _orderPriorDaysToShow.Equals(value)) OrElse value = Nothing AndAlso
                _orderPriorDaysToShow <> Nothing Then
                _orderPriorDaysToShow = value
                _items = Nothing
                OnPropertyChanged("OrderPriorDaysToShow")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _deliveryAcceptCutOffHours As Integer
    Public Overridable Property DeliveryAcceptCutOffHours As Integer
        Get
            Return _deliveryAcceptCutOffHours
        End Get
        Set(ByVal value As Integer)
            If _deliveryAcceptCutOffHours = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _deliveryAcceptCutOffHours.Equals(value)) OrElse value = Nothing AndAlso _
                        _deliveryAcceptCutOffHours <> Nothing Then
                _deliveryAcceptCutOffHours = value
                _items = Nothing
                OnPropertyChanged("DeliveryAcceptCutOffHours")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorEntityStandardOrderID As Long
    Public Overridable Property VendorEntityStandardOrderID As Long
        Get
            Return _vendorEntityStandardOrderID
        End Get
        Set(ByVal value As Long)
            If _vendorEntityStandardOrderID = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _vendorEntityStandardOrderID.Equals(value)) OrElse value = Nothing AndAlso _
                        _vendorEntityStandardOrderID <> Nothing Then
                _vendorEntityStandardOrderID = value
                _items = Nothing
                OnPropertyChanged("VendorEntityStandardOrderID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _autoSubmit As Boolean
    Public Overridable Property AutoSubmit As Boolean
        Get
            Return _autoSubmit
        End Get
        Set(ByVal value As Boolean)
            If _autoSubmit = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _autoSubmit.Equals(value)) OrElse value = Nothing AndAlso _autoSubmit <> Nothing Then
                _autoSubmit = value
                _items = Nothing
                OnPropertyChanged("AutoSubmit")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _orderCutoffMinutes As Short
    Public Overridable Property OrderCutoffMinutes As Short
        Get
            Return _orderCutoffMinutes
        End Get
        Set(ByVal value As Short)
            If _orderCutoffMinutes = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _orderCutoffMinutes.Equals(value)) OrElse value = Nothing AndAlso _
                        _orderCutoffMinutes <> Nothing Then
                _orderCutoffMinutes = value
                _items = Nothing
                OnPropertyChanged("OrderCutoffMinutes")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _checkedListID As Integer
    Public Overridable Property CheckedListID As Integer
        Get
            Return _checkedListID
        End Get
        Set(ByVal value As Integer)
            If _checkedListID = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _checkedListID.Equals(value)) OrElse value = Nothing AndAlso _checkedListID <> Nothing Then
                _checkedListID = value
                _items = Nothing
                OnPropertyChanged("CheckedListID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reportID As Long
    Public Overridable Property ReportID As Long
        Get
            Return _reportID
        End Get
        Set(ByVal value As Long)
            If _reportID = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _reportID.Equals(value)) OrElse value = Nothing AndAlso _reportID <> Nothing Then
                _reportID = value
                _items = Nothing
                OnPropertyChanged("ReportID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reportTimingID As ReferenceData.ReportTiming
    ''' <summary>
    ''' Every source defaults this to CType(0, ReportTiming), which is also what Nothing means for
    ''' the enum. An item from a missing column therefore matches one never assigned, and setting it
    ''' to 0 raises nothing.
    ''' </summary>
    Public Overridable Property ReportTimingID As ReferenceData.ReportTiming
        Get
            Return _reportTimingID
        End Get
        Set(ByVal value As ReferenceData.ReportTiming)
            If _reportTimingID = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _reportTimingID.Equals(value)) OrElse value = Nothing AndAlso _
                        _reportTimingID <> Nothing Then
                _reportTimingID = value
                _items = Nothing
                OnPropertyChanged("ReportTimingID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reportParameters As String
    Public Overridable Property ReportParameters As String
        Get
            Return _reportParameters
        End Get
        Set(ByVal value As String)
            ' Held as one string, and nothing in this class parses it. The comparison is ordinal,
            ' so a difference only in case or whitespace still counts as a change.
            If _reportParameters Is Nothing AndAlso value IsNot Nothing OrElse _
                (value IsNot Nothing AndAlso Not _reportParameters.Equals(value)) OrElse value Is Nothing AndAlso _
                    _reportParameters IsNot Nothing Then
                _reportParameters = value
                _items = Nothing
                OnPropertyChanged("ReportParameters")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _forecastAdjustmentTypeID As Integer
    Public Overridable Property ForecastAdjustmentTypeID As Integer
        Get
            Return _forecastAdjustmentTypeID
        End Get
        Set(ByVal value As Integer)
            If _forecastAdjustmentTypeID = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _forecastAdjustmentTypeID.Equals(value)) OrElse value = Nothing AndAlso _
                        _forecastAdjustmentTypeID <> Nothing Then
                _forecastAdjustmentTypeID = value
                _items = Nothing
                OnPropertyChanged("ForecastAdjustmentTypeID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _forecastAdjustmentTypeAboveStore As Boolean
    Public Overridable Property ForecastAdjustmentTypeAboveStore As Boolean
        Get
            Return _forecastAdjustmentTypeAboveStore
        End Get
        Set(ByVal value As Boolean)
            If _forecastAdjustmentTypeAboveStore = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _forecastAdjustmentTypeAboveStore.Equals(value)) OrElse value = Nothing AndAlso _
                        _forecastAdjustmentTypeAboveStore <> Nothing Then
                _forecastAdjustmentTypeAboveStore = value
                _items = Nothing
                OnPropertyChanged("ForecastAdjustmentTypeAboveStore")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _priceUpdateVendorCode As String
    ''' <summary>
    ''' The PriceUpdate properties are plain stored values. Within this class they are read only by
    ''' the constructors, Items, Empty and PropertyInformation. They are not checked against
    ''' VendorID or any other field.
    ''' </summary>
    Public Overridable Property PriceUpdateVendorCode As String
        Get
            Return _priceUpdateVendorCode
        End Get
        Set(ByVal value As String)
            If _priceUpdateVendorCode Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso _
                    Not _priceUpdateVendorCode.Equals(value)) OrElse value Is Nothing AndAlso _
                        _priceUpdateVendorCode IsNot Nothing Then
                _priceUpdateVendorCode = value
                _items = Nothing
                OnPropertyChanged("PriceUpdateVendorCode")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _priceUpdateItemCode As String
    Public Overridable Property PriceUpdateItemCode As String
        Get
            Return _priceUpdateItemCode
        End Get
        Set(ByVal value As String)
            If _priceUpdateItemCode Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso _
                    Not _priceUpdateItemCode.Equals(value)) OrElse value Is Nothing AndAlso _
                        _priceUpdateItemCode IsNot Nothing Then
                _priceUpdateItemCode = value
                _items = Nothing
                OnPropertyChanged("PriceUpdateItemCode")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _priceUpdateVendorItemCode As String
    Public Overridable Property PriceUpdateVendorItemCode As String
        Get
            Return _priceUpdateVendorItemCode
        End Get
        Set(ByVal value As String)
            If _priceUpdateVendorItemCode Is Nothing AndAlso value IsNot Nothing OrElse _
                (value IsNot Nothing AndAlso Not _priceUpdateVendorItemCode.Equals(value)) OrElse value Is Nothing AndAlso
                _priceUpdateVendorItemCode IsNot Nothing Then
                _priceUpdateVendorItemCode = value
                _items = Nothing
                OnPropertyChanged("PriceUpdateVendorItemCode")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _priceUpdateZone As String
    Public Overridable Property PriceUpdateZone As String
        Get
            Return _priceUpdateZone
        End Get
        Set(ByVal value As String)
            If _priceUpdateZone Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso _
                    Not _priceUpdateZone.Equals(value)) OrElse value Is Nothing AndAlso _priceUpdateZone IsNot Nothing Then
                _priceUpdateZone = value
                _items = Nothing
                OnPropertyChanged("PriceUpdateZone")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _priceUpdateDescription As String
    Public Overridable Property PriceUpdateDescription As String
        Get
            Return _priceUpdateDescription
        End Get
        Set(ByVal value As String)
            If _priceUpdateDescription Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso _
                    Not _priceUpdateDescription.Equals(value)) OrElse value Is Nothing AndAlso _
                        _priceUpdateDescription IsNot Nothing Then
                _priceUpdateDescription = value
                _items = Nothing
                OnPropertyChanged("PriceUpdateDescription")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _priceUpdatePrice As Decimal
    Public Overridable Property PriceUpdatePrice As Decimal
        Get
            Return _priceUpdatePrice
        End Get
        Set(ByVal value As Decimal)
            ' Decimal equality ignores trailing zeros, so 2.5 to 2.50 is no change and the field
            ' keeps 2.5 with its original scale. Nothing here is 0, so 0 to 0.00 also leaves the
            ' field alone. Decimal.MinValue is the fallback in the data constructors and Empty.
            If _priceUpdatePrice = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _priceUpdatePrice.Equals(value)) OrElse value = Nothing AndAlso _priceUpdatePrice <> Nothing Then
                _priceUpdatePrice = value
                _items = Nothing
                OnPropertyChanged("PriceUpdatePrice")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _priceUpdatePurchaseUOM As String
    Public Overridable Property PriceUpdatePurchaseUOM As String
        Get
            Return _priceUpdatePurchaseUOM
        End Get
        Set(ByVal value As String)
            If _priceUpdatePurchaseUOM Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso _
                    Not _priceUpdatePurchaseUOM.Equals(value)) OrElse value Is Nothing AndAlso _
                        _priceUpdatePurchaseUOM IsNot Nothing Then
                _priceUpdatePurchaseUOM = value
                _items = Nothing
                OnPropertyChanged("PriceUpdatePurchaseUOM")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _priceUpdateInventoryUOM As String
    Public Overridable Property PriceUpdateInventoryUOM As String
        Get
            Return _priceUpdateInventoryUOM
        End Get
        Set(ByVal value As String)
            If _priceUpdateInventoryUOM Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso _
                    Not _priceUpdateInventoryUOM.Equals(value)) OrElse value Is Nothing AndAlso _
                        _priceUpdateInventoryUOM IsNot Nothing Then
                _priceUpdateInventoryUOM = value
                _items = Nothing
                OnPropertyChanged("PriceUpdateInventoryUOM")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _priceUpdateConversionFactor As Double
    Public Overridable Property PriceUpdateConversionFactor As Double
        Get
            Return _priceUpdateConversionFactor
        End Get
        Set(ByVal value As Double)
            ' NaN to NaN is no change, because Double.Equals treats NaN as equal to itself, while
            ' NaN to 1.5 and 1.5 to NaN both fire the middle case. 0.0 and -0.0 compare equal, so
            ' switching between them raises nothing.
            If _priceUpdateConversionFactor = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _priceUpdateConversionFactor.Equals(value)) OrElse value = Nothing AndAlso _
                        _priceUpdateConversionFactor <> Nothing Then
                _priceUpdateConversionFactor = value
                _items = Nothing
                OnPropertyChanged("PriceUpdateConversionFactor")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _priceUpdateEffectiveTo As Date?
    Public Overridable Property PriceUpdateEffectiveTo As Date?
        Get
            Return _priceUpdateEffectiveTo
        End Get
        Set(ByVal value As Date?)
            ' Nullable dates use HasValue instead of the Nothing comparisons. No date to a date
            ' fires the first case. A held date fires the second when the new value is Nothing or
            ' another date, since Value.Equals receives the boxed nullable, which is null for
            ' Nothing. Two Nothings, or equal dates, leave it unchanged. Date equality compares
            ' ticks, so the same day with another time of day counts as a change.
            If (Not _priceUpdateEffectiveTo.HasValue AndAlso value.HasValue _
                    OrElse _priceUpdateEffectiveTo.HasValue AndAlso Not _
                    _priceUpdateEffectiveTo.Value.Equals(value)) Then
                _priceUpdateEffectiveTo = value
                _items = Nothing
                Me.OnPropertyChanged("PriceUpdateEffectiveTo")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _priceUpdateImportReference As String
    Public Overridable Property PriceUpdateImportReference As String
        Get
            Return _priceUpdateImportReference
        End Get
        Set(ByVal value As String)
            If _priceUpdateImportReference Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso _
                    Not _priceUpdateImportReference.Equals(value)) OrElse value Is Nothing AndAlso _
                        _priceUpdateImportReference IsNot Nothing Then
                _priceUpdateImportReference = value
                _items = Nothing
                OnPropertyChanged("PriceUpdateImportReference")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _priceUpdateStoreNumber As String
    Public Overridable Property PriceUpdateStoreNumber As String
        Get
            Return _priceUpdateStoreNumber
        End Get
        Set(ByVal value As String)
            If _priceUpdateStoreNumber Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso _
                    Not _priceUpdateStoreNumber.Equals(value)) OrElse value Is Nothing AndAlso _
                        _priceUpdateStoreNumber IsNot Nothing Then
                _priceUpdateStoreNumber = value
                _items = Nothing
                OnPropertyChanged("PriceUpdateStoreNumber")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _priceUpdateStatus As Boolean
    ''' <summary>
    ''' A flag separate from both Status and IsActive. It uses the same False-as-Nothing comparison
    ''' as IsActive.
    ''' </summary>
    Public Overridable Property PriceUpdateStatus As Boolean
        Get
            Return _priceUpdateStatus
        End Get
        Set(ByVal value As Boolean)
            If _priceUpdateStatus = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _priceUpdateStatus.Equals(value)) OrElse value = Nothing AndAlso _priceUpdateStatus <> Nothing Then
                _priceUpdateStatus = value
                _items = Nothing
                OnPropertyChanged("PriceUpdateStatus")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _workRestrictionApplies As Boolean
    Public Overridable Property WorkRestrictionApplies As Boolean
        Get
            Return _workRestrictionApplies
        End Get
        Set(ByVal value As Boolean)
            If _workRestrictionApplies = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _workRestrictionApplies.Equals(value)) OrElse value = Nothing AndAlso _
                        _workRestrictionApplies <> Nothing Then
                _workRestrictionApplies = value
                _items = Nothing
                OnPropertyChanged("WorkRestrictionApplies")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _payAdjustmentApplies As Boolean
    Public Overridable Property PayAdjustmentApplies As Boolean
        Get
            Return _payAdjustmentApplies
        End Get
        Set(ByVal value As Boolean)
            If _payAdjustmentApplies = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _payAdjustmentApplies.Equals(value)) OrElse value = Nothing AndAlso _
                        _payAdjustmentApplies <> Nothing Then
                _payAdjustmentApplies = value
                _items = Nothing
                OnPropertyChanged("PayAdjustmentApplies")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _holidayType As HolidayActionItem.HolidayTypeEnum
    ''' <summary>
    ''' Nothing here is whichever HolidayTypeEnum member has value 0. New() leaves the field at that
    ''' zero value, while the data constructors and Empty fall back to Other. Those two starting
    ''' points agree only if Other is the zero member.
    ''' </summary>
    Public Overridable Property HolidayType As HolidayActionItem.HolidayTypeEnum
        Get
            Return _holidayType
        End Get
        Set(ByVal value As HolidayActionItem.HolidayTypeEnum)
            If _holidayType = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso _
                    Not _holidayType.Equals(value)) OrElse value = Nothing AndAlso _holidayType <> Nothing Then
                _holidayType = value
                _items = Nothing
                OnPropertyChanged("HolidayType")
            End If
        End Set
    End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Leaves every field at its type default: 0, False, Nothing strings, no effective date and the
    ''' zero member of each enum. These differ from the MinValue and String.Empty values used by the
    ''' data constructors and Empty.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Assigns the backing fields directly, so the setters' comparisons are skipped and no
    ''' notification is raised. _items stays Nothing, so the first Items read reflects these
    ''' arguments. Parameters follow the same order as the properties, Items, Empty and
    ''' PropertyInformation, so adding a column means updating all of them together.
    ''' </summary>
    Public Sub New(ByVal actionItemID As Integer, ByVal actionTypeID As ActionType, ByVal entityID As Long, _
        ByVal zoneID As Integer, ByVal title As String, ByVal description As String, _
        ByVal datePatternID As Long, ByVal status As StatusType, ByVal isActive As Boolean, _
        ByVal injectWorkFlow As Boolean, ByVal reminderInMinutes As Integer, ByVal actionItemIDParent As Integer, _
        ByVal orderTypeID As Long, ByVal vendorID As Long, ByVal orderClassID As Integer, _
        ByVal orderFrequency As Short, ByVal orderRequiredOffset As Integer, ByVal orderPriorDaysToShow As Integer, _
        ByVal deliveryAcceptCutOffHours As Integer, ByVal vendorEntityStandardOrderID As Long, _
        ByVal autoSubmit As Boolean, ByVal orderCutoffMinutes As Short, ByVal checkedListID As Integer, _
        ByVal reportID As Long, ByVal reportTimingID As ReferenceData.ReportTiming, _
        ByVal reportParameters As String, ByVal forecastAdjustmentTypeID As Integer, _
        ByVal forecastAdjustmentTypeAboveStore As Boolean, ByVal priceUpdateVendorCode As String, _
        ByVal priceUpdateItemCode As String, ByVal priceUpdateVendorItemCode As String, _
        ByVal priceUpdateZone As String, ByVal priceUpdateDescription As String, ByVal priceUpdatePrice As Decimal, _
        ByVal priceUpdatePurchaseUOM As String, ByVal priceUpdateInventoryUOM As String, _
        ByVal priceUpdateConversionFactor As Double, ByVal priceUpdateEffectiveTo As Date?, _
        ByVal priceUpdateImportReference As String, ByVal priceUpdateStoreNumber As String, _
        ByVal priceUpdateStatus As Boolean, ByVal workRestrictionApplies As Boolean, _
        ByVal payAdjustmentApplies As Boolean, ByVal holidayType As HolidayActionItem.HolidayTypeEnum)

        _actionItemID = actionItemID
        _actionTypeID = actionTypeID
        _entityID = entityID
        _zoneID = zoneID
        _title = title
        _description = description
        _datePatternID = datePatternID
        _status = status
        _isActive = isActive
        _injectWorkFlow = injectWorkFlow
        _reminderInMinutes = reminderInMinutes
        _actionItemIDParent = actionItemIDParent
        _orderTypeID = orderTypeID
        _vendorID = vendorID
        _orderClassID = orderClassID
        _orderFrequency = orderFrequency
        _orderRequiredOffset = orderRequiredOffset
        _orderPriorDaysToShow = orderPriorDaysToShow
        _deliveryAcceptCutOffHours = deliveryAcceptCutOffHours
        _vendorEntityStandardOrderID = vendorEntityStandardOrderID
        _autoSubmit = autoSubmit
        _orderCutoffMinutes = orderCutoffMinutes
        _checkedListID = checkedListID
        _reportID = reportID
        _reportTimingID = reportTimingID
        _reportParameters = reportParameters
        _forecastAdjustmentTypeID = forecastAdjustmentTypeID
        _forecastAdjustmentTypeAboveStore = forecastAdjustmentTypeAboveStore
        _priceUpdateVendorCode = priceUpdateVendorCode
        _priceUpdateItemCode = priceUpdateItemCode
        _priceUpdateVendorItemCode = priceUpdateVendorItemCode
        _priceUpdateZone = priceUpdateZone
        _priceUpdateDescription = priceUpdateDescription
        _priceUpdatePrice = priceUpdatePrice
        _priceUpdatePurchaseUOM = priceUpdatePurchaseUOM
        _priceUpdateInventoryUOM = priceUpdateInventoryUOM
        _priceUpdateConversionFactor = priceUpdateConversionFactor
        _priceUpdateEffectiveTo = priceUpdateEffectiveTo
        _priceUpdateImportReference = priceUpdateImportReference
        _priceUpdateStoreNumber = priceUpdateStoreNumber
        _priceUpdateStatus = priceUpdateStatus
        _workRestrictionApplies = workRestrictionApplies
        _payAdjustmentApplies = payAdjustmentApplies
        _holidayType = holidayType
    End Sub

    ''' <summary>
    ''' Closes the reader once this row has been copied, so it suits a single-row result. To load
    ''' several rows from one reader, use the overload with closeAfterRead set to False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each field comes from DataHelper.TryGetValueFromReader with the column name and a typed
    ''' fallback. Numbers fall back to MinValue, flags to False, strings and the date to Nothing,
    ''' and each enum to a fixed member. No Read call is made here, so the caller positions the
    ''' reader first. Fields are set directly, so no notifications fire and _items stays Nothing.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _actionItemID = Common.Data.DataHelper.TryGetValueFromReader(reader, "ActionItemID", Integer.MinValue)
        _actionTypeID = Common.Data.DataHelper.TryGetValueFromReader(reader, "ActionTypeID", ActionType.None)
        _entityID = Common.Data.DataHelper.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        _zoneID = Common.Data.DataHelper.TryGetValueFromReader(reader, "ZoneID", Integer.MinValue)
        ' CType gives the Nothing fallback a String type, so the helper call infers String for its
        ' result instead of having no type to go on.
        _title = Common.Data.DataHelper.TryGetValueFromReader(reader, "Title", CType(Nothing, String))
        _description = Common.Data.DataHelper.TryGetValueFromReader(reader, "Description", CType(Nothing, String))
        _datePatternID = Common.Data.DataHelper.TryGetValueFromReader(reader, "DatePatternID", Long.MinValue)
        ' Status falls back to Active, the value an unset field already holds. A missing column
        ' therefore cannot be told apart from a stored 0.
        _status = Common.Data.DataHelper.TryGetValueFromReader(reader, "Status", StatusType.Active)
        _isActive = Common.Data.DataHelper.TryGetValueFromReader(reader, "IsActive", False)
        _injectWorkFlow = Common.Data.DataHelper.TryGetValueFromReader(reader, "InjectWorkFlow", False)
        _reminderInMinutes = Common.Data.DataHelper.TryGetValueFromReader(reader, "ReminderInMinutes", Integer.MinValue)
        _actionItemIDParent = Common.Data.DataHelper.TryGetValueFromReader(reader, "ActionItemIDParent", Integer.MinValue)
        _orderTypeID = Common.Data.DataHelper.TryGetValueFromReader(reader, "OrderTypeID", Long.MinValue)
        _vendorID = Common.Data.DataHelper.TryGetValueFromReader(reader, "VendorID", Long.MinValue)
        _orderClassID = Common.Data.DataHelper.TryGetValueFromReader(reader, "OrderClassID", Integer.MinValue)
        ' Short.MinValue keeps this call typed as Short, so the result fits the Short field
        ' directly; OrderCutoffMinutes below works the same way.
        _orderFrequency = Common.Data.DataHelper.TryGetValueFromReader(reader, "OrderFrequency", Short.MinValue)
        _orderRequiredOffset = Common.Data.DataHelper.TryGetValueFromReader(reader, "OrderRequiredOffset", Integer.MinValue)
        _orderPriorDaysToShow = Common.Data.DataHelper.TryGetValueFromReader(reader, "OrderPriorDaysToShow", Integer.MinValue)
        _deliveryAcceptCutOffHours = Common.Data.DataHelper.TryGetValueFromReader(reader, "DeliveryAcceptCutOffHours", Integer.MinValue)
        _vendorEntityStandardOrderID = Common.Data.DataHelper.TryGetValueFromReader(reader, "VendorEntityStandardOrderID", Long.MinValue)
        _autoSubmit = Common.Data.DataHelper.TryGetValueFromReader(reader, "AutoSubmit", False)
        _orderCutoffMinutes = Common.Data.DataHelper.TryGetValueFromReader(reader, "OrderCutoffMinutes", Short.MinValue)
        _checkedListID = Common.Data.DataHelper.TryGetValueFromReader(reader, "CheckedListID", Integer.MinValue)
        _reportID = Common.Data.DataHelper.TryGetValueFromReader(reader, "ReportID", Long.MinValue)
        _reportTimingID = Common.Data.DataHelper.TryGetValueFromReader(reader, "ReportTimingID", CType(0, ReferenceData.ReportTiming))
        _reportParameters = Common.Data.DataHelper.TryGetValueFromReader(reader, "ReportParameters", CType(Nothing, String))
        _forecastAdjustmentTypeID = Common.Data.DataHelper.TryGetValueFromReader(reader, "ForecastAdjustmentTypeID", Integer.MinValue)
        _forecastAdjustmentTypeAboveStore = Common.Data.DataHelper.TryGetValueFromReader(reader, "ForecastAdjustmentTypeAboveStore", False)
        _priceUpdateVendorCode = Common.Data.DataHelper.TryGetValueFromReader(reader, "PriceUpdateVendorCode", CType(Nothing, String))
        _priceUpdateItemCode = Common.Data.DataHelper.TryGetValueFromReader(reader, "PriceUpdateItemCode", CType(Nothing, String))
        _priceUpdateVendorItemCode = Common.Data.DataHelper.TryGetValueFromReader(reader, "PriceUpdateVendorItemCode", CType(Nothing, String))
        _priceUpdateZone = Common.Data.DataHelper.TryGetValueFromReader(reader, "PriceUpdateZone", CType(Nothing, String))
        _priceUpdateDescription = Common.Data.DataHelper.TryGetValueFromReader(reader, "PriceUpdateDescription", CType(Nothing, String))
        _priceUpdatePrice = Common.Data.DataHelper.TryGetValueFromReader(reader, "PriceUpdatePrice", Decimal.MinValue)
        _priceUpdatePurchaseUOM = Common.Data.DataHelper.TryGetValueFromReader(reader, "PriceUpdatePurchaseUOM", CType(Nothing, String))
        _priceUpdateInventoryUOM = Common.Data.DataHelper.TryGetValueFromReader(reader, "PriceUpdateInventoryUOM", CType(Nothing, String))
        _priceUpdateConversionFactor = Common.Data.DataHelper.TryGetValueFromReader(reader, "PriceUpdateConversionFactor", Double.MinValue)
        ' Of Date? is stated because the Nothing fallback gives the call no type to infer. The
        ' other lines infer their type from their typed fallback values.
        _priceUpdateEffectiveTo = Common.Data.DataHelper.TryGetValueFromReader(Of Date?)(reader, "PriceUpdateEffectiveTo", Nothing)
        _priceUpdateImportReference = Common.Data.DataHelper.TryGetValueFromReader(reader, "PriceUpdateImportReference", CType(Nothing, String))
        _priceUpdateStoreNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "PriceUpdateStoreNumber", CType(Nothing, String))
        _priceUpdateStatus = Common.Data.DataHelper.TryGetValueFromReader(reader, "PriceUpdateStatus", False)
        _workRestrictionApplies = Common.Data.DataHelper.TryGetValueFromReader(reader, "WorkRestrictionApplies", False)
        _payAdjustmentApplies = Common.Data.DataHelper.TryGetValueFromReader(reader, "PayAdjustmentApplies", False)
        _holidayType = Common.Data.DataHelper.TryGetValueFromReader(reader, "HolidayType", HolidayActionItem.HolidayTypeEnum.Other)
        ' Close runs only after every field has been read. If any helper call throws first, this
        ' line is skipped and the reader stays open. With closeAfterRead False, the caller keeps
        ' the reader and closes it itself.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Same keys and fallbacks as the reader constructor, except that strings fall back to
    ''' String.Empty rather than Nothing, matching Empty. Fields are written directly, without
    ''' notifications.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _actionItemID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ActionItemID", Integer.MinValue)
        _actionTypeID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ActionTypeID", ActionType.None)
        _entityID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        _zoneID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ZoneID", Integer.MinValue)
        _title = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Title", String.Empty)
        _description = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        _datePatternID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "DatePatternID", Long.MinValue)
        _status = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Status", StatusType.Active)
        _isActive = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "IsActive", False)
        _injectWorkFlow = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "InjectWorkFlow", False)
        _reminderInMinutes = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ReminderInMinutes", Integer.MinValue)
        _actionItemIDParent = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ActionItemIDParent", Integer.MinValue)
        _orderTypeID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OrderTypeID", Long.MinValue)
        _vendorID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "VendorID", Long.MinValue)
        _orderClassID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OrderClassID", Integer.MinValue)
        _orderFrequency = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OrderFrequency", Short.MinValue)
        _orderRequiredOffset = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OrderRequiredOffset", Integer.MinValue)
        _orderPriorDaysToShow = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OrderPriorDaysToShow", Integer.MinValue)
        _deliveryAcceptCutOffHours = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "DeliveryAcceptCutOffHours", Integer.MinValue)
        _vendorEntityStandardOrderID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "VendorEntityStandardOrderID", Long.MinValue)
        _autoSubmit = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "AutoSubmit", False)
        _orderCutoffMinutes = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OrderCutoffMinutes", Short.MinValue)
        _checkedListID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CheckedListID", Integer.MinValue)
        _reportID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ReportID", Long.MinValue)
        _reportTimingID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ReportTimingID", CType(0, ReferenceData.ReportTiming))
        _reportParameters = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ReportParameters", String.Empty)
        _forecastAdjustmentTypeID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ForecastAdjustmentTypeID", Integer.MinValue)
        _forecastAdjustmentTypeAboveStore = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ForecastAdjustmentTypeAboveStore", False)
        _priceUpdateVendorCode = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PriceUpdateVendorCode", String.Empty)
        _priceUpdateItemCode = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PriceUpdateItemCode", String.Empty)
        _priceUpdateVendorItemCode = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PriceUpdateVendorItemCode", String.Empty)
        _priceUpdateZone = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PriceUpdateZone", String.Empty)
        _priceUpdateDescription = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PriceUpdateDescription", String.Empty)
        _priceUpdatePrice = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PriceUpdatePrice", Decimal.MinValue)
        _priceUpdatePurchaseUOM = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PriceUpdatePurchaseUOM", String.Empty)
        _priceUpdateInventoryUOM = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PriceUpdateInventoryUOM", String.Empty)
        _priceUpdateConversionFactor = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PriceUpdateConversionFactor", Double.MinValue)
        _priceUpdateEffectiveTo = Common.Data.DataHelper.TryGetValueFromDictionary(Of Date?)(dictionary, "PriceUpdateEffectiveTo", Nothing)
        _priceUpdateImportReference = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PriceUpdateImportReference", String.Empty)
        _priceUpdateStoreNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PriceUpdateStoreNumber", String.Empty)
        _priceUpdateStatus = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PriceUpdateStatus", False)
        _workRestrictionApplies = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "WorkRestrictionApplies", False)
        _payAdjustmentApplies = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PayAdjustmentApplies", False)
        _holidayType = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "HolidayType", HolidayActionItem.HolidayTypeEnum.Other)

    End Sub

    ''' <summary>
    ''' Copies through the property setters. Each property whose source value differs from the new
    ''' instance's type default raises a notification and clears _items. Properties equal to the
    ''' default, such as a False flag or a Nothing string, raise none. Overridable setters in a
    ''' derived type run here before that type's own constructor body. Pattern is not among the
    ''' copied members, so the copy's Pattern is Nothing until assigned. A Nothing source throws
    ''' NullReferenceException on the first line.
    ''' </summary>
    Public Sub New(ByVal source As ActionItem)
        ActionItemID = source.ActionItemID
        ActionTypeID = source.ActionTypeID
        EntityID = source.EntityID
        ZoneID = source.ZoneID
        Title = source.Title
        Description = source.Description
        DatePatternID = source.DatePatternID
        Status = source.Status
        IsActive = source.IsActive
        InjectWorkFlow = source.InjectWorkFlow
        ReminderInMinutes = source.ReminderInMinutes
        ActionItemIDParent = source.ActionItemIDParent
        OrderTypeID = source.OrderTypeID
        VendorID = source.VendorID
        OrderClassID = source.OrderClassID
        OrderFrequency = source.OrderFrequency
        OrderRequiredOffset = source.OrderRequiredOffset
        OrderPriorDaysToShow = source.OrderPriorDaysToShow
        DeliveryAcceptCutOffHours = source.DeliveryAcceptCutOffHours
        VendorEntityStandardOrderID = source.VendorEntityStandardOrderID
        AutoSubmit = source.AutoSubmit
        OrderCutoffMinutes = source.OrderCutoffMinutes
        CheckedListID = source.CheckedListID
        ReportID = source.ReportID
        ReportTimingID = source.ReportTimingID
        ReportParameters = source.ReportParameters
        ForecastAdjustmentTypeID = source.ForecastAdjustmentTypeID
        ForecastAdjustmentTypeAboveStore = source.ForecastAdjustmentTypeAboveStore
        PriceUpdateVendorCode = source.PriceUpdateVendorCode
        PriceUpdateItemCode = source.PriceUpdateItemCode
        PriceUpdateVendorItemCode = source.PriceUpdateVendorItemCode
        PriceUpdateZone = source.PriceUpdateZone
        PriceUpdateDescription = source.PriceUpdateDescription
        PriceUpdatePrice = source.PriceUpdatePrice
        PriceUpdatePurchaseUOM = source.PriceUpdatePurchaseUOM
        PriceUpdateInventoryUOM = source.PriceUpdateInventoryUOM
        PriceUpdateConversionFactor = source.PriceUpdateConversionFactor
        PriceUpdateEffectiveTo = source.PriceUpdateEffectiveTo
        PriceUpdateImportReference = source.PriceUpdateImportReference
        PriceUpdateStoreNumber = source.PriceUpdateStoreNumber
        PriceUpdateStatus = source.PriceUpdateStatus
        WorkRestrictionApplies = source.WorkRestrictionApplies
        PayAdjustmentApplies = source.PayAdjustmentApplies
        HolidayType = source.HolidayType
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Cache behind Items, built on first read and reset to Nothing by every property setter. The
    ''' constructors that write fields directly find it still Nothing at that point.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlIgnore keeps this dictionary out of XML serialization. The getter snapshots the current
    ''' field values, boxing each, into a dictionary keyed by property name. Later reads return that
    ''' same instance until a setter clears it, so an entry a caller adds or changes stays visible
    ''' until the next property change.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items As Generic.Dictionary(Of String, Object)
        Get
            ' Add throws on a duplicate key, so each name appears once. The keys are the same
            ' names the reader and dictionary constructors look up, in the same order.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ActionItemID", _actionItemID)
                _items.Add("ActionTypeID", _actionTypeID)
                _items.Add("EntityID", _entityID)
                _items.Add("ZoneID", _zoneID)
                _items.Add("Title", _title)
                _items.Add("Description", _description)
                _items.Add("DatePatternID", _datePatternID)
                _items.Add("Status", _status)
                _items.Add("IsActive", _isActive)
                _items.Add("InjectWorkFlow", _injectWorkFlow)
                _items.Add("ReminderInMinutes", _reminderInMinutes)
                _items.Add("ActionItemIDParent", _actionItemIDParent)
                _items.Add("OrderTypeID", _orderTypeID)
                _items.Add("VendorID", _vendorID)
                _items.Add("OrderClassID", _orderClassID)
                _items.Add("OrderFrequency", _orderFrequency)
                _items.Add("OrderRequiredOffset", _orderRequiredOffset)
                _items.Add("OrderPriorDaysToShow", _orderPriorDaysToShow)
                _items.Add("DeliveryAcceptCutOffHours", _deliveryAcceptCutOffHours)
                _items.Add("VendorEntityStandardOrderID", _vendorEntityStandardOrderID)
                _items.Add("AutoSubmit", _autoSubmit)
                _items.Add("OrderCutoffMinutes", _orderCutoffMinutes)
                _items.Add("CheckedListID", _checkedListID)
                _items.Add("ReportID", _reportID)
                _items.Add("ReportTimingID", _reportTimingID)
                _items.Add("ReportParameters", _reportParameters)
                _items.Add("ForecastAdjustmentTypeID", _forecastAdjustmentTypeID)
                _items.Add("ForecastAdjustmentTypeAboveStore", _forecastAdjustmentTypeAboveStore)
                _items.Add("PriceUpdateVendorCode", _priceUpdateVendorCode)
                _items.Add("PriceUpdateItemCode", _priceUpdateItemCode)
                _items.Add("PriceUpdateVendorItemCode", _priceUpdateVendorItemCode)
                _items.Add("PriceUpdateZone", _priceUpdateZone)
                _items.Add("PriceUpdateDescription", _priceUpdateDescription)
                _items.Add("PriceUpdatePrice", _priceUpdatePrice)
                _items.Add("PriceUpdatePurchaseUOM", _priceUpdatePurchaseUOM)
                _items.Add("PriceUpdateInventoryUOM", _priceUpdateInventoryUOM)
                _items.Add("PriceUpdateConversionFactor", _priceUpdateConversionFactor)
                ' A nullable date with no value boxes to Nothing, so this entry holds Nothing
                ' rather than an empty Date?.
                _items.Add("PriceUpdateEffectiveTo", _priceUpdateEffectiveTo)
                _items.Add("PriceUpdateImportReference", _priceUpdateImportReference)
                _items.Add("PriceUpdateStoreNumber", _priceUpdateStoreNumber)
                _items.Add("PriceUpdateStatus", _priceUpdateStatus)
                _items.Add("WorkRestrictionApplies", _workRestrictionApplies)
                _items.Add("PayAdjustmentApplies", _payAdjustmentApplies)
                _items.Add("HolidayType", _holidayType)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ActionItem
    ''' <summary>
    ''' Built on first access and then shared, so every caller receives the same instance and a
    ''' property set on it is seen by all later callers. The values match the dictionary
    ''' constructor's fallbacks.
    ''' </summary>
    Public Shared ReadOnly Property Empty As ActionItem
        Get
            If _empty Is Nothing Then
                ' New() runs first, then each setter in the listed order. Values equal to a type
                ' default raise no notification: False flags, Active, the zero ReportTiming and a
                ' Nothing date. The MinValue and String.Empty assignments do notify, and each one
                ' clears _items.
                _empty = New ActionItem With { _
                    .ActionItemID = Integer.MinValue, _
                    .ActionTypeID = ActionType.None, _
                    .EntityID = Long.MinValue, _
                    .ZoneID = Integer.MinValue, _
                    .Title = String.Empty, _
                    .Description = String.Empty, _
                    .DatePatternID = Long.MinValue, _
                    .Status = StatusType.Active, _
                    .IsActive = False, _
                    .InjectWorkFlow = False, _
                    .ReminderInMinutes = Integer.MinValue, _
                    .ActionItemIDParent = Integer.MinValue, _
                    .OrderTypeID = Long.MinValue, _
                    .VendorID = Long.MinValue, _
                    .OrderClassID = Integer.MinValue, _
                    .OrderFrequency = Short.MinValue, _
                    .OrderRequiredOffset = Integer.MinValue, _
                    .OrderPriorDaysToShow = Integer.MinValue, _
                    .DeliveryAcceptCutOffHours = Integer.MinValue, _
                    .VendorEntityStandardOrderID = Long.MinValue, _
                    .AutoSubmit = False, _
                    .OrderCutoffMinutes = Short.MinValue, _
                    .CheckedListID = Integer.MinValue, _
                    .ReportID = Long.MinValue, _
                    .ReportTimingID = CType(0, ReferenceData.ReportTiming), _
                    .ReportParameters = String.Empty, _
                    .ForecastAdjustmentTypeID = Integer.MinValue, _
                    .ForecastAdjustmentTypeAboveStore = False, _
                    .PriceUpdateVendorCode = String.Empty, _
                    .PriceUpdateItemCode = String.Empty, _
                    .PriceUpdateVendorItemCode = String.Empty, _
                    .PriceUpdateZone = String.Empty, _
                    .PriceUpdateDescription = String.Empty, _
                    .PriceUpdatePrice = Decimal.MinValue, _
                    .PriceUpdatePurchaseUOM = String.Empty, _
                    .PriceUpdateInventoryUOM = String.Empty, _
                    .PriceUpdateConversionFactor = Double.MinValue, _
                    .PriceUpdateEffectiveTo = Nothing, _
                    .PriceUpdateImportReference = String.Empty, _
                    .PriceUpdateStoreNumber = String.Empty, _
                    .PriceUpdateStatus = False, _
                    .WorkRestrictionApplies = False, _
                    .PayAdjustmentApplies = False, _
                    .HolidayType = HolidayActionItem.HolidayTypeEnum.Other _
                }
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Looks up each property by name through reflection on ActionItem itself, even when called
    ''' through a derived type, in the same order as Items. Type.GetProperty returns Nothing for a
    ''' name that does not exist, so renaming a property without updating its string here leaves a
    ''' Nothing entry. Pattern and the computed properties are not included.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim result As New RENVATEC.Utilities.PropertyInfoCollection
        Dim type As System.Type = GetType(ActionItem)

        ' Adding a column means adding its name here too, or it will be missing from any
        ' collection built from this list.
        result.Add(type.GetProperty("ActionItemID"))
        result.Add(type.GetProperty("ActionTypeID"))
        result.Add(type.GetProperty("EntityID"))
        result.Add(type.GetProperty("ZoneID"))
        result.Add(type.GetProperty("Title"))
        result.Add(type.GetProperty("Description"))
        result.Add(type.GetProperty("DatePatternID"))
        result.Add(type.GetProperty("Status"))
        result.Add(type.GetProperty("IsActive"))
        result.Add(type.GetProperty("InjectWorkFlow"))
        result.Add(type.GetProperty("ReminderInMinutes"))
        result.Add(type.GetProperty("ActionItemIDParent"))
        result.Add(type.GetProperty("OrderTypeID"))
        result.Add(type.GetProperty("VendorID"))
        result.Add(type.GetProperty("OrderClassID"))
        result.Add(type.GetProperty("OrderFrequency"))
        result.Add(type.GetProperty("OrderRequiredOffset"))
        result.Add(type.GetProperty("OrderPriorDaysToShow"))
        result.Add(type.GetProperty("DeliveryAcceptCutOffHours"))
        result.Add(type.GetProperty("VendorEntityStandardOrderID"))
        result.Add(type.GetProperty("AutoSubmit"))
        result.Add(type.GetProperty("OrderCutoffMinutes"))
        result.Add(type.GetProperty("CheckedListID"))
        result.Add(type.GetProperty("ReportID"))
        result.Add(type.GetProperty("ReportTimingID"))
        result.Add(type.GetProperty("ReportParameters"))
        result.Add(type.GetProperty("ForecastAdjustmentTypeID"))
        result.Add(type.GetProperty("ForecastAdjustmentTypeAboveStore"))
        result.Add(type.GetProperty("PriceUpdateVendorCode"))
        result.Add(type.GetProperty("PriceUpdateItemCode"))
        result.Add(type.GetProperty("PriceUpdateVendorItemCode"))
        result.Add(type.GetProperty("PriceUpdateZone"))
        result.Add(type.GetProperty("PriceUpdateDescription"))
        result.Add(type.GetProperty("PriceUpdatePrice"))
        result.Add(type.GetProperty("PriceUpdatePurchaseUOM"))
        result.Add(type.GetProperty("PriceUpdateInventoryUOM"))
        result.Add(type.GetProperty("PriceUpdateConversionFactor"))
        result.Add(type.GetProperty("PriceUpdateEffectiveTo"))
        result.Add(type.GetProperty("PriceUpdateImportReference"))
        result.Add(type.GetProperty("PriceUpdateStoreNumber"))
        result.Add(type.GetProperty("PriceUpdateStatus"))
        result.Add(type.GetProperty("WorkRestrictionApplies"))
        result.Add(type.GetProperty("PayAdjustmentApplies"))
        result.Add(type.GetProperty("HolidayType"))
        Return result
    End Function

    ''' <summary>
    ''' Returns a newly built collection identical to PropertyInformation's on each call, so the
    ''' reader list and the general list cannot differ.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

    Private _pattern As DatePattern
    ''' <summary>
    ''' A plain property: setting it raises no notification, does not clear _items and is
    ''' independent of DatePatternID. Assign a DatePattern here before calling MatchesDate or
    ''' FindActualDate, since both use it without checking for Nothing.
    ''' </summary>
    Public Property Pattern() As DatePattern
        Get
            Return _pattern
        End Get
        Set(ByVal value As DatePattern)
            _pattern = value
        End Set
    End Property

    ''' <summary>
    ''' The three Overridable text properties here return String.Empty. A plain ActionItem, or a
    ''' derived type that does not override them, yields the empty string.
    ''' </summary>
    Public Overridable ReadOnly Property ActionItemControlType() As String
        Get
            Return String.Empty
        End Get
    End Property

    Public Overridable ReadOnly Property ActionItemProcessorType() As String
        Get
            Return String.Empty
        End Get
    End Property

    Public Overridable ReadOnly Property ActionItemFilterControlType() As String
        Get
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' TypeToDerive returns None and DerivedItemOffset returns 1 at this level. Nothing in this
    ''' class reads either value.
    ''' </summary>
    Public Overridable ReadOnly Property TypeToDerive As ActionType
        Get
            Return ActionType.None
        End Get
    End Property

    Public Overridable ReadOnly Property DerivedItemOffset As Integer
        Get
            Return 1
        End Get
    End Property

    ''' <summary>
    ''' Delegates entirely to the attached DatePattern. It throws NullReferenceException if Pattern
    ''' was never set, as after New(), the data constructors or the copy constructor.
    ''' </summary>
    Public Function MatchesDate(ByVal testDate As Date) As Boolean
        Return Pattern.MatchesDate(testDate)
    End Function

    ''' <summary>
    ''' Searches forward from the day after testDate for the first day the pattern accepts, up to
    ''' and including testDate plus OrderPriorDaysToShow days, and returns Nothing if none match.
    ''' For example, with OrderPriorDaysToShow = 3 and testDate D, it tries D+1, D+2 and D+3. If
    ''' only D+2 matches, D+2 is returned, carrying testDate's time of day. testDate itself is never
    ''' tested.
    ''' </summary>
    Public Function FindActualDate(ByVal testDate As Date) As Date?
        Dim indexDate As Date = testDate.AddDays(1)
        ' The bound is recomputed from OrderPriorDaysToShow on each pass. With 0 or a negative
        ' value the first comparison fails at once and Nothing is returned. With the
        ' Integer.MinValue fallback, AddDays throws ArgumentOutOfRangeException because the result
        ' lies outside the Date range.
        Do While indexDate <= testDate.AddDays(OrderPriorDaysToShow)
            If Pattern.MatchesDate(indexDate) Then Return indexDate
            indexDate = indexDate.AddDays(1)
        Loop
        ' Gives a Date? with no value, which callers check with HasValue.
        Return Nothing
    End Function

    Public Overridable ReadOnly Property Icon() As String
        Get
            ' Uses the first character of the ActionType member name, not its EnumDescription
            ' text: Order gives "O", CheckedList "C" and EODOverride "E". Several members share a
            ' letter, so Order and Override both give "O", and PayCycle and PayAdjustment both
            ' give "P". A value with no named member formats as digits, so 12 gives "1".
            Return ActionTypeID.ToString.Substring(0, 1)
        End Get
    End Property
#End Region

#Region "Enums"
    ''' <summary>
    ''' Stored as Short. Active is 0, the default of an unset field, so a new item counts as Active
    ''' and the setters treat Active as Nothing.
    ''' </summary>
    Public Enum StatusType As Short
        Active = 0
        Deleted = 1
    End Enum

    ''' <summary>
    ''' Short-based, with None at 0, the default for an unset field and the value TypeToDerive
    ''' returns. The EnumDescription texts differ from the member names in places: CheckedList is
    ''' "Check List", Forecast "Projection Adjustment" and Override "Projection Override". Icon uses
    ''' the member names instead.
    ''' </summary>
    Public Enum ActionType As Short
        <EnumDescription("None")> None = 0
        <EnumDescription("Generic")> Generic = 1
        <EnumDescription("Order")> Order = 2
        <EnumDescription("Check List")> CheckedList = 3
        <EnumDescription("Delivery")> Delivery = 4
        <EnumDescription("Report")> Report = 5
        <EnumDescription("Projection Adjustment")> Forecast = 6
        <EnumDescription("Projection Override")> Override = 7
        <EnumDescription("End of Day Override")> EODOverride = 8
        <EnumDescription("Vendor Price Update")> VendorPriceUpdate = 9
        <EnumDescription("Pay Cycle")> PayCycle = 10
        <EnumDescription("Pay Adjustment")> PayAdjustment = 11
    End Enum
#End Region

End Class
