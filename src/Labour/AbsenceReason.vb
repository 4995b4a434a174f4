' Represents one absence reason record as an entity that can be loaded from a data reader row, a
' dictionary or another instance, and read back as a name-to-value dictionary through Items. Each
' property setter stores a new value only when it differs from the current one, then clears the
' cached Items dictionary and raises OnPropertyChanged, so Items is rebuilt from the fields on its
' next read. PropertyInformation lists the same seven property names in the same order as Items,
' the form list classes in this namespace pass to MxBusinessObjectDataReader. Empty holds one
' shared instance whose ID and LaborVersionType are Integer.MinValue.
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Data
Imports RENVATEC.Utilities

Namespace Labour
	<Serializable()> _
	Public Class AbsenceReason
		Inherits EntityBase

#Region "#AbsenceReasonID Property"
		<System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
		Private _absenceReasonID As Integer
		Public Overridable Property AbsenceReasonID As Integer
			Get
				Return _absenceReasonID
			End Get
			Set
				' Integer is a value type, so CObj boxes it and the boxed value is never Nothing;
				' the first and third clauses are therefore always False and the test reduces to
				' Not _absenceReasonID.Equals(Value). Assigning 5 when the field already holds 5
				' changes nothing and raises no event.
				If (CObj(_absenceReasonID) Is Nothing AndAlso Not (CObj(Value) Is Nothing)) OrElse _
						((Not (CObj(Value) Is Nothing)) AndAlso (Not _absenceReasonID.Equals(Value))) OrElse _
						((CObj(Value) Is Nothing) AndAlso (Not CObj(_absenceReasonID) Is Nothing)) Then
					_absenceReasonID = Value
					' Clearing the cache keeps Items in step with the fields; without it Items
					' would keep returning the values captured before this change.
					_items = Nothing
					OnPropertyChanged("AbsenceReasonID")
				End If
			End Set
		End Property

#End Region

#Region "#AbsenceReason Property"
		<System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
		Private _absenceReason As String
		Public Overridable Property AbsenceReason As String
			Get
				Return _absenceReason
			End Get
			Set
				' The three clauses cover Nothing to a value, a value to a different value, and a
				' value to Nothing. OrElse and AndAlso short-circuit, so _absenceReason.Equals is
				' reached only when both the field and Value are not Nothing. The comparison is
				' ordinal and case-sensitive, so changing "Sick" to "sick" counts as a change.
				If (_absenceReason Is Nothing AndAlso Not (Value Is Nothing)) OrElse _
						((Not (Value Is Nothing)) AndAlso (Not _absenceReason.Equals(Value))) OrElse _
						((Value Is Nothing) AndAlso (Not _absenceReason Is Nothing)) Then
					_absenceReason = Value
					_items = Nothing
					OnPropertyChanged("AbsenceReason")
				End If
			End Set
		End Property

#End Region

#Region "#ExportCode Property"
		<System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
		Private _exportCode As String
		Public Overridable Property ExportCode As String
			Get
				Return _exportCode
			End Get
			Set
				' Same change test as AbsenceReason; an empty string and Nothing count as
				' different values, so setting String.Empty over Nothing raises a change.
				If (_exportCode Is Nothing AndAlso Not (Value Is Nothing)) OrElse _
						((Not (Value Is Nothing)) AndAlso (Not _exportCode.Equals(Value))) OrElse _
						((Value Is Nothing) AndAlso (Not _exportCode Is Nothing)) Then
					_exportCode = Value
					_items = Nothing
					OnPropertyChanged("ExportCode")
				End If
			End Set
		End Property

#End Region

#Region "#IsPaid Property"
		<System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
		Private _isPaid As Boolean
		Public Overridable Property IsPaid As Boolean
			Get
				Return _isPaid
			End Get
			Set
				' As with AbsenceReasonID, only the Equals clause can be True for this Boolean, so
				' only a flip between True and False is stored.
				If (CObj(_isPaid) Is Nothing AndAlso Not (CObj(Value) Is Nothing)) OrElse _
						((Not (CObj(Value) Is Nothing)) AndAlso (Not _isPaid.Equals(Value))) OrElse _
						((CObj(Value) Is Nothing) AndAlso (Not CObj(_isPaid) Is Nothing)) Then
					_isPaid = Value
					_items = Nothing
					OnPropertyChanged("IsPaid")
				End If
			End Set
		End Property

#End Region

#Region "#DisplayInScheduler Property"
		<System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
		Private _displayInScheduler As Boolean
		Public Overridable Property DisplayInScheduler As Boolean
			Get
				Return _displayInScheduler
			End Get
			Set
				If (CObj(_displayInScheduler) Is Nothing AndAlso Not (CObj(Value) Is Nothing)) OrElse _
						((Not (CObj(Value) Is Nothing)) AndAlso (Not _displayInScheduler.Equals(Value))) OrElse _
						((CObj(Value) Is Nothing) AndAlso (Not CObj(_displayInScheduler) Is Nothing)) Then
					_displayInScheduler = Value
					_items = Nothing
					OnPropertyChanged("DisplayInScheduler")
				End If
			End Set
		End Property

#End Region

#Region "#AbsenceReasonType Property"
		<System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
		Private _absenceReasonType As Integer?
		Public Overridable Property AbsenceReasonType As Integer?
			Get
				Return _absenceReasonType
			End Get
			Set
				' For this nullable field the test is written without CObj. It fires when the
				' field goes from Nothing to a value, or when a field that has a value differs
				' from Value, including Value being Nothing, since Nullable.Equals returns False
				' comparing a value with Nothing. Nothing to Nothing raises no event.
				If _absenceReasonType Is Nothing AndAlso Not Value Is Nothing OrElse _
						Not _absenceReasonType Is Nothing AndAlso Not _absenceReasonType.Equals(Value) Then
					_absenceReasonType = Value
					_items = Nothing
					OnPropertyChanged("AbsenceReasonType")
				End If
			End Set
		End Property

#End Region

#Region "#LaborVersionType Property"
		<System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
		Private _laborVersionType As Integer
		Public Overridable Property LaborVersionType As Integer
			Get
				Return _laborVersionType
			End Get
			Set
				' Uses the same boxed Integer test as AbsenceReasonID.
				If (CObj(_laborVersionType) Is Nothing AndAlso Not (CObj(Value) Is Nothing)) OrElse _
						((Not (CObj(Value) Is Nothing)) AndAlso (Not _laborVersionType.Equals(Value))) OrElse _
						((CObj(Value) Is Nothing) AndAlso (Not CObj(_laborVersionType) Is Nothing)) Then
					_laborVersionType = Value
					_items = Nothing
					OnPropertyChanged("LaborVersionType")
				End If
			End Set
		End Property

#End Region

#Region "#####  Constructor  #####"
		'''	<summary>
		'''	Overloaded. Initializes a new instance of the <see cref="AbsenceReason" /> class.
		'''	</summary>
		Public Sub New()
			MyBase.New()
		End Sub

		'''	<summary>
		'''	Overloaded. Initializes a new instance of the <see cref="AbsenceReason" /> class.
		'''	</summary>
		Public Sub New(ByVal absenceReasonID As Integer, _
 ByVal absenceReason As String, _
 ByVal exportCode As String, _
 ByVal isPaid As Boolean, _
 ByVal displayInScheduler As Boolean, _
 ByVal absenceReasonType As Integer?, _
 ByVal laborVersionType As Integer)
			' Assigns the fields directly rather than through the setters, so no OnPropertyChanged
			' is raised while constructing.
			MyBase.New()
			_absenceReasonID = absenceReasonID
			_absenceReason = absenceReason
			_exportCode = exportCode
			_isPaid = isPaid
			_displayInScheduler = displayInScheduler
			_absenceReasonType = absenceReasonType
			_laborVersionType = laborVersionType
		End Sub

		'''	<summary>
		'''	Overloaded. Initializes a new instance of the <see cref="AbsenceReason" /> class.
		'''	</summary>
		'''	<param name="reader">An System.Data.IDataReader object.</param>
		Public Sub New(ByVal reader As IDataReader)
			Me.New(reader, True)
		End Sub

		'''	<summary>
		'''	Overloaded. Initializes a new instance of the <see cref="AbsenceReason" /> class.
		'''	</summary>
		'''	<param name="reader">An System.Data.IDataReader object.</param>
		'''	<param name="closeAfterRead">
		'''	True to close the reader after reading, false to leave open.
		'''	</param>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			MyBase.New()
			' Reads only the row the reader is already positioned on, so the caller must have
			' called Read. The last argument is the fallback passed to DataHelper:
			' Integer.MinValue for the integer fields, matching Empty, and Nothing for strings,
			' unlike the String.Empty used by the dictionary constructor.
			_absenceReasonID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "AbsenceReasonID", Integer.MinValue)
			_absenceReason = DataHelper.TryGetValueFromReader(Of String)(reader, "AbsenceReason", Nothing)
			_exportCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ExportCode", Nothing)
			_isPaid = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsPaid", False)
			_displayInScheduler = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "DisplayInScheduler", False)
			_absenceReasonType = DataHelper.TryGetValueFromReader(Of Integer?)(reader, "AbsenceReasonType", Nothing)
			_laborVersionType = DataHelper.TryGetValueFromReader(Of Integer)(reader, "LaborVersionType", Integer.MinValue)
			' Callers that loop over many rows pass False so the reader stays open for the next
			' Read; the one-argument constructor passes True.
			If closeAfterRead Then
				reader.Close()
			End If
		End Sub

		'''	<summary>
		'''	Overloaded. Initializes a new instance of the <see cref="AbsenceReason" /> class.
		'''	</summary>
		'''	<param name="dictionary">An System.Collections.IDictionary object.</param>
		Public Sub New(ByVal dictionary As IDictionary)
			MyBase.New()
			' Uses the same key names that Items builds, and String.Empty rather than Nothing as
			' the string fallback.
			_absenceReasonID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "AbsenceReasonID", Integer.MinValue)
			_absenceReason = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AbsenceReason", String.Empty)
			_exportCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ExportCode", String.Empty)
			_isPaid = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsPaid", False)
			_displayInScheduler = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "DisplayInScheduler", False)
			_absenceReasonType = DataHelper.TryGetValueFromDictionary(Of Integer?)(dictionary, "AbsenceReasonType", Nothing)
			_laborVersionType = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "LaborVersionType", Integer.MinValue)
		End Sub

		'''	<summary>
		'''	Overloaded. Initializes a new instance of the <see cref="AbsenceReason" /> class.
		'''	</summary>
		'''	<param name="source">
		'''	A populated instance of <see cref="AbsenceReason" />.
		'''	</param>
		Public Sub New(ByVal source As AbsenceReason)
			MyBase.New()
			' Unlike the other constructors, this one goes through the property setters. Each
			' value that differs from a new instance's defaults (0, Nothing, False) therefore
			' raises OnPropertyChanged, and a Nothing source throws NullReferenceException here.
			AbsenceReasonID = source.AbsenceReasonID
			AbsenceReason = source.AbsenceReason
			ExportCode = source.ExportCode
			IsPaid = source.IsPaid
			DisplayInScheduler = source.DisplayInScheduler
			AbsenceReasonType = source.AbsenceReasonType
			LaborVersionType = source.LaborVersionType
		End Sub

#End Region

#Region "#####  Items Property  #####"
		''' <summary>
		''' Cached snapshot of the field values; Nothing means it must be rebuilt, and every setter
		''' resets it.
		''' </summary>
		Private _items As Dictionary(Of String, Object)
		<XmlIgnore()> _
		Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
			Get
				' Built lazily and then reused, so callers get the same dictionary object until a
				' property changes; editing that dictionary does not write back to the fields.
				If _items Is Nothing Then
					_items = New Dictionary(Of String, Object)
					_items.Add("AbsenceReasonID", _absenceReasonID)
					_items.Add("AbsenceReason", _absenceReason)
					_items.Add("ExportCode", _exportCode)
					_items.Add("IsPaid", _isPaid)
					_items.Add("DisplayInScheduler", _displayInScheduler)
					' A Nullable with no value boxes to Nothing, so an unset AbsenceReasonType
					' appears as Nothing in the dictionary.
					_items.Add("AbsenceReasonType", _absenceReasonType)
					_items.Add("LaborVersionType", _laborVersionType)
				End If
				Return _items
			End Get
		End Property

#End Region

		<System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
		Private Shared _empty As AbsenceReason
		''' <summary>
		''' Built once on first access and then shared by every caller; Integer.MinValue marks the
		''' unset ID, the same fallback the reader and dictionary constructors pass.
		''' </summary>
		Public Shared ReadOnly Property Empty() As AbsenceReason
			Get
				If _empty Is Nothing Then
					Dim emptyInstance As New AbsenceReason()
					With emptyInstance
						.AbsenceReasonID = Integer.MinValue
						.AbsenceReason = String.Empty
						.ExportCode = String.Empty
						.IsPaid = False
						.DisplayInScheduler = False
						.AbsenceReasonType = Nothing
						.LaborVersionType = Integer.MinValue
					End With
					_empty = emptyInstance
				End If
				Return _empty
			End Get
		End Property

#Region "#####  Shared Methods  #####"

		''' <summary>
		''' The order here matches the Items keys. GetProperty returns Nothing for a name that no
		''' longer matches a property, so renaming a property means updating its string here, in
		''' Items and in the loaders.
		''' </summary>
		Public Shared Function PropertyInformation() As PropertyInfoCollection
			Dim info As New PropertyInfoCollection()
			Dim entityType As Type = GetType(AbsenceReason)
			info.Add(entityType.GetProperty("AbsenceReasonID"))
			info.Add(entityType.GetProperty("AbsenceReason"))
			info.Add(entityType.GetProperty("ExportCode"))
			info.Add(entityType.GetProperty("IsPaid"))
			info.Add(entityType.GetProperty("DisplayInScheduler"))
			info.Add(entityType.GetProperty("AbsenceReasonType"))
			info.Add(entityType.GetProperty("LaborVersionType"))
			Return info
		End Function

		''' <summary>
		''' Returns the same list as PropertyInformation; a new collection is built on every call.
		''' </summary>
		Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
			Return PropertyInformation()
		End Function

#End Region

#Region "#####  Interface Properties  #####"

		''' <summary>
		''' Exposes AbsenceReasonID as the key, so Empty reports Integer.MinValue.
		''' </summary>
		Public Overridable ReadOnly Property Key As Integer
			Get
				Return AbsenceReasonID
			End Get
		End Property

#End Region

	End Class

End Namespace
