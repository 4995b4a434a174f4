' Holds one item import record that is filled from constructor arguments, a data reader row, a
' dictionary or another instance, and is checked against the import rules before it is applied.
' Numeric fields use MinValue as the "not supplied" marker, and strings use Nothing or
' String.Empty; Validate and the Empty instance both rely on these markers. IsValid runs Validate
' once and caches the result. Each setter that changes a value calls OnPropertyChanged, and the
' PropertyChanged handler then drops the cached result and the error list, so the next IsValid
' read validates again. Setters also discard the lazily built Items dictionary, so it is rebuilt
' from the current field values.
Imports RENVATEC.Utilities

''' -----------------------------------------------------------------------------
''' <summary>
''' Encapsulates a Custom ID Mapped Item Import businessobject
''' </summary>
''' -----------------------------------------------------------------------------
<Serializable()> _
Public Class CustomIDMappedItemImport
    Inherits MxBusinessObject
    Implements IImportable

#Region " Constructors "

    ''' <summary>
    ''' Validation state starts unvalidated with an empty error list, and FieldCountCorrect starts
    ''' True, so a record counts as well formed until the caller says otherwise.
    ''' </summary>
    Public Sub New()
        _validationErrors = New MxEventList
        _hasBeenValidated = False
        _recordImported = False
        _fieldCOuntCorrect = True
    End Sub

    ''' <summary>
    ''' Arguments go straight into the fields rather than through the setters, so no change
    ''' notification fires and Items stays unbuilt until it is first read.
    ''' </summary>
    Public Sub New( _
              ByVal entityID As Long, _
              ByVal storeNumber As Long, _
              ByVal name As String, _
              ByVal description As String, _
              ByVal sortOrder As Integer, _
              ByVal stockCount As Boolean, _
              ByVal order As Boolean, _
              ByVal waste As Boolean, _
              ByVal inUse As Boolean, _
              ByVal inventoryUnit As String, _
              ByVal externalLinkID As Integer, _
              ByVal groupExternalLinkID As Integer, _
              ByVal subGroupExternalLinkID As Integer, _
              ByVal operation As String, _
              ByVal itemID As Long, _
              ByVal groupID As Long, _
              ByVal subGroupID As Long, _
              ByVal importMapSourceSystemID As Long, _
              ByVal importEntityID As Long)

        _validationErrors = New MxEventList
        _hasBeenValidated = False
        _recordImported = False
        _fieldCOuntCorrect = True

        _entityID = entityID
        _storeNumber = storeNumber
        _name = name
        _description = description
        _sortOrder = sortOrder
        _stockCount = stockCount
        _order = order
        _waste = waste
        _inUse = inUse
        _inventoryUnit = inventoryUnit
        _externalLinkID = externalLinkID
        _groupExternalLinkID = groupExternalLinkID
        _subGroupExternalLinkID = subGroupExternalLinkID
        _operation = operation
        _itemID = itemID
        _groupID = groupID
        _subGroupID = subGroupID
        _importMapSourceSystemID = importMapSourceSystemID
        _importEntityID = importEntityID
    End Sub

    ''' <summary>
    ''' Reads one row from the reader's current position, passing each column a default (MinValue
    ''' for numbers, Nothing for strings, False for flags) to TryGetValueFromReader.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _validationErrors = New MxEventList
        _hasBeenValidated = False
        _recordImported = False
        _fieldCOuntCorrect = True

        _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _storeNumber = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "StoreNumber", Long.MinValue)
        _name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
        _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _sortOrder = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "SortOrder", Integer.MinValue)
        _stockCount = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "StockCount", False)
        _order = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "Order", False)
        _waste = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "Waste", False)
        _inUse = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "InUse", False)
        _inventoryUnit = MxDataUtility.TryGetValueFromReader(Of String)(reader, "InventoryUnit", Nothing)
        _externalLinkID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "ExternalLinkID", Integer.MinValue)
        _groupExternalLinkID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "GroupExternalLinkID", Integer.MinValue)
        _subGroupExternalLinkID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "SubGroupExternalLinkID", Integer.MinValue)
        _operation = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Operation", Nothing)
        _itemID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
        _groupID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "GroupID", Long.MinValue)
        _subGroupID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "SubGroupID", Long.MinValue)
        _importMapSourceSystemID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ImportMapSourceSystemID", Long.MinValue)
        _importEntityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ImportEntityID", Long.MinValue)
        ' With the default closeAfterRead of True, the reader is closed after this single row, so
        ' pass False when building one instance per row inside a read loop.
        If closeAfterRead Then reader.Close()

    End Sub

    ''' <summary>
    ''' Unlike the reader constructor, this one defaults missing strings to String.Empty rather than
    ''' Nothing; Validate treats both the same through String.IsNullOrEmpty.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _validationErrors = New MxEventList
        _hasBeenValidated = False
        _recordImported = False
        _fieldCOuntCorrect = True

        _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        _storeNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "StoreNumber", Long.MinValue)
        _name = MxDataUtility.TryGetValueFromDictionary(dictionary, "Name", String.Empty)
        _description = MxDataUtility.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        _sortOrder = MxDataUtility.TryGetValueFromDictionary(dictionary, "SortOrder", Integer.MinValue)
        _stockCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "StockCount", False)
        _order = MxDataUtility.TryGetValueFromDictionary(dictionary, "Order", False)
        _waste = MxDataUtility.TryGetValueFromDictionary(dictionary, "Waste", False)
        _inUse = MxDataUtility.TryGetValueFromDictionary(dictionary, "InUse", False)
        _inventoryUnit = MxDataUtility.TryGetValueFromDictionary(dictionary, "InventoryUnit", String.Empty)
        _externalLinkID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ExternalLinkID", Integer.MinValue)
        _groupExternalLinkID = MxDataUtility.TryGetValueFromDictionary(dictionary, "GroupExternalLinkID", Integer.MinValue)
        _subGroupExternalLinkID = MxDataUtility.TryGetValueFromDictionary(dictionary, "SubGroupExternalLinkID", Integer.MinValue)
        _operation = MxDataUtility.TryGetValueFromDictionary(dictionary, "Operation", String.Empty)
        _itemID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemID", Long.MinValue)
        _groupID = MxDataUtility.TryGetValueFromDictionary(dictionary, "GroupID", Long.MinValue)
        _subGroupID = MxDataUtility.TryGetValueFromDictionary(dictionary, "SubGroupID", Long.MinValue)
        _importMapSourceSystemID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ImportMapSourceSystemID", Long.MinValue)
        _importEntityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ImportEntityID", Long.MinValue)
    End Sub

    ''' <summary>
    ''' Values go through the property setters, so each value that differs from the new instance's
    ''' defaults calls OnPropertyChanged; _validationErrors is created first because the
    ''' PropertyChanged handler clears it. RecordNumber, ExternalValidator, RecordImported and
    ''' FieldCountCorrect are not copied. VB string comparison treats Nothing and String.Empty as
    ''' equal, so a source Name of String.Empty leaves this copy's Name as Nothing.
    ''' </summary>
    Public Sub New(ByVal source As CustomIDMappedItemImport)
        _validationErrors = New MxEventList
        _hasBeenValidated = False
        _recordImported = False
        _fieldCOuntCorrect = True

        EntityID = source.EntityID
        StoreNumber = source.StoreNumber
        Name = source.Name
        Description = source.Description
        SortOrder = source.SortOrder
        StockCount = source.StockCount
        Order = source.Order
        Waste = source.Waste
        InUse = source.InUse
        InventoryUnit = source.InventoryUnit
        ExternalLinkID = source.ExternalLinkID
        GroupExternalLinkID = source.GroupExternalLinkID
        SubGroupExternalLinkID = source.SubGroupExternalLinkID
        Operation = source.Operation
        ItemID = source.ItemID
        GroupID = source.GroupID
        SubGroupID = source.SubGroupID
        ImportMapSourceSystemID = source.ImportMapSourceSystemID
        ImportEntityID = source.ImportEntityID
    End Sub


#End Region

#Region " Instance properties "
    ''' <summary>
    ''' Cached snapshot of the field values, keyed by property name; every setter sets it to Nothing
    ''' so the next Items read rebuilds it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built only on demand. Values are copied in at build time, so edits to the returned
            ' dictionary never reach the fields, and the next setter call throws those edits away.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("EntityID", _entityID)
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("Name", _name)
                _items.Add("Description", _description)
                _items.Add("SortOrder", _sortOrder)
                _items.Add("StockCount", _stockCount)
                _items.Add("Order", _order)
                _items.Add("Waste", _waste)
                _items.Add("InUse", _inUse)
                _items.Add("InventoryUnit", _inventoryUnit)
                _items.Add("ExternalLinkID", _externalLinkID)
                _items.Add("GroupExternalLinkID", _groupExternalLinkID)
                _items.Add("SubGroupExternalLinkID", _subGroupExternalLinkID)
                _items.Add("Operation", _operation)
                _items.Add("ItemID", _itemID)
                _items.Add("GroupID", _groupID)
                _items.Add("SubGroupID", _subGroupID)
                _items.Add("ImportMapSourceSystemID", _importMapSourceSystemID)
                _items.Add("ImportEntityID", _importEntityID)
            End If
            Return _items
        End Get
    End Property
#End Region

#Region " Static properties "
    ''' <summary>
    ''' Shared, lazily created instance with the "not supplied" marker in every field; every caller
    ''' gets the same object, so setting a property on it changes what all later Empty reads see.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As CustomIDMappedItemImport
    Public Shared ReadOnly Property Empty() As CustomIDMappedItemImport
        Get
            If _empty Is Nothing Then
                _empty = New CustomIDMappedItemImport
                ' The String.Empty assignments go through setters whose <> check treats Nothing as
                ' equal to String.Empty, so Name, Description, InventoryUnit and Operation stay
                ' Nothing; the numeric MinValue assignments do differ from 0 and are stored.
                With _empty
                    .EntityID = Long.MinValue
                    .StoreNumber = Long.MinValue
                    .Name = String.Empty
                    .Description = String.Empty
                    .SortOrder = Integer.MinValue
                    .StockCount = False
                    .Order = False
                    .Waste = False
                    .InUse = False
                    .InventoryUnit = String.Empty
                    .ExternalLinkID = Integer.MinValue
                    .GroupExternalLinkID = Integer.MinValue
                    .SubGroupExternalLinkID = Integer.MinValue
                    .Operation = String.Empty
                    .ItemID = Long.MinValue
                    .GroupID = Long.MinValue
                    .SubGroupID = Long.MinValue
                    .ImportMapSourceSystemID = Long.MinValue
                    .ImportEntityID = Long.MinValue
                End With

            End If
            Return _empty
        End Get
    End Property
#End Region

#Region " Shared methods "
    ''' <summary>
    ''' Returns reflection data for the nineteen data properties, in the same order as the Items
    ''' keys and constructor arguments. Names are looked up as strings, and Type.GetProperty returns
    ''' Nothing for an unknown name, so renaming a property without updating this list puts Nothing
    ''' in its place.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim info As New PropertyInfoCollection
        Dim type As Type = GetType(CustomIDMappedItemImport)
        info.Add(type.GetProperty("EntityID"))
        info.Add(type.GetProperty("StoreNumber"))
        info.Add(type.GetProperty("Name"))
        info.Add(type.GetProperty("Description"))
        info.Add(type.GetProperty("SortOrder"))
        info.Add(type.GetProperty("StockCount"))
        info.Add(type.GetProperty("Order"))
        info.Add(type.GetProperty("Waste"))
        info.Add(type.GetProperty("InUse"))
        info.Add(type.GetProperty("InventoryUnit"))
        info.Add(type.GetProperty("ExternalLinkID"))
        info.Add(type.GetProperty("GroupExternalLinkID"))
        info.Add(type.GetProperty("SubGroupExternalLinkID"))
        info.Add(type.GetProperty("Operation"))
        info.Add(type.GetProperty("ItemID"))
        info.Add(type.GetProperty("GroupID"))
        info.Add(type.GetProperty("SubGroupID"))
        info.Add(type.GetProperty("ImportMapSourceSystemID"))
        info.Add(type.GetProperty("ImportEntityID"))
        Return info
    End Function
    ''' <summary>
    ''' Returns the same list as PropertyInformation, since the reader constructor reads one column
    ''' named after each property.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

#Region " IImportable "
    ''' <summary>
    ''' _isValid means something only while _hasBeenValidated is True; IsValid checks that flag
    ''' before returning it.
    ''' </summary>
    Private _isValid As Boolean
    Private _validationErrors As MxEventList
    ''' <summary>
    ''' Optional extra check that Validate runs only after every built-in rule has passed.
    ''' </summary>
    Private _validator As IValidator
    Private _hasBeenValidated As Boolean
    ''' <summary>
    ''' Used only to number the error messages; changing it does not clear the cached result, so the
    ''' old number stays in existing messages.
    ''' </summary>
    Private _recordNumber As Integer
    Private _recordImported As Boolean
    ''' <summary>
    ''' Set by the caller and never read by Validate.
    ''' </summary>
    Private _fieldCountCorrect As Boolean

    ''' <summary>
    ''' Returns true if the business object contains CustomIDMappedItemImport data that is
    ''' appropriate for creating a CustomIDMappedItemImport. Returns 
    ''' false if the CustomIDMappedItemImport data is (likely) inappropriate for creating an
    ''' CustomIDMappedItemImport. Contents of the ValidationErrors collection provide 
    ''' details as to why data in CustomIDMappedItemImport is considered invalid.
    ''' </summary>
    Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
        Get
            ' Validation runs at most once for a given set of values, and later reads return the
            ' cached result until a property change resets _hasBeenValidated. Set RecordNumber and
            ' ExternalValidator before the first read, because changing either one does not
            ' trigger revalidation.
            If Not _hasBeenValidated Then
                Validate()
            End If
            Return _isValid
        End Get
    End Property

    ''' <summary>
    ''' Each rule is checked independently, so one record can collect several errors. The list is
    ''' not cleared here; only the PropertyChanged handler clears it.
    ''' </summary>
    Private Sub Validate()
        _isValid = True
        ' An EntityID of 0 or MinValue counts as missing, but StoreNumber is missing only at
        ' MinValue, so a StoreNumber of 0 satisfies the rule. Example: EntityID 0 with StoreNumber
        ' 12 passes, while EntityID 0 with StoreNumber MinValue fails.
        If EntityID = 0 OrElse EntityID = Long.MinValue Then ' We can search on EntityID (by Company/Division/Store), or StoreNumber
            If StoreNumber = Long.MinValue Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Must have at least Entity ID or Store Number", RecordNumber)))
            End If
        End If

        ' ExternalLinkID is required for every operation, D included; it is also the value
        ' RecordIdentifier reports.
        If ExternalLinkID = Integer.MinValue Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing External ID", RecordNumber)))
        End If

        ' An empty Operation gets only the "Missing Operation" error. The allowed-values check
        ' runs only for non-empty values, so "X" gets the second message instead.
        If String.IsNullOrEmpty(Operation) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Operation", RecordNumber)))
        ElseIf Operation <> "A" AndAlso Operation <> "U" AndAlso Operation <> "D" Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Operation must be 'A', 'U', or 'D'", RecordNumber)))
        End If

        ' Name and GroupExternalLinkID are required for everything except D, including records
        ' whose Operation was missing or not allowed. Example: Operation "X" with an empty Name
        ' and no group ID gets three errors (operation, name, group), while Operation "D" with the
        ' same fields gets none from this block.
        If String.IsNullOrEmpty(Operation) OrElse Operation <> "D" Then
            If String.IsNullOrEmpty(Name) Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Name", RecordNumber)))
            End If
            If GroupExternalLinkID = Integer.MinValue Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing External Group ID", RecordNumber)))
            End If
        End If


        ' The external validator is asked only when the built-in checks passed, and its Boolean
        ' result replaces _isValid.
        If _isValid AndAlso _validator IsNot Nothing Then
            _isValid = _validator.Validate(Me)
        End If

        ' The record is marked validated even when it failed, so a failing record is not checked
        ' again until a property changes.
        _hasBeenValidated = True
    End Sub

    ''' <summary>
    ''' Filled only when validation runs, so read IsValid first; entries stay until a property
    ''' change clears them.
    ''' </summary>
    Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    ''' <summary>
    ''' Assigning a validator does not clear a cached result, so set it before IsValid is first
    ''' read.
    ''' </summary>
    Public Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal value As IValidator)
            _validator = value
        End Set
    End Property

    ''' <summary>
    ''' Drops the cached result and errors whenever this object raises PropertyChanged, so IsValid
    ''' validates the new values.
    ''' </summary>
    Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PropertyChanged
        _hasBeenValidated = False
        _validationErrors.Clear()
    End Sub

    ''' <summary>
    ''' The getter returns a new empty dictionary on each read and the setter ignores its value, so
    ''' nothing assigned here is kept.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property Translations() As Dictionary(Of String, String) Implements IImportable.Translations
        Get
            Return New Dictionary(Of String, String)
        End Get
        Set(ByVal value As Dictionary(Of String, String))

        End Set
    End Property

    Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal value As Integer)
            _recordNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing whatever EntityID or StoreNumber hold.
    ''' </summary>
    Public Function GetEntityID() As Nullable(Of Long) Implements IImportable.GetEntityID
        Return Nothing
    End Function

    ''' <summary>
    ''' Plain flag for the caller; nothing in this class reads it or changes it after construction.
    ''' </summary>
    Public Property RecordImported() As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(ByVal value As Boolean)
            _recordImported = value
        End Set
    End Property

    ''' <summary>
    ''' Starts True in every constructor; nothing in this class reads or changes it afterwards.
    ''' </summary>
    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(ByVal value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property

    ''' <summary>
    ''' Identifies the record by ExternalLinkID. When that ID was not supplied, the text is
    ''' "-2147483648", the Integer.MinValue marker.
    ''' </summary>
    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            Return ExternalLinkID.ToString
        End Get
    End Property
#End Region

#Region " BusinessObject properties "
#Region " Object BO properties "
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _entityID As Long
    ''' <summary>
    ''' Validate treats both 0 and MinValue here as not supplied.
    ''' </summary>
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            ' Items is dropped on every assignment, even an unchanged one. OnPropertyChanged is
            ' called only for a real change, so assigning the current value keeps the cached
            ' validation result.
            _items = Nothing
            If _entityID <> value Then
                _entityID = value
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _storeNumber As Long
    Public Overridable Property StoreNumber() As Long
        Get
            Return _storeNumber
        End Get
        Set(ByVal value As Long)
            _items = Nothing
            If _storeNumber <> value Then
                _storeNumber = value
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _name As String
    ''' <summary>
    ''' VB's &lt;&gt; treats Nothing and String.Empty as equal, so switching this property between
    ''' them neither stores the new value nor raises a change; the same holds for the other string
    ''' properties.
    ''' </summary>
    Public Overridable Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _items = Nothing
            If _name <> value Then
                _name = value
                OnPropertyChanged("Name")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _description As String
    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _items = Nothing
            If _description <> value Then
                _description = value
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _sortOrder As Integer
    Public Overridable Property SortOrder() As Integer
        Get
            Return _sortOrder
        End Get
        Set(ByVal value As Integer)
            _items = Nothing
            If _sortOrder <> value Then
                _sortOrder = value
                OnPropertyChanged("SortOrder")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _stockCount As Boolean
    Public Overridable Property StockCount() As Boolean
        Get
            Return _stockCount
        End Get
        Set(ByVal value As Boolean)
            _items = Nothing
            If _stockCount <> value Then
                _stockCount = value
                OnPropertyChanged("StockCount")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _order As Boolean
    ''' <summary>
    ''' The brackets escape the identifier; the Items key, the reader column and the dictionary key
    ''' are all the plain text "Order".
    ''' </summary>
    Public Overridable Property [Order]() As Boolean
        Get
            Return _order
        End Get
        Set(ByVal value As Boolean)
            _items = Nothing
            If _order <> value Then
                _order = value
                OnPropertyChanged("Order")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _waste As Boolean
    Public Overridable Property Waste() As Boolean
        Get
            Return _waste
        End Get
        Set(ByVal value As Boolean)
            _items = Nothing
            If _waste <> value Then
                _waste = value
                OnPropertyChanged("Waste")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _inUse As Boolean
    Public Overridable Property InUse() As Boolean
        Get
            Return _inUse
        End Get
        Set(ByVal value As Boolean)
            _items = Nothing
            If _inUse <> value Then
                _inUse = value
                OnPropertyChanged("InUse")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _inventoryUnit As String
    Public Overridable Property InventoryUnit() As String
        Get
            Return _inventoryUnit
        End Get
        Set(ByVal value As String)
            _items = Nothing
            If _inventoryUnit <> value Then
                _inventoryUnit = value
                OnPropertyChanged("InventoryUnit")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _externalLinkID As Integer
    ''' <summary>
    ''' Validate requires this for every operation, and RecordIdentifier returns it as the record's
    ''' identifier.
    ''' </summary>
    Public Overridable Property ExternalLinkID() As Integer
        Get
            Return _externalLinkID
        End Get
        Set(ByVal value As Integer)
            _items = Nothing
            If _externalLinkID <> value Then
                _externalLinkID = value
                OnPropertyChanged("ExternalLinkID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _groupExternalLinkID As Integer
    ''' <summary>
    ''' Validate requires this for every operation except D.
    ''' </summary>
    Public Overridable Property GroupExternalLinkID() As Integer
        Get
            Return _groupExternalLinkID
        End Get
        Set(ByVal value As Integer)
            _items = Nothing
            If _groupExternalLinkID <> value Then
                _groupExternalLinkID = value
                OnPropertyChanged("GroupExternalLinkID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _subGroupExternalLinkID As Integer
    ''' <summary>
    ''' Not checked by Validate; MinValue means not supplied.
    ''' </summary>
    Public Overridable Property SubGroupExternalLinkID() As Integer
        Get
            Return _subGroupExternalLinkID
        End Get
        Set(ByVal value As Integer)
            _items = Nothing
            If _subGroupExternalLinkID <> value Then
                _subGroupExternalLinkID = value
                OnPropertyChanged("SubGroupExternalLinkID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _operation As String
    ''' <summary>
    ''' Validate accepts only "A", "U" or "D" here, and it requires Name and GroupExternalLinkID
    ''' unless the value is "D".
    ''' </summary>
    Public Overridable Property Operation() As String
        Get
            Return _operation
        End Get
        Set(ByVal value As String)
            _items = Nothing
            If _operation <> value Then
                _operation = value
                OnPropertyChanged("Operation")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _itemID As Long
    ''' <summary>
    ''' ItemID, GroupID and SubGroupID are not checked by Validate; MinValue marks them as not
    ''' supplied.
    ''' </summary>
    Public Overridable Property ItemID() As Long
        Get
            Return _itemID
        End Get
        Set(ByVal value As Long)
            _items = Nothing
            If _itemID <> value Then
                _itemID = value
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _groupID As Long
    Public Overridable Property GroupID() As Long
        Get
            Return _groupID
        End Get
        Set(ByVal value As Long)
            _items = Nothing
            If _groupID <> value Then
                _groupID = value
                OnPropertyChanged("GroupID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _subGroupID As Long
    Public Overridable Property SubGroupID() As Long
        Get
            Return _subGroupID
        End Get
        Set(ByVal value As Long)
            _items = Nothing
            If _subGroupID <> value Then
                _subGroupID = value
                OnPropertyChanged("SubGroupID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _importMapSourceSystemID As Long
    ''' <summary>
    ''' Not checked by Validate; the reader and dictionary constructors default it to MinValue.
    ''' </summary>
    Public Overridable Property ImportMapSourceSystemID() As Long
        Get
            Return _importMapSourceSystemID
        End Get
        Set(ByVal value As Long)
            _items = Nothing
            If _importMapSourceSystemID <> value Then
                _importMapSourceSystemID = value
                OnPropertyChanged("ImportMapSourceSystemID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _importEntityID As Long
    Public Overridable Property ImportEntityID() As Long
        Get
            Return _importEntityID
        End Get
        Set(ByVal value As Long)
            _items = Nothing
            If _importEntityID <> value Then
                _importEntityID = value
                OnPropertyChanged("ImportEntityID")
            End If
        End Set
    End Property

#End Region

#End Region
End Class
