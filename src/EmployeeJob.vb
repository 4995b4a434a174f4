' Represents one employee's job assignment, including pay rate, priority, age, frequency and
' schedule pay scale data. The fields are mirrored in a cached, name-keyed Items dictionary for
' the EntityBase base. Values arrive either through the constructors, which write fields directly
' and raise no notifications, or through the setters. PropertyInformation lists the same eleven
' properties by reflection, so that list classes can wrap collections of this type in a data
' reader.
Imports System.Data

Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

''' <summary>
''' Job assignment for one employee, with its pay rate. Setters act only on a real change: they
''' drop the cached Items and then raise OnPropertyChanged.
''' </summary>
<Serializable()> _
Public Class EmployeeJob
	Inherits EntityBase

	Public Sub New()

	End Sub

	''' <summary>
	''' Assigns fields directly, so no OnPropertyChanged is raised and Items stays unbuilt until it
	''' is first read.
	''' </summary>
	Public Sub New(employeeJobID As Long, employeeID As Long, jobID As Long, job As String, payRate As Decimal, isPrimary As Boolean, priority As Integer, age As Integer, frequency As Integer, schedulePayScaleType As String, schedulePayScaleTypeID As Long)
		_employeeJobID = employeeJobID
		_employeeID = employeeID
		_jobID = jobID
		_job = job
		_payRate = payRate
		_isPrimary = isPrimary
		_priority = priority
		_age = age
		_frequency = frequency
		_schedulePayScaleType = schedulePayScaleType
		_schedulePayScaleTypeID = schedulePayScaleTypeID
	End Sub

 	Public Overridable Property EmployeeJobID As Long
		Get
			Return _employeeJobID
		End Get
		Set(ByVal value As Long)
			If _employeeJobID <> value Then
				_employeeJobID = value
				_items = Nothing
				' Raised after both the field and the cache are updated, so a handler that reads
				' Items sees the new value.
				OnPropertyChanged("EmployeeJobID")
			End If
		End Set
	End Property : Private _employeeJobID As Long

 	Public Overridable Property EmployeeID As Long
		Get
			Return _employeeID
		End Get
		Set(ByVal value As Long)
			If _employeeID <> value Then
				_employeeID = value
				_items = Nothing
				OnPropertyChanged("EmployeeID")
			End If
		End Set
	End Property : Private _employeeID As Long

 	Public Overridable Property JobID As Long
		Get
			Return _jobID
		End Get
		Set(ByVal value As Long)
			If _jobID <> value Then
				_jobID = value
				_items = Nothing
				OnPropertyChanged("JobID")
			End If
		End Set
	End Property : Private _jobID As Long

 	Public Overridable Property Job As String
		Get
			Return _job
		End Get
		Set(ByVal value As String)
			' The three clauses cover Nothing to a value, a value to a different value, and a
			' value to Nothing. The first clause short-circuits when _job is Nothing, so Equals is
			' only reached on a non-null _job. The comparison is ordinal: "a" replacing "A" counts
			' as a change, while "A" replacing "A" passes no clause and raises nothing.
			If (_job Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _job.Equals(value)) OrElse (value Is Nothing AndAlso _job IsNot Nothing) Then
				_job = value
				_items = Nothing
				OnPropertyChanged("Job")
			End If
		End Set
	End Property : Private _job As String

 	Public Overridable Property PayRate As Decimal
		Get
			Return _payRate
		End Get
		Set(ByVal value As Decimal)
			' Decimal equality is by value, so 1.50 replacing 1.5 is not a change even though the
			' scale differs.
			If _payRate <> value Then
				_payRate = value
				_items = Nothing
				OnPropertyChanged("PayRate")
			End If
		End Set
	End Property : Private _payRate As Decimal

 	Public Overridable Property IsPrimary As Boolean
		Get
			Return _isPrimary
		End Get
		Set(ByVal value As Boolean)
			If _isPrimary <> value Then
				_isPrimary = value
				_items = Nothing
				OnPropertyChanged("IsPrimary")
			End If
		End Set
	End Property : Private _isPrimary As Boolean

 	Public Overridable Property Priority As Integer
		Get
			Return _priority
		End Get
		Set(ByVal value As Integer)
			If _priority <> value Then
				_priority = value
				_items = Nothing
				OnPropertyChanged("Priority")
			End If
		End Set
	End Property : Private _priority As Integer

	Public Overridable Property Age As Integer
		Get
			Return _age
		End Get
		Set(ByVal value As Integer)
			If _age <> value Then
				_age = value
				_items = Nothing
				OnPropertyChanged("Age")
			End If
		End Set
	End Property : Private _age As Integer

	Public Overridable Property Frequency As Integer
		Get
			Return _frequency
		End Get
		Set(ByVal value As Integer)
			If _frequency <> value Then
				_frequency = value
				_items = Nothing
				OnPropertyChanged("Frequency")
			End If
		End Set
	End Property : Private _frequency As Integer

 	Public Overridable Property SchedulePayScaleType As String
		Get
			Return _schedulePayScaleType
		End Get
		Set(ByVal value As String)
			' Uses the same null-aware test as Job; Nothing replacing Nothing is not a change.
			If (_schedulePayScaleType Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _schedulePayScaleType.Equals(value)) OrElse (value Is Nothing AndAlso _schedulePayScaleType IsNot Nothing) Then
				_schedulePayScaleType = value
				_items = Nothing
				OnPropertyChanged("SchedulePayScaleType")
			End If
		End Set
	End Property : Private _schedulePayScaleType As String

 	Public Overridable Property SchedulePayScaleTypeID As Long
		Get
			Return _schedulePayScaleTypeID
		End Get
		Set(ByVal value As Long)
			If _schedulePayScaleTypeID <> value Then
				_schedulePayScaleTypeID = value
				_items = Nothing
				OnPropertyChanged("SchedulePayScaleTypeID")
			End If
		End Set
	End Property : Private _schedulePayScaleTypeID As Long

#Region "Constructors"

	Public Sub New(reader As IDataReader)
		Me.New(reader, True)
	End Sub
	''' <summary>
	''' Reads only the current row. EmployeeJobList passes False so the shared reader stays open for
	''' the next row. The fallbacks are the MinValue of each numeric type, False and Nothing, which
	''' match Empty except that Empty sets Job to String.Empty.
	''' </summary>
	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
		MyBase.New()
		_employeeJobID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EmployeeJobID", Long.MinValue)
		_employeeID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EmployeeID", Long.MinValue)
		_jobID = DataHelper.TryGetValueFromReader(Of Long)(reader, "JobID", Long.MinValue)
		_job = DataHelper.TryGetValueFromReader(Of String)(reader, "Job", Nothing)
		_payRate = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PayRate", Decimal.MinValue)
		_isPrimary = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsPrimary", False)
		_priority = DataHelper.TryGetValueFromReader(Of Integer)(reader, "Priority", Integer.MinValue)
		_age = DataHelper.TryGetValueFromReader(Of Integer)(reader, "Age", Integer.MinValue)
		_frequency = DataHelper.TryGetValueFromReader(Of Integer)(reader, "Frequency", Integer.MinValue)
		_schedulePayScaleType = DataHelper.TryGetValueFromReader(Of String)(reader, "SchedulePayScaleType", Nothing)
		_schedulePayScaleTypeID = DataHelper.TryGetValueFromReader(Of Long)(reader, "SchedulePayScaleTypeID", Long.MinValue)
		If closeAfterRead Then
			reader.Close()
		End If
	End Sub
	''' <summary>
	''' The text fallbacks differ from the reader constructor: Job gets String.Empty, but
	''' SchedulePayScaleType gets Nothing.
	''' </summary>
	Public Sub New(dictionary As IDictionary)
		MyBase.New()
		_employeeJobID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EmployeeJobID", Long.MinValue)
		_employeeID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EmployeeID", Long.MinValue)
		_jobID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "JobID", Long.MinValue)
		_job = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Job", String.Empty)
		_payRate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PayRate", Decimal.MinValue)
		_isPrimary = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsPrimary", False)
		_priority = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Priority", Integer.MinValue)
		_age = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Age", Integer.MinValue)
		_frequency = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Frequency", Integer.MinValue)
		_schedulePayScaleType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SchedulePayScaleType", Nothing)
		_schedulePayScaleTypeID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "SchedulePayScaleTypeID", Long.MinValue)
	End Sub

#End Region

	<System.Xml.Serialization.XmlIgnore()>
	Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of String, Object)
		Get
			' No constructor builds the cache, so the first read after construction reflects the
			' constructed values. After that, it is rebuilt after any setter call that changes a
			' value. The keys use the same strings as the reader columns and PropertyInformation.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("EmployeeJobID", _employeeJobID)
				_items.Add("EmployeeID", _employeeID)
				_items.Add("JobID", _jobID)
				_items.Add("Job", _job)
				_items.Add("PayRate", _payRate)
				_items.Add("IsPrimary", _isPrimary)
				_items.Add("Priority", _priority)
				_items.Add("Age", _age)
				_items.Add("Frequency", _frequency)
				_items.Add("SchedulePayScaleType", _schedulePayScaleType)
				_items.Add("SchedulePayScaleTypeID", _schedulePayScaleTypeID)
			End If
			Return _items
		End Get
	End Property : Private _items As System.Collections.Generic.Dictionary(Of String, Object)

	Public Shared ReadOnly Property [Empty] As EmployeeJob
		Get
			' Created once and shared. It is filled through the setters, so on the fresh instance
			' IsPrimary = False and SchedulePayScaleType = Nothing match the defaults and raise
			' nothing, while each MinValue and String.Empty assignment raises OnPropertyChanged.
			' Changing the returned object changes it for every later caller.
			If _empty Is Nothing Then
				Dim emptyInstance As New EmployeeJob
				With emptyInstance
					.EmployeeJobID = Long.MinValue
					.EmployeeID = Long.MinValue
					.JobID = Long.MinValue
					.Job = String.Empty
					.PayRate = Decimal.MinValue
					.IsPrimary = False
					.Priority = Integer.MinValue
					.Age = Integer.MinValue
					.Frequency = Integer.MinValue
					.SchedulePayScaleType = Nothing
					.SchedulePayScaleTypeID = Long.MinValue
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get

	End Property : Private Shared _empty As EmployeeJob

#Region "PropertyInformation"

	''' <summary>
	''' This array holds meta data for each property in the class.  Attributes can be defined here.
	''' </summary>
	Shared Shadows Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		' Each name must match a public property exactly, because Type.GetProperty returns Nothing
		' for an unknown name and that Nothing would be added. Shadows hides any base member with
		' the same name, so calls made through this type get this list.
		Dim info As New PropertyInfoCollection()
		Dim t As Type = GetType(EmployeeJob)
		info.Add(t.GetProperty("EmployeeJobID"))
		info.Add(t.GetProperty("EmployeeID"))
		info.Add(t.GetProperty("JobID"))
		info.Add(t.GetProperty("Job"))
		info.Add(t.GetProperty("PayRate"))
		info.Add(t.GetProperty("IsPrimary"))
		info.Add(t.GetProperty("Priority"))
		info.Add(t.GetProperty("Age"))
		info.Add(t.GetProperty("Frequency"))
		info.Add(t.GetProperty("SchedulePayScaleType"))
		info.Add(t.GetProperty("SchedulePayScaleTypeID"))
		Return info
	End Function

	Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		' This is the entry point that EmployeeJobList.CreateReader passes to the data reader.
		Return PropertyInformation()
	End Function

#End Region

End Class
