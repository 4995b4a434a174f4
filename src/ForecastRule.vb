' Holds a forecast rule record (id, name, Interval, Weeks and the RemoveHighLow and UseBudget
' flags) as a business object, with a list type that loads rules from a reader. Rules come from
' the current reader row, a dictionary, another instance or explicit values. Every setter clears
' the cached Items dictionary that the base class reads. Interval and Weeks carry the same
' defaults in the field initializers, both loaders and Empty, so these places must be kept in
' step.
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities


<Serializable()>
Public Class ForecastRule
    Inherits MxBusinessObject

#Region " Enumerations "
#End Region

#Region " Member Variables "

    Private _forecastRuleId As Long
    Private _name As String
    ''' <summary>
    ''' Initialized to 60, like _weeks to 10, so even the parameterless constructor gives these
    ''' values. The reader, dictionary and Empty paths repeat the same numbers.
    ''' </summary>
    Private _interval As Integer = 60
    Private _weeks As Integer = 10
    Private _removeHighLow As Boolean
    Private _useBudget As Boolean
    Private Shared _empty As ForecastRule

#End Region


#Region " Constructors and basic properties "
    Public Property ForecastRuleId() As Long
        Get
            Return _forecastRuleId
        End Get
        Set(ByVal value As Long)
            _forecastRuleId = value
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
    Public Property Interval() As Integer
        Get
            Return _interval
        End Get
        Set(ByVal value As Integer)
            _interval = value
            _items = Nothing
        End Set
    End Property

    Public Property Weeks() As Integer
        Get
            Return _weeks
        End Get
        Set(ByVal value As Integer)
            _weeks = value
            _items = Nothing
        End Set
    End Property

    Public Property RemoveHighLow() As Boolean
        Get
            Return _removeHighLow
        End Get
        Set(ByVal value As Boolean)
            _removeHighLow = value
            _items = Nothing
        End Set
    End Property

    Public Property UseBudget() As Boolean
        Get
            Return _useBudget
        End Get
        Set(ByVal value As Boolean)
            _useBudget = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Interval is 60 and Weeks is 10 from the initializers, but ForecastRuleId is 0 rather than
    ''' the Long.MinValue used by Empty.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(
        forecastRuleId As Long, name As String, interval As Integer, weeks As Integer, removeHighLow As Boolean, useBudget As Boolean)

        ' Writes the fields directly, so explicit values replace the 60 and 10 initializers. No
        ' cache reset is needed on a new object.
        _forecastRuleId = forecastRuleId
        _name = name
        _interval = interval
        _weeks = weeks
        _removeHighLow = removeHighLow
        _useBudget = useBudget
    End Sub

    ''' <summary>
    ''' Reads the reader's current row and does not advance it. If closeAfterRead is True (the
    ''' default), the reader is closed after this single row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _forecastRuleId = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ForecastRuleId", Long.MinValue)
        _name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
        ' A missing Interval or Weeks gets the same defaults as the field initializers, and the
        ' Boolean flags fall back to False.
        _interval = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "Interval", 60)
        _weeks = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "Weeks", 10)
        _removeHighLow = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "RemoveHighLow", False)
        _useBudget = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "UseBudget", False)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same keys and numeric fallbacks as the reader constructor. The only difference is
    ''' the Name fallback: String.Empty here, Nothing there.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _forecastRuleId = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ForecastRuleId", Long.MinValue)
        _name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
        _interval = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "Interval", 60)
        _weeks = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "Weeks", 10)
        _removeHighLow = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "RemoveHighLow", False)
        _useBudget = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "UseBudget", False)
    End Sub

    ''' <summary>
    ''' Copies through the setters, so each assignment clears _items on the new rule.
    ''' </summary>
    Public Sub New(ByVal source As ForecastRule)
        ForecastRuleId = source.ForecastRuleId
        Name = source.Name
        Interval = source.Interval
        Weeks = source.Weeks
        RemoveHighLow = source.RemoveHighLow
        UseBudget = source.UseBudget
    End Sub
#End Region

#Region " Base Class Overrides "
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlIgnore keeps this out of XML. The dictionary holds boxed snapshots and is reused until a
    ''' setter clears it, so editing it does not change the rule.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()>
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ForecastRuleId", _forecastRuleId)
                _items.Add("Name", _name)
                _items.Add("Interval", _interval)
                _items.Add("Weeks", _weeks)
                _items.Add("RemoveHighLow", _removeHighLow)
                _items.Add("UseBudget", _useBudget)
            End If
            Return _items
        End Get
    End Property
#End Region

#Region " Empty Item "
    Public Shared ReadOnly Property Empty() As ForecastRule
        Get
            ' Created once and shared by every caller. It carries Interval 60 and Weeks 10, so
            ' only its id and empty name mark it as empty. Changing its properties affects
            ' everyone.
            If _empty Is Nothing Then
                Dim emptyInstance As New ForecastRule()
                With emptyInstance
                    .ForecastRuleId = Long.MinValue
                    .Name = String.Empty
                    .Interval = 60
                    .Weeks = 10
                    .RemoveHighLow = False
                    .UseBudget = False
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region
End Class

<Serializable()>
Public Class ForecastRuleList
    Inherits List(Of ForecastRule)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Each rule is built with closeAfterRead False so the loop can continue. A query with no rows
    ''' gives an empty list, and the reader is closed once if still open.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()
        While reader.Read()
            Me.Add(New ForecastRule(reader, False))
        End While

        If reader.IsClosed = False Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' The result refers to the same ForecastRule objects, not copies.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function


End Class
