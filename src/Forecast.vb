' Holds one forecast record as a business object, plus a wrapper that pairs a forecast with a
' generation date and a plain per-interval metric record. A Forecast can be built field by field,
' from the current row of a data reader, from a dictionary keyed by column name, or by copying
' another instance. The reader and dictionary paths use the same column names and the same
' MinValue fallbacks that Empty assigns. Items exposes the thirteen stored fields as a
' name-to-value dictionary. It is built on first access and cached, and every setter of those
' fields clears the cache so the next read rebuilds it from current values.
Imports System.Data.SqlClient
Imports Brinofen.Common.Configuration
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

''' <summary>
''' Pairs a Forecast with the date it was generated; it adds no behavior and does not check that
''' Forecast is set.
''' </summary>
Public Class ForecastWithVersion
    Public Property GenerationDate As Date
    Public Property Forecast As Forecast
End Class

''' <summary>
''' Represents <see cref="Forecast"/> object.
''' </summary>
<Serializable()> _
Public Class Forecast
    Inherits MxBusinessObject

    ''' <summary>
    ''' These auto-properties, StoreNumber through ForecastBasis, are separate from the thirteen
    ''' fields below. No constructor sets them, Items does not include them, New(source) does not
    ''' copy them, and setting them does not clear the Items cache.
    ''' </summary>
    Public Property StoreNumber As String
    Public Property BusinessDay As Date
    Public Property [ReadOnly] As Boolean
    Public Property [Sales] As Decimal
    Public Property TransactionCount As Double
    Public Property LastYearSales As Double
    Public Property LastYearTransactionCount As Double
    Public Property SalesItemDetail As IEnumerable(Of SalesItemDetail)
    Public Property MetricDetail As IEnumerable(Of MetricDetail)
    Public Property InventoryItemDetail As IEnumerable(Of InventoryItemDetail)
    Public Property ForecastBasis As String

    ''' <summary>
    ''' Backing fields for the properties that follow. Each is also a key in Items and a column read
    ''' by the reader and dictionary constructors, so a new field has to be added in all of those
    ''' places to keep them consistent.
    ''' </summary>
    Private _forecastAdjustedId As Int64
    Private _forecastEntryId As Int64
    Private _salesItemId As Int64
    Private _date As Date
    Private _forecastFixedId As Int64
    Private _amountActual As Decimal
    Private _amountProjected As Decimal
    Private _amountFixed As Decimal
    Private _amountAdjusted As Decimal
    Private _countActual As Integer
    Private _countProjected As Integer
    Private _countFixed As Integer
    Private _countAdjusted As Integer

    ''' <summary>
    ''' Like every setter below, this one clears _items after storing the value, so the next Items
    ''' read reflects it. There is no change check, so even assigning the same value forces a
    ''' rebuild on the next Items read.
    ''' </summary>
    Public Property ForecastAdjustedId() As Int64
        Get
            Return _forecastAdjustedId
        End Get
        Set(ByVal value As Int64)
            _forecastAdjustedId = value
            _items = Nothing
        End Set
    End Property

    Public Property ForecastEntryId() As Int64
        Get
            Return _forecastEntryId
        End Get
        Set(ByVal value As Int64)
            _forecastEntryId = value
            _items = Nothing
        End Set
    End Property

    Public Property SalesItemId() As Int64
        Get
            Return _salesItemId
        End Get
        Set(ByVal value As Int64)
            _salesItemId = value
            _items = Nothing
        End Set
    End Property

    Public Property [Date]() As Date
        Get
            Return _date
        End Get
        Set(ByVal value As Date)
            _date = value
            _items = Nothing
        End Set
    End Property

    Public Property ForecastFixedId() As Int64
        Get
            Return _forecastFixedId
        End Get
        Set(ByVal value As Int64)
            _forecastFixedId = value
            _items = Nothing
        End Set
    End Property

    Public Property AmountActual() As Decimal
        Get
            Return _amountActual
        End Get
        Set(ByVal value As Decimal)
            _amountActual = value
            _items = Nothing
        End Set
    End Property

    Public Property AmountProjected() As Decimal
        Get
            Return _amountProjected
        End Get
        Set(ByVal value As Decimal)
            _amountProjected = value
            _items = Nothing
        End Set
    End Property

    Public Property AmountFixed() As Decimal
        Get
            Return _amountFixed
        End Get
        Set(ByVal value As Decimal)
            _amountFixed = value
            _items = Nothing
        End Set
    End Property

    Public Property AmountAdjusted() As Decimal
        Get
            Return _amountAdjusted
        End Get
        Set(ByVal value As Decimal)
            _amountAdjusted = value
            _items = Nothing
        End Set
    End Property

    Public Property CountActual() As Integer
        Get
            Return _countActual
        End Get
        Set(ByVal value As Integer)
            _countActual = value
            _items = Nothing
        End Set
    End Property

    Public Property CountProjected() As Integer
        Get
            Return _countProjected
        End Get
        Set(ByVal value As Integer)
            _countProjected = value
            _items = Nothing
        End Set
    End Property

    Public Property CountFixed() As Integer
        Get
            Return _countFixed
        End Get
        Set(ByVal value As Integer)
            _countFixed = value
            _items = Nothing
        End Set
    End Property

    Public Property CountAdjusted() As Integer
        Get
            Return _countAdjusted
        End Get
        Set(ByVal value As Integer)
            _countAdjusted = value
            _items = Nothing
        End Set
    End Property


    ''' <summary>
    ''' Creates new instance of <see cref="Forecast"/>.
    ''' </summary>
    Public Sub New()
        ' Leaves every field at its type default, not at the MinValue markers used by Empty and
        ' the loading constructors.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates new instance of <see cref="Forecast"/>.
    ''' </summary>
    Public Sub New(ByVal forecastAdjustedId As Int64, ByVal forecastEntryId As Int64, ByVal salesItemId As Int64, ByVal [date] As Date, ByVal forecastFixedId As Int64, ByVal amountActual As Decimal, ByVal amountProjected As Decimal, ByVal amountFixed As Decimal, ByVal amountAdjusted As Decimal, ByVal countActual As Integer, ByVal countProjected As Integer, ByVal countFixed As Integer, ByVal countAdjusted As Integer)
        ' Writes the backing fields directly instead of going through the setters; _items is still
        ' Nothing on a new object, so no cache reset is needed.
        MyBase.New()

        Me._forecastAdjustedId = forecastAdjustedId

        Me._forecastEntryId = forecastEntryId

        Me._salesItemId = salesItemId

        Me._date = [date]

        Me._forecastFixedId = forecastFixedId

        Me._amountActual = amountActual

        Me._amountProjected = amountProjected

        Me._amountFixed = amountFixed

        Me._amountAdjusted = amountAdjusted

        Me._countActual = countActual

        Me._countProjected = countProjected

        Me._countFixed = countFixed

        Me._countAdjusted = countAdjusted

    End Sub

    ''' <summary>
    ''' Creates new instance of <see cref="Forecast"/>.
    ''' </summary>
    ''' <param name="reader">Data Reader used to load</param>
    ''' <param name="closeAfterRead">Flag to close reader after reading.</param>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Reads only the reader's current row, so the caller must already have advanced it with
        ' Read. Each column is fetched by name, passing a MinValue (or MxConstants.DATETIME_NULL)
        ' as the fallback argument, the same markers Empty uses.
        MyBase.New()

        Me._forecastAdjustedId = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "ForecastAdjustedId", Int64.MinValue)

        Me._forecastEntryId = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "ForecastEntryId", Int64.MinValue)

        Me._salesItemId = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "SalesItemId", Int64.MinValue)

        Me._date = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "Date", MxConstants.DATETIME_NULL)

        Me._forecastFixedId = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "ForecastFixedId", Int64.MinValue)

        Me._amountActual = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "AmountActual", Decimal.MinValue)

        Me._amountProjected = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "AmountProjected", Decimal.MinValue)

        Me._amountFixed = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "AmountFixed", Decimal.MinValue)

        Me._amountAdjusted = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "AmountAdjusted", Decimal.MinValue)

        Me._countActual = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "CountActual", Integer.MinValue)

        Me._countProjected = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "CountProjected", Integer.MinValue)

        Me._countFixed = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "CountFixed", Integer.MinValue)

        Me._countAdjusted = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "CountAdjusted", Integer.MinValue)

        ' closeAfterRead defaults to True, which suits a single-row result. When loading several
        ' rows from one reader, pass False, or the loop's next Read would hit a closed reader.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Creates new instance of <see cref="Forecast"/>.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Same field list and fallbacks as the reader constructor, but done as keyed lookups in a
        ' dictionary; nothing is closed here.
        MyBase.New()

        Me._forecastAdjustedId = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "ForecastAdjustedId", Int64.MinValue)

        Me._forecastEntryId = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "ForecastEntryId", Int64.MinValue)

        Me._salesItemId = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "SalesItemId", Int64.MinValue)

        Me._date = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "Date", MxConstants.DATETIME_NULL)

        Me._forecastFixedId = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "ForecastFixedId", Int64.MinValue)

        Me._amountActual = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "AmountActual", Decimal.MinValue)

        Me._amountProjected = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "AmountProjected", Decimal.MinValue)

        Me._amountFixed = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "AmountFixed", Decimal.MinValue)

        Me._amountAdjusted = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "AmountAdjusted", Decimal.MinValue)

        Me._countActual = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "CountActual", Integer.MinValue)

        Me._countProjected = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "CountProjected", Integer.MinValue)

        Me._countFixed = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "CountFixed", Integer.MinValue)

        Me._countAdjusted = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "CountAdjusted", Integer.MinValue)

    End Sub

    ''' <summary>
    ''' Creates new instance of <see cref="Forecast"/> from exist instance.
    ''' </summary>
    ''' <param name="source">Instance used to initialize values.</param>
    Public Sub New(ByVal source As Forecast)
        ' Copies through the public setters, so each assignment also clears _items on the new
        ' object. Only the thirteen backing-field properties are copied, not StoreNumber, Sales,
        ' the detail collections or the other auto-properties.
        MyBase.New()

        Me.ForecastAdjustedId = source.ForecastAdjustedId

        Me.ForecastEntryId = source.ForecastEntryId

        Me.SalesItemId = source.SalesItemId

        Me.Date = source.Date

        Me.ForecastFixedId = source.ForecastFixedId

        Me.AmountActual = source.AmountActual

        Me.AmountProjected = source.AmountProjected

        Me.AmountFixed = source.AmountFixed

        Me.AmountAdjusted = source.AmountAdjusted

        Me.CountActual = source.CountActual

        Me.CountProjected = source.CountProjected

        Me.CountFixed = source.CountFixed

        Me.CountAdjusted = source.CountAdjusted

    End Sub

    ''' <summary>
    ''' Lazily built cache behind Items. Nothing means it must be rebuilt from the fields, and every
    ''' setter resets it to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Container to store object properties.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Builds the dictionary only on the first read after construction or after a setter
            ' ran; later reads return the same instance. For example, reading Items, then setting
            ' CountFixed = 5, then reading Items again yields a new dictionary whose CountFixed
            ' entry is 5.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                _items.Add("ForecastAdjustedId", _forecastAdjustedId)

                _items.Add("ForecastEntryId", _forecastEntryId)

                _items.Add("SalesItemId", _salesItemId)

                _items.Add("Date", _date)

                _items.Add("ForecastFixedId", _forecastFixedId)

                _items.Add("AmountActual", _amountActual)

                _items.Add("AmountProjected", _amountProjected)

                _items.Add("AmountFixed", _amountFixed)

                _items.Add("AmountAdjusted", _amountAdjusted)

                _items.Add("CountActual", _countActual)

                _items.Add("CountProjected", _countProjected)

                _items.Add("CountFixed", _countFixed)

                _items.Add("CountAdjusted", _countAdjusted)

            End If

            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Shared by all callers and created on first use by Empty.
    ''' </summary>
    Private Shared _empty As Forecast

    Public Shared ReadOnly Property Empty() As Forecast
        Get
            ' Every caller receives this one shared object, so assigning to its properties changes
            ' what Empty returns everywhere. Each field is set to its MinValue marker (Date to
            ' MxConstants.DATETIME_NULL), matching the fallback values passed by the reader and
            ' dictionary constructors. The instance is cached only after it is fully populated.
            If _empty Is Nothing Then
                Dim emptyInstance As New Forecast()

                With emptyInstance
                    .ForecastAdjustedId = Int64.MinValue
                    .ForecastEntryId = Int64.MinValue
                    .SalesItemId = Int64.MinValue
                    .Date = MxConstants.DATETIME_NULL
                    .ForecastFixedId = Int64.MinValue
                    .AmountActual = Decimal.MinValue
                    .AmountProjected = Decimal.MinValue
                    .AmountFixed = Decimal.MinValue
                    .AmountAdjusted = Decimal.MinValue
                    .CountActual = Integer.MinValue
                    .CountProjected = Integer.MinValue
                    .CountFixed = Integer.MinValue
                    .CountAdjusted = Integer.MinValue

                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property
End Class

''' <summary>
''' Plain record for one interval starting at IntervalStart, holding sales and transaction figures
''' alongside last-year figures. It has no behavior and takes no part in Forecast's Items or
''' constructors.
''' </summary>
Public Class MetricDetail
    Public Property IntervalStart As DateTime
    Public Property ServiceType As String
    Public Property Sales As Double
    Public Property TransactionCount As Decimal
    Public Property LastYearSales As Double
    Public Property LastYearTransactionCount As Double
End Class
