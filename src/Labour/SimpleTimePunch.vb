' Models one clock event for an employee: who punched, when, of what type, against which job, the
' break length so far and the labour day. Every business property setter acts only on a real
' change, then drops the cached Items dictionary and raises a change notification, so Items is
' rebuilt lazily from the current fields. The dictionary constructor reads the same keys that
' Items writes, and PropertyInformation reflects the same nine property names, so these three
' lists must be kept in step when a property is added or renamed. Validation findings are held in
' two lists on the punch, filled by outside code such as TimePunchValidator.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

Namespace Labour
<Serializable()> _
Public Class SimpleTimePunch
    Inherits EntityBase
    Implements Brinofen.Common.Domain.IValidatable

#Region " Fields "

    ''' <summary>
    ''' TimePunchValidator appends to this list through TimePunchValidationErrors; nothing in this
    ''' class clears it, so entries from earlier validation runs remain.
    ''' </summary>
    Private _validationErrors As New List(Of TimePunchValidationResult)
    Private _externalValidator As IValidator

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Shared constructors are the only way to create a new business object with validation.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Creates a SimpleTimePunch with the given values.
    ''' NOTE: Rule validation is under the control of the client.
    ''' </summary>
    ''' <param name="entityId">Gets/sets the time punches unique identity.</param>
    ''' <param name="user">The user that performed the time punch.</param>
    ''' <param name="employee">The employee that performed the time punch.</param>
    ''' <param name="attendance">Gets/sets the attendance object.</param>
    ''' <param name="time">Gets/sets the time the time punch was performed.</param>
    ''' <param name="type">Gets/sets the type of time punch that was performed.</param>
    ''' <param name="jobId">Gets/sets the job that the time punch was performed against.</param>
    ''' <returns>A new SimpleTimePunch instance.</returns>
    Public Sub New(ByVal entityId As Long, ByVal user As BusinessUser, ByVal employee As Employee, _
        ByVal attendance As EmployeeAttendance, ByVal time As DateTime, ByVal type As SimpleTimePunchType, _
        ByVal jobId As Integer, ByVal currentBreakLength As Integer, ByVal labourDay As DateTime)

        ' Fields are assigned directly rather than through the properties, so no change
        ' notifications are raised, and the Items cache, still Nothing, is built from these values
        ' on first read.
        _entityId = entityId
        _user = user
        _employee = employee
        _attendance = attendance
        _time = time
        _type = type
        _jobId = jobId
        _currentBreakLength = currentBreakLength
        _labourDay = labourDay

    End Sub

    ''' <summary>
    ''' Creates a SimpleTimePunch based on the keys and values in the dictionary.
    ''' </summary>
    ''' <param name="dictionary">The IDictionary to take the values from.</param>
    ''' <returns>A new SimpleTimePunch instance.</returns>
    Public Sub New(ByVal dictionary As IDictionary)

        ' Keys match those written by Items, so New SimpleTimePunch(other.Items) rebuilds a punch
        ' with the same values; each fallback here matches the value Empty assigns, including
        ' under the lower-case "labourDay" key.
        _entityId = DataHelper.TryGetValueFromDictionary(dictionary, "EntityId", Long.MinValue)
        _user = DataHelper.TryGetValueFromDictionary(dictionary, "User", CType(Nothing, BusinessUser))
        _employee = DataHelper.TryGetValueFromDictionary(dictionary, "Employee", CType(Nothing, Employee))
        _attendance = DataHelper.TryGetValueFromDictionary(dictionary, "Attendance", CType(Nothing, EmployeeAttendance))
        _time = DataHelper.TryGetValueFromDictionary(dictionary, "Time", MxConstants.DATETIME_NULL)
        _type = DataHelper.TryGetValueFromDictionary(dictionary, "Type", SimpleTimePunchType.StartShift)
        _jobId = DataHelper.TryGetValueFromDictionary(dictionary, "JobId", Integer.MinValue)
        _currentBreakLength = DataHelper.TryGetValueFromDictionary(dictionary, "CurrentBreakLength", Integer.MinValue)
        _labourDay = DataHelper.TryGetValueFromDictionary(dictionary, "labourDay", MxConstants.DATETIME_NULL)

    End Sub

    ''' <summary>
    ''' Copy constructor
    ''' </summary>
    Public Sub New(ByVal source As SimpleTimePunch)

        ' Unlike the other constructors this goes through the property setters, so each value that
        ' differs from the field default raises OnPropertyChanged; User, Employee and Attendance
        ' end up as shared references to the source's objects.
        Me.EntityId = source.EntityId
        Me.User = source.User
        Me.Employee = source.Employee
        Me.Attendance = source.Attendance
        Me.Time = source.Time
        Me.Type = source.Type
        Me.JobId = source.JobId
        Me.CurrentBreakLength = source.CurrentBreakLength
        Me.labourDay = source.labourDay

    End Sub


#End Region

#Region " Public Properties "


    ''' <summary>
    ''' Returns the live list, so entries added by callers such as TimePunchValidator land on this
    ''' punch directly.
    ''' </summary>
    Public ReadOnly Property TimePunchValidationErrors() As System.Collections.Generic.List(Of TimePunchValidationResult)
        Get
            Return Me._validationErrors
        End Get
    End Property

    ''' <summary>
    ''' Answers True whatever either error list holds, so callers that need the outcome must inspect
    ''' TimePunchValidationErrors or ValidationResults themselves.
    ''' </summary>
    Public Function IsValid() As Boolean Implements Brinofen.Common.Domain.IValidatable.IsValid
        'Stops stack overflow when using the locking mechanism
        Return True
    End Function

    ''' <summary>
    ''' The results that the ruleset's validators add to this punch.
    ''' </summary>
    Public ReadOnly Property ValidationResults() As System.Collections.Generic.List(Of Brinofen.Common.Domain.ValidationResult) Implements Brinofen.Common.Domain.IValidatable.ValidationResults
        Get
            Return _validationResults
        End Get
    End Property
    ''' <summary>
    ''' Kept apart from _validationErrors; the two lists are not merged anywhere in this class.
    ''' </summary>
    Private _validationResults As New List(Of ValidationResult)

#End Region

#Region " Public 'Direct' Business Properties "

    ''' <summary>
    ''' Gets/sets the time punches unique identity.
    ''' </summary>
    Public Overridable Property EntityId() As Long
        Get
            Return _entityId
        End Get
        Set(ByVal Value As Long)

            ' Pattern shared by every setter: an equal value changes nothing; otherwise the field
            ' is stored, _items is set to Nothing so the next Items read rebuilds from current
            ' fields, and then OnPropertyChanged is raised.
            If Not _entityId = Value Then
                _entityId = Value
                _items = Nothing
                OnPropertyChanged("EntityId")
            End If

        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityId As Long

    ''' <summary>
    ''' The user that performed the time punch.
    ''' </summary>
    ''' <remarks>Gets/sets the user.</remarks>
    Public Overridable Property User() As BusinessUser
        Get
            Return _user
        End Get
        Set(ByVal Value As BusinessUser)

            ' Three cases count as a change: Nothing to an object, an object to one that Equals
            ' reports as different, and an object to Nothing. Nothing to Nothing is skipped, and
            ' the first clause short-circuits so Equals is only reached when the field holds an
            ' object.
            If (_user Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _user.Equals(CType(Value, Object))) OrElse (Value Is Nothing AndAlso _user IsNot Nothing) Then
                _user = Value
                _items = Nothing
                OnPropertyChanged("User")
            End If

        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _user As BusinessUser

    ''' <summary>
    ''' The employee that performed the time punch.
    ''' </summary>
    ''' <remarks>Gets/sets the employee.</remarks>
    Public Overridable Property Employee() As Employee
        Get
            Return _employee
        End Get
        Set(ByVal Value As Employee)

            If (_employee Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _employee.Equals(CType(Value, Object))) OrElse (Value Is Nothing AndAlso _employee IsNot Nothing) Then
                _employee = Value
                _items = Nothing
                OnPropertyChanged("Employee")
            End If

        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _employee As Employee

    ''' <summary>
    ''' Gets/sets the attendance object that represents the time punch.
    ''' </summary>
    Public Overridable Property Attendance() As EmployeeAttendance
        Get
            Return _attendance
        End Get
        Set(ByVal Value As EmployeeAttendance)

            If (_attendance Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _attendance.Equals(CType(Value, Object))) OrElse (Value Is Nothing AndAlso _attendance IsNot Nothing) Then
                _attendance = Value
                _items = Nothing
                OnPropertyChanged("Attendance")
            End If

        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _attendance As EmployeeAttendance

    ''' <summary>
    ''' Gets/sets the time the time punch was performed.
    ''' </summary>
    Public Overridable Property Time() As DateTime
        Get
            Return _time
        End Get
        Set(ByVal Value As DateTime)

            If Not _time = Value Then
                _time = Value
                _items = Nothing
                OnPropertyChanged("Time")
            End If

        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _time As DateTime

    ''' <summary>
    ''' Gets/sets the type of time punch that was performed.
    ''' </summary>
    Public Overridable Property Type() As SimpleTimePunchType
        Get
            Return _type
        End Get
        Set(ByVal Value As SimpleTimePunchType)

            ' The enum is boxed and compared with Object.Equals, which is true only for a boxed
            ' value of the same enum type and value.
            If Not CType(_type, Object).Equals(Value) Then
                _type = Value
                _items = Nothing
                OnPropertyChanged("Type")
            End If

        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _type As SimpleTimePunchType

    ''' <summary>
    ''' Gets/sets the job that the time punch was performed against.
    ''' </summary>
    Public Overridable Property JobId() As Integer
        Get
            Return _jobId
        End Get
        Set(ByVal Value As Integer)

            If Not _jobId = Value Then
                _jobId = Value
                _items = Nothing
                OnPropertyChanged("JobId")
            End If

        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _jobId As Integer

    Public Overridable Property CurrentBreakLength() As Integer
        Get
            Return _currentBreakLength
        End Get
        Set(ByVal Value As Integer)

            If Not _currentBreakLength = Value Then
                _currentBreakLength = Value
                _items = Nothing
                OnPropertyChanged("CurrentBreakLength")
            End If

        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _currentBreakLength As Integer

    ''' <summary>
    ''' The lower-case name is the key in Items and in the dictionary constructor, and the name
    ''' PropertyInformation looks up; Type.GetProperty matches case-sensitively by default, so a
    ''' rename must change all of them.
    ''' </summary>
    Public Overridable Property labourDay() As DateTime
        Get
            Return _labourDay
        End Get
        Set(ByVal Value As DateTime)

            If Not _labourDay = Value Then
                _labourDay = Value
                _items = Nothing
                OnPropertyChanged("labourDay")
            End If

        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _labourDay As DateTime


    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built once from the fields and then reused until a setter clears it; value-type
            ' fields are boxed at build time, so those entries are a snapshot, while the User,
            ' Employee and Attendance entries point at the same objects the punch holds.
            If (_items Is Nothing) Then

                _items = New Dictionary(Of String, Object)

                _items.Add("EntityId", _entityId)
                _items.Add("User", _user)
                _items.Add("Employee", _employee)
                _items.Add("Attendance", _attendance)
                _items.Add("Time", _time)
                _items.Add("Type", _type)
                _items.Add("JobId", _jobId)
                _items.Add("CurrentBreakLength", _currentBreakLength)
                _items.Add("labourDay", _labourDay)

            End If

            Return _items

        End Get
    End Property
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Static Empty implementation "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As SimpleTimePunch
    Public Shared ReadOnly Property Empty() As SimpleTimePunch
        Get
            ' Created on first read and then returned to every caller as one shared instance, so
            ' changes made through it are seen by all later users of Empty. The setters here raise
            ' change events only where a value differs from the field default, for example
            ' EntityId going from 0 to Long.MinValue.
            If (_empty Is Nothing) Then

                Dim emptyInstance As New SimpleTimePunch

                With emptyInstance

                    .EntityId = Long.MinValue
                    .User = Nothing
                    .Employee = Nothing
                    .Attendance = Nothing
                    .Time = MxConstants.DATETIME_NULL
                    .Type = SimpleTimePunchType.StartShift
                    .JobId = Integer.MinValue
                    .CurrentBreakLength = Integer.MinValue
                    .labourDay = MxConstants.DATETIME_NULL

                End With
                _empty = emptyInstance

            End If

            Return _empty

        End Get
    End Property

#End Region

#Region " Shared Methods "

    ''' <summary>
    ''' Each call builds a new collection of the nine properties in the order Items uses;
    ''' Type.GetProperty yields Nothing for a name with no matching public property, so a misspelt
    ''' name passes Nothing to Add instead of failing here.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim infoCollection As New PropertyInfoCollection

        Dim typ As Type = GetType(SimpleTimePunch)
        infoCollection.Add(typ.GetProperty("EntityId"))
        infoCollection.Add(typ.GetProperty("User"))
        infoCollection.Add(typ.GetProperty("Employee"))
        infoCollection.Add(typ.GetProperty("Attendance"))
        infoCollection.Add(typ.GetProperty("Time"))
        infoCollection.Add(typ.GetProperty("Type"))
        infoCollection.Add(typ.GetProperty("JobId"))
        infoCollection.Add(typ.GetProperty("CurrentBreakLength"))
        infoCollection.Add(typ.GetProperty("labourDay"))

        Return (infoCollection)

    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation, freshly built on each call.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

        Return PropertyInformation()

    End Function

#End Region

End Class
End Namespace
