''' <summary>
''' Holds one adjustment record: two identifiers, a name, start and end DateTime values, a position,
''' scale and fixed values for an amount and for a count, and an action item id. It can be built
''' empty, from individual values, from the current row of an IDataReader, from an IDictionary keyed
''' by column name, or by copying another instance. The overridden Items property builds a
''' name-to-value dictionary of all eleven fields on first read and caches it in _items. Every
''' property setter clears that cache so the next read rebuilds it from current values. Empty
''' returns one shared instance filled with the same defaults the dictionary constructor passes for
''' each field.
''' </summary>
<Serializable()> Public Class ForecastAdjustment
    Inherits MxBusinessObject

#Region " Members "
    Private _forecastAdjustmentId As Long
    Private _forecastEntryId As Long
    Private _name As String
    Private _dateStart As DateTime
    Private _dateEnd As DateTime
    Private _position As Short = 0
    ''' <summary>
    ''' The scales start at 1 and the fixed values at 0, matching the defaults the reader and
    ''' dictionary constructors pass and the values Empty assigns.
    ''' </summary>
    Private _amountScale As Double = 1
    Private _amountFixed As Decimal = 0
    Private _countScale As Double = 1
    Private _countFixed As Integer = 0
    Private _forecastActionItemId As Integer

#End Region

#Region " Properties "
    ''' <summary>
    ''' Presents AmountScale as an offset from 1: an AmountScale of 1.25 reads as 0.25, and
    ''' assigning -0.1 stores 0.9. The setter goes through AmountScale, so it also clears the cached
    ''' Items dictionary.
    ''' </summary>
    Public Property AmountScaleChange As Double
        Get
            Return AmountScale - 1
        End Get
        Set(ByVal value As Double)
            AmountScale = value + 1
        End Set
    End Property

    Public Property ForecastAdjustmentId() As Long
        Get
            Return _forecastAdjustmentId
        End Get
        Set(ByVal value As Long)
            _forecastAdjustmentId = value
            ' Setting _items to Nothing makes the next Items read rebuild the dictionary, so it
            ' reflects the new value; every setter below does the same.
            _items = Nothing
        End Set
    End Property

    Public Property ForecastEntryId() As Long
        Get
            Return _forecastEntryId
        End Get
        Set(ByVal value As Long)
            _forecastEntryId = value
            _items = Nothing
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
            _items = Nothing
        End Set
    End Property

    Public Property DateStart() As DateTime
        Get
            Return _dateStart
        End Get
        Set(ByVal value As DateTime)
            _dateStart = value
            _items = Nothing
        End Set
    End Property

    Public Property DateEnd() As DateTime
        Get
            Return _dateEnd
        End Get
        Set(ByVal value As DateTime)
            _dateEnd = value
            _items = Nothing
        End Set
    End Property

    Public Property Position() As Short
        Get
            Return _position
        End Get
        Set(ByVal value As Short)
            _position = value
            _items = Nothing
        End Set
    End Property

    Public Property AmountScale() As Double
        Get
            Return _amountScale
        End Get
        Set(ByVal value As Double)
            _amountScale = value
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

    Public Property CountScale() As Double
        Get
            Return _countScale
        End Get
        Set(ByVal value As Double)
            _countScale = value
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

    Public Property ForecastActionItemId() As Integer
        Get
            Return _forecastActionItemId
        End Get
        Set(ByVal value As Integer)
            _forecastActionItemId = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Constructors "
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Assigns the fields directly rather than through the properties; _items is still Nothing on a
    ''' new instance, so there is no cache to clear.
    ''' </summary>
    Public Sub New(ByVal forecastAdjustmentId As Long, ByVal forecastEntryId As Long, ByVal name As String, ByVal dateStart As DateTime, ByVal dateEnd As DateTime, ByVal position As Short, ByVal amountScale As Double, ByVal amountFixed As Decimal, ByVal countScale As Double, ByVal countFixed As Integer, ByVal forecastActionItemId As Integer)
        _forecastAdjustmentId = forecastAdjustmentId
        _forecastEntryId = forecastEntryId
        _name = name
        _dateStart = dateStart
        _dateEnd = dateEnd
        _position = position
        _amountScale = amountScale
        _amountFixed = amountFixed
        _countScale = countScale
        _countFixed = countFixed
        _forecastActionItemId = forecastActionItemId
    End Sub
    ''' <summary>
    ''' Reads each field by column name, passing Long.MinValue or Int32.MinValue as the default for
    ''' ids, MxConstants.DATETIME_NULL for the dates, 1 for scales and 0 for fixed values. With
    ''' closeAfterRead left True the reader is closed after this one object is filled, so pass False
    ''' when several objects are read from the same reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _forecastAdjustmentId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ForecastAdjustmentId", Long.MinValue)
        _forecastEntryId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ForecastEntryId", Long.MinValue)
        ' The default here is Nothing, whereas the dictionary constructor and Empty use
        ' String.Empty, so code reading Name must handle both.
        _name = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
        _dateStart = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "DateStart", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _dateEnd = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "DateEnd", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _position = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Short)(reader, "Position", 0)
        _amountScale = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "AmountScale", 1)
        _amountFixed = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "AmountFixed", 0)
        _countScale = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "CountScale", 1)
        _countFixed = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "CountFixed", 0)
        _forecastActionItemId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "ForecastActionItemId", Int32.MinValue)
        If closeAfterRead Then reader.Close()
    End Sub
    ''' <summary>
    ''' Uses the same key names that Items writes, with the same defaults as the reader constructor
    ''' except for Name.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _forecastAdjustmentId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ForecastAdjustmentId", Long.MinValue)
        _forecastEntryId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ForecastEntryId", Long.MinValue)
        _name = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
        _dateStart = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "DateStart", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _dateEnd = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "DateEnd", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _position = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Short)(dictionary, "Position", 0)
        _amountScale = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "AmountScale", 1)
        _amountFixed = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "AmountFixed", 0)
        _countScale = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "CountScale", 1)
        _countFixed = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "CountFixed", 0)
        _forecastActionItemId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ForecastActionItemId", Int32.MinValue)
    End Sub
    ''' <summary>
    ''' Copies through the public properties, so each assignment also clears _items. A Nothing
    ''' source raises NullReferenceException on the first assignment.
    ''' </summary>
    Public Sub New(ByVal source As ForecastAdjustment)
        ForecastAdjustmentId = source.ForecastAdjustmentId
        ForecastEntryId = source.ForecastEntryId
        Name = source.Name
        DateStart = source.DateStart
        DateEnd = source.DateEnd
        Position = source.Position
        AmountScale = source.AmountScale
        AmountFixed = source.AmountFixed
        CountScale = source.CountScale
        CountFixed = source.CountFixed
        ForecastActionItemId = source.ForecastActionItemId
    End Sub

#End Region

#Region " Overrides "

#Region " Items "
    ''' <summary>
    ''' Cache behind Items. It is built on first read and reset to Nothing by every property setter.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <Xml.Serialization.XmlIgnore()> Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Entries hold the field values as they are when the dictionary is built. Value-type
            ' fields are boxed, so editing the returned dictionary does not change the object's
            ' fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ForecastAdjustmentId", _forecastAdjustmentId)
                _items.Add("ForecastEntryId", _forecastEntryId)
                _items.Add("Name", _name)
                _items.Add("DateStart", _dateStart)
                _items.Add("DateEnd", _dateEnd)
                _items.Add("Position", _position)
                _items.Add("AmountScale", _amountScale)
                _items.Add("AmountFixed", _amountFixed)
                _items.Add("CountScale", _countScale)
                _items.Add("CountFixed", _countFixed)
                _items.Add("ForecastActionItemId", _forecastActionItemId)
            End If
            Return _items
        End Get
    End Property

#End Region

#End Region

#Region " Empty "
    Private Shared _empty As ForecastAdjustment
    ''' <summary>
    ''' Created on first access and then shared. Every caller gets the same instance, so assigning
    ''' any property on it changes what Empty returns everywhere.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ForecastAdjustment
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ForecastAdjustment()
                With emptyInstance
                    ' These values repeat the defaults passed by the dictionary constructor,
                    ' including String.Empty for Name.
                    .ForecastAdjustmentId = Long.MinValue
                    .ForecastEntryId = Long.MinValue
                    .Name = String.Empty
                    .DateStart = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .DateEnd = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .Position = 0
                    .AmountScale = 1
                    .AmountFixed = 0
                    .CountScale = 1
                    .CountFixed = 0
                    .ForecastActionItemId = Int32.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region


End Class
