' Holds one row of a vendor price import: vendor, item and vendor item codes, zone or store,
' price, units and effective dates. It checks that row before import. Rows are built from a data
' reader, a dictionary, explicit field values or a copy of another row. The caller attaches the
' looked-up Vendors, Item, VendorItem and Entities before reading IsValid. The first read of
' IsValid runs Validate, which groups error messages by their text with the record numbers that
' hit them, and then ConvertErrors, which turns those groups into ValidationErrors. Changing a
' data property clears both results and the Items snapshot, so they are rebuilt on the next read.
Imports Brinofen.Common.Data
Imports Brinofen.BusinessObjects.Validation
Imports Brinofen.Common.[Domain]
Imports RENVATEC.Utilities
Imports System.Collections.Generic
Imports System.Data

<Serializable()> _
Public Class VendorPricingImport
    Inherits EntityBase
    Implements IImportable


#Region "Attributes"

    ''' <summary>
    ''' Result of the last Validate run; it only means something once _hasBeenValidated is True.
    ''' </summary>
    Private _isValid As Boolean
    ''' <summary>
    ''' Error events built by ConvertErrors from _errorList; it stays empty until IsValid is first
    ''' read.
    ''' </summary>
    Private _validationErrors As New MxEventList
    ''' <summary>
    ''' Optional extra check that Validate consults only after every built-in check has passed.
    ''' </summary>
    Private _validator As IValidator
    ''' <summary>
    ''' Cache flag for IsValid: set at the end of Validate and cleared by the property change
    ''' handler.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False
    Private _recordNumber As Integer
    Private _recordImported As Boolean = False
    ''' <summary>
    ''' Defaults to True, so a row counts as having the right field count unless the importer says
    ''' otherwise.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True
    ''' <summary>
    ''' Stores found for the row's zone; Validate reports an error only when this is set but empty,
    ''' and skips the check when it is Nothing.
    ''' </summary>
    Private _entities As EntityZoneList
    ''' <summary>
    ''' Vendors matched to VendorCode; Validate treats zero (or Nothing) and more than one as
    ''' separate errors, so exactly one match passes.
    ''' </summary>
    Private _vendors As VendorList
    Private _item As Item
    Private _vendorItem As VendorItem
    Private _vendorEntityItemCollection As Dictionary(Of String, VendorEntityItemList)
    ''' <summary>
    ''' Maps each formatted error message to the record numbers that produced it, so identical
    ''' messages from several records collapse into one entry.
    ''' </summary>
    Private _errorList As New Dictionary(Of String, List(Of Int32))

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Entities, Vendors, Item and VendorItem are plain lookups set by the caller and raise no
    ''' change notification. Changing them after IsValid has been read does not reset the cached
    ''' validation.
    ''' </summary>
    Public Property Entities() As EntityZoneList
        Get
            Return _entities
        End Get
        Set(ByVal value As EntityZoneList)
            _entities = value
        End Set
    End Property

    Public Property Vendors() As VendorList
        Get
            Return _vendors
        End Get
        Set(ByVal value As VendorList)
            _vendors = value
        End Set
    End Property

    Public Property Item() As Item
        Get
            Return _item
        End Get
        Set(ByVal value As Item)
            _item = value
        End Set
    End Property

    Public Property VendorItem() As VendorItem
        Get
            Return _vendorItem
        End Get
        Set(ByVal value As VendorItem)
            _vendorItem = value
        End Set
    End Property

    ''' <summary>
    ''' Created on first read, so callers always get a dictionary and never Nothing.
    ''' </summary>
    Public ReadOnly Property VendorEntityItemCollection() As Dictionary(Of String, VendorEntityItemList)
        Get
            If _vendorEntityItemCollection Is Nothing Then
                _vendorEntityItemCollection = New Dictionary(Of String, VendorEntityItemList)()
            End If
            Return _vendorEntityItemCollection
        End Get
    End Property

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Appends the record number to the list for this message, creating the list the first time the
    ''' message is seen. A record that hits the same message twice is listed twice.
    ''' </summary>
    Private Sub AddErrorsToDictionary(ByVal errorStringKey As String, ByVal importRecord As Int32)
        If _errorList.ContainsKey(errorStringKey) = False Then
            _errorList.Add(errorStringKey, New List(Of Int32))
        End If
        _errorList(errorStringKey).Add(importRecord)
    End Sub

    ''' <summary>
    ''' Runs every built-in check without stopping at the first failure, so one record can add
    ''' several errors. Each message embeds the row's field values between tagged markers, which
    ''' makes the message text itself the grouping key in _errorList.
    ''' </summary>
    Private Sub Validate()
        _isValid = True

        ' VendorCode is checked both for being blank and, below, for how many Vendors it matched.
        ' A blank code with no matches yields two errors.
        If String.IsNullOrEmpty(VendorCode) Then
            _isValid = False
            AddErrorsToDictionary(String.Format("<E: Missing Vendor Code :E>, <V: {0} :V>, <I: {1} :I>, <LD: {2} :LD>, <VI: {3} :VI>, <Z: {4} :Z>", VendorCode, ItemCode, LogDescription, VendorItemCode, Zone), RecordNumber)
        End If
        ' Vendors Nothing and Vendors empty both count as "does not exist"; only a count above one
        ' is "multiple".
        If Not Vendors Is Nothing AndAlso Vendors.Count > 1 Then
            _isValid = False
            AddErrorsToDictionary(String.Format("<E: Multiple Vendors Assigned to Vendor Code :E>, <V: {0} :V>, <I: {1} :I>, <LD: {2} :LD>, <VI: {3} :VI>, <Z: {4} :Z>", VendorCode, ItemCode, LogDescription, VendorItemCode, Zone), RecordNumber)
        End If
        If Vendors Is Nothing OrElse Vendors.Count = 0 Then
            _isValid = False
            AddErrorsToDictionary(String.Format("<E: Vendor Code Does Not Exist :E>, <V: {0} :V>, <I: {1} :I>, <LD: {2} :LD>, <VI: {3} :VI>, <Z: {4} :Z>", VendorCode, ItemCode, LogDescription, VendorItemCode, Zone), RecordNumber)
        End If
        ' Fails only when both codes are blank; one of the two is enough to locate the item.
        If String.IsNullOrEmpty(ItemCode) AndAlso String.IsNullOrEmpty(VendorItemCode) Then
            _isValid = False
            AddErrorsToDictionary(String.Format("<E: Missing Item Code and Vendor Item Code :E>, <V: {0} :V>, <I: {1} :I>, <VI: {2} :VI>, <LD: {3} :LD>, <Z: {4} :Z>", VendorCode, ItemCode, VendorItemCode, LogDescription, Zone), RecordNumber)
        End If
        ' With no VendorItemCode the row is resolved through ItemCode. A missing Item is reported
        ' alone, and a missing VendorItem is reported only when the Item was found, so the two
        ' messages never appear together.
        If String.IsNullOrEmpty(VendorItemCode) Then
            If Me.Item Is Nothing Then
                _isValid = False
                AddErrorsToDictionary(String.Format("<E: Item Code Does Not Exist :E>, <I: {0} :I>, <LD: {1} :LD>, <V: {2} :V>, <VI: {3} :VI>, <Z: {4} :Z>", ItemCode, LogDescription, VendorCode, VendorItemCode, Zone), RecordNumber)
            End If
            If Me.VendorItem Is Nothing AndAlso Not Me.Item Is Nothing Then
                _isValid = False
                AddErrorsToDictionary(String.Format("<E: Vendor Item Does Not Exist For Item Code :E>, <I: {0} :I>, <LD: {1} :LD>, <V: {2} :V>, <VI: {3} :VI>, <Z: {4} :Z>", ItemCode, LogDescription, VendorCode, VendorItemCode, Zone), RecordNumber)
            End If
        Else
            ' With a VendorItemCode, a missing VendorItem is reported only when a vendor was
            ' matched, which avoids repeating the vendor error above.
            If Not Vendors Is Nothing AndAlso Vendors.Count <> 0 AndAlso Me.VendorItem Is Nothing Then
                _isValid = False
                AddErrorsToDictionary(String.Format(" <E: Vendor Item Code Does Not Exist :E>, <V: {0} :V>, <I: {1} :I>, <LD: {2} :LD>, <VI: {3} :VI>, <Z: {4} :Z>", VendorCode, ItemCode, LogDescription, VendorItemCode, Zone), RecordNumber)
            End If
            ' When both lookups succeed they must point at the same item. For example, a
            ' VendorItem with ItemID 10 and an Item with ItemID 11 fail here.
            If Not Me.VendorItem Is Nothing AndAlso Not Me.Item Is Nothing AndAlso Me.VendorItem.ItemID <> Me.Item.ItemID Then
                _isValid = False
                AddErrorsToDictionary(String.Format("<E: Vendor Item found by Vendor Item Code does not match Item found by Item Code :E>, <V: {0} :V>, <VI: {1} :VI>, <I: {2} :I>, <LD: {3} :LD>, <Z: {4} :Z>", VendorCode, VendorItemCode, ItemCode, LogDescription, Zone), RecordNumber)
            End If
        End If
        ' With both StoreNumber and Zone blank, this error and the "Missing Zone" error below are
        ' both recorded, along with "Zone Does Not Exist" if ZoneID is still Int32.MinValue.
        If String.IsNullOrEmpty(StoreNumber) AndAlso String.IsNullOrEmpty(Zone) Then
            _isValid = False
            AddErrorsToDictionary(String.Format("<E: Missing Zone and Store Number :E>, <Z: {0} :Z>, <S: {1} :S>, <V: {2} :V>, <I: {3} :I>, <LD: {4} :LD>, <VI: {5} :VI>", Zone, StoreNumber, VendorCode, ItemCode, LogDescription, VendorItemCode), RecordNumber)
        End If
        ' Zone checks apply only when no store number is given; a StoreNumber alone skips them.
        If String.IsNullOrEmpty(StoreNumber) Then
            If String.IsNullOrEmpty(Zone) Then
                _isValid = False
                AddErrorsToDictionary(String.Format("<E: Missing Zone :E>, <Z: {0} :Z>, <V: {1} :V>, <I: {2} :I>, <LD: {3} :LD>, <VI: {4} :VI>", Zone, VendorCode, ItemCode, LogDescription, VendorItemCode), RecordNumber)
            End If
            ' Int32.MinValue is the ZoneID default used by the reader and dictionary constructors
            ' and by Empty, so an unset zone lands here.
            If ZoneID = Int32.MinValue Then
                _isValid = False
                AddErrorsToDictionary(String.Format("<E: Zone Does Not Exist :E>, <Z: {0} :Z>, <V: {1} :V>, <I: {2} :I>, <LD: {3} :LD>, <VI: {4} :VI>", Zone, VendorCode, ItemCode, LogDescription, VendorItemCode), RecordNumber)
            End If
        End If
        If Not Entities Is Nothing AndAlso Entities.Count = 0 Then
            _isValid = False
            AddErrorsToDictionary(String.Format("<E: No Stores Found In Zone :E>, <Z: {0} :Z>, <V: {1} :V>, <I: {2} :I>, <LD: {3} :LD>, <VI: {4} :VI>", Zone, VendorCode, ItemCode, LogDescription, VendorItemCode), RecordNumber)
        End If
        ' Decimal.MinValue is the Price default when the source has no price, so a zero price
        ' passes this check.
        If Price = Decimal.MinValue Then
            _isValid = False
            ' Unlike the messages above, the price and date messages include the record number in
            ' their text. Each record therefore gets its own key and is not grouped with other
            ' records.
            AddErrorsToDictionary(String.Format("<E: Missing Price :E>, <V: {0} :V>, <I: {1} :I>, <VI: {2} :VI>, <LD: {3} :LD>, <Z: {4} :Z>, <R: {5} :R>", VendorCode, ItemCode, VendorItemCode, LogDescription, Zone, RecordNumber), RecordNumber)
        End If
        ' Both dates must be set. Equal dates fail as well, so a From of 5 March and a To of 5
        ' March is rejected.
        If EffectiveFrom <> MxConstants.DATETIME_NULL AndAlso EffectiveTo <> MxConstants.DATETIME_NULL AndAlso EffectiveFrom >= EffectiveTo Then
            _isValid = False
            AddErrorsToDictionary(String.Format("<E: Effective From date is Greater than or equal to Effective To date  :E>, <V: {0} :V>, <I: {1} :I>, <VI: {2} :VI>, <LD: {3} :LD>, <Z: {4} :Z>, <R: {5} :R>", VendorCode, ItemCode, VendorItemCode, LogDescription, Zone, RecordNumber), RecordNumber)
        End If
        If EffectiveFrom <> MxConstants.DATETIME_NULL Then
            ' Only the date part is compared, against the local date, so a From later today still
            ' passes.
            If EffectiveFrom.Date < DateTime.Now.Date Then
                _isValid = False
                AddErrorsToDictionary(String.Format("<E: Effective From date before current system date  :E>, <V: {0} :V>, <I: {1} :I>, <VI: {2} :VI>, <LD: {3} :LD>, <Z: {4} :Z>, <R: {5} :R>", VendorCode, ItemCode, VendorItemCode, LogDescription, Zone, RecordNumber), RecordNumber)
            End If
        End If
        If EffectiveTo <> MxConstants.DATETIME_NULL Then
            If EffectiveTo.Date < DateTime.Now.Date Then
                _isValid = False
                AddErrorsToDictionary(String.Format("<E: Effective To date before current system date :E>, <V: {0} :V>, <I: {1} :I>, <VI: {2} :VI>, <LD: {3} :LD>, <Z: {4} :Z>, <R: {5} :R>", VendorCode, ItemCode, VendorItemCode, LogDescription, Zone, RecordNumber), RecordNumber)
            End If
        End If
        ' The external validator runs only when all built-in checks passed, and its answer
        ' replaces _isValid outright.
        If _isValid AndAlso _validator IsNot Nothing Then
            _isValid = _validator.Validate(Me)
        End If
        If String.IsNullOrEmpty(ImportReference) Then
            ' Filled in during validation, so reading IsValid can change ImportReference. It is
            ' set without a property change, which would clear the errors found above. The
            ' timestamp is UTC, formatted with the current culture.
            _items = Nothing
            _importReference = String.Format("Vendor Price Import on {0}", DateTime.UtcNow.ToString)
        End If
        ' Marked as validated here rather than in IsValid, so calling Validate directly would also
        ' stop the next IsValid read from re-running it.
        Me._hasBeenValidated = True
    End Sub

    ''' <summary>
    ''' Builds one error event per distinct message. For a message "X" hit by records 3 and 7, the
    ''' string grows from "X: " to "X: , 3" to "X: , 3, 7".
    ''' </summary>
    Private Sub ConvertErrors()
        Dim tempString As String
        ' Events are added without clearing _validationErrors first. This relies on IsValid
        ' calling this only once per validation cycle.
        For Each IntegerError As String In _errorList.Keys
            tempString = String.Format("{0}: ", IntegerError)
            For Each importRecord As Int32 In _errorList(IntegerError)
                tempString = String.Format("{0}, {1}", tempString, importRecord)
            Next
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, tempString))
        Next
    End Sub

#End Region

#Region "Properties"

    Public ReadOnly Property IsValid() As Boolean Implements IValidatable.IsValid
        Get
            ' Validation and error conversion run on the first read; later reads return the
            ' cached result until a property changes. ValidationErrors stays empty until IsValid has been read.
            If Not Me._hasBeenValidated Then
                ' Validate must run before ConvertErrors, because ConvertErrors only reads what
                ' Validate put into _errorList.
                Validate()
                ConvertErrors()
            End If
            Return Me._isValid
        End Get
    End Property


    Public ReadOnly Property ValidationErrors() As MxEventList Implements IValidatable.ValidationErrors
        Get
            ' Returns the same list instance every time, so the property change handler clearing
            ' it is visible to anyone holding a reference.
            Return _validationErrors
        End Get
    End Property

    Public Property ExternalValidator() As IValidator Implements IValidatable.ExternalValidator
        Get

            Return Me._validator
        End Get
        Set(ByVal value As IValidator)
            Me._validator = value
        End Set
    End Property


    ''' <summary>
    ''' Resets all validation state on every change event, so the next IsValid read re-runs the
    ''' checks against the new values instead of returning stale errors.
    ''' </summary>
    Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PropertyChanged
        Me._hasBeenValidated = False
        Me._errorList.Clear()
        Me._validationErrors.Clear()
    End Sub

    ''' <summary>
    ''' Joins the three values with '#'. For example, vendor 12, entity 34 and code "ABC" give
    ''' "12#34#ABC".
    ''' </summary>
    Public Function GetVendorEntityItemKey(ByVal vendorID As Int64, ByVal entityID As Int64, ByVal vendorCode As String) As String
        Return String.Format("{0}#{1}#{2}", vendorID, entityID, vendorCode)
    End Function

#End Region

#Region "Implements"

#Region "IValidator"

    <Xml.Serialization.XmlIgnore()> _
    Public Property Translations() As Dictionary(Of String, String) Implements IImportable.Translations
        Get
            ' Each read returns a new empty dictionary and the setter discards its value, so this
            ' row never carries any translations.
            Return New Dictionary(Of String, String)
        End Get
        Set(ByVal value As Dictionary(Of String, String))
        End Set
    End Property

    Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal value As Integer)
            _recordNumber = value
        End Set
    End Property

    Public Function GetEntityID() As Nullable(Of Int64) Implements IImportable.GetEntityID
        ' Always returns Nothing, so the row reports no owning entity of its own.
        Return Nothing
    End Function


    ''' <summary>
    ''' Builds a readable label from store number, vendor code, item code and vendor item code, for
    ''' example "Store Number: 5 | Vendor Code: V1 | Item Code: I1 | Vendor Item Code: VI1". Zone is
    ''' not part of it.
    ''' </summary>
    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            Dim sb As New Text.StringBuilder
            sb.Append(String.Format("Store Number: {0} | ", StoreNumber))
            sb.Append(String.Format("Vendor Code: {0} | ", VendorCode))
            sb.Append(String.Format("Item Code: {0} | ", ItemCode))
            sb.Append(String.Format("Vendor Item Code: {0}", VendorItemCode))
            Return sb.ToString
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

    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(ByVal value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property

#End Region


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorCode As String
    ''' <summary>
    ''' The three-part test is true only when the value changes, including to or from Nothing. An
    ''' unchanged assignment therefore raises no notification and keeps the cached validation and
    ''' Items. Every data setter below follows this shape: store, drop the Items cache, raise the
    ''' change.
    ''' </summary>
    Public Overridable Property VendorCode() As String
        Get
            Return _vendorCode
        End Get
        Set(ByVal Value As String)
            ' When _vendorCode is Nothing the first clause is already true, so OrElse never
            ' reaches _vendorCode.Equals on a null field.
            If (_vendorCode Is Nothing AndAlso Not Value Is Nothing) _
                    OrElse (Not Value Is Nothing AndAlso Not _vendorCode.Equals(Value)) _
                    OrElse (Value Is Nothing AndAlso Not _vendorCode Is Nothing) Then

                _vendorCode = Value
                ' Dropping the snapshot makes the next Items read rebuild it with the new value.
                _items = Nothing
                OnPropertyChanged("VendorCode")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String
    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal Value As String)
            If (_itemCode Is Nothing AndAlso Not Value Is Nothing) _
                    OrElse (Not Value Is Nothing AndAlso Not _itemCode.Equals(Value)) _
                    OrElse (Value Is Nothing AndAlso Not _itemCode Is Nothing) Then

                _itemCode = Value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorItemCode As String
    Public Overridable Property VendorItemCode() As String
        Get
            Return _vendorItemCode
        End Get
        Set(ByVal Value As String)
            If (_vendorItemCode Is Nothing AndAlso Not Value Is Nothing) _
                    OrElse (Not Value Is Nothing AndAlso Not _vendorItemCode.Equals(Value)) _
                    OrElse (Value Is Nothing AndAlso Not _vendorItemCode Is Nothing) Then

                _vendorItemCode = Value
                _items = Nothing
                OnPropertyChanged("VendorItemCode")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _zone As String
    Public Overridable Property Zone() As String
        Get
            Return _zone
        End Get
        Set(ByVal Value As String)
            If (_zone Is Nothing AndAlso Not Value Is Nothing) _
                    OrElse (Not Value Is Nothing AndAlso Not _zone.Equals(Value)) _
                    OrElse (Value Is Nothing AndAlso Not _zone Is Nothing) Then

                _zone = Value
                _items = Nothing
                OnPropertyChanged("Zone")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _zoneID As Int32
    Public Overridable Property ZoneID() As Int32
        Get
            Return _zoneID
        End Get
        Set(ByVal Value As Int32)
            ' A boxed Int32 is never Nothing, so the CObj tests are always false and the change
            ' test reduces to _zoneID.Equals(Value). The same holds for the other value-type
            ' setters below.
            If (CObj(_zoneID) Is Nothing AndAlso Not CObj(Value) Is Nothing) _
                    OrElse (Not CObj(Value) Is Nothing AndAlso Not _zoneID.Equals(Value)) _
                    OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_zoneID) Is Nothing) Then

                _zoneID = Value
                _items = Nothing
                OnPropertyChanged("ZoneID")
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
            If (_description Is Nothing AndAlso Not Value Is Nothing) _
                    OrElse (Not Value Is Nothing AndAlso Not _description.Equals(Value)) _
                    OrElse (Value Is Nothing AndAlso Not _description Is Nothing) Then

                _description = Value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _price As Decimal
    Public Overridable Property Price() As Decimal
        Get
            Return _price
        End Get
        Set(ByVal Value As Decimal)
            ' Decimal.Equals compares numeric value, so assigning 1.0 over 1.00 counts as no
            ' change.
            If (CObj(_price) Is Nothing AndAlso Not CObj(Value) Is Nothing) _
                    OrElse (Not CObj(Value) Is Nothing AndAlso Not _price.Equals(Value)) _
                    OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_price) Is Nothing) Then

                _price = Value
                _items = Nothing
                OnPropertyChanged("Price")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _purchaseUOM As String
    Public Overridable Property PurchaseUOM() As String
        Get
            Return _purchaseUOM
        End Get
        Set(ByVal Value As String)
            If (_purchaseUOM Is Nothing AndAlso Not Value Is Nothing) _
                    OrElse (Not Value Is Nothing AndAlso Not _purchaseUOM.Equals(Value)) _
                    OrElse (Value Is Nothing AndAlso Not _purchaseUOM Is Nothing) Then

                _purchaseUOM = Value
                _items = Nothing
                OnPropertyChanged("PurchaseUOM")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _inventoryUOM As String
    Public Overridable Property InventoryUOM() As String
        Get
            Return _inventoryUOM
        End Get
        Set(ByVal Value As String)
            If (_inventoryUOM Is Nothing AndAlso Not Value Is Nothing) _
                    OrElse (Not Value Is Nothing AndAlso Not _inventoryUOM.Equals(Value)) _
                    OrElse (Value Is Nothing AndAlso Not _inventoryUOM Is Nothing) Then

                _inventoryUOM = Value
                _items = Nothing
                OnPropertyChanged("InventoryUOM")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _conversionFactor As Double
    Public Overridable Property ConversionFactor() As Double
        Get
            Return _conversionFactor
        End Get
        Set(ByVal Value As Double)
            ' Double.Equals treats NaN as equal to NaN, so repeatedly assigning NaN raises no
            ' change.
            If (CObj(_conversionFactor) Is Nothing AndAlso Not CObj(Value) Is Nothing) _
                    OrElse (Not CObj(Value) Is Nothing AndAlso Not _conversionFactor.Equals(Value)) _
                    OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_conversionFactor) Is Nothing) Then

                _conversionFactor = Value
                _items = Nothing
                OnPropertyChanged("ConversionFactor")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _effectiveFrom As DateTime
    Public Overridable Property EffectiveFrom() As DateTime
        Get
            Return _effectiveFrom
        End Get
        Set(ByVal Value As DateTime)
            ' DateTime.Equals compares ticks only, so the same instant with a different Kind
            ' counts as no change.
            If (CObj(_effectiveFrom) Is Nothing AndAlso Not CObj(Value) Is Nothing) _
                    OrElse (Not CObj(Value) Is Nothing AndAlso Not _effectiveFrom.Equals(Value)) _
                    OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_effectiveFrom) Is Nothing) Then

                _effectiveFrom = Value
                _items = Nothing
                OnPropertyChanged("EffectiveFrom")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _effectiveTo As DateTime
    Public Overridable Property EffectiveTo() As DateTime
        Get
            Return _effectiveTo
        End Get
        Set(ByVal Value As DateTime)
            If (CObj(_effectiveTo) Is Nothing AndAlso Not CObj(Value) Is Nothing) _
                    OrElse (Not CObj(Value) Is Nothing AndAlso Not _effectiveTo.Equals(Value)) _
                    OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_effectiveTo) Is Nothing) Then

                _effectiveTo = Value
                _items = Nothing
                OnPropertyChanged("EffectiveTo")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _programRunDate As DateTime
    Public Overridable Property ProgramRunDate() As DateTime
        Get
            Return _programRunDate
        End Get
        Set(ByVal Value As DateTime)
            If (CObj(_programRunDate) Is Nothing AndAlso Not CObj(Value) Is Nothing) _
                    OrElse (Not CObj(Value) Is Nothing AndAlso Not _programRunDate.Equals(Value)) _
                    OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_programRunDate) Is Nothing) Then

                _programRunDate = Value
                _items = Nothing
                OnPropertyChanged("ProgramRunDate")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _importReference As String
    ''' <summary>
    ''' Validate fills this field directly when it is blank, so a read after IsValid may return a
    ''' generated value that no setter produced.
    ''' </summary>
    Public Overridable Property ImportReference() As String
        Get
            Return _importReference
        End Get
        Set(ByVal Value As String)
            If (_importReference Is Nothing AndAlso Not Value Is Nothing) _
                    OrElse (Not Value Is Nothing AndAlso Not _importReference.Equals(Value)) _
                    OrElse (Value Is Nothing AndAlso Not _importReference Is Nothing) Then

                _importReference = Value
                _items = Nothing
                OnPropertyChanged("ImportReference")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _storeNumber As String
    Public Overridable Property StoreNumber() As String
        Get
            Return _storeNumber
        End Get
        Set(ByVal Value As String)
            If (_storeNumber Is Nothing AndAlso Not Value Is Nothing) _
                    OrElse (Not Value Is Nothing AndAlso Not _storeNumber.Equals(Value)) _
                    OrElse (Value Is Nothing AndAlso Not _storeNumber Is Nothing) Then

                _storeNumber = Value
                _items = Nothing
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _status As String
    Public Overridable Property Status() As String
        Get
            Return _status
        End Get
        Set(ByVal Value As String)
            If (_status Is Nothing AndAlso Not Value Is Nothing) _
                    OrElse (Not Value Is Nothing AndAlso Not _status.Equals(Value)) _
                    OrElse (Value Is Nothing AndAlso Not _status Is Nothing) Then

                _status = Value
                _items = Nothing
                OnPropertyChanged("Status")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _updateGenericItemPrice As Boolean
    ''' <summary>
    ''' Boolean change test: only a flip between True and False raises the change notification.
    ''' </summary>
    Public Overridable Property UpdateGenericItemPrice() As Boolean
        Get
            Return _updateGenericItemPrice
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(_updateGenericItemPrice) Is Nothing AndAlso Not CObj(Value) Is Nothing) _
                    OrElse (Not CObj(Value) Is Nothing AndAlso Not _updateGenericItemPrice.Equals(Value)) _
                    OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_updateGenericItemPrice) Is Nothing) Then

                _updateGenericItemPrice = Value
                _items = Nothing
                OnPropertyChanged("UpdateGenericItemPrice")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _logDescription As String
    Public Overridable Property LogDescription() As String
        Get
            Return _logDescription
        End Get
        Set(ByVal Value As String)
            If (_logDescription Is Nothing AndAlso Not Value Is Nothing) _
                    OrElse (Not Value Is Nothing AndAlso Not _logDescription.Equals(Value)) _
                    OrElse (Value Is Nothing AndAlso Not _logDescription Is Nothing) Then

                _logDescription = Value
                _items = Nothing
                OnPropertyChanged("LogDescription")
            End If
        End Set
    End Property

#End Region

#Region "Constructors"


    ''' <summary>
    ''' Leaves every field at its type default: strings Nothing, ZoneID 0, Price 0, dates
    ''' DateTime.MinValue. These differ from the sentinels the other constructors use.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Writes the backing fields directly, so no change notification is raised and no cache is
    ''' touched; a new instance has no cached state to clear anyway.
    ''' </summary>
    Public Sub New( _
        ByVal vendorCode As String, _
    ByVal itemCode As String, _
    ByVal vendorItemCode As String, _
    ByVal zone As String, _
    ByVal zoneID As Int32, _
    ByVal description As String, _
    ByVal price As Decimal, _
    ByVal purchaseUOM As String, _
    ByVal inventoryUOM As String, _
    ByVal conversionFactor As Double, _
    ByVal effectiveFrom As DateTime, _
    ByVal effectiveTo As DateTime, _
    ByVal programRunDate As DateTime, _
    ByVal importReference As String, _
    ByVal storeNumber As String, _
    ByVal status As String, _
    ByVal updateGenericItemPrice As Boolean, _
    ByVal logDescription As String)

        Me._vendorCode = vendorCode
        Me._itemCode = itemCode
        Me._vendorItemCode = vendorItemCode
        Me._zone = zone
        Me._zoneID = zoneID
        Me._description = description
        Me._price = price
        Me._purchaseUOM = purchaseUOM
        Me._inventoryUOM = inventoryUOM
        Me._conversionFactor = conversionFactor
        Me._effectiveFrom = effectiveFrom
        Me._effectiveTo = effectiveTo
        Me._programRunDate = programRunDate
        Me._importReference = importReference
        Me._storeNumber = storeNumber
        Me._status = status
        Me._updateGenericItemPrice = updateGenericItemPrice
        Me._logDescription = logDescription

    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Defaults to closing the reader, which suits reading a single row; pass False to keep
        ' reading further rows.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the row the reader is already positioned on, with no Read call. Missing values fall
    ''' back to the sentinels that Validate recognises: Nothing for strings, Int32.MinValue for
    ''' ZoneID, Decimal.MinValue for Price, Double.MinValue for ConversionFactor and DATETIME_NULL
    ''' for dates.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Me._vendorCode = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorCode", Nothing)
        Me._itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        Me._vendorItemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorItemCode", Nothing)
        Me._zone = DataHelper.TryGetValueFromReader(Of String)(reader, "Zone", Nothing)
        Me._zoneID = DataHelper.TryGetValueFromReader(Of Int32)(reader, "ZoneID", Int32.MinValue)
        Me._description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        Me._price = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Price", Decimal.MinValue)
        Me._purchaseUOM = DataHelper.TryGetValueFromReader(Of String)(reader, "PurchaseUOM", Nothing)
        Me._inventoryUOM = DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryUOM", Nothing)
        Me._conversionFactor = DataHelper.TryGetValueFromReader(Of Double)(reader, "ConversionFactor", Double.MinValue)
        Me._effectiveFrom = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "EffectiveFrom", MxConstants.DATETIME_NULL)
        Me._effectiveTo = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "EffectiveTo", MxConstants.DATETIME_NULL)
        Me._programRunDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "ProgramRunDate", MxConstants.DATETIME_NULL)
        Me._importReference = DataHelper.TryGetValueFromReader(Of String)(reader, "ImportReference", Nothing)
        Me._storeNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
        Me._status = DataHelper.TryGetValueFromReader(Of String)(reader, "Status", Nothing)
        Me._updateGenericItemPrice = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "UpdateGenericItemPrice", False)
        Me._logDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "LogDescription", Nothing)

        ' Closing happens only after every column has been read, so no field is read from a closed
        ' reader.
        If closeAfterRead Then reader.Close()
    End Sub


    ''' <summary>
    ''' Same fields and numeric and date sentinels as the reader constructor, but missing strings
    ''' become String.Empty instead of Nothing. Validate's IsNullOrEmpty checks treat both the same
    ''' way.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        Me._vendorCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorCode", String.Empty)
        Me._itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        Me._vendorItemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorItemCode", String.Empty)
        Me._zone = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Zone", String.Empty)
        Me._zoneID = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "ZoneID", Int32.MinValue)
        Me._description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        Me._price = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Price", Decimal.MinValue)
        Me._purchaseUOM = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PurchaseUOM", String.Empty)
        Me._inventoryUOM = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUOM", String.Empty)
        Me._conversionFactor = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ConversionFactor", Double.MinValue)
        Me._effectiveFrom = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "EffectiveFrom", MxConstants.DATETIME_NULL)
        Me._effectiveTo = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "EffectiveTo", MxConstants.DATETIME_NULL)
        Me._programRunDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "ProgramRunDate", MxConstants.DATETIME_NULL)
        Me._importReference = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ImportReference", String.Empty)
        Me._storeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
        Me._status = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Status", String.Empty)
        Me._updateGenericItemPrice = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateGenericItemPrice", False)
        Me._logDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LogDescription", String.Empty)
    End Sub

    ''' <summary>
    ''' Copies the 18 data properties through their setters, so change notifications fire on the new
    ''' instance. The lookups (Vendors, Entities, Item, VendorItem), the external validator,
    ''' RecordNumber and the import flags are not copied and must be set again.
    ''' </summary>
    Public Sub New(ByVal source As VendorPricingImport)
        VendorCode = source.VendorCode
        ItemCode = source.ItemCode
        VendorItemCode = source.VendorItemCode
        Zone = source.Zone
        ZoneID = source.ZoneID
        Description = source.Description
        Price = source.Price
        PurchaseUOM = source.PurchaseUOM
        InventoryUOM = source.InventoryUOM
        ConversionFactor = source.ConversionFactor
        EffectiveFrom = source.EffectiveFrom
        EffectiveTo = source.EffectiveTo
        ProgramRunDate = source.ProgramRunDate
        ImportReference = source.ImportReference
        StoreNumber = source.StoreNumber
        Status = source.Status
        UpdateGenericItemPrice = source.UpdateGenericItemPrice
        LogDescription = source.LogDescription
    End Sub

#End Region

#Region "Item Collection"

    ''' <summary>
    ''' Lazily built snapshot of the 18 data fields keyed by property name. Any data setter, or
    ''' Validate filling ImportReference, sets it back to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Values are captured when the snapshot is built, so a dictionary obtained earlier
            ' keeps the old values after a later change.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                _items.Add("VendorCode", _vendorCode)
                _items.Add("ItemCode", _itemCode)
                _items.Add("VendorItemCode", _vendorItemCode)
                _items.Add("Zone", _zone)
                _items.Add("ZoneID", _zoneID)
                _items.Add("Description", _description)
                _items.Add("Price", _price)
                _items.Add("PurchaseUOM", _purchaseUOM)
                _items.Add("InventoryUOM", _inventoryUOM)
                _items.Add("ConversionFactor", _conversionFactor)
                _items.Add("EffectiveFrom", _effectiveFrom)
                _items.Add("EffectiveTo", _effectiveTo)
                _items.Add("ProgramRunDate", _programRunDate)
                _items.Add("ImportReference", _importReference)
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("Status", _status)
                _items.Add("UpdateGenericItemPrice", _updateGenericItemPrice)
                _items.Add("LogDescription", _logDescription)

            End If

            Return _items
        End Get
    End Property

#End Region

#Region "Empty Object"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As VendorPricingImport
    ''' <summary>
    ''' One shared instance, created on first read and returned to every caller afterwards, so
    ''' changing its properties changes what Empty returns everywhere.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As VendorPricingImport
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New VendorPricingImport()

                With emptyInstance

                    ' Assigned through the setters, so strings become String.Empty and the numeric
                    ' and date fields take the same sentinels the reader constructor uses.
                    .VendorCode = String.Empty
                    .ItemCode = String.Empty
                    .VendorItemCode = String.Empty
                    .Zone = String.Empty
                    .ZoneID = Int32.MinValue
                    .Description = String.Empty
                    .Price = Decimal.MinValue
                    .PurchaseUOM = String.Empty
                    .InventoryUOM = String.Empty
                    .ConversionFactor = Double.MinValue
                    .EffectiveFrom = MxConstants.DATETIME_NULL
                    .EffectiveTo = MxConstants.DATETIME_NULL
                    .ProgramRunDate = MxConstants.DATETIME_NULL
                    .ImportReference = String.Empty
                    .StoreNumber = String.Empty
                    .Status = String.Empty
                    .UpdateGenericItemPrice = False
                    .LogDescription = String.Empty

                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

#End Region

#Region "Property Information Collections"

    ''' <summary>
    ''' Looks up the 18 data properties by name in a fixed order. GetProperty returns Nothing for a
    ''' name that no longer exists, so renaming a property without updating this list adds Nothing
    ''' to the collection.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim infoColl As New RENVATEC.Utilities.PropertyInfoCollection
        Dim objType As Type = GetType(VendorPricingImport)

        infoColl.Add(objType.GetProperty("VendorCode"))
        infoColl.Add(objType.GetProperty("ItemCode"))
        infoColl.Add(objType.GetProperty("VendorItemCode"))
        infoColl.Add(objType.GetProperty("Zone"))
        infoColl.Add(objType.GetProperty("ZoneID"))
        infoColl.Add(objType.GetProperty("Description"))
        infoColl.Add(objType.GetProperty("Price"))
        infoColl.Add(objType.GetProperty("PurchaseUOM"))
        infoColl.Add(objType.GetProperty("InventoryUOM"))
        infoColl.Add(objType.GetProperty("ConversionFactor"))
        infoColl.Add(objType.GetProperty("EffectiveFrom"))
        infoColl.Add(objType.GetProperty("EffectiveTo"))
        infoColl.Add(objType.GetProperty("ProgramRunDate"))
        infoColl.Add(objType.GetProperty("ImportReference"))
        infoColl.Add(objType.GetProperty("StoreNumber"))
        infoColl.Add(objType.GetProperty("Status"))
        infoColl.Add(objType.GetProperty("UpdateGenericItemPrice"))
        infoColl.Add(objType.GetProperty("LogDescription"))

        Return infoColl
    End Function

    ''' <summary>
    ''' Returns exactly the same list as PropertyInformation, so reader-based and general property
    ''' mapping use the same fields in the same order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
