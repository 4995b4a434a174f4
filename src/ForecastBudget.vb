' Represents a forecast budget, an amount and a count, for an entity on a given date, plus a list
' type that loads budgets row by row from a data reader. Values come from explicit arguments, the
' current row of an IDataReader, an IDictionary or a copy of another instance. Every setter clears
' the cached _items snapshot, so the lazily built Items dictionary always reflects the current
' fields. Empty supplies a single shared instance that carries the same fallback values the reader
' and dictionary constructors use.
Imports RENVATEC.Utilities

<Serializable()> _
Public Class ForecastBudget
    Inherits MxBusinessObject

    Public Property ForecastBudgetId() As Long
        Get
            Return _forecastBudgetId
        End Get
        Set(ByVal value As Long)
            _forecastBudgetId = value
            _items = Nothing
        End Set
    End Property
    Private _forecastBudgetId As Long

    Public Property EntityId() As Long
        Get
            Return _entityId
        End Get
        Set(ByVal value As Long)
            _entityId = value
            _items = Nothing
        End Set
    End Property
    Private _entityId As Long

    ''' <summary>
    ''' Date is bracketed because it is a Visual Basic keyword. The backing field and the Items key
    ''' use the plain name.
    ''' </summary>
    Public Property [Date]() As Date
        Get
            Return _date
        End Get
        Set(ByVal value As Date)
            _date = value
            _items = Nothing
        End Set
    End Property
    Private _date As Date

    Public Property Amount() As Decimal
        Get
            Return _amount
        End Get
        Set(ByVal value As Decimal)
            _amount = value
            _items = Nothing
        End Set
    End Property
    Private _amount As Decimal = 0

    Public Property Count() As Integer
        Get
            Return _count
        End Get
        Set(ByVal value As Integer)
            _count = value
            _items = Nothing
        End Set
    End Property
    Private _count As Integer = 0

    ''' <summary>
    ''' Creates a new ForecastBudget object.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal forecastBudgetId As Long, ByVal entityId As Long, ByVal [date] As Date, ByVal amount As Decimal, ByVal count As Integer)
        _forecastBudgetId = forecastBudgetId
        _entityId = entityId
        _date = [date]
        _amount = amount
        _count = count
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Reads only the reader's current row, so the caller must already have called Read. The
        ' identifiers fall back to Long.MinValue, but Amount and Count fall back to zero, so a
        ' missing amount looks the same as a real zero.
        _forecastBudgetId = MxDataUtility.TryGetValueFromReader(reader, "ForecastBudgetId", Long.MinValue)
        _entityId = MxDataUtility.TryGetValueFromReader(reader, "EntityId", Long.MinValue)
        _date = MxDataUtility.TryGetValueFromReader(reader, "Date", MxConstants.DATETIME_NULL)
        _amount = MxDataUtility.TryGetValueFromReader(reader, "Amount", Decimal.Zero)
        _count = MxDataUtility.TryGetValueFromReader(reader, "Count", 0)

        ' The list constructor passes False to keep the reader open between rows. The default
        ' closes the reader after this single record.
        If closeAfterRead = True Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same keys that Items writes, so a dictionary taken from Items rebuilds a budget
    ''' with equal values.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _forecastBudgetId = MxDataUtility.TryGetValueFromDictionary(dictionary, "ForecastBudgetId", Long.MinValue)
        _entityId = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityId", Long.MinValue)
        _date = MxDataUtility.TryGetValueFromDictionary(dictionary, "Date", MxConstants.DATETIME_NULL)
        _amount = MxDataUtility.TryGetValueFromDictionary(dictionary, "Amount", Decimal.Zero)
        _count = MxDataUtility.TryGetValueFromDictionary(dictionary, "Count", 0)
    End Sub

    Public Sub New(ByVal source As ForecastBudget)
        ' Copies through the setters, and each setter clears _items. All five fields are value
        ' types, so the copy is fully independent of source.
        ForecastBudgetId = source.ForecastBudgetId
        EntityId = source.EntityId
        [Date] = source.Date
        Amount = source.Amount
        Count = source.Count
    End Sub

#Region " Dictionary Functionality "
    Private _items As Dictionary(Of String, Object)

    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The snapshot is rebuilt only after a setter has cleared it. Value fields are boxed
            ' into it, so edits to the returned dictionary do not reach the object.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ForecastBudgetId", _forecastBudgetId)
                _items.Add("EntityId", _entityId)
                _items.Add("Date", _date)
                _items.Add("Amount", _amount)
                _items.Add("Count", _count)
            End If

            Return _items
        End Get
    End Property
#End Region

    Shared _empty As ForecastBudget
    Public Shared ReadOnly Property Empty() As ForecastBudget
        Get
            ' Built once and then shared, so every caller receives the same mutable instance.
            ' Changing a property on it changes Empty for everyone.
            If _empty Is Nothing Then
                Dim emptyInstance As New ForecastBudget()

                With emptyInstance
                    .ForecastBudgetId = Long.MinValue
                    .EntityId = Long.MinValue
                    .Date = MxConstants.DATETIME_NULL
                    .Amount = Decimal.Zero
                    .Count = 0
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property
End Class

<Serializable()> _
Public Class ForecastBudgetList
    Inherits List(Of ForecastBudget)

#Region " Constructors "
    ''' <summary>
    ''' Creates a new ForecastBudgetList object.
    ''' </summary>
    Public Sub New()
        ' This function intentionally left blank.
    End Sub

    ''' <summary>
    ''' Creates a new ForecastBudgetList object filled with the data from the IDataReader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        While reader.Read()
            ' Each pass builds one budget from the current row. Passing False keeps the reader
            ' open for the next Read, and the reader is closed once, after the loop.
            Add(New ForecastBudget(reader, False))
        End While

        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Returns a shallow copy of this collection as a List(Of MxBusinessObject).
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Only the references are copied, so both lists share the same ForecastBudget objects.
        Return New List(Of MxBusinessObject)(ToArray)
    End Function
#End Region
End Class
