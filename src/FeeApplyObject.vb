' Represents a named fee apply object carrying a formula string, loaded from the current reader
' row, from a dictionary or set through its constructor. Setters clear the cached Items dictionary
' so it is rebuilt from the fields, and PropertyInformation gives the property list that
' FeeApplyObjectList.CreateReader hands to its data reader. Empty returns one shared placeholder
' with Integer.MinValue as its ID and empty strings.
Imports System.Collections.Generic
Imports System.Reflection
Imports RENVATEC.Utilities

#Region " FeeApplyObject Class "

<Serializable()> _
Public Class FeeApplyObject
	Inherits MxBusinessObject

	#Region " Public Properties "

	Public Property FeeApplyObjectID() As Integer
		Get
			Return _feeApplyObjectID
		End Get
		Set(ByVal value As Integer)
			_feeApplyObjectID = value
			' Clearing the cache forces Items to reread the fields next time.
			_items = Nothing
		End Set
	End Property

	Public Property FeeApplyObjectName() As String
		Get
			Return _feeApplyObjectName
		End Get
		Set(ByVal value As String)
			_feeApplyObjectName = value
			_items = Nothing
		End Set
	End Property

	Public Property FeeApplyObjectFormula() As String
		Get
			Return _feeApplyObjectFormula
		End Get
		Set(ByVal value As String)
			_feeApplyObjectFormula = value
			_items = Nothing
		End Set
	End Property

	#End Region

	#Region " Constructors "

	Public Sub New()
	End Sub

	Public Sub New(ByVal feeApplyObjectID As Integer, ByVal feeApplyObjectName As String, ByVal feeApplyObjectFormula As String)
		_feeApplyObjectID = feeApplyObjectID
		_feeApplyObjectName = feeApplyObjectName
		_feeApplyObjectFormula = feeApplyObjectFormula
	End Sub

	''' <summary>
	''' Missing columns give Integer.MinValue for the ID and Nothing for the strings, whereas the
	''' dictionary constructor uses String.Empty, so an absent name is Nothing here but empty there.
	''' The reader is closed afterwards unless closeAfterRead is False, as the list loader passes.
	''' </summary>
	Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		_feeApplyObjectID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "FeeApplyObjectID", Integer.MinValue)
		_feeApplyObjectName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FeeApplyObjectName", Nothing)
		_feeApplyObjectFormula = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FeeApplyObjectFormula", Nothing)

		If closeAfterRead Then
			reader.Close()
		End If
	End Sub

	Public Sub New(ByVal dictionary As System.Collections.IDictionary)
		_feeApplyObjectID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "FeeApplyObjectID", Integer.MinValue)
		_feeApplyObjectName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "FeeApplyObjectName", String.Empty)
		_feeApplyObjectFormula = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "FeeApplyObjectFormula", String.Empty)
	End Sub

	#End Region

	#Region " Private Fields "

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _feeApplyObjectID As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _feeApplyObjectName As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _feeApplyObjectFormula As String
	Private _items As Dictionary(Of String, Object)

	#End Region

	#Region " Methods "

	<System.Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Lazily built from the current fields; the same instance is returned until a setter
			' clears it.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("FeeApplyObjectID", _feeApplyObjectID)
				_items.Add("FeeApplyObjectName", _feeApplyObjectName)
				_items.Add("FeeApplyObjectFormula", _feeApplyObjectFormula)
			End If
			Return _items
		End Get
	End Property

	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim pic As PropertyInfoCollection = New PropertyInfoCollection
		Dim typ As Type = GetType(FeeApplyObject)

		' The order added here is the order handed to the list's data reader; a name that no
		' longer matches a property yields Nothing.
		pic.Add(typ.GetProperty("FeeApplyObjectID"))
		pic.Add(typ.GetProperty("FeeApplyObjectName"))
		pic.Add(typ.GetProperty("FeeApplyObjectFormula"))
		Return pic
	End Function

	#End Region

	#Region " Data Entity "

	#Region " Fields "

	#End Region

	#Region " Shared "

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As FeeApplyObject
	Public Shared ReadOnly Property Empty() As FeeApplyObject
		Get
			' Built once on first access; all callers share this instance, so changes made to it
			' are seen everywhere.
			If _empty Is Nothing Then
				Dim emptyInstance As New FeeApplyObject
				With emptyInstance
					.FeeApplyObjectID = Integer.MinValue
					.FeeApplyObjectName = String.Empty
					.FeeApplyObjectFormula = String.Empty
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
