' Links a fee apply object, by its Integer ID, to a control info record by its Long ID, with a
' SubtractValue flag plus a formula name and description. Instances come from the current reader
' row, a dictionary or direct construction; every setter clears the cached Items dictionary so it
' is rebuilt from the fields. PropertyInformation supplies the five properties that
' FeeApplyObjectControlInfoList.CreateReader exposes, and Empty returns one shared placeholder
' with MinValue IDs.
Imports System.Collections.Generic
Imports System.Reflection
Imports RENVATEC.Utilities

#Region " FeeApplyObjectControlInfo Class "

<Serializable()> _
Public Class FeeApplyObjectControlInfo
	Inherits MxBusinessObject

	#Region " Public Properties "

	Public Property FeeApplyObjectID() As Integer
		Get
			Return _feeApplyObjectID
		End Get
		Set(ByVal value As Integer)
			_feeApplyObjectID = value
			' Without clearing the cache, Items would keep returning the previous ID.
			_items = Nothing
		End Set
	End Property

	Public Property ControlInfoID() As Long
		Get
			Return _controlInfoID
		End Get
		Set(ByVal value As Long)
			_controlInfoID = value
			_items = Nothing
		End Set
	End Property

	Public Property SubtractValue() As Boolean
		Get
			Return _subtractValue
		End Get
		Set(ByVal value As Boolean)
			_subtractValue = value
			_items = Nothing
		End Set
	End Property

	Public Property FormulaName() As String
		Get
			Return _formulaName
		End Get
		Set(ByVal value As String)
			_formulaName = value
			_items = Nothing
		End Set
	End Property

	Public Property Description() As String
		Get
			Return _description
		End Get
		Set(ByVal value As String)
			_description = value
			_items = Nothing
		End Set
	End Property

	#End Region

	#Region " Constructors "

	Public Sub New()
	End Sub

	''' <summary>
	''' Fields are set directly without going through the setters; the cache is still Nothing at
	''' this point, so nothing needs clearing.
	''' </summary>
	Public Sub New(ByVal feeApplyObjectID As Integer, ByVal controlInfoID As Long, ByVal subtractValue As Boolean, ByVal formulaName As String, ByVal description As String)
		_feeApplyObjectID = feeApplyObjectID
		_controlInfoID = controlInfoID
		_subtractValue = subtractValue
		_formulaName = formulaName
		_description = description
	End Sub

	''' <summary>
	''' Reads the reader's current row without advancing it. Absent values become Integer.MinValue,
	''' Long.MinValue, False or Nothing; the dictionary constructor below uses String.Empty for the
	''' two strings instead. Pass closeAfterRead as False when more rows follow, or the reader is
	''' closed after this one.
	''' </summary>
	Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		_feeApplyObjectID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "FeeApplyObjectID", Integer.MinValue)
		_controlInfoID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ControlInfoID", Long.MinValue)
		_subtractValue = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "SubtractValue", False)
		_formulaName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FormulaName", Nothing)
		_description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)

		If closeAfterRead Then
			reader.Close()
		End If
	End Sub

	''' <summary>
	''' Missing keys fall back to the same MinValue and False defaults as the reader path, with
	''' String.Empty for text.
	''' </summary>
	Public Sub New(ByVal dictionary As System.Collections.IDictionary)
		_feeApplyObjectID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "FeeApplyObjectID", Integer.MinValue)
		_controlInfoID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ControlInfoID", Long.MinValue)
		_subtractValue = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "SubtractValue", False)
		_formulaName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "FormulaName", String.Empty)
		_description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
	End Sub

	#End Region

	#Region " Private Fields "

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _feeApplyObjectID As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _controlInfoID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _subtractValue As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _formulaName As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _description As String
	Private _items As Dictionary(Of String, Object)

	#End Region

	#Region " Methods "

	<System.Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Keys are the property names, boxed from the fields at the first read after any
			' change.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("FeeApplyObjectID", _feeApplyObjectID)
				_items.Add("ControlInfoID", _controlInfoID)
				_items.Add("SubtractValue", _subtractValue)
				_items.Add("FormulaName", _formulaName)
				_items.Add("Description", _description)
			End If
			Return _items
		End Get
	End Property

	''' <summary>
	''' Each name must match a public property exactly; otherwise GetProperty adds Nothing to the
	''' list.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim pic As PropertyInfoCollection = New PropertyInfoCollection
		Dim typ As Type = GetType(FeeApplyObjectControlInfo)

		pic.Add(typ.GetProperty("FeeApplyObjectID"))
		pic.Add(typ.GetProperty("ControlInfoID"))
		pic.Add(typ.GetProperty("SubtractValue"))
		pic.Add(typ.GetProperty("FormulaName"))
		pic.Add(typ.GetProperty("Description"))
		Return pic
	End Function

	#End Region

	#Region " Data Entity "

	#Region " Shared "

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As FeeApplyObjectControlInfo
	Public Shared ReadOnly Property Empty() As FeeApplyObjectControlInfo
		Get
			' The first call creates and stores the placeholder; later calls return that same
			' object.
			If _empty Is Nothing Then
				Dim emptyInstance As New FeeApplyObjectControlInfo
				With emptyInstance
					.FeeApplyObjectID = Integer.MinValue
					.ControlInfoID = Long.MinValue
					.SubtractValue = False
					.FormulaName = String.Empty
					.Description = String.Empty
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

	#End Region

	#End Region

End Class

#End Region
