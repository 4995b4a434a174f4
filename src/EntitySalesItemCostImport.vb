' Holds one row of a sales item cost import and reports through the IImportable members whether it
' may be imported. A row carries zone, store number, item code, cost date, cost type and amount,
' plus the database IDs resolved for them. IsValid runs Validate on first read and caches the
' verdict and warnings. Each real change made through a setter clears the Items cache and calls
' OnPropertyChanged, and the PropertyChanged handler drops the cached verdict and warnings so the
' next read revalidates. Items and PropertyInformation expose the same ten properties in the same
' order.
Imports System
Imports System.Data
Imports Brinofen.Common.Domain
Imports System.Xml.Serialization
Imports RENVATEC.Utilities.MxConstants
Imports Brinofen.Common.Data.DataHelper


<Serializable()> _
Public Class EntitySalesItemCostImport
	Inherits Brinofen.Common.Domain.EntityBase
	Implements IImportable

	Private _fieldCountCorrect As Boolean = True
	Private _recordImported As Boolean = False
	Private _recordNumber As Integer
	Private _validationErrors As New MxEventList()
	Private _validator As IValidator
	Private _isValid As Boolean

	Private _hasBeenValidated As Boolean = False

	''' <summary>
	''' Each failed check adds a warning that names RecordNumber and sets _isValid to False, but
	''' every check still runs, so one pass reports all problems at once. The ID properties must
	''' already be filled in by the caller; this method only checks whether they hold values.
	''' Warnings are appended here and never cleared here, so only the PropertyChanged handler
	''' empties the list.
	''' </summary>
	Private Sub Validate()
		_isValid = True

		If String.IsNullOrEmpty(ItemCode) Then
			_isValid = False
			_validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("Import Record #{0}: Missing ItemCode", RecordNumber)))
		ElseIf Not (SalesItemID.HasValue) Then
			_isValid = False
			_validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("Import Record #{0}: Item Code '{1}' does not exist in MX Database", RecordNumber, ItemCode)))
		End If

		' At least one of Zone and StoreNumber is required, and when both are given each is
		' checked against its own ID. Example: StoreNumber "12" with EntityID 0 and an empty Zone
		' gives exactly one store warning, because an ID of 0 counts as unresolved just like
		' Nothing.
		If String.IsNullOrEmpty(Zone) And String.IsNullOrEmpty(StoreNumber) Then
			_isValid = False
			_validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("Import Record #{0}: Missing Zone or StoreNumber", RecordNumber)))
		Else

			If Not String.IsNullOrEmpty(StoreNumber) Then
				If Not (EntityID.HasValue) OrElse (EntityID.Value = 0) Then
					_isValid = False
					_validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("Import Record #{0}: Store Number '{1}' does not exist in MX Database", RecordNumber, StoreNumber)))
				End If
			End If

			If Not String.IsNullOrEmpty(Zone) Then
				If Not (ZoneID.HasValue) OrElse (ZoneID.Value = 0) Then
					_isValid = False
					_validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("Import Record #{0}: Zone '{1}' does not exist in MX Database", RecordNumber, Zone)))
				End If
			End If



		End If

		' CostType is optional; only a supplied text that did not resolve to a CostTypeEnum value
		' is rejected.
		If Not String.IsNullOrEmpty(CostType) Then
			If Not CostTypeEnum.HasValue Then
				_isValid = False
				_validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("Import Record #{0}: Invalide Cost Type '{1}'.", RecordNumber, CostType)))
			End If
		End If

		' The external validator runs only when every built-in check has passed, and its result
		' replaces the verdict outright.
		If _isValid AndAlso _validator IsNot Nothing Then
			_isValid = _validator.Validate(Me)
		End If

		' Marks the verdict as current so that IsValid does not rerun the checks until a property
		' change resets this flag.
		_hasBeenValidated = True
	End Sub

	''' <summary>
	''' Validation is lazy: the first read runs Validate, and later reads return the cached result.
	''' Assigning ExternalValidator after a read does not reset that cache.
	''' </summary>
	Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
		Get
			If Not _hasBeenValidated Then
				Validate()
			End If
			Return _isValid
		End Get
	End Property

	Public Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
		Get
			Return _validator
		End Get
		Set(ByVal Value As IValidator)
			_validator = Value
		End Set
	End Property

	''' <summary>
	''' Validate fills this list, so it stays empty until IsValid has been read at least once.
	''' </summary>
	Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
		Get
			Return _validationErrors
		End Get
	End Property
	''' <summary>
	''' Runs when PropertyChanged is raised for this instance. Resetting here forces the next
	''' IsValid read to validate the new values and removes warnings that may no longer apply.
	''' </summary>
	Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PropertyChanged
		_hasBeenValidated = False
		_validationErrors.Clear()
	End Sub

	Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
		Get
			Return _fieldCountCorrect
		End Get
		Set(ByVal Value As Boolean)
			_fieldCountCorrect = Value
		End Set
	End Property

	''' <summary>
	''' Always returns Nothing, so no entity key is reported for these rows.
	''' </summary>
	Public Function GetEntityID() As System.Nullable(Of Long) Implements IImportable.GetEntityID
		Return Nothing
	End Function

	''' <summary>
	''' Identifies the row by ItemCode alone, for example "Entity Sales Item Code: A1". Rows that
	''' share a code produce the same text, so RecordNumber is what tells them apart in warnings.
	''' </summary>
	Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
		Get
			Dim s As New Text.StringBuilder

			s.Append(String.Format("Entity Sales Item Code: {0}", ItemCode))

			Return s.ToString
		End Get
	End Property

	Public Property RecordImported() As Boolean Implements IImportable.RecordImported
		Get
			Return _recordImported
		End Get
		Set(ByVal Value As Boolean)
			_recordImported = Value
		End Set
	End Property
	''' <summary>
	''' Each read returns a new empty dictionary and any assigned value is discarded, so this record
	''' keeps no translations.
	''' </summary>
	<XmlIgnore()> _
	Public Property Translations() As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
		Get
			Return New Generic.Dictionary(Of String, String)
		End Get
		Set(ByVal Value As Generic.Dictionary(Of String, String))

		End Set
	End Property

	Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
		Get
			Return _recordNumber
		End Get
		Set(ByVal Value As Integer)
			_recordNumber = Value
		End Set
	End Property

#Region " Private Members "

	''' <summary>
	''' Cache for Items. The setters set it to Nothing when their value changes.
	''' </summary>
	Private _items As Dictionary(Of String, Object)

	''' <summary>
	''' The constructors that take values, a reader or a dictionary write these fields directly and
	''' skip change notification. The setters are the path that clears _items and, through
	''' PropertyChanged, the validation state.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _zone As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _storeNumber As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _itemCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _costDate As Date
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _costType As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _salesCost As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _entityID As System.Nullable(Of Long)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _zoneID As System.Nullable(Of Integer)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _salesItemID As System.Nullable(Of Long)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _costTypeEnum As System.Nullable(Of Short)

#End Region

#Region " Public Properties "
	Public Overridable Property Zone() As String
		Get
			Return _zone
		End Get
		Set(ByVal Value As String)
			' Compares with ordinal String.Equals and allows Nothing on either side. Nothing to ""
			' counts as a change, "N1" to "N1" does not, "N1" to "n1" does, and "N1" to Nothing
			' does.
			If (_zone Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _zone.Equals(Value)) OrElse (Value Is Nothing AndAlso _zone IsNot Nothing) Then
				_zone = Value
				_items = Nothing
				OnPropertyChanged("Zone")
			End If
		End Set
	End Property

	Public Overridable Property StoreNumber() As String
		Get
			Return _storeNumber
		End Get
		Set(ByVal Value As String)
			If (_storeNumber Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _storeNumber.Equals(Value)) OrElse (Value Is Nothing AndAlso _storeNumber IsNot Nothing) Then
				_storeNumber = Value
				_items = Nothing
				OnPropertyChanged("StoreNumber")
			End If
		End Set
	End Property

	Public Overridable Property ItemCode() As String
		Get
			Return _itemCode
		End Get
		Set(ByVal Value As String)
			If (_itemCode Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _itemCode.Equals(Value)) OrElse (Value Is Nothing AndAlso _itemCode IsNot Nothing) Then
				_itemCode = Value
				_items = Nothing
				OnPropertyChanged("ItemCode")
			End If
		End Set
	End Property

	''' <summary>
	''' Date and Decimal compare by value, so assigning an equal value raises no change and keeps
	''' the caches.
	''' </summary>
	Public Overridable Property CostDate() As Date
		Get
			Return _costDate
		End Get
		Set(ByVal Value As Date)
			If _costDate <> Value Then
				_costDate = Value
				_items = Nothing
				OnPropertyChanged("CostDate")
			End If
		End Set
	End Property

	Public Overridable Property CostType() As String
		Get
			Return _costType
		End Get
		Set(ByVal Value As String)
			If (_costType Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _costType.Equals(Value)) OrElse (Value Is Nothing AndAlso _costType IsNot Nothing) Then
				_costType = Value
				_items = Nothing
				OnPropertyChanged("CostType")
			End If
		End Set
	End Property

	Public Overridable Property SalesCost() As Decimal
		Get
			Return _salesCost
		End Get
		Set(ByVal Value As Decimal)
			If _salesCost <> Value Then
				_salesCost = Value
				_items = Nothing
				OnPropertyChanged("SalesCost")
			End If
		End Set
	End Property

	Public Overridable Property EntityID() As System.Nullable(Of Long)
		Get
			Return _entityID
		End Get
		Set(ByVal Value As System.Nullable(Of Long))
			' With Value Nothing and the field empty, neither clause holds and nothing happens.
			' With field 5 and Value 5, CObj boxes 5L and Equals returns True, so there is no
			' change. With field 5 and Value Nothing, CObj yields Nothing, Equals returns False,
			' and the field is cleared.
			If (Not _entityID.HasValue AndAlso Value.HasValue) OrElse (_entityID.HasValue AndAlso Not _entityID.Value.Equals(CObj(Value))) Then
				_entityID = Value
				_items = Nothing
				OnPropertyChanged("EntityID")
			End If
		End Set
	End Property

	Public Overridable Property ZoneID() As System.Nullable(Of Integer)
		Get
			Return _zoneID
		End Get
		Set(ByVal Value As System.Nullable(Of Integer))
			If (Not _zoneID.HasValue AndAlso Value.HasValue) OrElse (_zoneID.HasValue AndAlso Not _zoneID.Value.Equals(CObj(Value))) Then
				_zoneID = Value
				_items = Nothing
				OnPropertyChanged("ZoneID")
			End If
		End Set
	End Property

	Public Overridable Property SalesItemID() As System.Nullable(Of Long)
		Get
			Return _salesItemID
		End Get
		Set(ByVal Value As System.Nullable(Of Long))
			If (Not _salesItemID.HasValue AndAlso Value.HasValue) OrElse (_salesItemID.HasValue AndAlso Not _salesItemID.Value.Equals(CObj(Value))) Then
				_salesItemID = Value
				_items = Nothing
				OnPropertyChanged("SalesItemID")
			End If
		End Set
	End Property

	Public Overridable Property CostTypeEnum() As System.Nullable(Of Short)
		Get
			Return _costTypeEnum
		End Get
		Set(ByVal Value As System.Nullable(Of Short))
			If (Not _costTypeEnum.HasValue AndAlso Value.HasValue) OrElse (_costTypeEnum.HasValue AndAlso Not _costTypeEnum.Value.Equals(CObj(Value))) Then
				_costTypeEnum = Value
				_items = Nothing
				OnPropertyChanged("CostTypeEnum")
			End If
		End Set
	End Property

#End Region


#Region " Constructors "

	Public Sub New()

	End Sub

	''' <summary>
	''' Fields are assigned directly, so no PropertyChanged is raised, and the new instance starts
	''' unvalidated and without an Items cache.
	''' </summary>
	Public Sub New(ByVal zone As String, ByVal storeNumber As String, ByVal itemCode As String, ByVal costDate As Date, ByVal costType As String, ByVal salesCost As Decimal, ByVal entityID As System.Nullable(Of Long), ByVal zoneID As System.Nullable(Of Integer), ByVal salesItemID As System.Nullable(Of Long), ByVal costTypeEnum As System.Nullable(Of Short))
		_zone = zone
		_storeNumber = storeNumber
		_itemCode = itemCode
		_costDate = costDate
		_costType = costType
		_salesCost = salesCost
		_entityID = entityID
		_zoneID = zoneID
		_salesItemID = salesItemID
		_costTypeEnum = costTypeEnum
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Each column read is given a fallback. Text and IDs fall back to Nothing, the date to
	''' DATETIME_NULL and the cost to Decimal.MinValue; the last two serve as no-value markers
	''' because Date and Decimal cannot hold Nothing.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		_zone = TryGetValueFromReader(reader, "Zone", CStr(Nothing))
		_storeNumber = TryGetValueFromReader(reader, "StoreNumber", CStr(Nothing))
		_itemCode = TryGetValueFromReader(reader, "ItemCode", CStr(Nothing))
		_costDate = TryGetValueFromReader(reader, "CostDate", CDate(DATETIME_NULL))
		_costType = TryGetValueFromReader(reader, "CostType", CStr(Nothing))
		_salesCost = TryGetValueFromReader(reader, "SalesCost", Decimal.MinValue)
		_entityID = TryGetValueFromReader(reader, "EntityID", CType(Nothing, System.Nullable(Of Long)))
		_zoneID = TryGetValueFromReader(reader, "ZoneID", CType(Nothing, System.Nullable(Of Integer)))
		_salesItemID = TryGetValueFromReader(reader, "SalesItemID", CType(Nothing, System.Nullable(Of Long)))
		_costTypeEnum = TryGetValueFromReader(reader, "CostTypeEnum", CType(Nothing, System.Nullable(Of Short)))

		' The single-argument overload passes True, so the caller's reader is closed after this
		' row unless False is given.
		If closeAfterRead Then
			reader.Close()
		End If

	End Sub

	''' <summary>
	''' Unlike the reader overload, text here falls back to String.Empty instead of Nothing.
	''' Validate treats both as missing, so the verdict is the same either way.
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)
		_zone = TryGetValueFromDictionary(dictionary, "Zone", String.Empty)
		_storeNumber = TryGetValueFromDictionary(dictionary, "StoreNumber", String.Empty)
		_itemCode = TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
		_costDate = TryGetValueFromDictionary(dictionary, "CostDate", CDate(DATETIME_NULL))
		_costType = TryGetValueFromDictionary(dictionary, "CostType", String.Empty)
		_salesCost = TryGetValueFromDictionary(dictionary, "SalesCost", Decimal.MinValue)
		_entityID = TryGetValueFromDictionary(dictionary, "EntityID", CType(Nothing, System.Nullable(Of Long)))
		_zoneID = TryGetValueFromDictionary(dictionary, "ZoneID", CType(Nothing, System.Nullable(Of Integer)))
		_salesItemID = TryGetValueFromDictionary(dictionary, "SalesItemID", CType(Nothing, System.Nullable(Of Long)))
		_costTypeEnum = TryGetValueFromDictionary(dictionary, "CostTypeEnum", CType(Nothing, System.Nullable(Of Short)))
	End Sub

	''' <summary>
	''' Copies through the setters, so each value that differs from the default raises
	''' PropertyChanged during construction. RecordNumber, the external validator and the import
	''' flags are not copied.
	''' </summary>
	Public Sub New(ByVal source As EntitySalesItemCostImport)
		Zone = source.Zone
		StoreNumber = source.StoreNumber
		ItemCode = source.ItemCode
		CostDate = source.CostDate
		CostType = source.CostType
		SalesCost = source.SalesCost
		EntityID = source.EntityID
		ZoneID = source.ZoneID
		SalesItemID = source.SalesItemID
		CostTypeEnum = source.CostTypeEnum
	End Sub

#End Region

	''' <summary>
	''' Built on first read from the backing fields, in the same order as PropertyInformation. It is
	''' then reused until a setter sets _items to Nothing.
	''' </summary>
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)

				_items.Add("Zone", _zone)
				_items.Add("StoreNumber", _storeNumber)
				_items.Add("ItemCode", _itemCode)
				_items.Add("CostDate", _costDate)
				_items.Add("CostType", _costType)
				_items.Add("SalesCost", _salesCost)
				_items.Add("EntityID", _entityID)
				_items.Add("ZoneID", _zoneID)
				_items.Add("SalesItemID", _salesItemID)
				_items.Add("CostTypeEnum", _costTypeEnum)

			End If
			Return _items
		End Get
	End Property


	''' <summary>
	''' Created on first read and then shared by all callers. Because it is an ordinary mutable
	''' instance filled through the setters, editing it changes what every later caller of Empty
	''' receives.
	''' </summary>
	Public Shared ReadOnly Property Empty() As EntitySalesItemCostImport
		Get
			If _empty Is Nothing Then
				_empty = New EntitySalesItemCostImport()
				With _empty
					.Zone = String.Empty
					.StoreNumber = String.Empty
					.ItemCode = String.Empty
					.CostDate = DATETIME_NULL
					.CostType = String.Empty
					.SalesCost = Decimal.MinValue
					.EntityID = Nothing
					.ZoneID = Nothing
					.SalesItemID = Nothing
					.CostTypeEnum = Nothing

				End With
			End If
			Return _empty
		End Get
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As EntitySalesItemCostImport

	''' <summary>
	''' Builds a fresh collection on each call by reflecting over the ten public properties by name.
	''' A property renamed without updating its string here makes GetProperty return Nothing for
	''' that entry.
	''' </summary>
	Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		Dim info As New RENVATEC.Utilities.PropertyInfoCollection()
		Dim thisClass As Type = GetType(EntitySalesItemCostImport)


		info.Add(thisClass.GetProperty("Zone"))
		info.Add(thisClass.GetProperty("StoreNumber"))
		info.Add(thisClass.GetProperty("ItemCode"))
		info.Add(thisClass.GetProperty("CostDate"))
		info.Add(thisClass.GetProperty("CostType"))
		info.Add(thisClass.GetProperty("SalesCost"))
		info.Add(thisClass.GetProperty("EntityID"))
		info.Add(thisClass.GetProperty("ZoneID"))
		info.Add(thisClass.GetProperty("SalesItemID"))
		info.Add(thisClass.GetProperty("CostTypeEnum"))
		Return info
	End Function

	''' <summary>
	''' Returns the same list as PropertyInformation, because each property maps to a reader column
	''' of the same name in the reader constructor.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		Return PropertyInformation()
	End Function

End Class
