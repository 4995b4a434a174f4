' Holds one summary row of six values that can be loaded from an IDataReader, a dictionary or
' direct arguments. Each loading constructor passes a per-type sentinel as the default (MinValue
' for numbers, DATETIME_NULL for the date), the same values the shared Empty instance holds. Every
' property setter writes only on a real change, then drops the cached Items dictionary and raises
' a change notification, so Items is rebuilt from current fields. PropertyInformation names the
' same six properties for the data reader built over lists of these objects.
Imports Brinofen.Common.Data

<System.Serializable()> _
Public Class SimpleTransactionSummary
    Inherits Common.Domain.EntityBase

#Region "Fields"
    Private _entityID As Long
    Private _tradingDate As Date
    Private _minuteStart As Decimal
    Private _sales_Excl_GST_Excl As Decimal
    Private _transactionCount As Double
    Private _serviceType As Integer
    Private Shared _empty As SimpleTransactionSummary
    Private _items As Dictionary(Of String, Object)
#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Assigns fields directly, so no change notification is raised and _items stays Nothing until
    ''' Items is first read.
    ''' </summary>
    Public Sub New(ByVal entityID As Long, ByVal tradingDate As Date, ByVal minuteStart As Decimal, ByVal sales_Excl_GST_Excl As Decimal, ByVal transactionCount As Double, ByVal serviceType As Integer)
        _entityID = entityID
        _tradingDate = tradingDate
        _minuteStart = minuteStart
        _sales_Excl_GST_Excl = sales_Excl_GST_Excl
        _transactionCount = transactionCount
        _serviceType = serviceType
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Reads only the reader's current row and never calls Read, so the caller must position it
    ''' first; True closes it after this one row, which is why the list classes pass False. Each
    ''' field gets the helper's value for the matching column name, with the Empty sentinels as
    ''' defaults.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        _tradingDate = DataHelper.TryGetValueFromReader(reader, "TradingDate", RENVATEC.Utilities.MxConstants.[DATETIME_NULL])
        _minuteStart = DataHelper.TryGetValueFromReader(reader, "MinuteStart", [Decimal].MinValue)
        _sales_Excl_GST_Excl = DataHelper.TryGetValueFromReader(reader, "Sales_Excl_GST_Excl", [Decimal].MinValue)
        _transactionCount = DataHelper.TryGetValueFromReader(reader, "TransactionCount", [Double].MinValue)
        _serviceType = DataHelper.TryGetValueFromReader(reader, "ServiceType", [Int32].MinValue)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub
    ''' <summary>
    ''' Looks up the same key names as the reader columns and the Items dictionary, with the same
    ''' sentinel defaults.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _tradingDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "TradingDate", RENVATEC.Utilities.MxConstants.[DATETIME_NULL])
        _minuteStart = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "MinuteStart", [Decimal].MinValue)
        _sales_Excl_GST_Excl = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales_Excl_GST_Excl", [Decimal].MinValue)
        _transactionCount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TransactionCount", [Double].MinValue)
        _serviceType = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ServiceType", [Int32].MinValue)
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Excluded from XML serialization; built lazily from the current fields and kept until a
    ''' setter clears it, so repeated reads return the same dictionary object. Keys match the
    ''' property names, e.g. Items("MinuteStart") holds _minuteStart boxed as a Decimal.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)()
                _items.Add("EntityID", _entityID)
                _items.Add("TradingDate", _tradingDate)
                _items.Add("MinuteStart", _minuteStart)
                _items.Add("Sales_Excl_GST_Excl", _sales_Excl_GST_Excl)
                _items.Add("TransactionCount", _transactionCount)
                _items.Add("ServiceType", _serviceType)
            End If
            Return _items
        End Get
    End Property
    ''' <summary>
    ''' Created once on first access with every property set to its sentinel, then returned as the
    ''' same shared instance on every later call, so a change made to it is seen by all callers.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As SimpleTransactionSummary
        Get
            If _empty Is Nothing Then
                ' Built in a local and published to _empty only after all six properties are set.
                Dim emptyInstance As New SimpleTransactionSummary()
                With emptyInstance
                    .EntityID = Long.MinValue
                    .TradingDate = RENVATEC.Utilities.MxConstants.[DATETIME_NULL]
                    .MinuteStart = [Decimal].MinValue
                    .Sales_Excl_GST_Excl = [Decimal].MinValue
                    .TransactionCount = [Double].MinValue
                    .ServiceType = [Int32].MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            ' CObj boxes the Long, which is never Nothing, so the test reduces to Not
            ' _entityID.Equals(value): assigning the current value changes nothing and raises no
            ' event.
            If CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse _
               (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property
    Public Overridable Property TradingDate() As Date
        Get
            Return _tradingDate
        End Get
        Set(ByVal value As Date)
            ' Date.Equals compares ticks only, so a value with the same ticks but a different Kind
            ' counts as unchanged and the stored Kind stays.
            If CObj(_tradingDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _tradingDate.Equals(value)) OrElse _
               (CObj(value) Is Nothing AndAlso CObj(_tradingDate) IsNot Nothing) Then
                _tradingDate = value
                _items = Nothing
                OnPropertyChanged("TradingDate")
            End If
        End Set
    End Property
    Public Overridable Property MinuteStart() As Decimal
        Get
            Return _minuteStart
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals ignores scale, so assigning 30.0 over 30 is treated as no change and
            ' the stored 30 is kept.
            If CObj(_minuteStart) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _minuteStart.Equals(value)) OrElse _
               (CObj(value) Is Nothing AndAlso CObj(_minuteStart) IsNot Nothing) Then
                _minuteStart = value
                _items = Nothing
                OnPropertyChanged("MinuteStart")
            End If
        End Set
    End Property
    Public Overridable Property Sales_Excl_GST_Excl() As Decimal
        Get
            Return _sales_Excl_GST_Excl
        End Get
        Set(ByVal value As Decimal)
            If CObj(_sales_Excl_GST_Excl) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _sales_Excl_GST_Excl.Equals(value)) OrElse _
               (CObj(value) Is Nothing AndAlso CObj(_sales_Excl_GST_Excl) IsNot Nothing) Then
                ' The cache is cleared before OnPropertyChanged, so a handler that reads Items
                ' already sees the new value.
                _sales_Excl_GST_Excl = value
                _items = Nothing
                OnPropertyChanged("Sales_Excl_GST_Excl")
            End If
        End Set
    End Property
    Public Overridable Property TransactionCount() As Double
        Get
            Return _transactionCount
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN, so assigning NaN twice raises only one
            ' notification.
            If CObj(_transactionCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _transactionCount.Equals(value)) OrElse _
               (CObj(value) Is Nothing AndAlso CObj(_transactionCount) IsNot Nothing) Then
                _transactionCount = value
                _items = Nothing
                OnPropertyChanged("TransactionCount")
            End If
        End Set
    End Property
    Public Overridable Property ServiceType() As Integer
        Get
            Return _serviceType
        End Get
        Set(ByVal value As Integer)
            If CObj(_serviceType) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _serviceType.Equals(value)) OrElse _
               (CObj(value) Is Nothing AndAlso CObj(_serviceType) IsNot Nothing) Then
                _serviceType = value
                _items = Nothing
                OnPropertyChanged("ServiceType")
            End If
        End Set
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Builds a new collection on each call by looking up each property by its string name;
    ''' GetProperty returns Nothing for a name that no longer matches, so a renamed property must be
    ''' renamed here too.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim type As Type = GetType(SimpleTransactionSummary)
        Dim coll As New RENVATEC.Utilities.PropertyInfoCollection()
        coll.Add(type.GetProperty("EntityID"))
        coll.Add(type.GetProperty("TradingDate"))
        coll.Add(type.GetProperty("MinuteStart"))
        coll.Add(type.GetProperty("Sales_Excl_GST_Excl"))
        coll.Add(type.GetProperty("TransactionCount"))
        coll.Add(type.GetProperty("ServiceType"))
        Return coll
    End Function
    ''' <summary>
    ''' Gives the data reader over a SimpleTransactionSummaryList the same six properties, in the
    ''' order listed above.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region

End Class
