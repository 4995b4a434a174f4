''' <summary>
''' Represents one imported sales-item record whose links to group, department and category are
''' given as external IDs. It keeps 24 backing fields behind change-notifying properties, filled by
''' one of four constructors: explicit values, an IDataReader, an IDictionary, or a copy of another
''' instance. Validation is lazy. The first read of IsValid runs Validate, which collects Fatal
''' events into ValidationErrors and asks the optional ExternalValidator only when the built-in
''' checks pass. Items is a name-to-value dictionary built on demand, and each property setter drops
''' it so the next read rebuilds it. The shared members Empty, PropertyInformation and
''' ReaderPropertyInformation describe the same 24 properties in declaration order.
''' </summary>
<Serializable()> Public Class CustomIDMappedSalesItemImport
    Inherits Brinofen.Common.Domain.EntityBase
    Implements Brinofen.BusinessObjects.IImportable


#Region " Overrides "


    ''' <summary>
    ''' The getter builds a new empty dictionary on every read and the setter discards its argument,
    ''' so translations added through this property are never kept. XmlIgnore leaves it out of XML
    ''' serialization.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore> _
    Public Property Translations() As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
        Get
            ' Because a fresh instance is returned each time, a caller that adds entries to the
            ' returned dictionary changes only its own copy, and the next read is empty again.
            Return New System.Collections.Generic.Dictionary(Of String, String)
        End Get
        Set(ByVal value As System.Collections.Generic.Dictionary(Of String, String))
            'do nothing
        End Set
    End Property


#End Region


#Region " Fields "

    ''' <summary>
    ''' Holds a meaningful result only after Validate has run. Before that it is False, which
    ''' IsValid never exposes because it validates first.
    ''' </summary>
    Private _isValid As Boolean
    ''' <summary>
    ''' Validate replaces this list with a new instance on each run. A reference taken from
    ''' ValidationErrors before validation therefore keeps pointing at the old, empty list.
    ''' </summary>
    Private _validationErrors As New MxEventList
    ''' <summary>
    ''' Optional. When it is Nothing, validation relies on the built-in checks alone.
    ''' </summary>
    Private _validator As IValidator
    ''' <summary>
    ''' Guards the lazy validation in IsValid. Nothing in this class clears it again once Validate
    ''' has set it.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False
    ''' <summary>
    ''' Appears in every validation message as "Import Record #n". It has no other effect in this
    ''' class.
    ''' </summary>
    Private _recordNumber As Integer
    Private _recordImported As Boolean = False
    ''' <summary>
    ''' Starts True and is only stored and returned here. Validate does not consult it.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True
    ''' <summary>
    ''' Nothing means Items must rebuild on its next read. Every property setter resets it to
    ''' Nothing.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)
#End Region


#Region " Properties "

    ''' <summary>
    ''' Set by the caller. For example, RecordNumber 12 makes a missing item code read "Import
    ''' Record #12: Missing Item Code".
    ''' </summary>
    Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Set(ByVal value As Integer)
            _recordNumber = value
        End Set
        Get
            Return _recordNumber
        End Get
    End Property

    ''' <summary>
    ''' Builds a readable summary from four properties, each followed by " | ", including a trailing
    ''' one. For example, ItemCode "A1", Description "Cola", ExternalLinkID 5 and EntityID 9 give
    ''' "Item Code: A1 | Description: Cola | External ID: 5 | Entity ID: 9 | ". A Nothing string
    ''' formats as empty text.
    ''' </summary>
    ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            Dim sb As New System.Text.StringBuilder

            sb.Append(String.Format("Item Code: {0} | ", Me.ItemCode))
            sb.Append(String.Format("Description: {0} | ", Me.Description))
            sb.Append(String.Format("External ID: {0} | ", Me.ExternalLinkID))
            sb.Append(String.Format("Entity ID: {0} | ", Me.EntityID))

            Return sb.ToString
        End Get
    End Property

    ''' <summary>
    ''' Only stored and returned here. Validation never reads or changes it.
    ''' </summary>
    Property RecordImported() As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(ByVal value As Boolean)
            _recordImported = value
        End Set
    End Property

    Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(ByVal value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property

    ''' <summary>
    ''' Validate reads this only on its first run, because the result is then cached. Assigning a
    ''' validator after IsValid has been read does not change IsValid.
    ''' </summary>
    Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal value As IValidator)
            _validator = value
        End Set
    End Property

    ''' <summary>
    ''' The first read runs Validate, and later reads return the cached flag. Property changes made
    ''' after that first read are not reflected, because no setter clears _hasBeenValidated.
    ''' </summary>
    ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
        Get
            If Me._hasBeenValidated = False Then Me.Validate()
            Return _isValid
        End Get
    End Property

    ''' <summary>
    ''' Does not trigger validation. Read before IsValid, it returns the initial empty list rather
    ''' than any errors.
    ''' </summary>
    ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty Nullable(Of Long) whatever EntityID holds, so callers of the interface
    ''' method never see this record's EntityID through it.
    ''' </summary>
    Public Function GetEntityID() As System.Nullable(Of Long) Implements IImportable.GetEntityID
        Return Nothing
    End Function


#End Region


#Region " Validation "

    ''' <summary>
    ''' Runs every applicable check instead of stopping at the first failure, so one record can
    ''' report several Fatal events. Each failing check clears _isValid and appends its own message.
    ''' </summary>
    Private Sub Validate()
        'Reset
        Me._validationErrors = New MxEventList
        ' Starts as valid; any check below can clear it. ExternalLinkID is checked for every
        ' record, and the block after it applies only to records whose Operation is not "D".
        Me._isValid = True

        'Checks
        If Me.ExternalLinkID <= 0 Then
            ' A zero or negative ExternalLinkID fails here. This includes the Integer.MinValue
            ' fallback used by the reader and dictionary constructors and the 0 left by the
            ' default constructor.
            Me._isValid = False
            Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Fatal, String.Format("Import Record #{0}: Missing External Link ID", RecordNumber)))
        End If

        ' Operation "D" skips all remaining field checks, so a record with only a positive
        ' ExternalLinkID is valid. Nothing, empty text or any other value such as "U" runs the
        ' full set.
        If String.IsNullOrEmpty(Operation) OrElse Operation <> "D" Then

            If String.IsNullOrEmpty(Me.ItemCode) Then
                Me._isValid = False
                Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Fatal, String.Format("Import Record #{0}: Missing Item Code", RecordNumber)))
            End If

            If String.IsNullOrEmpty(Me.Description) Then
                Me._isValid = False
                Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Fatal, String.Format("Import Record #{0}: Missing Description", RecordNumber)))
            End If

            ' Zero and positive values pass. Only a negative InUse, such as the Integer.MinValue
            ' fallback, is reported.
            If InUse < 0 Then
                Me._isValid = False
                Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Fatal, String.Format("Import Record #{0}: Invalid value for In Use ({1})", RecordNumber, Me.InUse)))
            End If

            ' The three external link IDs must each be positive. For example, a
            ' GroupExternalLinkID of 0 or -1 adds "Missing Group External Link ID" even though a
            ' value was present.
            If GroupExternalLinkID <= 0 Then
                Me._isValid = False
                Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Fatal, String.Format("Import Record #{0}: Missing Group External Link ID", RecordNumber)))
            End If

            If DepartmentExternalLinkID <= 0 Then
                Me._isValid = False
                Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Fatal, String.Format("Import Record #{0}: Missing Department External Link ID", RecordNumber)))
            End If

            If CategoryExternalLinkID <= 0 Then
                Me._isValid = False
                Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Fatal, String.Format("Import Record #{0}: Missing Category External Link ID", RecordNumber)))
            End If

            ' Nothing is tested first because Enum.IsDefined throws ArgumentNullException for a
            ' null value. With a String argument, IsDefined matches the text against the enum's
            ' member names exactly, so empty text or a name in different letter case fails.
            If Type Is Nothing OrElse System.Enum.IsDefined(GetType(SalesItem.SalesItemType), Type) = False Then
                Me._isValid = False
                Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Fatal, String.Format("Import Record #{0}: Sales Item Type ({1}) is not valid", RecordNumber, Me.Type)))
            End If
        End If

        ' The external validator is consulted only when every built-in check passed, and its
        ' Boolean result replaces _isValid. A record that already failed never reaches it.
        If Me._isValid AndAlso Me._validator IsNot Nothing Then
            Me._isValid = Me._validator.Validate(Me)
        End If

        ' Set last so that IsValid returns the cached _isValid from now on instead of validating
        ' again.
        Me._hasBeenValidated = True
    End Sub

#End Region


#Region " Public Shadow Events "

#End Region


#Region " Properties "
#Region "EntityID"

    ''' <summary>
    ''' Hides the backing field from debugger variable windows so only the property shows. Every
    ''' backing field below carries the same attribute.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _entityID As Long

    ''' <summary>
    ''' Stored as Long, while the external link IDs are Integer. RecordIdentifier shows this value,
    ''' but GetEntityID does not return it.
    ''' </summary>
    Public Overridable Property EntityID() As Long
        Get
            Return Me._entityID
        End Get
        Set(ByVal value As Long)
            ' VB string <> treats Nothing and "" as equal. Assigning String.Empty over Nothing
            ' therefore stores nothing and raises no change, and the same applies to the other
            ' String properties.
            ' Clearing the cache on every set keeps Items in step with the fields. Every
            ' property setter in this class follows this same pattern.
            _items = Nothing
            If Me._entityID <> value Then
                Me._entityID = value
                Me.OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

#End Region

#Region "StoreNumber"

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _storeNumber As String

    Public Overridable Property StoreNumber() As String
        Get
            Return Me._storeNumber
        End Get
        Set(ByVal value As String)
            _items = Nothing
            If Me._storeNumber <> value Then
                Me._storeNumber = value
                Me.OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property

#End Region

#Region "PollPOSID"

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _pollPOSID As Long

    Public Overridable Property PollPOSID() As Long
        Get
            Return Me._pollPOSID
        End Get
        Set(ByVal value As Long)
            _items = Nothing
            If Me._pollPOSID <> value Then
                Me._pollPOSID = value
                Me.OnPropertyChanged("PollPOSID")
            End If
        End Set
    End Property

#End Region

#Region "ItemCode"

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _itemCode As String

    Public Overridable Property ItemCode() As String
        Get
            Return Me._itemCode
        End Get
        Set(ByVal value As String)
            _items = Nothing
            If Me._itemCode <> value Then
                Me._itemCode = value
                Me.OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

#End Region

#Region "Description"

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _description As String

    Public Overridable Property Description() As String
        Get
            Return Me._description
        End Get
        Set(ByVal value As String)
            _items = Nothing
            If Me._description <> value Then
                Me._description = value
                Me.OnPropertyChanged("Description")
            End If
        End Set
    End Property

#End Region

#Region "SalesItemID"

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _salesItemID As Long

    Public Overridable Property SalesItemID() As Long
        Get
            Return Me._salesItemID
        End Get
        Set(ByVal value As Long)
            _items = Nothing
            If Me._salesItemID <> value Then
                Me._salesItemID = value
                Me.OnPropertyChanged("SalesItemID")
            End If
        End Set
    End Property

#End Region

#Region "GroupID"

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _groupID As Long

    Public Overridable Property GroupID() As Long
        Get
            Return Me._groupID
        End Get
        Set(ByVal value As Long)
            _items = Nothing
            If Me._groupID <> value Then
                Me._groupID = value
                Me.OnPropertyChanged("GroupID")
            End If
        End Set
    End Property

#End Region

#Region "SalesItemDeptID"

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _salesItemDeptID As Long

    Public Overridable Property SalesItemDeptID() As Long
        Get
            Return Me._salesItemDeptID
        End Get
        Set(ByVal value As Long)
            _items = Nothing
            If Me._salesItemDeptID <> value Then
                Me._salesItemDeptID = value
                Me.OnPropertyChanged("SalesItemDeptID")
            End If
        End Set
    End Property

#End Region

#Region "SalesCategoryID"

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _salesCategoryID As Long

    Public Overridable Property SalesCategoryID() As Long
        Get
            Return Me._salesCategoryID
        End Get
        Set(ByVal value As Long)
            _items = Nothing
            If Me._salesCategoryID <> value Then
                Me._salesCategoryID = value
                Me.OnPropertyChanged("SalesCategoryID")
            End If
        End Set
    End Property

#End Region

#Region "SalesUnitPrice"

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _salesUnitPrice As Decimal

    ''' <summary>
    ''' Decimal equality ignores scale. Setting 1.00 when the field holds 1.0 therefore counts as no
    ''' change: no event is raised, and the stored value keeps the old scale of 1.0.
    ''' </summary>
    Public Overridable Property SalesUnitPrice() As Decimal
        Get
            Return Me._salesUnitPrice
        End Get
        Set(ByVal value As Decimal)
            _items = Nothing
            If Me._salesUnitPrice <> value Then
                Me._salesUnitPrice = value
                Me.OnPropertyChanged("SalesUnitPrice")
            End If
        End Set
    End Property

#End Region

#Region "Type"

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _type As String

    ''' <summary>
    ''' Kept as text rather than as the enum. Validate accepts it only if it exactly matches a
    ''' member name of SalesItem.SalesItemType.
    ''' </summary>
    Public Overridable Property Type() As String
        Get
            Return Me._type
        End Get
        Set(ByVal value As String)
            _items = Nothing
            If Me._type <> value Then
                Me._type = value
                Me.OnPropertyChanged("Type")
            End If
        End Set
    End Property

#End Region

#Region "InUse"

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _inUse As Integer

    ''' <summary>
    ''' Integer rather than Boolean, so any value can be stored. Validate rejects only negative
    ''' values.
    ''' </summary>
    Public Overridable Property InUse() As Integer
        Get
            Return Me._inUse
        End Get
        Set(ByVal value As Integer)
            _items = Nothing
            If Me._inUse <> value Then
                Me._inUse = value
                Me.OnPropertyChanged("InUse")
            End If
        End Set
    End Property

#End Region

#Region "Waste"

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _waste As Integer

    Public Overridable Property Waste() As Integer
        Get
            Return Me._waste
        End Get
        Set(ByVal value As Integer)
            _items = Nothing
            If Me._waste <> value Then
                Me._waste = value
                Me.OnPropertyChanged("Waste")
            End If
        End Set
    End Property

#End Region

#Region "Taxable"

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _taxable As Integer

    Public Overridable Property Taxable() As Integer
        Get
            Return Me._taxable
        End Get
        Set(ByVal value As Integer)
            _items = Nothing
            If Me._taxable <> value Then
                Me._taxable = value
                Me.OnPropertyChanged("Taxable")
            End If
        End Set
    End Property

#End Region

#Region "PollCode"

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _pollCode As String

    Public Overridable Property PollCode() As String
        Get
            Return Me._pollCode
        End Get
        Set(ByVal value As String)
            _items = Nothing
            If Me._pollCode <> value Then
                Me._pollCode = value
                Me.OnPropertyChanged("PollCode")
            End If
        End Set
    End Property

#End Region

#Region "PollCodeID"

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _pollCodeID As Long

    Public Overridable Property PollCodeID() As Long
        Get
            Return Me._pollCodeID
        End Get
        Set(ByVal value As Long)
            _items = Nothing
            If Me._pollCodeID <> value Then
                Me._pollCodeID = value
                Me.OnPropertyChanged("PollCodeID")
            End If
        End Set
    End Property

#End Region

#Region "ExternalLinkID"

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _externalLinkID As Integer

    ''' <summary>
    ''' Required by Validate for every record, including deletes, and must be greater than zero.
    ''' </summary>
    Public Overridable Property ExternalLinkID() As Integer
        Get
            Return Me._externalLinkID
        End Get
        Set(ByVal value As Integer)
            _items = Nothing
            If Me._externalLinkID <> value Then
                Me._externalLinkID = value
                Me.OnPropertyChanged("ExternalLinkID")
            End If
        End Set
    End Property

#End Region

#Region "GroupExternalLinkID"

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _groupExternalLinkID As Integer

    Public Overridable Property GroupExternalLinkID() As Integer
        Get
            Return Me._groupExternalLinkID
        End Get
        Set(ByVal value As Integer)
            _items = Nothing
            If Me._groupExternalLinkID <> value Then
                Me._groupExternalLinkID = value
                Me.OnPropertyChanged("GroupExternalLinkID")
            End If
        End Set
    End Property

#End Region

#Region "DepartmentExternalLinkID"

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _departmentExternalLinkID As Integer

    Public Overridable Property DepartmentExternalLinkID() As Integer
        Get
            Return Me._departmentExternalLinkID
        End Get
        Set(ByVal value As Integer)
            _items = Nothing
            If Me._departmentExternalLinkID <> value Then
                Me._departmentExternalLinkID = value
                Me.OnPropertyChanged("DepartmentExternalLinkID")
            End If
        End Set
    End Property

#End Region

#Region "CategoryExternalLinkID"

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _categoryExternalLinkID As Integer

    Public Overridable Property CategoryExternalLinkID() As Integer
        Get
            Return Me._categoryExternalLinkID
        End Get
        Set(ByVal value As Integer)
            _items = Nothing
            If Me._categoryExternalLinkID <> value Then
                Me._categoryExternalLinkID = value
                Me.OnPropertyChanged("CategoryExternalLinkID")
            End If
        End Set
    End Property

#End Region

#Region "Operation"

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _operation As String

    ''' <summary>
    ''' The value "D" narrows validation to the ExternalLinkID check alone, and every other value
    ''' gets the full checks.
    ''' </summary>
    Public Overridable Property Operation() As String
        Get
            Return Me._operation
        End Get
        Set(ByVal value As String)
            _items = Nothing
            If Me._operation <> value Then
                Me._operation = value
                Me.OnPropertyChanged("Operation")
            End If
        End Set
    End Property

#End Region

#Region "ImportCacheKeyExtras"

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _importCacheKeyExtras As String

    Public Overridable Property ImportCacheKeyExtras() As String
        Get
            Return Me._importCacheKeyExtras
        End Get
        Set(ByVal value As String)
            _items = Nothing
            If Me._importCacheKeyExtras <> value Then
                Me._importCacheKeyExtras = value
                Me.OnPropertyChanged("ImportCacheKeyExtras")
            End If
        End Set
    End Property

#End Region

#Region "ImportMapSourceID"

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _importMapSourceID As Long

    Public Overridable Property ImportMapSourceID() As Long
        Get
            Return Me._importMapSourceID
        End Get
        Set(ByVal value As Long)
            _items = Nothing
            If Me._importMapSourceID <> value Then
                Me._importMapSourceID = value
                Me.OnPropertyChanged("ImportMapSourceID")
            End If
        End Set
    End Property

#End Region

#Region "ImportEntityID"

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _importEntityID As Long

    Public Overridable Property ImportEntityID() As Long
        Get
            Return Me._importEntityID
        End Get
        Set(ByVal value As Long)
            _items = Nothing
            If Me._importEntityID <> value Then
                Me._importEntityID = value
                Me.OnPropertyChanged("ImportEntityID")
            End If
        End Set
    End Property

#End Region

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Leaves numeric fields at 0 and strings at Nothing. Such a record fails validation on
    ''' ExternalLinkID, plus the other required checks unless Operation is "D".
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    'Overload Sub New
    Public Sub New( _
        entityID As Long, _
        storeNumber As String, _
        pollPOSID As Long, _
        itemCode As String, _
        description As String, _
        salesItemID As Long, _
        groupID As Long, _
        salesItemDeptID As Long, _
        salesCategoryID As Long, _
        salesUnitPrice As Decimal, _
        type As String, _
        inUse As Integer, _
        waste As Integer, _
        taxable As Integer, _
        pollCode As String, _
        pollCodeID As Long, _
        externalLinkID As Integer, _
        groupExternalLinkID As Integer, _
        departmentExternalLinkID As Integer, _
        categoryExternalLinkID As Integer, _
        operation As String, _
        importCacheKeyExtras As String, _
        importMapSourceID As Long, _
        importEntityID As Long)
        ' Writes the backing fields directly instead of going through the setters, so construction
        ' raises no PropertyChanged events. _items is still Nothing at this point, so Items
        ' reflects these values on first read.
        MyBase.New()

        Me._entityID = entityID
        Me._storeNumber = storeNumber
        Me._pollPOSID = pollPOSID
        Me._itemCode = itemCode
        Me._description = description
        Me._salesItemID = salesItemID
        Me._groupID = groupID
        Me._salesItemDeptID = salesItemDeptID
        Me._salesCategoryID = salesCategoryID
        Me._salesUnitPrice = salesUnitPrice
        Me._type = type
        Me._inUse = inUse
        Me._waste = waste
        Me._taxable = taxable
        Me._pollCode = pollCode
        Me._pollCodeID = pollCodeID
        Me._externalLinkID = externalLinkID
        Me._groupExternalLinkID = groupExternalLinkID
        Me._departmentExternalLinkID = departmentExternalLinkID
        Me._categoryExternalLinkID = categoryExternalLinkID
        Me._operation = operation
        Me._importCacheKeyExtras = importCacheKeyExtras
        Me._importMapSourceID = importMapSourceID
        Me._importEntityID = importEntityID
    End Sub

    'Sub New -- Reader
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Reads each column by the same name as its property and passes a fallback to the helper:
        ' MinValue sentinels for numbers and Nothing for strings. Fields are assigned directly, so
        ' no change events are raised.
        MyBase.New()

        Me._entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        Me._storeNumber = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
        Me._pollPOSID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "PollPOSID", Long.MinValue)
        Me._itemCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        Me._description = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        Me._salesItemID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "SalesItemID", Long.MinValue)
        Me._groupID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "GroupID", Long.MinValue)
        Me._salesItemDeptID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "SalesItemDeptID", Long.MinValue)
        Me._salesCategoryID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "SalesCategoryID", Long.MinValue)
        Me._salesUnitPrice = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "SalesUnitPrice", Decimal.MinValue)
        Me._type = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Type", Nothing)
        Me._inUse = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "InUse", Integer.MinValue)
        Me._waste = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "Waste", Integer.MinValue)
        Me._taxable = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "Taxable", Integer.MinValue)
        Me._pollCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "PollCode", Nothing)
        Me._pollCodeID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "PollCodeID", Long.MinValue)
        ' When the Integer.MinValue fallback is used for ExternalLinkID, Validate reports "Missing
        ' External Link ID" for this record.
        Me._externalLinkID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "ExternalLinkID", Integer.MinValue)
        Me._groupExternalLinkID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "GroupExternalLinkID", Integer.MinValue)
        Me._departmentExternalLinkID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "DepartmentExternalLinkID", Integer.MinValue)
        Me._categoryExternalLinkID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "CategoryExternalLinkID", Integer.MinValue)
        Me._operation = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Operation", Nothing)
        Me._importCacheKeyExtras = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "ImportCacheKeyExtras", Nothing)
        Me._importMapSourceID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "ImportMapSourceID", Long.MinValue)
        Me._importEntityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "ImportEntityID", Long.MinValue)

        ' The optional argument defaults to True, which closes the reader after this single row. A
        ' caller building one object per row from the same reader must pass False to keep reading.
        If closeAfterRead Then reader.Close()
    End Sub

    'Sub New -- IDictionary
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        ' Uses the same keys and numeric fallbacks as the reader constructor, but falls back to
        ' String.Empty for strings. Validate's IsNullOrEmpty checks treat String.Empty and Nothing
        ' alike.
        MyBase.New()

        Me._entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        Me._storeNumber = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "StoreNumber", String.Empty)
        Me._pollPOSID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "PollPOSID", Long.MinValue)
        Me._itemCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
        Me._description = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        Me._salesItemID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemID", Long.MinValue)
        Me._groupID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "GroupID", Long.MinValue)
        Me._salesItemDeptID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemDeptID", Long.MinValue)
        Me._salesCategoryID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesCategoryID", Long.MinValue)
        Me._salesUnitPrice = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesUnitPrice", Decimal.MinValue)
        Me._type = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Type", String.Empty)
        Me._inUse = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "InUse", Integer.MinValue)
        Me._waste = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Waste", Integer.MinValue)
        Me._taxable = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Taxable", Integer.MinValue)
        Me._pollCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "PollCode", String.Empty)
        Me._pollCodeID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "PollCodeID", Long.MinValue)
        Me._externalLinkID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "ExternalLinkID", Integer.MinValue)
        Me._groupExternalLinkID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "GroupExternalLinkID", Integer.MinValue)
        Me._departmentExternalLinkID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "DepartmentExternalLinkID", Integer.MinValue)
        Me._categoryExternalLinkID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "CategoryExternalLinkID", Integer.MinValue)
        Me._operation = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Operation", String.Empty)
        Me._importCacheKeyExtras = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "ImportCacheKeyExtras", String.Empty)
        Me._importMapSourceID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "ImportMapSourceID", Long.MinValue)
        Me._importEntityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "ImportEntityID", Long.MinValue)
    End Sub

    'Sub New -- Copy
    Public Sub New(ByVal source As CustomIDMappedSalesItemImport)
        ' Unlike the other constructors, this one assigns through the property setters, so each
        ' value that differs from the field default raises OnPropertyChanged on the new instance.
        ' For example, an EntityID of 0 raises nothing, while 7 raises "EntityID". Validation
        ' state, RecordNumber, RecordImported, FieldCountCorrect and ExternalValidator are not
        ' copied, and a Nothing source throws NullReferenceException on the first line.
        MyBase.New()

        Me.EntityID = source.EntityID
        Me.StoreNumber = source.StoreNumber
        Me.PollPOSID = source.PollPOSID
        Me.ItemCode = source.ItemCode
        Me.Description = source.Description
        Me.SalesItemID = source.SalesItemID
        Me.GroupID = source.GroupID
        Me.SalesItemDeptID = source.SalesItemDeptID
        Me.SalesCategoryID = source.SalesCategoryID
        Me.SalesUnitPrice = source.SalesUnitPrice
        Me.Type = source.Type
        Me.InUse = source.InUse
        Me.Waste = source.Waste
        Me.Taxable = source.Taxable
        Me.PollCode = source.PollCode
        Me.PollCodeID = source.PollCodeID
        Me.ExternalLinkID = source.ExternalLinkID
        Me.GroupExternalLinkID = source.GroupExternalLinkID
        Me.DepartmentExternalLinkID = source.DepartmentExternalLinkID
        Me.CategoryExternalLinkID = source.CategoryExternalLinkID
        Me.Operation = source.Operation
        Me.ImportCacheKeyExtras = source.ImportCacheKeyExtras
        Me.ImportMapSourceID = source.ImportMapSourceID
        Me.ImportEntityID = source.ImportEntityID
    End Sub
#End Region


#Region " Constructors Legacy "

#End Region


#Region " Base Overrides "
#End Region


#Region " Public Shared Methods "


    ''' <summary>
    ''' Keys match the property names, and the values are boxed copies of the fields at build time.
    ''' A caller holding a dictionary from an earlier read keeps the old values after a setter runs,
    ''' because the setter discards only the cache reference.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilt only when a setter has cleared the cache or on first access. All 24 keys are
            ' distinct, so Dictionary.Add never meets a duplicate.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)

                _items.Add("EntityID", Me._entityID)
                _items.Add("StoreNumber", Me._storeNumber)
                _items.Add("PollPOSID", Me._pollPOSID)
                _items.Add("ItemCode", Me._itemCode)
                _items.Add("Description", Me._description)
                _items.Add("SalesItemID", Me._salesItemID)
                _items.Add("GroupID", Me._groupID)
                _items.Add("SalesItemDeptID", Me._salesItemDeptID)
                _items.Add("SalesCategoryID", Me._salesCategoryID)
                _items.Add("SalesUnitPrice", Me._salesUnitPrice)
                _items.Add("Type", Me._type)
                _items.Add("InUse", Me._inUse)
                _items.Add("Waste", Me._waste)
                _items.Add("Taxable", Me._taxable)
                _items.Add("PollCode", Me._pollCode)
                _items.Add("PollCodeID", Me._pollCodeID)
                _items.Add("ExternalLinkID", Me._externalLinkID)
                _items.Add("GroupExternalLinkID", Me._groupExternalLinkID)
                _items.Add("DepartmentExternalLinkID", Me._departmentExternalLinkID)
                _items.Add("CategoryExternalLinkID", Me._categoryExternalLinkID)
                _items.Add("Operation", Me._operation)
                _items.Add("ImportCacheKeyExtras", Me._importCacheKeyExtras)
                _items.Add("ImportMapSourceID", Me._importMapSourceID)
                _items.Add("ImportEntityID", Me._importEntityID)
            End If
            ' Later reads return this same instance until a setter runs. Entries a caller adds or
            ' changes in it therefore persist in the cache until then.
            Return _items
        End Get
    End Property


    ''' <summary>
    ''' Created on first access and shared by every caller of Empty. Its properties are settable, so
    ''' a change made through Empty is seen by all later users of it.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private Shared _empty As CustomIDMappedSalesItemImport
    Public Shared ReadOnly Property Empty() As CustomIDMappedSalesItemImport
        Get
            ' The numeric properties are set to MinValue sentinels, which differ from 0 and so
            ' raise change events. The String.Empty assignments land on fields that are still
            ' Nothing, so Empty's string properties read back as Nothing.
            If _empty Is Nothing Then
                _empty = New CustomIDMappedSalesItemImport
                With _empty
                    .EntityID = Long.MinValue
                    .StoreNumber = String.Empty
                    .PollPOSID = Long.MinValue
                    .ItemCode = String.Empty
                    .Description = String.Empty
                    .SalesItemID = Long.MinValue
                    .GroupID = Long.MinValue
                    .SalesItemDeptID = Long.MinValue
                    .SalesCategoryID = Long.MinValue
                    .SalesUnitPrice = Decimal.MinValue
                    .Type = String.Empty
                    .InUse = Integer.MinValue
                    .Waste = Integer.MinValue
                    .Taxable = Integer.MinValue
                    .PollCode = String.Empty
                    .PollCodeID = Long.MinValue
                    .ExternalLinkID = Integer.MinValue
                    .GroupExternalLinkID = Integer.MinValue
                    .DepartmentExternalLinkID = Integer.MinValue
                    .CategoryExternalLinkID = Integer.MinValue
                    .Operation = String.Empty
                    .ImportCacheKeyExtras = String.Empty
                    .ImportMapSourceID = Long.MinValue
                    .ImportEntityID = Long.MinValue
                End With
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on every call, using reflection over the public properties in the
    ''' same order as the Items keys. Type.GetProperty returns Nothing for a name that matches no
    ''' public property, so renaming a property without updating its string here would add Nothing
    ''' to the collection.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim _propertyInfo As New RENVATEC.Utilities.PropertyInfoCollection
        Dim _typeof As System.Type = GetType(CustomIDMappedSalesItemImport)

        _propertyInfo.Add(_typeof.GetProperty("EntityID"))
        _propertyInfo.Add(_typeof.GetProperty("StoreNumber"))
        _propertyInfo.Add(_typeof.GetProperty("PollPOSID"))
        _propertyInfo.Add(_typeof.GetProperty("ItemCode"))
        _propertyInfo.Add(_typeof.GetProperty("Description"))
        _propertyInfo.Add(_typeof.GetProperty("SalesItemID"))
        _propertyInfo.Add(_typeof.GetProperty("GroupID"))
        _propertyInfo.Add(_typeof.GetProperty("SalesItemDeptID"))
        _propertyInfo.Add(_typeof.GetProperty("SalesCategoryID"))
        _propertyInfo.Add(_typeof.GetProperty("SalesUnitPrice"))
        _propertyInfo.Add(_typeof.GetProperty("Type"))
        _propertyInfo.Add(_typeof.GetProperty("InUse"))
        _propertyInfo.Add(_typeof.GetProperty("Waste"))
        _propertyInfo.Add(_typeof.GetProperty("Taxable"))
        _propertyInfo.Add(_typeof.GetProperty("PollCode"))
        _propertyInfo.Add(_typeof.GetProperty("PollCodeID"))
        _propertyInfo.Add(_typeof.GetProperty("ExternalLinkID"))
        _propertyInfo.Add(_typeof.GetProperty("GroupExternalLinkID"))
        _propertyInfo.Add(_typeof.GetProperty("DepartmentExternalLinkID"))
        _propertyInfo.Add(_typeof.GetProperty("CategoryExternalLinkID"))
        _propertyInfo.Add(_typeof.GetProperty("Operation"))
        _propertyInfo.Add(_typeof.GetProperty("ImportCacheKeyExtras"))
        _propertyInfo.Add(_typeof.GetProperty("ImportMapSourceID"))
        _propertyInfo.Add(_typeof.GetProperty("ImportEntityID"))
        Return _propertyInfo
    End Function

    ''' <summary>
    ''' Delegates to PropertyInformation, so it uses the same property names as the reader
    ''' constructor's column names and returns a fresh collection on each call.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return CustomIDMappedSalesItemImport.PropertyInformation
    End Function

#End Region


#Region " Base Shared Overrides "
#End Region


End Class
