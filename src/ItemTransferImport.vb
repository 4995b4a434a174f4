' Represents one imported record of an item moving In or Out between a store and a transfer store,
' with item, quantity, cost and sale values, and checks it before import. Four constructors fill
' the same twenty backing fields: explicit arguments, a data-reader row, a dictionary, or a copy
' of another record. Later changes go through property setters, which clear the lazily built Items
' dictionary and raise a change notification only when the value differs. The first read of
' IsValid runs Validate, which records errors, moves BusinessDay forward 12 hours once, and then
' lets an optional external validator decide. The shared Empty instance and PropertyInformation
' work over the same property list in the same order.
Imports System.ComponentModel
Imports System.Text
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

''' <summary>
''' ItemTransferImport Class
''' </summary>
<Serializable()> _
Public Class ItemTransferImport
    Inherits EntityBase
    Implements IImportable


#Region "IImportable Implementation"

    ''' <summary>
    ''' Result of the last Validate run. It is read only through IsValid, which runs Validate first
    ''' when that has not happened yet.
    ''' </summary>
    Private _isValid As Boolean
    ''' <summary>
    ''' Validate adds one error event to this list for each failed check. The list is created with
    ''' the record, and ValidationErrors hands out this same instance.
    ''' </summary>
    Private _validationErrors As New MxEventList
    ''' <summary>
    ''' Optional extra check supplied through ExternalValidator. When it is Nothing, Validate skips
    ''' the external step.
    ''' </summary>
    Private _validator As IValidator
    ''' <summary>
    ''' Validate sets this at its end, so IsValid runs the checks only on its first read. Nothing in
    ''' this class sets it back to False, so property changes made after that read do not cause a
    ''' second run.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False
    ''' <summary>
    ''' Marks that the stored BusinessDay already carries the 12-hour shift, so a second Validate
    ''' does not move it again. The BusinessDay setter and the copy constructor are the other places
    ''' that manage it.
    ''' </summary>
    Private _businessDayShifted As Boolean = False

    <Xml.Serialization.XmlIgnore()> _
    Public Property Translations() As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
        Get
            Return New System.Collections.Generic.Dictionary(Of String, String)
        End Get
        Set(ByVal value As System.Collections.Generic.Dictionary(Of String, String))

        End Set
    End Property

    Private _recordNumber As Integer
    ''' <summary>
    ''' Position of this record in the import, set by the caller. Validate puts it into every error
    ''' message as "Import Record #n".
    ''' </summary>
    Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal value As Integer)
            _recordNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Builds a readable label from the entity, item, transfer store and action, with each part
    ''' followed by " | ". For EntityID 7, ItemCode A1, a Nothing description, TransferStore 12 and
    ''' Action Out, the result is "Entity ID: 7 | Item Code: A1 | Item Description:  | Transfer
    ''' Store: 12 | Action: Out | ". StoreNumber and BusinessDay are not part of it.
    ''' </summary>
    ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            Dim builder As New StringBuilder
            builder.Append(String.Format("Entity ID: {0} | ", Me.EntityID))
            builder.Append(String.Format("Item Code: {0} | ", Me.ItemCode))
            builder.Append(String.Format("Item Description: {0} | ", Me.ItemDescription))
            builder.Append(String.Format("Transfer Store: {0} | ", Me.TransferStore))
            builder.Append(String.Format("Action: {0} | ", Me.Action))
            Return builder.ToString
        End Get
    End Property


    Private _recordImported As Boolean = False
    ''' <summary>
    ''' Stored for the caller. No logic in this class reads or sets it.
    ''' </summary>
    Property RecordImported() As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(ByVal value As Boolean)
            _recordImported = value
        End Set
    End Property

    Private _fieldCountCorrect As Boolean = True
    ''' <summary>
    ''' Starts True and is only stored here. Validate does not consult it.
    ''' </summary>
    Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(ByVal value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this after IsValid has been read does not change the result, because Validate does
    ''' not run again.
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
        'Contains internal business logic for this class
        Get
            ' The first read runs Validate, which fills ValidationErrors and may shift
            ' BusinessDay. Merely reading IsValid can therefore change the record's data and raise
            ' a BusinessDay change event.
            If Not _hasBeenValidated Then
                Validate()
            End If
            Return _isValid
        End Get
    End Property

    ''' <summary>
    ''' Returns the live list rather than a copy. Reading it before IsValid gives an empty list,
    ''' since only Validate fills it.
    ''' </summary>
    Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    ''' <summary>
    ''' Maps non-positive IDs, including the Long.MinValue default the loaders use, to Nothing, so
    ''' callers can tell an unset entity from a real one. For example, Long.MinValue or 0 gives
    ''' Nothing, and 42 gives 42.
    ''' </summary>
    Public Function GetEntityID() As System.Nullable(Of Long) Implements IImportable.GetEntityID
        If EntityID <= 0 Then
            Return Nothing
        Else
            Return EntityID
        End If
    End Function

    ''' <summary>
    ''' Every check runs, even after one has failed, and each failure adds its own error. A record
    ''' lacking its store identity, its transfer store and its business day therefore collects three
    ''' errors, and the external validator is then skipped.
    ''' </summary>
    Private Sub Validate()
        'Assume valid until proven otherwise
        _isValid = True

        ' Fires when either value is absent, not only when both are. An EntityID of 0 or
        ' Long.MinValue fails even with a store number present, and a blank or space-only store
        ' number fails even with a valid ID.
        If EntityID <= 0 OrElse String.IsNullOrWhiteSpace(StoreNumber) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Entity ID and Store Number", RecordNumber)))
        End If

        ' IsNullOrEmpty lets a value made only of spaces pass this check. The StoreNumber check
        ' above uses the whitespace test instead.
        If String.IsNullOrEmpty(TransferStore) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Transfer Store", RecordNumber)))
        End If

        ' Only Date.MinValue, which is also the loaders' default, counts as missing.
        ' Any other date goes on to the 12-hour shift, applied once per stored date.
        If BusinessDay = Date.MinValue Then
            ' A missing day skips the shift entirely, so BusinessDay keeps its MinValue.
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Transfer Business Day", RecordNumber)))
        ElseIf Not _businessDayShifted Then
            'Real issue is that the date is passed with the time of 12:00 und UTC (noon UTC) 
            'A business day started on day 2 @ 09:00 Local time ends on Day 3 @ 3:00 AM local time i.e. business day 2 ends on Day 3.
            'Passing a business @ noon UTC should always ensure that it is put in the correct business day 
            BusinessDay = BusinessDay.AddHours(12)
            ' The shift above goes through the BusinessDay setter, which clears this flag whenever
            ' the value changes, so the flag must be set after the assignment. In the reverse
            ' order the setter would reset it, and a later Validate would add another 12 hours.
            ' Example: midnight of day 2 is stored as 12:00 of day 2.
            _businessDayShifted = True
        End If

        'External Validation
        If _isValid AndAlso _validator IsNot Nothing Then
            ' Runs only when every internal check passed, and its Boolean result replaces _isValid
            ' outright. The validator receives the record with BusinessDay already shifted.
            _isValid = _validator.Validate(Me)
        End If

        ' Set even when the record is invalid, so a failed record keeps its result and its errors
        ' on later reads instead of being checked again.
        _hasBeenValidated = True
    End Sub

#End Region

#Region "Constructors"

    'Default constructor
    Public Sub New()
        ' Leaves every property field at its type default (0, Nothing, or In for Action). It does
        ' not use the MinValue sentinels that the loaders and Empty use.
        MyBase.New
    End Sub

    'Manual constructor
    Public Sub New(ByVal entityID As Long, ByVal storeNumber As String, ByVal businessDay As Date, ByVal transferEntityID As Long, ByVal transferStore As String, ByVal action As TransferAction, ByVal itemID As Long, ByVal itemCode As String, ByVal itemDescription As String, ByVal externalLinkID As Integer, ByVal departmentName As String, ByVal quantity As Double, ByVal totalCost As Decimal, ByVal totalSalePrice As Decimal, ByVal unit As String, ByVal user As String, ByVal reason As String, ByVal importCacheKeyExtras As String, ByVal importMapSourceID As Long, ByVal importEntityID As Long)
        ' Writes the fields directly, bypassing the setters, so no change events fire and
        ' _businessDayShifted stays False. The supplied date is therefore shifted by 12 hours on
        ' the first validation.
        _entityID = entityID
        _storeNumber = storeNumber
        _businessDay = businessDay
        _transferEntityID = transferEntityID
        _transferStore = transferStore
        _action = action
        _itemID = itemID
        _itemCode = itemCode
        _itemDescription = itemDescription
        _externalLinkID = externalLinkID
        _departmentName = departmentName
        _quantity = quantity
        _totalCost = totalCost
        _totalSalePrice = totalSalePrice
        _unit = unit
        _user = user
        _reason = reason
        _importCacheKeyExtras = importCacheKeyExtras
        _importMapSourceID = importMapSourceID
        _importEntityID = importEntityID
    End Sub

    'IDataReader Constructor
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        'The ordinal property of the column name can be used here instead of the string value.
        'However, using the string value allows for more flexibility when changes to the view 
        'occur or when multiple views can be constructed for loading this class.

        _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        ' Each column is looked up by name. The fallbacks passed here are MinValue sentinels for
        ' numbers and Nothing for strings, unlike the dictionary constructor, which passes
        ' String.Empty for strings.
        _storeNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
        _businessDay = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "BusinessDay", MxConstants.DATETIME_NULL)
        _transferEntityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "TransferEntityID", Long.MinValue)
        _transferStore = MxDataUtility.TryGetValueFromReader(Of String)(reader, "TransferStore", Nothing)
        ' A missing action falls back to In, which is also the enum's zero value. An absent column
        ' and an explicit In therefore cannot be told apart afterwards.
        _action = MxDataUtility.TryGetValueFromReader(Of TransferAction)(reader, "Action", TransferAction.In)
        _itemID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
        _itemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _itemDescription = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemDescription", Nothing)
        _externalLinkID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "ExternalLinkID", Integer.MinValue)
        _departmentName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "DepartmentName", Nothing)
        _quantity = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Quantity", Double.MinValue)
        _totalCost = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TotalCost", Decimal.MinValue)
        _totalSalePrice = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TotalSalePrice", Decimal.MinValue)
        _unit = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Unit", Nothing)
        _user = MxDataUtility.TryGetValueFromReader(Of String)(reader, "User", Nothing)
        _reason = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Reason", Nothing)
        _importCacheKeyExtras = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ImportCacheKeyExtras", Nothing)
        _importMapSourceID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ImportMapSourceID", Long.MinValue)
        _importEntityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ImportEntityID", Long.MinValue)

        ' With the default True, the reader is closed after this single record. Code that reads
        ' several rows from one reader must pass False and close the reader itself.
        If closeAfterRead Then reader.Close()
    End Sub

    'IDictionary Constructor
    Public Sub New(ByVal dictionary As IDictionary)
        ' Uses the same keys and numeric sentinels as the reader constructor, but missing strings
        ' become String.Empty rather than Nothing. Like the other constructors, it writes the
        ' fields directly, so the date is still unshifted.
        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _storeNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
        _businessDay = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "BusinessDay", MxConstants.DATETIME_NULL)
        _transferEntityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "TransferEntityID", Long.MinValue)
        _transferStore = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "TransferStore", String.Empty)
        _action = MxDataUtility.TryGetValueFromDictionary(Of TransferAction)(dictionary, "Action", TransferAction.In)
        _itemID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
        _itemCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        _itemDescription = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemDescription", String.Empty)
        _externalLinkID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ExternalLinkID", Integer.MinValue)
        _departmentName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "DepartmentName", String.Empty)
        _quantity = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Quantity", Double.MinValue)
        _totalCost = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalCost", Decimal.MinValue)
        _totalSalePrice = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalSalePrice", Decimal.MinValue)
        _unit = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Unit", String.Empty)
        _user = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "User", String.Empty)
        _reason = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Reason", String.Empty)
        _importCacheKeyExtras = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ImportCacheKeyExtras", String.Empty)
        _importMapSourceID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ImportMapSourceID", Long.MinValue)
        _importEntityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ImportEntityID", Long.MinValue)
    End Sub

    'Copy constructor
    Public Sub New(ByVal source As ItemTransferImport)
        ' Goes through the public setters, so each value that differs from the new object's
        ' defaults raises a change event and clears the Items cache. RecordNumber, the validator,
        ' the validation state and errors, and the import flags are not copied, so the copy
        ' validates afresh.
        EntityID = source.EntityID
        StoreNumber = source.StoreNumber
        BusinessDay = source.BusinessDay
        ' Must follow the BusinessDay assignment, because that setter resets this flag when the
        ' date changes. Copied earlier, the flag would be lost, and a copy of an already validated
        ' record would be shifted a second 12 hours.
        _businessDayShifted = source._businessDayShifted
        TransferEntityID = source.TransferEntityID
        TransferStore = source.TransferStore
        Action = source.Action
        ItemID = source.ItemID
        ItemCode = source.ItemCode
        ItemDescription = source.ItemDescription
        ExternalLinkID = source.ExternalLinkID
        DepartmentName = source.DepartmentName
        Quantity = source.Quantity
        TotalCost = source.TotalCost
        TotalSalePrice = source.TotalSalePrice
        Unit = source.Unit
        Me.User = source.User
        Reason = source.Reason
        ImportCacheKeyExtras = source.ImportCacheKeyExtras
        ImportMapSourceID = source.ImportMapSourceID
        ImportEntityID = source.ImportEntityID
    End Sub

#End Region

#Region "Public Properties"


    ''' <summary>
    ''' Backing fields shared by the constructors, the setters, Items and Empty. The constructors
    ''' and Items use them directly, and other changes pass through the properties.
    ''' </summary>
    Private _entityID As Long
    Private _storeNumber As String
    Private _businessDay As Date
    Private _transferEntityID As Long
    Private _transferStore As String
    Private _action As TransferAction
    Private _itemID As Long
    Private _itemCode As String
    Private _itemDescription As String
    Private _externalLinkID As Integer
    Private _departmentName As String
    Private _quantity As Double
    Private _totalCost As Decimal
    Private _totalSalePrice As Decimal
    Private _unit As String
    Private _user As String
    Private _reason As String
    Private _importCacheKeyExtras As String
    Private _importMapSourceID As Long
    Private _importEntityID As Long

    ''' <summary>
    ''' In is 0, so it is both the type default and the fallback the loaders use.
    ''' </summary>
    Public Enum TransferAction
        [In] = 0
        Out = 1
    End Enum

    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            ' The cache is cleared even when the value is unchanged. Every later Items read
            ' then rebuilds the dictionary.
            'reset item dictionary
            _items = Nothing
            ' The value is compared before it is assigned, so the change event fires only on a
            ' real change. Every property below follows the same pattern.
            If _entityID <> value Then
                _entityID = value
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property
    Public Overridable Property StoreNumber() As String
        Get
            Return _storeNumber
        End Get
        Set(ByVal value As String)
            ' VB string comparison treats Nothing and an empty string as equal. Setting ""
            ' over Nothing therefore leaves the field as Nothing and raises no event. The same
            ' applies to every string property below.
            'reset item dictionary
            _items = Nothing
            If _storeNumber <> value Then
                _storeNumber = value
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property
    Public Overridable Property BusinessDay() As Date
        Get
            Return _businessDay
        End Get
        Set(ByVal value As Date)
            'reset item dictionary
            _items = Nothing
            If _businessDay <> value Then
                _businessDay = value
                ' A new date has not been shifted yet, so Validate shifts it if it runs
                ' afterwards. Assigning the same date leaves the flag as it was.
                _businessDayShifted = False
                OnPropertyChanged("BusinessDay")
            End If
        End Set
    End Property
    Public Overridable Property TransferEntityID() As Long
        Get
            Return _transferEntityID
        End Get
        Set(ByVal value As Long)
            'reset item dictionary
            _items = Nothing
            If _transferEntityID <> value Then
                _transferEntityID = value
                OnPropertyChanged("TransferEntityID")
            End If
        End Set
    End Property
    Public Overridable Property TransferStore() As String
        Get
            Return _transferStore
        End Get
        Set(ByVal value As String)
            'reset item dictionary
            _items = Nothing
            If _transferStore <> value Then
                _transferStore = value
                OnPropertyChanged("TransferStore")
            End If
        End Set
    End Property
    Public Overridable Property Action() As TransferAction
        Get
            Return _action
        End Get
        Set(ByVal value As TransferAction)
            'reset item dictionary
            _items = Nothing
            If _action <> value Then
                _action = value
                OnPropertyChanged("Action")
            End If
        End Set
    End Property
    Public Overridable Property ItemID() As Long
        Get
            Return _itemID
        End Get
        Set(ByVal value As Long)
            'reset item dictionary
            _items = Nothing
            If _itemID <> value Then
                _itemID = value
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property
    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            'reset item dictionary
            _items = Nothing
            If _itemCode <> value Then
                _itemCode = value
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property
    Public Overridable Property ItemDescription() As String
        Get
            Return _itemDescription
        End Get
        Set(ByVal value As String)
            'reset item dictionary
            _items = Nothing
            If _itemDescription <> value Then
                _itemDescription = value
                OnPropertyChanged("ItemDescription")
            End If
        End Set
    End Property
    Public Overridable Property ExternalLinkID() As Integer
        Get
            Return _externalLinkID
        End Get
        Set(ByVal value As Integer)
            'reset item dictionary
            _items = Nothing
            If _externalLinkID <> value Then
                _externalLinkID = value
                OnPropertyChanged("ExternalLinkID")
            End If
        End Set
    End Property
    Public Overridable Property DepartmentName() As String
        Get
            Return _departmentName
        End Get
        Set(ByVal value As String)
            'reset item dictionary
            _items = Nothing
            If _departmentName <> value Then
                _departmentName = value
                OnPropertyChanged("DepartmentName")
            End If
        End Set
    End Property
    Public Overridable Property Quantity() As Double
        Get
            Return _quantity
        End Get
        Set(ByVal value As Double)
            'reset item dictionary
            _items = Nothing
            If _quantity <> value Then
                _quantity = value
                OnPropertyChanged("Quantity")
            End If
        End Set
    End Property
    Public Overridable Property TotalCost() As Decimal
        Get
            Return _totalCost
        End Get
        Set(ByVal value As Decimal)
            'reset item dictionary
            _items = Nothing
            If _totalCost <> value Then
                _totalCost = value
                OnPropertyChanged("TotalCost")
            End If
        End Set
    End Property
    Public Overridable Property TotalSalePrice() As Decimal
        Get
            Return _totalSalePrice
        End Get
        Set(ByVal value As Decimal)
            'reset item dictionary
            _items = Nothing
            If _totalSalePrice <> value Then
                _totalSalePrice = value
                OnPropertyChanged("TotalSalePrice")
            End If
        End Set
    End Property
    Public Overridable Property Unit() As String
        Get
            Return _unit
        End Get
        Set(ByVal value As String)
            'reset item dictionary
            _items = Nothing
            If _unit <> value Then
                _unit = value
                OnPropertyChanged("Unit")
            End If
        End Set
    End Property
    Public Overridable Property User() As String
        Get
            Return _user
        End Get
        Set(ByVal value As String)
            'reset item dictionary
            _items = Nothing
            If _user <> value Then
                _user = value
                OnPropertyChanged("User")
            End If
        End Set
    End Property
    Public Overridable Property Reason() As String
        Get
            Return _reason
        End Get
        Set(ByVal value As String)
            'reset item dictionary
            _items = Nothing
            If _reason <> value Then
                _reason = value
                OnPropertyChanged("Reason")
            End If
        End Set
    End Property
    Public Overridable Property ImportCacheKeyExtras() As String
        Get
            Return _importCacheKeyExtras
        End Get
        Set(ByVal value As String)
            'reset item dictionary
            _items = Nothing
            If _importCacheKeyExtras <> value Then
                _importCacheKeyExtras = value
                OnPropertyChanged("ImportCacheKeyExtras")
            End If
        End Set
    End Property
    Public Overridable Property ImportMapSourceID() As Long
        Get
            Return _importMapSourceID
        End Get
        Set(ByVal value As Long)
            'reset item dictionary
            _items = Nothing
            If _importMapSourceID <> value Then
                _importMapSourceID = value
                OnPropertyChanged("ImportMapSourceID")
            End If
        End Set
    End Property
    Public Overridable Property ImportEntityID() As Long
        Get
            Return _importEntityID
        End Get
        Set(ByVal value As Long)
            'reset item dictionary
            _items = Nothing
            If _importEntityID <> value Then
                _importEntityID = value
                OnPropertyChanged("ImportEntityID")
            End If
        End Set
    End Property

#End Region

#Region " IDictionary Implementation "

    ''' <summary>
    ''' Lazy snapshot of the field values, keyed by property name. Every setter sets it to Nothing,
    ''' so the next Items read rebuilds it from the current fields.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            'This dictionary is used and populated only on an as-needed basis.
            If _items Is Nothing Then
                ' Values are copied from the fields at build time, and value types are boxed into
                ' the entries. A later property change does not alter an existing entry, so the
                ' setters drop the whole dictionary instead.
                _items = New Dictionary(Of String, Object)
                _items.Add("EntityID", _entityID)
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("BusinessDay", _businessDay)
                _items.Add("TransferEntityID", _transferEntityID)
                _items.Add("TransferStore", _transferStore)
                _items.Add("Action", _action)
                _items.Add("ItemID", _itemID)
                _items.Add("ItemCode", _itemCode)
                _items.Add("ItemDescription", _itemDescription)
                _items.Add("ExternalLinkID", _externalLinkID)
                _items.Add("DepartmentName", _departmentName)
                _items.Add("Quantity", _quantity)
                _items.Add("TotalCost", _totalCost)
                _items.Add("TotalSalePrice", _totalSalePrice)
                _items.Add("Unit", _unit)
                _items.Add("User", _user)
                _items.Add("Reason", _reason)
                _items.Add("ImportCacheKeyExtras", _importCacheKeyExtras)
                _items.Add("ImportMapSourceID", _importMapSourceID)
                _items.Add("ImportEntityID", _importEntityID)
            End If
            ' The same instance is returned until a setter clears it. Entries a caller edits here
            ' are not written back to the fields and are lost on the next rebuild.
            Return _items

        End Get
    End Property

#End Region

#Region "Static Methods"

    Private Shared _empty As ItemTransferImport
    ''' <summary>
    ''' Built on first read and reused after that, so every caller gets the same object. Changing
    ''' one of its properties changes Empty for all later callers.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ItemTransferImport
        Get
            If _empty Is Nothing Then
                _empty = New ItemTransferImport
                With _empty
                    ' Values go through the setters. The new object's strings start as Nothing,
                    ' and VB compares Nothing and String.Empty as equal, so the String.Empty
                    ' assignments below leave those fields Nothing.
                    .EntityID = Long.MinValue
                    .StoreNumber = String.Empty
                    .BusinessDay = MxConstants.DATETIME_NULL
                    .TransferEntityID = Long.MinValue
                    .TransferStore = String.Empty
                    .Action = TransferAction.In
                    .ItemID = Long.MinValue
                    .ItemCode = String.Empty
                    .ItemDescription = String.Empty
                    .ExternalLinkID = Integer.MinValue
                    .DepartmentName = String.Empty
                    .Quantity = Double.MinValue
                    .TotalCost = Decimal.MinValue
                    .TotalSalePrice = Decimal.MinValue
                    .Unit = String.Empty
                    .User = String.Empty
                    .Reason = String.Empty
                    .ImportCacheKeyExtras = String.Empty
                    .ImportMapSourceID = Long.MinValue
                    .ImportEntityID = Long.MinValue
                End With
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Looks up each property by name through reflection, in the same order as the constructors and
    ''' Items, and builds a new collection on each call. Type.GetProperty returns Nothing for a name
    ''' with no matching public property, so these strings must match the property names exactly.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim infos As New PropertyInfoCollection
        Dim type As Type = GetType(ItemTransferImport)

        infos.Add(type.GetProperty("EntityID"))
        infos.Add(type.GetProperty("StoreNumber"))
        infos.Add(type.GetProperty("BusinessDay"))
        infos.Add(type.GetProperty("TransferEntityID"))
        infos.Add(type.GetProperty("TransferStore"))
        infos.Add(type.GetProperty("Action"))
        infos.Add(type.GetProperty("ItemID"))
        infos.Add(type.GetProperty("ItemCode"))
        infos.Add(type.GetProperty("ItemDescription"))
        infos.Add(type.GetProperty("ExternalLinkID"))
        infos.Add(type.GetProperty("DepartmentName"))
        infos.Add(type.GetProperty("Quantity"))
        infos.Add(type.GetProperty("TotalCost"))
        infos.Add(type.GetProperty("TotalSalePrice"))
        infos.Add(type.GetProperty("Unit"))
        infos.Add(type.GetProperty("User"))
        infos.Add(type.GetProperty("Reason"))
        infos.Add(type.GetProperty("ImportCacheKeyExtras"))
        infos.Add(type.GetProperty("ImportMapSourceID"))
        infos.Add(type.GetProperty("ImportEntityID"))

        Return infos
    End Function

    ''' <summary>
    ''' The reader constructor reads columns with the same names as the properties, so this returns
    ''' the same list as PropertyInformation, as a new collection on each call.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
