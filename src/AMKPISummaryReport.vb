' Holds one flat record of 31 named values (sales amounts, customer counts, labour measures, item
' variance figures and grouping labels) and carries it between data sources and callers. The
' full-argument, DataRow, IDataReader and IDictionary constructors write the backing fields
' directly, while the copy constructor alone goes through the property setters. Each setter writes
' only when the new value differs from the stored one, then discards the cached Items dictionary
' and calls OnPropertyChanged with the property's name. Items lazily rebuilds a name-to-value
' dictionary from the current fields. The shared Empty property returns a cached default instance,
' and PropertyInformation lists the reflected properties in the same fixed order used throughout.
Imports System.Reflection
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

''' <summary>
''' Marked Serializable, so binary serialization carries every instance field, the _items cache
''' included; the XmlIgnore on Items keeps that dictionary out of XmlSerializer output.
''' </summary>
<Serializable()> _
	Public Class AMKPISummaryReport
		Inherits EntityBase
#Region "Private Members"

    ''' <summary>
    ''' Has no initializer, so a parameterless instance starts at 0, while the DataRow, reader and
    ''' dictionary constructors and Empty all use Long.MinValue as their fallback. DebuggerBrowsable
    ''' Never on these fields hides them from debugger variable windows, leaving the properties as
    ''' the visible view of the data.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entity As String
    ''' <summary>
    ''' Decimal fields start at Decimal.Zero, the same value the data constructors pass as their
    ''' fallback, so a figure never assigned reads the same on a parameterless instance.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netSales As Decimal = Decimal.Zero
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netSalesAvg As Decimal = Decimal.Zero
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesWTDLY As Decimal = Decimal.Zero
    ''' <summary>
    ''' Several measures are Double while the sales amounts are Decimal. Constructors, setters and
    ''' Items each keep a field's own type, so consumers of Items receive boxed Double or boxed
    ''' Decimal values accordingly.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _priorYear As Double = 0
    ''' <summary>
    ''' Customer counts are Integer, but CustomersPriorYear is Double, so the related counts do not
    ''' share one numeric type.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customers As Integer = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customersWTDLY As Integer = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customersPriorYear As Double = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _ticketAverage As Double = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cash As Double = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _void As Double = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _deletions As Double = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _kPISales As Decimal = Decimal.Zero
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _teamHours As Double = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _teamCost As Double = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _actualSPH As Double = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _avePH As Double = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemDescription As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemVarianceQty As Decimal = Decimal.Zero
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemSoldQty As Decimal = Decimal.Zero
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemWasteValue As Decimal = Decimal.Zero
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemVarianceType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemSortCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _areaManager As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _state As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _type As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _periodName As String
    ''' <summary>
    ''' Starts False, and every fallback and Empty also use False, so a record is hidden by this
    ''' flag unless a source or caller sets it.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _visible As Boolean = False
    ''' <summary>
    ''' Starts at 1, not 0, and the DataRow, reader and dictionary fallbacks and Empty all use 1 as
    ''' well.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeCount As Integer = 1
    ''' <summary>
    ''' The snapshot returned by Items, where Nothing means it must be rebuilt. Every setter resets
    ''' it to Nothing after a real change. The direct-field constructors leave it at its initial
    ''' Nothing, so the first Items read after construction builds it from the current fields.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#End Region

#Region "Public Properties"

    Public Overridable Property EntityID() As Long
		Get
        Return _entityID
		End Get
		Set(ByVal value As Long)
        ' For a Long, CObj boxes the value, and a boxed value is never Nothing, so the first and
        ' third clauses are always False and the test reduces to Not _entityID.Equals(value).
        ' Example: a new instance holds 0, so setting 42 stores it, drops the Items cache and
        ' raises the event, while setting 42 again does nothing.
        If CObj(_entityID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _entityID.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_entityID) Is Nothing Then
          _entityID = value
          'Assigning value clears Items dictionary
          _items = Nothing
          ' Called only after the field and cache are updated, so a handler that reads EntityID or
          ' Items sees the new value.
          OnPropertyChanged("EntityID")
        End If
			End Set
    End Property

    Public Overridable Property [Entity]() As String
		Get
        Return _entity
		End Get
		Set(ByVal value As String)
        ' AndAlso binds tighter than OrElse, so this reads as three alternatives: Nothing to
        ' non-Nothing, non-Nothing to a different non-Nothing, or non-Nothing to Nothing. The
        ' first alternative short-circuits when _entity is Nothing, so _entity.Equals is reached
        ' only with a non-Nothing field. Example: Nothing to "" counts as a change, but Nothing to
        ' Nothing does not.
        If _entity Is Nothing AndAlso Not value Is Nothing OrElse Not value Is Nothing AndAlso Not _entity.Equals(value) OrElse value Is Nothing AndAlso Not _entity Is Nothing Then
          _entity = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("Entity")
        End If
			End Set
    End Property

    Public Overridable Property NetSales() As Decimal
		Get
        Return _netSales
		End Get
		Set(ByVal value As Decimal)
        ' Decimal.Equals compares numeric value, not scale. With 1.0 stored, assigning 1.00 is not
        ' a change, so the stored 1.0 and its scale are kept and no event is raised.
        If CObj(_netSales) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _netSales.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_netSales) Is Nothing Then
          _netSales = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("NetSales")
        End If
			End Set
    End Property

    Public Overridable Property NetSalesAvg() As Decimal
		Get
        Return _netSalesAvg
		End Get
		Set(ByVal value As Decimal)
        ' Stored exactly as given and never computed from NetSales, StoreCount or any other field
        ' in this class, so changing NetSales leaves this value untouched.
        If CObj(_netSalesAvg) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _netSalesAvg.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_netSalesAvg) Is Nothing Then
          _netSalesAvg = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("NetSalesAvg")
        End If
			End Set
    End Property

    Public Overridable Property SalesWTDLY() As Decimal
		Get
        Return _salesWTDLY
		End Get
		Set(ByVal value As Decimal)
        ' Only a differing value clears _items. Assigning the same amount keeps the existing
        ' dictionary, so a caller already holding Items still sees values that match the fields.
        If CObj(_salesWTDLY) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _salesWTDLY.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_salesWTDLY) Is Nothing Then
          _salesWTDLY = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("SalesWTDLY")
        End If
			End Set
    End Property

    Public Overridable Property PriorYear() As Double 
		Get
        Return _priorYear
		End Get
		Set(ByVal value As Double )
        ' Double.Equals treats 0.0 and -0.0 as equal, and NaN as equal to NaN. Replacing 0.0 with
        ' -0.0, or NaN with NaN, therefore raises no event and keeps the old field value.
        If CObj(_priorYear) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _priorYear.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_priorYear) Is Nothing Then
          _priorYear = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("PriorYear")
        End If
			End Set
    End Property

    Public Overridable Property Customers() As Integer 
		Get
        Return _customers
		End Get
		Set(ByVal value As Integer )
        ' A plain Integer comparison. 120 to 120 is skipped, while 120 to 121 stores the new
        ' count, clears _items and raises "Customers".
        If CObj(_customers) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _customers.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_customers) Is Nothing Then
          _customers = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("Customers")
        End If
			End Set
    End Property

    Public Overridable Property CustomersWTDLY() As Integer 
		Get
        Return _customersWTDLY
		End Get
		Set(ByVal value As Integer )
        ' Held as Integer while the related CustomersPriorYear is Double. No member here combines
        ' the two, so any ratio between them is computed outside this class.
        If CObj(_customersWTDLY) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _customersWTDLY.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_customersWTDLY) Is Nothing Then
          _customersWTDLY = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("CustomersWTDLY")
        End If
			End Set
    End Property

    Public Overridable Property CustomersPriorYear() As Double 
		Get
        Return _customersPriorYear
		End Get
		Set(ByVal value As Double )
        ' Empty assigns Nothing here, which VB converts to 0.0 for a Double. A fresh instance
        ' already holds 0, so that assignment fails this test and raises no event.
        If CObj(_customersPriorYear) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _customersPriorYear.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_customersPriorYear) Is Nothing Then
          _customersPriorYear = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("CustomersPriorYear")
        End If
			End Set
    End Property

    Public Overridable Property TicketAverage() As Double 
		Get
        Return _ticketAverage
		End Get
		Set(ByVal value As Double )
        ' A stored value only; nothing in this class derives it from NetSales and Customers, so
        ' setting either of those leaves TicketAverage unchanged.
        If CObj(_ticketAverage) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _ticketAverage.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_ticketAverage) Is Nothing Then
          _ticketAverage = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("TicketAverage")
        End If
			End Set
    End Property

    Public Overridable Property Cash() As Double 
		Get
        Return _cash
		End Get
		Set(ByVal value As Double )
        ' The name passed to OnPropertyChanged also serves as the Items key and the string given
        ' to GetProperty in PropertyInformation. Renaming the property means updating all three
        ' strings together.
        If CObj(_cash) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _cash.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_cash) Is Nothing Then
          _cash = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("Cash")
        End If
			End Set
    End Property

    Public Overridable Property Void() As Double 
		Get
        Return _void
		End Get
		Set(ByVal value As Double )
        ' A change here invalidates the whole Items dictionary, not just its Void entry, so the
        ' next Items read rebuilds all 31 entries.
        If CObj(_void) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _void.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_void) Is Nothing Then
          _void = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("Void")
        End If
			End Set
    End Property

    Public Overridable Property Deletions() As Double 
		Get
        Return _deletions
		End Get
		Set(ByVal value As Double )
        ' 0 is both the field initializer and the data-constructor fallback, so setting 0 on a
        ' fresh instance changes nothing and raises no event.
        If CObj(_deletions) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _deletions.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_deletions) Is Nothing Then
          _deletions = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("Deletions")
        End If
			End Set
    End Property

    Public Overridable Property KPISales() As Decimal
		Get
        Return _kPISales
		End Get
		Set(ByVal value As Decimal)
        ' Kept separate from NetSales. The two Decimal fields are set, compared and cached
        ' independently, and Empty resets both to Decimal.Zero.
        If CObj(_kPISales) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _kPISales.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_kPISales) Is Nothing Then
          _kPISales = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("KPISales")
        End If
			End Set
    End Property

    Public Overridable Property TeamHours() As Double 
		Get
        Return _teamHours
		End Get
		Set(ByVal value As Double )
        ' Not linked to TeamCost, ActualSPH or AvePH in this class, so changing the hours leaves
        ' those values as they were.
        If CObj(_teamHours) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _teamHours.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_teamHours) Is Nothing Then
          _teamHours = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("TeamHours")
        End If
			End Set
    End Property

    Public Overridable Property TeamCost() As Double 
		Get
        Return _teamCost
		End Get
		Set(ByVal value As Double )
        ' Same change test as the other Double measures. Example: 150.5 to 150.5 is ignored, while
        ' 150.5 to 151 stores the value and raises "TeamCost".
        If CObj(_teamCost) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _teamCost.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_teamCost) Is Nothing Then
          _teamCost = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("TeamCost")
        End If
			End Set
    End Property

    Public Overridable Property ActualSPH() As Double 
		Get
        Return _actualSPH
		End Get
		Set(ByVal value As Double )
        ' Stored, not computed: no member here divides a sales figure by TeamHours, so this holds
        ' whatever the data source or caller supplied.
        If CObj(_actualSPH) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _actualSPH.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_actualSPH) Is Nothing Then
          _actualSPH = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("ActualSPH")
        End If
			End Set
    End Property

    Public Overridable Property AvePH() As Double 
		Get
        Return _avePH
		End Get
		Set(ByVal value As Double )
        ' Like ActualSPH, an independent Double. Assigning it neither reads nor changes any other
        ' measure.
        If CObj(_avePH) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _avePH.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_avePH) Is Nothing Then
          _avePH = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("AvePH")
        End If
			End Set
    End Property

    Public Overridable Property ItemCode() As String
		Get
        Return _itemCode
		End Get
		Set(ByVal value As String)
        ' String.Equals is ordinal and case-sensitive, so "a1" to "A1" counts as a change, stores
        ' the new code and raises the event.
        If _itemCode Is Nothing AndAlso Not value Is Nothing OrElse Not value Is Nothing AndAlso Not _itemCode.Equals(value) OrElse value Is Nothing AndAlso Not _itemCode Is Nothing Then
          _itemCode = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("ItemCode")
        End If
			End Set
    End Property

    Public Overridable Property ItemDescription() As String
		Get
        Return _itemDescription
		End Get
		Set(ByVal value As String)
        ' The DataRow and reader constructors pass Nothing as the fallback for this string, while
        ' the dictionary constructor passes String.Empty. The setter treats those two as different
        ' values, so moving from one to the other raises an event.
        If _itemDescription Is Nothing AndAlso Not value Is Nothing OrElse Not value Is Nothing AndAlso Not _itemDescription.Equals(value) OrElse value Is Nothing AndAlso Not _itemDescription Is Nothing Then
          _itemDescription = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("ItemDescription")
        End If
			End Set
    End Property

    Public Overridable Property ItemVarianceQty() As Decimal
		Get
        Return _itemVarianceQty
		End Get
		Set(ByVal value As Decimal)
        ' No range check is applied, so positive, negative or zero quantities are all accepted and
        ' only equality with the stored value matters.
        If CObj(_itemVarianceQty) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _itemVarianceQty.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_itemVarianceQty) Is Nothing Then
          _itemVarianceQty = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("ItemVarianceQty")
        End If
			End Set
    End Property

    Public Overridable Property ItemSoldQty() As Decimal
		Get
        Return _itemSoldQty
		End Get
		Set(ByVal value As Decimal)
        ' Decimal equality by value again: 3 to 3.0 is not a change, while 3 to 4 clears _items
        ' and raises "ItemSoldQty".
        If CObj(_itemSoldQty) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _itemSoldQty.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_itemSoldQty) Is Nothing Then
          _itemSoldQty = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("ItemSoldQty")
        End If
			End Set
    End Property

    Public Overridable Property ItemWasteValue() As Decimal
		Get
        Return _itemWasteValue
		End Get
		Set(ByVal value As Decimal)
        ' Independent of the two quantity fields. Changing the waste value does not adjust
        ' ItemVarianceQty or ItemSoldQty.
        If CObj(_itemWasteValue) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _itemWasteValue.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_itemWasteValue) Is Nothing Then
          _itemWasteValue = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("ItemWasteValue")
        End If
			End Set
    End Property

    Public Overridable Property ItemVarianceType() As String
		Get
        Return _itemVarianceType
		End Get
		Set(ByVal value As String)
        ' Free text with no check against a set of allowed values, so any string, Nothing
        ' included, is stored if it differs from the current one.
        If _itemVarianceType Is Nothing AndAlso Not value Is Nothing OrElse Not value Is Nothing AndAlso Not _itemVarianceType.Equals(value) OrElse value Is Nothing AndAlso Not _itemVarianceType Is Nothing Then
          _itemVarianceType = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("ItemVarianceType")
        End If
			End Set
    End Property

    Public Overridable Property ItemSortCode() As String
		Get
        Return _itemSortCode
		End Get
		Set(ByVal value As String)
        ' Replacing a non-Nothing code with Nothing passes through the third alternative, so
        ' Nothing is stored and the event raised.
        If _itemSortCode Is Nothing AndAlso Not value Is Nothing OrElse Not value Is Nothing AndAlso Not _itemSortCode.Equals(value) OrElse value Is Nothing AndAlso Not _itemSortCode Is Nothing Then
          _itemSortCode = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("ItemSortCode")
        End If
			End Set
    End Property

    Public Overridable Property AreaManager() As String
		Get
        Return _areaManager
		End Get
		Set(ByVal value As String)
        ' Whitespace counts in the ordinal comparison, so "Lee" to "Lee " is a change.
        If _areaManager Is Nothing AndAlso Not value Is Nothing OrElse Not value Is Nothing AndAlso Not _areaManager.Equals(value) OrElse value Is Nothing AndAlso Not _areaManager Is Nothing Then
          _areaManager = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("AreaManager")
        End If
			End Set
    End Property

    Public Overridable Property [State]() As String
		Get
        Return _state
		End Get
		Set(ByVal value As String)
        ' The brackets let the name be declared as an identifier; callers in this file still write
        ' it unbracketed as State.
        If _state Is Nothing AndAlso Not value Is Nothing OrElse Not value Is Nothing AndAlso Not _state.Equals(value) OrElse value Is Nothing AndAlso Not _state Is Nothing Then
          _state = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("State")
        End If
			End Set
    End Property

    ''' <summary>
    ''' Type is a VB keyword, so the brackets are required here. Code inside this class that means
    ''' System.Type has to qualify it, as PropertyInformation does.
    ''' </summary>
    Public Overridable Property [Type]() As String
		Get
        Return _type
		End Get
		Set(ByVal value As String)
        If _type Is Nothing AndAlso Not value Is Nothing OrElse Not value Is Nothing AndAlso Not _type.Equals(value) OrElse value Is Nothing AndAlso Not _type Is Nothing Then
          _type = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("Type")
        End If
			End Set
    End Property

    Public Overridable Property PeriodName() As String
		Get
        Return _periodName
		End Get
		Set(ByVal value As String)
        ' Nothing to String.Empty and String.Empty to Nothing both count as changes under this
        ' test, while "" to "" does not.
        If _periodName Is Nothing AndAlso Not value Is Nothing OrElse Not value Is Nothing AndAlso Not _periodName.Equals(value) OrElse value Is Nothing AndAlso Not _periodName Is Nothing Then
          _periodName = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("PeriodName")
        End If
			End Set
    End Property

    Public Overridable Property Visible() As Boolean 
		Get
        Return _visible
		End Get
		Set(ByVal value As Boolean )
        ' For a Boolean the test reduces to inequality. False to False is ignored, while False to
        ' True stores the flag, clears _items and raises "Visible"; nothing in this class acts on
        ' the flag.
        If CObj(_visible) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _visible.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_visible) Is Nothing Then
          _visible = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("Visible")
        End If
			End Set
    End Property

    Public Overridable Property StoreCount() As Integer 
		Get
        Return _storeCount
		End Get
		Set(ByVal value As Integer )
        ' Accepts any Integer, including 0 or negatives, because the setter only checks for a
        ' change from the current value.
        If CObj(_storeCount) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _storeCount.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_storeCount) Is Nothing Then
          _storeCount = value
          'Assigning value clears Items dictionary
          _items = Nothing
          OnPropertyChanged("StoreCount")
        End If
			End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Leaves every field at its initializer: 0 or 0.0 for numbers, Decimal.Zero for amounts,
    ''' Nothing for strings, False for Visible and 1 for StoreCount. No event is raised and Items is
    ''' not yet built.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Copies each argument straight into its field without the setters, so no property-change
    ''' events fire and no value is compared or checked. Arguments bind by position, and many
    ''' neighbouring parameters share a type (Double, Decimal or String), so changing their order
    ''' would swap values without a compile error.
    ''' </summary>
    Public Sub New(ByVal entityID As Long, _
                   ByVal entity As String, _
                   ByVal netSales As Decimal, _
                   ByVal netSalesAvg As Decimal, _
                   ByVal salesWTDLY As Decimal, _
                   ByVal priorYear As Double, _
                   ByVal customers As Integer, _
                   ByVal customersWTDLY As Integer, _
                   ByVal customersPriorYear As Double, _
                   ByVal ticketAverage As Double, _
                   ByVal cash As Double, _
                   ByVal void As Double, _
                   ByVal deletions As Double, _
                   ByVal kPISales As Decimal, _
                   ByVal teamHours As Double, _
                   ByVal teamCost As Double, _
                   ByVal actualSPH As Double, _
                   ByVal avePH As Double, _
                   ByVal itemCode As String, _
                   ByVal itemDescription As String, _
                   ByVal itemVarianceQty As Decimal, _
                   ByVal itemSoldQty As Decimal, _
                   ByVal itemWasteValue As Decimal, _
                   ByVal itemVarianceType As String, _
                   ByVal itemSortCode As String, _
                   ByVal areaManager As String, _
                   ByVal state As String, _
                   ByVal type As String, _
                   ByVal periodName As String, _
                   ByVal visible As Boolean, _
                   ByVal storeCount As Integer)
      ' Writing fields directly leaves _items at its initial Nothing, so the first Items read
      ' reflects these arguments.
      _entityID = entityID
      _entity = entity
      _netSales = netSales
      _netSalesAvg = netSalesAvg
      _salesWTDLY = salesWTDLY
      _priorYear = priorYear
      _customers = customers
      _customersWTDLY = customersWTDLY
      _customersPriorYear = customersPriorYear
      _ticketAverage = ticketAverage
      _cash = cash
      _void = void
      _deletions = deletions
      _kPISales = kPISales
      _teamHours = teamHours
      _teamCost = teamCost
      _actualSPH = actualSPH
      _avePH = avePH
      _itemCode = itemCode
      _itemDescription = itemDescription
      _itemVarianceQty = itemVarianceQty
      _itemSoldQty = itemSoldQty
      _itemWasteValue = itemWasteValue
      _itemVarianceType = itemVarianceType
      _itemSortCode = itemSortCode
      _areaManager = areaManager
      _state = state
      _type = type
      _periodName = periodName
      _visible = visible
      _storeCount = storeCount
    End Sub

    ''' <summary>
    ''' Reads one column per field by name through DataHelper. The third argument is the fallback
    ''' handed to DataHelper, and its type matches the receiving field. Fields are written directly,
    ''' so no change events fire.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
            _entityID = DataHelper.TryGetValueFromRow(row, "EntityID", Long.MinValue)
      ' CType(Nothing, String) gives the fallback an explicit String type instead of an untyped
      ' Nothing, so this constructor's string fallback is Nothing, unlike the dictionary
      ' constructor's String.Empty.
      _entity = DataHelper.TryGetValueFromRow(row, "Entity", CType(Nothing, String))
            _netSales = DataHelper.TryGetValueFromRow(row, "NetSales", Decimal.Zero)
            _netSalesAvg = DataHelper.TryGetValueFromRow(row, "NetSalesAvg", Decimal.Zero)
            _salesWTDLY = DataHelper.TryGetValueFromRow(row, "SalesWTDLY", Decimal.Zero)
            ' 0.0 is a Double literal matching the Double field; the Integer fields use 0 and the
            ' Decimal ones Decimal.Zero, so each fallback already has its field's type.
            _priorYear = DataHelper.TryGetValueFromRow(row, "PriorYear", 0.0)
            _customers = DataHelper.TryGetValueFromRow(row, "Customers", 0)
            _customersWTDLY = DataHelper.TryGetValueFromRow(row, "CustomersWTDLY", 0)
            _customersPriorYear = DataHelper.TryGetValueFromRow(row, "CustomersPriorYear", 0.0)
            _ticketAverage = DataHelper.TryGetValueFromRow(row, "TicketAverage", 0.0)
            _cash = DataHelper.TryGetValueFromRow(row, "Cash", 0.0)
            _void = DataHelper.TryGetValueFromRow(row, "Void", 0.0)
            _deletions = DataHelper.TryGetValueFromRow(row, "Deletions", 0.0)
            _kPISales = DataHelper.TryGetValueFromRow(row, "KPISales", Decimal.Zero)
            _teamHours = DataHelper.TryGetValueFromRow(row, "TeamHours", 0.0)
            _teamCost = DataHelper.TryGetValueFromRow(row, "TeamCost", 0.0)
            _actualSPH = DataHelper.TryGetValueFromRow(row, "ActualSPH", 0.0)
            _avePH = DataHelper.TryGetValueFromRow(row, "AvePH", 0.0)
      _itemCode = DataHelper.TryGetValueFromRow(row, "ItemCode", CType(Nothing, String))
      _itemDescription = DataHelper.TryGetValueFromRow(row, "ItemDescription", CType(Nothing, String))
            _itemVarianceQty = DataHelper.TryGetValueFromRow(row, "ItemVarianceQty", Decimal.Zero)
            _itemSoldQty = DataHelper.TryGetValueFromRow(row, "ItemSoldQty", Decimal.Zero)
            _itemWasteValue = DataHelper.TryGetValueFromRow(row, "ItemWasteValue", Decimal.Zero)
      _itemVarianceType = DataHelper.TryGetValueFromRow(row, "ItemVarianceType", CType(Nothing, String))
      _itemSortCode = DataHelper.TryGetValueFromRow(row, "ItemSortCode", CType(Nothing, String))
      _areaManager = DataHelper.TryGetValueFromRow(row, "AreaManager", CType(Nothing, String))
      _state = DataHelper.TryGetValueFromRow(row, "State", CType(Nothing, String))
      _type = DataHelper.TryGetValueFromRow(row, "Type", CType(Nothing, String))
      _periodName = DataHelper.TryGetValueFromRow(row, "PeriodName", CType(Nothing, String))
      _visible = DataHelper.TryGetValueFromRow(row, "Visible", False)
            ' Fallback 1 matches the field initializer and the value Empty assigns.
            _storeCount = DataHelper.TryGetValueFromRow(row, "StoreCount", 1)
    End Sub

    ''' <summary>
    ''' Delegates with closeAfterRead True, so the reader is closed once this record's fields are
    ''' taken and yields no further rows.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
      Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Pass False when reading many records from one reader and building one instance per record.
    ''' With True, the reader is closed after the first instance.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            _entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
      _entity = DataHelper.TryGetValueFromReader(reader, "Entity", CType(Nothing, String))
            _netSales = DataHelper.TryGetValueFromReader(reader, "NetSales", Decimal.Zero)
            _netSalesAvg = DataHelper.TryGetValueFromReader(reader, "NetSalesAvg", Decimal.Zero)
            _salesWTDLY = DataHelper.TryGetValueFromReader(reader, "SalesWTDLY", Decimal.Zero)
            _priorYear = DataHelper.TryGetValueFromReader(reader, "PriorYear", 0.0)
            _customers = DataHelper.TryGetValueFromReader(reader, "Customers", 0)
            _customersWTDLY = DataHelper.TryGetValueFromReader(reader, "CustomersWTDLY", 0)
            _customersPriorYear = DataHelper.TryGetValueFromReader(reader, "CustomersPriorYear", 0.0)
            _ticketAverage = DataHelper.TryGetValueFromReader(reader, "TicketAverage", 0.0)
            _cash = DataHelper.TryGetValueFromReader(reader, "Cash", 0.0)
            _void = DataHelper.TryGetValueFromReader(reader, "Void", 0.0)
            _deletions = DataHelper.TryGetValueFromReader(reader, "Deletions", 0.0)
            _kPISales = DataHelper.TryGetValueFromReader(reader, "KPISales", Decimal.Zero)
            _teamHours = DataHelper.TryGetValueFromReader(reader, "TeamHours", 0.0)
            _teamCost = DataHelper.TryGetValueFromReader(reader, "TeamCost", 0.0)
            _actualSPH = DataHelper.TryGetValueFromReader(reader, "ActualSPH", 0.0)
            _avePH = DataHelper.TryGetValueFromReader(reader, "AvePH", 0.0)
      _itemCode = DataHelper.TryGetValueFromReader(reader, "ItemCode", CType(Nothing, String))
      _itemDescription = DataHelper.TryGetValueFromReader(reader, "ItemDescription", CType(Nothing, String))
            _itemVarianceQty = DataHelper.TryGetValueFromReader(reader, "ItemVarianceQty", Decimal.Zero)
            _itemSoldQty = DataHelper.TryGetValueFromReader(reader, "ItemSoldQty", Decimal.Zero)
            _itemWasteValue = DataHelper.TryGetValueFromReader(reader, "ItemWasteValue", Decimal.Zero)
      _itemVarianceType = DataHelper.TryGetValueFromReader(reader, "ItemVarianceType", CType(Nothing, String))
      _itemSortCode = DataHelper.TryGetValueFromReader(reader, "ItemSortCode", CType(Nothing, String))
      _areaManager = DataHelper.TryGetValueFromReader(reader, "AreaManager", CType(Nothing, String))
      _state = DataHelper.TryGetValueFromReader(reader, "State", CType(Nothing, String))
      _type = DataHelper.TryGetValueFromReader(reader, "Type", CType(Nothing, String))
      _periodName = DataHelper.TryGetValueFromReader(reader, "PeriodName", CType(Nothing, String))
      _visible = DataHelper.TryGetValueFromReader(reader, "Visible", False)
            _storeCount = DataHelper.TryGetValueFromReader(reader, "StoreCount", 1)
      ' Closing happens only after all 31 fields are read. If an exception is thrown while
      ' reading, this line is not reached and the reader stays open.
      If closeAfterRead Then
        reader.Close()
      End If
    End Sub

    ''' <summary>
    ''' Uses the same keys and numeric, Boolean and StoreCount fallbacks as the DataRow and reader
    ''' constructors, except that every string fallback here is String.Empty rather than Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
            _entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
      _entity = DataHelper.TryGetValueFromDictionary(dictionary, "Entity", String.Empty)
            _netSales = DataHelper.TryGetValueFromDictionary(dictionary, "NetSales", Decimal.Zero)
            _netSalesAvg = DataHelper.TryGetValueFromDictionary(dictionary, "NetSalesAvg", Decimal.Zero)
            _salesWTDLY = DataHelper.TryGetValueFromDictionary(dictionary, "SalesWTDLY", Decimal.Zero)
            _priorYear = DataHelper.TryGetValueFromDictionary(dictionary, "PriorYear", 0.0)
            _customers = DataHelper.TryGetValueFromDictionary(dictionary, "Customers", 0)
            _customersWTDLY = DataHelper.TryGetValueFromDictionary(dictionary, "CustomersWTDLY", 0)
            _customersPriorYear = DataHelper.TryGetValueFromDictionary(dictionary, "CustomersPriorYear", 0.0)
            _ticketAverage = DataHelper.TryGetValueFromDictionary(dictionary, "TicketAverage", 0.0)
            _cash = DataHelper.TryGetValueFromDictionary(dictionary, "Cash", 0.0)
            _void = DataHelper.TryGetValueFromDictionary(dictionary, "Void", 0.0)
            _deletions = DataHelper.TryGetValueFromDictionary(dictionary, "Deletions", 0.0)
            _kPISales = DataHelper.TryGetValueFromDictionary(dictionary, "KPISales", Decimal.Zero)
            _teamHours = DataHelper.TryGetValueFromDictionary(dictionary, "TeamHours", 0.0)
            _teamCost = DataHelper.TryGetValueFromDictionary(dictionary, "TeamCost", 0.0)
            _actualSPH = DataHelper.TryGetValueFromDictionary(dictionary, "ActualSPH", 0.0)
            _avePH = DataHelper.TryGetValueFromDictionary(dictionary, "AvePH", 0.0)
      _itemCode = DataHelper.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
      _itemDescription = DataHelper.TryGetValueFromDictionary(dictionary, "ItemDescription", String.Empty)
            _itemVarianceQty = DataHelper.TryGetValueFromDictionary(dictionary, "ItemVarianceQty", Decimal.Zero)
            _itemSoldQty = DataHelper.TryGetValueFromDictionary(dictionary, "ItemSoldQty", Decimal.Zero)
            _itemWasteValue = DataHelper.TryGetValueFromDictionary(dictionary, "ItemWasteValue", Decimal.Zero)
      _itemVarianceType = DataHelper.TryGetValueFromDictionary(dictionary, "ItemVarianceType", String.Empty)
      _itemSortCode = DataHelper.TryGetValueFromDictionary(dictionary, "ItemSortCode", String.Empty)
      _areaManager = DataHelper.TryGetValueFromDictionary(dictionary, "AreaManager", String.Empty)
      _state = DataHelper.TryGetValueFromDictionary(dictionary, "State", String.Empty)
      _type = DataHelper.TryGetValueFromDictionary(dictionary, "Type", String.Empty)
      _periodName = DataHelper.TryGetValueFromDictionary(dictionary, "PeriodName", String.Empty)
      _visible = DataHelper.TryGetValueFromDictionary(dictionary, "Visible", False)
            _storeCount = DataHelper.TryGetValueFromDictionary(dictionary, "StoreCount", 1)
    End Sub

    ''' <summary>
    ''' Copies by assigning each property, so every setter runs against this instance's initial
    ''' values. A value equal to its initializer is skipped; any other is stored and passed to
    ''' OnPropertyChanged. Example: a source with EntityID Long.MinValue and Entity "" triggers
    ''' both, while StoreCount 1 triggers nothing. A Nothing source throws NullReferenceException on
    ''' the first line. Because the properties are Overridable, a derived class's overrides run here
    ''' before its own constructor body.
    ''' </summary>
    Public Sub New(ByVal source As AMKPISummaryReport)
            EntityID = source.EntityID
      Entity = source.Entity
            NetSales = source.NetSales
            NetSalesAvg = source.NetSalesAvg
            SalesWTDLY = source.SalesWTDLY
            PriorYear = source.PriorYear
            Customers = source.Customers
            CustomersWTDLY = source.CustomersWTDLY
            CustomersPriorYear = source.CustomersPriorYear
            TicketAverage = source.TicketAverage
            Cash = source.Cash
            [Void] = source.Void
            Deletions = source.Deletions
            KPISales = source.KPISales
            TeamHours = source.TeamHours
            TeamCost = source.TeamCost
            ActualSPH = source.ActualSPH
            AvePH = source.AvePH
      ItemCode = source.ItemCode
      ItemDescription = source.ItemDescription
            ItemVarianceQty = source.ItemVarianceQty
            ItemSoldQty = source.ItemSoldQty
            ItemWasteValue = source.ItemWasteValue
      ItemVarianceType = source.ItemVarianceType
      ItemSortCode = source.ItemSortCode
      AreaManager = source.AreaManager
      State = source.State
      Type = source.Type
      PeriodName = source.PeriodName
      Visible = source.Visible
      StoreCount = source.StoreCount
    End Sub

#End Region

#Region "Overridden Properties"

    ''' <summary>
    ''' XmlIgnore keeps this dictionary out of XmlSerializer output.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
      Get
        ' Built only when _items is Nothing, that is, on the first read after construction or
        ' after any setter changed a value; otherwise the same dictionary object is returned.
        ' Example: NetSales 10 set to 12 clears _items, and the next read builds a new dictionary
        ' whose "NetSales" entry is a boxed 12.
        If _items Is Nothing Then
          _items = New System.Collections.Generic.Dictionary(Of String, Object)()
                    ' Value-type fields are boxed into the dictionary, so editing an entry changes
                    ' neither the field nor the property. The 31 keys are the property names and
                    ' are all distinct, so no Add hits a duplicate key.
                    _items.Add("EntityID", _entityID)
          _items.Add("Entity", _entity)
                    _items.Add("NetSales", _netSales)
                    _items.Add("NetSalesAvg", _netSalesAvg)
                    _items.Add("SalesWTDLY", _salesWTDLY)
                    _items.Add("PriorYear", _priorYear)
                    _items.Add("Customers", _customers)
                    _items.Add("CustomersWTDLY", _customersWTDLY)
                    _items.Add("CustomersPriorYear", _customersPriorYear)
                    _items.Add("TicketAverage", _ticketAverage)
                    _items.Add("Cash", _cash)
                    _items.Add("Void", _void)
                    _items.Add("Deletions", _deletions)
                    _items.Add("KPISales", _kPISales)
                    _items.Add("TeamHours", _teamHours)
                    _items.Add("TeamCost", _teamCost)
                    _items.Add("ActualSPH", _actualSPH)
                    _items.Add("AvePH", _avePH)
          _items.Add("ItemCode", _itemCode)
          _items.Add("ItemDescription", _itemDescription)
                    _items.Add("ItemVarianceQty", _itemVarianceQty)
                    _items.Add("ItemSoldQty", _itemSoldQty)
                    _items.Add("ItemWasteValue", _itemWasteValue)
          _items.Add("ItemVarianceType", _itemVarianceType)
          _items.Add("ItemSortCode", _itemSortCode)
          _items.Add("AreaManager", _areaManager)
          _items.Add("State", _state)
          _items.Add("Type", _type)
          _items.Add("PeriodName", _periodName)
                    _items.Add("Visible", _visible)
                    _items.Add("StoreCount", _storeCount)
        End If
        ' A caller that kept an earlier Items reference keeps that old dictionary after a setter
        ' discards _items; only a fresh read of Items returns current values.
        Return _items
      End Get
    End Property

#End Region

#Region "Static Interface"

    ''' <summary>
    ''' Shared cache behind Empty, built on the first read and then reused.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As AMKPISummaryReport
    ''' <summary>
    ''' Returns one shared instance, not a fresh one per call, so setting a property on the result
    ''' changes what every later Empty read returns.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As AMKPISummaryReport
      Get
        ' Building goes through the setters on a parameterless instance, so only values that
        ' differ from the field initializers change anything. EntityID 0 to Long.MinValue and each
        ' string Nothing to String.Empty raise events, while NetSales Decimal.Zero, Visible False
        ' and StoreCount 1 match their initializers and raise none.
        If _empty Is Nothing Then
          Dim emptyInstance As New AMKPISummaryReport()
          With emptyInstance
                        .EntityID = Long.MinValue
            .Entity = String.Empty
                        .NetSales = Decimal.Zero
                        .NetSalesAvg = Decimal.Zero
                        .SalesWTDLY = Decimal.Zero
                        ' Nothing assigned to a Double or Integer property converts to 0, which
                        ' equals the initializer, so these assignments leave the fields unchanged
                        ' and raise no events.
                        .PriorYear = Nothing
                        .Customers = Nothing
                        .CustomersWTDLY = Nothing
                        .CustomersPriorYear = Nothing
                        .TicketAverage = Nothing
                        .Cash = Nothing
                        .Void = Nothing
                        .Deletions = Nothing
                        .KPISales = Decimal.Zero
                        .TeamHours = Nothing
                        .TeamCost = Nothing
                        .ActualSPH = Nothing
                        .AvePH = Nothing
            .ItemCode = String.Empty
            .ItemDescription = String.Empty
                        .ItemVarianceQty = Decimal.Zero
                        .ItemSoldQty = Decimal.Zero
                        .ItemWasteValue = Decimal.Zero
            .ItemVarianceType = String.Empty
            .ItemSortCode = String.Empty
            .AreaManager = String.Empty
            .State = String.Empty
            .Type = String.Empty
            .PeriodName = String.Empty
                        .Visible = False
                        .StoreCount = 1
          End With
          ' Stored only after the With block finishes, so the shared cache receives the fully
          ' populated instance.
          _empty = emptyInstance
        End If
        Return _empty
      End Get
    End Property
    ''' <summary>
    ''' Builds a new collection on each call, listing the 31 public properties in the same order as
    ''' the fields, constructor parameters and Items keys. Type.GetProperty returns Nothing for a
    ''' name with no matching public property, so a renamed property left unchanged here adds a
    ''' Nothing entry. Because t is fixed to this class, properties added only in a derived class
    ''' are not listed.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Dim properties As New RENVATEC.Utilities.PropertyInfoCollection
      Dim t As System.Type = GetType(AMKPISummaryReport)
      properties.Add(t.GetProperty("EntityID"))
      properties.Add(t.GetProperty("Entity"))
      properties.Add(t.GetProperty("NetSales"))
      properties.Add(t.GetProperty("NetSalesAvg"))
      properties.Add(t.GetProperty("SalesWTDLY"))
      properties.Add(t.GetProperty("PriorYear"))
      properties.Add(t.GetProperty("Customers"))
      properties.Add(t.GetProperty("CustomersWTDLY"))
      properties.Add(t.GetProperty("CustomersPriorYear"))
      properties.Add(t.GetProperty("TicketAverage"))
      properties.Add(t.GetProperty("Cash"))
      properties.Add(t.GetProperty("Void"))
      properties.Add(t.GetProperty("Deletions"))
      properties.Add(t.GetProperty("KPISales"))
      properties.Add(t.GetProperty("TeamHours"))
      properties.Add(t.GetProperty("TeamCost"))
      properties.Add(t.GetProperty("ActualSPH"))
      properties.Add(t.GetProperty("AvePH"))
      properties.Add(t.GetProperty("ItemCode"))
      properties.Add(t.GetProperty("ItemDescription"))
      properties.Add(t.GetProperty("ItemVarianceQty"))
      properties.Add(t.GetProperty("ItemSoldQty"))
      properties.Add(t.GetProperty("ItemWasteValue"))
      properties.Add(t.GetProperty("ItemVarianceType"))
      properties.Add(t.GetProperty("ItemSortCode"))
      properties.Add(t.GetProperty("AreaManager"))
      properties.Add(t.GetProperty("State"))
      properties.Add(t.GetProperty("Type"))
      properties.Add(t.GetProperty("PeriodName"))
      properties.Add(t.GetProperty("Visible"))
      properties.Add(t.GetProperty("StoreCount"))
      Return properties
    End Function
    ''' <summary>
    ''' Returns exactly the PropertyInformation list, so reader-based callers and general callers
    ''' see the same properties in the same order, in a newly built collection each time.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Return PropertyInformation()
    End Function

#End Region
  End Class
