' Holds a range of three date markers (lower, mid, upper) plus a matching set of three
' calendar-day dates, with MxConstants.DATETIME_NULL marking a date as absent. Instances are
' filled from a DataRow, a dictionary or explicit values. The six dates are exposed back out as a
' lazily built name-to-value dictionary through Items, and every property setter clears that
' cached dictionary so the next read rebuilds it from the current fields. A shared Empty instance
' has all six dates set to DATETIME_NULL, and PropertyInformation lists the six properties by
' reflection.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

<Serializable()> _
Public Class MarkerRange
    Inherits MxBusinessObject

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lowerMarker As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _midMarker As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _upperMarker As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lowerPosCalendarDay As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _midPosCalendarDay As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _upperPosCalendarDay As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As MarkerRange
    ''' <summary>
    ''' Cache for Items, where Nothing means it must be rebuilt. Each setter resets it because the
    ''' dictionary holds boxed copies of the DateTime values taken when it was built, and those
    ''' copies would otherwise go stale.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#Region "Properties"

    ''' <summary>
    ''' True unless the marker equals the DATETIME_NULL sentinel. The row and dictionary
    ''' constructors pass that same sentinel as their fallback value, so a date taken from the
    ''' fallback reports False here.
    ''' </summary>
    Public ReadOnly Property LowerBoundExists() As Boolean
        Get
            Return Me.LowerMarker <> MxConstants.DATETIME_NULL
        End Get
    End Property

    Public ReadOnly Property MidBoundExists() As Boolean
        Get
            Return Me.MidMarker <> MxConstants.DATETIME_NULL
        End Get
    End Property

    Public ReadOnly Property UpperBoundExists() As Boolean
        Get
            Return Me.UpperMarker <> MxConstants.DATETIME_NULL
        End Get
    End Property

    Public Overridable Property LowerMarker() As DateTime
        Get
            Return _lowerMarker
        End Get
        Set(ByVal value As DateTime)
            ' Clearing the cache here is what keeps Items in step with the field; the other five
            ' setters do the same.
            _lowerMarker = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property MidMarker() As DateTime
        Get
            Return _midMarker
        End Get
        Set(ByVal value As DateTime)
            _midMarker = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property UpperMarker() As DateTime
        Get
            Return _upperMarker
        End Get
        Set(ByVal value As DateTime)
            _upperMarker = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property LowerPosCalendarDay() As DateTime
        Get
            Return _lowerPosCalendarDay
        End Get
        Set(ByVal value As DateTime)
            _lowerPosCalendarDay = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property MidPosCalendarDay() As DateTime
        Get
            Return _midPosCalendarDay
        End Get
        Set(ByVal value As DateTime)
            _midPosCalendarDay = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property UpperPosCalendarDay() As DateTime
        Get
            Return _upperPosCalendarDay
        End Get
        Set(ByVal value As DateTime)
            _upperPosCalendarDay = value
            _items = Nothing
        End Set
    End Property

#End Region

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly rather than through the setters, which is harmless because
    ''' _items is still Nothing at this point and needs no clearing.
    ''' </summary>
    Public Sub New(ByVal lowerMarker As DateTime, ByVal midMarker As DateTime, ByVal upperMarker As DateTime, ByVal lowerPosCalendarDay As DateTime, ByVal midPosCalendarDay As DateTime, ByVal upperPosCalendarDay As DateTime)
        _lowerMarker = lowerMarker
        _midMarker = midMarker
        _upperMarker = upperMarker
        _lowerPosCalendarDay = lowerPosCalendarDay
        _midPosCalendarDay = midPosCalendarDay
        _upperPosCalendarDay = upperPosCalendarDay
    End Sub

    Public Sub New(ByVal row As DataRow)
        ' Each column name matches the property name and the key that Items writes. DATETIME_NULL
        ' is passed as the fallback, so a value taken from the fallback counts as an absent bound.
        _lowerMarker = MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "LowerMarker", MxConstants.DATETIME_NULL)
        _midMarker = MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "MidMarker", MxConstants.DATETIME_NULL)
        _upperMarker = MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "UpperMarker", MxConstants.DATETIME_NULL)
        _lowerPosCalendarDay = MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "LowerPosCalendarDay", MxConstants.DATETIME_NULL)
        _midPosCalendarDay = MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "MidPosCalendarDay", MxConstants.DATETIME_NULL)
        _upperPosCalendarDay = MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "UpperPosCalendarDay", MxConstants.DATETIME_NULL)
    End Sub

    ''' <summary>
    ''' Uses the same six keys as Items, so the dictionary returned by Items on one instance can be
    ''' passed here to build another with the same dates.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _lowerMarker = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "LowerMarker", MxConstants.DATETIME_NULL)
        _midMarker = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "MidMarker", MxConstants.DATETIME_NULL)
        _upperMarker = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "UpperMarker", MxConstants.DATETIME_NULL)
        _lowerPosCalendarDay = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "LowerPosCalendarDay", MxConstants.DATETIME_NULL)
        _midPosCalendarDay = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "MidPosCalendarDay", MxConstants.DATETIME_NULL)
        _upperPosCalendarDay = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "UpperPosCalendarDay", MxConstants.DATETIME_NULL)
    End Sub

    ''' <summary>
    ''' XmlIgnore keeps XmlSerializer away from this derived dictionary, which it cannot serialize;
    ''' the six public properties already carry the state.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Rebuilt on the first read after construction or after any setter. For example,
            ' reading Items, then setting UpperMarker, then reading Items again returns a new
            ' dictionary holding the new UpperMarker.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)()
                _items.Add("LowerMarker", _lowerMarker)
                _items.Add("MidMarker", _midMarker)
                _items.Add("UpperMarker", _upperMarker)
                _items.Add("LowerPosCalendarDay", _lowerPosCalendarDay)
                _items.Add("MidPosCalendarDay", _midPosCalendarDay)
                _items.Add("UpperPosCalendarDay", _upperPosCalendarDay)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Created once on first access and then shared, so every caller gets the same instance. Its
    ''' dates go through the setters, each of which clears the still-empty cache.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As MarkerRange
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New MarkerRange()
                With emptyInstance
                    .LowerMarker = MxConstants.DATETIME_NULL
                    .MidMarker = MxConstants.DATETIME_NULL
                    .UpperMarker = MxConstants.DATETIME_NULL
                    .LowerPosCalendarDay = MxConstants.DATETIME_NULL
                    .MidPosCalendarDay = MxConstants.DATETIME_NULL
                    .UpperPosCalendarDay = MxConstants.DATETIME_NULL
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Looks each property up by its name string. Renaming a property without updating the string
    ''' here makes GetProperty return Nothing, and that Nothing is then added to the collection.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection()
        Dim rangeType As Type = GetType(MarkerRange)
        properties.Add(rangeType.GetProperty("LowerMarker"))
        properties.Add(rangeType.GetProperty("MidMarker"))
        properties.Add(rangeType.GetProperty("UpperMarker"))
        properties.Add(rangeType.GetProperty("LowerPosCalendarDay"))
        properties.Add(rangeType.GetProperty("MidPosCalendarDay"))
        properties.Add(rangeType.GetProperty("UpperPosCalendarDay"))
        Return properties
    End Function

    ''' <summary>
    ''' Delegates to PropertyInformation, so both lists hold the same six properties in the same
    ''' order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
