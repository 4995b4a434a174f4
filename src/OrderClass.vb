' Represents an order class as a business object with an integer id and a name, loadable from
' arguments, the current reader row, a dictionary or another instance. Setters clear the cached
' Items dictionary so it is rebuilt from the fields when next read. Empty supplies one shared
' instance holding sentinel values.
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

<Serializable()> _
Public Class OrderClass : Inherits MxBusinessObject
#Region "Members"
	Private _orderClassId As Integer
	Private _orderClass As String
	Private Shared _empty As OrderClass
	Private _items As Dictionary(Of String, Object)
#End Region

#Region "Constructors"
	Public Sub New()
		
	End Sub

	Public Sub New( _
		ByVal orderClassId As Integer, _
		ByVal orderClass As String)

		_orderClassId = orderClassId
		_orderClass = orderClass
	End Sub

	''' <summary>
	''' Reads the current row only, and closes the reader unless closeAfterRead is False, which is
	''' what OrderClassList passes. The name falls back to Nothing here but to String.Empty in the
	''' dictionary constructor.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		_orderClassId = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "OrderClassId", Integer.MinValue)
		_orderClass = MxDataUtility.TryGetValueFromReader(Of String)(reader, "OrderClass", Nothing)
		If closeAfterRead Then reader.Close()
	End Sub

	Public Sub New(ByVal dictionary As IDictionary)
		_orderClassId = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "OrderClassId", Integer.MinValue)
		_orderClass = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "OrderClass", String.Empty)
	End Sub

	Public Sub New(ByVal source As OrderClass)
		OrderClassId = source.OrderClassId
		OrderClass = source.OrderClass
	End Sub
#End Region

#Region "Properties"
	Public Property OrderClassId() As Integer
		Get
			Return _orderClassId
		End Get
		Set(ByVal value As Integer)
			_orderClassId = value
			_items = Nothing
		End Set
	End Property

	Public Property OrderClass() As String
		Get
			Return _orderClass
		End Get
		Set(ByVal value As String)
			_orderClass = value
			_items = Nothing
		End Set
	End Property

	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Built once on first read from the two fields and reused until a setter resets it.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("OrderClassId", _orderClassId)
				_items.Add("OrderClass", _orderClass)
			End If
			Return _items
		End Get
	End Property
#End Region

#Region "Empty"
	Public Shared ReadOnly Property Empty() As OrderClass
		Get
			If _empty Is Nothing Then
				' The instance is filled in a local variable and only then stored in _empty, so
				' _empty is set only after both properties hold their sentinels.
				Dim emptyInstance As New OrderClass()
				With emptyInstance
					.OrderClassId = Integer.MinValue
					.OrderClass = String.Empty
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property
#End Region

End Class
