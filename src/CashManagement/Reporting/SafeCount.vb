' Holds one row of a cash count report: a count type, nine Decimal amounts and two name strings.
' Fields come from constructor arguments, the current row of an IDataReader, or an IDictionary,
' with Decimal.MinValue used when an amount is missing. The class stores amounts as supplied and
' derives none of them. Setters store a value only when it differs, clear the cached Items
' dictionary and raise OnPropertyChanged, so Items is rebuilt from the current fields on its next
' read. PropertyInformation names the same twelve properties that SafeCountList.CreateReader
' exposes.
Imports System.Data
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Collections.Generic
Imports System.Xml.Serialization

Namespace CashManagement.Reporting
	''' <summary>
	''' Serializable entity derived from EntityBase. CashOverShort, ExpectedCount, ActualCount and
	''' Movement are independent stored values, and nothing here keeps them consistent with each
	''' other.
	''' </summary>
	<Serializable()> Public Class SafeCount
		Inherits EntityBase

		''' <summary>
		''' Hidden from the debugger. Constructors assign these fields directly, so no change events
		''' fire while an instance is built.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _countType As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cashOverShort As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastClosing As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tillTopup As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tillSkim As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _notesBanking As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _changeReceived As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _expectedCount As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _actualCount As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _movement As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _shiftRunner As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _witness As String

#Region " Constructors "


		''' <summary>
		''' Leaves the amounts at 0D and the strings at Nothing, unlike Empty, where the amounts are
		''' Decimal.MinValue and the strings are String.Empty. XmlSerializer needs this public
		''' parameterless constructor.
		''' </summary>
		Public Sub New()
		End Sub


		''' <summary>
		''' Stores the twelve arguments as given; no amount is computed from or checked against
		''' another.
		''' </summary>
		Public Sub New( ByVal countType As String, ByVal cashOverShort As Decimal, ByVal lastClosing As Decimal, ByVal tillTopup As Decimal, ByVal tillSkim As Decimal, ByVal notesBanking As Decimal, ByVal changeReceived As Decimal, ByVal expectedCount As Decimal, ByVal actualCount As Decimal, ByVal movement As Decimal, ByVal shiftRunner As String, ByVal witness As String )
			_countType = countType
			_cashOverShort = cashOverShort
			_lastClosing = lastClosing
			_tillTopup = tillTopup
			_tillSkim = tillSkim
			_notesBanking = notesBanking
			_changeReceived = changeReceived
			_expectedCount = expectedCount
			_actualCount = actualCount
			_movement = movement
			_shiftRunner = shiftRunner
			_witness = witness
		End Sub


		''' <summary>
		''' Single-row form: it maps the current row and then closes the reader.
		''' </summary>
		Public Sub New (ByVal reader As IDataReader)
			Me.New (reader, True)
		End Sub


		''' <summary>
		''' Maps the row the reader is already on and never calls Read itself. A missing amount
		''' falls back to Decimal.MinValue (-79228162514264337593543950335), and a missing string
		''' falls back to Nothing.
		''' </summary>
		Public Sub New (ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			_countType = DataHelper.TryGetValueFromReader (reader, "CountType", CType(Nothing, String))
			_cashOverShort = DataHelper.TryGetValueFromReader (reader, "CashOverShort", Decimal.MinValue)
			_lastClosing = DataHelper.TryGetValueFromReader (reader, "LastClosing", Decimal.MinValue)
			_tillTopup = DataHelper.TryGetValueFromReader (reader, "TillTopup", Decimal.MinValue)
			_tillSkim = DataHelper.TryGetValueFromReader (reader, "TillSkim", Decimal.MinValue)
			_notesBanking = DataHelper.TryGetValueFromReader (reader, "NotesBanking", Decimal.MinValue)
			_changeReceived = DataHelper.TryGetValueFromReader (reader, "ChangeReceived", Decimal.MinValue)
			_expectedCount = DataHelper.TryGetValueFromReader (reader, "ExpectedCount", Decimal.MinValue)
			_actualCount = DataHelper.TryGetValueFromReader (reader, "ActualCount", Decimal.MinValue)
			_movement = DataHelper.TryGetValueFromReader (reader, "Movement", Decimal.MinValue)
			_shiftRunner = DataHelper.TryGetValueFromReader (reader, "ShiftRunner", CType(Nothing, String))
			_witness = DataHelper.TryGetValueFromReader (reader, "Witness", CType(Nothing, String))
			' The list constructor passes False here so the reader stays open for later rows.
			If closeAfterRead Then reader.Close()
		End Sub


		''' <summary>
		''' Same mapping from a dictionary, except that the three strings fall back to String.Empty
		''' instead of Nothing, which matches Empty.
		''' </summary>
		Public Sub New (ByVal dictionary As IDictionary)
			_countType = DataHelper.TryGetValueFromDictionary (dictionary, "CountType", String.Empty)
			_cashOverShort = DataHelper.TryGetValueFromDictionary (dictionary, "CashOverShort", Decimal.MinValue)
			_lastClosing = DataHelper.TryGetValueFromDictionary (dictionary, "LastClosing", Decimal.MinValue)
			_tillTopup = DataHelper.TryGetValueFromDictionary (dictionary, "TillTopup", Decimal.MinValue)
			_tillSkim = DataHelper.TryGetValueFromDictionary (dictionary, "TillSkim", Decimal.MinValue)
			_notesBanking = DataHelper.TryGetValueFromDictionary (dictionary, "NotesBanking", Decimal.MinValue)
			_changeReceived = DataHelper.TryGetValueFromDictionary (dictionary, "ChangeReceived", Decimal.MinValue)
			_expectedCount = DataHelper.TryGetValueFromDictionary (dictionary, "ExpectedCount", Decimal.MinValue)
			_actualCount = DataHelper.TryGetValueFromDictionary (dictionary, "ActualCount", Decimal.MinValue)
			_movement = DataHelper.TryGetValueFromDictionary (dictionary, "Movement", Decimal.MinValue)
			_shiftRunner = DataHelper.TryGetValueFromDictionary (dictionary, "ShiftRunner", String.Empty)
			_witness = DataHelper.TryGetValueFromDictionary (dictionary, "Witness", String.Empty)
		End Sub


#End Region

#Region "Properties"

		Public Overridable Property CountType() As String
			Get
				Return _countType
			End Get
			Set (ByVal value As String)
				' The comparison handles Nothing on both sides, and the clause order keeps
				' _countType.Equals from running on Nothing. "Daily" over "daily" counts as a
				' change because String.Equals is ordinal and case-sensitive.
				If _countType Is Nothing AndAlso Not value Is Nothing OrElse _
						Not value Is Nothing AndAlso Not _countType.Equals(value) OrElse _
						value Is Nothing AndAlso Not _countType Is Nothing Then
					_countType = value
					_items = Nothing
					OnPropertyChanged ("CountType")
				End If
			End Set
		End Property

		Public Overridable Property CashOverShort() As Decimal
			Get
				Return _cashOverShort
			End Get
			Set (ByVal value As Decimal)
				' A boxed Decimal is never Nothing, so only the Equals clause decides.
				' Decimal.Equals compares numeric value regardless of scale, so setting 1.00D over
				' 1.0D changes nothing and the stored 1.0D keeps its scale. The other Decimal
				' setters below work the same way.
				If CObj(_cashOverShort) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
						Not CObj(value) Is Nothing AndAlso Not _cashOverShort.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso Not CObj(_cashOverShort) Is Nothing Then
					_cashOverShort = value
					' Dropping the cache is needed because Items is built from the fields only
					' when it is Nothing.
					_items = Nothing
					OnPropertyChanged ("CashOverShort")
				End If
			End Set
		End Property

		Public Overridable Property LastClosing() As Decimal
			Get
				Return _lastClosing
			End Get
			Set (ByVal value As Decimal)
				If CObj(_lastClosing) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
						Not CObj(value) Is Nothing AndAlso Not _lastClosing.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso Not CObj(_lastClosing) Is Nothing Then
					_lastClosing = value
					_items = Nothing
					OnPropertyChanged ("LastClosing")
				End If
			End Set
		End Property

		Public Overridable Property TillTopup() As Decimal
			Get
				Return _tillTopup
			End Get
			Set (ByVal value As Decimal)
				If CObj(_tillTopup) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
						Not CObj(value) Is Nothing AndAlso Not _tillTopup.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso Not CObj(_tillTopup) Is Nothing Then
					_tillTopup = value
					_items = Nothing
					OnPropertyChanged ("TillTopup")
				End If
			End Set
		End Property

		Public Overridable Property TillSkim() As Decimal
			Get
				Return _tillSkim
			End Get
			Set (ByVal value As Decimal)
				If CObj(_tillSkim) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
						Not CObj(value) Is Nothing AndAlso Not _tillSkim.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso Not CObj(_tillSkim) Is Nothing Then
					_tillSkim = value
					_items = Nothing
					OnPropertyChanged ("TillSkim")
				End If
			End Set
		End Property

		Public Overridable Property NotesBanking() As Decimal
			Get
				Return _notesBanking
			End Get
			Set (ByVal value As Decimal)
				If CObj(_notesBanking) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
						Not CObj(value) Is Nothing AndAlso Not _notesBanking.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso Not CObj(_notesBanking) Is Nothing Then
					_notesBanking = value
					_items = Nothing
					OnPropertyChanged ("NotesBanking")
				End If
			End Set
		End Property

		Public Overridable Property ChangeReceived() As Decimal
			Get
				Return _changeReceived
			End Get
			Set (ByVal value As Decimal)
				If CObj(_changeReceived) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
						Not CObj(value) Is Nothing AndAlso Not _changeReceived.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso Not CObj(_changeReceived) Is Nothing Then
					_changeReceived = value
					_items = Nothing
					OnPropertyChanged ("ChangeReceived")
				End If
			End Set
		End Property

		Public Overridable Property ExpectedCount() As Decimal
			Get
				Return _expectedCount
			End Get
			Set (ByVal value As Decimal)
				If CObj(_expectedCount) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
						Not CObj(value) Is Nothing AndAlso Not _expectedCount.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso Not CObj(_expectedCount) Is Nothing Then
					_expectedCount = value
					_items = Nothing
					OnPropertyChanged ("ExpectedCount")
				End If
			End Set
		End Property

		Public Overridable Property ActualCount() As Decimal
			Get
				Return _actualCount
			End Get
			Set (ByVal value As Decimal)
				If CObj(_actualCount) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
						Not CObj(value) Is Nothing AndAlso Not _actualCount.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso Not CObj(_actualCount) Is Nothing Then
					_actualCount = value
					_items = Nothing
					OnPropertyChanged ("ActualCount")
				End If
			End Set
		End Property

		Public Overridable Property Movement() As Decimal
			Get
				Return _movement
			End Get
			Set (ByVal value As Decimal)
				If CObj(_movement) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
						Not CObj(value) Is Nothing AndAlso Not _movement.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso Not CObj(_movement) Is Nothing Then
					_movement = value
					_items = Nothing
					OnPropertyChanged ("Movement")
				End If
			End Set
		End Property

		''' <summary>
		''' Same string comparison as CountType; clearing the name to Nothing counts as a change
		''' through the third clause.
		''' </summary>
		Public Overridable Property ShiftRunner() As String
			Get
				Return _shiftRunner
			End Get
			Set (ByVal value As String)
				If _shiftRunner Is Nothing AndAlso Not value Is Nothing OrElse _
						Not value Is Nothing AndAlso Not _shiftRunner.Equals(value) OrElse _
						value Is Nothing AndAlso Not _shiftRunner Is Nothing Then
					_shiftRunner = value
					_items = Nothing
					OnPropertyChanged ("ShiftRunner")
				End If
			End Set
		End Property

		Public Overridable Property Witness() As String
			Get
				Return _witness
			End Get
			Set (ByVal value As String)
				If _witness Is Nothing AndAlso Not value Is Nothing OrElse _
						Not value Is Nothing AndAlso Not _witness.Equals(value) OrElse _
						value Is Nothing AndAlso Not _witness Is Nothing Then
					_witness = value
					_items = Nothing
					OnPropertyChanged ("Witness")
				End If
			End Set
		End Property


		''' <summary>
		''' Cached snapshot of the fields keyed by property name. Setters reset it to Nothing on
		''' change so the next read rebuilds it.
		''' </summary>
		Private _items As Dictionary (Of String, Object)

		<XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As Dictionary (Of String, Object)
			Get
				' Built once per change. Repeated reads return the same dictionary instance, and
				' Add never meets a duplicate key because the dictionary is new.
				If _items Is Nothing Then
					_items = New Dictionary (Of String, Object)
					_items.Add("CountType", _countType)
					_items.Add("CashOverShort", _cashOverShort)
					_items.Add("LastClosing", _lastClosing)
					_items.Add("TillTopup", _tillTopup)
					_items.Add("TillSkim", _tillSkim)
					_items.Add("NotesBanking", _notesBanking)
					_items.Add("ChangeReceived", _changeReceived)
					_items.Add("ExpectedCount", _expectedCount)
					_items.Add("ActualCount", _actualCount)
					_items.Add("Movement", _movement)
					_items.Add("ShiftRunner", _shiftRunner)
					_items.Add("Witness", _witness)
				End If
				Return _items
			End Get
		End Property

		''' <summary>
		''' One shared sentinel for every caller, created on first access; changes made through its
		''' setters are visible to all users.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As SafeCount

		Public Shared ReadOnly Property Empty() As SafeCount
			Get
				' Each assignment goes through a setter. CountType moving from Nothing to
				' String.Empty and each amount moving from 0D to Decimal.MinValue count as
				' changes, so OnPropertyChanged fires for each of them during creation.
				If _empty Is Nothing Then
					Dim emptyInstance As New SafeCount
					With emptyInstance
						.CountType = String.Empty
						.CashOverShort = Decimal.MinValue
						.LastClosing = Decimal.MinValue
						.TillTopup = Decimal.MinValue
						.TillSkim = Decimal.MinValue
						.NotesBanking = Decimal.MinValue
						.ChangeReceived = Decimal.MinValue
						.ExpectedCount = Decimal.MinValue
						.ActualCount = Decimal.MinValue
						.Movement = Decimal.MinValue
						.ShiftRunner = String.Empty
						.Witness = String.Empty
					End With
					_empty = emptyInstance
				End If
				Return _empty
			End Get
		End Property

		''' <summary>
		''' Returns a new collection on each call, with the properties looked up by name in a fixed
		''' order. GetProperty gives Nothing for a name that matches no public property, so these
		''' strings must track any rename.
		''' </summary>
		Public Shared Function PropertyInformation() As PropertyInfoCollection
			Dim propertyInfos As New PropertyInfoCollection
			With GetType (SafeCount)
				propertyInfos.Add(.GetProperty("CountType"))
				propertyInfos.Add(.GetProperty("CashOverShort"))
				propertyInfos.Add(.GetProperty("LastClosing"))
				propertyInfos.Add(.GetProperty("TillTopup"))
				propertyInfos.Add(.GetProperty("TillSkim"))
				propertyInfos.Add(.GetProperty("NotesBanking"))
				propertyInfos.Add(.GetProperty("ChangeReceived"))
				propertyInfos.Add(.GetProperty("ExpectedCount"))
				propertyInfos.Add(.GetProperty("ActualCount"))
				propertyInfos.Add(.GetProperty("Movement"))
				propertyInfos.Add(.GetProperty("ShiftRunner"))
				propertyInfos.Add(.GetProperty("Witness"))
			End With
			Return propertyInfos
		End Function

		''' <summary>
		''' Same set as PropertyInformation; SafeCountList.CreateReader passes it to its data
		''' reader.
		''' </summary>
		Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
			Return PropertyInformation()
		End Function


#End Region

	End Class


End Namespace
