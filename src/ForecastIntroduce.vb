''' <summary>
''' Holds eleven persisted values (four ids, two date ranges, a scale and two item codes) plus a
''' derived ScaleChange. It can be filled from constructor arguments, a data reader, a dictionary or
''' another instance. Every persisted setter drops the cached Items dictionary, so Items rebuilds
''' from the current fields on its next read. Empty hands out one shared instance holding the same
''' id, date and scale fallbacks that the reader and dictionary constructors use.
''' PropertyInformation lists the same eleven properties by reflection, in the order Items adds its
''' keys.
''' </summary>
<Serializable()> _
Public Class ForecastIntroduce
    Inherits MxBusinessObject

#Region " Non Persist Properties "

    ''' <summary>
    ''' Not stored and not part of Items or PropertyInformation: it is read and written purely
    ''' through Scale, offset by one. For example, Scale 1.25 reads as 0.25, and setting 0.5 stores
    ''' Scale 1.5. With the default Scale of 100, it reads 99.
    ''' </summary>
    Public Property ScaleChange As Double
        Get
            Return (Me.Scale - 1)
        End Get
        Set(value As Double)
            ' Goes through the Scale setter rather than _scale, so the Items cache is cleared here
            ' as well.
            Me.Scale = value + 1
        End Set
    End Property

#End Region

#Region " Properties "

    Public Overridable Property ForecastIntroduceId As Long
        Get
            Return _forecastIntroduceId
        End Get
        Set(ByVal value As Long)
            _forecastIntroduceId = value
            ' Every persisted setter nulls _items in this way, because Items is built once and
            ' reused until cleared. Without this reset, Items would keep reporting the old value
            ' after a change.
            _items = Nothing
        End Set
    End Property
    Private _forecastIntroduceId As Long

    Public Overridable Property ForecastEntryId As Long
        Get
            Return _forecastEntryId
        End Get
        Set(ByVal value As Long)
            _forecastEntryId = value
            _items = Nothing
        End Set
    End Property
    Private _forecastEntryId As Long

    Public Overridable Property SalesItemId As Long
        Get
            Return _salesItemId
        End Get
        Set(ByVal value As Long)
            _salesItemId = value
            _items = Nothing
        End Set
    End Property
    Private _salesItemId As Long

    Public Overridable Property CopySalesItemId As Long
        Get
            Return _copySalesItemId
        End Get
        Set(ByVal value As Long)
            _copySalesItemId = value
            _items = Nothing
        End Set
    End Property
    Private _copySalesItemId As Long

    Public Overridable Property CopyDateStart As Date
        Get
            Return _copyDateStart
        End Get
        Set(ByVal value As Date)
            _copyDateStart = value
            _items = Nothing
        End Set
    End Property
    Private _copyDateStart As Date

    Public Overridable Property CopyDateEnd As Date
        Get
            Return _copyDateEnd
        End Get
        Set(ByVal value As Date)
            _copyDateEnd = value
            _items = Nothing
        End Set
    End Property
    Private _copyDateEnd As Date

    Public Overridable Property IntroduceDateStart As Date
        Get
            Return _introduceDateStart
        End Get
        Set(ByVal value As Date)
            _introduceDateStart = value
            _items = Nothing
        End Set
    End Property
    Private _introduceDateStart As Date

    Public Overridable Property IntroduceDateEnd As Date
        Get
            Return _introduceDateEnd
        End Get
        Set(ByVal value As Date)
            _introduceDateEnd = value
            _items = Nothing
        End Set
    End Property
    Private _introduceDateEnd As Date

    Public Overridable Property Scale As Double
        Get
            Return _scale
        End Get
        Set(ByVal value As Double)
            _scale = value
            _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Starts at 100 for instances made with the parameterless constructor, matching the fallback
    ''' the reader and dictionary constructors pass for Scale and the value Empty sets.
    ''' </summary>
    Private _scale As Double = 100

    Public Overridable Property SalesItemCode As String
        Get
            Return _salesItemCode
        End Get
        Set(ByVal value As String)
            _salesItemCode = value
            _items = Nothing
        End Set
    End Property
    Private _salesItemCode As String

    Public Overridable Property CopySalesItemCode As String
        Get
            Return _copySalesItemCode
        End Get
        Set(ByVal value As String)
            _copySalesItemCode = value
            _items = Nothing
        End Set
    End Property
    Private _copySalesItemCode As String

#End Region

#Region " Constructors "

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Writes the fields directly instead of going through the setters; _items is still Nothing on
    ''' a new instance, so there is no cache to clear.
    ''' </summary>
    Public Sub New(ByVal forecastIntroduceId As Long, ByVal forecastEntryId As Long, ByVal salesItemId As Long, ByVal copySalesItemId As Long, ByVal copyDateStart As Date, ByVal copyDateEnd As Date, ByVal introduceDateStart As Date, ByVal introduceDateEnd As Date, ByVal scale As Double, ByVal salesItemCode As String, ByVal copySalesItemCode As String)
        _forecastIntroduceId = forecastIntroduceId
        _forecastEntryId = forecastEntryId
        _salesItemId = salesItemId
        _copySalesItemId = copySalesItemId
        _copyDateStart = copyDateStart
        _copyDateEnd = copyDateEnd
        _introduceDateStart = introduceDateStart
        _introduceDateEnd = introduceDateEnd
        _scale = scale
        _salesItemCode = salesItemCode
        _copySalesItemCode = copySalesItemCode
    End Sub

    ''' <summary>
    ''' Each column is read with its own fallback: Long.MinValue for ids, DATETIME_NULL for dates,
    ''' 100 for Scale and Nothing for the two codes. Those fallbacks become the field values when
    ''' the helper returns them.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _forecastIntroduceId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "ForecastIntroduceId", Long.MinValue)
        _forecastEntryId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "ForecastEntryId", Long.MinValue)
        _salesItemId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "SalesItemId", Long.MinValue)
        _copySalesItemId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "CopySalesItemId", Long.MinValue)
        _copyDateStart = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "CopyDateStart", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _copyDateEnd = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "CopyDateEnd", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _introduceDateStart = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "IntroduceDateStart", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _introduceDateEnd = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "IntroduceDateEnd", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _scale = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Scale", 100)
        _salesItemCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesItemCode", Nothing)
        _copySalesItemCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "CopySalesItemCode", Nothing)
        ' Closing is the default. A caller that reads several rows from the same reader must pass
        ' False, or the reader cannot advance to the next row.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Uses the same fallbacks as the reader constructor, except for the two codes, which fall back
    ''' to String.Empty here rather than Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _forecastIntroduceId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "ForecastIntroduceId", Long.MinValue)
        _forecastEntryId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "ForecastEntryId", Long.MinValue)
        _salesItemId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemId", Long.MinValue)
        _copySalesItemId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "CopySalesItemId", Long.MinValue)
        _copyDateStart = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "CopyDateStart", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _copyDateEnd = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "CopyDateEnd", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _introduceDateStart = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "IntroduceDateStart", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _introduceDateEnd = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "IntroduceDateEnd", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _scale = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Scale", 100)
        _salesItemCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemCode", String.Empty)
        _copySalesItemCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "CopySalesItemCode", String.Empty)
    End Sub

    ''' <summary>
    ''' Copies through the public properties, so each assignment also runs the setter's cache reset.
    ''' Only the eleven persisted values are copied, and ScaleChange follows from Scale.
    ''' </summary>
    Public Sub New(ByVal source As ForecastIntroduce)
        ForecastIntroduceId = source.ForecastIntroduceId
        ForecastEntryId = source.ForecastEntryId
        SalesItemId = source.SalesItemId
        CopySalesItemId = source.CopySalesItemId
        CopyDateStart = source.CopyDateStart
        CopyDateEnd = source.CopyDateEnd
        IntroduceDateStart = source.IntroduceDateStart
        IntroduceDateEnd = source.IntroduceDateEnd
        Scale = source.Scale
        SalesItemCode = source.SalesItemCode
        CopySalesItemCode = source.CopySalesItemCode
    End Sub

#End Region

#Region " Items "

    ''' <summary>
    ''' Keys match the property names and carry the raw field values; ScaleChange is not included.
    ''' XmlIgnore keeps this cache out of XML serialization.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
        Get
            ' Built lazily on the first read after construction or after any setter has cleared
            ' it; later reads return the same dictionary object until another set happens.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ForecastIntroduceId", _forecastIntroduceId)
                _items.Add("ForecastEntryId", _forecastEntryId)
                _items.Add("SalesItemId", _salesItemId)
                _items.Add("CopySalesItemId", _copySalesItemId)
                _items.Add("CopyDateStart", _copyDateStart)
                _items.Add("CopyDateEnd", _copyDateEnd)
                _items.Add("IntroduceDateStart", _introduceDateStart)
                _items.Add("IntroduceDateEnd", _introduceDateEnd)
                _items.Add("Scale", _scale)
                _items.Add("SalesItemCode", _salesItemCode)
                _items.Add("CopySalesItemCode", _copySalesItemCode)
            End If
            Return _items
        End Get
    End Property
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Empty "

    ''' <summary>
    ''' Built once on first access and then shared; every caller gets the same object. Assigning to
    ''' its properties therefore changes what all later callers of Empty see.
    ''' </summary>
    Public Shared ReadOnly Property Empty As ForecastIntroduce
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ForecastIntroduce()
                With emptyInstance
                    .ForecastIntroduceId = Long.MinValue
                    .ForecastEntryId = Long.MinValue
                    .SalesItemId = Long.MinValue
                    .CopySalesItemId = Long.MinValue
                    .CopyDateStart = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .CopyDateEnd = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .IntroduceDateStart = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .IntroduceDateEnd = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    ' Uses the same 100 as the field initializer and the reader and dictionary
                    ' fallbacks.
                    .Scale = 100
                    .SalesItemCode = String.Empty
                    .CopySalesItemCode = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    Private Shared _empty As ForecastIntroduce

#End Region

#Region " Properties "

    ''' <summary>
    ''' Looks up the eleven persisted properties by name, in the same order as Items. GetProperty
    ''' returns Nothing for a name that no longer matches, so renaming a property means updating its
    ''' string here too.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim infoList As New RENVATEC.Utilities.PropertyInfoCollection
        Dim objType As Type = GetType(ForecastIntroduce)
        infoList.Add(objType.GetProperty("ForecastIntroduceId"))
        infoList.Add(objType.GetProperty("ForecastEntryId"))
        infoList.Add(objType.GetProperty("SalesItemId"))
        infoList.Add(objType.GetProperty("CopySalesItemId"))
        infoList.Add(objType.GetProperty("CopyDateStart"))
        infoList.Add(objType.GetProperty("CopyDateEnd"))
        infoList.Add(objType.GetProperty("IntroduceDateStart"))
        infoList.Add(objType.GetProperty("IntroduceDateEnd"))
        infoList.Add(objType.GetProperty("Scale"))
        infoList.Add(objType.GetProperty("SalesItemCode"))
        infoList.Add(objType.GetProperty("CopySalesItemCode"))
        Return infoList
    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation, so a reader built from it exposes exactly the
    ''' persisted properties.
    ''' </summary>
    Public Shared Overloads Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
