' Holds one chart cell made of an X category, a Y category and a Double value. It is filled from
' the current row of an IDataReader, from an IDictionary, or through the field constructor. A
' setter raises OnPropertyChanged only when its value differs, and it drops the cached Items
' dictionary, which is rebuilt from the fields on the next read. PropertyInformation gives the
' property list, in X, Y, value order, that the list class passes to its data reader.
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Welmera
<Serializable()> _
Public Class ComparableStoreAnalysisChart
    Inherits EntityBase

#Region " Constructors "
    Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly, so no OnPropertyChanged is raised and Items stays unbuilt until
    ''' it is first read.
    ''' </summary>
    Sub New(ByVal chartCategoryX As String, _
            ByVal chartCategoryY As String, _
            ByVal chartValue As Double)
        Me._chartCategoryX = chartCategoryX
        Me._chartCategoryY = chartCategoryY
        Me._chartValue = chartValue
    End Sub

    ''' <summary>
    ''' Passes True, so the reader is closed once this one row is copied; the list class uses the
    ''' two-argument form so that later rows can still be read.
    ''' </summary>
    Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads whichever row the reader is on; the list constructor calls Read before each call.
    ''' String columns fall back to Nothing and ChartValue falls back to Double.MinValue, the same
    ''' value Empty uses.
    ''' </summary>
    Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Me._chartCategoryX = DataHelper.TryGetValueFromReader(Of String)(reader, "ChartCategoryX", Nothing)
        Me._chartCategoryY = DataHelper.TryGetValueFromReader(Of String)(reader, "ChartCategoryY", Nothing)
        Me._chartValue = DataHelper.TryGetValueFromReader(Of Double)(reader, "ChartValue", Double.MinValue)

        If closeAfterRead = True Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the reader constructor, absent strings fall back to String.Empty here rather than
    ''' Nothing, so the two sources can give different X and Y values for the same missing key.
    ''' </summary>
    Sub New(ByVal dictionary As IDictionary)
        Me._chartCategoryX = DataHelper.TryGetValueFromDictionary(dictionary, "ChartCategoryX", String.Empty)
        Me._chartCategoryY = DataHelper.TryGetValueFromDictionary(dictionary, "ChartCategoryY", String.Empty)
        Me._chartValue = DataHelper.TryGetValueFromDictionary(dictionary, "ChartValue", Double.MinValue)
    End Sub
#End Region

#Region " Properties "
    ''' <summary>
    ''' Keys match the names used by the constructors and PropertyInformation. Callers get the
    ''' cached dictionary itself, and every setter sets _items to Nothing so the next read rebuilds
    ''' it from the current fields.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                _items.Add("ChartCategoryX", _chartCategoryX)
                _items.Add("ChartCategoryY", _chartCategoryY)
                _items.Add("ChartValue", _chartValue)
            End If
            Return _items
        End Get
    End Property
#End Region

#Region " Shared Methods "
    ''' <summary>
    ''' Creates one shared instance on first use and returns it on every later call, so a change
    ''' made through one caller is seen by all. Filling it through the setters raises
    ''' OnPropertyChanged on it, because ChartCategoryX moves from Nothing to String.Empty and
    ''' ChartValue moves from 0 to Double.MinValue.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ComparableStoreAnalysisChart
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ComparableStoreAnalysisChart
                With emptyInstance
                    .ChartCategoryX = String.Empty
                    .ChartCategoryY = String.Empty
                    .ChartValue = Double.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on each call. Type.GetProperty returns Nothing for a name that
    ''' matches no property, so renaming a property means changing its string here too.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim list As New PropertyInfoCollection
        Dim type As Type = GetType(ComparableStoreAnalysisChart)
        list.Add(type.GetProperty("ChartCategoryX"))
        list.Add(type.GetProperty("ChartCategoryY"))
        list.Add(type.GetProperty("ChartValue"))
        Return list
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region

#Region " Private Members "
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _chartCategoryX As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _chartCategoryY As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _chartValue As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ComparableStoreAnalysisChart
    Private _items As Generic.Dictionary(Of String, Object)
#End Region

#Region " Public Properties "
    Public Overridable Property ChartCategoryX() As String
        Get
            Return Me._chartCategoryX
        End Get
        Set(ByVal Value As String)
            ' Notifies for Nothing to text, text to Nothing, and text to different text;
            ' String.Equals compares ordinally, so "a" to "A" notifies, while equal strings or
            ' Nothing to Nothing return silently.
            If (Me._chartCategoryX Is Nothing AndAlso Value IsNot Nothing OrElse _
            (Value IsNot Nothing AndAlso _
            (Not Me._chartCategoryX.Equals(Value))) OrElse (Value Is Nothing AndAlso Me._chartCategoryX IsNot Nothing)) Then
                Me._chartCategoryX = Value
                ' Cleared before the notification, so a handler that reads Items during
                ' OnPropertyChanged sees the new value.
                Me._items = Nothing
                OnPropertyChanged("ChartCategoryX")
            End If
        End Set
    End Property
    Public Overridable Property ChartCategoryY() As String
        Get
            Return Me._chartCategoryY
        End Get
        Set(ByVal Value As String)
            If (Me._chartCategoryY Is Nothing AndAlso Value IsNot Nothing OrElse _
            (Value IsNot Nothing AndAlso _
            (Not Me._chartCategoryY.Equals(Value))) OrElse (Value Is Nothing AndAlso Me._chartCategoryY IsNot Nothing)) Then
                Me._chartCategoryY = Value
                Me._items = Nothing
                OnPropertyChanged("ChartCategoryY")
            End If
        End Set
    End Property
    Public Overridable Property ChartValue() As Double
        Get
            Return Me._chartValue
        End Get
        Set(ByVal Value As Double)
            ' A boxed Double is never Nothing, so only the Equals test decides; Double.Equals
            ' treats NaN as equal to NaN, so assigning NaN over NaN raises nothing.
            If (CObj(Me._chartValue) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
            (CObj(Value) IsNot Nothing AndAlso _
            (Not Me._chartValue.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._chartValue) IsNot Nothing)) Then
                Me._chartValue = Value
                Me._items = Nothing
                OnPropertyChanged("ChartValue")
            End If
        End Set
    End Property
#End Region

End Class
End Namespace
