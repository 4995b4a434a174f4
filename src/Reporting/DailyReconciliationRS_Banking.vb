' Holds one banking record for a daily reconciliation report: an envelope number, four names and
' three Double amounts, kept on an EntityBase. Instances are filled from a DataRow, from the
' current record of an IDataReader, from an IDictionary, or field by field. Each setter stores a
' value only when it differs from the current one, then clears the cached Items dictionary so the
' next read rebuilds it, and raises OnPropertyChanged. Shared members supply a lazily built Empty
' instance and reflection metadata for the eight properties, in the same order as the Items keys.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports System.Xml.Serialization

Namespace Reporting
<System.Serializable()> _
Public Class DailyReconciliationRS_Banking
	Inherits EntityBase

	''' <summary>
	''' Hides the backing fields in the debugger so that only the properties show.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _bEDEnvelopeNumber As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _preparedByName As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _verifiedByName As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _bankedByName As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _witnessedByName As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _actualDepositTotal As Double = 0
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _float As Double = 0
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _pettyCash As Double = 0

	#Region " Properties "

	Public Overridable Property BEDEnvelopeNumber() As String
		Get
			Return _bEDEnvelopeNumber
		End Get
		Set(ByVal value As String)
			' The three OrElse tests cover null to value, value to a different value, and value to
			' null. Equals is only reached when neither side is Nothing. String.Equals is ordinal
			' and case-sensitive, so "ab" changing to "AB" counts as a change.
			If (_bEDEnvelopeNumber Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _bEDEnvelopeNumber.Equals(value)) OrElse (value Is Nothing AndAlso _bEDEnvelopeNumber IsNot Nothing)) Then
				_bEDEnvelopeNumber = value
				' Dropping the cache is required: without it, Items would keep returning the old
				' value after the change.
				_items = Nothing
				OnPropertyChanged("BEDEnvelopeNumber")
			End If
		End Set
	End Property

	Public Overridable Property PreparedByName() As String
		Get
			Return _preparedByName
		End Get
		Set(ByVal value As String)
			If (_preparedByName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _preparedByName.Equals(value)) OrElse (value Is Nothing AndAlso _preparedByName IsNot Nothing)) Then
				_preparedByName = value
				_items = Nothing
				OnPropertyChanged("PreparedByName")
			End If
		End Set
	End Property

	Public Overridable Property VerifiedByName() As String
		Get
			Return _verifiedByName
		End Get
		Set(ByVal value As String)
			If (_verifiedByName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _verifiedByName.Equals(value)) OrElse (value Is Nothing AndAlso _verifiedByName IsNot Nothing)) Then
				_verifiedByName = value
				_items = Nothing
				OnPropertyChanged("VerifiedByName")
			End If
		End Set
	End Property

	Public Overridable Property BankedByName() As String
		Get
			Return _bankedByName
		End Get
		Set(ByVal value As String)
			If (_bankedByName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _bankedByName.Equals(value)) OrElse (value Is Nothing AndAlso _bankedByName IsNot Nothing)) Then
				_bankedByName = value
				_items = Nothing
				OnPropertyChanged("BankedByName")
			End If
		End Set
	End Property

	Public Overridable Property WitnessedByName() As String
		Get
			Return _witnessedByName
		End Get
		Set(ByVal value As String)
			If (_witnessedByName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _witnessedByName.Equals(value)) OrElse (value Is Nothing AndAlso _witnessedByName IsNot Nothing)) Then
				_witnessedByName = value
				_items = Nothing
				OnPropertyChanged("WitnessedByName")
			End If
		End Set
	End Property

	Public Overridable Property actualDepositTotal() As Double
		Get
			Return _actualDepositTotal
		End Get
		Set(ByVal value As Double)
			' Boxing a Double with CObj never gives Nothing, so the first and third tests are
			' always False and only Not Equals decides. Setting 12.5 over 12.5 does nothing.
			' Double.Equals treats NaN as equal to NaN, so NaN over NaN raises no event either.
			If (CObj(_actualDepositTotal) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _actualDepositTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_actualDepositTotal) IsNot Nothing)) Then
				_actualDepositTotal = value
				_items = Nothing
				OnPropertyChanged("actualDepositTotal")
			End If
		End Set
	End Property

	Public Overridable Property Float() As Double
		Get
			Return _float
		End Get
		Set(ByVal value As Double)
			If (CObj(_float) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _float.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_float) IsNot Nothing)) Then
				_float = value
				_items = Nothing
				OnPropertyChanged("Float")
			End If
		End Set
	End Property

	Public Overridable Property PettyCash() As Double
		Get
			Return _pettyCash
		End Get
		Set(ByVal value As Double)
			If (CObj(_pettyCash) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _pettyCash.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_pettyCash) IsNot Nothing)) Then
				_pettyCash = value
				_items = Nothing
				OnPropertyChanged("PettyCash")
			End If
		End Set
	End Property

	#End Region ' Properties

	#Region " Constructors "

	Public Sub New()
	End Sub


	''' <summary>
	''' Assigns the fields directly, so no change events fire. The Items cache is still Nothing, so
	''' the first read of Items reflects these values.
	''' </summary>
	Public Sub New(ByVal bEDEnvelopeNumber As String,  _
		ByVal preparedByName As String,  _
		ByVal verifiedByName As String,  _
		ByVal bankedByName As String,  _
		ByVal witnessedByName As String,  _
		ByVal actualDepositTotal As Double,  _
		ByVal float As Double,  _
		ByVal pettyCash As Double _
	)
		_bEDEnvelopeNumber = bEDEnvelopeNumber
		_preparedByName = preparedByName
		_verifiedByName = verifiedByName
		_bankedByName = bankedByName
		_witnessedByName = witnessedByName
		_actualDepositTotal = actualDepositTotal
		_float = float
		_pettyCash = pettyCash
	End Sub

	Public Sub New(ByVal row As DataRow)
		' Passes Nothing as the fallback argument. For Of String that is a null reference, and for
		' Of Double it converts to 0.0.
		_bEDEnvelopeNumber = DataHelper.TryGetValueFromRow(Of String)(row, "BEDEnvelopeNumber", Nothing)
		_preparedByName = DataHelper.TryGetValueFromRow(Of String)(row, "PreparedByName", Nothing)
		_verifiedByName = DataHelper.TryGetValueFromRow(Of String)(row, "VerifiedByName", Nothing)
		_bankedByName = DataHelper.TryGetValueFromRow(Of String)(row, "BankedByName", Nothing)
		_witnessedByName = DataHelper.TryGetValueFromRow(Of String)(row, "WitnessedByName", Nothing)
		_actualDepositTotal = DataHelper.TryGetValueFromRow(Of Double)(row, "actualDepositTotal", Nothing)
		_float = DataHelper.TryGetValueFromRow(Of Double)(row, "Float", Nothing)
		_pettyCash = DataHelper.TryGetValueFromRow(Of Double)(row, "PettyCash", Nothing)
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		' This overload always closes the reader after the one record is read. Use the
		' two-argument form with False when looping over many records.
		Me.New(reader, True)
	End Sub

	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		' Reads only the reader's current record. The caller must already have called Read,
		' because no Read happens here.
		_bEDEnvelopeNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "BEDEnvelopeNumber", Nothing)
		_preparedByName = DataHelper.TryGetValueFromReader(Of String)(reader, "PreparedByName", Nothing)
		_verifiedByName = DataHelper.TryGetValueFromReader(Of String)(reader, "VerifiedByName", Nothing)
		_bankedByName = DataHelper.TryGetValueFromReader(Of String)(reader, "BankedByName", Nothing)
		_witnessedByName = DataHelper.TryGetValueFromReader(Of String)(reader, "WitnessedByName", Nothing)
		_actualDepositTotal = DataHelper.TryGetValueFromReader(Of Double)(reader, "actualDepositTotal", Nothing)
		_float = DataHelper.TryGetValueFromReader(Of Double)(reader, "Float", Nothing)
		_pettyCash = DataHelper.TryGetValueFromReader(Of Double)(reader, "PettyCash", Nothing)

		If closeAfterRead Then
			' Close the reader
			reader.Close()
		End If
	End Sub

	Public Sub New(ByVal dictionary As IDictionary)
		' Unlike the row and reader constructors, this one falls back to String.Empty rather than
		' Nothing for the strings. Code that tests these names for Nothing must allow for the
		' source.
		_bEDEnvelopeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "BEDEnvelopeNumber", String.Empty)
		_preparedByName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PreparedByName", String.Empty)
		_verifiedByName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VerifiedByName", String.Empty)
		_bankedByName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "BankedByName", String.Empty)
		_witnessedByName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "WitnessedByName", String.Empty)
		_actualDepositTotal = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "actualDepositTotal", Nothing)
		_float = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Float", Nothing)
		_pettyCash = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "PettyCash", Nothing)
	End Sub

	#End Region ' Constructors

	''' <summary>
	''' Cache behind Items. It stays Nothing until Items is first read, and every setter that
	''' changes a value resets it to Nothing.
	''' </summary>
	Private _items As Dictionary(Of String, Object)

	''' <summary>
	''' Gets the items dictionary that contains the key and values of the core properties for this business object.
	''' </summary>
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Built once and then reused until a setter clears it. The values are captured when
			' the dictionary is built, and each key is spelled exactly as its property name.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("BEDEnvelopeNumber", _bEDEnvelopeNumber)
				_items.Add("PreparedByName", _preparedByName)
				_items.Add("VerifiedByName", _verifiedByName)
				_items.Add("BankedByName", _bankedByName)
				_items.Add("WitnessedByName", _witnessedByName)
				_items.Add("actualDepositTotal", _actualDepositTotal)
				_items.Add("Float", _float)
				_items.Add("PettyCash", _pettyCash)
			End If
			Return _items
		End Get
	End Property
#Region " Shared Methods "

	''' <summary>
	''' Readonly empty instance equivalent to Nothing or Null.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As DailyReconciliationRS_Banking
	''' <summary>
	''' The first call builds the instance through the setters. The strings go from Nothing to
	''' String.Empty, which raises change events on that new instance. For the Doubles, Nothing is
	''' 0, equal to the field initializers, so those setters do nothing. Every later call returns
	''' that same shared instance, so any change to its properties is seen by all callers.
	''' </summary>
	Public Shared ReadOnly Property Empty() As DailyReconciliationRS_Banking
		Get
			If _empty Is Nothing Then
				Dim emptyInstance As New DailyReconciliationRS_Banking
				With emptyInstance
					.BEDEnvelopeNumber = String.Empty
					.PreparedByName = String.Empty
					.VerifiedByName = String.Empty
					.BankedByName = String.Empty
					.WitnessedByName = String.Empty
					.actualDepositTotal = Nothing
					.Float = Nothing
					.PettyCash = Nothing
				End With
				_empty = emptyInstance

			End If
			Return _empty
		End Get
	End Property

	''' <summary>
	''' Builds a new collection on each call by looking each property up by name. A renamed property
	''' would make GetProperty return Nothing here. The order matches the keys in Items.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim properties As New PropertyInfoCollection()
		With GetType(DailyReconciliationRS_Banking)
			properties.Add(.GetProperty("BEDEnvelopeNumber"))
			properties.Add(.GetProperty("PreparedByName"))
			properties.Add(.GetProperty("VerifiedByName"))
			properties.Add(.GetProperty("BankedByName"))
			properties.Add(.GetProperty("WitnessedByName"))
			properties.Add(.GetProperty("actualDepositTotal"))
			properties.Add(.GetProperty("Float"))
			properties.Add(.GetProperty("PettyCash"))
		End With
		Return properties
	End Function

	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		' Returns the same metadata as PropertyInformation, so both describe the same eight
		' properties in the same order.
		Return PropertyInformation()
	End Function

#End Region ' Shared Methods


End Class
End Namespace
