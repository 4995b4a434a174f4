' Carries one record of an entity, a date, an employee number, pay start and end times, and a job
' code, filled from a data reader, a dictionary, explicit values or another instance. Unlike the
' import rows it does no validation; each setter stores only a real change, drops the cached Items
' dictionary and calls OnPropertyChanged. Absent dates default to MxConstants.DATETIME_NULL and
' absent numbers to zero, the same values the shared Empty instance holds. Items and
' PropertyInformation give the six fields in the same order.
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Reflection
Imports System.Xml.Serialization

Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable> _
Public Class ShiftInformation
    Inherits EntityBase

#Region "Private variables"
    ''' <summary>
    ''' Name-to-value cache for Items, built on demand and cleared by every setter.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region 'Private variables

#Region "Properties"
    Public Overridable Property Entity() As String
        Get
            Return _entity
        End Get
        Set(ByVal value As String)
            ' Three cases: Nothing to a value, a value to a different value, and a value to
            ' Nothing; the first short-circuits before Equals could be called on a Nothing
            ' _entity. The comparison is ordinal and case-sensitive.
            If (_entity Is Nothing AndAlso Not value Is Nothing) OrElse value IsNot Nothing AndAlso Not _entity.Equals(value) OrElse value Is Nothing AndAlso Not (_entity is Nothing) Then
                _entity = value
                _items = Nothing
                Me.OnPropertyChanged("Entity")
            End If
        End Set
    End Property
    Private _entity As String

    ''' <summary>
    ''' Bracketed because Date is a Visual Basic keyword; the property and Items key are still named
    ''' "Date".
    ''' </summary>
    Public Overridable Property [Date]() As DateTime
        Get
            Return _date
        End Get
        Set(ByVal value As DateTime)
            ' A boxed DateTime is never Nothing, so only Equals decides; Equals compares the tick
            ' values, so two dates at the same instant but with different Kind count as equal.
            If (CObj(_date) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse CObj(value) IsNot Nothing AndAlso Not _date.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not (CObj(_date) Is Nothing) Then
                _date = value
                _items = Nothing
                Me.OnPropertyChanged("Date")
            End If
        End Set
    End Property
    Private _date As DateTime

    Public Overridable Property EmployeeNumber() As Long
        Get
            Return _employeeNumber
        End Get
        Set(ByVal value As Long)
            ' As with the dates, only Equals matters for this Long; setting the same number again
            ' raises nothing.
            If (CObj(_employeeNumber) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse CObj(value) IsNot Nothing AndAlso Not _employeeNumber.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not (CObj(_employeeNumber) Is Nothing) Then
                _employeeNumber = value
                _items = Nothing
                Me.OnPropertyChanged("EmployeeNumber")
            End If
        End Set
    End Property
    Private _employeeNumber As Long

    Public Overridable Property PayStart() As DateTime
        Get
            Return _payStart
        End Get
        Set(ByVal value As DateTime)
            If (CObj(_payStart) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse CObj(value) IsNot Nothing AndAlso Not _payStart.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not (CObj(_payStart) Is Nothing) Then
                _payStart = value
                _items = Nothing
                Me.OnPropertyChanged("PayStart")
            End If
        End Set
    End Property
    Private _payStart As DateTime

    Public Overridable Property PayEnd() As DateTime
        Get
            Return _payEnd
        End Get
        Set(ByVal value As DateTime)
            If (CObj(_payEnd) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse CObj(value) IsNot Nothing AndAlso Not _payEnd.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not (CObj(_payEnd) Is Nothing) Then
                _payEnd = value
                _items = Nothing
                Me.OnPropertyChanged("PayEnd")
            End If
        End Set
    End Property
    Private _payEnd As DateTime

    Public Overridable Property JobCode() As Long
        Get
            Return _jobCode
        End Get
        Set(ByVal value As Long)
            If (CObj(_jobCode) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse CObj(value) IsNot Nothing AndAlso Not _jobCode.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not (CObj(_jobCode) Is Nothing) Then
                _jobCode = value
                _items = Nothing
                Me.OnPropertyChanged("JobCode")
            End If
        End Set
    End Property
    Private _jobCode As Long

#End Region 'Properties

#Region "Constructors"
    Public Sub New()
    End Sub 'New

    Public Sub New( _
        ByVal entity As String, _
        ByVal [date] As DateTime, _
        ByVal employeeNumber As Long, _
        ByVal payStart As DateTime, _
        ByVal payEnd As DateTime, _
        ByVal jobCode As Long _
    )
        _entity = entity
        _date = [date]
        _employeeNumber = employeeNumber
        _payStart = payStart
        _payEnd = payEnd
        _jobCode = jobCode
    End Sub 'New

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub 'New

    ''' <summary>
    ''' Absent columns fall back to Nothing for Entity, MxConstants.DATETIME_NULL for the three
    ''' dates and 0 for the two Long fields; the reader is closed unless False is passed.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _entity = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Entity", DirectCast(Nothing, String))
        _date = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "Date", MxConstants.DATETIME_NULL)
        _employeeNumber = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EmployeeNumber", CLng(0))
        _payStart = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "PayStart", MxConstants.DATETIME_NULL)
        _payEnd = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "PayEnd", MxConstants.DATETIME_NULL)
        _jobCode = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "JobCode", CLng(0))
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub 'New

    ''' <summary>
    ''' Same defaults as the reader constructor, except that an absent Entity becomes String.Empty
    ''' instead of Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _entity = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
        _date = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "Date", MxConstants.DATETIME_NULL)
        _employeeNumber = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EmployeeNumber", CLng(0))
        _payStart = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "PayStart", MxConstants.DATETIME_NULL)
        _payEnd = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "PayEnd", MxConstants.DATETIME_NULL)
        _jobCode = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "JobCode", CLng(0))
    End Sub 'New

    ''' <summary>
    ''' Copies through the setters, so each value that differs from the default raises
    ''' PropertyChanged and clears the cache.
    ''' </summary>
    Public Sub New(ByVal source As ShiftInformation)
        Me.Entity = source.Entity
        Me.Date = source.Date
        Me.EmployeeNumber = source.EmployeeNumber
        Me.PayStart = source.PayStart
        Me.PayEnd = source.PayEnd
        Me.JobCode = source.JobCode
    End Sub 'New 

#End Region 'Constructors

#Region "IEntity Members"
    ''' <summary>
    ''' Keys match the names in PropertyInformation; a dictionary obtained before a setter runs
    ''' keeps the old values.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("Entity", _entity)
                _items.Add("Date", _date)
                _items.Add("EmployeeNumber", _employeeNumber)
                _items.Add("PayStart", _payStart)
                _items.Add("PayEnd", _payEnd)
                _items.Add("JobCode", _jobCode)
            End If
            Return _items
        End Get
    End Property 'Items

#End Region 'IEntity Members

#Region "Static Empty"
    Private Shared _empty As ShiftInformation

    ''' <summary>
    ''' Shared instance, configured before it is published to _empty; any change to it is seen by
    ''' every caller of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ShiftInformation
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ShiftInformation()
                With emptyInstance
                    .Entity = String.Empty
                    .Date = MxConstants.DATETIME_NULL
                    .EmployeeNumber = 0
                    .PayStart = MxConstants.DATETIME_NULL
                    .PayEnd = MxConstants.DATETIME_NULL
                    .JobCode = 0

                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property 'Empty

#End Region 'Static Empty

#Region "Static PropertyInformation"
    ''' <summary>
    ''' Returns a new collection each call; each name must match a public property, or GetProperty
    ''' adds Nothing to the list.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' create a new collection
        Dim collection As New PropertyInfoCollection()
        Dim type As Type = GetType (ShiftInformation)
        collection.Add(type.GetProperty("Entity"))
        collection.Add(type.GetProperty("Date"))
        collection.Add(type.GetProperty("EmployeeNumber"))
        collection.Add(type.GetProperty("PayStart"))
        collection.Add(type.GetProperty("PayEnd"))
        collection.Add(type.GetProperty("JobCode"))

        Return collection
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region 'Static PropertyInformation

End Class 'ShiftInformation
