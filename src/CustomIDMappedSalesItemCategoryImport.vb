' Holds one sales item category record read from an import source and decides whether the record
' may be imported. Instances are filled by one of four constructors: from a data reader row, from
' a dictionary, by copying another instance, or empty. Reading IsValid runs Validate once, which
' records messages in ValidationErrors and can hand the record to an optional external validator.
' Every property setter clears a cached name-to-value dictionary that Items rebuilds from the
' fields on its next read. A shared Empty instance and a reflection-based property list are also
' exposed for callers that work with the type generically.
Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.MxDataUtility
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Data
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml.Serialization
Imports System.Text

#Region " CustomIDMappedSalesItemCategoryImport Business Object "
''' <summary>
''' Marked serializable so instances can pass through the binary formatter imported above; the
''' XmlIgnore attributes keep Translations, RecordNumber and Items out of XML serialization.
''' </summary>
<System.Serializable()> _
Public Class CustomIDMappedSalesItemCategoryImport
	Inherits MxBusinessObject

	Implements IImportable

	#Region " Explicit Interface Implementation "

	''' <summary>
	''' Only meaningful once Validate has run; callers reach it through IsValid, which triggers that
	''' run.
	''' </summary>
	Private _isValid As Boolean
	''' <summary>
	''' One list per instance; Validate only appends to it and nothing in this class ever clears it.
	''' </summary>
	Private _validationErrors As New MxEventList
	''' <summary>
	''' Optional extra check supplied by the importer; it is consulted only after every built-in
	''' check has passed.
	''' </summary>
	Private _validator As IValidator

	''' <summary>
	''' Set at the end of Validate and reset nowhere, so the first IsValid read fixes the result for
	''' the life of the object, even if properties change afterwards.
	''' </summary>
	Private _hasBeenValidated As Boolean = False

	''' <summary>
	''' Each read builds a new empty dictionary and the setter discards what it is given, so
	''' translations assigned to this record have no effect on it.
	''' </summary>
	<XmlIgnore()> Public Property Translations() As Dictionary(Of String, String) Implements IImportable.Translations
		Get
			Return New Dictionary(Of String, String)
		End Get
		Set(ByVal value As Dictionary(Of String, String))
		End Set
	End Property

	''' <summary>
	''' Position of the record in the import source; within this class it only appears in validation
	''' messages.
	''' </summary>
	Private _recordNumber As Integer
	<XmlIgnore()> Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
		Get
			Return _recordNumber
		End Get
		Set(ByVal value As Integer)
			_recordNumber = value
		End Set
	End Property
	''' <summary>
	''' Builds a one-line label from four fields, e.g. category BEV, description Beverages, POS code
	''' 10 and link ID 5 give "Category: BEV | Description: Beverages | POS Code: 10 | External ID:
	''' 5 | ", trailing separator included.
	''' </summary>
	Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
		Get
			Dim s As New StringBuilder

			s.Append(String.Format("Category: {0} | ", ItemSalesCategory))
			s.Append(String.Format("Description: {0} | ", Description))
            s.Append(String.Format("POS Code: {0} | ", PosDepartmentCode))
			s.Append(String.Format("External ID: {0} | ", Me.ExternalLinkID))

			Return s.ToString
		End Get
	End Property

	''' <summary>
	''' Plain storage for the importer to mark a record as done; nothing in this class reads or sets
	''' it.
	''' </summary>
	Private _recordImported As Boolean = False
	Public Property RecordImported() As Boolean Implements IImportable.RecordImported
		Get
			Return _recordImported
		End Get
		Set(ByVal value As Boolean)
			_recordImported = value
		End Set
	End Property

	''' <summary>
	''' Starts True and nothing here sets it False, so a record counts as well-formed unless the
	''' importer says otherwise.
	''' </summary>
	Private _fieldCountCorrect As Boolean = True
	Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
		Get
			Return _fieldCountCorrect
		End Get
		Set(ByVal value As Boolean)
			_fieldCountCorrect = value
		End Set
	End Property

	''' <summary>
	''' Must be assigned before the first IsValid read; once validation has run, a validator set
	''' later is never consulted.
	''' </summary>
	Public Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
		Get
			Return _validator
		End Get
		Set(ByVal value As IValidator)
			_validator = value
		End Set
	End Property

	Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
		Get
			' Lazy validation: the first read does the work, later reads return the stored result.
			If Not _hasBeenValidated Then Validate()
			Return _isValid
		End Get
	End Property

	''' <summary>
	''' Returns the live list, so it stays empty until IsValid has been read at least once.
	''' </summary>
	Public ReadOnly Property ValidationErrors() As Brinofen.BusinessObjects.MxEventList Implements IImportable.ValidationErrors
		Get
			Return _validationErrors
		End Get
	End Property

	''' <summary>
	''' Returns a Nullable with no value; this type does not resolve an entity ID itself.
	''' </summary>
	Public Function GetEntityID() As Nullable(Of Long) Implements IImportable.GetEntityID
		Return Nothing
	End Function

	''' <summary>
	''' Starts from valid and lets each failed check turn it off, so all missing fields are reported
	''' together rather than stopping at the first.
	''' </summary>
	Private Sub Validate()
		_isValid = True

		' IsNullOrEmpty treats Nothing and "" alike, so the Nothing default of the reader
		' constructor and the "" default of the dictionary constructor both fail here.
		If String.IsNullOrEmpty(ItemSalesCategory) Then
			_isValid = False
			_validationErrors.Add(New MxEvent(MxEvent.EventType.Critical, String.Format("Import Record #{0}: Missing Item Sales Category", RecordNumber)))
		End If

		If String.IsNullOrEmpty(Description) Then
			_isValid = False
			_validationErrors.Add(New MxEvent(MxEvent.EventType.Critical, String.Format("Import Record #{0}: Missing Description", RecordNumber)))
        End If

        ' ExternalLinkID must be positive: the Int32.MinValue used as the fallback by the
        ' constructors and Empty fails, 0 fails, 1 passes.
        If Me.ExternalLinkID <= 0 Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Critical, String.Format("Import Record #{0}: External Link ID", RecordNumber)))
        End If

		' Short-circuits, so a record already missing a required field never reaches the external
		' validator; when it does run, its answer replaces the built-in result.
		If _isValid AndAlso Not _validator Is Nothing Then
			_isValid = _validator.Validate(Me)
		End If

		' Marks validation done so IsValid does not repeat the checks and add duplicate messages.
		_hasBeenValidated = True
	End Sub

	#End Region

    #Region " Object Properties "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemSalesCategoryID As Int64
    ''' <summary>
    ''' Int64.MinValue is the value the constructors and Empty fall back to when no ID is supplied.
    ''' </summary>
    Public Overridable Property ItemSalesCategoryID() As Int64
		Get
			Return _itemSalesCategoryID
		End Get
		Set(ByVal Value As Int64)
   			' A change notification is raised only when the value differs, but the Items cache is
   			' cleared on every assignment. This makes the next Items read reflect current fields.
			' Reset internal collection
			_items = Nothing
   			If _itemSalesCategoryID <> Value Then
				_itemSalesCategoryID = Value
				OnPropertyChanged("ItemSalesCategoryID")
			End If
		End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _posDepartmentCode As String
    ''' <summary>
    ''' Shown in RecordIdentifier but not checked by Validate, so an empty code does not block an
    ''' import.
    ''' </summary>
    Public Overridable Property PosDepartmentCode() As String
        Get
            Return _posDepartmentCode
        End Get
        Set(ByVal Value As String)
            ' Reset internal collection
            _items = Nothing
            If _posDepartmentCode <> Value Then
                _posDepartmentCode = Value
                OnPropertyChanged("PosDepartmentCode")
            End If
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _itemSalesCategory As String
	Public Overridable Property ItemSalesCategory() As String
		Get
			Return _itemSalesCategory
		End Get
		Set(ByVal Value As String)
   			' VB compares Nothing and "" as equal here, so switching a string between Nothing and
   			' "" neither assigns the field nor raises a change. The same holds for every string
   			' setter.
			' Reset internal collection
			_items = Nothing
   			If _itemSalesCategory <> Value Then
				_itemSalesCategory = Value
				OnPropertyChanged("ItemSalesCategory")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _description As String
	Public Overridable Property Description() As String
		Get
			Return _description
		End Get
		Set(ByVal Value As String)
			' Reset internal collection
			_items = Nothing
   			If _description <> Value Then
				_description = Value
				OnPropertyChanged("Description")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _applyGST As Int32
	''' <summary>
	''' Stored as an Int32, not a Boolean; the value is passed through unchanged with no range
	''' check.
	''' </summary>
	Public Overridable Property ApplyGST() As Int32
		Get
			Return _applyGST
		End Get
		Set(ByVal Value As Int32)
			' Reset internal collection
			_items = Nothing
   			If _applyGST <> Value Then
				_applyGST = Value
				OnPropertyChanged("ApplyGST")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _performSummary As Int32
	''' <summary>
	''' Int32 passed through as given; Int32.MinValue is the fallback used by the constructors and
	''' Empty.
	''' </summary>
	Public Overridable Property PerformSummary() As Int32
		Get
			Return _performSummary
		End Get
		Set(ByVal Value As Int32)
			' Reset internal collection
			_items = Nothing
   			If _performSummary <> Value Then
				_performSummary = Value
				OnPropertyChanged("PerformSummary")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _sortCode As Int32
	''' <summary>
	''' Int32 passed through as given, with no ordering rule enforced here.
	''' </summary>
	Public Overridable Property SortCode() As Int32
		Get
			Return _sortCode
		End Get
		Set(ByVal Value As Int32)
			' Reset internal collection
			_items = Nothing
   			If _sortCode <> Value Then
				_sortCode = Value
				OnPropertyChanged("SortCode")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _status As Int32
	''' <summary>
	''' Int32 passed through as given; Validate does not look at it.
	''' </summary>
	Public Overridable Property Status() As Int32
		Get
			Return _status
		End Get
		Set(ByVal Value As Int32)
			' Reset internal collection
			_items = Nothing
   			If _status <> Value Then
				_status = Value
				OnPropertyChanged("Status")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _itemSalesReportCategory As String
	''' <summary>
	''' Free text with no check in Validate; Nothing and "" behave as described for
	''' ItemSalesCategory.
	''' </summary>
	Public Overridable Property ItemSalesReportCategory() As String
		Get
			Return _itemSalesReportCategory
		End Get
		Set(ByVal Value As String)
			' Reset internal collection
			_items = Nothing
   			If _itemSalesReportCategory <> Value Then
				_itemSalesReportCategory = Value
				OnPropertyChanged("ItemSalesReportCategory")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _salesItemDeptID As Int64
	''' <summary>
	''' Int64 link to a department, with Int64.MinValue as the fallback; Validate does not require
	''' it.
	''' </summary>
	Public Overridable Property SalesItemDeptID() As Int64
		Get
			Return _salesItemDeptID
		End Get
		Set(ByVal Value As Int64)
			' Reset internal collection
			_items = Nothing
   			If _salesItemDeptID <> Value Then
				_salesItemDeptID = Value
				OnPropertyChanged("SalesItemDeptID")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _inUse As Boolean
	''' <summary>
	''' Boolean with False as the fallback in both reading constructors and in Empty.
	''' </summary>
	Public Overridable Property InUse() As Boolean
		Get
			Return _inUse
		End Get
		Set(ByVal Value As Boolean)
			' Reset internal collection
			_items = Nothing
   			If _inUse <> Value Then
				_inUse = Value
				OnPropertyChanged("InUse")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _externalLinkID As Int32
	''' <summary>
	''' The only numeric field Validate checks; it has to be greater than zero for the record to
	''' pass.
	''' </summary>
	Public Overridable Property ExternalLinkID() As Int32
		Get
			Return _externalLinkID
		End Get
		Set(ByVal Value As Int32)
			' Reset internal collection
			_items = Nothing
   			If _externalLinkID <> Value Then
				_externalLinkID = Value
				OnPropertyChanged("ExternalLinkID")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _departmentExternalLinkID As Int32
	''' <summary>
	''' Int32 with Int32.MinValue as the fallback; unlike ExternalLinkID it is not validated.
	''' </summary>
	Public Overridable Property DepartmentExternalLinkID() As Int32
		Get
			Return _departmentExternalLinkID
		End Get
		Set(ByVal Value As Int32)
			' Reset internal collection
			_items = Nothing
   			If _departmentExternalLinkID <> Value Then
				_departmentExternalLinkID = Value
				OnPropertyChanged("DepartmentExternalLinkID")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _operation As String
	''' <summary>
	''' Free text stored as given; this class does not interpret it.
	''' </summary>
	Public Overridable Property Operation() As String
		Get
			Return _operation
		End Get
		Set(ByVal Value As String)
			' Reset internal collection
			_items = Nothing
   			If _operation <> Value Then
				_operation = Value
				OnPropertyChanged("Operation")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _importCacheKeyExtras As String
	''' <summary>
	''' Free text stored as given and exposed through Items like every other field.
	''' </summary>
	Public Overridable Property ImportCacheKeyExtras() As String
		Get
			Return _importCacheKeyExtras
		End Get
		Set(ByVal Value As String)
			' Reset internal collection
			_items = Nothing
   			If _importCacheKeyExtras <> Value Then
				_importCacheKeyExtras = Value
				OnPropertyChanged("ImportCacheKeyExtras")
			End If
		End Set
	End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _importMapSourceID As Int64
    ''' <summary>
    ''' Int64 with Int64.MinValue as the fallback; not used by Validate or RecordIdentifier.
    ''' </summary>
    Public Overridable Property ImportMapSourceID() As Int64
        Get
            Return _importMapSourceID
        End Get
        Set(ByVal Value As Int64)
            ' Reset internal collection
            _items = Nothing
            If _importMapSourceID <> Value Then
                _importMapSourceID = Value
                OnPropertyChanged("ImportMapSourceID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _importEntityID As Int64
    ''' <summary>
    ''' Int64 stored as given; GetEntityID does not read it and always returns no value.
    ''' </summary>
    Public Overridable Property ImportEntityID() As Int64
        Get
            Return _importEntityID
        End Get
        Set(ByVal Value As Int64)
            ' Reset internal collection
            _items = Nothing
            If _importEntityID <> Value Then
                _importEntityID = Value
                OnPropertyChanged("ImportEntityID")
            End If
        End Set
    End Property

	#End Region

	#Region " Constructors "

	''' <summary>
	''' Leaves numeric fields at zero and strings at Nothing; Empty starts from this state.
	''' </summary>
	Public Sub New()
	End Sub

    ''' <summary>
    ''' Writes the backing fields directly, so no change notifications are raised; the Items cache
    ''' needs no reset because it starts as Nothing.
    ''' </summary>
    Public Sub New(ByVal itemSalesCategoryID As Int64, ByVal posDepartmentCode As String, ByVal itemSalesCategory As String, ByVal description As String, ByVal applyGST As Int32, ByVal performSummary As Int32, ByVal sortCode As Int32, ByVal status As Int32, ByVal itemSalesReportCategory As String, ByVal salesItemDeptID As Int64, ByVal inUse As Boolean, ByVal externalLinkID As Int32, ByVal departmentExternalLinkID As Int32, ByVal operation As String, ByVal importCacheKeyExtras As String, ByVal importMapSourceID As Int64, ByVal importEntityID As Int64)

        Me._itemSalesCategoryID = itemSalesCategoryID
        Me._posDepartmentCode = posDepartmentCode
        Me._itemSalesCategory = itemSalesCategory
        Me._description = description
        Me._applyGST = applyGST
        Me._performSummary = performSummary
        Me._sortCode = sortCode
        Me._status = status
        Me._itemSalesReportCategory = itemSalesReportCategory
        Me._salesItemDeptID = salesItemDeptID
        Me._inUse = inUse
        Me._externalLinkID = externalLinkID
        Me._departmentExternalLinkID = departmentExternalLinkID
        Me._operation = operation
        Me._importCacheKeyExtras = importCacheKeyExtras
        Me._importMapSourceID = importMapSourceID
        Me._importEntityID = importEntityID

	End Sub

    ''' <summary>
    ''' Reads the reader's current row without calling Read, so the caller must position it first;
    ''' each column falls back to the supplied default (Nothing for strings, MinValue for numbers,
    ''' False for InUse).
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

		Me._itemSalesCategoryID = TryGetValueFromReader(reader, "ItemSalesCategoryID", CType(Int64.MinValue, Int64))
        Me._posDepartmentCode = TryGetValueFromReader(reader, "PosDepartmentCode", CType(Nothing, String))
		Me._itemSalesCategory = TryGetValueFromReader(reader, "ItemSalesCategory", CType(Nothing, String))
		Me._description = TryGetValueFromReader(reader, "Description", CType(Nothing, String))
		Me._applyGST = TryGetValueFromReader(reader, "ApplyGST", CType(Int32.MinValue, Int32))
		Me._performSummary = TryGetValueFromReader(reader, "PerformSummary", CType(Int32.MinValue, Int32))
		Me._sortCode = TryGetValueFromReader(reader, "SortCode", CType(Int32.MinValue, Int32))
		Me._status = TryGetValueFromReader(reader, "Status", CType(Int32.MinValue, Int32))
		Me._itemSalesReportCategory = TryGetValueFromReader(reader, "ItemSalesReportCategory", CType(Nothing, String))
		Me._salesItemDeptID = TryGetValueFromReader(reader, "SalesItemDeptID", CType(Int64.MinValue, Int64))
		Me._inUse = TryGetValueFromReader(reader, "InUse", False)
		Me._externalLinkID = TryGetValueFromReader(reader, "ExternalLinkID", CType(Int32.MinValue, Int32))
		Me._departmentExternalLinkID = TryGetValueFromReader(reader, "DepartmentExternalLinkID", CType(Int32.MinValue, Int32))
		Me._operation = TryGetValueFromReader(reader, "Operation", CType(Nothing, String))
		Me._importCacheKeyExtras = TryGetValueFromReader(reader, "ImportCacheKeyExtras", CType(Nothing, String))
        Me._importMapSourceID = TryGetValueFromReader(reader, "ImportMapSourceID", CType(Int64.MinValue, Int64))
        Me._importEntityID = TryGetValueFromReader(reader, "ImportEntityID", CType(Int64.MinValue, Int64))

		' closeAfterRead defaults to True, which closes the reader after a single object; pass
		' False to build several objects from one reader.
		If closeAfterRead Then
			reader.Close()
		End If
    End Sub

    ''' <summary>
    ''' Same field set as the reader constructor, but strings fall back to "" rather than Nothing;
    ''' both forms still fail the required-field checks in Validate.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        Me._itemSalesCategoryID = TryGetValueFromDictionary(dictionary, "ItemSalesCategoryID", Int64.MinValue)
        Me._posDepartmentCode = TryGetValueFromDictionary(dictionary, "PosDepartmentCode", "")
        Me._itemSalesCategory = TryGetValueFromDictionary(dictionary, "ItemSalesCategory", "")
        Me._description = TryGetValueFromDictionary(dictionary, "Description", "")
        Me._applyGST = TryGetValueFromDictionary(dictionary, "ApplyGST", Int32.MinValue)
        Me._performSummary = TryGetValueFromDictionary(dictionary, "PerformSummary", Int32.MinValue)
        Me._sortCode = TryGetValueFromDictionary(dictionary, "SortCode", Int32.MinValue)
        Me._status = TryGetValueFromDictionary(dictionary, "Status", Int32.MinValue)
        Me._itemSalesReportCategory = TryGetValueFromDictionary(dictionary, "ItemSalesReportCategory", "")
        Me._salesItemDeptID = TryGetValueFromDictionary(dictionary, "SalesItemDeptID", Int64.MinValue)
        Me._inUse = TryGetValueFromDictionary(dictionary, "InUse", False)
        Me._externalLinkID = TryGetValueFromDictionary(dictionary, "ExternalLinkID", Int32.MinValue)
        Me._departmentExternalLinkID = TryGetValueFromDictionary(dictionary, "DepartmentExternalLinkID", Int32.MinValue)
        Me._operation = TryGetValueFromDictionary(dictionary, "Operation", "")
        Me._importCacheKeyExtras = TryGetValueFromDictionary(dictionary, "ImportCacheKeyExtras", "")
        Me._importMapSourceID = TryGetValueFromDictionary(dictionary, "ImportMapSourceID", Int64.MinValue)
        Me._importEntityID = TryGetValueFromDictionary(dictionary, "ImportEntityID", Int64.MinValue)
    End Sub

    ''' <summary>
    ''' Copies through the property setters, so a change notification fires for each value that
    ''' differs from a fresh instance; validation state, RecordNumber and the external validator are
    ''' not copied.
    ''' </summary>
    Public Sub New(ByVal source As CustomIDMappedSalesItemCategoryImport)

        ' A string that is "" in the source stays Nothing here, because the setters treat the two
        ' as equal and skip the assignment.
        Me.ItemSalesCategoryID = source.ItemSalesCategoryID
        Me.PosDepartmentCode = source.PosDepartmentCode
        Me.ItemSalesCategory = source.ItemSalesCategory
        Me.Description = source.Description
        Me.ApplyGST = source.ApplyGST
        Me.PerformSummary = source.PerformSummary
        Me.SortCode = source.SortCode
        Me.Status = source.Status
        Me.ItemSalesReportCategory = source.ItemSalesReportCategory
        Me.SalesItemDeptID = source.SalesItemDeptID
        Me.InUse = source.InUse
        Me.ExternalLinkID = source.ExternalLinkID
        Me.DepartmentExternalLinkID = source.DepartmentExternalLinkID
        Me.Operation = source.Operation
        Me.ImportCacheKeyExtras = source.ImportCacheKeyExtras
        Me.ImportMapSourceID = source.ImportMapSourceID
        Me.ImportEntityID = source.ImportEntityID

    End Sub

	#End Region

	#Region " ToDictinary "

	''' <summary>
	''' Cached snapshot for Items; any setter sets it back to Nothing so the next read reflects the
	''' current fields.
	''' </summary>
	Private _items As Dictionary(Of String, Object)

	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Built only when missing; the keys match the property names, so renaming a property
			' means updating its key here as well.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("ItemSalesCategoryID", _itemSalesCategoryID)
				_items.Add("PosDepartmentCode", _posDepartmentCode)
				_items.Add("ItemSalesCategory", _itemSalesCategory)
				_items.Add("Description", _description)
				_items.Add("ApplyGST", _applyGST)
				_items.Add("PerformSummary", _performSummary)
				_items.Add("SortCode", _sortCode)
				_items.Add("Status", _status)
				_items.Add("ItemSalesReportCategory", _itemSalesReportCategory)
				_items.Add("SalesItemDeptID", _salesItemDeptID)
				_items.Add("InUse", _inUse)
				_items.Add("ExternalLinkID", _externalLinkID)
				_items.Add("DepartmentExternalLinkID", _departmentExternalLinkID)
				_items.Add("Operation", _operation)
				_items.Add("ImportCacheKeyExtras", _importCacheKeyExtras)
                _items.Add("ImportMapSourceID", _importMapSourceID)
                _items.Add("ImportEntityID", _importEntityID)
			End If

			' Returns the cached dictionary itself, so edits made by a caller persist until a
			' setter clears the cache.
			Return _items
		End Get
	End Property

	#End Region

	#Region " Empty Singleton "

	''' <summary>
	''' Created on the first read of Empty and then shared by every caller.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As CustomIDMappedSalesItemCategoryImport

	Public Shared ReadOnly Property Empty() As CustomIDMappedSalesItemCategoryImport
		Get
			' Only the first read creates the instance; every later read returns that same object,
			' so changes a caller makes to it are seen by all.
			If _empty Is Nothing Then
				Dim emptyInstance As New CustomIDMappedSalesItemCategoryImport()
				With emptyInstance
					' The numeric fields change from zero to MinValue and raise notifications, but
					' the string assignments of "" leave the fields at Nothing, because the
					' setters treat "" and Nothing as equal.
					.ItemSalesCategoryID = Int64.MinValue
					.PosDepartmentCode = ""
					.ItemSalesCategory = ""
					.Description = ""
					.ApplyGST = Int32.MinValue
					.PerformSummary = Int32.MinValue
					.SortCode = Int32.MinValue
					.Status = Int32.MinValue
					.ItemSalesReportCategory = ""
					.SalesItemDeptID = Int64.MinValue
					.InUse = False
					.ExternalLinkID = Int32.MinValue
					.DepartmentExternalLinkID = Int32.MinValue
					.Operation = ""
					.ImportCacheKeyExtras = ""
					.ImportMapSourceID = Int64.MinValue
					.ImportEntityID = Int64.MinValue
				End With
				' Assigned only after every field is set, so a caller never receives a half-filled
				' instance from this branch.
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

	#End Region

    #Region " PropertyInfoCollection "

    ''' <summary>
    ''' Builds a new collection on each call, looking each property up by name in declaration order;
    ''' if a property is renamed without updating its string here, GetProperty returns Nothing and
    ''' that Nothing is added to the collection.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim infoCollection As New PropertyInfoCollection

        With GetType(CustomIDMappedSalesItemCategoryImport)
            infoCollection.Add(.GetProperty("ItemSalesCategoryID"))
            infoCollection.Add(.GetProperty("PosDepartmentCode"))
            infoCollection.Add(.GetProperty("ItemSalesCategory"))
            infoCollection.Add(.GetProperty("Description"))
            infoCollection.Add(.GetProperty("ApplyGST"))
            infoCollection.Add(.GetProperty("PerformSummary"))
            infoCollection.Add(.GetProperty("SortCode"))
            infoCollection.Add(.GetProperty("Status"))
            infoCollection.Add(.GetProperty("ItemSalesReportCategory"))
            infoCollection.Add(.GetProperty("SalesItemDeptID"))
            infoCollection.Add(.GetProperty("InUse"))
            infoCollection.Add(.GetProperty("ExternalLinkID"))
            infoCollection.Add(.GetProperty("DepartmentExternalLinkID"))
            infoCollection.Add(.GetProperty("Operation"))
            infoCollection.Add(.GetProperty("ImportCacheKeyExtras"))
            infoCollection.Add(.GetProperty("ImportMapSourceID"))
            infoCollection.Add(.GetProperty("ImportEntityID"))
        End With

        Return infoCollection

    End Function

    ''' <summary>
    ''' Delegates to PropertyInformation, so reader-based and general callers get the same
    ''' properties in the same order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

		Return PropertyInformation()

	End Function

	#End Region

End Class
#End Region
