' Holds one sales item break record: a type id, an item id, a description and ten Double
' quantities. It can be filled from explicit values, from the current row of an IDataReader, from
' an IDictionary keyed by the same names, or from another instance. Every property setter clears
' the cached Items dictionary, and Items rebuilds it from the fields on its next read, so the
' dictionary matches whatever was last set. The loaders fall back to the type minimums
' (Int32.MinValue, Int64.MinValue, Double.MinValue), which are the same values the shared Empty
' instance carries.
Namespace Sales
<Serializable()> Public Class SalesItemBreak
	Inherits MxBusinessObject

#Region "Constructors"
	''' <summary>
	''' Leaves every field at its type default (0 and Nothing), not at the minimum values that Empty
	''' uses.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Writes the fields directly, so _items is left alone; it is still Nothing here, and Items
	''' builds it on first read.
	''' </summary>
	Public Sub New(ByVal salesItemBreakTypeID As Integer, ByVal salesItemID As Int64, ByVal description As String, ByVal quantity1 As Double, ByVal quantity2 As Double, ByVal quantity3 As Double, ByVal quantity4 As Double, ByVal quantity5 As Double, ByVal quantity6 As Double, ByVal quantity7 As Double, ByVal quantity8 As Double, ByVal quantity9 As Double, ByVal quantity10 As Double)
		_salesItemBreakTypeID = salesItemBreakTypeID
		_salesItemID = salesItemID
		_description = description
		_quantity1 = quantity1
		_quantity2 = quantity2
		_quantity3 = quantity3
		_quantity4 = quantity4
		_quantity5 = quantity5
		_quantity6 = quantity6
		_quantity7 = quantity7
		_quantity8 = quantity8
		_quantity9 = quantity9
		_quantity10 = quantity10
	End Sub

	''' <summary>
	''' Reads only the row the reader is already positioned on, so the caller must have called Read
	''' first. With closeAfterRead left True, the reader is closed after this one row;
	''' SalesItemBreakList passes False so it can keep reading. Each field takes the last argument
	''' as its fallback, e.g. Quantity1 falls back to Double.MinValue (about -1.8E308) and
	''' Description to Nothing.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		_salesItemBreakTypeID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "SalesItemBreakTypeID", Int32.MinValue)
		_salesItemID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "SalesItemID", Int64.MinValue)
		_description = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
		_quantity1 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Quantity1", Double.MinValue)
		_quantity2 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Quantity2", Double.MinValue)
		_quantity3 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Quantity3", Double.MinValue)
		_quantity4 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Quantity4", Double.MinValue)
		_quantity5 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Quantity5", Double.MinValue)
		_quantity6 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Quantity6", Double.MinValue)
		_quantity7 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Quantity7", Double.MinValue)
		_quantity8 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Quantity8", Double.MinValue)
		_quantity9 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Quantity9", Double.MinValue)
		_quantity10 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Quantity10", Double.MinValue)
		' Once closed, the reader cannot serve further Read calls, which is why a loop over many
		' rows must pass False.
		If closeAfterRead Then reader.Close()
	End Sub
	''' <summary>
	''' Looks up the same thirteen keys that Items writes, so a dictionary taken from Items lines up
	''' with every key read here. Unlike the reader constructor, Description falls back to
	''' String.Empty here rather than Nothing.
	''' </summary>
	Public Sub New(ByVal dictionary As System.Collections.IDictionary)
		_salesItemBreakTypeID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "SalesItemBreakTypeID", Int32.MinValue)
		_salesItemID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "SalesItemID", Int64.MinValue)
		_description = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
		_quantity1 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Quantity1", Double.MinValue)
		_quantity2 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Quantity2", Double.MinValue)
		_quantity3 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Quantity3", Double.MinValue)
		_quantity4 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Quantity4", Double.MinValue)
		_quantity5 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Quantity5", Double.MinValue)
		_quantity6 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Quantity6", Double.MinValue)
		_quantity7 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Quantity7", Double.MinValue)
		_quantity8 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Quantity8", Double.MinValue)
		_quantity9 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Quantity9", Double.MinValue)
		_quantity10 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Quantity10", Double.MinValue)
	End Sub

	''' <summary>
	''' Copies through the public properties rather than the fields, so each assignment also clears
	''' _items on the new object. A Nothing source throws NullReferenceException on the first read.
	''' </summary>
	Public Sub New(ByVal source As SalesItemBreak)
		Me.SalesItemBreakTypeID = source.SalesItemBreakTypeID
		Me.SalesItemID = source.SalesItemID
		Me.Description = source.Description
		Me.Quantity1 = source.Quantity1
		Me.Quantity2 = source.Quantity2
		Me.Quantity3 = source.Quantity3
		Me.Quantity4 = source.Quantity4
		Me.Quantity5 = source.Quantity5
		Me.Quantity6 = source.Quantity6
		Me.Quantity7 = source.Quantity7
		Me.Quantity8 = source.Quantity8
		Me.Quantity9 = source.Quantity9
		Me.Quantity10 = source.Quantity10
	End Sub
#End Region

#Region " Object Properties"
	''' <summary>
	''' Each setter below stores the value and then sets _items to Nothing, so the next Items read
	''' rebuilds the dictionary instead of returning stale boxed values. A property added to this
	''' region needs the same line in its setter and a matching Add in Items.
	''' </summary>
	Private _salesItemBreakTypeID As Integer
	Public Property SalesItemBreakTypeID() As Integer
		Get
			Return _salesItemBreakTypeID
		End Get
		Set(ByVal Value As Integer)
			_salesItemBreakTypeID = Value
			_items = Nothing
		End Set
	End Property

	Private _salesItemID As Int64
	Public Property SalesItemID() As Int64
		Get
			Return _salesItemID
		End Get
		Set(ByVal Value As Int64)
			_salesItemID = Value
			_items = Nothing
		End Set
	End Property

	Private _description As String
	Public Property Description() As String
		Get
			Return _description
		End Get
		Set(ByVal Value As String)
			_description = Value
			_items = Nothing
		End Set
	End Property

	Private _quantity1 As Double
	Public Property Quantity1() As Double
		Get
			Return _quantity1
		End Get
		Set(ByVal Value As Double)
			_quantity1 = Value
			_items = Nothing
		End Set
	End Property

	Private _quantity2 As Double
	Public Property Quantity2() As Double
		Get
			Return _quantity2
		End Get
		Set(ByVal Value As Double)
			_quantity2 = Value
			_items = Nothing
		End Set
	End Property

	Private _quantity3 As Double
	Public Property Quantity3() As Double
		Get
			Return _quantity3
		End Get
		Set(ByVal Value As Double)
			_quantity3 = Value
			_items = Nothing
		End Set
	End Property

	Private _quantity4 As Double
	Public Property Quantity4() As Double
		Get
			Return _quantity4
		End Get
		Set(ByVal Value As Double)
			_quantity4 = Value
			_items = Nothing
		End Set
	End Property

	Private _quantity5 As Double
	Public Property Quantity5() As Double
		Get
			Return _quantity5
		End Get
		Set(ByVal Value As Double)
			_quantity5 = Value
			_items = Nothing
		End Set
	End Property

	Private _quantity6 As Double
	Public Property Quantity6() As Double
		Get
			Return _quantity6
		End Get
		Set(ByVal Value As Double)
			_quantity6 = Value
			_items = Nothing
		End Set
	End Property

	Private _quantity7 As Double
	Public Property Quantity7() As Double
		Get
			Return _quantity7
		End Get
		Set(ByVal Value As Double)
			_quantity7 = Value
			_items = Nothing
		End Set
	End Property

	Private _quantity8 As Double
	Public Property Quantity8() As Double
		Get
			Return _quantity8
		End Get
		Set(ByVal Value As Double)
			_quantity8 = Value
			_items = Nothing
		End Set
	End Property

	Private _quantity9 As Double
	Public Property Quantity9() As Double
		Get
			Return _quantity9
		End Get
		Set(ByVal Value As Double)
			_quantity9 = Value
			_items = Nothing
		End Set
	End Property

	Private _quantity10 As Double
	Public Property Quantity10() As Double
		Get
			Return _quantity10
		End Get
		Set(ByVal Value As Double)
			_quantity10 = Value
			_items = Nothing
		End Set
	End Property

#End Region

#Region " Items Collection "
	''' <summary>
	''' Cache of boxed field values, created on demand by Items and discarded by every setter.
	''' </summary>
	Private _items As Dictionary(Of String, Object)
	''' <summary>
	''' XmlIgnore keeps this out of XML serialization. The dictionary is a snapshot: editing its
	''' entries does not change the fields, and a later property set throws it away.
	''' </summary>
	<Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
		Get
			' Dictionary.Add throws on a repeated key, so every name below must stay unique. These
			' names are the ones the reader and dictionary constructors look up.
			If _items Is Nothing Then
				'create base items collection
				_items = New Dictionary(Of String, Object)
				_items.Add("SalesItemBreakTypeID", Me._salesItemBreakTypeID)
				_items.Add("SalesItemID", Me._salesItemID)
				_items.Add("Description", Me._description)
				_items.Add("Quantity1", Me._quantity1)
				_items.Add("Quantity2", Me._quantity2)
				_items.Add("Quantity3", Me._quantity3)
				_items.Add("Quantity4", Me._quantity4)
				_items.Add("Quantity5", Me._quantity5)
				_items.Add("Quantity6", Me._quantity6)
				_items.Add("Quantity7", Me._quantity7)
				_items.Add("Quantity8", Me._quantity8)
				_items.Add("Quantity9", Me._quantity9)
				_items.Add("Quantity10", Me._quantity10)
			End If
			Return _items
		End Get
	End Property
#End Region

	''' <summary>
	''' Backing store for the shared Empty record, created on first use.
	''' </summary>
	Private Shared _empty As SalesItemBreak
	Public Shared ReadOnly Property Empty() As SalesItemBreak
		Get
			' The same instance is returned on every call, so setting a property on it changes
			' what every later caller of Empty sees. Its values match the fallbacks the dictionary
			' constructor passes. The reader constructor differs only for Description, where it
			' passes Nothing rather than String.Empty.
			If _empty Is Nothing Then
				Dim emptyInstance As New SalesItemBreak
				With emptyInstance
					.SalesItemBreakTypeID = Int32.MinValue
					.SalesItemID = Int64.MinValue
					.Description = String.Empty
					.Quantity1 = Double.MinValue
					.Quantity2 = Double.MinValue
					.Quantity3 = Double.MinValue
					.Quantity4 = Double.MinValue
					.Quantity5 = Double.MinValue
					.Quantity6 = Double.MinValue
					.Quantity7 = Double.MinValue
					.Quantity8 = Double.MinValue
					.Quantity9 = Double.MinValue
					.Quantity10 = Double.MinValue
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

End Class
End Namespace
