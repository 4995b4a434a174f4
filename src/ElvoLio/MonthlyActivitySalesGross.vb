Imports System.Xml.Serialization
Imports System.Reflection
Imports Brinofen.Common.Domain

Namespace ElvoLio
    ''' <summary>
    ''' One store's monthly trading figures for one fiscal week and day segment. Every property
    ''' follows the same pattern: compare, store, drop the cached Items dictionary, then raise
    ''' OnPropertyChanged. The constructors write the backing fields directly, so no change events
    ''' are raised while loading.
    ''' </summary>
    <Serializable()> _
    Public Class MonthlyActivitySalesGross
        Inherits EntityBase

#Region " Fields"
        ''' <summary>
        ''' The backing fields are hidden from the debugger so only the properties show. Any new
        ''' field should carry the same attribute so the debugger view stays consistent.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _fiscalWeek As String
        ''' <summary>
        ''' Holds the week ending date as text. It is written only by the constructors and the
        ''' WeekEndingDate setter, and read only by the getter and by Items.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _weekEndingDate As String
        ''' <summary>
        ''' Holds the day segment text. Among the data fields, only these three String fields can
        ''' hold Nothing; the rest are value types.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _daySegment As String
        ''' <summary>
        ''' Holds the first of thirteen adjacent Decimal sales figures. New() leaves it at 0, and a
        ''' row, reader or dictionary load with no value leaves Decimal.MinValue.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _grossSales As Decimal
        ''' <summary>
        ''' Holds net sales as a separate stored figure. No code in the class derives it from gross
        ''' sales or tax.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _netSales As Decimal
        ''' <summary>
        ''' Holds the tax figure. Nothing recalculates it from _taxableSales, so either can change
        ''' without the other.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _tax As Decimal
        ''' <summary>
        ''' Holds taxable sales. The figure is loaded or set on its own and is never computed here.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _taxableSales As Decimal
        ''' <summary>
        ''' Holds the online part of gross sales. The class does not check that it plus
        ''' _offlineGrossSales equals _grossSales.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _onlineGrossSales As Decimal
        ''' <summary>
        ''' Holds the offline part of gross sales, kept apart from the online figure.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _offlineGrossSales As Decimal
        ''' <summary>
        ''' Holds delivery gross sales. _onlineDeliveryGrossSales is a separate field and is never
        ''' added to or taken from this one.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _deliveryGrossSales As Decimal
        ''' <summary>
        ''' Holds online delivery gross sales, independent of the delivery total above.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _onlineDeliveryGrossSales As Decimal
        ''' <summary>
        ''' Holds pickup gross sales. No code links it to _pickupTransactionCount.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _pickupGrossSales As Decimal
        ''' <summary>
        ''' Holds online pickup gross sales, separate from the pickup total.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _onlinePickupGrossSales As Decimal
        ''' <summary>
        ''' Holds counter gross sales.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _counterGrossSales As Decimal
        ''' <summary>
        ''' Holds Ready2Go gross sales.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _ready2GoGrossSales As Decimal
        ''' <summary>
        ''' Holds drive through gross sales, the last of the thirteen Decimal sales fields before
        ''' the counts begin.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _driveThroughGrossSales As Decimal
        ''' <summary>
        ''' Holds the first of nine Integer transaction counts. After a load, Integer.MinValue
        ''' (-2147483648) marks a missing value here, not 0.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _deliveryTransactionCount As Integer
        ''' <summary>
        ''' Holds the online delivery count, stored apart from the delivery count.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _onlineDeliveryTransactionCount As Integer
        ''' <summary>
        ''' Holds the pickup transaction count.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _pickupTransactionCount As Integer
        ''' <summary>
        ''' Holds the online pickup transaction count.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _onlinePickupTransactionCount As Integer
        ''' <summary>
        ''' Holds the counter transaction count.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _counterTransactionCount As Integer
        ''' <summary>
        ''' Holds the Ready2Go transaction count.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _ready2GoTransactionCount As Integer
        ''' <summary>
        ''' Holds the drive through transaction count.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _driveThroughTransactionCount As Integer
        ''' <summary>
        ''' Holds the cancelled transaction count. It is stored like the others, and no total in the
        ''' class subtracts it.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _cancelledTransactionCount As Integer
        ''' <summary>
        ''' Holds the no-sale transaction count, the last of the nine Integer counts.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _noSaleTransactionCount As Integer
        ''' <summary>
        ''' Holds the first of five Decimal figures that follow the counts.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _managementDollars As Decimal
        ''' <summary>
        ''' Holds the kitchen dollar figure.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _kitchenDollars As Decimal
        ''' <summary>
        ''' Holds the driver dollar figure.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _driverDollars As Decimal
        ''' <summary>
        ''' Holds the franchisee dollar figure.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _franchiseeDollars As Decimal
        ''' <summary>
        ''' Holds hours as Decimal, so a fractional figure such as 37.5 is kept exactly, with no
        ''' rounding.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _totalHours As Decimal
        ''' <summary>
        ''' Holds an Integer count, so fractions cannot be stored.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _pizzaCount As Integer
        ''' <summary>
        ''' Holds an Integer and comes last in every ordered list in the class: constructor
        ''' arguments, loaders, Items and PropertyInformation.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _eagleCar As Integer
#End Region

#Region " Properties"

        ''' <summary>
        ''' Text is stored and compared exactly as given, with no trimming or case folding. "W01"
        ''' and " W01" are therefore different fiscal weeks, and switching between them raises a
        ''' change.
        ''' </summary>
        Public Overridable Property FiscalWeek As String
            Get
                ' For an object from New(), or one loaded from a row or reader with no FiscalWeek
                ' value, this returns Nothing. Calling a string method on that result throws
                ' NullReferenceException.
                Return _fiscalWeek
            End Get
            Set(ByVal value As String)
                ' A change is recognised in three cases: Nothing to a string, a string to a
                ' different string, or a string to Nothing. The comparison uses String.Equals,
                ' which is ordinal and case-sensitive, so "Lunch" to "lunch" counts as a change.
                ' Nothing and String.Empty are also treated as different values.
                If _fiscalWeek Is Nothing AndAlso value IsNot Nothing OrElse _
                   ((value IsNot Nothing) AndAlso (Not _fiscalWeek.Equals(value))) OrElse _
                   value Is Nothing AndAlso _fiscalWeek IsNot Nothing Then
                    ' To get here, one of the three alternatives above must hold. AndAlso binds
                    ' tighter than OrElse, so a Nothing field satisfies the first alternative and
                    ' OrElse never evaluates the second. That is why Equals is never called on a
                    ' Nothing field.
                    _fiscalWeek = value
                    ' The cache is cleared before the event is raised, so Items read while
                    ' OnPropertyChanged runs holds the new values.
                    ' Clearing the cache makes the next read of Items rebuild it from the fields.
                    ' A setter that skipped this line would leave Items reporting the old value.
                    _items = Nothing
                    ' The string literal must equal the property name. The compiler does not check
                    ' it, so a misspelt literal still builds and sends listeners the wrong name.
                    OnPropertyChanged("FiscalWeek")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The week ending date is held as text, not as a date. Two different spellings of the same
        ''' day count as a change and compare as unequal.
        ''' </summary>
        Public Overridable Property WeekEndingDate As String
            Get
                ' The date is returned as stored text. A caller who needs a date value must parse
                ' it, and after a row or reader load the result may be Nothing instead of a
                ' string.
                Return _weekEndingDate
            End Get
            Set(ByVal value As String)
                ' Worked case: with the field Nothing and value String.Empty, the first
                ' alternative holds, so storing an empty string raises WeekEndingDate. A second
                ' String.Empty then compares equal through Equals and raises nothing.
                If _weekEndingDate Is Nothing AndAlso value IsNot Nothing OrElse _
                   ((value IsNot Nothing) AndAlso (Not _weekEndingDate.Equals(value))) OrElse _
                   value Is Nothing AndAlso _weekEndingDate IsNot Nothing Then
                    ' From here the order is store, clear the cache, then notify. Every setter in
                    ' the class uses this same order.
                    _weekEndingDate = value
                    _items = Nothing
                    ' Listeners that read WeekEndingDate inside the notification see the new text,
                    ' because the field was written two steps earlier.
                    OnPropertyChanged("WeekEndingDate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Segment text is compared ordinally. "Lunch" followed by "Lunch " with a trailing space
        ''' counts as a change, and both spellings can end up in stored records.
        ''' </summary>
        Public Overridable Property DaySegment As String
            Get
                Return _daySegment
            End Get
            Set(ByVal value As String)
                ' Worked case: field "Lunch", value "Lunch". The first and third alternatives fail
                ' their Nothing tests, and in the second Equals returns True, so the block is
                ' skipped and no event fires.
                If _daySegment Is Nothing AndAlso value IsNot Nothing OrElse _
                   ((value IsNot Nothing) AndAlso (Not _daySegment.Equals(value))) OrElse _
                   value Is Nothing AndAlso _daySegment IsNot Nothing Then
                    _daySegment = value
                    ' The cache is cleared instead of having this one entry edited. The next Items
                    ' read then reflects DaySegment along with any other field changed since the
                    ' last read.
                    _items = Nothing
                    ' Setting DaySegment to Nothing over "Lunch" takes the third alternative of
                    ' the test and still reaches this notification.
                    OnPropertyChanged("DaySegment")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Holds the overall gross figure. No code ties it to the channel figures, so GrossSales
        ''' can differ from OnlineGrossSales plus OfflineGrossSales.
        ''' </summary>
        Public Overridable Property GrossSales As Decimal
            Get
                ' Returns the raw field, which is Decimal.MinValue after a load with no value.
                ' Adding that marker to any negative figure throws OverflowException, because the
                ' result falls below the Decimal range.
                Return _grossSales
            End Get
            Set(ByVal value As Decimal)
                ' A boxed Decimal is never Nothing, so only the Equals test decides whether this
                ' is a change. Decimal.Equals compares numeric value and ignores scale. If the
                ' field holds 1.5, setting 1.50 raises no event and the stored value keeps the
                ' scale of 1.5.
                If CObj(_grossSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _grossSales.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_grossSales) IsNot Nothing Then
                    ' Nothing below runs when the value is equal to the one already stored.
                    ' Reassigning the same figure is silent and keeps the cached Items.
                    _grossSales = value
                    ' Clearing the whole dictionary means the next Items read rebuilds all 32
                    ' entries. No single key ever has to be kept in step with its field.
                    _items = Nothing
                    ' With the equality test above, setting 250.00 over a stored 250 never reaches
                    ' this line, but setting 250.01 over 250 does.
                    OnPropertyChanged("GrossSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Net sales is stored on its own; nothing here computes it from GrossSales or Tax.
        ''' </summary>
        Public Overridable Property NetSales As Decimal
            Get
                Return _netSales
            End Get
            Set(ByVal value As Decimal)
                ' Worked case: field 1200.00, value 1199.99. Equals returns False, the middle
                ' alternative holds and the block runs. A value of 1200 would compare equal and
                ' skip it.
                If CObj(_netSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _netSales.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_netSales) IsNot Nothing Then
                    _netSales = value
                    _items = Nothing
                    ' The event fires only on a real change. Setting NetSales to the same figure
                    ' twice in a row produces one notification at most.
                    OnPropertyChanged("NetSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Tax and TaxableSales are independent. Setting one never updates the other, and no code
        ''' checks any ratio between them.
        ''' </summary>
        Public Overridable Property Tax As Decimal
            Get
                Return _tax
            End Get
            Set(ByVal value As Decimal)
                ' A boxed Decimal is never Nothing, so only Equals decides here. Any differing
                ' Decimal is stored, including a negative one such as -0.50.
                If CObj(_tax) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _tax.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_tax) IsNot Nothing Then
                    _tax = value
                    _items = Nothing
                    ' Listeners are told only that Tax changed. The notification carries no old
                    ' value, so a listener that needs the previous figure must have kept it.
                    OnPropertyChanged("Tax")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Taxable sales accepts any Decimal that differs from the stored one, and stores negatives
        ''' unchanged.
        ''' </summary>
        Public Overridable Property TaxableSales As Decimal
            Get
                Return _taxableSales
            End Get
            Set(ByVal value As Decimal)
                ' Example: changing Decimal.MinValue (a missing value after loading) to 0 is a
                ' change. Filling a missing figure with 0 therefore notifies listeners and clears
                ' the cache.
                If CObj(_taxableSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _taxableSales.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_taxableSales) IsNot Nothing Then
                    _taxableSales = value
                    _items = Nothing
                    ' Only TaxableSales is named in the notification, even though Tax may be read
                    ' alongside it.
                    OnPropertyChanged("TaxableSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Online gross is stored apart from GrossSales and from the online delivery and pickup
        ''' figures. Changing it raises only OnlineGrossSales.
        ''' </summary>
        Public Overridable Property OnlineGrossSales As Decimal
            Get
                Return _onlineGrossSales
            End Get
            Set(ByVal value As Decimal)
                ' Worked case: field 0 on a fresh New() object, value 0.00. Decimal equality
                ' ignores scale, so nothing is stored or raised, and the field keeps the scale it
                ' already had.
                If CObj(_onlineGrossSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _onlineGrossSales.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_onlineGrossSales) IsNot Nothing Then
                    _onlineGrossSales = value
                    _items = Nothing
                    OnPropertyChanged("OnlineGrossSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Offline gross sales. A change here does not adjust GrossSales or OnlineGrossSales.
        ''' </summary>
        Public Overridable Property OfflineGrossSales As Decimal
            Get
                Return _offlineGrossSales
            End Get
            Set(ByVal value As Decimal)
                ' Example: 80.5 over 80.50 compares equal and is skipped, while 80.51 over 80.50
                ' runs the block.
                If CObj(_offlineGrossSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _offlineGrossSales.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_offlineGrossSales) IsNot Nothing Then
                    _offlineGrossSales = value
                    _items = Nothing
                    OnPropertyChanged("OfflineGrossSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Delivery gross. OnlineDeliveryGrossSales is its own property, so a change here leaves it
        ''' untouched and raises only DeliveryGrossSales.
        ''' </summary>
        Public Overridable Property DeliveryGrossSales As Decimal
            Get
                Return _deliveryGrossSales
            End Get
            Set(ByVal value As Decimal)
                ' When the row or reader had no value, the field holds Decimal.MinValue. Any other
                ' Decimal assigned afterwards differs from it and is treated as a change.
                If CObj(_deliveryGrossSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _deliveryGrossSales.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_deliveryGrossSales) IsNot Nothing Then
                    _deliveryGrossSales = value
                    _items = Nothing
                    OnPropertyChanged("DeliveryGrossSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Online delivery gross is the eleventh constructor argument, right after
        ''' deliveryGrossSales. Two neighbouring Decimals like these are easy to swap by mistake.
        ''' </summary>
        Public Overridable Property OnlineDeliveryGrossSales As Decimal
            Get
                Return _onlineDeliveryGrossSales
            End Get
            Set(ByVal value As Decimal)
                ' The test comes down to Not Equals on two Decimals. Example: 15.75 over 15.7 is a
                ' change, and 15.70 over 15.7 is not.
                If CObj(_onlineDeliveryGrossSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _onlineDeliveryGrossSales.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_onlineDeliveryGrossSales) IsNot Nothing Then
                    _onlineDeliveryGrossSales = value
                    _items = Nothing
                    OnPropertyChanged("OnlineDeliveryGrossSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Pickup gross. Nothing in the class relates it to PickupTransactionCount, so either may
        ''' be updated without the other.
        ''' </summary>
        Public Overridable Property PickupGrossSales As Decimal
            Get
                Return _pickupGrossSales
            End Get
            Set(ByVal value As Decimal)
                ' The comparison is by numeric value only, so a stored -0.00 and a new 0 compare
                ' equal and raise nothing.
                If CObj(_pickupGrossSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _pickupGrossSales.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_pickupGrossSales) IsNot Nothing Then
                    _pickupGrossSales = value
                    _items = Nothing
                    OnPropertyChanged("PickupGrossSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Online pickup gross, the thirteenth constructor argument and the thirteenth entry added
        ''' to Items.
        ''' </summary>
        Public Overridable Property OnlinePickupGrossSales As Decimal
            Get
                Return _onlinePickupGrossSales
            End Get
            Set(ByVal value As Decimal)
                ' Example: from Decimal.MinValue after a load, setting 42 stores 42, clears the
                ' cache and raises OnlinePickupGrossSales.
                If CObj(_onlinePickupGrossSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _onlinePickupGrossSales.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_onlinePickupGrossSales) IsNot Nothing Then
                    _onlinePickupGrossSales = value
                    _items = Nothing
                    OnPropertyChanged("OnlinePickupGrossSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Counter gross is stored independently and raises only its own name on change.
        ''' </summary>
        Public Overridable Property CounterGrossSales As Decimal
            Get
                Return _counterGrossSales
            End Get
            Set(ByVal value As Decimal)
                ' Only a numerically different Decimal passes this test. Re-posting the same
                ' counter figure from a refresh is silent.
                If CObj(_counterGrossSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _counterGrossSales.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_counterGrossSales) IsNot Nothing Then
                    _counterGrossSales = value
                    _items = Nothing
                    OnPropertyChanged("CounterGrossSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Ready2Go gross is the fifteenth constructor argument and the fifteenth entry added to
        ''' Items.
        ''' </summary>
        Public Overridable Property Ready2GoGrossSales As Decimal
            Get
                Return _ready2GoGrossSales
            End Get
            Set(ByVal value As Decimal)
                ' Example: 0 over 0.0000 is equal and skipped, even though the two values print
                ' differently.
                If CObj(_ready2GoGrossSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _ready2GoGrossSales.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_ready2GoGrossSales) IsNot Nothing Then
                    _ready2GoGrossSales = value
                    _items = Nothing
                    OnPropertyChanged("Ready2GoGrossSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Drive through gross, the last Decimal sales property before the Integer counts.
        ''' </summary>
        Public Overridable Property DriveThroughGrossSales As Decimal
            Get
                Return _driveThroughGrossSales
            End Get
            Set(ByVal value As Decimal)
                ' A change from any value to Decimal.MinValue passes this test too. Setting the
                ' missing marker by hand looks to listeners like any other change.
                If CObj(_driveThroughGrossSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _driveThroughGrossSales.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_driveThroughGrossSales) IsNot Nothing Then
                    _driveThroughGrossSales = value
                    _items = Nothing
                    OnPropertyChanged("DriveThroughGrossSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The transaction counts use the same test as the decimal properties. A boxed Integer is
        ''' never Nothing, so the test comes down to plain inequality. On an object from New(),
        ''' setting 0 raises nothing because the field already holds 0.
        ''' </summary>
        Public Overridable Property DeliveryTransactionCount As Integer
            Get
                ' Returns the raw count, which may be Integer.MinValue after a load. Math.Abs on
                ' that value throws OverflowException, because +2147483648 is outside Integer.
                Return _deliveryTransactionCount
            End Get
            Set(ByVal value As Integer)
                ' Worked case: field 12, value 13. Integer.Equals is False, so the block runs;
                ' value 12 would skip it.
                If CObj(_deliveryTransactionCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _deliveryTransactionCount.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_deliveryTransactionCount) IsNot Nothing Then
                    _deliveryTransactionCount = value
                    _items = Nothing
                    OnPropertyChanged("DeliveryTransactionCount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Online delivery count, stored apart from DeliveryTransactionCount, which it is never
        ''' added to or subtracted from.
        ''' </summary>
        Public Overridable Property OnlineDeliveryTransactionCount As Integer
            Get
                Return _onlineDeliveryTransactionCount
            End Get
            Set(ByVal value As Integer)
                ' Any Integer that differs from the stored one is accepted, negatives included,
                ' because no range check is made.
                If CObj(_onlineDeliveryTransactionCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _onlineDeliveryTransactionCount.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_onlineDeliveryTransactionCount) IsNot Nothing Then
                    _onlineDeliveryTransactionCount = value
                    _items = Nothing
                    OnPropertyChanged("OnlineDeliveryTransactionCount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Pickup count. It is the nineteenth constructor argument, between
        ''' onlineDeliveryTransactionCount and onlinePickupTransactionCount.
        ''' </summary>
        Public Overridable Property PickupTransactionCount As Integer
            Get
                Return _pickupTransactionCount
            End Get
            Set(ByVal value As Integer)
                ' Example: from Integer.MinValue after a load, setting 0 is a change and raises
                ' PickupTransactionCount.
                If CObj(_pickupTransactionCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _pickupTransactionCount.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_pickupTransactionCount) IsNot Nothing Then
                    _pickupTransactionCount = value
                    _items = Nothing
                    OnPropertyChanged("PickupTransactionCount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Online pickup count, independent of PickupTransactionCount.
        ''' </summary>
        Public Overridable Property OnlinePickupTransactionCount As Integer
            Get
                Return _onlinePickupTransactionCount
            End Get
            Set(ByVal value As Integer)
                ' Setting the same count twice raises at most one notification, because the second
                ' call fails the Equals test.
                If CObj(_onlinePickupTransactionCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _onlinePickupTransactionCount.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_onlinePickupTransactionCount) IsNot Nothing Then
                    _onlinePickupTransactionCount = value
                    _items = Nothing
                    OnPropertyChanged("OnlinePickupTransactionCount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Counter transaction count, the twenty-first constructor argument.
        ''' </summary>
        Public Overridable Property CounterTransactionCount As Integer
            Get
                Return _counterTransactionCount
            End Get
            Set(ByVal value As Integer)
                ' Integer equality is exact, so 7 over 7 is skipped and 8 over 7 runs the block.
                If CObj(_counterTransactionCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _counterTransactionCount.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_counterTransactionCount) IsNot Nothing Then
                    _counterTransactionCount = value
                    _items = Nothing
                    OnPropertyChanged("CounterTransactionCount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Ready2Go transaction count, stored and reported on its own.
        ''' </summary>
        Public Overridable Property Ready2GoTransactionCount As Integer
            Get
                Return _ready2GoTransactionCount
            End Get
            Set(ByVal value As Integer)
                ' After an object from New(), the first assignment of any non-zero count passes
                ' this test.
                If CObj(_ready2GoTransactionCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _ready2GoTransactionCount.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_ready2GoTransactionCount) IsNot Nothing Then
                    _ready2GoTransactionCount = value
                    _items = Nothing
                    OnPropertyChanged("Ready2GoTransactionCount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Drive through count, the last of the channel counts before the cancelled and no-sale
        ''' counts.
        ''' </summary>
        Public Overridable Property DriveThroughTransactionCount As Integer
            Get
                Return _driveThroughTransactionCount
            End Get
            Set(ByVal value As Integer)
                ' The CObj Is Nothing alternatives never hold for a boxed Integer, so the middle
                ' alternative alone decides.
                If CObj(_driveThroughTransactionCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _driveThroughTransactionCount.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_driveThroughTransactionCount) IsNot Nothing Then
                    _driveThroughTransactionCount = value
                    _items = Nothing
                    OnPropertyChanged("DriveThroughTransactionCount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Cancelled count. No other property in the class is adjusted when it changes.
        ''' </summary>
        Public Overridable Property CancelledTransactionCount As Integer
            Get
                Return _cancelledTransactionCount
            End Get
            Set(ByVal value As Integer)
                ' Example: 3 over 2 stores 3, clears the cache and raises
                ' CancelledTransactionCount once.
                If CObj(_cancelledTransactionCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _cancelledTransactionCount.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_cancelledTransactionCount) IsNot Nothing Then
                    _cancelledTransactionCount = value
                    _items = Nothing
                    OnPropertyChanged("CancelledTransactionCount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' No-sale count, the ninth and last Integer transaction count, and the twenty-fifth
        ''' constructor argument.
        ''' </summary>
        Public Overridable Property NoSaleTransactionCount As Integer
            Get
                Return _noSaleTransactionCount
            End Get
            Set(ByVal value As Integer)
                ' Setting 0 on a record loaded with a missing value replaces Integer.MinValue and
                ' is treated as a change.
                If CObj(_noSaleTransactionCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _noSaleTransactionCount.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_noSaleTransactionCount) IsNot Nothing Then
                    _noSaleTransactionCount = value
                    _items = Nothing
                    OnPropertyChanged("NoSaleTransactionCount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' First of the five Decimal figures after the counts, and the twenty-sixth constructor
        ''' argument.
        ''' </summary>
        Public Overridable Property ManagementDollars As Decimal
            Get
                Return _managementDollars
            End Get
            Set(ByVal value As Decimal)
                ' Only a numerically different Decimal passes. 500.00 over 500 is skipped.
                If CObj(_managementDollars) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _managementDollars.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_managementDollars) IsNot Nothing Then
                    _managementDollars = value
                    _items = Nothing
                    OnPropertyChanged("ManagementDollars")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Kitchen dollars are stored independently of the management, driver and franchisee
        ''' figures.
        ''' </summary>
        Public Overridable Property KitchenDollars As Decimal
            Get
                Return _kitchenDollars
            End Get
            Set(ByVal value As Decimal)
                ' Example: 1250.40 over 1250.4 compares equal and raises nothing.
                If CObj(_kitchenDollars) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _kitchenDollars.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_kitchenDollars) IsNot Nothing Then
                    _kitchenDollars = value
                    _items = Nothing
                    OnPropertyChanged("KitchenDollars")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Driver dollars, the twenty-eighth constructor argument.
        ''' </summary>
        Public Overridable Property DriverDollars As Decimal
            Get
                Return _driverDollars
            End Get
            Set(ByVal value As Decimal)
                ' Any differing Decimal, negative or positive, is stored and reported.
                If CObj(_driverDollars) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _driverDollars.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_driverDollars) IsNot Nothing Then
                    _driverDollars = value
                    _items = Nothing
                    OnPropertyChanged("DriverDollars")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Franchisee dollars, independent of the other dollar figures; no total of them is kept.
        ''' </summary>
        Public Overridable Property FranchiseeDollars As Decimal
            Get
                Return _franchiseeDollars
            End Get
            Set(ByVal value As Decimal)
                ' Example: from Decimal.MinValue after a load, setting 0 is a change and notifies
                ' listeners.
                If CObj(_franchiseeDollars) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _franchiseeDollars.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_franchiseeDollars) IsNot Nothing Then
                    _franchiseeDollars = value
                    _items = Nothing
                    OnPropertyChanged("FranchiseeDollars")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Hours are Decimal, so 7.25 is stored exactly, and 7.25 over 7.250 raises nothing.
        ''' </summary>
        Public Overridable Property TotalHours As Decimal
            Get
                Return _totalHours
            End Get
            Set(ByVal value As Decimal)
                ' Example: 40 over 39.75 runs the block and raises TotalHours.
                If CObj(_totalHours) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _totalHours.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_totalHours) IsNot Nothing Then
                    _totalHours = value
                    _items = Nothing
                    OnPropertyChanged("TotalHours")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Item counts follow the same rule as the transaction counts: only a different integer
        ''' raises the event and clears the cache.
        ''' </summary>
        Public Overridable Property PizzaCount As Integer
            Get
                ' After a load with no value this returns Integer.MinValue, not 0, so a sum of
                ' counts that includes it comes out hugely negative.
                Return _pizzaCount
            End Get
            Set(ByVal value As Integer)
                ' Worked case: field 120, value 121. Equals is False and the block runs, while 120
                ' again is skipped.
                If CObj(_pizzaCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _pizzaCount.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_pizzaCount) IsNot Nothing Then
                    _pizzaCount = value
                    _items = Nothing
                    OnPropertyChanged("PizzaCount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The last property in the class. Its name is passed as "EagleCar" in the loaders, Items
        ''' and PropertyInformation.
        ''' </summary>
        Public Overridable Property EagleCar As Integer
            Get
                Return _eagleCar
            End Get
            Set(ByVal value As Integer)
                ' Like every Integer setter, this compares exactly, and only a different value
                ' passes.
                If CObj(_eagleCar) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   ((CObj(value) IsNot Nothing) AndAlso (Not _eagleCar.Equals(value))) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_eagleCar) IsNot Nothing Then
                    _eagleCar = value
                    _items = Nothing
                    OnPropertyChanged("EagleCar")
                End If
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Leaves every field at its type default: Nothing for strings and 0 for numbers. That
        ''' differs from the loaders and Empty, which use Decimal.MinValue and Integer.MinValue. A
        ''' zero here therefore cannot be told apart from a loaded zero.
        ''' </summary>
        Public Sub New()
            ' No field is assigned, so the first Items read on this object builds 32 entries:
            ' Nothing for the three strings and 0 for every number.
            MyBase.new()
        End Sub

        ''' <summary>
        ''' The arguments are positional, and most share the type Decimal or Integer. An argument
        ''' passed in the wrong slot still compiles and silently fills the wrong field. The order
        ''' here matches the field order, the Items keys and PropertyInformation.
        ''' </summary>
        Public Sub New(ByVal fiscalWeek As String, ByVal weekEndingDate As String, ByVal daySegment As String, ByVal grossSales As Decimal, ByVal netSales As Decimal, ByVal tax As Decimal, ByVal taxableSales As Decimal, ByVal onlineGrossSales As Decimal, ByVal offlineGrossSales As Decimal, ByVal deliveryGrossSales As Decimal, ByVal onlineDeliveryGrossSales As Decimal, ByVal pickupGrossSales As Decimal, ByVal onlinePickupGrossSales As Decimal, ByVal counterGrossSales As Decimal, ByVal ready2GoGrossSales As Decimal, ByVal driveThroughGrossSales As Decimal, ByVal deliveryTransactionCount As Integer, ByVal onlineDeliveryTransactionCount As Integer, ByVal pickupTransactionCount As Integer, ByVal onlinePickupTransactionCount As Integer, ByVal counterTransactionCount As Integer, ByVal ready2GoTransactionCount As Integer, ByVal driveThroughTransactionCount As Integer, ByVal cancelledTransactionCount As Integer, ByVal noSaleTransactionCount As Integer, ByVal managementDollars As Decimal, ByVal kitchenDollars As Decimal, ByVal driverDollars As Decimal, ByVal franchiseeDollars As Decimal, ByVal totalHours As Decimal, ByVal pizzaCount As Integer, ByVal eagleCar As Integer)
            ' The base constructor runs before any field is assigned, so it sees every field at
            ' its type default.
            MyBase.New()
            ' The fields are assigned directly, not through the properties. No OnPropertyChanged
            ' is raised, and _items stays Nothing until Items is first read.
            _fiscalWeek = fiscalWeek
            ' Each argument goes straight into its field. Fields and arguments pair up by name,
            ' and the order of these lines does not matter to the result.
            _weekEndingDate = weekEndingDate
            _daySegment = daySegment
            ' Thirteen Decimal arguments sit side by side from here through
            ' driveThroughGrossSales. Two of them swapped still compile.
            _grossSales = grossSales
            _netSales = netSales
            _tax = tax
            _taxableSales = taxableSales
            _onlineGrossSales = onlineGrossSales
            _offlineGrossSales = offlineGrossSales
            _deliveryGrossSales = deliveryGrossSales
            _onlineDeliveryGrossSales = onlineDeliveryGrossSales
            _pickupGrossSales = pickupGrossSales
            _onlinePickupGrossSales = onlinePickupGrossSales
            _counterGrossSales = counterGrossSales
            _ready2GoGrossSales = ready2GoGrossSales
            _driveThroughGrossSales = driveThroughGrossSales
            ' The nine Integer counts start here. An Integer passed in a Decimal slot also
            ' compiles, because Integer widens to Decimal implicitly.
            _deliveryTransactionCount = deliveryTransactionCount
            _onlineDeliveryTransactionCount = onlineDeliveryTransactionCount
            _pickupTransactionCount = pickupTransactionCount
            _onlinePickupTransactionCount = onlinePickupTransactionCount
            _counterTransactionCount = counterTransactionCount
            _ready2GoTransactionCount = ready2GoTransactionCount
            _driveThroughTransactionCount = driveThroughTransactionCount
            _cancelledTransactionCount = cancelledTransactionCount
            _noSaleTransactionCount = noSaleTransactionCount
            ' Five Decimal figures follow the counts, and two Integers close the argument list.
            _managementDollars = managementDollars
            _kitchenDollars = kitchenDollars
            _driverDollars = driverDollars
            _franchiseeDollars = franchiseeDollars
            _totalHours = totalHours
            _pizzaCount = pizzaCount
            ' After this line all 32 fields are set, and _items is still Nothing, so the first
            ' Items read reflects these arguments.
            _eagleCar = eagleCar
        End Sub

        ''' <summary>
        ''' Loads one record from a DataRow, using the column names that match the property names. A
        ''' column renamed in the query must be renamed in these strings too.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            ' The base constructor runs first, then each field is filled from the row in field
            ' order.
            MyBase.new()
            ' Text columns fall back to Nothing. The dictionary constructor falls back to
            ' String.Empty, so the same missing value compares differently depending on the
            ' source.
            _fiscalWeek = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of String)(row, "FiscalWeek", Nothing)
            ' The helper is given the column name, not an index, so each literal must match the
            ' column name the query produces.
            _weekEndingDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of String)(row, "WeekEndingDate", Nothing)
            _daySegment = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of String)(row, "DaySegment", Nothing)
            ' Numeric columns fall back to Decimal.MinValue or Integer.MinValue, the same markers
            ' Empty uses. A field that fell back can then be told apart from a real 0.
            _grossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "GrossSales", Decimal.MinValue)
            _netSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "NetSales", Decimal.MinValue)
            _tax = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "Tax", Decimal.MinValue)
            _taxableSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "TaxableSales", Decimal.MinValue)
            _onlineGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "OnlineGrossSales", Decimal.MinValue)
            _offlineGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "OfflineGrossSales", Decimal.MinValue)
            _deliveryGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "DeliveryGrossSales", Decimal.MinValue)
            _onlineDeliveryGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "OnlineDeliveryGrossSales", Decimal.MinValue)
            _pickupGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "PickupGrossSales", Decimal.MinValue)
            _onlinePickupGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "OnlinePickupGrossSales", Decimal.MinValue)
            _counterGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "CounterGrossSales", Decimal.MinValue)
            _ready2GoGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "Ready2GoGrossSales", Decimal.MinValue)
            _driveThroughGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "DriveThroughGrossSales", Decimal.MinValue)
            ' The Integer counts are read with Integer as the type argument. The helper is asked
            ' for Integer, not Decimal, for these nine columns.
            _deliveryTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Integer)(row, "DeliveryTransactionCount", Integer.MinValue)
            _onlineDeliveryTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Integer)(row, "OnlineDeliveryTransactionCount", Integer.MinValue)
            _pickupTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Integer)(row, "PickupTransactionCount", Integer.MinValue)
            _onlinePickupTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Integer)(row, "OnlinePickupTransactionCount", Integer.MinValue)
            _counterTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Integer)(row, "CounterTransactionCount", Integer.MinValue)
            _ready2GoTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Integer)(row, "Ready2GoTransactionCount", Integer.MinValue)
            _driveThroughTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Integer)(row, "DriveThroughTransactionCount", Integer.MinValue)
            _cancelledTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Integer)(row, "CancelledTransactionCount", Integer.MinValue)
            _noSaleTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Integer)(row, "NoSaleTransactionCount", Integer.MinValue)
            ' The five Decimal figures use the same Decimal.MinValue fallback as the sales
            ' columns.
            _managementDollars = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "ManagementDollars", Decimal.MinValue)
            _kitchenDollars = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "KitchenDollars", Decimal.MinValue)
            _driverDollars = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "DriverDollars", Decimal.MinValue)
            _franchiseeDollars = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "FranchiseeDollars", Decimal.MinValue)
            _totalHours = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "TotalHours", Decimal.MinValue)
            _pizzaCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Integer)(row, "PizzaCount", Integer.MinValue)
            ' The last column read. If this literal and the query column differ, the field gets
            ' the fallback value.
            _eagleCar = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Integer)(row, "EagleCar", Integer.MinValue)
        End Sub

        ''' <summary>
        ''' This overload closes the reader after loading one record. A caller looping over a
        ''' multi-row reader must use the two-argument overload with closeAfterRead set to False.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            ' Passing True closes the reader once this one record is loaded, so the reader cannot
            ' be used to load further rows.
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' No Read call is made here, so the reader must already be positioned on the record to
        ''' load. The caller keeps responsibility for advancing it.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' The base constructor runs before any column is read from the reader.
            MyBase.new()
            ' The same names and fallbacks as the DataRow constructor are used, so both sources
            ' produce the same values for the same data.
            _fiscalWeek = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "FiscalWeek", Nothing)
            ' Values come from the reader's current record. Each call passes the column name as a
            ' literal, matching the property name.
            _weekEndingDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "WeekEndingDate", Nothing)
            _daySegment = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "DaySegment", Nothing)
            _grossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "GrossSales", Decimal.MinValue)
            _netSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "NetSales", Decimal.MinValue)
            _tax = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Tax", Decimal.MinValue)
            _taxableSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TaxableSales", Decimal.MinValue)
            _onlineGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "OnlineGrossSales", Decimal.MinValue)
            _offlineGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "OfflineGrossSales", Decimal.MinValue)
            _deliveryGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "DeliveryGrossSales", Decimal.MinValue)
            _onlineDeliveryGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "OnlineDeliveryGrossSales", Decimal.MinValue)
            _pickupGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "PickupGrossSales", Decimal.MinValue)
            _onlinePickupGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "OnlinePickupGrossSales", Decimal.MinValue)
            _counterGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "CounterGrossSales", Decimal.MinValue)
            _ready2GoGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Ready2GoGrossSales", Decimal.MinValue)
            _driveThroughGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "DriveThroughGrossSales", Decimal.MinValue)
            ' The Integer columns are requested as Integer, with the same Integer.MinValue
            ' fallback as the DataRow path.
            _deliveryTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "DeliveryTransactionCount", Integer.MinValue)
            _onlineDeliveryTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "OnlineDeliveryTransactionCount", Integer.MinValue)
            _pickupTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "PickupTransactionCount", Integer.MinValue)
            _onlinePickupTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "OnlinePickupTransactionCount", Integer.MinValue)
            _counterTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "CounterTransactionCount", Integer.MinValue)
            _ready2GoTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "Ready2GoTransactionCount", Integer.MinValue)
            _driveThroughTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "DriveThroughTransactionCount", Integer.MinValue)
            _cancelledTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "CancelledTransactionCount", Integer.MinValue)
            _noSaleTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "NoSaleTransactionCount", Integer.MinValue)
            _managementDollars = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "ManagementDollars", Decimal.MinValue)
            _kitchenDollars = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "KitchenDollars", Decimal.MinValue)
            _driverDollars = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "DriverDollars", Decimal.MinValue)
            _franchiseeDollars = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "FranchiseeDollars", Decimal.MinValue)
            _totalHours = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TotalHours", Decimal.MinValue)
            _pizzaCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "PizzaCount", Integer.MinValue)
            ' The last read. Only after this does the close step below run.
            _eagleCar = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "EagleCar", Integer.MinValue)
            ' Closing happens only after every field has been read. Moving it earlier would make
            ' the remaining reads run against a closed reader.
            If closeAfterRead Then
                ' If any read above throws, the constructor leaves before this line, and the
                ' reader stays open whatever closeAfterRead says.
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Loads from a dictionary keyed by property name, such as one shaped like Items. Note that
        ''' the string fields fall back to String.Empty here, not Nothing.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            ' The base constructor runs first, then each value is looked up by its property name
            ' as the key.
            MyBase.new()
            ' String.Empty matches what Empty stores for text. A record loaded this way with
            ' missing keys therefore has the same text values as Empty, unlike one loaded from a
            ' row or reader.
            _fiscalWeek = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "FiscalWeek", String.Empty)
            ' Text keys fall back to String.Empty, so a text field built by this constructor is
            ' never Nothing because of a missing key.
            _weekEndingDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "WeekEndingDate", String.Empty)
            _daySegment = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "DaySegment", String.Empty)
            ' Numeric keys fall back to Decimal.MinValue, the same value the row and reader paths
            ' use.
            _grossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "GrossSales", Decimal.MinValue)
            _netSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSales", Decimal.MinValue)
            _tax = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Tax", Decimal.MinValue)
            _taxableSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TaxableSales", Decimal.MinValue)
            _onlineGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "OnlineGrossSales", Decimal.MinValue)
            _offlineGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "OfflineGrossSales", Decimal.MinValue)
            _deliveryGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "DeliveryGrossSales", Decimal.MinValue)
            _onlineDeliveryGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "OnlineDeliveryGrossSales", Decimal.MinValue)
            _pickupGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "PickupGrossSales", Decimal.MinValue)
            _onlinePickupGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "OnlinePickupGrossSales", Decimal.MinValue)
            _counterGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "CounterGrossSales", Decimal.MinValue)
            _ready2GoGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Ready2GoGrossSales", Decimal.MinValue)
            _driveThroughGrossSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "DriveThroughGrossSales", Decimal.MinValue)
            ' The nine Integer counts fall back to Integer.MinValue, the value Empty stores for
            ' them.
            _deliveryTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "DeliveryTransactionCount", Integer.MinValue)
            _onlineDeliveryTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "OnlineDeliveryTransactionCount", Integer.MinValue)
            _pickupTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "PickupTransactionCount", Integer.MinValue)
            _onlinePickupTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "OnlinePickupTransactionCount", Integer.MinValue)
            _counterTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "CounterTransactionCount", Integer.MinValue)
            _ready2GoTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "Ready2GoTransactionCount", Integer.MinValue)
            _driveThroughTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "DriveThroughTransactionCount", Integer.MinValue)
            _cancelledTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "CancelledTransactionCount", Integer.MinValue)
            _noSaleTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "NoSaleTransactionCount", Integer.MinValue)
            _managementDollars = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "ManagementDollars", Decimal.MinValue)
            _kitchenDollars = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "KitchenDollars", Decimal.MinValue)
            _driverDollars = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "DriverDollars", Decimal.MinValue)
            _franchiseeDollars = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "FranchiseeDollars", Decimal.MinValue)
            _totalHours = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalHours", Decimal.MinValue)
            _pizzaCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "PizzaCount", Integer.MinValue)
            ' After this line the record matches Empty exactly in every field whose key was
            ' missing.
            _eagleCar = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "EagleCar", Integer.MinValue)
        End Sub

        ''' <summary>
        ''' This is the cache behind Items. Nothing means it must be rebuilt. Every setter resets it
        ''' when a value actually changes.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        ''' <summary>
        ''' XmlIgnore keeps XmlSerializer from writing this derived dictionary. The individual
        ''' properties are serialized instead.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' The dictionary is built on the first read after construction, or after any
                ' setter has cleared it.
                If _items Is Nothing Then
                    ' The dictionary uses the default comparer for string keys, which is
                    ' case-sensitive. Items("grossSales") would not find the "GrossSales" entry.
                    _items = New Dictionary(Of String, Object)()
                    ' Each entry holds the field's value at the moment the dictionary is built.
                    ' Keys must be unique because Dictionary.Add throws on a duplicate key, so a
                    ' repeated name would fail on the first read of Items. The key order follows
                    ' the field order and PropertyInformation.
                    _items.Add("FiscalWeek", _fiscalWeek)
                    ' The string fields are stored as references. Strings are immutable, so an
                    ' entry cannot change after it is added.
                    _items.Add("WeekEndingDate", _weekEndingDate)
                    _items.Add("DaySegment", _daySegment)
                    ' Each Decimal is boxed as it is added, so the entry is a copy. A later write
                    ' to _grossSales does not alter it, which is why the setters discard the whole
                    ' dictionary.
                    _items.Add("GrossSales", _grossSales)
                    _items.Add("NetSales", _netSales)
                    _items.Add("Tax", _tax)
                    _items.Add("TaxableSales", _taxableSales)
                    _items.Add("OnlineGrossSales", _onlineGrossSales)
                    _items.Add("OfflineGrossSales", _offlineGrossSales)
                    _items.Add("DeliveryGrossSales", _deliveryGrossSales)
                    _items.Add("OnlineDeliveryGrossSales", _onlineDeliveryGrossSales)
                    _items.Add("PickupGrossSales", _pickupGrossSales)
                    _items.Add("OnlinePickupGrossSales", _onlinePickupGrossSales)
                    _items.Add("CounterGrossSales", _counterGrossSales)
                    _items.Add("Ready2GoGrossSales", _ready2GoGrossSales)
                    _items.Add("DriveThroughGrossSales", _driveThroughGrossSales)
                    ' Integer fields are stored as boxed Integer and decimal fields as boxed
                    ' Decimal. A reader of Items must cast each entry to the matching type.
                    _items.Add("DeliveryTransactionCount", _deliveryTransactionCount)
                    _items.Add("OnlineDeliveryTransactionCount", _onlineDeliveryTransactionCount)
                    _items.Add("PickupTransactionCount", _pickupTransactionCount)
                    _items.Add("OnlinePickupTransactionCount", _onlinePickupTransactionCount)
                    _items.Add("CounterTransactionCount", _counterTransactionCount)
                    _items.Add("Ready2GoTransactionCount", _ready2GoTransactionCount)
                    _items.Add("DriveThroughTransactionCount", _driveThroughTransactionCount)
                    _items.Add("CancelledTransactionCount", _cancelledTransactionCount)
                    _items.Add("NoSaleTransactionCount", _noSaleTransactionCount)
                    ' The Decimal dollar and hours figures follow, added as entries 26 to 30 in
                    ' order.
                    _items.Add("ManagementDollars", _managementDollars)
                    _items.Add("KitchenDollars", _kitchenDollars)
                    _items.Add("DriverDollars", _driverDollars)
                    _items.Add("FranchiseeDollars", _franchiseeDollars)
                    _items.Add("TotalHours", _totalHours)
                    _items.Add("PizzaCount", _pizzaCount)
                    ' The thirty-second and last entry. After the Add calls finish, the dictionary
                    ' is stored in _items for reuse.
                    _items.Add("EagleCar", _eagleCar)
                End If
                ' The same dictionary instance is returned on every read until a setter clears it.
                Return _items
            End Get
        End Property

#Region "~ Static Methods ~"
        ''' <summary>
        ''' One instance is held for the whole type, shared by every caller of Empty.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Shared _empty As MonthlyActivitySalesGross
        ''' <summary>
        ''' Returns a record whose text fields are String.Empty and whose numeric fields are
        ''' MinValue. These match the fallbacks the loaders use for missing values. Every caller
        ''' gets the same instance, so a property set on it is seen by every other use of Empty.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As MonthlyActivitySalesGross
            Get
                ' The instance is built on first use only. Later calls return the stored one
                ' without resetting its values.
                If _empty Is Nothing Then
                    ' A fresh object holds Nothing and 0, so each setter below sees a difference
                    ' from its current value.
                    Dim emptyInstance As New MonthlyActivitySalesGross()
                    With emptyInstance
                        ' These go through the setters, not the fields. Each differs from the
                        ' fresh object's Nothing or 0, so each raises OnPropertyChanged and clears
                        ' the cache on the shared instance.
                        .FiscalWeek = String.Empty
                        ' FiscalWeek was set just above. The other two text properties now move
                        ' from Nothing to String.Empty, and each raises its own notification.
                        .WeekEndingDate = String.Empty
                        .DaySegment = String.Empty
                        ' Decimal.MinValue here equals the loaders' numeric fallback, so a loaded
                        ' field equal to Empty.GrossSales was missing from the source.
                        .GrossSales = Decimal.MinValue
                        .NetSales = Decimal.MinValue
                        .Tax = Decimal.MinValue
                        .TaxableSales = Decimal.MinValue
                        .OnlineGrossSales = Decimal.MinValue
                        .OfflineGrossSales = Decimal.MinValue
                        .DeliveryGrossSales = Decimal.MinValue
                        .OnlineDeliveryGrossSales = Decimal.MinValue
                        .PickupGrossSales = Decimal.MinValue
                        .OnlinePickupGrossSales = Decimal.MinValue
                        .CounterGrossSales = Decimal.MinValue
                        .Ready2GoGrossSales = Decimal.MinValue
                        .DriveThroughGrossSales = Decimal.MinValue
                        ' The Integer counts get Integer.MinValue, -2147483648, matching the
                        ' loaders' Integer fallback.
                        .DeliveryTransactionCount = Integer.MinValue
                        .OnlineDeliveryTransactionCount = Integer.MinValue
                        .PickupTransactionCount = Integer.MinValue
                        .OnlinePickupTransactionCount = Integer.MinValue
                        .CounterTransactionCount = Integer.MinValue
                        .Ready2GoTransactionCount = Integer.MinValue
                        .DriveThroughTransactionCount = Integer.MinValue
                        .CancelledTransactionCount = Integer.MinValue
                        .NoSaleTransactionCount = Integer.MinValue
                        ' The five Decimal figures after the counts also get Decimal.MinValue.
                        .ManagementDollars = Decimal.MinValue
                        .KitchenDollars = Decimal.MinValue
                        .DriverDollars = Decimal.MinValue
                        .FranchiseeDollars = Decimal.MinValue
                        .TotalHours = Decimal.MinValue
                        .PizzaCount = Integer.MinValue
                        ' By this point all 32 setters have run and 32 notifications have fired.
                        ' _items remains Nothing because nothing read Items in between.
                        .EagleCar = Integer.MinValue
                    End With
                    ' _empty is assigned only after the With block finishes, so later calls find
                    ' an instance with every property already set.
                    _empty = emptyInstance
                End If
                ' Every caller after the first receives this same stored instance.
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Lists the public properties in the same order as the fields and the Items keys. A new
        ''' collection is built on every call, so callers may change the result without affecting
        ''' later calls.
        ''' </summary>
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            ' The collection is filled in the same order as the constructor arguments, with
            ' FiscalWeek first and EagleCar last.
            Dim props As New RENVATEC.Utilities.PropertyInfoCollection()
            ' The With block works on the Type object for this class. GetProperty searches its
            ' public members by exact, case-sensitive name.
            With GetType(MonthlyActivitySalesGross)
                ' Each name must match a property name exactly. If a property were renamed without
                ' updating its string here, GetProperty would return Nothing and that Nothing
                ' would be added to the collection.
                props.Add(.GetProperty("FiscalWeek"))
                ' WeekEndingDate is at zero-based position 1, the same place it holds among the
                ' Items entries added.
                props.Add(.GetProperty("WeekEndingDate"))
                props.Add(.GetProperty("DaySegment"))
                ' The Decimal sales properties begin here at position 3 and run to position 15
                ' with DriveThroughGrossSales.
                props.Add(.GetProperty("GrossSales"))
                props.Add(.GetProperty("NetSales"))
                props.Add(.GetProperty("Tax"))
                props.Add(.GetProperty("TaxableSales"))
                props.Add(.GetProperty("OnlineGrossSales"))
                props.Add(.GetProperty("OfflineGrossSales"))
                props.Add(.GetProperty("DeliveryGrossSales"))
                props.Add(.GetProperty("OnlineDeliveryGrossSales"))
                props.Add(.GetProperty("PickupGrossSales"))
                props.Add(.GetProperty("OnlinePickupGrossSales"))
                props.Add(.GetProperty("CounterGrossSales"))
                props.Add(.GetProperty("Ready2GoGrossSales"))
                props.Add(.GetProperty("DriveThroughGrossSales"))
                ' The nine Integer transaction counts take positions 16 to 24.
                props.Add(.GetProperty("DeliveryTransactionCount"))
                props.Add(.GetProperty("OnlineDeliveryTransactionCount"))
                props.Add(.GetProperty("PickupTransactionCount"))
                props.Add(.GetProperty("OnlinePickupTransactionCount"))
                props.Add(.GetProperty("CounterTransactionCount"))
                props.Add(.GetProperty("Ready2GoTransactionCount"))
                props.Add(.GetProperty("DriveThroughTransactionCount"))
                props.Add(.GetProperty("CancelledTransactionCount"))
                props.Add(.GetProperty("NoSaleTransactionCount"))
                ' Positions 25 to 29 are the five Decimal figures, ending with TotalHours.
                props.Add(.GetProperty("ManagementDollars"))
                props.Add(.GetProperty("KitchenDollars"))
                props.Add(.GetProperty("DriverDollars"))
                props.Add(.GetProperty("FranchiseeDollars"))
                props.Add(.GetProperty("TotalHours"))
                ' PizzaCount and EagleCar fill positions 30 and 31, so the list has 32 entries in
                ' all.
                props.Add(.GetProperty("PizzaCount"))
                props.Add(.GetProperty("EagleCar"))
            End With
            ' The caller gets this new collection; no copy is kept in the class.
            Return props
        End Function

        ''' <summary>
        ''' Reader columns use the same names as the properties, so the reader mapping is exactly
        ''' the property list.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            ' Calling PropertyInformation means each call builds a fresh collection. If column
            ' names ever stopped matching property names, only this method's result would need to
            ' differ.
            Return PropertyInformation()
        End Function
#End Region

    End Class
End Namespace
