' Holds one record that pairs a promotion-grade ID with a training-qualification ID and a note. It
' can be filled from a data reader row, a dictionary, explicit values or another instance.
' Constructors write the fields directly. The copy constructor and Empty go through the setters
' instead, and each setter stores only a changed value, clears the cached Items dictionary and
' raises OnPropertyChanged. PropertyInformation fixes the property order that
' ReaderPropertyInformation hands on as reader columns.
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

<Serializable()> _
Public Class EmployeePromotionGradeDetail
	Inherits Brinofen.Common.Domain.EntityBase


#Region " Constructor Region "

	Public Sub New()
	End Sub

	Public Sub New( _
		employeePromotionGradeDetailID As Integer, _
		employeePromotionGradeID As Integer, _
		trainingQualificationID As Integer, _
		note As String _
		)

		' Fields are written directly, so no change event is raised and Items is built on its
		' first read.
		_employeePromotionGradeDetailID = employeePromotionGradeDetailID
		_employeePromotionGradeID = employeePromotionGradeID
		_trainingQualificationID = trainingQualificationID
		_note = note

	End Sub

	Public Sub New(reader As System.Data.IDataReader)

		Me.New(reader, True)

	End Sub

	Public Sub New(reader As System.Data.IDataReader, closeAfterRead As Boolean)

		' Integer.MinValue is the fallback given to the helper for each ID, the same marker that
		' Empty stores.
		_employeePromotionGradeDetailID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "EmployeePromotionGradeDetailID", Integer.MinValue)
		_employeePromotionGradeID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "EmployeePromotionGradeID", Integer.MinValue)
		_trainingQualificationID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TrainingQualificationID", Integer.MinValue)
		' No fallback is passed for Note here, while the dictionary constructor passes
		' String.Empty.
		_note = DataHelper.TryGetValueFromReader(Of String)(reader, "Note")

		' Only the current row is read. The list class passes False so the reader stays open for
		' its next Read, whereas the one-argument overload closes it after this single row.
		If closeAfterRead Then reader.Close()

	End Sub

	Public Sub New(dictionary As System.Collections.IDictionary)

		_employeePromotionGradeDetailID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "EmployeePromotionGradeDetailID", Integer.MinValue)
		_employeePromotionGradeID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "EmployeePromotionGradeID", Integer.MinValue)
		_trainingQualificationID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TrainingQualificationID", Integer.MinValue)
		_note = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Note", String.Empty)

	End Sub

	Public Sub New(source As EmployeePromotionGradeDetail)

		' Goes through the setters, so only values that differ from the new object's defaults (0
		' or Nothing) raise OnPropertyChanged. A source of Nothing throws NullReferenceException
		' on this line.
		EmployeePromotionGradeDetailID = source.EmployeePromotionGradeDetailID
		EmployeePromotionGradeID = source.EmployeePromotionGradeID
		TrainingQualificationID = source.TrainingQualificationID
		Note = source.Note

	End Sub

#End Region

#Region " Properties Region "
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _employeePromotionGradeDetailID As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _employeePromotionGradeID As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _trainingQualificationID As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _note As String

	Public Overridable Property EmployeePromotionGradeDetailID() As Integer
		Get
			Return _employeePromotionGradeDetailID
		End Get

		Set(value As Integer)
			' For an Integer, = Nothing compares with 0, so together the clauses mean "value
			' changed". From 0 to 5 takes the first clause, 5 to 7 the second and 5 to 0 the
			' third, while 5 to 5 stores nothing and raises no event.
			If _employeePromotionGradeDetailID = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso Not _employeePromotionGradeDetailID.Equals(value)) OrElse (value = Nothing AndAlso _employeePromotionGradeDetailID <> Nothing) Then
				_employeePromotionGradeDetailID = value
				' Clearing the cache makes the next Items read rebuild it with the new value.
				_items = Nothing
				OnPropertyChanged("EmployeePromotionGradeDetailID")
			End If
		End Set
	End Property

	Public Overridable Property EmployeePromotionGradeID() As Integer
		Get
			Return _employeePromotionGradeID
		End Get

		Set(value As Integer)
			If _employeePromotionGradeID = Nothing AndAlso value <> Nothing OrElse (value <> Nothing AndAlso Not _employeePromotionGradeID.Equals(value)) OrElse (value = Nothing AndAlso _employeePromotionGradeID <> Nothing) Then
				_employeePromotionGradeID = value
				_items = Nothing
				OnPropertyChanged("EmployeePromotionGradeID")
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

	Public Overridable Property Note() As String
		Get
			Return _note
		End Get

		Set(value As String)
			' AndAlso binds tighter than OrElse, and the first clause catches a Nothing old value
			' before _note.Equals is reached, so Equals is never called on Nothing.
			If _note Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _note.Equals(value)) OrElse (value Is Nothing AndAlso _note IsNot Nothing) Then
				_note = value
				_items = Nothing
				OnPropertyChanged("Note")
			End If
		End Set
	End Property
#End Region

#Region " Items Member "
	Private _items As Dictionary(Of String, Object)
	<System.Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Built on demand with one entry per property, keyed by the property name. Callers get
			' the cached dictionary itself, so any edits to it persist until a setter clears it.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("EmployeePromotionGradeDetailID", _employeePromotionGradeDetailID)
				_items.Add("EmployeePromotionGradeID", _employeePromotionGradeID)
				_items.Add("TrainingQualificationID", _trainingQualificationID)
				_items.Add("Note", _note)
			End If
			Return _items
		End Get
	End Property
#End Region

#Region " Empty Member "
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As EmployeePromotionGradeDetail
	''' <summary>
	''' Built once on first read and then returned to every caller, so a change made through its
	''' setters is seen by all of them.
	''' </summary>
	Public Shared ReadOnly Property Empty() As EmployeePromotionGradeDetail
		Get
			If _empty Is Nothing Then
				Dim emptyInstance As New EmployeePromotionGradeDetail()
				With emptyInstance
					.EmployeePromotionGradeDetailID = Integer.MinValue
					.EmployeePromotionGradeID = Integer.MinValue
					.TrainingQualificationID = Integer.MinValue
					.Note = String.Empty
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property
#End Region

#Region " PropertyInformation Method "
	''' <summary>
	''' Type.GetProperty finds each property by its name string and returns Nothing for an unknown
	''' name, so a renamed property needs the same change here. The order of the Add calls sets the
	''' column order.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection

		Dim list As New PropertyInfoCollection()
		With GetType(EmployeePromotionGradeDetail)
			list.Add(.GetProperty("EmployeePromotionGradeDetailID"))
			list.Add(.GetProperty("EmployeePromotionGradeID"))
			list.Add(.GetProperty("TrainingQualificationID"))
			list.Add(.GetProperty("Note"))
		End With

		Return list

	End Function
#End Region

#Region " ReaderPropertyInformation Method "
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

		Return PropertyInformation()

	End Function
#End Region

End Class
