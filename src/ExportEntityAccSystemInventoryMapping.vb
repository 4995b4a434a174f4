' Represents one inventory mapping of an export entity under an accounting system, linking an
' inventory category and item code to a primary and an additional account name and number,
' together with a list type loaded from a data reader. Field changes go through setters that
' discard the cached dictionary behind Items, so Items is rebuilt from current values on its next
' read. Instances are built from explicit values, the reader's current row, a dictionary or
' another instance. Empty gives one shared sentinel instance.
Imports System.Collections.Generic
Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

<Serializable()> _
Public Class ExportEntityAccSystemInventoryMapping
	Inherits MxBusinessObject

#Region "Properties"

	Private _exportEntityID As Long
	Public Property ExportEntityID As Long
		Get
			Return Me._exportEntityID
		End Get
		Set(value As Long)
			Me._exportEntityID = value
			Me._items = Nothing
		End Set
	End Property

	Private _accSystemID As Long
	Public Property AccSystemID As Long
		Get
			Return Me._accSystemID
		End Get
		Set(value As Long)
			Me._accSystemID = value
			Me._items = Nothing
		End Set
	End Property

	''' <summary>
	''' Short, so its missing-value sentinel is Short.MinValue (-32768), while the other IDs use
	''' Long.MinValue.
	''' </summary>
	Private _inventoryMappingID As Short
	Public Property InventoryMappingID As Short
		Get
			Return Me._inventoryMappingID
		End Get
		Set(value As Short)
			Me._inventoryMappingID = value
			Me._items = Nothing
		End Set
	End Property

	Private _inventoryCategoryID As Long
	Public Property InventoryCategoryID As Long
		Get
			Return Me._inventoryCategoryID
		End Get
		Set(value As Long)
			Me._inventoryCategoryID = value
			Me._items = Nothing
		End Set
	End Property

	Private _inventoryCategoryDesc As String
	Public Property InventoryCategoryDesc As String
		Get
			Return Me._inventoryCategoryDesc
		End Get
		Set(value As String)
			Me._inventoryCategoryDesc = value
			Me._items = Nothing
		End Set
	End Property

	Private _inventoryItemCode As String
	Public Property InventoryItemCode As String
		Get
			Return Me._inventoryItemCode
		End Get
		Set(value As String)
			Me._inventoryItemCode = value
			Me._items = Nothing
		End Set
	End Property

	Private _accountName As String
	Public Property AccountName As String
		Get
			Return Me._accountName
		End Get
		Set(value As String)
			Me._accountName = value
			Me._items = Nothing
		End Set
	End Property

	Private _accountNumber As String
	Public Property AccountNumber As String
		Get
			Return Me._accountNumber
		End Get
		Set(value As String)
			Me._accountNumber = value
			Me._items = Nothing
		End Set
	End Property

	Private _accountNameAdditional As String
	Public Property AccountNameAdditional As String
		Get
			Return Me._accountNameAdditional
		End Get
		Set(value As String)
			Me._accountNameAdditional = value
			Me._items = Nothing
		End Set
	End Property

	Private _accountNumberAdditional As String
	Public Property AccountNumberAdditional As String
		Get
			Return Me._accountNumberAdditional
		End Get
		Set(value As String)
			Me._accountNumberAdditional = value
			Me._items = Nothing
		End Set
	End Property

#End Region

#Region "Constructors"
	''' <summary>
	''' Fields keep their type defaults, 0 for the IDs and Nothing for the strings, which differ
	''' from the sentinel values that Empty holds.
	''' </summary>
	Public Sub New()

	End Sub

	''' <summary>
	''' Assigns the backing fields directly; no cache exists yet, so bypassing the setters loses
	''' nothing.
	''' </summary>
	Public Sub New(ByVal exportEntityID As Long, _
								 ByVal accSystemID As Long, _
								 ByVal inventoryMappingID As Short, _
								 ByVal inventoryCategoryID As Long, _
								 ByVal inventoryCategoryDesc As String, _
								 ByVal inventoryItemCode As String, _
								 ByVal accountName As String, _
								 ByVal accountNumber As String, _
								 ByVal accountNameAdditional As String, _
								 ByVal accountNumberAdditional As String)
		Me._exportEntityID = exportEntityID
		Me._accSystemID = accSystemID
		Me._inventoryMappingID = inventoryMappingID
		Me._inventoryCategoryID = inventoryCategoryID
		Me._inventoryCategoryDesc = inventoryCategoryDesc
		Me._inventoryItemCode = inventoryItemCode
		Me._accountName = accountName
		Me._accountNumber = accountNumber
		Me._accountNameAdditional = accountNameAdditional
		Me._accountNumberAdditional = accountNumberAdditional
	End Sub

	''' <summary>
	''' Reads one row at the reader's current position and does not call Read itself. IDs fall back
	''' to their type's MinValue and strings to Nothing. The reader is closed on return unless
	''' closeAfterRead is False, which the list constructor passes so it can keep reading.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		Me._exportEntityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ExportEntityID", Long.MinValue)
		Me._accSystemID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "AccSystemID", Long.MinValue)
		Me._inventoryMappingID = MxDataUtility.TryGetValueFromReader(Of Short)(reader, "InventoryMappingID", Short.MinValue)
		Me._inventoryCategoryID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "InventoryCategoryID", Long.MinValue)
		Me._inventoryCategoryDesc = MxDataUtility.TryGetValueFromReader(Of String)(reader, "InventoryCategoryDesc", Nothing)
		Me._inventoryItemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "InventoryItemCode", Nothing)
		Me._accountName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AccountName", Nothing)
		Me._accountNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AccountNumber", Nothing)
		Me._accountNameAdditional = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AccountNameAdditional", Nothing)
		Me._accountNumberAdditional = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AccountNumberAdditional", Nothing)
		If (closeAfterRead) Then
			reader.Close()
		End If
	End Sub

	''' <summary>
	''' Same keys as the reader constructor, but strings fall back to String.Empty, so a dictionary
	''' lacking AccountNameAdditional gives an empty string where a reader would give Nothing.
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)
		Me._exportEntityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ExportEntityID", Long.MinValue)
		Me._accSystemID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "AccSystemID", Long.MinValue)
		Me._inventoryMappingID = MxDataUtility.TryGetValueFromDictionary(Of Short)(dictionary, "InventoryMappingID", Short.MinValue)
		Me._inventoryCategoryID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "InventoryCategoryID", Long.MinValue)
		Me._inventoryCategoryDesc = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "InventoryCategoryDesc", String.Empty)
		Me._inventoryItemCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "InventoryItemCode", String.Empty)
		Me._accountName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AccountName", String.Empty)
		Me._accountNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AccountNumber", String.Empty)
		Me._accountNameAdditional = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AccountNameAdditional", String.Empty)
		Me._accountNumberAdditional = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AccountNumberAdditional", String.Empty)
	End Sub

	''' <summary>
	''' Each setter clears _items, so the copy starts without a cache and builds its own the first
	''' time Items is read.
	''' </summary>
	Public Sub New(ByVal source As ExportEntityAccSystemInventoryMapping)
		Me.ExportEntityID = source.ExportEntityID
		Me.AccSystemID = source.AccSystemID
		Me.InventoryMappingID = source.InventoryMappingID
		Me.InventoryCategoryID = source.InventoryCategoryID
		Me.InventoryCategoryDesc = source.InventoryCategoryDesc
		Me.InventoryItemCode = source.InventoryItemCode
		Me.AccountName = source.AccountName
		Me.AccountNumber = source.AccountNumber
		Me.AccountNameAdditional = source.AccountNameAdditional
		Me.AccountNumberAdditional = source.AccountNumberAdditional
	End Sub

#End Region

#Region "Methods"
	Private _items As Dictionary(Of String, Object)
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
		Get
			' Filled once and then reused; the Short and Long fields are boxed, so the dictionary
			' keeps the values as of this moment until a setter discards it.
			If (Me._items Is Nothing) Then
				Me._items = New Dictionary(Of String, Object)()
				Me._items.Add("ExportEntityID", Me._exportEntityID)
				Me._items.Add("AccSystemID", Me._accSystemID)
				Me._items.Add("InventoryMappingID", Me._inventoryMappingID)
				Me._items.Add("InventoryCategoryID", Me._inventoryCategoryID)
				Me._items.Add("InventoryCategoryDesc", Me._inventoryCategoryDesc)
				Me._items.Add("InventoryItemCode", Me._inventoryItemCode)
				Me._items.Add("AccountName", Me._accountName)
				Me._items.Add("AccountNumber", Me._accountNumber)
				Me._items.Add("AccountNameAdditional", Me._accountNameAdditional)
				Me._items.Add("AccountNumberAdditional", Me._accountNumberAdditional)
			End If
			Return Me._items
		End Get
	End Property
#End Region

#Region "Empty Property"

	Private Shared _empty As ExportEntityAccSystemInventoryMapping
	Public Shared ReadOnly Property Empty() As ExportEntityAccSystemInventoryMapping
		Get
			' Creates one instance on first access and returns it on every later call; because its
			' properties are writable, changing it changes the sentinel for all callers.
			If (_empty Is Nothing) Then
				Dim emptyInstance As New ExportEntityAccSystemInventoryMapping()
				With emptyInstance
					.ExportEntityID = Long.MinValue
					.AccSystemID = Long.MinValue
					.InventoryMappingID = Short.MinValue
					.InventoryCategoryID = Long.MinValue
					.InventoryCategoryDesc = String.Empty
					.InventoryItemCode = String.Empty
					.AccountName = String.Empty
					.AccountNumber = String.Empty
					.AccountNameAdditional = String.Empty
					.AccountNumberAdditional = String.Empty
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property
#End Region

End Class

<Serializable()> _
Public Class ExportEntityAccSystemInventoryMappingList
	Inherits List(Of ExportEntityAccSystemInventoryMapping)

#Region "Constructors"

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Each row is read with closeAfterRead False so the loop can call Read again; after Read
	''' returns False the reader is closed if still open. An empty result leaves the list empty.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader)
		MyBase.New()
		While (reader.Read())
			MyBase.Add(New ExportEntityAccSystemInventoryMapping(reader, False))
		End While

		If (Not reader.IsClosed) Then
			reader.Close()
		End If
	End Sub

#End Region

#Region "Methods"
	''' <summary>
	''' Copies the elements into a new List of the base type through an array, so adding to or
	''' removing from the result leaves this list unchanged; the mapping objects themselves are
	''' shared.
	''' </summary>
	Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
		Return New List(Of MxBusinessObject)(MyBase.ToArray())
	End Function
#End Region

End Class
