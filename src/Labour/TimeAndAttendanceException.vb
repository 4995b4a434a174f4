' Carries one time-and-attendance exception as a ValidationResult: an entity name and ID, the
' employee, an optional shift window, and a reason with details. Instances are filled from a
' reader row, a dictionary or constructor arguments. Items exposes the fields as a cached
' name-to-value dictionary that every setter discards. Unlike AbsenceReason, the setters store the
' value unconditionally and raise no change notification. PropertyInformation lists the same eight
' names in the Items order.
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Data
Imports RENVATEC.Utilities

Namespace Labour

	<Serializable()> _
Public Class TimeAndAttendanceException
	Inherits ValidationResult


#Region "#Entity Property"
	<System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
	Private _entity As String
	Public Overridable Property Entity As String
		Get
			Return _entity
		End Get
		Set
			' Stores the value without comparing it to the current one and clears the Items cache
			' every time; this setter raises no property-changed event.
			_entity = Value
			_items = Nothing
		End Set
	End Property

#End Region


#Region "#EntityID Property"
	<System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
	Private _entityID As Long
	Public Overridable Property EntityID As Long
		Get
			Return _entityID
		End Get
		Set
			' EntityID is a Long, and Long.MinValue is what the reader, dictionary and Empty paths
			' use when it is unset.
			_entityID = Value
			_items = Nothing
		End Set
	End Property

#End Region


#Region "#EmployeeName Property"
	<System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
	Private _employeeName As String
	Public Overridable Property EmployeeName As String
		Get
			Return _employeeName
		End Get
		Set
			_employeeName = Value
			_items = Nothing
		End Set
	End Property

#End Region


#Region "#EmployeeNumber Property"
	<System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
	Private _employeeNumber As String
	Public Overridable Property EmployeeNumber As String
		Get
			Return _employeeNumber
		End Get
		Set
			_employeeNumber = Value
			_items = Nothing
		End Set
	End Property

#End Region


#Region "#ShiftStart Property"
	<System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
	Private _shiftStart As System.Nullable(Of Date)
	''' <summary>
	''' Nullable so a shift with no known start keeps Nothing rather than a placeholder date; a
	''' Nothing here boxes to Nothing in Items.
	''' </summary>
	Public Overridable Property ShiftStart As System.Nullable(Of Date)
		Get
			Return _shiftStart
		End Get
		Set
			_shiftStart = Value
			_items = Nothing
		End Set
	End Property

#End Region


#Region "#ShiftEnd Property"
	<System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
	Private _shiftEnd As System.Nullable(Of Date)
	Public Overridable Property ShiftEnd As System.Nullable(Of Date)
		Get
			Return _shiftEnd
		End Get
		Set
			_shiftEnd = Value
			_items = Nothing
		End Set
	End Property

#End Region


#Region "#Reason Property"
	<System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
	Private _reason As String
	Public Overridable Property Reason As String
		Get
			Return _reason
		End Get
		Set
			_reason = Value
			_items = Nothing
		End Set
	End Property

#End Region


#Region "#Details Property"
	<System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
	Private _details As String
	Public Overridable Property Details As String
		Get
			Return _details
		End Get
		Set
			_details = Value
			_items = Nothing
		End Set
	End Property

#End Region


#Region "#####  Constructor  #####"
	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal entity As String, _
		   ByVal entityID As Long, _
		   ByVal employeeName As String, _
		   ByVal employeeNumber As String, _
		   ByVal shiftStart As Nullable(Of Date), _
		   ByVal shiftEnd As Nullable(Of Date), _
		   ByVal reason As String, _
		   ByVal details As String)
		' Assigns the fields directly, and the shift bounds are stored as given, with no check
		' that the start precedes the end.
		MyBase.New()
		_entity = entity
		_entityID = entityID
		_employeeName = employeeName
		_employeeNumber = employeeNumber
		_shiftStart = shiftStart
		_shiftEnd = shiftEnd
		_reason = reason
		_details = details
	End Sub

	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		MyBase.New()
		' Reads the current row through MxDataUtility rather than the DataHelper used by
		' AbsenceReason, so the caller must have called Read. Long.MinValue is the fallback for
		' EntityID, and Nothing the fallback for the strings and dates.
		_entity = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
		_entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
		_employeeName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EmployeeName", Nothing)
		_employeeNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EmployeeNumber", Nothing)
		_shiftStart = MxDataUtility.TryGetValueFromReader(Of Nullable(Of Date))(reader, "ShiftStart", Nothing)
		_shiftEnd = MxDataUtility.TryGetValueFromReader(Of Nullable(Of Date))(reader, "ShiftEnd", Nothing)
		_reason = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Reason", Nothing)
		_details = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Details", Nothing)
		' closeAfterRead is Optional and defaults to True, so a caller looping over rows has to
		' pass False explicitly.
		If closeAfterRead Then
			reader.Close()
		End If
	End Sub

	Public Sub New(ByVal dictionary As IDictionary)
		MyBase.New()
		' Strings fall back to String.Empty here but to Nothing in the reader constructor, so code
		' that tests for Nothing sees different results depending on which constructor built the
		' object.
		_entity = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
		_entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
		_employeeName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EmployeeName", String.Empty)
		_employeeNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EmployeeNumber", String.Empty)
		_shiftStart = MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of Date))(dictionary, "ShiftStart", Nothing)
		_shiftEnd = MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of Date))(dictionary, "ShiftEnd", Nothing)
		_reason = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Reason", String.Empty)
		_details = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Details", String.Empty)
	End Sub

#End Region

#Region "#####  Items Property  #####"
	''' <summary>
	''' Snapshot rebuilt on the first read after any setter runs.
	''' </summary>
	Private _items As Dictionary(Of String, Object)
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
		Get
			' Keys must stay distinct, because Dictionary.Add throws ArgumentException on a
			' duplicate key.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("Entity", _entity)
				_items.Add("EntityID", _entityID)
				_items.Add("EmployeeName", _employeeName)
				_items.Add("EmployeeNumber", _employeeNumber)
				_items.Add("ShiftStart", _shiftStart)
				_items.Add("ShiftEnd", _shiftEnd)
				_items.Add("Reason", _reason)
				_items.Add("Details", _details)
			End If
			Return _items
		End Get
	End Property

#End Region

	<System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
	Private Shared _empty As TimeAndAttendanceException
	Public Shared ReadOnly Property Empty() As TimeAndAttendanceException
		Get
			' Created on first access and then shared. Because the setters raise no events,
			' building it through them has no side effect beyond clearing _items.
			If _empty Is Nothing Then
				Dim emptyInstance As New TimeAndAttendanceException()
				With emptyInstance
					.Entity = String.Empty
					.EntityID = Long.MinValue
					.EmployeeName = String.Empty
					.EmployeeNumber = String.Empty
					.ShiftStart = Nothing
					.ShiftEnd = Nothing
					.Reason = String.Empty
					.Details = String.Empty
				End With
				_empty = emptyInstance
			End If

			Return _empty
		End Get
	End Property

#Region "#####  Shared Methods  #####"

	''' <summary>
	''' Names must match the property names exactly; otherwise GetProperty returns Nothing and that
	''' Nothing is added to the collection.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim info As New PropertyInfoCollection()
		Dim entityType As Type = GetType(TimeAndAttendanceException)
		info.Add(entityType.GetProperty("Entity"))
		info.Add(entityType.GetProperty("EntityID"))
		info.Add(entityType.GetProperty("EmployeeName"))
		info.Add(entityType.GetProperty("EmployeeNumber"))
		info.Add(entityType.GetProperty("ShiftStart"))
		info.Add(entityType.GetProperty("ShiftEnd"))
		info.Add(entityType.GetProperty("Reason"))
		info.Add(entityType.GetProperty("Details"))
		Return info
	End Function

	''' <summary>
	''' Same list as PropertyInformation, built fresh on each call.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()
	End Function

#End Region

End Class

End Namespace
