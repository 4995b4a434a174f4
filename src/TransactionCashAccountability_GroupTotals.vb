' Carries six grouped total values as an MxBusinessObject, built from explicit values, from the
' current row of an IDataReader or from a dictionary. Items exposes the fields as a name-keyed
' dictionary that is built on first read and cached in _items, and every property setter clears
' that cache so the next read reflects the change. Empty returns one shared instance holding the
' marker values used for absent data.
Imports System.Collections
Imports System.Collections.Generic
Imports RENVATEC.Utilities

<Serializable()> _
Public Class TransactionCashAccountability_GroupTotals
	Inherits MxBusinessObject

	Private _countGroup As String

	Private _amount As Double

	Private _countRule As String

	Private _defaultFloat As Double

	Private _defaultFloatType As String

	Private _reportNoteFooter As Integer

	''' <summary>
	''' Cache behind Items, where Nothing means it must be rebuilt. For example, after Items is
	''' read, setting Amount to 5 clears it, and the next Items read holds "Amount" -&gt; 5.0.
	''' </summary>
	Private _items As Dictionary(Of String, Object)

	Public Property CountGroup() As String
		Get
			Return Me._countGroup
		End Get
		Set(ByVal Value As String)
			Me._countGroup = Value
			Me._items = Nothing
		End Set
	End Property

	Public Property Amount() As Double
		Get
			Return Me._amount
		End Get
		Set(ByVal Value As Double)
			Me._amount = Value
			Me._items = Nothing
		End Set
	End Property

	Public Property CountRule() As String
		Get
			Return Me._countRule
		End Get
		Set(ByVal Value As String)
			Me._countRule = Value
			Me._items = Nothing
		End Set
	End Property

	Public Property DefaultFloat() As Double
		Get
			Return Me._defaultFloat
		End Get
		Set(ByVal Value As Double)
			Me._defaultFloat = Value
			Me._items = Nothing
		End Set
	End Property

	Public Property DefaultFloatType() As String
		Get
			Return Me._defaultFloatType
		End Get
		Set(ByVal Value As String)
			Me._defaultFloatType = Value
			Me._items = Nothing
		End Set
	End Property

	Public Property ReportNoteFooter() As Integer
		Get
			Return Me._reportNoteFooter
		End Get
		Set(ByVal Value As Integer)
			Me._reportNoteFooter = Value
			Me._items = Nothing
		End Set
	End Property

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal countGroup As String, ByVal amount As Double, ByVal countRule As String, ByVal defaultFloat As Double, ByVal defaultFloatType As String, ByVal reportNoteFooter As Integer)
		MyBase.New()
		Me._countGroup = countGroup
		Me._amount = amount
		Me._countRule = countRule
		Me._defaultFloat = defaultFloat
		Me._defaultFloatType = defaultFloatType
		Me._reportNoteFooter = reportNoteFooter
	End Sub

	''' <summary>
	''' Reads the reader's current row without calling Read, with Nothing as the fallback for
	''' strings and the type's MinValue for numbers. With the default closeAfterRead True, the
	''' reader is closed after this one row, so list loaders pass False.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		MyBase.New()
		Me._countGroup = MxDataUtility.TryGetValueFromReader(Of String)(reader, "CountGroup", Nothing)
		Me._amount = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Amount", Double.MinValue)
		Me._countRule = MxDataUtility.TryGetValueFromReader(Of String)(reader, "CountRule", Nothing)
		Me._defaultFloat = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "DefaultFloat", Double.MinValue)
		Me._defaultFloatType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "DefaultFloatType", Nothing)
		Me._reportNoteFooter = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "ReportNoteFooter", Integer.MinValue)
		If closeAfterRead Then reader.Close()
	End Sub

	''' <summary>
	''' Uses the same keys as the reader constructor, but the string fallbacks are String.Empty
	''' rather than Nothing.
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)
		MyBase.New()
		Me._countGroup = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "CountGroup", String.Empty)
		Me._amount = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Amount", Double.MinValue)
		Me._countRule = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "CountRule", String.Empty)
		Me._defaultFloat = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "DefaultFloat", Double.MinValue)
		Me._defaultFloatType = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "DefaultFloatType", String.Empty)
		Me._reportNoteFooter = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ReportNoteFooter", Integer.MinValue)
	End Sub

	<System.Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
		Get
			' Keys match the property names, and values are the field values at build time. The
			' dictionary is kept current only by the setters clearing it.
			If IsNothing(Me._items) Then
				Me._items = New Dictionary(Of String, Object)
				Me._items.Add("CountGroup", Me._countGroup)
				Me._items.Add("Amount", Me._amount)
				Me._items.Add("CountRule", Me._countRule)
				Me._items.Add("DefaultFloat", Me._defaultFloat)
				Me._items.Add("DefaultFloatType", Me._defaultFloatType)
				Me._items.Add("ReportNoteFooter", Me._reportNoteFooter)
			End If
			Return Me._items
		End Get
	End Property

	Private Shared _empty As TransactionCashAccountability_GroupTotals

	Public Shared ReadOnly Property Empty() As TransactionCashAccountability_GroupTotals
		Get
			' Built on first access and then reused, so each call returns the same instance and a
			' change made through its setters is seen by later callers.
			If IsNothing(_empty) Then
				Dim emptyInstance As New TransactionCashAccountability_GroupTotals
				With emptyInstance
					.CountGroup = String.Empty
					.Amount = Double.MinValue
					.CountRule = String.Empty
					.DefaultFloat = Double.MinValue
					.DefaultFloatType = String.Empty
					.ReportNoteFooter = Integer.MinValue
				End With
				_empty = emptyInstance
			End If

			Return _empty
		End Get
	End Property


End Class
