' Holds one course entry under an employee training record: a course ID, a target date, a
' completion byte and a status. It can be filled from a reader row, a dictionary, explicit values
' or another instance. Constructors that take raw data write fields directly, while the copy
' constructor and Empty use the setters. Each setter changes state only when the new value
' differs, then clears the cached Items dictionary and raises OnPropertyChanged. The property
' order in PropertyInformation becomes the column order of ReaderPropertyInformation.
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

<Serializable()> _
Public Class EmployeeTrainingDetail
	Inherits Brinofen.Common.Domain.EntityBase


#Region " Constructor Region "

	Public Sub New()
	End Sub

	''' <summary>
	''' Direct field writes raise no change events, and the Byte is taken as given across its full
	''' 0–255 range.
	''' </summary>
	Public Sub New(employeeTrainingDetailID As Integer, employeeTrainingID As Integer, trainingCourseID As Integer, targetDate As DateTime, percentageComplete As Byte, status As String)

		_employeeTrainingDetailID = employeeTrainingDetailID
		_employeeTrainingID = employeeTrainingID
		_trainingCourseID = trainingCourseID
		_targetDate = targetDate
		_percentageComplete = percentageComplete
		_status = status

	End Sub

	Public Sub New(reader As System.Data.IDataReader)

		Me.New(reader, True)

	End Sub

	Public Sub New(reader As System.Data.IDataReader, closeAfterRead As Boolean)

		' Each ID uses Integer.MinValue as the helper's fallback, the marker that Empty also
		' stores.
		_employeeTrainingDetailID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "EmployeeTrainingDetailID", Integer.MinValue)
		_employeeTrainingID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "EmployeeTrainingID", Integer.MinValue)
		_trainingCourseID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TrainingCourseID", Integer.MinValue)
		' The date falls back to MxConstants.DATETIME_NULL, the value Empty also stores.
		_targetDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "TargetDate", MxConstants.DATETIME_NULL)
		' New Byte() yields 0, the same fallback the dictionary constructor passes.
		_percentageComplete = DataHelper.TryGetValueFromReader(Of Byte)(reader, "PercentageComplete", New Byte())
		' Status has no fallback on this path, while the dictionary path passes String.Empty.
		_status = DataHelper.TryGetValueFromReader(Of String)(reader, "Status")

		' Reads one row only. EmployeeTrainingDetailList passes False so that its loop can call
		' Read again, while the one-argument overload closes the reader after this row.
		If closeAfterRead Then reader.Close()

	End Sub

	Public Sub New(dictionary As System.Collections.IDictionary)

		_employeeTrainingDetailID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "EmployeeTrainingDetailID", Integer.MinValue)
		_employeeTrainingID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "EmployeeTrainingID", Integer.MinValue)
		_trainingCourseID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TrainingCourseID", Integer.MinValue)
		_targetDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "TargetDate", MxConstants.DATETIME_NULL)
		_percentageComplete = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "PercentageComplete", 0)
		_status = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Status", String.Empty)

	End Sub

	Public Sub New(source As EmployeeTrainingDetail)

		' Going through the setters means each value that differs from the fresh object's default
		' raises OnPropertyChanged. For example, a source TargetDate of DateTime.MinValue stores
		' nothing. A Nothing source throws NullReferenceException here.
		EmployeeTrainingDetailID = source.EmployeeTrainingDetailID
		EmployeeTrainingID = source.EmployeeTrainingID
		TrainingCourseID = source.TrainingCourseID
		TargetDate = source.TargetDate
		PercentageComplete = source.PercentageComplete
		Status = source.Status

	End Sub

#End Region

#Region " Properties Region "
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _employeeTrainingDetailID As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _employeeTrainingID As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _trainingCourseID As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _targetDate As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _percentageComplete As Byte
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _status As String

	Public Overridable Property EmployeeTrainingDetailID() As Integer
		Get
			Return _employeeTrainingDetailID
		End Get

		Set(value As Integer)
			' = Nothing on an Integer compares with 0, so the clauses amount to "value changed".
			' From 0 to 12 takes the first clause, 12 to 9 the second and 12 to 0 the third, while
			' 12 to 12 changes nothing.
			If _employeeTrainingDetailID = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso Not _employeeTrainingDetailID.Equals(value)) OrElse (value = Nothing AndAlso _employeeTrainingDetailID <> Nothing) Then
				_employeeTrainingDetailID = value
				' Clearing the cache makes the next Items read pick up the new value.
				_items = Nothing
				OnPropertyChanged("EmployeeTrainingDetailID")
			End If
		End Set
	End Property

	Public Overridable Property EmployeeTrainingID() As Integer
		Get
			Return _employeeTrainingID
		End Get

		Set(value As Integer)
			If _employeeTrainingID = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso Not _employeeTrainingID.Equals(value)) OrElse (value = Nothing AndAlso _employeeTrainingID <> Nothing) Then
				_employeeTrainingID = value
				_items = Nothing
				OnPropertyChanged("EmployeeTrainingID")
			End If
		End Set
	End Property

	Public Overridable Property TrainingCourseID() As Integer
		Get
			Return _trainingCourseID
		End Get

		Set(value As Integer)
			If _trainingCourseID = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso Not _trainingCourseID.Equals(value)) OrElse (value = Nothing AndAlso _trainingCourseID <> Nothing) Then
				_trainingCourseID = value
				_items = Nothing
				OnPropertyChanged("TrainingCourseID")
			End If
		End Set
	End Property

	Public Overridable Property TargetDate() As DateTime
		Get
			Return _targetDate
		End Get

		Set(value As DateTime)
			' = Nothing on a DateTime compares with DateTime.MinValue, the default of an unset
			' field, so this is still a simple inequality test.
			If _targetDate = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso Not _targetDate.Equals(value)) OrElse (value = Nothing AndAlso _targetDate <> Nothing) Then
				_targetDate = value
				_items = Nothing
				OnPropertyChanged("TargetDate")
			End If
		End Set
	End Property

	Public Overridable Property PercentageComplete() As Byte
		Get
			Return _percentageComplete
		End Get

		Set(value As Byte)
			' Nothing for a Byte is 0. Going from 0 to 50 takes the first clause and 50 to 0 the
			' third, while 0 to 0 raises no event.
			If _percentageComplete = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso Not _percentageComplete.Equals(value)) OrElse (value = Nothing AndAlso _percentageComplete <> Nothing) Then
				_percentageComplete = value
				_items = Nothing
				OnPropertyChanged("PercentageComplete")
			End If
		End Set
	End Property

	Public Overridable Property Status() As String
		Get
			Return _status
		End Get

		Set(value As String)
			' With OrElse short-circuiting, a Nothing _status is caught by the first clause, so
			' Equals is only called on a non-Nothing _status.
			If _status Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _status.Equals(value)) OrElse (value Is Nothing AndAlso _status IsNot Nothing) Then
				_status = value
				_items = Nothing
				OnPropertyChanged("Status")
			End If
		End Set
	End Property
#End Region

#Region " Items Member "
	Private _items As Dictionary(Of String, Object)
	<System.Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Built lazily with one entry per property name and then cached. Callers share this
			' one dictionary until the next changing setter discards it.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("EmployeeTrainingDetailID", _employeeTrainingDetailID)
				_items.Add("EmployeeTrainingID", _employeeTrainingID)
				_items.Add("TrainingCourseID", _trainingCourseID)
				_items.Add("TargetDate", _targetDate)
				_items.Add("PercentageComplete", _percentageComplete)
				_items.Add("Status", _status)
			End If
			Return _items
		End Get
	End Property
#End Region

#Region " Empty Member "
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As EmployeeTrainingDetail
	''' <summary>
	''' Made once and shared by all callers, so setting a property on it changes what every caller
	''' sees.
	''' </summary>
	Public Shared ReadOnly Property Empty() As EmployeeTrainingDetail
		Get
			If _empty Is Nothing Then
				Dim emptyInstance As New EmployeeTrainingDetail()
				With emptyInstance
					.EmployeeTrainingDetailID = Integer.MinValue
					.EmployeeTrainingID = Integer.MinValue
					.TrainingCourseID = Integer.MinValue
					.TargetDate = MxConstants.DATETIME_NULL
					' The instance's field is already 0, so this assignment changes nothing and
					' raises no event.
					.PercentageComplete = 0
					.Status = String.Empty
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property
#End Region

#Region " PropertyInformation Method "
	''' <summary>
	''' GetProperty resolves each property by its name string and returns Nothing for a name that no
	''' longer exists. The Add order sets the column order.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection

		Dim list As New PropertyInfoCollection()
		With GetType(EmployeeTrainingDetail)
			list.Add(.GetProperty("EmployeeTrainingDetailID"))
			list.Add(.GetProperty("EmployeeTrainingID"))
			list.Add(.GetProperty("TrainingCourseID"))
			list.Add(.GetProperty("TargetDate"))
			list.Add(.GetProperty("PercentageComplete"))
			list.Add(.GetProperty("Status"))
		End With

		Return list

	End Function
#End Region

#Region " ReaderPropertyInformation Method "
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

		' This returns the same six properties, in the same order, as PropertyInformation.
		Return PropertyInformation()

	End Function
#End Region

End Class
