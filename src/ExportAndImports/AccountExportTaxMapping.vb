' Carries eleven values (export entity and accounting system ids, an item mapping level, id and
' name, a tax zone description, an account name and number, and a tax type, rate and mapping type)
' and moves them between data readers, dictionaries and a name-to-value view. Values enter through
' one of four constructors and are then read and written through overridable properties. Items is
' a dictionary built lazily from the fields. Every setter discards that cached dictionary, so the
' next read of Items reflects the latest writes. PropertyInformation names the same eleven
' properties by reflection, and the list type passes them to its data reader.
Imports RENVATEC.Utilities

Namespace ExportAndImports
''' <summary>
''' The field list, the Items keys, PropertyInformation, the constructors and Empty all name the
''' same eleven values, so adding or renaming a value means updating every one of them.
''' </summary>
<Serializable()> _
Public Class AccountExportTaxMapping
	Inherits MxBusinessObject

#Region " Private fields "

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _exportEntityID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _accSystemID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _itemMappingLevel As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _itemMappingID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _itemMappingName As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _taxZoneDesc As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _accountName As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _accountNumber As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _taxTypeID As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _taxRate As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _taxMappingTypeID As Integer


	''' <summary>
	''' Backing store for the shared Empty instance; it stays Nothing until Empty is first read.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As AccountExportTaxMapping

	''' <summary>
	''' Cached name-to-value snapshot built by Items; each setter sets it back to Nothing so the
	''' next read rebuilds it.
	''' </summary>
	Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#End Region

#Region " Constructors "

	''' <summary>
	''' Leaves every field at its type default (0 or Nothing), not at the MinValue values that Empty
	''' and the loading constructors use.
	''' </summary>
	Public Sub New()

	End Sub

	''' <summary>
	''' Assigns fields directly, so no setter runs; _items is still Nothing at this point, so there
	''' is no cache to clear.
	''' </summary>
	Public Sub New(exportEntityID As Long, accSystemID As Long, itemMappingLevel As String, itemMappingID As Long, itemMappingName As String, taxZoneDesc As String, accountName As String, accountNumber As String, taxTypeID As Integer, taxRate As Decimal,taxMappingTypeID As Integer)
		_exportEntityID = exportEntityID
		_accSystemID = accSystemID
		_itemMappingLevel = itemMappingLevel
		_itemMappingID = itemMappingID
		_itemMappingName = itemMappingName
		_taxZoneDesc = taxZoneDesc
		_accountName = accountName
		_accountNumber = accountNumber
		_taxTypeID = taxTypeID
		_taxRate = taxRate
		_taxMappingTypeID = taxMappingTypeID
	End Sub

	''' <summary>
	''' Reads only the reader's current row and never calls Read, so the caller must already have
	''' advanced the reader. Each column is looked up by name with a default argument: MinValue for
	''' the numbers and Nothing for the strings.
	''' </summary>
	Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)

		_exportEntityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ExportEntityID", Long.MinValue)
		_accSystemID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "AccSystemID", Long.MinValue)
		_itemMappingLevel = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemMappingLevel", Nothing)
		_itemMappingID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ItemMappingID", Long.MinValue)
		_itemMappingName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemMappingName", Nothing)
		_taxZoneDesc = MxDataUtility.TryGetValueFromReader(Of String)(reader, "TaxZoneDesc", Nothing)
		_accountName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AccountName", Nothing)
		_accountNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AccountNumber", Nothing)
		_taxTypeID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "TaxTypeID", Integer.MinValue)
		_taxRate = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TaxRate", Decimal.MinValue)
		_taxMappingTypeID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "TaxMappingTypeID", Integer.MinValue)

		' With the default True, the reader is closed after one row; the list constructor passes
		' False so it can keep calling Read.
		If closeAfterRead Then
			reader.Close()
		End If

	End Sub

	''' <summary>
	''' Uses the same key names as the reader constructor, but the string fields get String.Empty as
	''' their default here, where the reader constructor gives Nothing.
	''' </summary>
	Public Sub New(dictionary As IDictionary)

		_exportEntityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ExportEntityID", Long.MinValue)
		_accSystemID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "AccSystemID", Long.MinValue)
		_itemMappingLevel = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemMappingLevel", String.Empty)
		_itemMappingID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ItemMappingID", Long.MinValue)
		_itemMappingName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemMappingName", String.Empty)
		_taxZoneDesc = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "TaxZoneDesc", String.Empty)
		_accountName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AccountName", String.Empty)
		_accountNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AccountNumber", String.Empty)
		_taxTypeID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "TaxTypeID", Integer.MinValue)
		_taxRate = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TaxRate", Decimal.MinValue)
		_taxMappingTypeID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "TaxMappingTypeID", Integer.MinValue)

	End Sub

	''' <summary>
	''' Copies through the properties, so each assignment also clears _items. Strings are copied by
	''' reference, and .NET strings are immutable. The list's Copy method relies on this constructor
	''' to build new item objects.
	''' </summary>
	Public Sub New(source As AccountExportTaxMapping)
		ExportEntityID = source.ExportEntityID
		AccSystemID = source.AccSystemID
		ItemMappingLevel = source.ItemMappingLevel
		ItemMappingID = source.ItemMappingID
		ItemMappingName = source.ItemMappingName
		TaxZoneDesc = source.TaxZoneDesc
		AccountName = source.AccountName
		AccountNumber = source.AccountNumber
		TaxTypeID = source.TaxTypeID
		TaxRate = source.TaxRate
		TaxMappingTypeID = source.TaxMappingTypeID
	End Sub

#End Region

#Region " Mapped Properties "

	Public Overridable Property ExportEntityID As Long
		Get
			Return _exportEntityID
		End Get
		Set
			_exportEntityID = value
			' This clearing keeps Items in step; without it, Items would go on returning values
			' captured before this write.
			_items = Nothing
		End Set
	End Property

	Public Overridable Property AccSystemID As Long
		Get
			Return _accSystemID
		End Get
		Set
			_accSystemID = value
			_items = Nothing
		End Set
	End Property

	Public Overridable Property ItemMappingLevel As String
		Get
			Return _itemMappingLevel
		End Get
		Set
			_itemMappingLevel = value
			_items = Nothing
		End Set
	End Property

	Public Overridable Property ItemMappingID As Long
		Get
			Return _itemMappingID
		End Get
		Set
			_itemMappingID = value
			_items = Nothing
		End Set
	End Property

	Public Overridable Property ItemMappingName As String
		Get
			Return _itemMappingName
		End Get
		Set
			_itemMappingName = value
			_items = Nothing
		End Set
	End Property

	Public Overridable Property TaxZoneDesc As String
		Get
			Return _taxZoneDesc
		End Get
		Set
			_taxZoneDesc = value
			_items = Nothing
		End Set
	End Property

	Public Overridable Property AccountName As String
		Get
			Return _accountName
		End Get
		Set
			_accountName = value
			_items = Nothing
		End Set
	End Property

	Public Overridable Property AccountNumber As String
		Get
			Return _accountNumber
		End Get
		Set
			_accountNumber = value
			_items = Nothing
		End Set
	End Property

	Public Overridable Property TaxTypeID As Integer
		Get
			Return _taxTypeID
		End Get
		Set
			_taxTypeID = value
			_items = Nothing
		End Set
	End Property

	Public Overridable Property TaxRate As Decimal
		Get
			Return _taxRate
		End Get
		Set
			_taxRate = value
			_items = Nothing
		End Set
	End Property

	Public Overridable Property TaxMappingTypeID As Integer
		Get
			Return _taxMappingTypeID
		End Get
		Set
			_taxMappingTypeID = value
			_items = Nothing
		End Set
	End Property


#End Region


#Region " Un-mapped Properties "

	<System.Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
		Get
			' Built once and reused until a setter clears it; value-type fields are boxed at build
			' time, so the dictionary is a snapshot. Example: read Items, then set TaxRate to 0.2;
			' the next Items call builds a new dictionary holding 0.2, while the dictionary
			' returned earlier still holds the old rate.
			If _items Is Nothing Then
				_items = New System.Collections.Generic.Dictionary(Of String, Object)
				' The keys match the column names used by both loading constructors, and a
				' Dictionary(Of String, Object) implements IDictionary, so the result of Items can
				' be handed to the dictionary constructor.
				_items.Add("ExportEntityID", _exportEntityID)
				_items.Add("AccSystemID", _accSystemID)
				_items.Add("ItemMappingLevel", _itemMappingLevel)
				_items.Add("ItemMappingID", _itemMappingID)
				_items.Add("ItemMappingName", _itemMappingName)
				_items.Add("TaxZoneDesc", _taxZoneDesc)
				_items.Add("AccountName", _accountName)
				_items.Add("AccountNumber", _accountNumber)
				_items.Add("TaxTypeID", _taxTypeID)
				_items.Add("TaxRate", _taxRate)
				_items.Add("TaxMappingTypeID", _taxMappingTypeID)
			End If
			Return _items
		End Get
	End Property

	Public Shared ReadOnly Property Empty() As AccountExportTaxMapping
		Get
			' Created on first access and kept in the shared field, so every later call returns
			' the same instance, and a change made through its setters is seen by every caller
			' that uses Empty.
			If _empty Is Nothing Then
				Dim emptyInstance As New AccountExportTaxMapping
				With emptyInstance
					' The numbers use the same MinValue values as both loading constructors. The
					' strings use String.Empty, which matches the dictionary constructor but not
					' the reader one, where strings stay Nothing.
					.ExportEntityID = Long.MinValue
					.AccSystemID = Long.MinValue
					.ItemMappingLevel = String.Empty
					.ItemMappingID = Long.MinValue
					.ItemMappingName = String.Empty
					.TaxZoneDesc = String.Empty
					.AccountName = String.Empty
					.AccountNumber = String.Empty
					.TaxTypeID = Integer.MinValue
					.TaxRate = Decimal.MinValue
					.TaxMappingTypeID = Integer.MinValue
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

#End Region


#Region " Shared Methods "

	''' <summary>
	''' Builds a new collection on each call, in field order. GetProperty returns Nothing for a name
	''' that matches no property, so renaming a property without updating its string here puts
	''' Nothing into the collection.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection

		Dim result As PropertyInfoCollection = New PropertyInfoCollection
		Dim t As Type = GetType(AccountExportTaxMapping)
		result.Add(t.GetProperty("ExportEntityID"))
		result.Add(t.GetProperty("AccSystemID"))
		result.Add(t.GetProperty("ItemMappingLevel"))
		result.Add(t.GetProperty("ItemMappingID"))
		result.Add(t.GetProperty("ItemMappingName"))
		result.Add(t.GetProperty("TaxZoneDesc"))
		result.Add(t.GetProperty("AccountName"))
		result.Add(t.GetProperty("AccountNumber"))
		result.Add(t.GetProperty("TaxTypeID"))
		result.Add(t.GetProperty("TaxRate"))
		result.Add(t.GetProperty("TaxMappingTypeID"))


		Return result

	End Function

	''' <summary>
	''' Returns the same eleven properties as PropertyInformation; the list's CreateReader calls
	''' this one.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()
	End Function


#End Region


End Class
End Namespace
