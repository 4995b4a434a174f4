Namespace Global.RENVATEC.Utilities

    ''' <summary>
    ''' The values from Start to End. The parameterless constructor and the setters are for the XML serializer.
    ''' </summary>
    <Serializable()> _
    Public Class Range(Of T As IComparable(Of T))

        Private _start As T
        Private _end As T

        Public Sub New()
        End Sub

        Public Sub New(ByVal start As T, ByVal [end] As T)
            _start = start
            _end = [end]
        End Sub

        Public Property Start() As T
            Get
                Return _start
            End Get
            Set(ByVal value As T)
                _start = value
            End Set
        End Property

        Public Property [End]() As T
            Get
                Return _end
            End Get
            Set(ByVal value As T)
                _end = value
            End Set
        End Property

        ''' <summary>
        ''' True when the value lies from Start to End; when not inclusive, End itself is out (so of two ranges that
        ''' meet, only one holds the meeting value).
        ''' </summary>
        Public Function IsInRange(ByVal value As T, Optional ByVal inclusive As Boolean = True) As Boolean
            If value.CompareTo(_start) < 0 Then Return False
            If inclusive Then Return value.CompareTo(_end) <= 0
            Return value.CompareTo(_end) < 0
        End Function

    End Class

    ''' <summary>
    ''' A span of time between two dates.
    ''' </summary>
    <Serializable()> _
    Public Class DateRange
        Inherits Range(Of DateTime)

        Public Sub New()
        End Sub

        Public Sub New(ByVal start As DateTime, ByVal [end] As DateTime)
            MyBase.New(start, [end])
        End Sub

        Public Function Difference() As TimeSpan
            Return Me.End - Me.Start
        End Function

        ''' <summary>
        ''' The part of this range that the other one also covers; Nothing when they do not overlap.
        ''' </summary>
        Public Function GetIntersect(ByVal other As DateRange) As DateRange
            If other Is Nothing Then Return Nothing
            Dim start As DateTime = If(other.Start > Me.Start, other.Start, Me.Start)
            Dim [end] As DateTime = If(other.End < Me.End, other.End, Me.End)
            If start >= [end] Then Return Nothing
            Return New DateRange(start, [end])
        End Function

    End Class

    ''' <summary>
    ''' A span of date and time, as a report covers it.
    ''' </summary>
    <Serializable()> _
    Public Class DateTimeRange
        Inherits Range(Of DateTime)

        Public Sub New()
        End Sub

        Public Sub New(ByVal start As DateTime, ByVal [end] As DateTime)
            MyBase.New(start, [end])
        End Sub

    End Class

    ''' <summary>
    ''' A span of the day, from one time of day to another.
    ''' </summary>
    <Serializable()> _
    Public Class TimeRange
        Inherits Range(Of TimeSpan)

        Public Sub New()
        End Sub

        Public Sub New(ByVal start As TimeSpan, ByVal [end] As TimeSpan)
            MyBase.New(start, [end])
        End Sub

    End Class

End Namespace
