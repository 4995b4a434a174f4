' Holds one promotion grade with an ID, code, name, level and time held, and mirrors these fields
' in a cached Items dictionary for EntityBase. Setters act only on a real change: they clear the
' cache and raise OnPropertyChanged. Constructors write fields directly without notifications,
' except the copy constructor, which goes through the setters. PropertyInformation lists the five
' properties by reflection so list classes can wrap this type in a reader.
Imports System.Data

Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

<Serializable()> _
Public Class EmployeePromotionGrade
	Inherits EntityBase

	Public Sub New()

	End Sub

	Public Sub New(employeePromotionGradeID As Integer, gradeCode As String, name As String, level As Integer, timeHeld As Integer)
		_employeePromotionGradeID = employeePromotionGradeID
		_gradeCode = gradeCode
		_name = name
		_level = level
		_timeHeld = timeHeld
	End Sub

 	Public Overridable Property EmployeePromotionGradeID As Integer
		Get
			Return _employeePromotionGradeID
		End Get
		Set(ByVal value As Integer)
			If _employeePromotionGradeID <> value Then
				_employeePromotionGradeID = value
				_items = Nothing
				OnPropertyChanged("EmployeePromotionGradeID")
			End If
		End Set
	End Property : Private _employeePromotionGradeID As Integer

 	Public Overridable Property GradeCode As String
		Get
			Return _gradeCode
		End Get
		Set(ByVal value As String)
			' Null-aware change test: Nothing to "G1", "G1" to "G2" and "G2" to Nothing all count
			' as changes, while "G2" to "G2" and Nothing to Nothing do not. The first clause
			' short-circuits, so Equals is never called on Nothing.
			If (_gradeCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _gradeCode.Equals(value)) OrElse (value Is Nothing AndAlso _gradeCode IsNot Nothing) Then
				_gradeCode = value
				_items = Nothing
				OnPropertyChanged("GradeCode")
			End If
		End Set
	End Property : Private _gradeCode As String

 	Public Overridable Property Name As String
		Get
			Return _name
		End Get
		Set(ByVal value As String)
			If (_name Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _name.Equals(value)) OrElse (value Is Nothing AndAlso _name IsNot Nothing) Then
				_name = value
				_items = Nothing
				OnPropertyChanged("Name")
			End If
		End Set
	End Property : Private _name As String

 	Public Overridable Property Level As Integer
		Get
			Return _level
		End Get
		Set(ByVal value As Integer)
			If _level <> value Then
				_level = value
				_items = Nothing
				OnPropertyChanged("Level")
			End If
		End Set
	End Property : Private _level As Integer

 	Public Overridable Property TimeHeld As Integer
		Get
			Return _timeHeld
		End Get
		Set(ByVal value As Integer)
			If _timeHeld <> value Then
				_timeHeld = value
				_items = Nothing
				OnPropertyChanged("TimeHeld")
			End If
		End Set
	End Property : Private _timeHeld As Integer

#Region "Constructors"

	Public Sub New(reader As IDataReader)
		Me.New(reader, True)
	End Sub
	''' <summary>
	''' Reads only the current row. When closeAfterRead is True, the reader is closed afterwards and
	''' no further rows can be read from it.
	''' </summary>
	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
		MyBase.New()
		_employeePromotionGradeID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "EmployeePromotionGradeID", Integer.MinValue)
		_gradeCode = DataHelper.TryGetValueFromReader(Of String)(reader, "GradeCode", Nothing)
		_name = DataHelper.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
		_level = DataHelper.TryGetValueFromReader(Of Integer)(reader, "Level", Integer.MinValue)
		_timeHeld = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TimeHeld", Integer.MinValue)
		If closeAfterRead Then
			reader.Close()
		End If
	End Sub
	''' <summary>
	''' The text fields fall back to String.Empty here, not to Nothing as in the reader constructor.
	''' </summary>
	Public Sub New(dictionary As IDictionary)
		MyBase.New()
		_employeePromotionGradeID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "EmployeePromotionGradeID", Integer.MinValue)
		_gradeCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "GradeCode", String.Empty)
		_name = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
		_level = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Level", Integer.MinValue)
		_timeHeld = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TimeHeld", Integer.MinValue)
	End Sub

	''' <summary>
	''' Copies through the setters, so each value that differs from the field's default raises
	''' OnPropertyChanged on the new object. Values equal to the defaults, such as an ID of 0 or a
	''' Nothing name, raise nothing. A Nothing source throws on the first property read.
	''' </summary>
	Public Sub New(source As EmployeePromotionGrade)

		EmployeePromotionGradeID = source.EmployeePromotionGradeID
		GradeCode = source.GradeCode
		Name = source.Name
		Level = source.Level
		TimeHeld = source.TimeHeld

	End Sub

#End Region

	<System.Xml.Serialization.XmlIgnore()> _
	 Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of String, Object)
		Get
			' _items is Nothing after construction and after any setter call that changes a value,
			' so the next read rebuilds it.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("EmployeePromotionGradeID", _employeePromotionGradeID)
				_items.Add("GradeCode", _gradeCode)
				_items.Add("Name", _name)
				_items.Add("Level", _level)
				_items.Add("TimeHeld", _timeHeld)
			End If
			Return _items
		End Get
	End Property : Private _items As System.Collections.Generic.Dictionary(Of String, Object)

	Public Shared ReadOnly Property [Empty] As EmployeePromotionGrade
		Get
			' A shared instance, created once and filled through the setters. On the fresh object
			' every assignment differs from the default, including Nothing to String.Empty, so
			' each of the five assignments raises OnPropertyChanged.
			If _empty Is Nothing Then
				Dim emptyInstance As New EmployeePromotionGrade
				With emptyInstance
					.EmployeePromotionGradeID = Integer.MinValue
					.GradeCode = String.Empty
					.Name = String.Empty
					.Level = Integer.MinValue
					.TimeHeld = Integer.MinValue
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get

	End Property : Private Shared _empty As EmployeePromotionGrade

#Region "PropertyInformation"

	''' <summary>
	''' This array holds meta data for each property in the class.  Attributes can be defined here.
	''' </summary>
	Shared Shadows Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		' Names must match the public properties exactly, since GetProperty returns Nothing for an
		' unknown name.
		Dim info As New PropertyInfoCollection()
		Dim t As Type = GetType(EmployeePromotionGrade)
		info.Add(t.GetProperty("EmployeePromotionGradeID"))
		info.Add(t.GetProperty("GradeCode"))
		info.Add(t.GetProperty("Name"))
		info.Add(t.GetProperty("Level"))
		info.Add(t.GetProperty("TimeHeld"))
		Return info
	End Function

	Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		' EmployeePromotionGradeList.CreateReader uses this list to build its data reader.
		Return PropertyInformation()
	End Function

#End Region

End Class
