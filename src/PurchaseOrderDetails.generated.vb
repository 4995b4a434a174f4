' Holds one purchase order detail line: an order number, item text and code, purchase unit, four
' quantities, five money amounts and a sort order. Each property setter acts only when the value
' really changes; it then clears the cached name-to-value dictionary and raises a change
' notification through the base class. Instances come from explicit arguments, a DataRow, an
' IDataReader or an IDictionary, and each field is read through a DataHelper call given a per-type
' default. PurchaseOrderDetailsList builds one entity per reader record or table row through those
' constructors. It can also expose itself again as a reader described by the same property
' metadata.
Option Explicit On
Option Strict On

Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports System.Reflection
Imports System.Collections.Generic
Imports System

''' <summary>
''' PurchaseOrderDetails business object
''' </summary>
<System.Serializable()> _
Public Class PurchaseOrderDetails
	Inherits EntityBase

	''' <summary> OrderNumber </summary>
	Public Overridable Property OrderNumber As Long
		Get
			Return _orderNumber
		End Get
		Set(value As Long)
			' The setter compares before assigning so that an unchanged value neither raises a
			' notification nor discards the cached Items dictionary; setting 42 when the field
			' already holds 42 does nothing.
			If _orderNumber <> value Then
				_orderNumber = value
				' Clearing the cache makes the next read of Items rebuild it with the new value;
				' without this, Items would keep returning the snapshot taken before the change.
				_items = Nothing
				OnPropertyChanged("OrderNumber")
			End If
		End Set
	End Property
	''' <summary>
	''' Hiding the backing field from the debugger leaves only the property visible while inspecting
	''' an instance.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderNumber As Long

	''' <summary> Item </summary>
	Public Overridable Property Item As String
		Get
			Return _item
		End Get
		Set(value As String)
			' The three-part test is null-safe. The first clause covers Nothing to text. The
			' second calls Equals only when both sides are set, because OrElse has already stopped
			' when _item is Nothing. The third covers text to Nothing. Two Nothing values count as
			' no change. String.Equals is ordinal and case-sensitive, so changing "abc" to "ABC"
			' counts as a change and raises a notification.
			If (_item Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _item.Equals(value)) OrElse (value Is Nothing AndAlso _item IsNot Nothing) Then
				_item = value
				_items = Nothing
				OnPropertyChanged("Item")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _item As String

	''' <summary> ItemCode </summary>
	Public Overridable Property ItemCode As String
		Get
			Return _itemCode
		End Get
		Set(value As String)
			' Uses the same null-safe, case-sensitive three-way comparison as Item.
			If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
				_itemCode = value
				_items = Nothing
				OnPropertyChanged("ItemCode")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String

	''' <summary> PurchaseUnit </summary>
	Public Overridable Property PurchaseUnit As String
		Get
			Return _purchaseUnit
		End Get
		Set(value As String)
			If (_purchaseUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _purchaseUnit.Equals(value)) OrElse (value Is Nothing AndAlso _purchaseUnit IsNot Nothing) Then
				_purchaseUnit = value
				_items = Nothing
				OnPropertyChanged("PurchaseUnit")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseUnit As String

	''' <summary> OrderQty </summary>
	Public Overridable Property OrderQty As Double
		Get
			Return _orderQty
		End Get
		Set(value As Double)
			' Double.Equals treats NaN as equal to NaN, unlike the <> operator, so assigning NaN
			' over NaN raises no notification and keeps the cache.
			If Not _orderQty.Equals(value) Then
				_orderQty = value
				_items = Nothing
				OnPropertyChanged("OrderQty")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderQty As Double

	''' <summary> ReceiveQty </summary>
	Public Overridable Property ReceiveQty As Double
		Get
			Return _receiveQty
		End Get
		Set(value As Double)
			If Not _receiveQty.Equals(value) Then
				_receiveQty = value
				_items = Nothing
				OnPropertyChanged("ReceiveQty")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _receiveQty As Double

	''' <summary> CreditQty </summary>
	Public Overridable Property CreditQty As Double
		Get
			Return _creditQty
		End Get
		Set(value As Double)
			If Not _creditQty.Equals(value) Then
				_creditQty = value
				_items = Nothing
				OnPropertyChanged("CreditQty")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _creditQty As Double

	''' <summary> InvoiceQty </summary>
	Public Overridable Property InvoiceQty As Double
		Get
			Return _invoiceQty
		End Get
		Set(value As Double)
			If Not _invoiceQty.Equals(value) Then
				_invoiceQty = value
				_items = Nothing
				OnPropertyChanged("InvoiceQty")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _invoiceQty As Double

	''' <summary> ExpectedAmount </summary>
	Public Overridable Property ExpectedAmount As Decimal
		Get
			Return _expectedAmount
		End Get
		Set(value As Decimal)
			' Decimal comparison is by numeric value, so assigning 1.00 over 1.0 is not a change:
			' no notification is raised and the stored scale stays 1.0.
			If _expectedAmount <> value Then
				_expectedAmount = value
				_items = Nothing
				OnPropertyChanged("ExpectedAmount")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _expectedAmount As Decimal

	''' <summary> ExtendedAmount </summary>
	Public Overridable Property ExtendedAmount As Decimal
		Get
			Return _extendedAmount
		End Get
		Set(value As Decimal)
			If _extendedAmount <> value Then
				_extendedAmount = value
				_items = Nothing
				OnPropertyChanged("ExtendedAmount")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _extendedAmount As Decimal

	''' <summary> ExpectedTaxAmount </summary>
	Public Overridable Property ExpectedTaxAmount As Decimal
		Get
			Return _expectedTaxAmount
		End Get
		Set(value As Decimal)
			If _expectedTaxAmount <> value Then
				_expectedTaxAmount = value
				_items = Nothing
				OnPropertyChanged("ExpectedTaxAmount")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _expectedTaxAmount As Decimal

	''' <summary> InvoiceAmount </summary>
	Public Overridable Property InvoiceAmount As Decimal
		Get
			Return _invoiceAmount
		End Get
		Set(value As Decimal)
			If _invoiceAmount <> value Then
				_invoiceAmount = value
				_items = Nothing
				OnPropertyChanged("InvoiceAmount")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _invoiceAmount As Decimal

	''' <summary> UnitPrice </summary>
	Public Overridable Property UnitPrice As Decimal
		Get
			Return _unitPrice
		End Get
		Set(value As Decimal)
			If _unitPrice <> value Then
				_unitPrice = value
				_items = Nothing
				OnPropertyChanged("UnitPrice")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _unitPrice As Decimal

	''' <summary> SortOrder </summary>
	Public Overridable Property SortOrder As Integer
		Get
			Return _sortOrder
		End Get
		Set(value As Integer)
			If _sortOrder <> value Then
				_sortOrder = value
				_items = Nothing
				OnPropertyChanged("SortOrder")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sortOrder As Integer

	''' <summary>
	''' Empty constructor
	''' </summary>
	Public Sub New()
		' Only the base constructor runs here, so numeric fields start at zero and text fields at
		' Nothing; the Empty instance instead uses MinValue sentinels.
		MyBase.New()
	End Sub

	''' <summary>
	''' Normal constructor
	''' </summary>
	Public Sub New(orderNumber As Long, item As String, itemCode As String, purchaseUnit As String, orderQty As Double, receiveQty As Double, creditQty As Double, invoiceQty As Double, expectedAmount As Decimal, extendedAmount As Decimal, expectedTaxAmount As Decimal, invoiceAmount As Decimal, unitPrice As Decimal, sortOrder As Integer)
		MyBase.New()
		' Fields are written directly, bypassing the setters, so construction raises no change
		' notifications and leaves _items as Nothing until Items is first read.
		_orderNumber = orderNumber
		_item = item
		_itemCode = itemCode
		_purchaseUnit = purchaseUnit
		_orderQty = orderQty
		_receiveQty = receiveQty
		_creditQty = creditQty
		_invoiceQty = invoiceQty
		_expectedAmount = expectedAmount
		_extendedAmount = extendedAmount
		_expectedTaxAmount = expectedTaxAmount
		_invoiceAmount = invoiceAmount
		_unitPrice = unitPrice
		_sortOrder = sortOrder
	End Sub

	''' <summary>
	''' Constructor with DataRow
	''' </summary>
	Public Sub New(row As DataRow)
		MyBase.New()
		' Each column is looked up by property name with a type-specific default: MinValue for
		' numbers and Nothing for text.
		_orderNumber = DataHelper.TryGetValueFromRow(row, "OrderNumber", Long.MinValue)
		_item = DataHelper.TryGetValueFromRow(row, "Item", CType(Nothing, String))
		_itemCode = DataHelper.TryGetValueFromRow(row, "ItemCode", CType(Nothing, String))
		_purchaseUnit = DataHelper.TryGetValueFromRow(row, "PurchaseUnit", CType(Nothing, String))
		_orderQty = DataHelper.TryGetValueFromRow(row, "OrderQty", Double.MinValue)
		_receiveQty = DataHelper.TryGetValueFromRow(row, "ReceiveQty", Double.MinValue)
		_creditQty = DataHelper.TryGetValueFromRow(row, "CreditQty", Double.MinValue)
		_invoiceQty = DataHelper.TryGetValueFromRow(row, "InvoiceQty", Double.MinValue)
		_expectedAmount = DataHelper.TryGetValueFromRow(row, "ExpectedAmount", decimal.MinValue)
		_extendedAmount = DataHelper.TryGetValueFromRow(row, "ExtendedAmount", decimal.MinValue)
		_expectedTaxAmount = DataHelper.TryGetValueFromRow(row, "ExpectedTaxAmount", decimal.MinValue)
		_invoiceAmount = DataHelper.TryGetValueFromRow(row, "InvoiceAmount", decimal.MinValue)
		_unitPrice = DataHelper.TryGetValueFromRow(row, "UnitPrice", decimal.MinValue)
		_sortOrder = DataHelper.TryGetValueFromRow(row, "SortOrder", Integer.MinValue)
	End Sub

	''' <summary>
	''' Constructor with DataReader that closes the reader after read
	''' </summary>
	Public Sub New(reader As IDataReader)
		' Chains to the two-argument constructor with closing enabled. Neither constructor calls
		' Read, so the caller must already have moved the reader onto the record to load.
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Constructor with DataReader and close after read flag
	''' </summary>
	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
		MyBase.New()
		_orderNumber = DataHelper.TryGetValueFromReader(reader, "OrderNumber", Long.MinValue)
		_item = DataHelper.TryGetValueFromReader(reader, "Item", CType(Nothing, String))
		_itemCode = DataHelper.TryGetValueFromReader(reader, "ItemCode", CType(Nothing, String))
		_purchaseUnit = DataHelper.TryGetValueFromReader(reader, "PurchaseUnit", CType(Nothing, String))
		_orderQty = DataHelper.TryGetValueFromReader(reader, "OrderQty", Double.MinValue)
		_receiveQty = DataHelper.TryGetValueFromReader(reader, "ReceiveQty", Double.MinValue)
		_creditQty = DataHelper.TryGetValueFromReader(reader, "CreditQty", Double.MinValue)
		_invoiceQty = DataHelper.TryGetValueFromReader(reader, "InvoiceQty", Double.MinValue)
		_expectedAmount = DataHelper.TryGetValueFromReader(reader, "ExpectedAmount", decimal.MinValue)
		_extendedAmount = DataHelper.TryGetValueFromReader(reader, "ExtendedAmount", decimal.MinValue)
		_expectedTaxAmount = DataHelper.TryGetValueFromReader(reader, "ExpectedTaxAmount", decimal.MinValue)
		_invoiceAmount = DataHelper.TryGetValueFromReader(reader, "InvoiceAmount", decimal.MinValue)
		_unitPrice = DataHelper.TryGetValueFromReader(reader, "UnitPrice", decimal.MinValue)
		_sortOrder = DataHelper.TryGetValueFromReader(reader, "SortOrder", Integer.MinValue)
		' The reader is closed only after every field has been read. The list constructor passes
		' False so that one reader can serve many records.
		If closeAfterRead Then reader.Close()
	End Sub

	''' <summary>
	''' Constructor with Dictionary
	''' </summary>
	Public Sub New(dictionary As IDictionary)
		MyBase.New()
		_orderNumber = DataHelper.TryGetValueFromDictionary(dictionary, "OrderNumber", Long.MinValue)
		' Text fields default to String.Empty here, whereas the row and reader constructors
		' default them to Nothing. A key absent from the dictionary therefore yields "" rather
		' than Nothing.
		_item = DataHelper.TryGetValueFromDictionary(dictionary, "Item", String.Empty)
		_itemCode = DataHelper.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
		_purchaseUnit = DataHelper.TryGetValueFromDictionary(dictionary, "PurchaseUnit", String.Empty)
		_orderQty = DataHelper.TryGetValueFromDictionary(dictionary, "OrderQty", Double.MinValue)
		_receiveQty = DataHelper.TryGetValueFromDictionary(dictionary, "ReceiveQty", Double.MinValue)
		_creditQty = DataHelper.TryGetValueFromDictionary(dictionary, "CreditQty", Double.MinValue)
		_invoiceQty = DataHelper.TryGetValueFromDictionary(dictionary, "InvoiceQty", Double.MinValue)
		_expectedAmount = DataHelper.TryGetValueFromDictionary(dictionary, "ExpectedAmount", decimal.MinValue)
		_extendedAmount = DataHelper.TryGetValueFromDictionary(dictionary, "ExtendedAmount", decimal.MinValue)
		_expectedTaxAmount = DataHelper.TryGetValueFromDictionary(dictionary, "ExpectedTaxAmount", decimal.MinValue)
		_invoiceAmount = DataHelper.TryGetValueFromDictionary(dictionary, "InvoiceAmount", decimal.MinValue)
		_unitPrice = DataHelper.TryGetValueFromDictionary(dictionary, "UnitPrice", decimal.MinValue)
		_sortOrder = DataHelper.TryGetValueFromDictionary(dictionary, "SortOrder", Integer.MinValue)
	End Sub

	''' <summary>
	''' Lazily built cache behind Items; every property setter resets it to Nothing.
	''' </summary>
	Private _items As Dictionary(Of String, Object)
	''' <summary>
	''' Dictionary of Property names to Values
	''' </summary>
	<System.Xml.Serialization.XmlIgnore> _
	Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
		Get
			' The dictionary is rebuilt only after a setter has cleared it. Its keys match the
			' property names, in the same order that PropertyInformation uses. Numeric values are
			' boxed copies at build time, so editing the dictionary does not change the fields.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("OrderNumber", _orderNumber)
				_items.Add("Item", _item)
				_items.Add("ItemCode", _itemCode)
				_items.Add("PurchaseUnit", _purchaseUnit)
				_items.Add("OrderQty", _orderQty)
				_items.Add("ReceiveQty", _receiveQty)
				_items.Add("CreditQty", _creditQty)
				_items.Add("InvoiceQty", _invoiceQty)
				_items.Add("ExpectedAmount", _expectedAmount)
				_items.Add("ExtendedAmount", _extendedAmount)
				_items.Add("ExpectedTaxAmount", _expectedTaxAmount)
				_items.Add("InvoiceAmount", _invoiceAmount)
				_items.Add("UnitPrice", _unitPrice)
				_items.Add("SortOrder", _sortOrder)
			End If
			Return _items
		End Get
	End Property

	''' <summary>
	''' Backing store for the shared Empty instance, created on first use.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As PurchaseOrderDetails
	''' <summary>
	''' Empty Shared Instance of PurchaseOrderDetails that could act as a null object for PurchaseOrderDetails
	''' </summary>
	Public Shared ReadOnly Property Empty As PurchaseOrderDetails
		Get
			' Empty is built through the setters on a fresh instance. Each sentinel differs from
			' the starting value (Long.MinValue versus 0, String.Empty versus Nothing), so every
			' setter fires a notification. The instance is stored in _empty only after all fields
			' are set.
			If _empty Is Nothing Then
				Dim emptyInstance As New PurchaseOrderDetails
				emptyInstance.OrderNumber = Long.MinValue
				emptyInstance.Item = String.Empty
				emptyInstance.ItemCode = String.Empty
				emptyInstance.PurchaseUnit = String.Empty
				emptyInstance.OrderQty = Double.MinValue
				emptyInstance.ReceiveQty = Double.MinValue
				emptyInstance.CreditQty = Double.MinValue
				emptyInstance.InvoiceQty = Double.MinValue
				emptyInstance.ExpectedAmount = decimal.MinValue
				emptyInstance.ExtendedAmount = decimal.MinValue
				emptyInstance.ExpectedTaxAmount = decimal.MinValue
				emptyInstance.InvoiceAmount = decimal.MinValue
				emptyInstance.UnitPrice = decimal.MinValue
				emptyInstance.SortOrder = Integer.MinValue
				_empty = emptyInstance
			End If
			' Every caller receives the same shared object, so a property change made through
			' Empty is seen by all later users of Empty.
			Return _empty
		End Get
	End Property

	''' <summary>
	''' Used to get the Properties of the BusinessObject
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		' A new collection is built on every call, listing the fourteen public properties in
		' declaration order. GetProperty returns Nothing for a name that has no matching public
		' property, so a renamed property would add Nothing here.
		Dim pic As New PropertyInfoCollection
		With GetType(PurchaseOrderDetails)
			pic.Add(.GetProperty("OrderNumber"))
			pic.Add(.GetProperty("Item"))
			pic.Add(.GetProperty("ItemCode"))
			pic.Add(.GetProperty("PurchaseUnit"))
			pic.Add(.GetProperty("OrderQty"))
			pic.Add(.GetProperty("ReceiveQty"))
			pic.Add(.GetProperty("CreditQty"))
			pic.Add(.GetProperty("InvoiceQty"))
			pic.Add(.GetProperty("ExpectedAmount"))
			pic.Add(.GetProperty("ExtendedAmount"))
			pic.Add(.GetProperty("ExpectedTaxAmount"))
			pic.Add(.GetProperty("InvoiceAmount"))
			pic.Add(.GetProperty("UnitPrice"))
			pic.Add(.GetProperty("SortOrder"))
		End With
		Return pic
	End Function

	''' <summary>
	''' Used to get the Properties of the Data backing of the PurchaseOrderDetails BusinessObject
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		' The data-backing metadata is identical to the business object metadata, so readers
		' created from the list expose the same fourteen properties.
		Return PropertyInformation()
	End Function

End Class

''' <summary>
''' PurchaseOrderDetailsList generic List
''' </summary>
<System.Serializable()> _
Public Class PurchaseOrderDetailsList
	Inherits List(Of PurchaseOrderDetails)

	''' <summary>
	''' Empty constructor
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Constructor with DataReader that closes the reader after read
	''' </summary>
	Public Sub New(reader As IDataReader)
		' Chains to the flag constructor, which closes the reader once all records are consumed.
		Me.New(reader, true)
	End Sub

	''' <summary>
	''' Constructor with DataReader and close after read flag
	''' </summary>
	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
		MyBase.New()
		Try
			' Read advances one record per iteration, and each entity is built with closing
			' disabled so the loop can continue. A reader with no records leaves the list empty.
			Do While reader.Read
				Me.Add(New PurchaseOrderDetails(reader, False))
			Loop
		Finally
			' The Finally block also runs when an entity constructor throws, so a reader flagged
			' for closing is closed in that case too; the IsClosed check avoids closing an already
			' closed reader.
			If Not reader.IsClosed Then
				If closeAfterRead Then reader.Close()
			End If
		End Try
	End Sub

	''' <summary>
	''' Constructor with DataTable
	''' </summary>
	Public Sub New(table As DataTable)
		MyBase.New()
		' Adds one entity per row in table order, each filled by the DataRow constructor with its
		' defaults for missing values.
		For Each row As DataRow In table.Rows
			Me.Add(New PurchaseOrderDetails(row))
		Next
	End Sub

	''' <summary>
	''' Converts the List to a List of EntityBases
	''' </summary>
	Public Function ToBaseList() As List(Of EntityBase)
		' ToArray copies the element references into a new array, so adding to or removing from
		' the returned list leaves this list unchanged, although both share the same entity
		' objects.
		Return New List(Of EntityBase)(Me.ToArray)
	End Function

	''' <summary>
	''' Creates an Instance of a MxBusinessObjectDataReader for this List
	''' </summary>
	''' <returns>MxBusinessObjectDataReader of Type PurchaseOrderDetails</returns>
	Public Function CreateReader() As MxBusinessObjectDataReader(Of PurchaseOrderDetails)
		' The reader is built over this list and the metadata from ReaderPropertyInformation, so
		' it describes the same fourteen properties that PropertyInformation lists.
		Return New MxBusinessObjectDataReader(Of PurchaseOrderDetails)(Me, PurchaseOrderDetails.ReaderPropertyInformation)
	End Function

End Class
