' Holds one column-chart entry: an X category plus five Decimal figures. It is filled from the
' current reader row, from an IDictionary, or through the field constructor. Setters raise
' OnPropertyChanged only on a real change and clear the cached Items dictionary, so the next read
' rebuilds it. PropertyInformation names the six properties in a fixed order, and the list class
' hands that list to its data reader.
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Welmera
<Serializable()> _
Public Class ComparableStoreAnalysisColumnChart
    Inherits EntityBase

#Region " Constructors "
    Sub New()
    End Sub

    ''' <summary>
    ''' Fields are assigned directly, so no notification is raised and Items is built only when it
    ''' is first read.
    ''' </summary>
    Sub New(ByVal chartCategoryX As String, _
            ByVal compTick As Decimal, _
            ByVal compTrans As Decimal, _
            ByVal pCSTCompPercent As Decimal, _
            ByVal pYCompTick As Decimal, _
            ByVal pYCompTrans As Decimal)
        Me._chartCategoryX = chartCategoryX
        Me._compTick = compTick
        Me._compTrans = compTrans
        Me._pCSTCompPercent = pCSTCompPercent
        Me._pYCompTick = pYCompTick
        Me._pYCompTrans = pYCompTrans
    End Sub

    ''' <summary>
    ''' Passes True, closing the reader after this single row; the list class calls the two-argument
    ''' form with False so that it can keep reading.
    ''' </summary>
    Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the row the reader is on, which the list constructor advances with Read.
    ''' ChartCategoryX falls back to Nothing and every Decimal falls back to Decimal.MinValue, the
    ''' value Empty also uses, so Decimal.MinValue in any field can stand for a value that was not
    ''' supplied.
    ''' </summary>
    Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Me._chartCategoryX = DataHelper.TryGetValueFromReader(Of String)(reader, "ChartCategoryX", Nothing)
        Me._compTick = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CompTick", Decimal.MinValue)
        Me._compTrans = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CompTrans", Decimal.MinValue)
        Me._pCSTCompPercent = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PCSTCompPercent", Decimal.MinValue)
        Me._pYCompTick = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PYCompTick", Decimal.MinValue)
        Me._pYCompTrans = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PYCompTrans", Decimal.MinValue)

        ' Closing here ends the reader for any caller, so a loop that still needs later rows must
        ' pass False.
        If closeAfterRead = True Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' The string fallback is String.Empty here rather than the reader's Nothing, so an absent
    ''' ChartCategoryX gives "" from a dictionary but Nothing from a reader.
    ''' </summary>
    Sub New(ByVal dictionary As IDictionary)
        Me._chartCategoryX = DataHelper.TryGetValueFromDictionary(dictionary, "ChartCategoryX", String.Empty)
        Me._compTick = DataHelper.TryGetValueFromDictionary(dictionary, "CompTick", Decimal.MinValue)
        Me._compTrans = DataHelper.TryGetValueFromDictionary(dictionary, "CompTrans", Decimal.MinValue)
        Me._pCSTCompPercent = DataHelper.TryGetValueFromDictionary(dictionary, "PCSTCompPercent", Decimal.MinValue)
        Me._pYCompTick = DataHelper.TryGetValueFromDictionary(dictionary, "PYCompTick", Decimal.MinValue)
        Me._pYCompTrans = DataHelper.TryGetValueFromDictionary(dictionary, "PYCompTrans", Decimal.MinValue)
    End Sub
#End Region

#Region " Properties "
    ''' <summary>
    ''' The keys are the same six names the constructors and PropertyInformation use. Values are
    ''' boxed copies of the Decimal fields at build time, which is why each setter must clear
    ''' _items; callers receive the cached dictionary itself.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                _items.Add("ChartCategoryX", _chartCategoryX)
                _items.Add("CompTick", _compTick)
                _items.Add("CompTrans", _compTrans)
                _items.Add("PCSTCompPercent", _pCSTCompPercent)
                _items.Add("PYCompTick", _pYCompTick)
                _items.Add("PYCompTrans", _pYCompTrans)
            End If
            Return _items
        End Get
    End Property
#End Region

#Region " Shared Methods "
    ''' <summary>
    ''' Lazily creates one shared instance and returns it every time, so a change made through any
    ''' caller is seen by all. Filling it through the setters raises a notification for each field,
    ''' since each one moves from its default (Nothing or 0) to String.Empty or Decimal.MinValue.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ComparableStoreAnalysisColumnChart
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ComparableStoreAnalysisColumnChart
                With emptyInstance
                    .ChartCategoryX = String.Empty
                    .CompTick = Decimal.MinValue
                    .CompTrans = Decimal.MinValue
                    .PCSTCompPercent = Decimal.MinValue
                    .PYCompTick = Decimal.MinValue
                    .PYCompTrans = Decimal.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' A new collection is built per call. Properties are found by name with Type.GetProperty,
    ''' which returns Nothing for a name that matches nothing, so a renamed property must be renamed
    ''' here as well. The order of the Add calls sets the order of the list.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim list As New PropertyInfoCollection
        Dim type As Type = GetType(ComparableStoreAnalysisColumnChart)
        list.Add(type.GetProperty("ChartCategoryX"))
        list.Add(type.GetProperty("CompTick"))
        list.Add(type.GetProperty("CompTrans"))
        list.Add(type.GetProperty("PCSTCompPercent"))
        list.Add(type.GetProperty("PYCompTick"))
        list.Add(type.GetProperty("PYCompTrans"))
        Return list
    End Function

    ''' <summary>
    ''' Same result as PropertyInformation; this is the method the list's CreateReader calls.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region

#Region " Private Members "
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _chartCategoryX As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _compTick As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _compTrans As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _pCSTCompPercent As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _pYCompTick As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _pYCompTrans As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ComparableStoreAnalysisColumnChart
    Private _items As Generic.Dictionary(Of String, Object)
#End Region

#Region " Public Properties "
    Public Overridable Property ChartCategoryX() As String
        Get
            Return Me._chartCategoryX
        End Get
        Set(ByVal Value As String)
            ' Notifies when the string goes from Nothing to text, from text to Nothing, or to a
            ' different string by ordinal comparison; Nothing to Nothing and equal strings leave
            ' state and _items untouched.
            If (Me._chartCategoryX Is Nothing AndAlso Value IsNot Nothing OrElse _
            (Value IsNot Nothing AndAlso _
            (Not Me._chartCategoryX.Equals(Value))) OrElse (Value Is Nothing AndAlso Me._chartCategoryX IsNot Nothing)) Then
                Me._chartCategoryX = Value
                ' Cleared before the notification, so a handler that reads Items inside
                ' OnPropertyChanged sees the new value.
                Me._items = Nothing
                OnPropertyChanged("ChartCategoryX")
            End If
        End Set
    End Property
    Public Overridable Property CompTick() As Decimal
        Get
            Return Me._compTick
        End Get
        Set(ByVal Value As Decimal)
            ' A boxed Decimal is never Nothing, so only the Equals test decides. Decimal.Equals
            ' compares numeric value, not scale, so assigning 1.00 over 1.0 raises nothing.
            If (CObj(Me._compTick) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
            (CObj(Value) IsNot Nothing AndAlso _
            (Not Me._compTick.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._compTick) IsNot Nothing)) Then
                Me._compTick = Value
                Me._items = Nothing
                OnPropertyChanged("CompTick")
            End If
        End Set
    End Property
    Public Overridable Property CompTrans() As Decimal
        Get
            Return Me._compTrans
        End Get
        Set(ByVal Value As Decimal)
            If (CObj(Me._compTrans) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
            (CObj(Value) IsNot Nothing AndAlso _
            (Not Me._compTrans.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._compTrans) IsNot Nothing)) Then
                Me._compTrans = Value
                Me._items = Nothing
                OnPropertyChanged("CompTrans")
            End If
        End Set
    End Property
    Public Overridable Property PCSTCompPercent() As Decimal
        Get
            Return Me._pCSTCompPercent
        End Get
        Set(ByVal Value As Decimal)
            ' Same change test as the other Decimal setters: Equals alone decides whether _items
            ' is cleared and PCSTCompPercent is notified.
            If (CObj(Me._pCSTCompPercent) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
            (CObj(Value) IsNot Nothing AndAlso _
            (Not Me._pCSTCompPercent.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._pCSTCompPercent) IsNot Nothing)) Then
                Me._pCSTCompPercent = Value
                Me._items = Nothing
                OnPropertyChanged("PCSTCompPercent")
            End If
        End Set
    End Property
    Public Overridable Property PYCompTick() As Decimal
        Get
            Return Me._pYCompTick
        End Get
        Set(ByVal Value As Decimal)
            If (CObj(Me._pYCompTick) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
            (CObj(Value) IsNot Nothing AndAlso _
            (Not Me._pYCompTick.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._pYCompTick) IsNot Nothing)) Then
                Me._pYCompTick = Value
                Me._items = Nothing
                OnPropertyChanged("PYCompTick")
            End If
        End Set
    End Property
    Public Overridable Property PYCompTrans() As Decimal
        Get
            Return Me._pYCompTrans
        End Get
        Set(ByVal Value As Decimal)
            ' As in the other Decimal setters, an equal value returns early, so reassigning the
            ' current value leaves the cached Items dictionary in place.
            If (CObj(Me._pYCompTrans) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
            (CObj(Value) IsNot Nothing AndAlso _
            (Not Me._pYCompTrans.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._pYCompTrans) IsNot Nothing)) Then
                Me._pYCompTrans = Value
                Me._items = Nothing
                OnPropertyChanged("PYCompTrans")
            End If
        End Set
    End Property
#End Region

End Class
End Namespace
