' Holds an employee's shift list and break list and finds the break currently in progress. It also
' exposes both lists through an Items dictionary keyed "Shifts" and "Breaks", which is built on
' first read and cached. Assigning either list through its property clears that cache so the next
' read rebuilds it. Empty supplies one shared instance whose lists are both Nothing.
Imports Brinofen.Common.Interfaces
Namespace Labour
<Serializable()> _
Public Class EmployeeAttendance
    Inherits MxBusinessObject

#Region "Fields"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _shifts As AttendShiftList

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _breaks As AttendShiftBreakList

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As EmployeeAttendance

#End Region

#Region "Properties"

    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Returns Nothing when either list is missing or no shift is active; otherwise asks the break
    ''' list for the active break within the active shift.
    ''' </summary>
    Public Function FindActiveBreak() As AttendShiftBreak
        If Shifts Is Nothing OrElse Breaks Is Nothing Then
            Return Nothing
        End If

        Dim activeShift As AttendShift = Shifts.FindActiveShift()

        If Not activeShift Is Nothing Then
            Return Breaks.FindActiveBreak(activeShift)
        Else
            Return Nothing
        End If
    End Function

    Public Property Shifts() As AttendShiftList
        Get
            Return _shifts
        End Get
        Set(ByVal value As AttendShiftList)
            _shifts = value
            ' Clearing the cache makes the next Items read rebuild it; without this, Items would
            ' keep returning the previous list.
            _items = Nothing
        End Set
    End Property

    Public Property Breaks() As AttendShiftBreakList
        Get
            Return _breaks
        End Get
        Set(ByVal value As AttendShiftBreakList)
            _breaks = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region "Constructors"

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly, skipping the setters; the cache is still Nothing here, so
    ''' nothing stale remains.
    ''' </summary>
    Public Sub New(ByVal shifts As AttendShiftList, ByVal breaks As AttendShiftBreakList)
        _shifts = shifts
        _breaks = breaks
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        ' A missing key leaves that list Nothing, which FindActiveBreak treats as no active break.
        _shifts = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of AttendShiftList)(dictionary, "Shifts", Nothing)
        _breaks = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of AttendShiftBreakList)(dictionary, "Breaks", Nothing)
    End Sub

    ''' <summary>
    ''' The source must not be Nothing, since its properties are read.
    ''' </summary>
    Public Sub New(ByVal source As EmployeeAttendance)

        'Copy the shifts
        Shifts = source.Shifts

        'Copy the breaks
        Breaks = source.Breaks
    End Sub

#End Region

#Region "Overrides"

    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("Shifts", Shifts)
                _items.Add("Breaks", Breaks)
            End If
            Return _items
        End Get
    End Property

    Public Shared ReadOnly Property Empty() As EmployeeAttendance
        Get
            ' Created on first access and then shared by all callers.
            If _empty Is Nothing Then
                Dim emptyInstance As New EmployeeAttendance()
                With emptyInstance
                    .Shifts = Nothing
                    .Breaks = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

End Class
End Namespace
