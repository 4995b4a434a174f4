' Defines two record types and a list type for each, built from database rows, from dictionaries
' or from explicit values. One holds fifteen-minute interval sales figures with nested
' service-type details, and the other holds a store, an apply date and a rejection message. Each
' list constructor walks an IDataReader, building one entity per row from the same open reader,
' and closes the reader at the end if asked. Each entity exposes its values three ways: through
' change-notifying properties, through a lazily built Items dictionary that every setter resets,
' and through a PropertyInformation list of reflected properties. CreateReader passes that list
' back out as a data reader over the collection. Property names appear as string literals in the
' constructors, in Items and in PropertyInformation, so renaming a property means editing all of
' those places.
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Data.DataHelper
Imports Brinofen.Common.Domain
Imports System.Reflection
Imports System.Collections.ObjectModel
Imports System.Xml.Serialization

''' <summary>
''' Fifteen Minutes By Service Type Business Object
''' </summary>
<Serializable()> _
Public Class FifteenMinutesByServiceType
    Inherits EntityBase

#Region " Constructors "

    ''' <summary>
    ''' Create a new FifteenMinutesByServiceType.
    ''' </summary>
    ''' <remarks>Create new Empty FifteenMinutesByServiceType</remarks>
    Public Sub New() 'This should probably be used sparsly
    End Sub

    ''' <summary>
    ''' Creates a new FifteenMinutesByServiceType object
    ''' </summary>
    Public Sub New(ByVal storeNumber As String, _
         ByVal netSales As Decimal, _
         ByVal transactionCount As Integer, _
         ByVal checkAvg As Decimal, _
         ByVal currentDate As Date, _
         ByVal currentDateString As String, _
         ByVal intervalStart As Date, _
         ByVal intervalStartString As String, _
         ByVal intervalEnd As Date, _
         ByVal intervalEndString As String, _
         ByVal tradingDate As Date, _
         ByVal tradingDateString As String, _
         ByVal minuteStart As Decimal, _
         ByVal intervalAmount As Decimal, _
         ByVal intervalCount As Integer, _
         ByVal intervalAvg As Decimal, _
         ByVal intervalCumulativeAmount As Decimal, _
         ByVal serviceTypeDetails As ServiceTypeSalesDataList)

        ' Fields are assigned directly rather than through the property setters, so no
        ' OnPropertyChanged is raised here and the Items cache stays Nothing until it is first
        ' read.
        _storeNumber = storeNumber
        _netSales = netSales
        _transactionCount = transactionCount
        _checkAvg = checkAvg
        _currentDate = currentDate
        _currentDateString = currentDateString
        _intervalStart = intervalStart
        _intervalStartString = intervalStartString
        _intervalEnd = intervalEnd
        _intervalEndString = intervalEndString
        _tradingDate = tradingDate
        _tradingDateString = tradingDateString
        _minuteStart = minuteStart
        _intervalAmount = intervalAmount
        _intervalCount = intervalCount
        _intervalAvg = intervalAvg
        _intervalCumulativeAmount = intervalCumulativeAmount
        _serviceTypeDetails = serviceTypeDetails

    End Sub

    ''' <summary>
    ''' The one-argument form passes True, so the reader is closed after this single row. Don't call
    ''' it in a loop over reader.Read, because the next Read would then find a closed reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is already positioned on and never calls Read itself. Missing
    ''' values fall back to the defaults passed here: Nothing for strings, MinValue for numbers and
    ''' MxConstants.DATETIME_NULL for dates. Callers can compare against those values to tell a
    ''' missing value from a real one.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _storeNumber = TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
        _netSales = TryGetValueFromReader(Of Decimal)(reader, "NetSales", Decimal.MinValue)
        _transactionCount = TryGetValueFromReader(Of Integer)(reader, "TransactionCount", Integer.MinValue)
        _checkAvg = TryGetValueFromReader(Of Decimal)(reader, "CheckAvg", Decimal.MinValue)
        _currentDate = TryGetValueFromReader(Of Date)(reader, "CurrentDate", MxConstants.DATETIME_NULL)
        _currentDateString = TryGetValueFromReader(Of String)(reader, "CurrentDateString", Nothing)
        _intervalStart = TryGetValueFromReader(Of Date)(reader, "IntervalStart", MxConstants.DATETIME_NULL)
        _intervalStartString = TryGetValueFromReader(Of String)(reader, "IntervalStartString", Nothing)
        _intervalEnd = TryGetValueFromReader(Of Date)(reader, "IntervalEnd", MxConstants.DATETIME_NULL)
        _intervalEndString = TryGetValueFromReader(Of String)(reader, "IntervalEndString", Nothing)
        _tradingDate = TryGetValueFromReader(Of Date)(reader, "TradingDate", MxConstants.DATETIME_NULL)
        _tradingDateString = TryGetValueFromReader(Of String)(reader, "TradingDateString", Nothing)
        _minuteStart = TryGetValueFromReader(Of Decimal)(reader, "MinuteStart", Decimal.MinValue)
        _intervalAmount = TryGetValueFromReader(Of Decimal)(reader, "IntervalAmount", Decimal.MinValue)
        _intervalCount = TryGetValueFromReader(Of Integer)(reader, "IntervalCount", Integer.MinValue)
        _intervalAvg = TryGetValueFromReader(Of Decimal)(reader, "IntervalAvg", Decimal.MinValue)
        _intervalCumulativeAmount = TryGetValueFromReader(Of Decimal)(reader, "IntervalCumulativeAmount", Decimal.MinValue)
        ' The nested detail list is requested as a ServiceTypeSalesDataList straight from the
        ' "ServiceTypeDetails" column, with Nothing as the fallback.
        _serviceTypeDetails = TryGetValueFromReader(Of ServiceTypeSalesDataList)(reader, "ServiceTypeDetails", Nothing)
        ' The list constructors pass False here so that one reader can be shared across every row
        ' they read.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' String defaults here are String.Empty, whereas the reader constructor uses Nothing. A
    ''' missing "StoreNumber" key therefore gives "" on this path but Nothing on the reader path,
    ''' and code that tests for Nothing will see the two differently.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _storeNumber = TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
        _netSales = TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSales", Decimal.MinValue)
        _transactionCount = TryGetValueFromDictionary(Of Integer)(dictionary, "TransactionCount", Integer.MinValue)
        _checkAvg = TryGetValueFromDictionary(Of Decimal)(dictionary, "CheckAvg", Decimal.MinValue)
        _currentDate = TryGetValueFromDictionary(Of Date)(dictionary, "CurrentDate", MxConstants.DATETIME_NULL)
        _currentDateString = TryGetValueFromDictionary(Of String)(dictionary, "CurrentDateString", String.Empty)
        _intervalStart = TryGetValueFromDictionary(Of Date)(dictionary, "IntervalStart", MxConstants.DATETIME_NULL)
        _intervalStartString = TryGetValueFromDictionary(Of String)(dictionary, "IntervalStartString", String.Empty)
        _intervalEnd = TryGetValueFromDictionary(Of Date)(dictionary, "IntervalEnd", MxConstants.DATETIME_NULL)
        _intervalEndString = TryGetValueFromDictionary(Of String)(dictionary, "IntervalEndString", String.Empty)
        _tradingDate = TryGetValueFromDictionary(Of Date)(dictionary, "TradingDate", MxConstants.DATETIME_NULL)
        _tradingDateString = TryGetValueFromDictionary(Of String)(dictionary, "TradingDateString", String.Empty)
        _minuteStart = TryGetValueFromDictionary(Of Decimal)(dictionary, "MinuteStart", Decimal.MinValue)
        _intervalAmount = TryGetValueFromDictionary(Of Decimal)(dictionary, "IntervalAmount", Decimal.MinValue)
        _intervalCount = TryGetValueFromDictionary(Of Integer)(dictionary, "IntervalCount", Integer.MinValue)
        _intervalAvg = TryGetValueFromDictionary(Of Decimal)(dictionary, "IntervalAvg", Decimal.MinValue)
        _intervalCumulativeAmount = TryGetValueFromDictionary(Of Decimal)(dictionary, "IntervalCumulativeAmount", Decimal.MinValue)
        _serviceTypeDetails = TryGetValueFromDictionary(Of ServiceTypeSalesDataList)(dictionary, "ServiceTypeDetails", Nothing)
    End Sub

#End Region

#Region " Properties "

    <System.Xml.Serialization.XmlIgnore(), _
        System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1065:DoNotRaiseExceptionsInUnexpectedLocations")> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is built on first access and then reused. Every property setter sets
            ' _items back to Nothing, so the next read rebuilds it from the current field values.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Keys use the same names as the properties and the reader columns. Dictionary.Add
                ' throws on a duplicate key, which cannot happen here because a fresh dictionary
                ' gets each key once.
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("NetSales", _netSales)
                _items.Add("TransactionCount", _transactionCount)
                _items.Add("CheckAvg", _checkAvg)
                _items.Add("CurrentDate", _currentDate)
                _items.Add("CurrentDateString", _currentDateString)
                _items.Add("IntervalStart", _intervalStart)
                _items.Add("IntervalStartString", _intervalStartString)
                _items.Add("IntervalEnd", _intervalEnd)
                _items.Add("IntervalEndString", _intervalEndString)
                _items.Add("TradingDate", _tradingDate)
                _items.Add("TradingDateString", _tradingDateString)
                _items.Add("MinuteStart", _minuteStart)
                _items.Add("IntervalAmount", _intervalAmount)
                _items.Add("IntervalCount", _intervalCount)
                _items.Add("IntervalAvg", _intervalAvg)
                _items.Add("IntervalCumulativeAmount", _intervalCumulativeAmount)
                _items.Add("ServiceTypeDetails", _serviceTypeDetails)
            End If
            ' The same dictionary instance is returned on every call until a setter changes a
            ' value. Values are captured when the dictionary is built, so a later change to a
            ' field reaches Items only through a setter, which clears the cache.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Cache for Items. It is Nothing after construction and after any property change.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#End Region

#Region " Methods "

    ''' <summary>
    ''' Built on first use and then cached in the shared _empty field, so every later call returns
    ''' the very same instance. A change made to its properties is seen by every other caller of
    ''' Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As FifteenMinutesByServiceType
        Get
            If _empty Is Nothing Then
                ' Values go through the setters rather than the fields. For example, NetSales goes
                ' from its initial 0 to Decimal.MinValue, which differs, so OnPropertyChanged
                ' fires and _items is reset on this new instance.
                Dim emptyInstance As New FifteenMinutesByServiceType
                With emptyInstance
                    .StoreNumber = String.Empty
                    .NetSales = Decimal.MinValue
                    .TransactionCount = Integer.MinValue
                    .CheckAvg = Decimal.MinValue
                    .CurrentDate = MxConstants.DATETIME_NULL
                    .CurrentDateString = String.Empty
                    .IntervalStart = MxConstants.DATETIME_NULL
                    .IntervalStartString = String.Empty
                    .IntervalEnd = MxConstants.DATETIME_NULL
                    .IntervalEndString = String.Empty
                    .TradingDate = MxConstants.DATETIME_NULL
                    .TradingDateString = String.Empty
                    .MinuteStart = Decimal.MinValue
                    .IntervalAmount = Decimal.MinValue
                    .IntervalCount = Integer.MinValue
                    .IntervalAvg = Decimal.MinValue
                    .IntervalCumulativeAmount = Decimal.MinValue
                    .ServiceTypeDetails = Nothing
                End With
                ' The shared field is assigned only after all properties are set, so another
                ' caller never sees a half-filled instance through _empty.
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

    'Unfortunately ties DB schema and DAO's to BO's or visa versa
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' A new collection is built on every call, so callers may change the returned collection
        ' without affecting later calls.
        Dim _list As New PropertyInfoCollection
        Dim _type As Type = GetType(FifteenMinutesByServiceType)
        ' Type.GetProperty returns Nothing when no public property has that exact, case-sensitive
        ' name. A misspelled or renamed property therefore adds a Nothing entry here instead of
        ' failing at this point.
        _list.Add(_type.GetProperty("StoreNumber"))
        _list.Add(_type.GetProperty("NetSales"))
        _list.Add(_type.GetProperty("TransactionCount"))
        _list.Add(_type.GetProperty("CheckAvg"))
        _list.Add(_type.GetProperty("CurrentDate"))
        _list.Add(_type.GetProperty("CurrentDateString"))
        _list.Add(_type.GetProperty("IntervalStart"))
        _list.Add(_type.GetProperty("IntervalStartString"))
        _list.Add(_type.GetProperty("IntervalEnd"))
        _list.Add(_type.GetProperty("IntervalEndString"))
        _list.Add(_type.GetProperty("TradingDate"))
        _list.Add(_type.GetProperty("TradingDateString"))
        _list.Add(_type.GetProperty("MinuteStart"))
        _list.Add(_type.GetProperty("IntervalAmount"))
        _list.Add(_type.GetProperty("IntervalCount"))
        _list.Add(_type.GetProperty("IntervalAvg"))
        _list.Add(_type.GetProperty("IntervalCumulativeAmount"))
        _list.Add(_type.GetProperty("ServiceTypeDetails"))

        Return _list
    End Function

    ''' <summary>
    ''' Delegates to PropertyInformation, so the properties exposed through CreateReader are exactly
    ''' the eighteen listed there, in the same order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

#Region " Data Members "

    ''' <summary>
    ''' One shared instance per class, filled lazily by Empty.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private Shared _empty As FifteenMinutesByServiceType

    Public Overridable Property StoreNumber() As String
        Get
            Return _storeNumber
        End Get
        Set(ByVal Value As String)
            ' AndAlso binds tighter than OrElse, so there are three cases: old Nothing and new
            ' set, both set but not Equal, or old set and new Nothing. For example, old "12" and
            ' new "12" match no case, so nothing is raised. Old Nothing and new "12" matches the
            ' first case, and short-circuiting keeps _storeNumber.Equals from running on Nothing.
            If (_storeNumber Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _storeNumber.Equals(Value) OrElse Value Is Nothing AndAlso Not _storeNumber Is Nothing) Then
                _storeNumber = Value
                ' Clears the Items cache so the next read rebuilds it with the new value.
                _items = Nothing
                ' Raised only when the value actually changed, never when the same value is
                ' assigned again.
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _storeNumber As String

    Public Overridable Property NetSales() As Decimal
        Get
            Return _netSales
        End Get
        Set(ByVal Value As Decimal)
            ' CObj boxes the Decimal, and a boxed value is never Nothing, so the whole test
            ' reduces to Not _netSales.Equals(Value). Decimal equality ignores scale: with the
            ' field at 10.50, assigning 10.5 counts as equal, so neither the cache reset nor the
            ' event happens.
            If (CObj(_netSales) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not _netSales.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_netSales) Is Nothing) Then
                _netSales = Value
                _items = Nothing
                OnPropertyChanged("NetSales")
            End If
        End Set
    End Property

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _netSales As Decimal

    Public Overridable Property TransactionCount() As Integer
        Get
            Return _transactionCount
        End Get
        Set(ByVal Value As Integer)
            ' As with the decimal setters, the boxed Integer is never Nothing, so only the Equals
            ' comparison decides. For example, assigning 42 over 42 is skipped, while 42 over
            ' Integer.MinValue raises the change.
            If (CObj(_transactionCount) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not _transactionCount.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_transactionCount) Is Nothing) Then
                _transactionCount = Value
                _items = Nothing
                OnPropertyChanged("TransactionCount")
            End If
        End Set
    End Property

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _transactionCount As Integer

    Public Overridable Property CheckAvg() As Decimal
        Get
            Return _checkAvg
        End Get
        Set(ByVal Value As Decimal)
            If (CObj(_checkAvg) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not _checkAvg.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_checkAvg) Is Nothing) Then
                _checkAvg = Value
                _items = Nothing
                OnPropertyChanged("CheckAvg")
            End If
        End Set
    End Property

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _checkAvg As Decimal

    Public Overridable Property CurrentDate() As Date
        Get
            Return _currentDate
        End Get
        Set(ByVal Value As Date)
            ' DateTime.Equals compares ticks only. Two dates with the same ticks but a different
            ' Kind therefore count as equal, and no change is raised.
            If (CObj(_currentDate) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not _currentDate.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_currentDate) Is Nothing) Then
                _currentDate = Value
                _items = Nothing
                OnPropertyChanged("CurrentDate")
            End If
        End Set
    End Property

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _currentDate As Date

    Public Overridable Property CurrentDateString() As String
        Get
            Return _currentDateString
        End Get
        Set(ByVal Value As String)
            ' String.Equals is an ordinal, case-sensitive comparison. Replacing "1/2" with "1/2"
            ' raises nothing, while a change in case or spacing counts as a change.
            If (_currentDateString Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _currentDateString.Equals(Value) OrElse Value Is Nothing AndAlso Not _currentDateString Is Nothing) Then
                _currentDateString = Value
                _items = Nothing
                OnPropertyChanged("CurrentDateString")
            End If
        End Set
    End Property

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _currentDateString As String

    Public Overridable Property IntervalStart() As Date
        Get
            Return _intervalStart
        End Get
        Set(ByVal Value As Date)
            If (CObj(_intervalStart) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not _intervalStart.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_intervalStart) Is Nothing) Then
                _intervalStart = Value
                _items = Nothing
                OnPropertyChanged("IntervalStart")
            End If
        End Set
    End Property

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _intervalStart As Date

    Public Overridable Property IntervalStartString() As String
        Get
            Return _intervalStartString
        End Get
        Set(ByVal Value As String)
            ' Same three-case null-aware comparison as StoreNumber. Assigning Nothing over a set
            ' value raises the change through the third case.
            If (_intervalStartString Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _intervalStartString.Equals(Value) OrElse Value Is Nothing AndAlso Not _intervalStartString Is Nothing) Then
                _intervalStartString = Value
                _items = Nothing
                OnPropertyChanged("IntervalStartString")
            End If
        End Set
    End Property

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _intervalStartString As String

    Public Overridable Property IntervalEnd() As Date
        Get
            Return _intervalEnd
        End Get
        Set(ByVal Value As Date)
            If (CObj(_intervalEnd) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not _intervalEnd.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_intervalEnd) Is Nothing) Then
                _intervalEnd = Value
                _items = Nothing
                OnPropertyChanged("IntervalEnd")
            End If
        End Set
    End Property

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _intervalEnd As Date

    Public Overridable Property IntervalEndString() As String
        Get
            Return _intervalEndString
        End Get
        Set(ByVal Value As String)
            If (_intervalEndString Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _intervalEndString.Equals(Value) OrElse Value Is Nothing AndAlso Not _intervalEndString Is Nothing) Then
                _intervalEndString = Value
                _items = Nothing
                OnPropertyChanged("IntervalEndString")
            End If
        End Set
    End Property

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _intervalEndString As String

    Public Overridable Property TradingDate() As Date
        Get
            Return _tradingDate
        End Get
        Set(ByVal Value As Date)
            If (CObj(_tradingDate) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not _tradingDate.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_tradingDate) Is Nothing) Then
                _tradingDate = Value
                _items = Nothing
                OnPropertyChanged("TradingDate")
            End If
        End Set
    End Property

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _tradingDate As Date

    Public Overridable Property TradingDateString() As String
        Get
            Return _tradingDateString
        End Get
        Set(ByVal Value As String)
            If (_tradingDateString Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _tradingDateString.Equals(Value) OrElse Value Is Nothing AndAlso Not _tradingDateString Is Nothing) Then
                _tradingDateString = Value
                _items = Nothing
                OnPropertyChanged("TradingDateString")
            End If
        End Set
    End Property

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _tradingDateString As String

    Public Overridable Property MinuteStart() As Decimal
        Get
            Return _minuteStart
        End Get
        Set(ByVal Value As Decimal)
            ' MinuteStart is a Decimal, so equality is numeric: 15 and 15.0 are equal and raise
            ' nothing.
            If (CObj(_minuteStart) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not _minuteStart.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_minuteStart) Is Nothing) Then
                _minuteStart = Value
                _items = Nothing
                OnPropertyChanged("MinuteStart")
            End If
        End Set
    End Property

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _minuteStart As Decimal

    Public Overridable Property IntervalAmount() As Decimal
        Get
            Return _intervalAmount
        End Get
        Set(ByVal Value As Decimal)
            ' Like the other value-type setters, this raises only when the new amount is
            ' numerically different.
            If (CObj(_intervalAmount) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not _intervalAmount.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_intervalAmount) Is Nothing) Then
                _intervalAmount = Value
                _items = Nothing
                OnPropertyChanged("IntervalAmount")
            End If
        End Set
    End Property

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _intervalAmount As Decimal

    Public Overridable Property IntervalCount() As Integer
        Get
            Return _intervalCount
        End Get
        Set(ByVal Value As Integer)
            If (CObj(_intervalCount) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not _intervalCount.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_intervalCount) Is Nothing) Then
                _intervalCount = Value
                _items = Nothing
                OnPropertyChanged("IntervalCount")
            End If
        End Set
    End Property

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _intervalCount As Integer

    Public Overridable Property IntervalAvg() As Decimal
        Get
            Return _intervalAvg
        End Get
        Set(ByVal Value As Decimal)
            If (CObj(_intervalAvg) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not _intervalAvg.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_intervalAvg) Is Nothing) Then
                _intervalAvg = Value
                _items = Nothing
                OnPropertyChanged("IntervalAvg")
            End If
        End Set
    End Property

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _intervalAvg As Decimal

    Public Overridable Property IntervalCumulativeAmount() As Decimal
        Get
            Return _intervalCumulativeAmount
        End Get
        Set(ByVal Value As Decimal)
            ' Only a numerically different total clears Items and raises the notification.
            If (CObj(_intervalCumulativeAmount) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not _intervalCumulativeAmount.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_intervalCumulativeAmount) Is Nothing) Then
                _intervalCumulativeAmount = Value
                _items = Nothing
                OnPropertyChanged("IntervalCumulativeAmount")
            End If
        End Set
    End Property

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _intervalCumulativeAmount As Decimal

    Public Overridable Property ServiceTypeDetails() As ServiceTypeSalesDataList
        Get
            Return _serviceTypeDetails
        End Get
        Set(ByVal Value As ServiceTypeSalesDataList)
            ' Whether two lists count as equal is decided by ServiceTypeSalesDataList's own
            ' Equals. Assigning the very same list instance raises nothing. Adding items to the
            ' current list changes nothing through this setter, so neither Items nor listeners are
            ' updated.
            If (_serviceTypeDetails Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _serviceTypeDetails.Equals(Value) OrElse Value Is Nothing AndAlso Not _serviceTypeDetails Is Nothing) Then
                _serviceTypeDetails = Value
                _items = Nothing
                OnPropertyChanged("ServiceTypeDetails")
            End If
        End Set
    End Property

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _serviceTypeDetails As ServiceTypeSalesDataList
#End Region

End Class

''' <summary>
''' Fifteen Minutes By Service Type List
''' </summary>
<Serializable()> _
Public Class FifteenMinutesByServiceTypeList
    Inherits List(Of FifteenMinutesByServiceType)

#Region "Constructor"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Copies the entries of the given sequence into this list. The entity objects themselves are
    ''' shared with the source, not cloned.
    ''' </summary>
    Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of FifteenMinutesByServiceType))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Closes the reader once every row has been read.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Loops over every remaining row of the reader. The Finally block closes the reader even when
    ''' reading a row throws, but only when closeAfterRead is True.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        Try
            While reader.Read
                ' Passes False so the entity constructor leaves the reader open for the next Read.
                ' Passing True would close it after the first row.
                Me.Add(New FifteenMinutesByServiceType(reader, False))
            End While
        Finally
            ' Checks IsClosed so that a reader already closed during reading is not closed a
            ' second time.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
#End Region

#Region "Methods"
    Public Function ToBaseList() As List(Of EntityBase)
        ' ToArray makes a snapshot array, and array covariance lets it seed a List(Of EntityBase).
        ' The new list holds the same entity references, but adding or removing entries does not
        ' affect this list.
        Return New List(Of EntityBase)(ToArray())
    End Function


    Public Function CreateReader() As MxBusinessObjectDataReader(Of FifteenMinutesByServiceType)
        ' Exposes this list as a data reader whose fields are the properties returned by
        ' ReaderPropertyInformation, in that order.
        Return New MxBusinessObjectDataReader(Of FifteenMinutesByServiceType)(Me, FifteenMinutesByServiceType.ReaderPropertyInformation)
    End Function

#End Region

End Class

''' <summary>
''' ForecastAPIRejected Business Object
''' </summary>
<Serializable()> _
Public Class ForecastAPIRejected
    Inherits EntityBase

#Region " Constructors "

    ''' <summary>
    ''' Create a new ForecastAPIRejected.
    ''' </summary>
    ''' <remarks>Create new Empty ForecastAPIRejected</remarks>
    Public Sub New() 'This should probably be used sparsly
    End Sub

    ''' <summary>
    ''' Creates a new ForecastAPIRejected object
    ''' </summary>
    Public Sub New(ByVal entityId As Long, _
         ByVal storeNumber As String, _
         ByVal applyDate As String, _
         ByVal rejectionMessage As String)

        ' Direct field assignment, as in the other explicit constructor: no notifications are
        ' raised and the Items cache is not built.
        _entityId = entityId
        _storeNumber = storeNumber
        _applyDate = applyDate
        _rejectionMessage = rejectionMessage

    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Closes the reader after this one row, so this form is unsuitable inside a Read loop.
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' EntityId falls back to Long.MinValue and the strings to Nothing. The dictionary
        ' constructor uses String.Empty for the strings instead.
        _entityId = TryGetValueFromReader(Of Long)(reader, "EntityId", Long.MinValue)
        _storeNumber = TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
        ' ApplyDate is kept as text exactly as the column supplies it. It is not parsed into a
        ' Date anywhere here.
        _applyDate = TryGetValueFromReader(Of String)(reader, "ApplyDate", Nothing)
        _rejectionMessage = TryGetValueFromReader(Of String)(reader, "RejectionMessage", Nothing)

        ' ForecastAPIRejectedList passes False here so that it can keep reading rows from the same
        ' reader.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        ' Missing keys give Long.MinValue for EntityId and String.Empty for the three strings.
        _entityId = TryGetValueFromDictionary(Of Long)(dictionary, "EntityId", Long.MinValue)
        _storeNumber = TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
        _applyDate = TryGetValueFromDictionary(Of String)(dictionary, "ApplyDate", String.Empty)
        _rejectionMessage = TryGetValueFromDictionary(Of String)(dictionary, "RejectionMessage", String.Empty)
    End Sub

#End Region

#Region " Properties "

    <System.Xml.Serialization.XmlIgnore(), _
        System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1065:DoNotRaiseExceptionsInUnexpectedLocations")> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Lazily built snapshot of the four fields. Any setter clears it so the next read
            ' reflects the change.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("EntityId", _entityId)
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("ApplyDate", _applyDate)
                _items.Add("RejectionMessage", _rejectionMessage)
            End If
            ' Returns the cached dictionary until a setter resets _items.
            Return _items
        End Get
    End Property

    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#End Region

#Region " Methods "

    Public Shared ReadOnly Property Empty() As ForecastAPIRejected
        Get
            If _empty Is Nothing Then
                ' Built through the setters, so the change checks run. For example, EntityId goes
                ' from 0 to Long.MinValue and StoreNumber from Nothing to String.Empty, and both
                ' raise OnPropertyChanged on the new instance.
                Dim emptyInstance As New ForecastAPIRejected
                With emptyInstance
                    .EntityId = Long.MinValue
                    .StoreNumber = String.Empty
                    .ApplyDate = String.Empty
                    .RejectionMessage = String.Empty
                End With
                ' Stored only once fully populated. Later calls return this same shared instance.
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

    'Unfortunately ties DB schema and DAO's to BO's or visa versa
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' A new collection is built per call. A property name that does not match exactly makes
        ' GetProperty add Nothing instead of a PropertyInfo.
        Dim _list As New PropertyInfoCollection
        Dim _type As Type = GetType(ForecastAPIRejected)
        _list.Add(_type.GetProperty("EntityId"))
        _list.Add(_type.GetProperty("StoreNumber"))
        _list.Add(_type.GetProperty("ApplyDate"))
        _list.Add(_type.GetProperty("RejectionMessage"))

        Return _list
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Same property set as PropertyInformation, so CreateReader exposes all four properties in
        ' the order listed there.
        Return PropertyInformation()
    End Function

#End Region

#Region " Data Members "

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private Shared _empty As ForecastAPIRejected

    Public Overridable Property EntityId() As Long
        Get
            Return _entityId
        End Get
        Set(ByVal Value As Long)
            ' The boxed Long is never Nothing, so only Not _entityId.Equals(Value) matters.
            ' Assigning 7 over 7 is ignored, while 7 over Long.MinValue raises "EntityId".
            If (CObj(_entityId) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not _entityId.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_entityId) Is Nothing) Then
                _entityId = Value
                _items = Nothing
                OnPropertyChanged("EntityId")
            End If
        End Set
    End Property

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _entityId As Long

    Public Overridable Property StoreNumber() As String
        Get
            Return _storeNumber
        End Get
        Set(ByVal Value As String)
            ' Null-aware three-case test: Nothing to a value, a value to a different value, or a
            ' value to Nothing. Short-circuiting keeps Equals from being called on a Nothing
            ' field.
            If (_storeNumber Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _storeNumber.Equals(Value) OrElse Value Is Nothing AndAlso Not _storeNumber Is Nothing) Then
                _storeNumber = Value
                _items = Nothing
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _storeNumber As String

    Public Overridable Property ApplyDate() As String
        Get
            Return _applyDate
        End Get
        Set(ByVal Value As String)
            ' Ordinal, case-sensitive comparison of the date text. Two strings naming the same day
            ' in different formats count as a change.
            If (_applyDate Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _applyDate.Equals(Value) OrElse Value Is Nothing AndAlso Not _applyDate Is Nothing) Then
                _applyDate = Value
                _items = Nothing
                OnPropertyChanged("ApplyDate")
            End If
        End Set
    End Property

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _applyDate As String

    Public Overridable Property RejectionMessage() As String
        Get
            Return _rejectionMessage
        End Get
        Set(ByVal Value As String)
            ' Only a change in the message text, or a move between Nothing and a value, clears
            ' Items and raises the notification.
            If (_rejectionMessage Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _rejectionMessage.Equals(Value) OrElse Value Is Nothing AndAlso Not _rejectionMessage Is Nothing) Then
                _rejectionMessage = Value
                _items = Nothing
                OnPropertyChanged("RejectionMessage")
            End If
        End Set
    End Property

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _rejectionMessage As String
#End Region

End Class

''' <summary>
''' ForecastAPIRejectedList 
''' </summary>
<Serializable()> _
Public Class ForecastAPIRejectedList
    Inherits List(Of ForecastAPIRejected)

#Region "Constructor"
    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of ForecastAPIRejected))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads every remaining row into a new ForecastAPIRejected. In the Finally block the reader is
    ''' closed only if it is still open and closeAfterRead is True.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        Try
            While reader.Read
                ' False keeps the shared reader open between rows.
                Me.Add(New ForecastAPIRejected(reader, False))
            End While
        Finally
            ' Skips Close when the reader is already closed. The caller still owns the reader when
            ' closeAfterRead is False.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
#End Region

#Region " Methods "
    Public Function ToBaseList() As List(Of EntityBase)
        ' Copies the entries into a new List(Of EntityBase) that holds the same references, so
        ' code taking the base type can use them without changing this list.
        Return New List(Of EntityBase)(ToArray())
    End Function


    Public Function CreateReader() As MxBusinessObjectDataReader(Of ForecastAPIRejected)
        ' Wraps this list in a data reader whose fields come from ReaderPropertyInformation, so
        ' its columns are the same names the reader constructor reads back.
        Return New MxBusinessObjectDataReader(Of ForecastAPIRejected)(Me, ForecastAPIRejected.ReaderPropertyInformation)
    End Function

#End Region

End Class
