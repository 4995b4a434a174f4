' Holds one row of a sales item master import and decides whether it may be imported. A row can be
' loaded from a data reader, a dictionary, explicit values or another instance. Validation is
' lazy: reading IsValid runs Validate once, which adds a message to ValidationErrors for every
' failed rule and then, only if all built-in rules pass, calls an optional external validator.
' Each property setter that sees a real change clears the cached Items dictionary and calls
' OnPropertyChanged. The PropertyChanged handler drops the cached result and its messages, so the
' next IsValid read starts over. Validation reads the ID fields and UomExist only as
' already-resolved values and looks nothing up itself.
Imports Brinofen.Common.Collections
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Text
Imports Brinofen.Common.Data

''' <summary>
''' One import row. The IImportable members below expose its validation state, record number,
''' field-count flag and import flag, and Items gives name-keyed access to its values.
''' </summary>
<Serializable()> Public Class SalesItemMasterImport
    Inherits EntityBase
    Implements IImportable

    ''' <summary>
    ''' Starts True and is set from outside when the row has the wrong number of fields. Validate
    ''' does not consult it, so a wrong count does not by itself make IsValid False.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True
    ''' <summary>
    ''' This class never sets it; it stays False until a caller assigns it.
    ''' </summary>
    Private _recordImported As Boolean = False
    'Validations
    Private _validationErrors As New MxEventList
    ''' <summary>
    ''' Optional check that runs after the built-in rules; Nothing means the built-in rules alone
    ''' decide.
    ''' </summary>
    Private _validator As IValidator
    ''' <summary>
    ''' Result of the last Validate run; it only means something while _hasBeenValidated is True.
    ''' </summary>
    Private _isValid As Boolean
    ''' <summary>
    ''' Cache flag: IsValid runs Validate only while this is False, and the PropertyChanged handler
    ''' sets it back to False.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False

#Region "Properties (Static)"

    ''' <summary>
    ''' Backing field for the shared Empty instance, which is created on first access.
    ''' </summary>
    Private Shared _empty As SalesItemMasterImport

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Fields keep their initializers: SellingAmount 1, UnitSellingPrice 0, the flags False, and
    ''' the strings and IDs Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Assigns each value straight to its field and bypasses the setters, so no PropertyChanged is
    ''' raised and Items stays unbuilt until its first read. The IDs and uomExist are taken as
    ''' given, and Validate judges group, department, category, brand and unit from them alone.
    ''' </summary>
    Public Sub New(ByVal itemCode As String,
                   ByVal description As String,
                   ByVal itemType As String,
                   ByVal groupName As String,
                   ByVal departmentName As String,
                   ByVal categoryName As String,
                   ByVal sellingUOM As String,
                   ByVal sellingAmount As Decimal,
                   ByVal unitSellingPrice As Decimal,
                   ByVal barcode As String, _
                   ByVal brandMake As String, _
                   ByVal flavour As String, _
                   ByVal size As String, _
                   ByVal brand As String, _
                   ByVal status As String, _
                   ByVal productCostClassificationDescription As String, _
                   ByVal itemGroupID As Long?, _
                   ByVal itemDepartmentID As Long?, _
                   ByVal itemCategoryID As Long?, _
                   ByVal brandID As Integer?, _
                   ByVal uomExist As Boolean, _
                   ByVal updateEntitySalesItemStatus As Boolean, _
                   ByVal countryCode As String)
        MyBase.New()
        _itemCode = itemCode
        _description = description
        _itemType = itemType
        _groupName = groupName
        _departmentName = departmentName
        _categoryName = categoryName
        _sellingUOM = sellingUOM
        _sellingAmount = sellingAmount
        _unitSellingPrice = unitSellingPrice
        _barcode = barcode
        _brandMake = brandMake
        _flavour = flavour
        _size = size
        _brand = brand
        _status = status
        _productCostClassificationDescription = productCostClassificationDescription
        _itemGroupID = itemGroupID
        _itemDepartmentID = itemDepartmentID
        _itemCategoryID = itemCategoryID
        _brandID = brandID
        _uomExist = uomExist
        _updateEntitySalesItemStatus = updateEntitySalesItemStatus
        _countryCode = countryCode
    End Sub

    'Use this constructor to populate an instance of this class with ALL data fields.
    Public Sub New(ByVal reader As IDataReader)
        ' Delegates with closeAfterRead True, so the reader is closed once this row is read. Use
        ' the two-argument form with False to keep reading more rows from the same reader.
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Columns are read by name, and the last argument of each call is the fallback for that
        ' column: Nothing for strings and IDs, 1 for SellingAmount, 0 for UnitSellingPrice and
        ' False for the flags.
        _itemCode = DataHelper.TryGetValueFromReader(reader, "ItemCode", CType(Nothing, String))
        _description = DataHelper.TryGetValueFromReader(reader, "Description", CType(Nothing, String))
        _itemType = DataHelper.TryGetValueFromReader(reader, "ItemType", CType(Nothing, String))
        _groupName = DataHelper.TryGetValueFromReader(reader, "GroupName", CType(Nothing, String))
        _departmentName = DataHelper.TryGetValueFromReader(reader, "DepartmentName", CType(Nothing, String))
        _categoryName = DataHelper.TryGetValueFromReader(reader, "CategoryName", CType(Nothing, String))
        _sellingUOM = DataHelper.TryGetValueFromReader(reader, "SellingUOM", CType(Nothing, String))
        ' A fallback of 1 rather than 0 means a row that lacks this value still passes the
        ' SellingAmount > 0 rule in Validate.
        _sellingAmount = DataHelper.TryGetValueFromReader(reader, "SellingAmount", CType(1, Decimal))
        _unitSellingPrice = DataHelper.TryGetValueFromReader(reader, "UnitSellingPrice", CType(0, Decimal))
        _barcode = DataHelper.TryGetValueFromReader(reader, "Barcode", CType(Nothing, String))
        _brandMake = DataHelper.TryGetValueFromReader(reader, "BrandMake", CType(Nothing, String))
        _flavour = DataHelper.TryGetValueFromReader(reader, "Flavour", CType(Nothing, String))
        _size = DataHelper.TryGetValueFromReader(reader, "Size", CType(Nothing, String))
        _brand = DataHelper.TryGetValueFromReader(reader, "Brand", CType(Nothing, String))
        _status = DataHelper.TryGetValueFromReader(reader, "Status", CType(Nothing, String))
        _productCostClassificationDescription = DataHelper.TryGetValueFromReader(reader, "ProductCostClassificationDescription", CType(Nothing, String))
        _itemGroupID = DataHelper.TryGetValueFromReader(reader, "ItemGroupID", CType(Nothing, Long?))
        _itemDepartmentID = DataHelper.TryGetValueFromReader(reader, "ItemDepartmentID", CType(Nothing, Long?))
        _itemCategoryID = DataHelper.TryGetValueFromReader(reader, "ItemCategoryID", CType(Nothing, Long?))
        _brandID = DataHelper.TryGetValueFromReader(reader, "BrandID", CType(Nothing, Integer?))
        ' UomExist and the IDs arrive as values of the row rather than being resolved in this
        ' class.
        _uomExist = DataHelper.TryGetValueFromReader(reader, "UomExist", False)
        _updateEntitySalesItemStatus = DataHelper.TryGetValueFromReader(reader, "UpdateEntitySalesItemStatus", False)
        _countryCode = DataHelper.TryGetValueFromReader(reader, "CountryCode", CType(Nothing, String))

        ' Closing here ends the reader for every other user of it, so the one-argument constructor
        ' suits only a single-row read.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Uses the same keys as the reader constructor, but the string fallbacks are String.Empty
    ''' instead of Nothing. Validate treats both alike through IsNullOrEmpty, and a Nothing or empty
    ''' ItemType fails the type check either way.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _itemCode = DataHelper.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
        _description = DataHelper.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        _itemType = DataHelper.TryGetValueFromDictionary(dictionary, "ItemType", String.Empty)
        _groupName = DataHelper.TryGetValueFromDictionary(dictionary, "GroupName", String.Empty)
        _departmentName = DataHelper.TryGetValueFromDictionary(dictionary, "DepartmentName", String.Empty)
        _categoryName = DataHelper.TryGetValueFromDictionary(dictionary, "CategoryName", String.Empty)
        _sellingUOM = DataHelper.TryGetValueFromDictionary(dictionary, "SellingUOM", String.Empty)
        _sellingAmount = DataHelper.TryGetValueFromDictionary(dictionary, "SellingAmount", CType(1, Decimal))
        _unitSellingPrice = DataHelper.TryGetValueFromDictionary(dictionary, "UnitSellingPrice", CType(0, Decimal))
        _barcode = DataHelper.TryGetValueFromDictionary(dictionary, "Barcode", String.Empty)
        _brandMake = DataHelper.TryGetValueFromDictionary(dictionary, "BrandMake", String.Empty)
        _flavour = DataHelper.TryGetValueFromDictionary(dictionary, "Flavour", String.Empty)
        _size = DataHelper.TryGetValueFromDictionary(dictionary, "Size", String.Empty)
        _brand = DataHelper.TryGetValueFromDictionary(dictionary, "Brand", String.Empty)
        _status = DataHelper.TryGetValueFromDictionary(dictionary, "Status", String.Empty)
        _productCostClassificationDescription = DataHelper.TryGetValueFromDictionary(dictionary, "ProductCostClassificationDescription", String.Empty)
        _itemGroupID = DataHelper.TryGetValueFromDictionary(dictionary, "ItemGroupID", CType(Nothing, Long?))
        _itemDepartmentID = DataHelper.TryGetValueFromDictionary(dictionary, "ItemDepartmentID", CType(Nothing, Long?))
        _itemCategoryID = DataHelper.TryGetValueFromDictionary(dictionary, "ItemCategoryID", CType(Nothing, Long?))
        _brandID = DataHelper.TryGetValueFromDictionary(dictionary, "BrandID", CType(Nothing, Integer?))
        _uomExist = DataHelper.TryGetValueFromDictionary(dictionary, "UomExist", False)
        _updateEntitySalesItemStatus = DataHelper.TryGetValueFromDictionary(dictionary, "UpdateEntitySalesItemStatus", False)
        _countryCode = DataHelper.TryGetValueFromDictionary(dictionary, "CountryCode", String.Empty)
    End Sub

    ''' <summary>
    ''' Copies the 23 data values through the property setters, so each value that differs from the
    ''' field defaults raises PropertyChanged and clears _items. RecordNumber, the validator,
    ''' FieldCountCorrect, RecordImported and any validation result are not copied, so the copy
    ''' starts unvalidated with record number 0. A Nothing source throws NullReferenceException on
    ''' the first property read.
    ''' </summary>
    Public Sub New(ByVal source As SalesItemMasterImport)
        Me.ItemCode = source.ItemCode
        Me.Description = source.Description
        Me.ItemType = source.ItemType
        Me.GroupName = source.GroupName
        Me.DepartmentName = source.DepartmentName
        Me.CategoryName = source.CategoryName
        Me.SellingUOM = source.SellingUOM
        Me.SellingAmount = source.SellingAmount
        Me.UnitSellingPrice = source.UnitSellingPrice
        Me.Barcode = source.Barcode
        Me.BrandMake = source.BrandMake
        Me.Flavour = source.Flavour
        Me.Size = source.Size
        Me.Brand = source.Brand
        Me.Status = source.Status
        Me.ProductCostClassificationDescription = source.ProductCostClassificationDescription
        Me.ItemGroupID = source.ItemGroupID
        Me.ItemDepartmentID = source.ItemDepartmentID
        Me.ItemCategoryID = source.ItemCategoryID
        Me.BrandID = source.BrandID
        Me.UomExist = source.UomExist
        Me.UpdateEntitySalesItemStatus = source.UpdateEntitySalesItemStatus
        Me.CountryCode = source.CountryCode
    End Sub

#End Region

#Region "Properties (Instance)"

    ''' <summary>
    ''' Backing fields for the data properties; each setter compares against its field before
    ''' changing it.
    ''' </summary>
    Private _itemCode As String
    Private _description As String
    Private _itemType As String
    Private _groupName As String
    Private _departmentName As String
    Private _categoryName As String
    Private _sellingUOM As String
    ''' <summary>
    ''' Default 1 matches the reader and dictionary fallbacks and passes the SellingAmount &gt; 0
    ''' rule.
    ''' </summary>
    Private _sellingAmount As Decimal = 1
    ''' <summary>
    ''' Default 0 passes the non-negative UnitSellingPrice rule.
    ''' </summary>
    Private _unitSellingPrice As Decimal = 0
    Private _barcode As String
    Private _brandMake As String
    Private _flavour As String
    Private _size As String
    Private _brand As String
    Private _status As String
    Private _productCostClassificationDescription As String
    ''' <summary>
    ''' Validate tests only HasValue on the IDs, so any value, including 0, counts as defined.
    ''' </summary>
    Private _itemGroupID As Long?
    Private _itemDepartmentID As Long?
    Private _itemCategoryID As Long?
    ''' <summary>
    ''' Required only when Brand text is given; an empty Brand with no BrandID is valid.
    ''' </summary>
    Private _brandID As Integer?
    ''' <summary>
    ''' Must be True for any row that has a SellingUOM, or Validate reports the unit as not defined.
    ''' </summary>
    Private _uomExist As Boolean
    Private _updateEntitySalesItemStatus As Boolean = False
    Private _countryCode As String

#End Region

#Region "IImportable Interface"

    ''' <summary>
    ''' Cache for Items. Every setter that changes a value sets it to Nothing, so the next Items
    ''' read rebuilds it from the fields.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Runs every built-in rule without stopping at the first failure, so one record can collect
    ''' several messages. Each message carries the record number, and all but the first also carry
    ''' the item code. It appends to _validationErrors without clearing it, which is why IsValid
    ''' calls it only once per change cycle. For example, an empty Description plus SellingAmount 0
    ''' leaves _isValid False with two messages, and the external validator is skipped.
    ''' </summary>
    Private Sub Validate()
        ' Starts True, and each failed rule can only set it to False.
        _isValid = True

        'Sales Item Code must be supplied
        If String.IsNullOrEmpty(Me.ItemCode) Then
            _isValid = False
            ' ItemCode is left out of this message because it is the missing value; the later
            ' messages include it.
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing ItemCode", Me.RecordNumber)))
        End If

        'Description must be supplied
        If String.IsNullOrEmpty(Me.Description) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Missing Description", Me.RecordNumber, Me.ItemCode)))
        End If

        'Item Type must be
        If Me.ItemType <> SalesItem.SalesItemType.Standard.ToString() And _
           Me.ItemType <> SalesItem.SalesItemType.Recipe.ToString() And _
           Me.ItemType <> SalesItem.SalesItemType.Combo.ToString() Then
            ' Reached when ItemType matches none of the three enum names as ToString renders them.
            ' A Nothing ItemType compares as an empty string in VB, so it also lands here. The
            ' plain And evaluates all three comparisons, which has no side effects.
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Invalid ItemType. Must equals to 'Standard', 'Recipe' or 'Combo'.", Me.RecordNumber, Me.ItemCode)))
        End If

        'Group Name must be
        If String.IsNullOrEmpty(Me.GroupName) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Missing GroupName", Me.RecordNumber, Me.ItemCode)))
        Else
            ' A name alone is not enough; the group also needs a resolved ItemGroupID. This
            ' message is added only when the name is present, so a row never gets both group
            ' messages. Department and category follow the same pattern.
            If Not Me.ItemGroupID.HasValue Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Sales Item Group '{2}' is not defined", Me.RecordNumber, Me.ItemCode, Me.GroupName)))
            End If
        End If

        'Department Name must be
        If String.IsNullOrEmpty(Me.DepartmentName) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Missing DepartmentName", Me.RecordNumber, Me.ItemCode)))
        Else
            If Not Me.ItemDepartmentID.HasValue Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Sales Item Department '{2}' is not defined", Me.RecordNumber, Me.ItemCode, Me.DepartmentName)))
            End If
        End If

        'CategoryName must be
        If String.IsNullOrEmpty(Me.CategoryName) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Missing CategoryName", Me.RecordNumber, Me.ItemCode)))
        Else
            ' The text covers both an unknown category and one that does not match the department.
            ' This code sees only a missing ItemCategoryID and cannot tell which case applies.
            If Not Me.ItemCategoryID.HasValue Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Sales Item Category '{2}' is not defined or does not match with department {3}.",
                                                                  Me.RecordNumber, Me.ItemCode, Me.CategoryName, Me.DepartmentName)))
            End If
        End If

        'Selling UOM cannot be null or empty or invalid
        If String.IsNullOrEmpty(Me.SellingUOM) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Missing SellingUOM", Me.RecordNumber, Me.ItemCode)))
        Else
            ' A present SellingUOM still fails when the precomputed UomExist flag is False.
            If Me.UomExist = False Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Unit of Measure is '{2}' not defined", Me.RecordNumber, Me.ItemCode, Me.SellingUOM)))
            End If
        End If

        'SellingAmount cannot be negative or zero
        If Me.SellingAmount <= 0 Then
            ' Zero is rejected along with negatives: 0 fails and 0.5 passes.
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Invalid SellingAmount", Me.RecordNumber, Me.ItemCode)))
        End If

        'Selling Unit Price cannot be negative
        If Me.UnitSellingPrice < 0 Then
            ' Zero passes here, so an item priced at 0 is valid; only values below 0 fail.
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Invalid UnitSellingPrice", Me.RecordNumber, Me.ItemCode)))
        End If

        'Brand must be
        If Not String.IsNullOrEmpty(Me.Brand) And Not Me.BrandID.HasValue Then
            ' Brand is optional. A blank Brand passes whatever BrandID holds, but a non-blank
            ' Brand needs BrandID set, so Brand 'X' with BrandID Nothing fails.
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Invalid Brand '{2}'", Me.RecordNumber, Me.ItemCode, Me.Brand)))
        End If

        'Call external validator only if previous tests passed
        If _isValid AndAlso _validator IsNot Nothing Then
            ' The external result replaces _isValid outright. It is never called for a record that
            ' already failed, so it runs only on rows that meet every built-in rule.
            _isValid = _validator.Validate(Me)
        End If

        ' Set after the external call, so an exception from the validator leaves the record
        ' unvalidated and the next IsValid read runs all the rules again.
        _hasBeenValidated = True
    End Sub

    ''' <summary>
    ''' The first read after construction or after a change runs Validate. Later reads return the
    ''' cached result without re-running the rules or the external validator.
    ''' </summary>
    Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
        Get
            If Not _hasBeenValidated Then Validate()
            Return _isValid
        End Get
    End Property

    ''' <summary>
    ''' Setting this does not reset _hasBeenValidated. Assign it before the first IsValid read, or
    ''' it will not be consulted until a data property changes.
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
    ''' Returns the live list, not a copy. Validate fills it and the PropertyChanged handler empties
    ''' it, so a reference held across an edit sees its messages disappear.
    ''' </summary>
    Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    ''' <summary>
    ''' A change invalidates the cached result and drops the old messages. This keeps
    ''' ValidationErrors from mixing results for old and new values when Validate next appends.
    ''' </summary>
    Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PropertyChanged
        _hasBeenValidated = False
        _validationErrors.Clear()
    End Sub

    ''' <summary>
    ''' Set to False to indicate that this record has too many, or too few fields.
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
    ''' Always Nothing: an import row carries no entity ID of its own.
    ''' </summary>
    Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
        Return Nothing
    End Function

    Public ReadOnly Property RecordIdentifier As String Implements IImportable.RecordIdentifier
        Get
            ' Gives, for example, 'Item Code: A100'. A Nothing ItemCode gives 'Item Code: '
            ' because String.Format renders Nothing as empty.
            Dim sb As New StringBuilder
            sb.Append(String.Format("Item Code: {0}", Me.ItemCode))
            Return sb.ToString
        End Get
    End Property

    ''' <summary>
    ''' If the Insert succeeds in the database this value will be set to True
    ''' </summary>
    Public Property RecordImported() As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(ByVal value As Boolean)
            _recordImported = value
        End Set
    End Property

    'We are not going to translate this class
    <Xml.Serialization.XmlIgnore()> Public Property Translations() As Dictionary(Of String, String) Implements IImportable.Translations
        Get
            ' Returns a fresh empty dictionary on every read, and the setter discards its value,
            ' so entries a caller adds are lost. XmlIgnore keeps it out of XML serialization.
            Return New Dictionary(Of String, String)
        End Get
        Set(ByVal value As Dictionary(Of String, String))
        End Set
    End Property

    ''' <summary>
    ''' Used for Error reporting.
    ''' </summary>
    Private _recordNumber As Integer
    ''' <summary>
    ''' In this class it appears only in validation messages. Changing it does not raise
    ''' PropertyChanged, so messages already built keep the old number until another property
    ''' changes.
    ''' </summary>
    Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal value As Integer)
            _recordNumber = value
        End Set
    End Property

    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal Value As String)
            ' AndAlso binds tighter than OrElse, so a change is seen in three cases: old Nothing
            ' and new set; new set and different from old by case-sensitive ordinal String.Equals;
            ' or new Nothing and old set. The first clause short-circuits before _itemCode.Equals
            ' runs on a Nothing field. Equal values, including Nothing to Nothing, raise no event,
            ' while Nothing to String.Empty does. Every String property below uses the same test.
            If _itemCode Is Nothing AndAlso Value IsNot Nothing OrElse (Not Value Is Nothing AndAlso Not _itemCode.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _itemCode Is Nothing) Then
                _itemCode = Value
                ' Clearing the cache here keeps Items from returning a stale value.
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal Value As String)
            If _description Is Nothing AndAlso Value IsNot Nothing OrElse (Not Value Is Nothing AndAlso Not _description.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _description Is Nothing) Then
                _description = Value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property ItemType() As String
        Get
            Return _itemType
        End Get
        Set(ByVal Value As String)
            If _itemType Is Nothing AndAlso Value IsNot Nothing OrElse (Not Value Is Nothing AndAlso Not _itemType.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _itemType Is Nothing) Then
                _itemType = Value
                _items = Nothing
                OnPropertyChanged("ItemType")
            End If
        End Set
    End Property

    Public Overridable Property GroupName() As String
        Get
            Return _groupName
        End Get
        Set(ByVal Value As String)
            If _groupName Is Nothing AndAlso Value IsNot Nothing OrElse (Not Value Is Nothing AndAlso Not _groupName.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _groupName Is Nothing) Then
                _groupName = Value
                _items = Nothing
                OnPropertyChanged("GroupName")
            End If
        End Set
    End Property

    Public Overridable Property DepartmentName() As String
        Get
            Return _departmentName
        End Get
        Set(ByVal Value As String)
            If _departmentName Is Nothing AndAlso Value IsNot Nothing OrElse (Not Value Is Nothing AndAlso Not _departmentName.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _departmentName Is Nothing) Then
                _departmentName = Value
                _items = Nothing
                OnPropertyChanged("DepartmentName")
            End If
        End Set
    End Property

    Public Overridable Property CategoryName() As String
        Get
            Return _categoryName
        End Get
        Set(ByVal Value As String)
            If _categoryName Is Nothing AndAlso Value IsNot Nothing OrElse (Not Value Is Nothing AndAlso Not _categoryName.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _categoryName Is Nothing) Then
                _categoryName = Value
                _items = Nothing
                OnPropertyChanged("CategoryName")
            End If
        End Set
    End Property

    Public Overridable Property SellingUOM() As String
        Get
            Return _sellingUOM
        End Get
        Set(ByVal Value As String)
            If _sellingUOM Is Nothing AndAlso Value IsNot Nothing OrElse (Not Value Is Nothing AndAlso Not _sellingUOM.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _sellingUOM Is Nothing) Then
                _sellingUOM = Value
                _items = Nothing
                OnPropertyChanged("SellingUOM")
            End If
        End Set
    End Property

    Public Overridable Property SellingAmount() As Decimal
        Get
            Return _sellingAmount
        End Get
        Set(ByVal Value As Decimal)
            ' A boxed Decimal is never Nothing, so the test reduces to Not
            ' _sellingAmount.Equals(Value). Decimal equality ignores trailing zeros, so setting
            ' 1.0 over 1 raises no event. UnitSellingPrice uses the same test.
            If CObj(_sellingAmount) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _sellingAmount.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_sellingAmount) Is Nothing) Then
                _sellingAmount = Value
                _items = Nothing
                OnPropertyChanged("SellingAmount")
            End If
        End Set
    End Property

    Public Overridable Property UnitSellingPrice() As Decimal
        Get
            Return _unitSellingPrice
        End Get
        Set(ByVal Value As Decimal)
            If CObj(_unitSellingPrice) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _unitSellingPrice.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_unitSellingPrice) Is Nothing) Then
                _unitSellingPrice = Value
                _items = Nothing
                OnPropertyChanged("UnitSellingPrice")
            End If
        End Set
    End Property

    Public Overridable Property Barcode() As String
        Get
            Return _barcode
        End Get
        Set(ByVal Value As String)
            If _barcode Is Nothing AndAlso Value IsNot Nothing OrElse (Not Value Is Nothing AndAlso Not _barcode.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _barcode Is Nothing) Then
                _barcode = Value
                _items = Nothing
                OnPropertyChanged("Barcode")
            End If
        End Set
    End Property

    Public Overridable Property BrandMake() As String
        Get
            Return _brandMake
        End Get
        Set(ByVal Value As String)
            If _brandMake Is Nothing AndAlso Value IsNot Nothing OrElse (Not Value Is Nothing AndAlso Not _brandMake.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _brandMake Is Nothing) Then
                _brandMake = Value
                _items = Nothing
                OnPropertyChanged("BrandMake")
            End If
        End Set
    End Property

    Public Overridable Property Flavour() As String
        Get
            Return _flavour
        End Get
        Set(ByVal Value As String)
            If _flavour Is Nothing AndAlso Value IsNot Nothing OrElse (Not Value Is Nothing AndAlso Not _flavour.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _flavour Is Nothing) Then
                _flavour = Value
                _items = Nothing
                OnPropertyChanged("Flavour")
            End If
        End Set
    End Property

    Public Overridable Property Size() As String
        Get
            Return _size
        End Get
        Set(ByVal Value As String)
            If _size Is Nothing AndAlso Value IsNot Nothing OrElse (Not Value Is Nothing AndAlso Not _size.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _size Is Nothing) Then
                _size = Value
                _items = Nothing
                OnPropertyChanged("Size")
            End If
        End Set
    End Property

    Public Overridable Property Brand() As String
        Get
            Return _brand
        End Get
        Set(ByVal Value As String)
            If _brand Is Nothing AndAlso Value IsNot Nothing OrElse (Not Value Is Nothing AndAlso Not _brand.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _brand Is Nothing) Then
                _brand = Value
                _items = Nothing
                OnPropertyChanged("Brand")
            End If
        End Set
    End Property

    Public Overridable Property Status() As String
        Get
            Return _status
        End Get
        Set(ByVal Value As String)
            If _status Is Nothing AndAlso Value IsNot Nothing OrElse (Not Value Is Nothing AndAlso Not _status.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _status Is Nothing) Then
                _status = Value
                _items = Nothing
                OnPropertyChanged("Status")
            End If
        End Set
    End Property

    Public Overridable Property ProductCostClassificationDescription() As String
        Get
            Return _productCostClassificationDescription
        End Get
        Set(ByVal Value As String)
            If _productCostClassificationDescription Is Nothing AndAlso Value IsNot Nothing OrElse (Not Value Is Nothing AndAlso Not _productCostClassificationDescription.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _productCostClassificationDescription Is Nothing) Then
                _productCostClassificationDescription = Value
                _items = Nothing
                OnPropertyChanged("ProductCostClassificationDescription")
            End If
        End Set
    End Property

    Public Overridable Property ItemGroupID() As Long?
        Get
            Return _itemGroupID
        End Get
        Set(ByVal Value As Long?)
            ' A change is seen in three cases: Nothing to a value; a value to Nothing, because
            ' Long.Equals(Nothing) is False; or a value to a different value. Nothing to Nothing
            ' and equal values fall through, so 5 then Nothing raises a change and Nothing then
            ' Nothing does not. The other ID setters follow the same test.
            If (Not _itemGroupID.HasValue AndAlso Value.HasValue) OrElse (_itemGroupID.HasValue AndAlso Not _itemGroupID.Value.Equals(CObj(Value))) Then
                _itemGroupID = Value
                _items = Nothing
                OnPropertyChanged("ItemGroupID")
            End If
        End Set
    End Property

    Public Overridable Property ItemDepartmentID() As Long?
        Get
            Return _itemDepartmentID
        End Get
        Set(ByVal Value As Long?)
            If (Not _itemDepartmentID.HasValue AndAlso Value.HasValue) OrElse (_itemDepartmentID.HasValue AndAlso Not _itemDepartmentID.Value.Equals(CObj(Value))) Then
                _itemDepartmentID = Value
                _items = Nothing
                OnPropertyChanged("ItemDepartmentID")
            End If
        End Set
    End Property

    Public Overridable Property ItemCategoryID() As Long?
        Get
            Return _itemCategoryID
        End Get
        Set(ByVal Value As Long?)
            If (Not _itemCategoryID.HasValue AndAlso Value.HasValue) OrElse (_itemCategoryID.HasValue AndAlso Not _itemCategoryID.Value.Equals(CObj(Value))) Then
                _itemCategoryID = Value
                _items = Nothing
                OnPropertyChanged("ItemCategoryID")
            End If
        End Set
    End Property

    Public Overridable Property BrandID() As Integer?
        Get
            Return _brandID
        End Get
        Set(ByVal Value As Integer?)
            If (Not _brandID.HasValue AndAlso Value.HasValue) OrElse (_brandID.HasValue AndAlso Not _brandID.Value.Equals(CObj(Value))) Then
                _brandID = Value
                _items = Nothing
                OnPropertyChanged("BrandID")
            End If
        End Set
    End Property

    Public Overridable Property UomExist() As Boolean
        Get
            Return _uomExist
        End Get
        Set(ByVal Value As Boolean)
            ' As with the Decimal setters, only the Equals clause can be True, so the event fires
            ' only when the Boolean actually flips.
            If CObj(_uomExist) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _uomExist.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_uomExist) Is Nothing) Then
                _uomExist = Value
                _items = Nothing
                OnPropertyChanged("UomExist")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Carried through as data only; Validate does not read it.
    ''' </summary>
    Public Overridable Property UpdateEntitySalesItemStatus() As Boolean
        Get
            Return _updateEntitySalesItemStatus
        End Get
        Set(ByVal Value As Boolean)
            If CObj(_updateEntitySalesItemStatus) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _updateEntitySalesItemStatus.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_updateEntitySalesItemStatus) Is Nothing) Then
                _updateEntitySalesItemStatus = Value
                _items = Nothing
                OnPropertyChanged("UpdateEntitySalesItemStatus")
            End If
        End Set
    End Property

    Public Overridable Property CountryCode() As String
        Get
            Return _countryCode
        End Get
        Set(ByVal Value As String)
            If _countryCode Is Nothing AndAlso Value IsNot Nothing OrElse (Not Value Is Nothing AndAlso Not _countryCode.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _countryCode Is Nothing) Then
                _countryCode = Value
                _items = Nothing
                OnPropertyChanged("CountryCode")
            End If
        End Set
    End Property

#End Region

#Region "EntityBase Overrides"

    'Generic Property Accessor, defers to this class's generic object implementation.
    <Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built lazily and cached. The property setters set _items to
            ' Nothing so the next read rebuilds it. Dictionary.Add throws on a repeated key,
            ' so each key must appear once.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Keys use the same names the reader and dictionary constructors look up, so add
                ' or rename a field in all three places together.
                _items.Add("ItemCode", _itemCode)
                _items.Add("Description", _description)
                _items.Add("ItemType", _itemType)
                _items.Add("GroupName", _groupName)
                _items.Add("DepartmentName", _departmentName)
                _items.Add("CategoryName", _categoryName)
                _items.Add("SellingUOM", _sellingUOM)
                ' Value types are boxed into the dictionary, so Items holds a snapshot. A later
                ' setter call rebuilds it rather than updating it.
                _items.Add("SellingAmount", _sellingAmount)
                _items.Add("UnitSellingPrice", _unitSellingPrice)
                _items.Add("Barcode", _barcode)
                _items.Add("BrandMake", _brandMake)
                _items.Add("Flavour", _flavour)
                _items.Add("Size", _size)
                _items.Add("Brand", _brand)
                _items.Add("Status", _status)
                _items.Add("ProductCostClassificationDescription", _productCostClassificationDescription)
                ' A nullable ID without a value is stored as Nothing.
                _items.Add("ItemGroupID", _itemGroupID)
                _items.Add("ItemDepartmentID", _itemDepartmentID)
                _items.Add("ItemCategoryID", _itemCategoryID)
                _items.Add("BrandID", _brandID)
                _items.Add("UomExist", _uomExist)
                _items.Add("UpdateEntitySalesItemStatus", _updateEntitySalesItemStatus)
                _items.Add("CountryCode", _countryCode)

            End If
            Return _items
        End Get
    End Property

#End Region


#Region "Methods"

    ''' <summary>
    ''' Created once on first read and then shared, so every caller gets the same instance and a
    ''' change made through Empty is seen by all later readers. The With block goes through the
    ''' setters: strings move from Nothing to String.Empty and raise PropertyChanged, while
    ''' SellingAmount 1 and UnitSellingPrice 0 already equal the defaults and raise nothing.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As SalesItemMasterImport
        Get
            If _empty Is Nothing Then
                _empty = New SalesItemMasterImport()
                With _empty
                    .ItemCode = String.Empty
                    .Description = String.Empty
                    .ItemType = String.Empty
                    .GroupName = String.Empty
                    .DepartmentName = String.Empty
                    .CategoryName = String.Empty
                    .SellingUOM = String.Empty
                    .SellingAmount = 1
                    .UnitSellingPrice = 0
                    .Barcode = String.Empty
                    .BrandMake = String.Empty
                    .Flavour = String.Empty
                    .Size = String.Empty
                    .Brand = String.Empty
                    .Status = String.Empty
                    .ProductCostClassificationDescription = String.Empty
                    .ItemGroupID = Nothing
                    .ItemDepartmentID = Nothing
                    .ItemCategoryID = Nothing
                    .BrandID = Nothing
                    .UomExist = False
                    .UpdateEntitySalesItemStatus = False
                    .CountryCode = String.Empty

                End With
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new list of properties by name through reflection, in a fixed order.
    ''' Type.GetProperty returns Nothing for a name that no longer exists, so a renamed property
    ''' must be renamed here too, or the collection receives Nothing for it.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim info As New PropertyInfoCollection()
        With GetType(SalesItemMasterImport)
            info.Add(.GetProperty("ItemCode"))
            info.Add(.GetProperty("Description"))
            info.Add(.GetProperty("ItemType"))
            info.Add(.GetProperty("GroupName"))
            info.Add(.GetProperty("DepartmentName"))
            info.Add(.GetProperty("CategoryName"))
            info.Add(.GetProperty("SellingUOM"))
            info.Add(.GetProperty("SellingAmount"))
            info.Add(.GetProperty("UnitSellingPrice"))
            info.Add(.GetProperty("Barcode"))
            info.Add(.GetProperty("BrandMake"))
            info.Add(.GetProperty("Flavour"))
            info.Add(.GetProperty("Size"))
            info.Add(.GetProperty("Brand"))
            info.Add(.GetProperty("Status"))
            info.Add(.GetProperty("ProductCostClassificationDescription"))
            info.Add(.GetProperty("ItemGroupID"))
            info.Add(.GetProperty("ItemDepartmentID"))
            info.Add(.GetProperty("ItemCategoryID"))
            info.Add(.GetProperty("BrandID"))
            info.Add(.GetProperty("UomExist"))
            info.Add(.GetProperty("UpdateEntitySalesItemStatus"))
            info.Add(.GetProperty("CountryCode"))
        End With
        Return info
    End Function

    ''' <summary>
    ''' Returns PropertyInformation unchanged: a new collection on each call, with the same 23
    ''' properties in the same order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
