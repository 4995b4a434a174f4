' Holds one supply-order container line: its own ID, a transaction number, item code and ID, entry
' date, description, shipped and returned quantities, an entity ID and a Remove flag. It is filled
' from an argument list, a DataRow, the current record of an IDataReader, or an IDictionary. These
' sources share column names and fallbacks, except that the dictionary gives String.Empty where
' the row and reader give Nothing. Setters store only changed values, clear the cached Items
' dictionary and raise OnPropertyChanged. Empty is one shared marker instance, and
' PropertyInformation lists the ten properties for the list class's data reader.
Imports System
Imports System.Data
Imports System.Reflection
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Collections
Imports System.Collections.Generic
Imports Brinofen.Common.Globalization
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Partial Public Class TransactionSupplyOrderContainer
	Inherits EntityBase

	Public Sub New()
	End Sub

	''' <summary>
	''' Assigns fields directly, so no change notification is raised, and Items is built on its
	''' first read.
	''' </summary>
	Public Sub New( _
	 ByVal transactionSupplyOrderContainerID As Long, _
	 ByVal iTransaction_num As Long, _
	 ByVal itemCode As String, _
	 ByVal entryDate As System.DateTime, _
	 ByVal description As String, _
	 ByVal shipped_qty As Double, _
	 ByVal returned_qty As Double, _
	 ByVal entityID As Long, _
	 ByVal itemID As Long, _
	 ByVal remove As Boolean)

		_transactionSupplyOrderContainerID = transactionSupplyOrderContainerID
		_iTransaction_num = iTransaction_num
		_itemCode = itemCode
		_entryDate = entryDate
		_description = description
		_shipped_qty = shipped_qty
		_returned_qty = returned_qty
		_entityID = entityID
		_itemID = itemID
		_remove = remove

	End Sub

	Sub New(row As DataRow)
		' its weird how i cannot use MxDataUtility.TryGetValue with datatable\datarow because cannot get around the ambiguity of table\reader for dictionary.
		_transactionSupplyOrderContainerID = row.TryGetValueFromRow("TransactionSupplyOrderContainerID", System.Int64.MinValue)
		_iTransaction_num = row.TryGetValueFromRow("iTransaction_num", System.Int64.MinValue)
		_itemCode = row.TryGetValueFromRow("ItemCode", CType(Nothing, System.String))
		_entryDate = row.TryGetValueFromRow("EntryDate", MxConstants.DATETIME_NULL)
		_description = row.TryGetValueFromRow("Description", CType(Nothing, System.String))
		_shipped_qty = row.TryGetValueFromRow("Shipped_qty", 0.0)
		_returned_qty = row.TryGetValueFromRow("Returned_qty", 0.0)
		_entityID = row.TryGetValueFromRow("EntityID", System.Int64.MinValue)
		_itemID = row.TryGetValueFromRow("ItemID", System.Int64.MinValue)
		_remove = row.TryGetValueFromRow("Remove", False)
	End Sub

	Public Sub New(reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Reads the reader's current record and never calls Read, so the caller positions it.
	''' closeAfterRead True, as the one-argument overload passes, closes the reader after this one
	''' record, which is why the list constructor passes False.
	''' </summary>
	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
		_transactionSupplyOrderContainerID = reader.TryGetValueFromReader("TransactionSupplyOrderContainerID", System.Int64.MinValue)
		_iTransaction_num = reader.TryGetValueFromReader("iTransaction_num", System.Int64.MinValue)
		_itemCode = reader.TryGetValueFromReader("ItemCode", CType(Nothing, System.String))
		_entryDate = reader.TryGetValueFromReader("EntryDate", MxConstants.DATETIME_NULL)
		_description = reader.TryGetValueFromReader("Description", CType(Nothing, System.String))
		_shipped_qty = reader.TryGetValueFromReader("Shipped_qty", 0.0)
		_returned_qty = reader.TryGetValueFromReader("Returned_qty", 0.0)
		_entityID = reader.TryGetValueFromReader("EntityID", System.Int64.MinValue)
		_itemID = reader.TryGetValueFromReader("ItemID", System.Int64.MinValue)
		_remove = reader.TryGetValueFromReader("Remove", False)
		If closeAfterRead Then reader.Close()
	End Sub

	Public Sub New(dictionary As IDictionary)
		' Strings fall back to String.Empty here, not Nothing, so a missing ItemCode from a
		' dictionary compares unequal to one missing from a reader.
		_transactionSupplyOrderContainerID = dictionary.TryGetValueFromDictionary("TransactionSupplyOrderContainerID", System.Int64.MinValue)
		_iTransaction_num = dictionary.TryGetValueFromDictionary("iTransaction_num", System.Int64.MinValue)
		_itemCode = dictionary.TryGetValueFromDictionary("ItemCode", System.String.Empty)
		_entryDate = dictionary.TryGetValueFromDictionary("EntryDate", MxConstants.DATETIME_NULL)
		_description = dictionary.TryGetValueFromDictionary("Description", System.String.Empty)
		_shipped_qty = dictionary.TryGetValueFromDictionary("Shipped_qty", 0.0)
		_returned_qty = dictionary.TryGetValueFromDictionary("Returned_qty", 0.0)
		_entityID = dictionary.TryGetValueFromDictionary("EntityID", System.Int64.MinValue)
		_itemID = dictionary.TryGetValueFromDictionary("ItemID", System.Int64.MinValue)
		_remove = dictionary.TryGetValueFromDictionary("Remove", False)
	End Sub

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _transactionSupplyOrderContainerID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _iTransaction_num As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _itemCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _entryDate As Date
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _description As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _shipped_qty As Double = 0.0
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _returned_qty As Double = 0.0
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _entityID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _itemID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _remove As Boolean = False

	''' <summary>
	''' Each value-type setter follows one pattern: compare with Equals, then on a change store the
	''' value, clear Items and notify.
	''' </summary>
	Public Overridable Property TransactionSupplyOrderContainerID As Long
		Get
			Return _transactionSupplyOrderContainerID
		End Get
		Set(value As Long)
			If Not _transactionSupplyOrderContainerID.Equals(value) Then
				_transactionSupplyOrderContainerID = value
				_items = Nothing
				OnPropertyChanged("TransactionSupplyOrderContainerID")
			End If
		End Set
	End Property

	Public Overridable Property iTransaction_num As Long
		Get
			Return _iTransaction_num
		End Get
		Set(value As Long)
			If Not _iTransaction_num.Equals(value) Then
				_iTransaction_num = value
				_items = Nothing
				OnPropertyChanged("iTransaction_num")
			End If
		End Set
	End Property

	Public Overridable Property ItemCode As String
		Get
			Return _itemCode
		End Get
		Set(value As String)
			' Null-aware comparison. Nothing to "A" hits the first clause, and OrElse stops before
			' Equals is called on Nothing. "A" to Nothing hits the third clause. "A" to "A" hits
			' none, so there is no event. Equals is ordinal and case-sensitive, so "a" to "A" is a
			' change.
			If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
				_itemCode = value
				_items = Nothing
				OnPropertyChanged("ItemCode")
			End If
		End Set
	End Property

	Public Overridable Property EntryDate As Date
		Get
			Return _entryDate
		End Get
		Set(value As Date)
			' DateTime.Equals compares the tick value, so assigning the same instant again raises
			' nothing.
			If Not _entryDate.Equals(value) Then
				_entryDate = value
				_items = Nothing
				OnPropertyChanged("EntryDate")
			End If
		End Set
	End Property

	Public Overridable Property Description As String
		Get
			Return _description
		End Get
		Set(value As String)
			' Same null-aware test as ItemCode.
			If (_description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing) Then
				_description = value
				_items = Nothing
				OnPropertyChanged("Description")
			End If
		End Set
	End Property

	Public Overridable Property Shipped_qty As Double
		Get
			Return _shipped_qty
		End Get
		Set(value As Double)
			' Double.Equals treats NaN as equal to NaN, so assigning NaN twice raises one event.
			' 0.0 and -0.0 also compare equal, so switching between them raises none.
			If Not _shipped_qty.Equals(value) Then
				_shipped_qty = value
				_items = Nothing
				OnPropertyChanged("Shipped_qty")
			End If
		End Set
	End Property

	Public Overridable Property Returned_qty As Double
		Get
			Return _returned_qty
		End Get
		Set(value As Double)
			If Not _returned_qty.Equals(value) Then
				_returned_qty = value
				_items = Nothing
				OnPropertyChanged("Returned_qty")
			End If
		End Set
	End Property

	Public Overridable Property EntityID As Long
		Get
			Return _entityID
		End Get
		Set(value As Long)
			If Not _entityID.Equals(value) Then
				_entityID = value
				_items = Nothing
				OnPropertyChanged("EntityID")
			End If
		End Set
	End Property

	Public Overridable Property ItemID As Long
		Get
			Return _itemID
		End Get
		Set(value As Long)
			If Not _itemID.Equals(value) Then
				_itemID = value
				_items = Nothing
				OnPropertyChanged("ItemID")
			End If
		End Set
	End Property

	Public Overridable Property Remove As Boolean
		Get
			Return _remove
		End Get
		Set(value As Boolean)
			' Only a real flip between False and True clears Items and notifies listeners.
			If Not _remove.Equals(value) Then
				_remove = value
				_items = Nothing
				OnPropertyChanged("Remove")
			End If
		End Set
	End Property

	Private _items As Dictionary(Of String, Object)
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
		Get
			' Rebuilt on demand after any setter set it to Nothing. The ten entries use the
			' property names as keys, in the same order as PropertyInformation.
			If (_items Is Nothing) Then
				_items = New Dictionary(Of String, Object)()
				_items.Add("TransactionSupplyOrderContainerID", _transactionSupplyOrderContainerID)
				_items.Add("iTransaction_num", _iTransaction_num)
				_items.Add("ItemCode", _itemCode)
				_items.Add("EntryDate", _entryDate)
				_items.Add("Description", _description)
				_items.Add("Shipped_qty", _shipped_qty)
				_items.Add("Returned_qty", _returned_qty)
				_items.Add("EntityID", _entityID)
				_items.Add("ItemID", _itemID)
				_items.Add("Remove", _remove)
			End If
			Return _items
		End Get
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As TransactionSupplyOrderContainer
	Public Shared ReadOnly Property Empty As TransactionSupplyOrderContainer
		Get
			' Created once through the setters on first access, so it holds the constructors'
			' fallback markers, with empty strings for ItemCode and Description. Later calls
			' return this same object.
			If (_empty Is Nothing) Then
				Dim emptyInstance As New TransactionSupplyOrderContainer()
				With emptyInstance
					.TransactionSupplyOrderContainerID = System.Int64.MinValue
					.iTransaction_num = System.Int64.MinValue
					.ItemCode = System.String.Empty
					.EntryDate = MxConstants.DATETIME_NULL
					.Description = System.String.Empty
					.Shipped_qty = 0.0
					.Returned_qty = 0.0
					.EntityID = System.Int64.MinValue
					.ItemID = System.Int64.MinValue
					.Remove = False
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property


	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim info = New PropertyInfoCollection()
		' GetProperty returns Nothing for a name that no longer matches a public property, so
		' these strings must track the property names.
		With GetType(TransactionSupplyOrderContainer)
			info.Add(.GetProperty("TransactionSupplyOrderContainerID"))
			info.Add(.GetProperty("iTransaction_num"))
			info.Add(.GetProperty("ItemCode"))
			info.Add(.GetProperty("EntryDate"))
			info.Add(.GetProperty("Description"))
			info.Add(.GetProperty("Shipped_qty"))
			info.Add(.GetProperty("Returned_qty"))
			info.Add(.GetProperty("EntityID"))
			info.Add(.GetProperty("ItemID"))
			info.Add(.GetProperty("Remove"))
		End With
		Return info
	End Function

	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		' Returns the full property set; TransactionSupplyOrderContainerList.CreateReader uses it
		' as the reader's column list.
		Return TransactionSupplyOrderContainer.PropertyInformation()
	End Function

End Class
