' Holds one forecast-introduce impact record made of two ids, a sales item id and code, a date
' range and a scale. It can be loaded from a data reader, from a dictionary, from explicit values
' or by copying another instance. Every property setter drops the cached Items dictionary, so
' Items is rebuilt from the current fields the next time it is read. Entries missing from a reader
' or dictionary fall back to the same sentinels the shared Empty instance uses: Long.MinValue for
' ids, MxConstants.DATETIME_NULL for dates and 100 for Scale.
Imports RENVATEC.Utilities

<Serializable()> _
Public Class ForecastIntroduceImpact
    Inherits MxBusinessObject

    Private _forecastIntroduceImpactId As Long
    Private _forecastIntroduceId As Long
    Private _salesItemId As Long
    Private _dateStart As Date
    Private _dateEnd As Date
    ''' <summary>
    ''' The parameterless constructor keeps this default of 100, which matches the reader,
    ''' dictionary and Empty defaults.
    ''' </summary>
    Private _scale As Double = 100
    Private _salesItemCode As String
    Private Shared _empty As ForecastIntroduceImpact
    ''' <summary>
    ''' This is the lazily built cache behind Items, and Nothing means it has not been built or is
    ''' stale.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' ScaleChange is Scale offset by one and passes through the Scale property, so it also clears
    ''' the cache. For example, Scale 1.25 reads as 0.25, setting 0.1 stores 1.1, and the default
    ''' Scale of 100 reads as 99.
    ''' </summary>
    Public Property ScaleChange() As Double
        Get
            Return Scale - 1
        End Get
        Set(ByVal value As Double)
            Scale = value + 1
        End Set
    End Property

    Public Property ForecastIntroduceImpactId() As Long
        Get
            Return _forecastIntroduceImpactId
        End Get
        Set(ByVal Value As Long)
            ' Clearing _items here, as every setter does, stops Items from returning values
            ' captured before this change.
            _forecastIntroduceImpactId = Value
            _items = Nothing
        End Set
    End Property

    Public Property ForecastIntroduceId() As Long
        Get
            Return _forecastIntroduceId
        End Get
        Set(ByVal Value As Long)
            _forecastIntroduceId = Value
            _items = Nothing
        End Set
    End Property

    Public Property SalesItemId() As Long
        Get
            Return _salesItemId
        End Get
        Set(ByVal Value As Long)
            _salesItemId = Value
            _items = Nothing
        End Set
    End Property

    Public Property DateStart() As Date
        Get
            Return _dateStart
        End Get
        Set(ByVal Value As Date)
            _dateStart = Value
            _items = Nothing
        End Set
    End Property

    Public Property DateEnd() As Date
        Get
            Return _dateEnd
        End Get
        Set(ByVal Value As Date)
            _dateEnd = Value
            _items = Nothing
        End Set
    End Property

    Public Property Scale() As Double
        Get
            Return _scale
        End Get
        Set(ByVal Value As Double)
            _scale = Value
            _items = Nothing
        End Set
    End Property

    Public Property SalesItemCode() As String
        Get
            Return _salesItemCode
        End Get
        Set(ByVal Value As String)
            _salesItemCode = Value
            _items = Nothing
        End Set
    End Property


    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New( _
            ByVal forecastIntroduceImpactId As Long, _
            ByVal forecastIntroduceId As Long, _
            ByVal salesItemId As Long, _
            ByVal dateStart As Date, _
            ByVal dateEnd As Date, _
            ByVal scale As Double, _
            ByVal salesItemCode As String _
        )
        ' Fields are assigned directly, which is enough because _items is still Nothing on a new
        ' instance.
        _forecastIntroduceImpactId = forecastIntroduceImpactId
        _forecastIntroduceId = forecastIntroduceId
        _salesItemId = salesItemId
        _dateStart = dateStart
        _dateEnd = dateEnd
        _scale = scale
        _salesItemCode = salesItemCode
    End Sub

    ''' <summary>
    ''' Values come from the named columns of the reader, and the third argument of each call gives
    ''' the default for that column.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _forecastIntroduceImpactId = MxDataUtility.TryGetValueFromReader(reader, "ForecastIntroduceImpactId", Long.MinValue)
        _forecastIntroduceId = MxDataUtility.TryGetValueFromReader(reader, "ForecastIntroduceId", Long.MinValue)
        _salesItemId = MxDataUtility.TryGetValueFromReader(reader, "SalesItemId", Long.MinValue)
        _dateStart = MxDataUtility.TryGetValueFromReader(reader, "DateStart", MxConstants.DATETIME_NULL)
        _dateEnd = MxDataUtility.TryGetValueFromReader(reader, "DateEnd", MxConstants.DATETIME_NULL)
        _scale = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Scale", 100)
        _salesItemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesItemCode", Nothing)
        ' By default the reader is closed after this single read, so pass False when the caller
        ' still needs to read further rows.
        If closeAfterRead Then reader.Close()
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _forecastIntroduceImpactId = MxDataUtility.TryGetValueFromDictionary(dictionary, "ForecastIntroduceImpactId", Long.MinValue)
        _forecastIntroduceId = MxDataUtility.TryGetValueFromDictionary(dictionary, "ForecastIntroduceId", Long.MinValue)
        _salesItemId = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemId", Long.MinValue)
        _dateStart = MxDataUtility.TryGetValueFromDictionary(dictionary, "DateStart", MxConstants.DATETIME_NULL)
        _dateEnd = MxDataUtility.TryGetValueFromDictionary(dictionary, "DateEnd", MxConstants.DATETIME_NULL)
        _scale = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Scale", 100)
        ' A missing code defaults to String.Empty here, whereas the reader constructor defaults it
        ' to Nothing.
        _salesItemCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemCode", String.Empty)
    End Sub

    Public Sub New(ByVal source As ForecastIntroduceImpact)
        ' Copying goes through the property setters rather than the fields, so each assignment
        ' also clears the cache, which is already empty at this point.
        Me.ForecastIntroduceImpactId = source.ForecastIntroduceImpactId
        Me.ForecastIntroduceId = source.ForecastIntroduceId
        Me.SalesItemId = source.SalesItemId
        Me.DateStart = source.DateStart
        Me.DateEnd = source.DateEnd
        Me.Scale = source.Scale
        Me.SalesItemCode = source.SalesItemCode
    End Sub

    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is built once from the fields, keyed by property name, and reused
            ' until a setter resets _items. Callers receive the cached instance itself, so any
            ' entries they change persist until the next setter call.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ForecastIntroduceImpactId", _forecastIntroduceImpactId)
                _items.Add("ForecastIntroduceId", _forecastIntroduceId)
                _items.Add("SalesItemId", _salesItemId)
                _items.Add("DateStart", _dateStart)
                _items.Add("DateEnd", _dateEnd)
                _items.Add("Scale", _scale)
                _items.Add("SalesItemCode", _salesItemCode)
            End If
            Return _items
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Empty() As ForecastIntroduceImpact
        Get
            ' The instance is created on first access, and every later caller gets that same
            ' object. Changing any of its properties therefore changes what Empty returns from
            ' then on.
            If _empty Is Nothing Then
                Dim emptyInstance As New ForecastIntroduceImpact
                With emptyInstance
                    .ForecastIntroduceImpactId = Long.MinValue
                    .ForecastIntroduceId = Long.MinValue
                    .SalesItemId = Long.MinValue
                    .DateStart = MxConstants.DATETIME_NULL
                    .DateEnd = MxConstants.DATETIME_NULL
                    .Scale = 100
                    .SalesItemCode = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
End Class
