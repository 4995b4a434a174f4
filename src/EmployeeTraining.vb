' Holds one training target for a user: a qualification ID, a target date, a completion byte and a
' status. It can be filled from a reader row, a dictionary, explicit values or another instance.
' Reader and dictionary constructors write fields directly. Each setter stores a value only when
' it differs from the current one, then clears the cached Items dictionary and raises
' OnPropertyChanged. PropertyInformation lists the six properties in the order that
' ReaderPropertyInformation passes on for reader columns.
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

<Serializable()> _
Public Class EmployeeTraining
	Inherits Brinofen.Common.Domain.EntityBase


#Region " Constructor Region "

	Public Sub New()
	End Sub

	''' <summary>
	''' Fields are set directly with no change events, and no range check is made, so
	''' percentageComplete may be any Byte from 0 to 255.
	''' </summary>
	Public Sub New(employeeTrainingID As Integer, userID As Long, trainingQualificationID As Integer, targetDate As DateTime, percentageComplete As Byte, status As String)

		_employeeTrainingID = employeeTrainingID
		_userID = userID
		_trainingQualificationID = trainingQualificationID
		_targetDate = targetDate
		_percentageComplete = percentageComplete
		_status = status

	End Sub

	Public Sub New(reader As System.Data.IDataReader)
		Me.New(reader, True)
	End Sub

	Public Sub New(reader As System.Data.IDataReader, closeAfterRead As Boolean)

		' Each ID gets its own type's MinValue as fallback (Integer or Long), matching the markers
		' that Empty stores.
		_employeeTrainingID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "EmployeeTrainingID", Integer.MinValue)
		_userID = DataHelper.TryGetValueFromReader(Of Long)(reader, "UserID", Long.MinValue)
		_trainingQualificationID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TrainingQualificationID", Integer.MinValue)
		_targetDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "TargetDate", MxConstants.DATETIME_NULL)
		' New Byte() is 0, the same fallback the dictionary constructor passes as a literal.
		_percentageComplete = DataHelper.TryGetValueFromReader(Of Byte)(reader, "PercentageComplete", New Byte())
		' Status gets no fallback here, while the dictionary constructor passes String.Empty.
		_status = DataHelper.TryGetValueFromReader(Of String)(reader, "Status")

		' Closing here ends the reader after one row. EmployeeTrainingList passes False so that
		' its loop can keep reading.
		If closeAfterRead Then reader.Close()

	End Sub

	Public Sub New(dictionary As System.Collections.IDictionary)

		_employeeTrainingID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "EmployeeTrainingID", Integer.MinValue)
		_userID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "UserID", Long.MinValue)
		_trainingQualificationID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TrainingQualificationID", Integer.MinValue)
		_targetDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "TargetDate", MxConstants.DATETIME_NULL)
		_percentageComplete = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "PercentageComplete", 0)
		_status = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Status", String.Empty)

	End Sub

	Public Sub New(source As EmployeeTraining)

		' Uses the setters, so only differing values raise events. A source PercentageComplete of
		' 0 matches the new object's 0 and raises nothing, while 40 is stored and announced. A
		' source of Nothing throws NullReferenceException here.
		EmployeeTrainingID = source.EmployeeTrainingID
		UserID = source.UserID
		TrainingQualificationID = source.TrainingQualificationID
		TargetDate = source.TargetDate
		PercentageComplete = source.PercentageComplete
		Status = source.Status

	End Sub

#End Region

#Region " Properties Region "
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _employeeTrainingID As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _userID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _trainingQualificationID As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _targetDate As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _percentageComplete As Byte
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _status As String

	Public Overridable Property EmployeeTrainingID() As Integer
		Get
			Return _employeeTrainingID
		End Get

		Set(value As Integer)
			' For an Integer, = Nothing means 0, and the three clauses reduce to "value changed".
			' From 0 to 3 takes the first clause, 3 to 8 the second and 3 to 0 the third, while 3
			' to 3 raises no event.
			If _employeeTrainingID = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso Not _employeeTrainingID.Equals(value)) OrElse (value = Nothing AndAlso _employeeTrainingID <> Nothing) Then
				_employeeTrainingID = value
				' Dropping the cache forces Items to rebuild with the new value on its next read.
				_items = Nothing
				OnPropertyChanged("EmployeeTrainingID")
			End If
		End Set
	End Property

	Public Overridable Property UserID() As Long
		Get
			Return _userID
		End Get

		Set(value As Long)
			' This is the same change test on a Long; storing Long.MinValue over 0 passes the
			' first clause.
			If _userID = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso Not _userID.Equals(value)) OrElse (value = Nothing AndAlso _userID <> Nothing) Then
				_userID = value
				_items = Nothing
				OnPropertyChanged("UserID")
			End If
		End Set
	End Property

	Public Overridable Property TrainingQualificationID() As Integer
		Get
			Return _trainingQualificationID
		End Get

		Set(value As Integer)
			If _trainingQualificationID = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso Not _trainingQualificationID.Equals(value)) OrElse (value = Nothing AndAlso _trainingQualificationID <> Nothing) Then
				_trainingQualificationID = value
				_items = Nothing
				OnPropertyChanged("TrainingQualificationID")
			End If
		End Set
	End Property

	Public Overridable Property TargetDate() As DateTime
		Get
			Return _targetDate
		End Get

		Set(value As DateTime)
			' For DateTime, = Nothing compares with DateTime.MinValue, the type's default, so the
			' test is still a plain inequality.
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
			' Nothing for a Byte is 0. Going from 0 to 100 takes the first clause and 100 to 0 the
			' third, while 100 to 100 raises nothing.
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
			' Because OrElse short-circuits, a Nothing _status is handled by the first clause
			' before _status.Equals could be called on it.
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
			' Rebuilt lazily from the fields after any setter has cleared it. It returns the
			' cached dictionary itself, so edits made to it last until the next change.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("EmployeeTrainingID", _employeeTrainingID)
				_items.Add("UserID", _userID)
				_items.Add("TrainingQualificationID", _trainingQualificationID)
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
	Private Shared _empty As EmployeeTraining
	''' <summary>
	''' Created once and shared with all callers, so a change made through its setters affects every
	''' later read of Empty.
	''' </summary>
	Public Shared ReadOnly Property Empty() As EmployeeTraining
		Get
			If _empty Is Nothing Then
				Dim emptyInstance As New EmployeeTraining()
				With emptyInstance
					.EmployeeTrainingID = Integer.MinValue
					.UserID = Long.MinValue
					.TrainingQualificationID = Integer.MinValue
					.TargetDate = MxConstants.DATETIME_NULL
					' On a new instance this 0 equals the current value, so the setter stores
					' nothing and raises no event.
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
	''' GetProperty finds each property by its name string and returns Nothing for an unknown name.
	''' Renaming a property therefore needs the same change here, and the Add order sets the column
	''' order.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection

		Dim list As New PropertyInfoCollection()
		With GetType(EmployeeTraining)
			list.Add(.GetProperty("EmployeeTrainingID"))
			list.Add(.GetProperty("UserID"))
			list.Add(.GetProperty("TrainingQualificationID"))
			list.Add(.GetProperty("TargetDate"))
			list.Add(.GetProperty("PercentageComplete"))
			list.Add(.GetProperty("Status"))
		End With

		Return list

	End Function
#End Region

#Region " ReaderPropertyInformation Method "
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

		' Reader columns are exactly the PropertyInformation list, in the same order.
		Return PropertyInformation()

	End Function
#End Region

End Class
