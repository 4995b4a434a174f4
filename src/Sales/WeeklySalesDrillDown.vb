' Carries thirteen figures keyed by a trading date and a store name as an EntityBase, which can be
' filled from a DataRow, from an IDictionary or from explicit arguments. The constructors write
' fields directly. After construction, each setter stores a value only when it differs, then
' clears the cached Items dictionary and calls OnPropertyChanged. Items, Empty,
' PropertyInformation and both keyed constructors use the same thirteen names, so a renamed
' property must be changed in each. Values are kept exactly as supplied, and nothing here derives
' one figure from another.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.ComponentModel
Imports System.Data.Common
Imports System.Xml.Serialization
Imports Brinofen.Common.Correction
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Extensions
Imports Brinofen.Common
Imports Brinofen.Common.Data.SqlDataHelper
Imports RENVATEC.Utilities
Imports MxConstants = RENVATEC.Utilities.MxConstants

Namespace Sales

#Region "WeeklySalesDrillDown class"

    ''' <summary>
    ''' Entity whose thirteen properties share one pattern: a private field, a getter returning it,
    ''' and a setter that skips equal values and otherwise stores the value, sets _items to Nothing
    ''' and calls OnPropertyChanged with the property's name. Items carries XmlIgnore, so XML
    ''' serialization writes the individual properties rather than the cached dictionary.
    ''' </summary>
    <Serializable()> _
    Public Class WeeklySalesDrillDown
        Inherits EntityBase


#Region "Constructors"

        ''' <summary>
        ''' Leaves fields at their initializers: Decimal and numeric fields zero, both strings
        ''' Nothing and both dates at the DateTime default.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Assigns all thirteen fields directly, so no change test runs and no notification is
        ''' raised. transactionAvg is taken as given and is not computed from sales and
        ''' transactionCount: with sales 500 and transactionCount 20, a caller passing 30 still
        ''' stores 30.
        ''' </summary>
        Public Sub New(ByVal tradingDate As DateTime, ByVal dayOfWeek As String, ByVal sales As Decimal, ByVal transactionCount As Int64, ByVal transactionAvg As Double, ByVal salesLY As Decimal, ByVal salesLW As Decimal, ByVal transLY As Decimal, ByVal transLW As Decimal, ByVal ticketLY As Decimal, ByVal ticketLW As Decimal, ByVal storeName As String, ByVal weekEndingDate As DateTime)
            _tradingDate = tradingDate
            _dayOfWeek = dayOfWeek
            _sales = sales
            _transactionCount = transactionCount
            _transactionAvg = transactionAvg
            _salesLY = salesLY
            _salesLW = salesLW
            _transLY = transLY
            _transLW = transLW
            _ticketLY = ticketLY
            _ticketLW = ticketLW
            _storeName = storeName
            _weekEndingDate = weekEndingDate
        End Sub

        ''' <summary>
        ''' Reads each column by name through MxDataUtility, with the third argument as the
        ''' fallback. The fallback for DayOfWeek and StoreName is Nothing here but String.Empty in
        ''' the dictionary constructor and Empty, so either may appear.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            _tradingDate = MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "TradingDate", MxConstants.DATETIME_NULL)
            _dayOfWeek = MxDataUtility.TryGetValueFromRow(Of String)(row, "DayOfWeek", Nothing)
            _sales = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "Sales", Decimal.Zero)
            ' The Integer literal 0 widens to Int64, which Option Strict allows, matching the
            ' Int64 field.
            _transactionCount = MxDataUtility.TryGetValueFromRow(Of Int64)(row, "TransactionCount", 0)
            _transactionAvg = MxDataUtility.TryGetValueFromRow(Of Double)(row, "TransactionAvg", 0)
            _salesLY = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "SalesLY", Decimal.Zero)
            _salesLW = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "SalesLW", Decimal.Zero)
            ' TransLY and TransLW are read as Decimal while TransactionCount is Int64, so those
            ' two fields can hold fractional values and TransactionCount cannot.
            _transLY = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "TransLY", Decimal.Zero)
            _transLW = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "TransLW", Decimal.Zero)
            _ticketLY = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "TicketLY", Decimal.Zero)
            _ticketLW = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "TicketLW", Decimal.Zero)
            _storeName = MxDataUtility.TryGetValueFromRow(Of String)(row, "StoreName", Nothing)
            _weekEndingDate = MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "WeekEndingDate", MxConstants.DATETIME_NULL)
        End Sub

        ''' <summary>
        ''' Uses the same keys as the DataRow constructor and as Items, so an Items dictionary from
        ''' another instance supplies every key looked up here.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _tradingDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "TradingDate", MxConstants.DATETIME_NULL)
            _dayOfWeek = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "DayOfWeek", String.Empty)
            _sales = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales", Decimal.Zero)
            _transactionCount = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "TransactionCount", 0)
            _transactionAvg = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "TransactionAvg", 0)
            _salesLY = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesLY", Decimal.Zero)
            _salesLW = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesLW", Decimal.Zero)
            _transLY = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransLY", Decimal.Zero)
            _transLW = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransLW", Decimal.Zero)
            _ticketLY = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TicketLY", Decimal.Zero)
            _ticketLW = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TicketLW", Decimal.Zero)
            _storeName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "StoreName", String.Empty)
            _weekEndingDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "WeekEndingDate", MxConstants.DATETIME_NULL)
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Lazily built snapshot of the thirteen fields keyed by property name; Nothing means it is
        ''' rebuilt on the next read.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Rebuilt only when Nothing; otherwise the same dictionary is returned. The boxed
                ' values inside it are copies, so a dictionary fetched before a later setter call
                ' still shows the old Sales or counts.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("TradingDate", _tradingDate)
                    _items.Add("DayOfWeek", _dayOfWeek)
                    _items.Add("Sales", _sales)
                    _items.Add("TransactionCount", _transactionCount)
                    _items.Add("TransactionAvg", _transactionAvg)
                    _items.Add("SalesLY", _salesLY)
                    _items.Add("SalesLW", _salesLW)
                    _items.Add("TransLY", _transLY)
                    _items.Add("TransLW", _transLW)
                    _items.Add("TicketLY", _ticketLY)
                    _items.Add("TicketLW", _ticketLW)
                    _items.Add("StoreName", _storeName)
                    _items.Add("WeekEndingDate", _weekEndingDate)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' One instance shared across the process, created on the first read.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As WeeklySalesDrillDown
        Public Shared ReadOnly Property Empty() As WeeklySalesDrillDown
            Get
                ' Filled through the setters. On a fresh instance the Decimal and numeric
                ' assignments equal the initializers and are skipped, while DayOfWeek and
                ' StoreName go from Nothing to String.Empty and notify. Every caller shares this
                ' object, so changing a property on it is visible to all later readers of Empty.
                If _empty Is Nothing Then
                    Dim emptyInstance As New WeeklySalesDrillDown()
                    With emptyInstance
                        .TradingDate = MxConstants.DATETIME_NULL
                        .DayOfWeek = String.Empty
                        .Sales = Decimal.Zero
                        .TransactionCount = 0
                        .TransactionAvg = 0
                        .SalesLY = Decimal.Zero
                        .SalesLW = Decimal.Zero
                        .TransLY = Decimal.Zero
                        .TransLW = Decimal.Zero
                        .TicketLY = Decimal.Zero
                        .TicketLW = Decimal.Zero
                        .StoreName = String.Empty
                        .WeekEndingDate = MxConstants.DATETIME_NULL
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _tradingDate As DateTime
        Public Overridable Property TradingDate() As DateTime
            Get
                Return _tradingDate
            End Get
            Set(ByVal value As DateTime)
                ' Boxing a DateTime never yields Nothing, so this reduces to Not
                ' _tradingDate.Equals(value), which compares ticks and ignores DateTimeKind.
                If CObj(_tradingDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not _tradingDate.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_tradingDate) IsNot Nothing) Then
                    _tradingDate = value
                    _items = Nothing
                    OnPropertyChanged("TradingDate")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _dayOfWeek As String
        Public Overridable Property DayOfWeek() As String
            Get
                Return _dayOfWeek
            End Get
            Set(ByVal value As String)
                ' The three-way null test treats Nothing to text, text to different text, and text
                ' to Nothing as changes; short-circuiting keeps Equals off a Nothing _dayOfWeek.
                ' The comparison is ordinal and case-sensitive, so "Mon" replacing "MON" notifies.
                If _dayOfWeek Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso (Not _dayOfWeek.Equals(value)) OrElse value Is Nothing AndAlso _dayOfWeek IsNot Nothing) Then
                    _dayOfWeek = value
                    _items = Nothing
                    OnPropertyChanged("DayOfWeek")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _sales As Decimal = Decimal.Zero
        Public Overridable Property Sales() As Decimal
            Get
                Return _sales
            End Get
            Set(ByVal value As Decimal)
                ' Decimal.Equals compares numeric value and not scale, so replacing 10.0 with
                ' 10.00 is not a change and raises nothing.
                If CObj(_sales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not _sales.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_sales) IsNot Nothing) Then
                    _sales = value
                    _items = Nothing
                    OnPropertyChanged("Sales")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionCount As Int64 = 0
        Public Overridable Property TransactionCount() As Int64
            Get
                Return _transactionCount
            End Get
            Set(ByVal value As Int64)
                ' Int64 equality only; the Nothing checks on boxed values are always false for a
                ' value type.
                If CObj(_transactionCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not _transactionCount.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_transactionCount) IsNot Nothing) Then
                    _transactionCount = value
                    _items = Nothing
                    OnPropertyChanged("TransactionCount")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionAvg As Double = 0
        Public Overridable Property TransactionAvg() As Double
            Get
                Return _transactionAvg
            End Get
            Set(ByVal value As Double)
                ' Double.Equals counts NaN as equal to NaN and 0.0 as equal to -0.0, so neither
                ' pair triggers a notification.
                If CObj(_transactionAvg) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not _transactionAvg.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_transactionAvg) IsNot Nothing) Then
                    _transactionAvg = value
                    _items = Nothing
                    OnPropertyChanged("TransactionAvg")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesLY As Decimal = Decimal.Zero
        Public Overridable Property SalesLY() As Decimal
            Get
                Return _salesLY
            End Get
            Set(ByVal value As Decimal)
                ' Same Decimal value comparison as Sales; differences only in trailing-zero scale
                ' are ignored.
                If CObj(_salesLY) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not _salesLY.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_salesLY) IsNot Nothing) Then
                    _salesLY = value
                    _items = Nothing
                    OnPropertyChanged("SalesLY")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesLW As Decimal = Decimal.Zero
        Public Overridable Property SalesLW() As Decimal
            Get
                Return _salesLW
            End Get
            Set(ByVal value As Decimal)
                ' Each setter clears _items for the whole entity, so changing any single figure
                ' makes the next Items read re-copy all thirteen fields.
                If CObj(_salesLW) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not _salesLW.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_salesLW) IsNot Nothing) Then
                    _salesLW = value
                    _items = Nothing
                    OnPropertyChanged("SalesLW")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transLY As Decimal = Decimal.Zero
        Public Overridable Property TransLY() As Decimal
            Get
                Return _transLY
            End Get
            Set(ByVal value As Decimal)
                ' Setting this leaves TransactionCount and TransactionAvg untouched; no field is
                ' kept in step with another.
                If CObj(_transLY) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not _transLY.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_transLY) IsNot Nothing) Then
                    _transLY = value
                    _items = Nothing
                    OnPropertyChanged("TransLY")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transLW As Decimal = Decimal.Zero
        Public Overridable Property TransLW() As Decimal
            Get
                Return _transLW
            End Get
            Set(ByVal value As Decimal)
                If CObj(_transLW) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not _transLW.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_transLW) IsNot Nothing) Then
                    _transLW = value
                    _items = Nothing
                    OnPropertyChanged("TransLW")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _ticketLY As Decimal = Decimal.Zero
        Public Overridable Property TicketLY() As Decimal
            Get
                Return _ticketLY
            End Get
            Set(ByVal value As Decimal)
                ' No relationship to TicketLW, Sales or the transaction figures is enforced; the
                ' value is stored as supplied once it differs by value.
                If CObj(_ticketLY) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not _ticketLY.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_ticketLY) IsNot Nothing) Then
                    _ticketLY = value
                    _items = Nothing
                    OnPropertyChanged("TicketLY")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _ticketLW As Decimal = Decimal.Zero
        Public Overridable Property TicketLW() As Decimal
            Get
                Return _ticketLW
            End Get
            Set(ByVal value As Decimal)
                If CObj(_ticketLW) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not _ticketLW.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_ticketLW) IsNot Nothing) Then
                    _ticketLW = value
                    _items = Nothing
                    OnPropertyChanged("TicketLW")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _storeName As String
        Public Overridable Property StoreName() As String
            Get
                Return _storeName
            End Get
            Set(ByVal value As String)
                ' Same null-aware ordinal test as DayOfWeek; Nothing and String.Empty count as
                ' different, so moving StoreName between the two notifies.
                If _storeName Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso (Not _storeName.Equals(value)) OrElse value Is Nothing AndAlso _storeName IsNot Nothing) Then
                    _storeName = value
                    _items = Nothing
                    OnPropertyChanged("StoreName")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _weekEndingDate As DateTime
        Public Overridable Property WeekEndingDate() As DateTime
            Get
                Return _weekEndingDate
            End Get
            Set(ByVal value As DateTime)
                ' Compared by ticks as for TradingDate; nothing checks how WeekEndingDate relates
                ' to TradingDate.
                If CObj(_weekEndingDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not _weekEndingDate.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_weekEndingDate) IsNot Nothing) Then
                    _weekEndingDate = value
                    _items = Nothing
                    OnPropertyChanged("WeekEndingDate")
                End If
            End Set
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Builds a new collection on every call by looking up each property by name.
        ''' Type.GetProperty gives Nothing for a name with no matching public property, so these
        ''' strings must follow any rename. The order of the Add calls fixes the column order seen
        ''' by whatever consumes the collection.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim columns As New PropertyInfoCollection
            Dim t As Type = GetType(WeeklySalesDrillDown)
            columns.Add(t.GetProperty("TradingDate"))
            columns.Add(t.GetProperty("DayOfWeek"))
            columns.Add(t.GetProperty("Sales"))
            columns.Add(t.GetProperty("TransactionCount"))
            columns.Add(t.GetProperty("TransactionAvg"))
            columns.Add(t.GetProperty("SalesLY"))
            columns.Add(t.GetProperty("SalesLW"))
            columns.Add(t.GetProperty("TransLY"))
            columns.Add(t.GetProperty("TransLW"))
            columns.Add(t.GetProperty("TicketLY"))
            columns.Add(t.GetProperty("TicketLW"))
            columns.Add(t.GetProperty("StoreName"))
            columns.Add(t.GetProperty("WeekEndingDate"))
            Return columns
        End Function

        ''' <summary>
        ''' Forwards to PropertyInformation, so the reader description and the full property list
        ''' stay identical.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return WeeklySalesDrillDown.PropertyInformation()
        End Function

#End Region

    End Class

#End Region


End Namespace
