' Holds one recipe class row during import and checks it against import rules. Validate runs
' lazily the first time IsValid is read and adds one message to ValidationErrors per failed rule,
' each tagged with RecordNumber. Setters raise PropertyChanged only on a real change, and the
' class's own handler then clears the errors and marks the row for revalidation. The resolved ID
' properties must therefore be filled before IsValid is read. Setters also drop the cached Items
' dictionary so it is rebuilt from current values.
Imports System.Text
Imports System.Data
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports System.Reflection
Imports RENVATEC.Utilities.ExtensionMethods
Imports System.ComponentModel
Imports Brinofen.Common.Providers

<Serializable()> _
Public Class RecipeClassImport
	Inherits EntityBase
	Implements IImportable

	''' <summary>
	''' Both flags change only through their IImportable properties; the import flag starts False
	''' and the field-count flag starts True.
	''' </summary>
	Dim _fieldCountCorrect As Boolean = True
	Dim _recordImported As Boolean = False
	Dim _recordNumber As Integer

	''' <summary>
	''' Filled by Validate, which never clears it itself. Only PropertyChangedHandler empties it,
	''' and that handler also forces the next IsValid read to run Validate again, so messages are
	''' never added twice for one state.
	''' </summary>
	Private _validationErrors As MxEventList = New MxEventList()
	Private _validator As IValidator


#Region "Validation Code"

	'Below is all the Validation Code
	'---------------------------------------------------------------------------------
	Private Sub Validate()

		' Starts as valid. Each failing rule below sets False and adds its own message, so every
		' failure is reported together rather than stopping at the first.
		_isValid = True

		' There are two outcomes: a null or empty ClassCode is reported as missing, while a
		' present code whose ClassID has no value is reported as invalid. ClassID must be resolved
		' before validation for a present code to pass.
		If String.IsNullOrEmpty(Me.ClassCode) Then
			_isValid = False
			_validationErrors.Add(New MxEvent(MxEvent.EventType.Error,
											  String.Format("Import Record #{0} : Missing Recipe ClassCode",
															RecordNumber)))
		ElseIf Not Me.ClassID.HasValue Then
			_isValid = False
			_validationErrors.Add(New MxEvent(MxEvent.EventType.Error,
											  String.Format("Import Record #{0} : Invalid Recipe ClassCode '{1}'",
															RecordNumber, Me.ClassCode)))
		End If


		' Follows the same two-step rule for RecipeUOM and RecipeUOMID; the message names
		' ClassCode so the error can be traced to its row.
		If String.IsNullOrEmpty(Me.RecipeUOM) Then
			_isValid = False
			_validationErrors.Add(New MxEvent(MxEvent.EventType.Error,
											  String.Format("Import Record #{0} : Missing RecipeUOM for Recipe Class '{1}'",
															RecordNumber, Me.ClassCode)))
		ElseIf Not Me.RecipeUOMID.HasValue Then
			_isValid = False
			_validationErrors.Add(New MxEvent(MxEvent.EventType.Error,
											  String.Format("Import Record #{0} : Invalid RecipeUOM for Recipe Class '{1}'",
															RecordNumber, Me.ClassCode)))
		End If

		'Quantity Validation
		If Me.Quantity = 0 OrElse Me.Quantity = Decimal.MinValue Then
			' Decimal.MinValue is the fallback the reader and dictionary constructors pass for
			' Quantity, so both zero and that sentinel count as missing. Any other negative
			' amount, such as -5, passes.
			_isValid = False
			_validationErrors.Add(New MxEvent(MxEvent.EventType.Error,
											  String.Format("Import Record #{0} : Missing quantity for Recipe Class '{1}'",
															RecordNumber, Me.ClassCode)))
		End If

		'Zone Validation
		If (Not String.IsNullOrEmpty(Me.Zone)) And (Not Me.ZoneID.HasValue) Then
			' Zone is optional: a null or empty Zone passes whatever ZoneID holds, but a named
			' Zone with no ZoneID fails.
			_isValid = False
			_validationErrors.Add(New MxEvent(MxEvent.EventType.Error,
											  String.Format("Import Record #{0} : Invalid Zone for Recipe Class '{1}'",
															RecordNumber, Me.ClassCode)))

		End If

		'Service Type Validation
		If Not Me.ServiceTypeID.HasValue Then
			' Unlike Zone, ServiceTypeID is required even when the ServiceType text is empty, so a
			' row with no resolved service type always fails here.
			_isValid = False
			_validationErrors.Add(New MxEvent(MxEvent.EventType.Error,
											  String.Format("Import Record #{0} : Invalid Service Type for Recipe Class '{1}'",
															RecordNumber, Me.ClassCode)))
		End If

		'Classification Validation
		If ((Me.Classification <> Item.Classification.Inventory.ToString) AndAlso
			(Me.Classification <> Item.Classification.Packaging.ToString) AndAlso
			(Me.Classification <> Item.Classification.Wages.ToString)) Then
			' Classification must equal the text of the Inventory, Packaging or Wages member of
			' Item.Classification; Nothing compares as an empty string and fails. Because the
			' default is "Inventory", rows that never set it pass.
			_isValid = False
			_validationErrors.Add(New MxEvent(MxEvent.EventType.Error,
											  String.Format("Import Record #{0} : Invalid Classification for Recipe Class '{1}'",
															RecordNumber, Me.ClassCode)))

		End If

		'WastePercentage Validation
		If (Me.WastePercentage < 0) Or (Me.WastePercentage >= 100) Then
			' The accepted range is 0 up to but not including 100: 0 and 99.5 pass, while 100 and
			' -1 fail. The Decimal.MinValue fallback used by the reader and dictionary
			' constructors also fails, whereas a default-constructed instance holds 0 and passes.
			_isValid = False
			_validationErrors.Add(New MxEvent(MxEvent.EventType.Error,
											  String.Format("Import Record #{0} : Invalid WastePercentage for Recipe Class '{1}'",
															RecordNumber, Me.ClassCode)))
		End If

		'Have the Validation Rules been tested yet
		_hasBeenValidated = True

	End Sub

	Private _isValid As Boolean

	''' <summary>
	''' Runs Validate only if it has not run since the last property change; repeated reads return
	''' the stored result without adding messages.
	''' </summary>
	Public ReadOnly Property IsValid() As Boolean Implements IValidatable.IsValid
		Get
			'See if the Validation Rules have been tested yet
			If Not _hasBeenValidated Then Validate()
			Return _isValid

		End Get
	End Property

	<System.Xml.Serialization.XmlIgnore()> _
	Public Property ExternalValidator() As IValidator Implements IValidatable.ExternalValidator
		Get
			Return _validator
		End Get
		Set(ByVal Value As IValidator)
			_validator = Value
		End Set
	End Property


	''' <summary>
	''' Returns the live list rather than a copy. It stays empty until IsValid is read and is
	''' cleared by any reported property change.
	''' </summary>
	Public ReadOnly Property ValidationErrors() As MxEventList Implements IValidatable.ValidationErrors
		Get
			Return _validationErrors
		End Get
	End Property


	''' <summary>
	''' While False, the next IsValid read runs Validate; it is set back to False by
	''' PropertyChangedHandler.
	''' </summary>
	Dim _hasBeenValidated As Boolean = False

	''' <summary>
	''' Handles this instance's own PropertyChanged event, so any setter that reports a change
	''' discards the earlier result. Constructors that assign fields directly never pass through
	''' here.
	''' </summary>
	Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PropertyChanged
		_hasBeenValidated = False
		_validationErrors.Clear()
	End Sub

#End Region

	Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
		Get
			Return _fieldCountCorrect
		End Get
		Set(ByVal value As Boolean)
			_fieldCountCorrect = value
		End Set
	End Property

	''' <summary>
	''' Always returns Nothing.
	''' </summary>
	Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
		Return Nothing
	End Function

	''' <summary>
	''' Builds the label that identifies the row. For example, ClassCode "BR01" gives "Class Code:
	''' BR01", and a null code gives "Class Code: ".
	''' </summary>
	Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
		Get
			Dim _Name As New StringBuilder()
			_Name.Append(String.Format("Class Code: {0}", Me.ClassCode))
			Return _Name.ToString
		End Get
	End Property

	Public Property RecordImported() As Boolean Implements IImportable.RecordImported
		Get
			Return _recordImported
		End Get
		Set(ByVal value As Boolean)
			_recordImported = value
		End Set
	End Property

	<System.Xml.Serialization.XmlIgnore()> _
	Public Property Translations() As Dictionary(Of String, String) Implements IImportable.Translations
		Get
			' Each read returns a new empty dictionary and the setter ignores its value, so this
			' class holds no translations.
			Return New Dictionary(Of String, String)
		End Get
		Set(ByVal value As Dictionary(Of String, String))

		End Set
	End Property

	''' <summary>
	''' Appears in every validation message. Setting it raises no PropertyChanged, so it must be set
	''' before IsValid is first read, or existing messages keep the old number.
	''' </summary>
	Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
		Get
			Return _recordNumber
		End Get
		Set(ByVal value As Integer)
			_recordNumber = value
		End Set
	End Property

	Private _classCode As String

	Public Overridable Property ClassCode() As String
		Get
			Return _classCode
		End Get
		Set(ByVal value As String)
			' The change test treats null and non-null as different and compares two non-null
			' strings with Equals. It passes for null to "A", "A" to "B" and "A" to null, but not
			' for null to null or "A" to "A". Only a passing change clears Items and raises
			' PropertyChanged, which resets validation.
			If Me._classCode Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._classCode.Equals(value) OrElse value Is Nothing AndAlso Not Me._classCode Is Nothing) Then
				Me._classCode = value
				Me._items = Nothing
				Me.OnPropertyChanged("ClassCode")
			End If
		End Set
	End Property

	Private _recipeUOM As String

	Public Overridable Property RecipeUOM() As String
		Get
			Return _recipeUOM
		End Get
		Set(ByVal value As String)
			' Uses the same change test as ClassCode. A new UOM text clears earlier errors but
			' does not update RecipeUOMID, which must be set separately.
			If Me._recipeUOM Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._recipeUOM.Equals(value) OrElse value Is Nothing AndAlso Not Me._recipeUOM Is Nothing) Then
				Me._recipeUOM = value
				Me._items = Nothing
				Me.OnPropertyChanged("RecipeUOM")
			End If
		End Set
	End Property

	Private _quantity As Decimal

	Public Overridable Property Quantity() As Decimal
		Get
			Return _quantity
		End Get
		Set(ByVal value As Decimal)
			' A Decimal boxed by CObj is never Nothing, so this reduces to an Equals comparison of
			' old and new amounts; assigning the same amount raises nothing.
			If CObj(Me._quantity) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not Me._quantity.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(Me._quantity) Is Nothing) Then
				Me._quantity = value
				Me._items = Nothing
				Me.OnPropertyChanged("Quantity")
			End If
		End Set
	End Property

	Private _zone As String

	Public Overridable Property Zone() As String
		Get
			Return _zone
		End Get
		Set(ByVal value As String)
			If Me._zone Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._zone.Equals(value) OrElse value Is Nothing AndAlso Not Me._zone Is Nothing) Then
				Me._zone = value
				Me._items = Nothing
				Me.OnPropertyChanged("Zone")
			End If
		End Set
	End Property

	Private _serviceType As String

	Public Overridable Property ServiceType() As String
		Get
			Return _serviceType
		End Get
		Set(ByVal value As String)
			If Me._serviceType Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._serviceType.Equals(value) OrElse value Is Nothing AndAlso Not Me._serviceType Is Nothing) Then
				Me._serviceType = value
				Me._items = Nothing
				Me.OnPropertyChanged("ServiceType")
			End If
		End Set
	End Property

	''' <summary>
	''' Starts as "Inventory" so that a new instance satisfies the classification rule until
	''' changed.
	''' </summary>
	Private _classification As String = "Inventory"

	Public Overridable Property Classification() As String
		Get
			Return _classification
		End Get
		Set(ByVal value As String)
			If Me._classification Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._classification.Equals(value) OrElse value Is Nothing AndAlso Not Me._classification Is Nothing) Then
				Me._classification = value
				Me._items = Nothing
				Me.OnPropertyChanged("Classification")
			End If
		End Set
	End Property

	Private _wastePercentage As Decimal

	Public Overridable Property WastePercentage() As Decimal
		Get
			Return _wastePercentage
		End Get
		Set(ByVal value As Decimal)
			' Uses the same effective rule as Quantity: only a different amount clears Items and
			' raises PropertyChanged.
			If CObj(Me._wastePercentage) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not Me._wastePercentage.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(Me._wastePercentage) Is Nothing) Then
				Me._wastePercentage = value
				Me._items = Nothing
				Me.OnPropertyChanged("WastePercentage")
			End If
		End Set
	End Property

	''' <summary>
	''' Kept as text; Validate applies no rule to it, nor to Description or InventoryUnit.
	''' </summary>
	Private _performVarianceAnalysis As String

	Public Overridable Property PerformVarianceAnalysis() As String
		Get
			Return _performVarianceAnalysis
		End Get
		Set(ByVal value As String)
			If Me._performVarianceAnalysis Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._performVarianceAnalysis.Equals(value) OrElse value Is Nothing AndAlso Not Me._performVarianceAnalysis Is Nothing) Then
				Me._performVarianceAnalysis = value
				Me._items = Nothing
				Me.OnPropertyChanged("PerformVarianceAnalysis")
			End If
		End Set
	End Property

	Private _description As String

	Public Overridable Property Description() As String
		Get
			Return _description
		End Get
		Set(ByVal value As String)
			If Me._description Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._description.Equals(value) OrElse value Is Nothing AndAlso Not Me._description Is Nothing) Then
				Me._description = value
				Me._items = Nothing
				Me.OnPropertyChanged("Description")
			End If
		End Set
	End Property

	Private _recipeUOMID As Nullable(Of Integer)

	Public Overridable Property RecipeUOMID() As Nullable(Of Integer)
		Get
			Return _recipeUOMID
		End Get
		Set(ByVal value As Nullable(Of Integer))
			' Counts as a change when a value appears or an existing value differs. For example,
			' Nothing to 5, 5 to 7 and 5 to Nothing all raise PropertyChanged, but 5 to 5 and
			' Nothing to Nothing do not.
			If (Not Me._recipeUOMID.HasValue AndAlso value.HasValue) OrElse (Me._recipeUOMID.HasValue AndAlso Not Me._recipeUOMID.Value.Equals(value)) Then
				Me._recipeUOMID = value
				Me._items = Nothing
				Me.OnPropertyChanged("RecipeUOMID")
			End If
		End Set
	End Property

	Private _classID As Nullable(Of Long)

	Public Overridable Property ClassID() As Nullable(Of Long)
		Get
			Return _classID
		End Get
		Set(ByVal value As Nullable(Of Long))
			' Assigning a value here is what lets a present ClassCode pass Validate; the change
			' also clears any earlier errors.
			If (Not Me._classID.HasValue AndAlso value.HasValue) OrElse (Me._classID.HasValue AndAlso Not Me._classID.Value.Equals(value)) Then
				Me._classID = value
				Me._items = Nothing
				Me.OnPropertyChanged("ClassID")
			End If
		End Set
	End Property

	Private _zoneID As Nullable(Of Integer)

	Public Overridable Property ZoneID() As Nullable(Of Integer)
		Get
			Return _zoneID
		End Get
		Set(ByVal value As Nullable(Of Integer))
			If (Not Me._zoneID.HasValue AndAlso value.HasValue) OrElse (Me._zoneID.HasValue AndAlso Not Me._zoneID.Value.Equals(value)) Then
				Me._zoneID = value
				Me._items = Nothing
				Me.OnPropertyChanged("ZoneID")
			End If
		End Set
	End Property

	Private _serviceTypeID As Nullable(Of Integer)

	Public Overridable Property ServiceTypeID() As Nullable(Of Integer)
		Get
			Return _serviceTypeID
		End Get
		Set(ByVal value As Nullable(Of Integer))
			If (Not Me._serviceTypeID.HasValue AndAlso value.HasValue) OrElse (Me._serviceTypeID.HasValue AndAlso Not Me._serviceTypeID.Value.Equals(value)) Then
				Me._serviceTypeID = value
				Me._items = Nothing
				Me.OnPropertyChanged("ServiceTypeID")
			End If
		End Set
	End Property

	Private _inventoryUnit As String

	Public Overridable Property InventoryUnit() As String
		Get
			Return _inventoryUnit
		End Get
		Set(ByVal value As String)
			If Me._inventoryUnit Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._inventoryUnit.Equals(value) OrElse value Is Nothing AndAlso Not Me._inventoryUnit Is Nothing) Then
				Me._inventoryUnit = value
				Me._items = Nothing
				Me.OnPropertyChanged("InventoryUnit")
			End If
		End Set
	End Property

	''' <summary>
	''' Leaves every field at its default: strings are Nothing except Classification, which is
	''' "Inventory"; both decimals are 0; and the IDs are empty. Nothing is raised.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Assigns fields directly, so no PropertyChanged fires and Items is built lazily on first
	''' read.
	''' </summary>
	Public Sub New(ByVal classCode As String, ByVal recipeUOM As String, ByVal quantity As Decimal, ByVal zone As String, ByVal serviceType As String, ByVal classification As String, ByVal wastePercentage As Decimal, ByVal performVarianceAnalysis As String, ByVal description As String, ByVal recipeUOMID As Nullable(Of Integer), ByVal classID As Nullable(Of Long), ByVal zoneID As Nullable(Of Integer), ByVal serviceTypeID As Nullable(Of Integer), ByVal inventoryUnit As String)
		Me._classCode = classCode
		Me._recipeUOM = recipeUOM
		Me._quantity = quantity
		Me._zone = zone
		Me._serviceType = serviceType
		Me._classification = classification
		Me._wastePercentage = wastePercentage
		Me._performVarianceAnalysis = performVarianceAnalysis
		Me._description = description
		Me._recipeUOMID = recipeUOMID
		Me._classID = classID
		Me._zoneID = zoneID
		Me._serviceTypeID = serviceTypeID
		Me._inventoryUnit = inventoryUnit
	End Sub

	''' <summary>
	''' Closes the reader after taking its current row, so code reading many rows must use the
	''' overload with False.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Reads only the row the reader is on and does not call Read itself. The third argument of
	''' each call is the fallback given to DataHelper. Decimal.MinValue for Quantity and
	''' WastePercentage makes those rules fail, and "Inventory" keeps the classification rule
	''' satisfied.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		Me._classCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ClassCode", Nothing)
		Me._recipeUOM = DataHelper.TryGetValueFromReader(Of String)(reader, "RecipeUOM", Nothing)
		Me._quantity = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Quantity", Decimal.MinValue)
		Me._zone = DataHelper.TryGetValueFromReader(Of String)(reader, "Zone", Nothing)
		Me._serviceType = DataHelper.TryGetValueFromReader(Of String)(reader, "ServiceType", Nothing)
		Me._classification = DataHelper.TryGetValueFromReader(Of String)(reader, "Classification", "Inventory")
		Me._wastePercentage = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "WastePercentage", Decimal.MinValue)
		Me._performVarianceAnalysis = DataHelper.TryGetValueFromReader(Of String)(reader, "PerformVarianceAnalysis", Nothing)
		Me._description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
		Me._recipeUOMID = DataHelper.TryGetValueFromReader(Of Nullable(Of Integer))(reader, "RecipeUOMID", Nothing)
		Me._classID = DataHelper.TryGetValueFromReader(Of Nullable(Of Long))(reader, "ClassID", Nothing)
		Me._zoneID = DataHelper.TryGetValueFromReader(Of Nullable(Of Integer))(reader, "ZoneID", Nothing)
		Me._serviceTypeID = DataHelper.TryGetValueFromReader(Of Nullable(Of Integer))(reader, "ServiceTypeID", Nothing)
		Me._inventoryUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryUnit", Nothing)

		If closeAfterRead Then reader.Close()
	End Sub

	''' <summary>
	''' Uses the same fields and fallbacks as the reader constructor, except that string fallbacks
	''' are String.Empty instead of Nothing; both forms pass or fail the IsNullOrEmpty checks alike.
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)
		Me._classCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ClassCode", String.Empty)
		Me._recipeUOM = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "RecipeUOM", String.Empty)
		Me._quantity = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Quantity", Decimal.MinValue)
		Me._zone = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Zone", String.Empty)
		Me._serviceType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ServiceType", String.Empty)
		Me._classification = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Classification", "Inventory")
		Me._wastePercentage = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "WastePercentage", Decimal.MinValue)
		Me._performVarianceAnalysis = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PerformVarianceAnalysis", String.Empty)
		Me._description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
		Me._recipeUOMID = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Integer))(dictionary, "RecipeUOMID", Nothing)
		Me._classID = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "ClassID", Nothing)
		Me._zoneID = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Integer))(dictionary, "ZoneID", Nothing)
		Me._serviceTypeID = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Integer))(dictionary, "ServiceTypeID", Nothing)
		Me._inventoryUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", String.Empty)
	End Sub

	''' <summary>
	''' Copies through the property setters, so each differing value raises PropertyChanged and the
	''' copy starts unvalidated. RecordNumber, FieldCountCorrect, RecordImported and any errors are
	''' not copied.
	''' </summary>
	Public Sub New(ByVal source As RecipeClassImport)
		Me.ClassCode = source.ClassCode
		Me.RecipeUOM = source.RecipeUOM
		Me.Quantity = source.Quantity
		Me.Zone = source.Zone
		Me.ServiceType = source.ServiceType
		Me.Classification = source.Classification
		Me.WastePercentage = source.WastePercentage
		Me.PerformVarianceAnalysis = source.PerformVarianceAnalysis
		Me.Description = source.Description
		Me.RecipeUOMID = source.RecipeUOMID
		Me.ClassID = source.ClassID
		Me.ZoneID = source.ZoneID
		Me.ServiceTypeID = source.ServiceTypeID
		Me.InventoryUnit = source.InventoryUnit
	End Sub

	''' <summary>
	''' Caches property names and values for the base class; every setter sets it to Nothing so the
	''' next Items read rebuilds it.
	''' </summary>
	Private _items As Dictionary(Of String, Object)

	<System.Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Built from the fields in the same order as PropertyInformation. Each read returns
			' the same instance until a setter clears it.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("ClassCode", Me._classCode)
				_items.Add("RecipeUOM", Me._recipeUOM)
				_items.Add("Quantity", Me._quantity)
				_items.Add("Zone", Me._zone)
				_items.Add("ServiceType", Me._serviceType)
				_items.Add("Classification", Me._classification)
				_items.Add("WastePercentage", Me._wastePercentage)
				_items.Add("PerformVarianceAnalysis", Me._performVarianceAnalysis)
				_items.Add("Description", Me._description)
				_items.Add("RecipeUOMID", Me._recipeUOMID)
				_items.Add("ClassID", Me._classID)
				_items.Add("ZoneID", Me._zoneID)
				_items.Add("ServiceTypeID", Me._serviceTypeID)
				_items.Add("InventoryUnit", Me._inventoryUnit)
			End If
			Return _items
		End Get
	End Property

	Private Shared _empty As RecipeClassImport

	Public Shared ReadOnly Property Empty() As RecipeClassImport
		Get
			' Created once on first read and shared by every caller, so a change made to it is
			' seen everywhere. It is filled through setters; with Decimal.MinValue amounts and no
			' ServiceTypeID, it fails validation if checked.
			If _empty Is Nothing Then
				_empty = New RecipeClassImport()
				With _empty
					.ClassCode = String.Empty
					.RecipeUOM = String.Empty
					.Quantity = Decimal.MinValue
					.Zone = String.Empty
					.ServiceType = String.Empty
					.Classification = "Inventory"
					.WastePercentage = Decimal.MinValue
					.PerformVarianceAnalysis = String.Empty
					.Description = String.Empty
					.RecipeUOMID = Nothing
					.ClassID = Nothing
					.ZoneID = Nothing
					.ServiceTypeID = Nothing
					.InventoryUnit = String.Empty
				End With
			End If

			Return _empty
		End Get
	End Property

	''' <summary>
	''' Lists the fourteen public properties by reflection in a fixed order, matching Items. Each
	''' name is a string, so renaming a property means updating it here.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim _info As New PropertyInfoCollection
		Dim _type As Type = GetType(RecipeClassImport)
		_info.Add(_type.GetProperty("ClassCode"))
		_info.Add(_type.GetProperty("RecipeUOM"))
		_info.Add(_type.GetProperty("Quantity"))
		_info.Add(_type.GetProperty("Zone"))
		_info.Add(_type.GetProperty("ServiceType"))
		_info.Add(_type.GetProperty("Classification"))
		_info.Add(_type.GetProperty("WastePercentage"))
		_info.Add(_type.GetProperty("PerformVarianceAnalysis"))
		_info.Add(_type.GetProperty("Description"))
		_info.Add(_type.GetProperty("RecipeUOMID"))
		_info.Add(_type.GetProperty("ClassID"))
		_info.Add(_type.GetProperty("ZoneID"))
		_info.Add(_type.GetProperty("ServiceTypeID"))
		_info.Add(_type.GetProperty("InventoryUnit"))
		Return _info
	End Function

	''' <summary>
	''' Reader columns are exactly the PropertyInformation set.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()

	End Function

End Class
