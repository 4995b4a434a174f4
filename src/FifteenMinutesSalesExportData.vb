' Holds one row of a sales export that is broken down by service type and by time interval, and
' gives that row to the rest of the program in several forms. A row can be filled from a data
' reader, from a dictionary, from explicit arguments, or through property setters. Each setter
' writes its field only when the value really changes, then clears the cached Items dictionary and
' raises a change notification. Items and PropertyInformation expose the same 23 values under the
' same names and in the same order. The list class builds many rows from one reader and can turn
' the list back into a reader by using that property set.
Imports System
Imports System.Diagnostics
Imports System.Xml.Serialization
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Messaging
Imports System.ComponentModel
Imports System.Reflection
Imports Brinofen.Common
Imports Brinofen.Common.Crypto
Imports Brinofen.Common.Configuration
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Xml
Imports Brinofen.Common.Text
Imports Brinofen.Common.Dynamics
Imports Brinofen.Common.L10N
Imports RENVATEC.Utilities
Imports System.Xml.Xsl
Imports System.Web

''' <summary>
''' The class is marked for binary serialization, so every instance field travels with an object,
''' including the _items cache. The shared _empty field is not part of any instance, so it is not
''' serialized.
''' </summary>
<Serializable()> _
Public Class FifteenMinutesSalesExportData
    Inherits Brinofen.Common.Domain.EntityBase

#Region "Fields of FifteenMinutesSalesExportData"

    ''' <summary>
    ''' Each backing field is hidden from the debugger, so a debugger shows the public properties
    ''' instead. Each field is paired with one property, one Items key and one PropertyInformation
    ''' entry, all under the same name. Adding a field means adding it in all of those places and in
    ''' every constructor.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _storeNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _netSales As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _serviceType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _serviceTypeEnum As MxEnums.PosServiceType
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionCount As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _checkAvg As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _currentDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _currentDateString As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _intervalStart As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _intervalEndString As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _intervalStartString As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _intervalEnd As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _tradingDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _tradingDateString As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _minuteStart As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _serviceTypeNetSales As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _serviceTypeTransactionCount As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _serviceTypeCheckAverage As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _serviceTypeCumulativeSales As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _intervalAmount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _intervalCount As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _intervalAvg As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _intervalCumulativeAmount As Decimal
    ''' <summary>
    ''' This is the shared instance that Empty returns. It stays Nothing until the first read of
    ''' Empty builds it.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As FifteenMinutesSalesExportData
    ''' <summary>
    ''' This is the cache behind Items. It is Nothing until Items is first read. Every setter resets
    ''' it to Nothing, and no constructor touches it, so a newly built object always builds its
    ''' dictionary from the current fields.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region "Properties of FifteenMinutesSalesExportData"

    ''' <summary>
    ''' Gets/Sets Store number
    ''' </summary>	
    Public Overridable Property StoreNumber() As String
        Get
            Return _storeNumber
        End Get
        Set(ByVal value As String)
            ' AndAlso binds tighter than OrElse, so the test has three separate clauses. In the
            ' first, Nothing becomes "12": the first clause is true and the field is written. In
            ' the second, "12" becomes "12": Equals is true, so nothing is written and no event is
            ' raised. In the third, "12" becomes Nothing: only the third clause is true. The
            ' second clause calls Equals only after the first has failed with a non-null value, so
            ' Equals never runs on a Nothing field there.
            If _storeNumber Is Nothing AndAlso value IsNot Nothing OrElse _
                (value IsNot Nothing AndAlso Not _storeNumber.Equals(value)) OrElse _
                (value Is Nothing AndAlso _storeNumber IsNot Nothing) Then
                _storeNumber = value
                ' The cache is cleared before the notification is raised. A handler that reads
                ' Items while handling it gets a dictionary built from the new values.
                ' Moving the clear below the notification would change what handlers see.
                ' Items is built once and reused. Clearing it here makes the next Items read
                ' rebuild from the fields. Any new setter must do the same, or Items keeps
                ' reporting the old value.
                _items = Nothing
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets Net sales
    ''' </summary>	
    Public Overridable Property NetSales() As Decimal
        Get
            Return _netSales
        End Get
        Set(ByVal value As Decimal)
            ' CObj boxes the Decimal, and a boxed value type is never Nothing, so the first and
            ' third clauses are always False and only Not Equals decides. Decimal equality ignores
            ' trailing zeros. Setting 10.50 when the field holds 10.5 therefore counts as no
            ' change: the field keeps 10.5 and no notification is raised.
            If CObj(_netSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _netSales.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_netSales) IsNot Nothing) Then
                _netSales = value
                _items = Nothing
                OnPropertyChanged("NetSales")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets Service type
    ''' </summary>	
    Public Overridable Property ServiceType() As String
        Get
            Return _serviceType
        End Get
        Set(ByVal value As String)
            If _serviceType Is Nothing AndAlso value IsNot Nothing OrElse _
                (value IsNot Nothing AndAlso Not _serviceType.Equals(value)) OrElse _
                (value Is Nothing AndAlso _serviceType IsNot Nothing) Then
                _serviceType = value
                _items = Nothing
                OnPropertyChanged("ServiceType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets PosServiceType Enumeration
    ''' </summary>	
    Public Overridable Property ServiceTypeEnum() As MxEnums.PosServiceType
        Get
            Return _serviceTypeEnum
        End Get
        Set(ByVal value As MxEnums.PosServiceType)
            ' The enum uses the same boxed test, so only Equals decides. Enum equality compares
            ' the underlying values, so assigning the value already held changes nothing and
            ' raises no event.
            If CObj(_serviceTypeEnum) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _serviceTypeEnum.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_serviceTypeEnum) IsNot Nothing) Then
                _serviceTypeEnum = value
                _items = Nothing
                OnPropertyChanged("ServiceTypeEnum")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets Transaction Count
    ''' </summary>	
    Public Overridable Property TransactionCount() As Integer
        Get
            Return _transactionCount
        End Get
        Set(ByVal value As Integer)
            ' The integer field starts at 0 on an instance built by the parameterless constructor.
            ' Assigning 0 there is seen as no change, so no notification is raised and Items is
            ' not cleared.
            If CObj(_transactionCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _transactionCount.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_transactionCount) IsNot Nothing) Then
                _transactionCount = value
                _items = Nothing
                OnPropertyChanged("TransactionCount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets Net Sales / Transaction Count
    ''' </summary>	
    Public Overridable Property CheckAvg() As Decimal
        Get
            ' CheckAvg is stored as given. Nothing in this class derives it from NetSales and
            ' TransactionCount, so a caller that changes either of those must set it too. For
            ' example, net sales of 150.00 over 6 transactions gives 25.00.
            Return _checkAvg
        End Get
        Set(ByVal value As Decimal)
            If CObj(_checkAvg) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _checkAvg.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_checkAvg) IsNot Nothing) Then
                _checkAvg = value
                _items = Nothing
                OnPropertyChanged("CheckAvg")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets Current Date
    ''' </summary>	
    Public Overridable Property CurrentDate() As DateTime
        Get
            Return _currentDate
        End Get
        Set(ByVal value As DateTime)
            ' DateTime equality compares only ticks and ignores Kind. A local time and a UTC time
            ' with the same ticks count as equal, so switching between them neither writes the
            ' field nor raises an event.
            If CObj(_currentDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _currentDate.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_currentDate) IsNot Nothing) Then
                _currentDate = value
                _items = Nothing
                OnPropertyChanged("CurrentDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets Current Date String
    ''' </summary>	
    Public Overridable Property CurrentDateString() As String
        Get
            Return _currentDateString
        End Get
        Set(ByVal value As String)
            ' The date string is kept apart from CurrentDate. Setting one never updates the other,
            ' so callers that change the date must keep both in step themselves.
            If _currentDateString Is Nothing AndAlso value IsNot Nothing OrElse _
                (value IsNot Nothing AndAlso Not _currentDateString.Equals(value)) OrElse _
                (value Is Nothing AndAlso _currentDateString IsNot Nothing) Then
                _currentDateString = value
                _items = Nothing
                OnPropertyChanged("CurrentDateString")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets Interval Start Date/Time
    ''' </summary>	
    Public Overridable Property IntervalStart() As DateTime
        Get
            Return _intervalStart
        End Get
        Set(ByVal value As DateTime)
            ' Nothing here checks that IntervalStart comes before IntervalEnd or that the two
            ' match their string forms. Each value is stored exactly as given.
            If CObj(_intervalStart) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _intervalStart.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_intervalStart) IsNot Nothing) Then
                _intervalStart = value
                _items = Nothing
                OnPropertyChanged("IntervalStart")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets Interval End String
    ''' </summary>	
    Public Overridable Property IntervalEndString() As String
        Get
            Return _intervalEndString
        End Get
        Set(ByVal value As String)
            If _intervalEndString Is Nothing AndAlso value IsNot Nothing OrElse _
                (value IsNot Nothing AndAlso Not _intervalEndString.Equals(value)) OrElse _
                (value Is Nothing AndAlso _intervalEndString IsNot Nothing) Then
                _intervalEndString = value
                _items = Nothing
                OnPropertyChanged("IntervalEndString")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets Interval Start String
    ''' </summary>	
    Public Overridable Property IntervalStartString() As String
        Get
            Return _intervalStartString
        End Get
        Set(ByVal value As String)
            If _intervalStartString Is Nothing AndAlso value IsNot Nothing OrElse _
                (value IsNot Nothing AndAlso Not _intervalStartString.Equals(value)) OrElse _
                (value Is Nothing AndAlso _intervalStartString IsNot Nothing) Then
                _intervalStartString = value
                _items = Nothing
                OnPropertyChanged("IntervalStartString")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets Interval End Date/Time
    ''' </summary>	
    Public Overridable Property IntervalEnd() As DateTime
        Get
            Return _intervalEnd
        End Get
        Set(ByVal value As DateTime)
            If CObj(_intervalEnd) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _intervalEnd.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_intervalEnd) IsNot Nothing) Then
                _intervalEnd = value
                _items = Nothing
                OnPropertyChanged("IntervalEnd")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets Trading Date
    ''' </summary>	
    Public Overridable Property TradingDate() As DateTime
        Get
            Return _tradingDate
        End Get
        Set(ByVal value As DateTime)
            If CObj(_tradingDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _tradingDate.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_tradingDate) IsNot Nothing) Then
                _tradingDate = value
                _items = Nothing
                OnPropertyChanged("TradingDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets Trading Date String
    ''' </summary>	
    Public Overridable Property TradingDateString() As String
        Get
            Return _tradingDateString
        End Get
        Set(ByVal value As String)
            If _tradingDateString Is Nothing AndAlso value IsNot Nothing OrElse _
                (value IsNot Nothing AndAlso Not _tradingDateString.Equals(value)) OrElse _
                (value Is Nothing AndAlso _tradingDateString IsNot Nothing) Then
                _tradingDateString = value
                _items = Nothing
                OnPropertyChanged("TradingDateString")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets Minute Start
    ''' </summary>	
    Public Overridable Property MinuteStart() As Decimal
        Get
            Return _minuteStart
        End Get
        Set(ByVal value As Decimal)
            ' MinuteStart is a Decimal with no range check in the setter. Any value, including the
            ' Decimal.MinValue marker used elsewhere in this class, is accepted.
            If CObj(_minuteStart) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _minuteStart.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_minuteStart) IsNot Nothing) Then
                _minuteStart = value
                _items = Nothing
                OnPropertyChanged("MinuteStart")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets Net Sales (by service type)
    ''' </summary>	
    Public Overridable Property ServiceTypeNetSales() As Decimal
        Get
            Return _serviceTypeNetSales
        End Get
        Set(ByVal value As Decimal)
            If CObj(_serviceTypeNetSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _serviceTypeNetSales.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_serviceTypeNetSales) IsNot Nothing) Then
                _serviceTypeNetSales = value
                _items = Nothing
                OnPropertyChanged("ServiceTypeNetSales")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets Transaction Counts (by service type)
    ''' </summary>	
    Public Overridable Property ServiceTypeTransactionCount() As Integer
        Get
            Return _serviceTypeTransactionCount
        End Get
        Set(ByVal value As Integer)
            If CObj(_serviceTypeTransactionCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _serviceTypeTransactionCount.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_serviceTypeTransactionCount) IsNot Nothing) Then
                _serviceTypeTransactionCount = value
                _items = Nothing
                OnPropertyChanged("ServiceTypeTransactionCount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets Net Sales / Transaction Count (by service type)
    ''' </summary>	
    Public Overridable Property ServiceTypeCheckAverage() As Decimal
        Get
            Return _serviceTypeCheckAverage
        End Get
        Set(ByVal value As Decimal)
            If CObj(_serviceTypeCheckAverage) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _serviceTypeCheckAverage.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_serviceTypeCheckAverage) IsNot Nothing) Then
                _serviceTypeCheckAverage = value
                _items = Nothing
                OnPropertyChanged("ServiceTypeCheckAverage")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets Cumulative Sales
    ''' </summary>	
    Public Overridable Property ServiceTypeCumulativeSales() As Decimal
        Get
            Return _serviceTypeCumulativeSales
        End Get
        Set(ByVal value As Decimal)
            ' The cumulative figure is stored, not summed here. Nothing in this class adds each
            ' row's sales to the previous total, so the producer of the rows must supply running
            ' totals that are already correct.
            If CObj(_serviceTypeCumulativeSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _serviceTypeCumulativeSales.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_serviceTypeCumulativeSales) IsNot Nothing) Then
                _serviceTypeCumulativeSales = value
                _items = Nothing
                OnPropertyChanged("ServiceTypeCumulativeSales")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets Amount
    ''' </summary>	
    Public Overridable Property IntervalAmount() As Decimal
        Get
            Return _intervalAmount
        End Get
        Set(ByVal value As Decimal)
            If CObj(_intervalAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _intervalAmount.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_intervalAmount) IsNot Nothing) Then
                _intervalAmount = value
                _items = Nothing
                OnPropertyChanged("IntervalAmount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets Interval Count
    ''' </summary>	
    Public Overridable Property IntervalCount() As Integer
        Get
            Return _intervalCount
        End Get
        Set(ByVal value As Integer)
            If CObj(_intervalCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _intervalCount.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_intervalCount) IsNot Nothing) Then
                _intervalCount = value
                _items = Nothing
                OnPropertyChanged("IntervalCount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets Interval Average
    ''' </summary>	
    Public Overridable Property IntervalAvg() As Decimal
        Get
            Return _intervalAvg
        End Get
        Set(ByVal value As Decimal)
            If CObj(_intervalAvg) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _intervalAvg.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_intervalAvg) IsNot Nothing) Then
                _intervalAvg = value
                _items = Nothing
                OnPropertyChanged("IntervalAvg")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets Interval Cumulative
    ''' </summary>	
    Public Overridable Property IntervalCumulativeAmount() As Decimal
        Get
            Return _intervalCumulativeAmount
        End Get
        Set(ByVal value As Decimal)
            ' As with the other cumulative field, this is a stored value that this class never
            ' recomputes from IntervalAmount.
            If CObj(_intervalCumulativeAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _intervalCumulativeAmount.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_intervalCumulativeAmount) IsNot Nothing) Then
                _intervalCumulativeAmount = value
                _items = Nothing
                OnPropertyChanged("IntervalCumulativeAmount")
            End If
        End Set
    End Property

#End Region

#Region "Constructors and Methods of FifteenMinutesSalesExportData"

    ''' <summary>
    ''' Initializes a new instance of the <see cref="FifteenMinutesSalesExportData"/> class.
    ''' </summary>
    Public Sub New()
        ' The fields keep the language defaults: Nothing for strings, zero for numbers,
        ' DateTime.MinValue for dates and the zero enum value. These differ from the
        ' Decimal.MinValue, Integer.MinValue and MxConstants.DATETIME_NULL markers that the other
        ' constructors and Empty use for missing values.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="FifteenMinutesSalesExportData"/> class.
    ''' </summary>
    Public Sub New(ByVal storeNumber As String, _
                        ByVal netSales As Decimal, _
                        ByVal serviceType As String, _
                        ByVal serviceTypeEnum As MxEnums.PosServiceType, _
                        ByVal transactionCount As Integer, _
                        ByVal checkAvg As Decimal, _
                        ByVal currentDate As DateTime, _
                        ByVal currentDateString As String, _
                        ByVal intervalStart As DateTime, _
                        ByVal intervalEndString As String, _
                        ByVal intervalStartString As String, _
                        ByVal intervalEnd As DateTime, _
                        ByVal tradingDate As DateTime, _
                        ByVal tradingDateString As String, _
                        ByVal minuteStart As Decimal, _
                        ByVal serviceTypeNetSales As Decimal, _
                        ByVal serviceTypeTransactionCount As Integer, _
                        ByVal serviceTypeCheckAverage As Decimal, _
                        ByVal serviceTypeCumulativeSales As Decimal, _
                        ByVal intervalAmount As Decimal, _
                        ByVal intervalCount As Integer, _
                        ByVal intervalAvg As Decimal, _
                        ByVal intervalCumulativeAmount As Decimal)
        ' This constructor writes the fields directly and skips the setters, so it runs no change
        ' tests and raises no notifications. The parameters are positional, and IntervalEndString
        ' comes before IntervalStartString, so a caller passing two strings in the other order
        ' swaps them silently.
        MyBase.New()

        _storeNumber = storeNumber
        _netSales = netSales
        _serviceType = serviceType
        _serviceTypeEnum = serviceTypeEnum
        _transactionCount = transactionCount
        _checkAvg = checkAvg
        _currentDate = currentDate
        _currentDateString = currentDateString
        _intervalStart = intervalStart
        _intervalEndString = intervalEndString
        _intervalStartString = intervalStartString
        _intervalEnd = intervalEnd
        _tradingDate = tradingDate
        _tradingDateString = tradingDateString
        _minuteStart = minuteStart
        _serviceTypeNetSales = serviceTypeNetSales
        _serviceTypeTransactionCount = serviceTypeTransactionCount
        _serviceTypeCheckAverage = serviceTypeCheckAverage
        _serviceTypeCumulativeSales = serviceTypeCumulativeSales
        _intervalAmount = intervalAmount
        _intervalCount = intervalCount
        _intervalAvg = intervalAvg
        _intervalCumulativeAmount = intervalCumulativeAmount
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="FifteenMinutesSalesExportData"/> class.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' This overload passes True, so the reader is closed after one row has been taken from it.
        ' Use the two-argument form to keep reading more rows.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="FifteenMinutesSalesExportData"/> class.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' This constructor never calls reader.Read. It takes the row the reader is already on, so
        ' the caller must have advanced the reader first, as the list constructor does.
        MyBase.New()

        ' Each column is looked up by its property name, and the last argument is the fallback for
        ' that type. Strings fall back to Nothing here, while numbers fall back to their MinValue,
        ' which works as a no-value marker. Adding two such markers, for example Decimal.MinValue
        ' plus Decimal.MinValue, throws OverflowException, so check for the marker before doing
        ' any arithmetic.
        _storeNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
        _netSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "NetSales", Decimal.MinValue)
        _serviceType = DataHelper.TryGetValueFromReader(Of String)(reader, "ServiceType", Nothing)
        _serviceTypeEnum = DataHelper.TryGetValueFromReader(Of MxEnums.PosServiceType)(reader, "ServiceTypeEnum", MxEnums.PosServiceType.CarryTakeout)
        _transactionCount = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TransactionCount", Integer.MinValue)
        _checkAvg = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CheckAvg", Decimal.MinValue)
        ' Date columns fall back to MxConstants.DATETIME_NULL rather than to the language default,
        ' so a missing date can be told apart from a real one by comparing against that constant.
        _currentDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "CurrentDate", MxConstants.DATETIME_NULL)
        _currentDateString = DataHelper.TryGetValueFromReader(Of String)(reader, "CurrentDateString", Nothing)
        _intervalStart = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "IntervalStart", MxConstants.DATETIME_NULL)
        _intervalEndString = DataHelper.TryGetValueFromReader(Of String)(reader, "IntervalEndString", Nothing)
        _intervalStartString = DataHelper.TryGetValueFromReader(Of String)(reader, "IntervalStartString", Nothing)
        _intervalEnd = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "IntervalEnd", MxConstants.DATETIME_NULL)
        _tradingDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "TradingDate", MxConstants.DATETIME_NULL)
        _tradingDateString = DataHelper.TryGetValueFromReader(Of String)(reader, "TradingDateString", Nothing)
        _minuteStart = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "MinuteStart", Decimal.MinValue)
        _serviceTypeNetSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ServiceTypeNetSales", Decimal.MinValue)
        _serviceTypeTransactionCount = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ServiceTypeTransactionCount", Integer.MinValue)
        _serviceTypeCheckAverage = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ServiceTypeCheckAverage", Decimal.MinValue)
        _serviceTypeCumulativeSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ServiceTypeCumulativeSales", Decimal.MinValue)
        _intervalAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "IntervalAmount", Decimal.MinValue)
        _intervalCount = DataHelper.TryGetValueFromReader(Of Integer)(reader, "IntervalCount", Integer.MinValue)
        _intervalAvg = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "IntervalAvg", Decimal.MinValue)
        _intervalCumulativeAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "IntervalCumulativeAmount", Decimal.MinValue)

        ' The reader is closed only when the caller asks for it. Closing also ends any further row
        ' reading, which is why the list constructor passes False.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="FifteenMinutesSalesExportData"/> class.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' The same keys and number fallbacks as the reader constructor are used, but strings fall
        ' back to String.Empty instead of Nothing. Code that tests for a missing store number or
        ' date string must accept both forms, depending on which constructor built the row.
        MyBase.New()

        _storeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
        _netSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSales", Decimal.MinValue)
        _serviceType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ServiceType", String.Empty)
        _serviceTypeEnum = DataHelper.TryGetValueFromDictionary(Of MxEnums.PosServiceType)(dictionary, "ServiceTypeEnum", MxEnums.PosServiceType.CarryTakeout)
        _transactionCount = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TransactionCount", Integer.MinValue)
        _checkAvg = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CheckAvg", Decimal.MinValue)
        _currentDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "CurrentDate", MxConstants.DATETIME_NULL)
        _currentDateString = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CurrentDateString", String.Empty)
        _intervalStart = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "IntervalStart", MxConstants.DATETIME_NULL)
        _intervalEndString = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "IntervalEndString", String.Empty)
        _intervalStartString = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "IntervalStartString", String.Empty)
        _intervalEnd = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "IntervalEnd", MxConstants.DATETIME_NULL)
        _tradingDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "TradingDate", MxConstants.DATETIME_NULL)
        _tradingDateString = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TradingDateString", String.Empty)
        _minuteStart = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "MinuteStart", Decimal.MinValue)
        _serviceTypeNetSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ServiceTypeNetSales", Decimal.MinValue)
        _serviceTypeTransactionCount = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ServiceTypeTransactionCount", Integer.MinValue)
        _serviceTypeCheckAverage = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ServiceTypeCheckAverage", Decimal.MinValue)
        _serviceTypeCumulativeSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ServiceTypeCumulativeSales", Decimal.MinValue)
        _intervalAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "IntervalAmount", Decimal.MinValue)
        _intervalCount = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "IntervalCount", Integer.MinValue)
        _intervalAvg = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "IntervalAvg", Decimal.MinValue)
        _intervalCumulativeAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "IntervalCumulativeAmount", Decimal.MinValue)
    End Sub

#End Region

    ''' <summary>
    ''' Items is read-only and marked XmlIgnore, so XML serialization writes the individual
    ''' properties and never this dictionary.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of System.String, Object)
        Get
            ' The dictionary is built once from the current fields and then reused until a setter
            ' clears _items.
            If _items Is Nothing Then
                ' Dictionary.Add throws ArgumentException on a repeated key, so every key added
                ' below must be unique. Each new key must match its property name exactly, to stay
                ' aligned with PropertyInformation.
                _items = New Dictionary(Of String, Object)
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("NetSales", _netSales)
                _items.Add("ServiceType", _serviceType)
                _items.Add("ServiceTypeEnum", _serviceTypeEnum)
                _items.Add("TransactionCount", _transactionCount)
                _items.Add("CheckAvg", _checkAvg)
                _items.Add("CurrentDate", _currentDate)
                _items.Add("CurrentDateString", _currentDateString)
                _items.Add("IntervalStart", _intervalStart)
                _items.Add("IntervalEndString", _intervalEndString)
                _items.Add("IntervalStartString", _intervalStartString)
                _items.Add("IntervalEnd", _intervalEnd)
                _items.Add("TradingDate", _tradingDate)
                _items.Add("TradingDateString", _tradingDateString)
                _items.Add("MinuteStart", _minuteStart)
                _items.Add("ServiceTypeNetSales", _serviceTypeNetSales)
                _items.Add("ServiceTypeTransactionCount", _serviceTypeTransactionCount)
                _items.Add("ServiceTypeCheckAverage", _serviceTypeCheckAverage)
                _items.Add("ServiceTypeCumulativeSales", _serviceTypeCumulativeSales)
                _items.Add("IntervalAmount", _intervalAmount)
                _items.Add("IntervalCount", _intervalCount)
                _items.Add("IntervalAvg", _intervalAvg)
                _items.Add("IntervalCumulativeAmount", _intervalCumulativeAmount)
            End If
            ' The cached dictionary itself is returned. Anyone holding it after a setter has run
            ' keeps the old dictionary, with the values boxed at build time, while the next read
            ' of Items builds a new one.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Gets Empty FifteenMinutesSalesExportData
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As FifteenMinutesSalesExportData
        Get
            ' Empty is built on its first read and kept in the shared field. Every later read
            ' returns that same object.
            If _empty Is Nothing Then
                Dim emptyInstance As New FifteenMinutesSalesExportData()
                Dim emptyObject As FifteenMinutesSalesExportData = emptyInstance

                ' Values go through the setters, so each one that differs from the starting
                ' default writes the field, clears _items and raises a notification on this new
                ' instance. StoreNumber is one case: the field starts as Nothing and String.Empty
                ' is not Nothing, so the first clause of its change test is true.
                emptyObject.StoreNumber = String.Empty
                emptyObject.NetSales = Decimal.MinValue
                emptyObject.ServiceType = String.Empty
                ' If CarryTakeout equals the zero default of the enum field, the setter sees no
                ' change and raises nothing. The field holds CarryTakeout either way.
                emptyObject.ServiceTypeEnum = MxEnums.PosServiceType.CarryTakeout
                emptyObject.TransactionCount = Integer.MinValue
                emptyObject.CheckAvg = Decimal.MinValue
                emptyObject.CurrentDate = MxConstants.DATETIME_NULL
                emptyObject.CurrentDateString = String.Empty
                emptyObject.IntervalStart = MxConstants.DATETIME_NULL
                emptyObject.IntervalEndString = String.Empty
                emptyObject.IntervalStartString = String.Empty
                emptyObject.IntervalEnd = MxConstants.DATETIME_NULL
                emptyObject.TradingDate = MxConstants.DATETIME_NULL
                emptyObject.TradingDateString = String.Empty
                emptyObject.MinuteStart = Decimal.MinValue
                emptyObject.ServiceTypeNetSales = Decimal.MinValue
                emptyObject.ServiceTypeTransactionCount = Integer.MinValue
                emptyObject.ServiceTypeCheckAverage = Decimal.MinValue
                emptyObject.ServiceTypeCumulativeSales = Decimal.MinValue
                emptyObject.IntervalAmount = Decimal.MinValue
                emptyObject.IntervalCount = Integer.MinValue
                emptyObject.IntervalAvg = Decimal.MinValue
                emptyObject.IntervalCumulativeAmount = Decimal.MinValue
                ' The shared field is assigned only after every value has been set, so a
                ' single-threaded reader of Empty never gets a partly filled object.
                _empty = emptyInstance
            End If
            ' All callers share this instance, and its setters are public. A caller that changes a
            ' property on Empty changes it for every later user of Empty.
            Return _empty
        End Get
    End Property

#Region "FifteenMinutesSalesExportData Non-overridable Methods"

#Region "FifteenMinutesSalesExportData Non-overridable Public Methods"

#End Region

#End Region

#Region "FifteenMinutesSalesExportData Shared Methods"

#Region "FifteenMinutesSalesExportData Shared Public Methods"

    ''' <summary>
    ''' Returns PropertyInformationCollection for FifteenMinutesSalesExportData
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' A new collection is built on every call. The order of the entries matches the order of
        ' the Items keys.
        Dim propertyInformationCollection As New PropertyInfoCollection()
        Dim tType As Type = GetType(FifteenMinutesSalesExportData)

        ' Type.GetProperty returns Nothing when no public property has the given name. Renaming a
        ' property without updating its string here adds a Nothing entry instead of failing.
        propertyInformationCollection.Add(tType.GetProperty("StoreNumber"))
        propertyInformationCollection.Add(tType.GetProperty("NetSales"))
        propertyInformationCollection.Add(tType.GetProperty("ServiceType"))
        propertyInformationCollection.Add(tType.GetProperty("ServiceTypeEnum"))
        propertyInformationCollection.Add(tType.GetProperty("TransactionCount"))
        propertyInformationCollection.Add(tType.GetProperty("CheckAvg"))
        propertyInformationCollection.Add(tType.GetProperty("CurrentDate"))
        propertyInformationCollection.Add(tType.GetProperty("CurrentDateString"))
        propertyInformationCollection.Add(tType.GetProperty("IntervalStart"))
        propertyInformationCollection.Add(tType.GetProperty("IntervalEndString"))
        propertyInformationCollection.Add(tType.GetProperty("IntervalStartString"))
        propertyInformationCollection.Add(tType.GetProperty("IntervalEnd"))
        propertyInformationCollection.Add(tType.GetProperty("TradingDate"))
        propertyInformationCollection.Add(tType.GetProperty("TradingDateString"))
        propertyInformationCollection.Add(tType.GetProperty("MinuteStart"))
        propertyInformationCollection.Add(tType.GetProperty("ServiceTypeNetSales"))
        propertyInformationCollection.Add(tType.GetProperty("ServiceTypeTransactionCount"))
        propertyInformationCollection.Add(tType.GetProperty("ServiceTypeCheckAverage"))
        propertyInformationCollection.Add(tType.GetProperty("ServiceTypeCumulativeSales"))
        propertyInformationCollection.Add(tType.GetProperty("IntervalAmount"))
        propertyInformationCollection.Add(tType.GetProperty("IntervalCount"))
        propertyInformationCollection.Add(tType.GetProperty("IntervalAvg"))
        propertyInformationCollection.Add(tType.GetProperty("IntervalCumulativeAmount"))
        Return propertyInformationCollection
    End Function

    ''' <summary>
    ''' Returns the PropertyInformationCollection that should be used when reading FifteenMinutesSalesExportData instances by their
    ''' dictionary form.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' The reader form uses exactly the same property set as PropertyInformation. Changing that
        ' list changes which columns CreateReader exposes.
        Return PropertyInformation()
    End Function

#End Region

#End Region

End Class

''' <summary>
''' This list holds many export rows. It can be filled in one pass from a data reader, and it can be
''' turned back into a reader or into a list of the base type.
''' </summary>
<Serializable()> _
Public Class FifteenMinutesSalesExportDataList
    Inherits List(Of FifteenMinutesSalesExportData)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The new list holds the same object references as the source sequence. The rows themselves
    ''' are not duplicated.
    ''' </summary>
    Public Sub New(ByVal collection As IEnumerable(Of FifteenMinutesSalesExportData))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' This constructor reads every remaining row of the reader, one export row per row, in the
    ''' order the reader returns them.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()

        Try
            While reader.Read
                ' Passing False stops the row constructor from closing the reader, so the loop can
                ' go on to the next row.
                MyBase.Add(New FifteenMinutesSalesExportData(reader, False))
            End While
        Finally
            ' The Finally block closes the reader only if it is still open and closeAfterRead is
            ' True. This happens even when Read or a row constructor throws, and the exception
            ' then still reaches the caller. With False, the reader is left open after its last
            ' row.
            If Not (reader.IsClosed) Then If (closeAfterRead) Then reader.Close()
        End Try
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        ' ToArray copies the current rows into an array, and array covariance lets that array fill
        ' a list of EntityBase. The new list is separate, but it holds the same row objects.
        Return New List(Of EntityBase)(ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of FifteenMinutesSalesExportData)
        ' The reader is built over this list together with the ReaderPropertyInformation set, so
        ' its columns follow the same names and order as Items.
        Return New MxBusinessObjectDataReader(Of FifteenMinutesSalesExportData)(Me, _
            FifteenMinutesSalesExportData.ReaderPropertyInformation())
    End Function

End Class
