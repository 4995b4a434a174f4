Imports System.Collections.ObjectModel

Namespace Labour
''' <summary>
''' LabourTimeSpan - Holds information about hours allocated to pay elements for a given day.
''' </summary>
Public Class LabourTimeSpan
    Inherits MxBusinessObject
    Implements IValidatable

#Region "Private Variables"

    Private _payRange As RENVATEC.Utilities.DateRange
    Private _payAllocations As PayAllocationCollection
    Private _errors As MxEventList
    Private _hoursAllocated As Double
    Private _netPayHours As Double

#End Region

#Region "Public Constructors"
    ''' <summary>
    ''' Default constructor
    ''' </summary>
    Public Sub New()
        _errors = New MxEventList()
    End Sub
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Net pay hours is not used in aggregation, instead a hours remaining is
    ''' tracked.
    ''' </summary>
    Public Overridable Property NetPayHours() As Double
        Get
            Return _netPayHours
        End Get
        Set(ByVal value As Double)
            _netPayHours = value
        End Set
    End Property
    ''' <summary>
    ''' Main property used for aggregation of hours spent per shift per day
    ''' </summary>
    ''' <value>NetPayHours - HoursAllocated</value>
    ''' <returns>NetPayHours - HoursAllocated</returns>
    Public ReadOnly Property HoursRemaining() As Double
        Get
            ' Negative when more hours are allocated than paid; for example, NetPayHours 8 with
            ' HoursAllocated 9.5 gives -1.5.
            Return NetPayHours - HoursAllocated
        End Get
    End Property
    ''' <summary>
    ''' Allocated hours to pay elements that exists for this TimeSpan
    ''' </summary>
    Public Property HoursAllocated() As Double
        Get
            Return _hoursAllocated
        End Get
        Set(ByVal value As Double)
            _hoursAllocated = value
        End Set
    End Property
    ''' <summary>
    ''' Verifies that the time span is completely allocated to pay elements for
    ''' a given shift for a given day
    ''' </summary>
    ''' <value>true if all time allocated, else false</value>
    ''' <returns>true if all time allocated, else false</returns>
    Public ReadOnly Property AllAllocated() As Boolean
        Get
            ' Over-allocation makes HoursRemaining negative, so it reports false just as
            ' under-allocation does.
            Return HoursRemaining = 0.0
        End Get
    End Property
    ''' <summary>
    ''' PayAllocations for a given timespan
    ''' </summary>
    Friend ReadOnly Property PayAllocations() As PayAllocationCollection
        Get
            ' Created on first access, so this property never returns Nothing.
            If _payAllocations Is Nothing Then
                _payAllocations = New PayAllocationCollection()
            End If
            Return _payAllocations
        End Get
    End Property

    Public Overridable Property PayRange() As RENVATEC.Utilities.DateRange
        Get
            Return _payRange
        End Get
        Set(ByVal value As RENVATEC.Utilities.DateRange)
            _payRange = value
        End Set
    End Property

    ''' <summary>
    ''' IValidate members
    ''' </summary>
    Public Property ExternalValidator() As IValidator Implements IValidatable.ExternalValidator
        Get
            ' The getter always returns Nothing and the setter discards its value, so no external
            ' validator takes part.
            Return Nothing
        End Get
        Set(ByVal value As IValidator)

        End Set
    End Property
    Public Overridable ReadOnly Property IsValid() As Boolean Implements IValidatable.IsValid
        Get
            ' Always true; ValidationErrors stays the empty list created in the constructor
            ' because nothing in this class adds to it.
            Return True
        End Get
    End Property
    Public Overridable ReadOnly Property ValidationErrors() As MxEventList Implements IValidatable.ValidationErrors
        Get
            Return _errors
        End Get
    End Property

#End Region

End Class

''' <summary>
''' Collection class
''' </summary>
Public Class LabourTimeSpanCollection
    Inherits Collection(Of LabourTimeSpan)

#Region "Public Methods"

    Public Sub AddRange(ByVal other As IList)
        ' Each element is cast to LabourTimeSpan, so a non-matching element throws, and elements
        ' added before it stay in the collection.
        For Each timespan As LabourTimeSpan In other
            MyBase.Add(timespan)
        Next
    End Sub
#End Region

End Class


End Namespace
