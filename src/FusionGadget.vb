' Models a gauge chart whose settings serialize to an XML chart element through XmlSerializer.
' Colours and the border flag are kept as typed values, while paired ...Ser properties marked as
' attributes convert them to and from the strings in the XML, e.g. colours as #rrggbb and
' showBorder as 1 or 0. Dials, ranges, alerts and trend points live in private lists. The IList
' properties expose these lists live, and the array properties copy them in and out for
' serialization. The constructor seeds one default dial, which Value reads and writes.
Imports System.Xml.Serialization
Imports System.Drawing

<Serializable, XmlType("chart")> _
Public Class FusionGadget
    Private _scaleMin As Single
    Private _scaleMax As Single
    ''' <summary>
    ''' Starts with one Dial from the constructor. The Value setter relies on index 0 existing.
    ''' </summary>
    Private _dials As New List(Of Dial)
    Private _ranges As New List(Of Range)
    Private _alerts As New List(Of Alert)
    Private _numberSuffix As String
    Private _trendPoints As New List(Of TrendPoint)
    Private _refreshUrl As String
    Private _showBorder As Boolean
    Private _basefontColor As Color
    Private _chartTopMargin As Int32
    Private _chartBottomMargin As Int32
    Private _chartLeftMargin As Int32
    Private _chartRightMargin As Int32
    Private _toolTipBgColor As Color
    Private _gaugeFillMix As String
    Private _gaugeFillRatio As String
    Private _bgAlpha As Byte
    Private _bgColor As Color
    Private _refreshInterval As Integer
    Private _dataStamp As String

    ''' <summary>
    ''' XmlSerializer also runs this constructor, and the DialsSer setter then clears the seeded
    ''' dial before adding the deserialized dials, so they do not follow an extra default.
    ''' </summary>
    Public Sub New()
        _dials.Add(New Dial)
    End Sub

    <XmlAttribute("dataStamp")> _
    Public Property DataStamp As String
        Get
            Return _dataStamp
        End Get
        Set(ByVal value As String)
            _dataStamp = value
        End Set
    End Property

    <XmlAttribute("refreshInterval")> _
    Public Property RefreshInterval As Integer
        Get
            Return _refreshInterval
        End Get
        Set(ByVal value As Integer)
            _refreshInterval = value
        End Set
    End Property

    <XmlAttribute("dataStreamURL")> _
    Public Property RefreshUrl As String
        Get
            Return _refreshUrl
        End Get
        Set(ByVal value As String)
            _refreshUrl = value
        End Set
    End Property

    <XmlAttribute("numberSuffix")> _
    Public Property NumberSuffix As String
        Get
            Return _numberSuffix
        End Get
        Set(ByVal value As String)
            _numberSuffix = value
        End Set
    End Property

    <XmlIgnore()> _
    Public Property Value As Single
        Get
            ' The getter re-creates a dial if the list was emptied. The setter has no such guard
            ' and throws ArgumentOutOfRangeException when Dials is empty.
            If Dials.Count = 0 Then Dials.Add(New Dial())
            Return Dials(0).Value
        End Get
        Set(ByVal value As Single)
            Dials(0).Value = value
        End Set
    End Property

    <XmlArrayItem(ElementName:="alert", Type:=GetType(Alert)), XmlArray("alerts")> _
    Public Property AlertsSer() As Alert()
        Get
            ' Returns a copy of the list. Changing fields of its elements changes the shared
            ' objects, but adding to or removing from the array leaves the list untouched.
            Return _alerts.ToArray
        End Get
        Set(ByVal value As Alert())
            ' Replaces the whole collection. Passing Nothing makes AddRange throw after the list
            ' has already been cleared.
            _alerts.Clear()
            _alerts.AddRange(value)
        End Set
    End Property

    <XmlIgnore()> _
    Public ReadOnly Property Alerts() As IList(Of Alert)
        Get
            ' Returns the backing list itself, so callers add and remove alerts directly.
            Return _alerts
        End Get
    End Property

    <XmlArrayItem(ElementName:="color", Type:=GetType(Range)), XmlArray("colorRange")> _
    Public Property RangesSer() As Range()
        Get
            Return _ranges.ToArray
        End Get
        Set(ByVal value As Range())
            _ranges.Clear()
            _ranges.AddRange(value)
        End Set
    End Property

    <XmlIgnore()> _
    Public ReadOnly Property Ranges() As IList(Of Range)
        Get
            Return _ranges
        End Get
    End Property

    <XmlArrayItem(ElementName:="point", Type:=GetType(TrendPoint)), XmlArray("trendPoints")> _
    Public Property TrendPointsSer() As TrendPoint()
        Get
            Return _trendPoints.ToArray
        End Get
        Set(ByVal value As TrendPoint())
            _trendPoints.Clear()
            _trendPoints.AddRange(value)
        End Set
    End Property

    <XmlIgnore()> _
    Public ReadOnly Property TrendPoints() As IList(Of TrendPoint)
        Get
            Return _trendPoints
        End Get
    End Property

    <XmlArrayItem(ElementName:="dial", Type:=GetType(Dial)), XmlArray("dials")> _
    Public Property DialsSer() As Dial()
        Get
            Return _dials.ToArray
        End Get
        Set(ByVal value As Dial())
            _dials.Clear()
            _dials.AddRange(value)
        End Set
    End Property

    <XmlIgnore()> _
    Public ReadOnly Property Dials() As IList(Of Dial)
        Get
            Return _dials
        End Get
    End Property

    ''' <summary>
    ''' Serialized as upperLimit and paired with ScaleMin as lowerLimit. Both values are stored
    ''' exactly as given.
    ''' </summary>
    <XmlAttribute("upperLimit")> _
    Public Property ScaleMax() As Single
        Get
            Return _scaleMax
        End Get
        Set(ByVal value As Single)
            _scaleMax = value
        End Set
    End Property

    <XmlAttribute("lowerLimit")> _
    Public Property ScaleMin() As Single
        Get
            Return _scaleMin
        End Get
        Set(ByVal value As Single)
            _scaleMin = value
        End Set
    End Property

    <XmlAttribute("showBorder")> _
    Public Property ShowBorderSer As String
        Get
            ' IIf returns Object, so ToString yields "1" or "0".
            Return IIf(_showBorder, 1, 0).ToString
        End Get
        Set(ByVal value As String)
            ' Only the exact string "1" sets the flag. Values such as "true" or "yes" clear it.
            _showBorder = (value = "1")
        End Set
    End Property

    <XmlIgnore()> _
    Public Property ShowBorder As Boolean
        Get
            Return _showBorder
        End Get
        Set(ByVal value As Boolean)
            _showBorder = value
        End Set
    End Property

    <XmlAttribute("baseFontColor")> _
    Public Property BaseFontColorSer As String
        Get
            ' Reduces the colour to #rrggbb and drops alpha, so a colour read back from XML is
            ' opaque.
            Return ColorToHexString(BaseFontColor)
        End Get
        Set(ByVal value As String)
            ' FromHtml accepts hex forms and HTML colour names, and it throws on text it cannot
            ' parse.
            BaseFontColor = ColorTranslator.FromHtml(value)
        End Set
    End Property

    <XmlIgnore()> _
    Public Property BaseFontColor As Color
        Get
            Return _basefontColor
        End Get
        Set(ByVal value As Color)
            _basefontColor = value
        End Set
    End Property

    ''' <summary>
    ''' An unnamed XmlAttribute uses the property name, so the margins serialize as ChartTopMargin
    ''' and so on, not in the camelCase used elsewhere.
    ''' </summary>
    <XmlAttribute()> _
    Public Property ChartTopMargin As Int32
        Get
            Return _chartTopMargin
        End Get
        Set(ByVal value As Int32)
            _chartTopMargin = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property ChartBottomMargin As Int32
        Get
            Return _chartBottomMargin
        End Get
        Set(ByVal value As Int32)
            _chartBottomMargin = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property ChartLeftMargin As Int32
        Get
            Return _chartLeftMargin
        End Get
        Set(ByVal value As Int32)
            _chartLeftMargin = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property ChartRightMargin As Int32
        Get
            Return _chartRightMargin
        End Get
        Set(ByVal value As Int32)
            _chartRightMargin = value
        End Set
    End Property

    <XmlAttribute("toolTipBgColor")> _
    Public Property ToolTipBgColorSer As String
        Get
            Return ColorToHexString(ToolTipBgColor)
        End Get
        Set(ByVal value As String)
            ToolTipBgColor = ColorTranslator.FromHtml(value)
        End Set
    End Property

    <XmlIgnore()> _
    Public Property ToolTipBgColor As Color
        Get
            Return _toolTipBgColor
        End Get
        Set(ByVal value As Color)
            _toolTipBgColor = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property GaugeFillMix As String
        Get
            Return _gaugeFillMix
        End Get
        Set(ByVal value As String)
            _gaugeFillMix = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property GaugeFillRatio As String
        Get
            Return _gaugeFillRatio
        End Get
        Set(ByVal value As String)
            _gaugeFillRatio = value
        End Set
    End Property

    ''' <summary>
    ''' A Byte keeps the value in the range 0-255.
    ''' </summary>
    <XmlAttribute()> _
    Public Property BgAlpha As Byte
        Get
            Return _bgAlpha
        End Get
        Set(ByVal value As Byte)
            _bgAlpha = value
        End Set
    End Property

    <XmlAttribute("bgColor")> _
    Public Property BgColorSer As String
        Get
            Return ColorToHexString(BgColor)
        End Get
        Set(ByVal value As String)
            BgColor = ColorTranslator.FromHtml(value)
        End Set
    End Property

    <XmlIgnore()> _
    Public Property BgColor As Color
        Get
            Return _bgColor
        End Get
        Set(ByVal value As Color)
            _bgColor = value
        End Set
    End Property

    ''' <summary>
    ''' Writes each channel as two lowercase hex digits, e.g. R=255, G=128, B=0 gives "#ff8000", and
    ''' ignores alpha. Range and TrendPoint call it too, so every colour attribute shares this
    ''' format.
    ''' </summary>
    Friend Shared Function ColorToHexString(ByVal colour As Color) As String
        Return String.Format("#{0}{1}{2}", colour.R.ToString("x2"), _
                             colour.G.ToString("x2"), colour.B.ToString("x2"))
    End Function

End Class
