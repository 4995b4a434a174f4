' Holds one row of a vendor-item import as a change-tracked entity and decides whether that row
' may be imported. A record is built from a data reader, a dictionary, a full argument list or
' another record; the field-writing constructors bypass the setters, while the copy constructor
' goes through them. Every setter that sees a real change drops the cached Items snapshot and
' calls OnPropertyChanged, and a PropertyChanged handler discards any earlier validation result.
' IsValid then reruns Validate lazily on its next read, and ValidationErrors holds only the
' messages from that latest run. PropertyInformation and ReaderPropertyInformation list the
' properties by reflection: either all of them, or only those the reader constructor fills.
Imports System.Collections.Generic
Imports System.Reflection
Imports System.Text

Imports Brinofen.BusinessObjects.Import
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

''' <summary>
''' Serializable covers every instance field below, including the validator reference and the cached
''' _items dictionary. The XmlIgnore attributes on Items and Translations only affect XML
''' serialization of the public properties, keeping the derived snapshot and the always-empty
''' translation map out of it.
''' </summary>
<Serializable()> _
Public Class VendorItemImport
    Inherits EntityBase
    Implements IImportable

#Region " Public Types "

    ''' <summary>
    ''' String tokens, each wrapped in braces, whose names repeat the prefixes of the Boolean flag
    ''' properties further down: InsertVendorEntityItem, UpdateVendorEntityItem,
    ''' DefaultToReportingUnit, UpdateFromItem, AddUOMMapping and UpdateEntityItem. Because they are
    ''' Const, their values are compiled into any code that uses them, so changing a value requires
    ''' rebuilding those callers.
    ''' </summary>
    Structure Directives
        Public Const InsertVendorEntityItem As String = "{InsertVendorEntityItem}"
        Public Const UpdateVendorEntityItem As String = "{UpdateVendorEntityItem}"
        Public Const DefaultToReportingUnit As String = "{DefaultToReportingUnit}"
        Public Const UpdateFromItem As String = "{UpdateFromItem}"
        Public Const AddUOMMapping As String = "{AddUOMMapping}"
        Public Const UpdateEntityItem As String = "{UpdateEntityItem}"
    End Structure

#End Region

#Region " Private Variables "

    ''' <summary>
    ''' Starts True and is only stored and returned through FieldCountCorrect. Validate never looks
    ''' at it, so a False value here does not by itself make IsValid return False.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True
    Private _recordImported As Boolean = False
    ''' <summary>
    ''' Inserted into every validation message as "Import Record #n", so set it before IsValid is
    ''' first read. A record left at the default 0 reports "Import Record #0", and changing the
    ''' number later does not rewrite messages that already exist.
    ''' </summary>
    Private _recordNumber As Integer
    ''' <summary>
    ''' Created once with the object and never replaced. The PropertyChanged handler clears it in
    ''' place and Validate only appends to it, so a caller holding the reference from
    ''' ValidationErrors sees the same list emptied and refilled rather than receiving a new one.
    ''' </summary>
    Private _validationErrors As MxEventList = New MxEventList
    ''' <summary>
    ''' Optional extra check supplied through ExternalValidator. Validate calls it only when all of
    ''' its own checks pass; when this is Nothing, that step is simply skipped.
    ''' </summary>
    Private _validator As IValidator
    ''' <summary>
    ''' _isValid only has meaning once _hasBeenValidated is True. Together the pair forms a cache:
    ''' IsValid fills it by calling Validate, and the PropertyChanged handler empties it by
    ''' resetting the flag.
    ''' </summary>
    Private _isValid As Boolean
    Private _hasBeenValidated As Boolean = False

    ''' <summary>
    ''' Backing fields, hidden from the debugger's variable windows so that the public properties
    ''' show there instead. The constructors write these fields directly, which skips the change
    ''' test, the _items reset and the OnPropertyChanged call that the setters perform.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorItemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorDescription As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorPrice As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _introductionDate As System.DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _discontinueDate As System.DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _autoUpdateEntityPrice As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _autoUpdateEntityUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _operation As String
    ''' <summary>
    ''' Resolved ids that sit beside their codes, where Nothing means no lookup result. Validate
    ''' reports a present VendorCode with a VendorID that has no value as an unknown vendor, and
    ''' treats ItemCode and ItemID the same way. These ids must therefore be filled in before
    ''' IsValid is read, because no lookup happens in this class.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorID As System.Nullable(Of System.Int64)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As System.Nullable(Of System.Int64)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseUnitID As System.Nullable(Of System.Int16)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorDistributionCenterCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityDiscontinueDateOverrideEnabled As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityDiscontinueDateOverridden As System.Nullable(Of System.Int16)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseUnitTranslation As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _billingVendorCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _minOrderQty As System.Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _maxOrderQty As System.Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockTakeInner As String
    ''' <summary>
    ''' StockTakeInnerID follows the same rule, but only when StockTakeInner is non-empty.
    ''' PurchaseUnitID and EntityDiscontinueDateOverridden, the other nullable ids, are not checked
    ''' by Validate at all.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockTakeInnerID As System.Nullable(Of System.Int16)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _performStockCount As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _setCostToLastPurchasePrice As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _replacedVendorItemCode As String
    ''' <summary>
    ''' The twelve Boolean flags start False. The IDictionary constructor, the full-argument
    ''' constructor and the copy constructor set them; the data-reader constructor does not, and
    ''' ReaderPropertyInformation leaves them out to match.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _insertVendorEntityItem_VendorItemCode As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateVendorEntityItem_PurchaseUnit As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _defaultToReportingUnit_PurchaseUnit As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateFromItem_PurchaseUnit As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _addUOMMapping_PurchaseUnit As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateVendorEntityItem_DiscontinueDate As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateVendorEntityItem_PerformStockCount As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateVendorEntityItem_StockTakeInner As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateVendorEntityItem_SetCostToLastPurchasePrice As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateVendorEntityItem_ReplacedVendorItemCode As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateEntityItem_StockTakeInner As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateEntityItem_PurchaseUnit As Boolean = False

    ''' <summary>
    ''' Lazily built snapshot returned by Items. Every setter that changes a value sets this back to
    ''' Nothing, so the next Items read rebuilds it from the current fields. The constructors leave
    ''' it at its initial Nothing.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Runs every built-in check in turn without stopping at the first failure, so one pass reports
    ''' every problem in the record. Each failure sets _isValid to False and appends one Error event
    ''' naming the record number. Example: an empty VendorCode, ItemCode "I9" with ItemID Nothing,
    ''' and VendorPrice -1 together give three errors, skip the external validator and leave IsValid
    ''' False. Validate is reached only through IsValid when no cached result exists.
    ''' </summary>
    Private Sub Validate()
        ' Start from valid and let each failed check switch it off. Nothing below sets it back to
        ' True except the external validator's own result.
        _isValid = True

        ' The existence check is an ElseIf, so a missing code yields one error rather than two.
        ' For record 5 with VendorCode "V01" and VendorID Nothing, the message is "Import Record
        ' #5: VendorCode 'V01' does not exist".
        If String.IsNullOrEmpty(VendorCode) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing VendorCode", RecordNumber)))
        ElseIf Not VendorID.HasValue Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: VendorCode '{1}' does not exist", RecordNumber, VendorCode)))
        End If

        ' Uses the same two-step rule as the vendor check. An empty ItemCode is reported as
        ' missing; otherwise an ItemID without a value is reported as the code not existing.
        If String.IsNullOrEmpty(ItemCode) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing ItemCode", RecordNumber)))
        ElseIf Not ItemID.HasValue Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: ItemCode '{1}' does not exist", RecordNumber, ItemCode)))
        End If

        ' VendorItemCode and VendorDescription only have to be non-empty, since there is no id to
        ' confirm them against. A string of spaces passes, because IsNullOrEmpty does not trim.
        If String.IsNullOrEmpty(VendorItemCode) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing VendorItemCode", RecordNumber)))
        End If
        If String.IsNullOrEmpty(VendorDescription) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Vendor Description", RecordNumber)))
        End If

        ' Zero is allowed; only negative prices fail. The reader and dictionary constructors and
        ' Empty use Decimal.MinValue as the fallback price, so a record built without a price is
        ' reported as "Invalid Vendor Price" rather than as missing.
        If VendorPrice < 0 Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Invalid Vendor Price", RecordNumber)))
        End If

        ' Both auto-update answers are required. Nothing or "" fails IsYesNo, so a dictionary row
        ' lacking AutoUpdateEntityPrice (which falls back to String.Empty) is invalid. A value
        ' such as "Yes" fails too.
        If Not IsYesNo(AutoUpdateEntityPrice) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Invalid AutoUpdateEntityPrice", RecordNumber)))
        End If

        If Not IsYesNo(AutoUpdateEntityUnit) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Invalid AutoUpdateEntityUnit", RecordNumber)))
        End If

        ' Unlike the two answers above, this one is optional. Nothing or "" skips the check, and
        ' only a non-empty value other than Y or N is an error.
        If Not String.IsNullOrEmpty(EntityDiscontinueDateOverrideEnabled) AndAlso Not IsYesNo(EntityDiscontinueDateOverrideEnabled) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Invalid EntityDiscontinueDateOverrideEnabled", RecordNumber)))
        End If

        ' A stock-take inner unit is optional, but once one is given its resolved StockTakeInnerID
        ' must have a value. The message describes a missing id as a missing conversion to the
        ' inventory unit.
        If Not String.IsNullOrEmpty(StockTakeInner) Then
            If Not StockTakeInnerID.HasValue Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: No conversion from the stock take inner unit to inventory unit", RecordNumber)))
            End If
        End If

        ' The external validator runs only when every built-in check passed, and its Boolean
        ' result replaces _isValid outright. A False result adds no message here, so unless the
        ' validator records one itself, ValidationErrors can be empty while IsValid is False.
        If _isValid AndAlso _validator IsNot Nothing Then
            _isValid = _validator.Validate(Me)
        End If

        ' Marking the run complete makes later IsValid reads return the cached _isValid, without
        ' repeating the checks or duplicating messages, until a property change resets the flag.
        _hasBeenValidated = True
    End Sub

    ''' <summary>
    ''' Accepts exactly "Y" or "N" through VB's = string operator. That operator treats Nothing as
    ''' an empty string, so both Nothing and "" return False instead of throwing.
    ''' </summary>
    Private Function IsYesNo(value As String) As Boolean
        If value = "Y" OrElse value = "N" Then
            Return True
        End If
        Return False
    End Function

#End Region

#Region " IImportable Implementation "

    ''' <summary>
    ''' Validates on demand: the first read runs Validate and later reads return the cached answer.
    ''' The cache is reset only by PropertyChanged, so changing ExternalValidator, RecordNumber or
    ''' FieldCountCorrect after the first read does not trigger a fresh validation.
    ''' </summary>
    Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
        Get
            If Not _hasBeenValidated Then
                Validate()
            End If
            Return _isValid
        End Get
    End Property

    ''' <summary>
    ''' Stores a plain reference and raises no PropertyChanged. A validator assigned after IsValid
    ''' has been read is therefore ignored until some data property changes.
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
    ''' Returns the list without validating. It stays empty until IsValid has been read at least
    ''' once since the last property change, so read IsValid first.
    ''' </summary>
    Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    ''' <summary>
    ''' Clears the cached result whenever this object raises PropertyChanged; every setter calls
    ''' OnPropertyChanged after a real change. Clearing both the flag and the messages keeps
    ''' ValidationErrors consistent with the current data, and the next IsValid read rebuilds both
    ''' from scratch.
    ''' </summary>
    Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PropertyChanged
        _hasBeenValidated = False
        _validationErrors.Clear()
    End Sub

    ''' <summary>
    ''' A plain flag with no change notification, so setting it neither resets the cached validation
    ''' result nor affects IsValid.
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
    ''' Always returns Nothing: this record reports no entity id of its own through IImportable.
    ''' </summary>
    Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
        Return Nothing
    End Function

    ''' <summary>
    ''' Identifies the record by vendor code alone, for example "Vendor Code: V01". Several rows for
    ''' one vendor therefore produce the same text, and only RecordNumber tells them apart.
    ''' </summary>
    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            Dim sb As StringBuilder = New StringBuilder
            sb.Append(String.Format("Vendor Code: {0}", VendorCode))
            Return sb.ToString
        End Get
    End Property

    ''' <summary>
    ''' Stored as given. Unlike the data properties it raises no PropertyChanged, so marking a
    ''' record imported leaves its validation result and messages intact.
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
    ''' Each read returns a new empty dictionary, and the setter discards its argument. No
    ''' translations are ever kept on this record, and entries added to a returned dictionary are
    ''' lost.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property Translations() As Dictionary(Of String, String) Implements IImportable.Translations
        Get
            Return New Dictionary(Of String, String)
        End Get
        Set(ByVal value As Dictionary(Of String, String))
            ' Do nothing.
        End Set
    End Property

    ''' <summary>
    ''' Used only to label validation messages. The setter does not reset the cache, so messages
    ''' produced before a renumbering keep the old number.
    ''' </summary>
    Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal value As Integer)
            _recordNumber = value
        End Set
    End Property

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Every string property follows this pattern. The setter acts only on a real change; it then
    ''' stores the value, drops the _items snapshot so that Items is rebuilt, and calls
    ''' OnPropertyChanged with the property name, which also invalidates the cached validation
    ''' result.
    ''' </summary>
    Public Overridable Property VendorCode() As String
        Get
            Return _vendorCode
        End Get
        Set(value As String)
            ' The three clauses cover Nothing to text, text to different text, and text to
            ' Nothing. OrElse short-circuits before _vendorCode.Equals can run on Nothing.
            ' String.Equals is ordinal, so "V01" to "V01" is no change while "V01" to "v01" is.
            ' Nothing to "" counts as a change, and Nothing to Nothing does not.
            If (_vendorCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _vendorCode.Equals(value)) OrElse (value Is Nothing AndAlso _vendorCode IsNot Nothing) Then
                _vendorCode = value
                _items = Nothing
                OnPropertyChanged("VendorCode")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Checked together with ItemID: a non-empty code with no ItemID makes the record invalid.
    ''' </summary>
    Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(value As String)
            If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                _itemCode = value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Must be non-empty for the record to validate; no further check is made on its content.
    ''' </summary>
    Overridable Property VendorItemCode() As String
        Get
            Return _vendorItemCode
        End Get
        Set(value As String)
            If (_vendorItemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _vendorItemCode.Equals(value)) OrElse (value Is Nothing AndAlso _vendorItemCode IsNot Nothing) Then
                _vendorItemCode = value
                _items = Nothing
                OnPropertyChanged("VendorItemCode")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Must be non-empty; the message for a missing value names it "Vendor Description".
    ''' </summary>
    Overridable Property VendorDescription() As String
        Get
            Return _vendorDescription
        End Get
        Set(value As String)
            If (_vendorDescription Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _vendorDescription.Equals(value)) OrElse (value Is Nothing AndAlso _vendorDescription IsNot Nothing) Then
                _vendorDescription = value
                _items = Nothing
                OnPropertyChanged("VendorDescription")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Free text that Validate does not check. The resolved PurchaseUnitID and
    ''' PurchaseUnitTranslation are separate properties, and nothing in this class derives them from
    ''' this value.
    ''' </summary>
    Overridable Property PurchaseUnit() As String
        Get
            Return _purchaseUnit
        End Get
        Set(value As String)
            If (_purchaseUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _purchaseUnit.Equals(value)) OrElse (value Is Nothing AndAlso _purchaseUnit IsNot Nothing) Then
                _purchaseUnit = value
                _items = Nothing
                OnPropertyChanged("PurchaseUnit")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Value-type properties reuse the string test, but CObj boxes a Decimal, and a boxed value is
    ''' never Nothing. Only the middle clause therefore decides, and the setter fires when Equals
    ''' reports a different value.
    ''' </summary>
    Overridable Property VendorPrice() As System.Decimal
        Get
            Return _vendorPrice
        End Get
        Set(value As System.Decimal)
            ' Decimal.Equals compares numeric value, not scale. Assigning 1.00 over a stored 1.0
            ' therefore counts as no change, keeps 1.0 and raises nothing, while 1.0 to 1.5 stores
            ' the new price and resets the caches.
            If (CObj(_vendorPrice) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _vendorPrice.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vendorPrice) IsNot Nothing) Then
                _vendorPrice = value
                _items = Nothing
                OnPropertyChanged("VendorPrice")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Not checked by Validate. The reader and dictionary constructors and Empty fill it with
    ''' MxConstants.DATETIME_NULL when no date is supplied.
    ''' </summary>
    Overridable Property IntroductionDate() As System.DateTime
        Get
            Return _introductionDate
        End Get
        Set(value As System.DateTime)
            If (CObj(_introductionDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _introductionDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_introductionDate) IsNot Nothing) Then
                _introductionDate = value
                _items = Nothing
                OnPropertyChanged("IntroductionDate")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Uses the same fallback as IntroductionDate. Validate places no rule on this date, either
    ''' alone or against IntroductionDate.
    ''' </summary>
    Overridable Property DiscontinueDate() As System.DateTime
        Get
            Return _discontinueDate
        End Get
        Set(value As System.DateTime)
            If (CObj(_discontinueDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _discontinueDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_discontinueDate) IsNot Nothing) Then
                _discontinueDate = value
                _items = Nothing
                OnPropertyChanged("DiscontinueDate")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Must be exactly "Y" or "N" for the record to validate.
    ''' </summary>
    Overridable Property AutoUpdateEntityPrice() As String
        Get
            Return _autoUpdateEntityPrice
        End Get
        Set(value As String)
            If (_autoUpdateEntityPrice Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _autoUpdateEntityPrice.Equals(value)) OrElse (value Is Nothing AndAlso _autoUpdateEntityPrice IsNot Nothing) Then
                _autoUpdateEntityPrice = value
                _items = Nothing
                OnPropertyChanged("AutoUpdateEntityPrice")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Has the same required Y/N rule as AutoUpdateEntityPrice and produces its own error message.
    ''' </summary>
    Overridable Property AutoUpdateEntityUnit() As String
        Get
            Return _autoUpdateEntityUnit
        End Get
        Set(value As String)
            If (_autoUpdateEntityUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _autoUpdateEntityUnit.Equals(value)) OrElse (value Is Nothing AndAlso _autoUpdateEntityUnit IsNot Nothing) Then
                _autoUpdateEntityUnit = value
                _items = Nothing
                OnPropertyChanged("AutoUpdateEntityUnit")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Carried as text; Validate does not look at it.
    ''' </summary>
    Overridable Property Operation() As String
        Get
            Return _operation
        End Get
        Set(value As String)
            If (_operation Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _operation.Equals(value)) OrElse (value Is Nothing AndAlso _operation IsNot Nothing) Then
                _operation = value
                _items = Nothing
                OnPropertyChanged("Operation")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Resolved vendor id, which Validate requires whenever VendorCode is non-empty.
    ''' </summary>
    Overridable Property VendorID() As System.Nullable(Of System.Int64)
        Get
            Return _vendorID
        End Get
        Set(value As System.Nullable(Of System.Int64))
            ' Nullable setters: the first clause catches Nothing becoming a value. The second runs
            ' only when a value already exists, and passes the new Nullable to Equals as a boxed
            ' object, so both a different number and Nothing count as a change. Example: 7 to 7
            ' raises nothing, 7 to 8 raises an event, 7 to Nothing raises an event, and Nothing to
            ' Nothing raises nothing.
            If (Not _vendorID.HasValue AndAlso value.HasValue) OrElse (_vendorID.HasValue AndAlso Not _vendorID.Value.Equals(value)) Then
                _vendorID = value
                _items = Nothing
                OnPropertyChanged("VendorID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Resolved item id, which Validate requires whenever ItemCode is non-empty.
    ''' </summary>
    Overridable Property ItemID() As System.Nullable(Of System.Int64)
        Get
            Return _itemID
        End Get
        Set(value As System.Nullable(Of System.Int64))
            If (Not _itemID.HasValue AndAlso value.HasValue) OrElse (_itemID.HasValue AndAlso Not _itemID.Value.Equals(value)) Then
                _itemID = value
                _items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Not checked by Validate, even when PurchaseUnit is given.
    ''' </summary>
    Overridable Property PurchaseUnitID() As System.Nullable(Of System.Int16)
        Get
            Return _purchaseUnitID
        End Get
        Set(value As System.Nullable(Of System.Int16))
            If (Not _purchaseUnitID.HasValue AndAlso value.HasValue) OrElse (_purchaseUnitID.HasValue AndAlso Not _purchaseUnitID.Value.Equals(value)) Then
                _purchaseUnitID = value
                _items = Nothing
                OnPropertyChanged("PurchaseUnitID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Not read by Validate; the StockTakeInner error message mentions the inventory unit but does
    ''' not use this value.
    ''' </summary>
    Overridable Property InventoryUnit() As String
        Get
            Return _inventoryUnit
        End Get
        Set(value As String)
            If (_inventoryUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _inventoryUnit.Equals(value)) OrElse (value Is Nothing AndAlso _inventoryUnit IsNot Nothing) Then
                _inventoryUnit = value
                _items = Nothing
                OnPropertyChanged("InventoryUnit")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Carried through unchecked. It is Nothing when absent from a reader and "" when absent from a
    ''' dictionary.
    ''' </summary>
    Overridable Property VendorDistributionCenterCode() As String
        Get
            Return _vendorDistributionCenterCode
        End Get
        Set(value As String)
            If (_vendorDistributionCenterCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _vendorDistributionCenterCode.Equals(value)) OrElse (value Is Nothing AndAlso _vendorDistributionCenterCode IsNot Nothing) Then
                _vendorDistributionCenterCode = value
                _items = Nothing
                OnPropertyChanged("VendorDistributionCenterCode")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Optional: an empty value passes, and otherwise only "Y" or "N" is accepted.
    ''' </summary>
    Overridable Property EntityDiscontinueDateOverrideEnabled() As String
        Get
            Return _entityDiscontinueDateOverrideEnabled
        End Get
        Set(value As String)
            If (_entityDiscontinueDateOverrideEnabled Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _entityDiscontinueDateOverrideEnabled.Equals(value)) OrElse (value Is Nothing AndAlso _entityDiscontinueDateOverrideEnabled IsNot Nothing) Then
                _entityDiscontinueDateOverrideEnabled = value
                _items = Nothing
                OnPropertyChanged("EntityDiscontinueDateOverrideEnabled")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Nullable Int16 with the same change test as the ids; Validate places no rule on it.
    ''' </summary>
    Overridable Property EntityDiscontinueDateOverridden() As System.Nullable(Of System.Int16)
        Get
            Return _entityDiscontinueDateOverridden
        End Get
        Set(value As System.Nullable(Of System.Int16))
            If (Not _entityDiscontinueDateOverridden.HasValue AndAlso value.HasValue) OrElse (_entityDiscontinueDateOverridden.HasValue AndAlso Not _entityDiscontinueDateOverridden.Value.Equals(value)) Then
                _entityDiscontinueDateOverridden = value
                _items = Nothing
                OnPropertyChanged("EntityDiscontinueDateOverridden")
            End If
        End Set
    End Property
    Overridable Property PurchaseUnitTranslation() As String
        Get
            Return _purchaseUnitTranslation
        End Get
        Set(value As String)
            If (_purchaseUnitTranslation Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _purchaseUnitTranslation.Equals(value)) OrElse (value Is Nothing AndAlso _purchaseUnitTranslation IsNot Nothing) Then
                _purchaseUnitTranslation = value
                _items = Nothing
                OnPropertyChanged("PurchaseUnitTranslation")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Carried as text and not matched against any vendor id by this class.
    ''' </summary>
    Overridable Property BillingVendorCode() As String
        Get
            Return _billingVendorCode
        End Get
        Set(value As String)
            If (_billingVendorCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _billingVendorCode.Equals(value)) OrElse (value Is Nothing AndAlso _billingVendorCode IsNot Nothing) Then
                _billingVendorCode = value
                _items = Nothing
                OnPropertyChanged("BillingVendorCode")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double.MinValue is the fallback used by the reader and dictionary constructors and by Empty.
    ''' Validate checks neither quantity on its own, nor the two against each other.
    ''' </summary>
    Overridable Property MinOrderQty() As System.Double
        Get
            Return _minOrderQty
        End Get
        Set(value As System.Double)
            ' Double.Equals treats NaN as equal to NaN, so assigning NaN over NaN raises no event.
            ' Any other difference, including 0 against negative 0, follows ordinary numeric
            ' equality.
            If (CObj(_minOrderQty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _minOrderQty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_minOrderQty) IsNot Nothing) Then
                _minOrderQty = value
                _items = Nothing
                OnPropertyChanged("MinOrderQty")
            End If
        End Set
    End Property
    Overridable Property MaxOrderQty() As System.Double
        Get
            Return _maxOrderQty
        End Get
        Set(value As System.Double)
            If (CObj(_maxOrderQty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _maxOrderQty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_maxOrderQty) IsNot Nothing) Then
                _maxOrderQty = value
                _items = Nothing
                OnPropertyChanged("MaxOrderQty")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Optional unit text. Once it is non-empty, Validate requires StockTakeInnerID to have a
    ''' value.
    ''' </summary>
    Overridable Property StockTakeInner() As String
        Get
            Return _stockTakeInner
        End Get
        Set(value As String)
            If (_stockTakeInner Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _stockTakeInner.Equals(value)) OrElse (value Is Nothing AndAlso _stockTakeInner IsNot Nothing) Then
                _stockTakeInner = value
                _items = Nothing
                OnPropertyChanged("StockTakeInner")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Resolved id for StockTakeInner, consulted by Validate only when StockTakeInner is non-empty.
    ''' </summary>
    Overridable Property StockTakeInnerID() As System.Nullable(Of System.Int16)
        Get
            Return _stockTakeInnerID
        End Get
        Set(value As System.Nullable(Of System.Int16))
            If (Not _stockTakeInnerID.HasValue AndAlso value.HasValue) OrElse (_stockTakeInnerID.HasValue AndAlso Not _stockTakeInnerID.Value.Equals(value)) Then
                _stockTakeInnerID = value
                _items = Nothing
                OnPropertyChanged("StockTakeInnerID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Carried as text. Unlike the auto-update answers, Validate does not require "Y" or "N" here.
    ''' </summary>
    Overridable Property PerformStockCount() As String
        Get
            Return _performStockCount
        End Get
        Set(value As String)
            If (_performStockCount Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _performStockCount.Equals(value)) OrElse (value Is Nothing AndAlso _performStockCount IsNot Nothing) Then
                _performStockCount = value
                _items = Nothing
                OnPropertyChanged("PerformStockCount")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Also unchecked text; no Y/N rule applies to it in Validate.
    ''' </summary>
    Overridable Property SetCostToLastPurchasePrice() As String
        Get
            Return _setCostToLastPurchasePrice
        End Get
        Set(value As String)
            If (_setCostToLastPurchasePrice Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _setCostToLastPurchasePrice.Equals(value)) OrElse (value Is Nothing AndAlso _setCostToLastPurchasePrice IsNot Nothing) Then
                _setCostToLastPurchasePrice = value
                _items = Nothing
                OnPropertyChanged("SetCostToLastPurchasePrice")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Carried as text; nothing in this class looks it up or compares it with VendorItemCode.
    ''' </summary>
    Overridable Property ReplacedVendorItemCode() As String
        Get
            Return _replacedVendorItemCode
        End Get
        Set(value As String)
            If (_replacedVendorItemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _replacedVendorItemCode.Equals(value)) OrElse (value Is Nothing AndAlso _replacedVendorItemCode IsNot Nothing) Then
                _replacedVendorItemCode = value
                _items = Nothing
                OnPropertyChanged("ReplacedVendorItemCode")
            End If
        End Set
    End Property
    ''' <summary>
    ''' The twelve Boolean flags use the value-type setter pattern. Assigning False on a fresh
    ''' object equals the default, so it raises nothing and leaves the caches alone.
    ''' </summary>
    Overridable Property InsertVendorEntityItem_VendorItemCode() As Boolean
        Get
            Return _insertVendorEntityItem_VendorItemCode
        End Get
        Set(value As Boolean)
            If (CObj(_insertVendorEntityItem_VendorItemCode) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _insertVendorEntityItem_VendorItemCode.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_insertVendorEntityItem_VendorItemCode) IsNot Nothing) Then
                _insertVendorEntityItem_VendorItemCode = value
                _items = Nothing
                OnPropertyChanged("InsertVendorEntityItem_VendorItemCode")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Like every flag, it is written by the dictionary, argument and copy constructors but never
    ''' by the reader constructor.
    ''' </summary>
    Overridable Property UpdateVendorEntityItem_PurchaseUnit() As Boolean
        Get
            Return _updateVendorEntityItem_PurchaseUnit
        End Get
        Set(value As Boolean)
            If (CObj(_updateVendorEntityItem_PurchaseUnit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _updateVendorEntityItem_PurchaseUnit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateVendorEntityItem_PurchaseUnit) IsNot Nothing) Then
                _updateVendorEntityItem_PurchaseUnit = value
                _items = Nothing
                OnPropertyChanged("UpdateVendorEntityItem_PurchaseUnit")
            End If
        End Set
    End Property
    Overridable Property DefaultToReportingUnit_PurchaseUnit() As Boolean
        Get
            Return _defaultToReportingUnit_PurchaseUnit
        End Get
        Set(value As Boolean)
            If (CObj(_defaultToReportingUnit_PurchaseUnit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _defaultToReportingUnit_PurchaseUnit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_defaultToReportingUnit_PurchaseUnit) IsNot Nothing) Then
                _defaultToReportingUnit_PurchaseUnit = value
                _items = Nothing
                OnPropertyChanged("DefaultToReportingUnit_PurchaseUnit")
            End If
        End Set
    End Property
    Overridable Property UpdateFromItem_PurchaseUnit() As Boolean
        Get
            Return _updateFromItem_PurchaseUnit
        End Get
        Set(value As Boolean)
            If (CObj(_updateFromItem_PurchaseUnit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _updateFromItem_PurchaseUnit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateFromItem_PurchaseUnit) IsNot Nothing) Then
                _updateFromItem_PurchaseUnit = value
                _items = Nothing
                OnPropertyChanged("UpdateFromItem_PurchaseUnit")
            End If
        End Set
    End Property
    Overridable Property AddUOMMapping_PurchaseUnit() As Boolean
        Get
            Return _addUOMMapping_PurchaseUnit
        End Get
        Set(value As Boolean)
            If (CObj(_addUOMMapping_PurchaseUnit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _addUOMMapping_PurchaseUnit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_addUOMMapping_PurchaseUnit) IsNot Nothing) Then
                _addUOMMapping_PurchaseUnit = value
                _items = Nothing
                OnPropertyChanged("AddUOMMapping_PurchaseUnit")
            End If
        End Set
    End Property
    Overridable Property UpdateVendorEntityItem_DiscontinueDate() As Boolean
        Get
            Return _updateVendorEntityItem_DiscontinueDate
        End Get
        Set(value As Boolean)
            If (CObj(_updateVendorEntityItem_DiscontinueDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _updateVendorEntityItem_DiscontinueDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateVendorEntityItem_DiscontinueDate) IsNot Nothing) Then
                _updateVendorEntityItem_DiscontinueDate = value
                _items = Nothing
                OnPropertyChanged("UpdateVendorEntityItem_DiscontinueDate")
            End If
        End Set
    End Property
    Overridable Property UpdateVendorEntityItem_PerformStockCount() As Boolean
        Get
            Return _updateVendorEntityItem_PerformStockCount
        End Get
        Set(value As Boolean)
            If (CObj(_updateVendorEntityItem_PerformStockCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _updateVendorEntityItem_PerformStockCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateVendorEntityItem_PerformStockCount) IsNot Nothing) Then
                _updateVendorEntityItem_PerformStockCount = value
                _items = Nothing
                OnPropertyChanged("UpdateVendorEntityItem_PerformStockCount")
            End If
        End Set
    End Property
    Overridable Property UpdateVendorEntityItem_StockTakeInner() As Boolean
        Get
            Return _updateVendorEntityItem_StockTakeInner
        End Get
        Set(value As Boolean)
            If (CObj(_updateVendorEntityItem_StockTakeInner) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _updateVendorEntityItem_StockTakeInner.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateVendorEntityItem_StockTakeInner) IsNot Nothing) Then
                _updateVendorEntityItem_StockTakeInner = value
                _items = Nothing
                OnPropertyChanged("UpdateVendorEntityItem_StockTakeInner")
            End If
        End Set
    End Property
    Overridable Property UpdateVendorEntityItem_SetCostToLastPurchasePrice() As Boolean
        Get
            Return _updateVendorEntityItem_SetCostToLastPurchasePrice
        End Get
        Set(value As Boolean)
            If (CObj(_updateVendorEntityItem_SetCostToLastPurchasePrice) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _updateVendorEntityItem_SetCostToLastPurchasePrice.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateVendorEntityItem_SetCostToLastPurchasePrice) IsNot Nothing) Then
                _updateVendorEntityItem_SetCostToLastPurchasePrice = value
                _items = Nothing
                OnPropertyChanged("UpdateVendorEntityItem_SetCostToLastPurchasePrice")
            End If
        End Set
    End Property
    Overridable Property UpdateVendorEntityItem_ReplacedVendorItemCode() As Boolean
        Get
            Return _updateVendorEntityItem_ReplacedVendorItemCode
        End Get
        Set(value As Boolean)
            If (CObj(_updateVendorEntityItem_ReplacedVendorItemCode) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _updateVendorEntityItem_ReplacedVendorItemCode.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateVendorEntityItem_ReplacedVendorItemCode) IsNot Nothing) Then
                _updateVendorEntityItem_ReplacedVendorItemCode = value
                _items = Nothing
                OnPropertyChanged("UpdateVendorEntityItem_ReplacedVendorItemCode")
            End If
        End Set
    End Property
    Overridable Property UpdateEntityItem_StockTakeInner() As Boolean
        Get
            Return _updateEntityItem_StockTakeInner
        End Get
        Set(value As Boolean)
            If (CObj(_updateEntityItem_StockTakeInner) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _updateEntityItem_StockTakeInner.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateEntityItem_StockTakeInner) IsNot Nothing) Then
                _updateEntityItem_StockTakeInner = value
                _items = Nothing
                OnPropertyChanged("UpdateEntityItem_StockTakeInner")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Last of the flags. It is the final entry in Items and in PropertyInformation, and is absent
    ''' from ReaderPropertyInformation.
    ''' </summary>
    Overridable Property UpdateEntityItem_PurchaseUnit() As Boolean
        Get
            Return _updateEntityItem_PurchaseUnit
        End Get
        Set(value As Boolean)
            If (CObj(_updateEntityItem_PurchaseUnit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _updateEntityItem_PurchaseUnit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateEntityItem_PurchaseUnit) IsNot Nothing) Then
                _updateEntityItem_PurchaseUnit = value
                _items = Nothing
                OnPropertyChanged("UpdateEntityItem_PurchaseUnit")
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Leaves every field at its declared default: strings and ids Nothing, numbers zero, dates at
    ''' the DateTime default and flags False. Unlike the reader and dictionary constructors, this
    ''' leaves VendorPrice at 0, which passes the price check.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Copies each argument straight into its field, in declaration order. No change test, no
    ''' _items reset and no OnPropertyChanged call occurs, so the record starts unvalidated with an
    ''' empty error list and no external validator.
    ''' </summary>
    Public Sub New(vendorCode As String, itemCode As String, vendorItemCode As String, vendorDescription As String, purchaseUnit As String, vendorPrice As System.Decimal, introductionDate As System.DateTime, discontinueDate As System.DateTime, autoUpdateEntityPrice As String, autoUpdateEntityUnit As String, operation As String, vendorID As System.Nullable(Of System.Int64), itemID As System.Nullable(Of System.Int64), purchaseUnitID As System.Nullable(Of System.Int16), inventoryUnit As String, vendorDistributionCenterCode As String, entityDiscontinueDateOverrideEnabled As String, entityDiscontinueDateOverridden As System.Nullable(Of System.Int16), purchaseUnitTranslation As String, billingVendorCode As String, minOrderQty As System.Double, maxOrderQty As System.Double, stockTakeInner As String, stockTakeInnerID As System.Nullable(Of System.Int16), performStockCount As String, setCostToLastPurchasePrice As String, replacedVendorItemCode As String, insertVendorEntityItem_VendorItemCode As Boolean, updateVendorEntityItem_PurchaseUnit As Boolean, defaultToReportingUnit_PurchaseUnit As Boolean, updateFromItem_PurchaseUnit As Boolean, addUOMMapping_PurchaseUnit As Boolean, updateVendorEntityItem_DiscontinueDate As Boolean, updateVendorEntityItem_PerformStockCount As Boolean, updateVendorEntityItem_StockTakeInner As Boolean, updateVendorEntityItem_SetCostToLastPurchasePrice As Boolean, updateVendorEntityItem_ReplacedVendorItemCode As Boolean, updateEntityItem_StockTakeInner As Boolean, updateEntityItem_PurchaseUnit As Boolean)
        MyBase.New()
        _vendorCode = vendorCode
        _itemCode = itemCode
        _vendorItemCode = vendorItemCode
        _vendorDescription = vendorDescription
        _purchaseUnit = purchaseUnit
        _vendorPrice = vendorPrice
        _introductionDate = introductionDate
        _discontinueDate = discontinueDate
        _autoUpdateEntityPrice = autoUpdateEntityPrice
        _autoUpdateEntityUnit = autoUpdateEntityUnit
        _operation = operation
        _vendorID = vendorID
        _itemID = itemID
        _purchaseUnitID = purchaseUnitID
        _inventoryUnit = inventoryUnit
        _vendorDistributionCenterCode = vendorDistributionCenterCode
        _entityDiscontinueDateOverrideEnabled = entityDiscontinueDateOverrideEnabled
        _entityDiscontinueDateOverridden = entityDiscontinueDateOverridden
        _purchaseUnitTranslation = purchaseUnitTranslation
        _billingVendorCode = billingVendorCode
        _minOrderQty = minOrderQty
        _maxOrderQty = maxOrderQty
        _stockTakeInner = stockTakeInner
        _stockTakeInnerID = stockTakeInnerID
        _performStockCount = performStockCount
        _setCostToLastPurchasePrice = setCostToLastPurchasePrice
        _replacedVendorItemCode = replacedVendorItemCode
        _insertVendorEntityItem_VendorItemCode = insertVendorEntityItem_VendorItemCode
        _updateVendorEntityItem_PurchaseUnit = updateVendorEntityItem_PurchaseUnit
        _defaultToReportingUnit_PurchaseUnit = defaultToReportingUnit_PurchaseUnit
        _updateFromItem_PurchaseUnit = updateFromItem_PurchaseUnit
        _addUOMMapping_PurchaseUnit = addUOMMapping_PurchaseUnit
        _updateVendorEntityItem_DiscontinueDate = updateVendorEntityItem_DiscontinueDate
        _updateVendorEntityItem_PerformStockCount = updateVendorEntityItem_PerformStockCount
        _updateVendorEntityItem_StockTakeInner = updateVendorEntityItem_StockTakeInner
        _updateVendorEntityItem_SetCostToLastPurchasePrice = updateVendorEntityItem_SetCostToLastPurchasePrice
        _updateVendorEntityItem_ReplacedVendorItemCode = updateVendorEntityItem_ReplacedVendorItemCode
        _updateEntityItem_StockTakeInner = updateEntityItem_StockTakeInner
        _updateEntityItem_PurchaseUnit = updateEntityItem_PurchaseUnit
    End Sub

    ''' <summary>
    ''' Convenience overload that passes True, so the reader is closed once this record's values
    ''' have been taken.
    ''' </summary>
    Public Sub New(reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Takes the 27 non-flag columns by name through DataHelper.TryGetValueFromReader, where the
    ''' third argument is the fallback handed to the helper. The Boolean flags keep their False
    ''' defaults. No Read call is made here.
    ''' </summary>
    Public Sub New(reader As System.Data.IDataReader, closeAfterRead As Boolean)
        MyBase.New()
        _vendorCode = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorCode", Nothing)
        _itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _vendorItemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorItemCode", Nothing)
        _vendorDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorDescription", Nothing)
        _purchaseUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "PurchaseUnit", Nothing)
        ' The numeric and date fallbacks are Decimal.MinValue, Double.MinValue and
        ' MxConstants.DATETIME_NULL rather than zero. As a result, a record built without a price
        ' fails the non-negative price check.
        _vendorPrice = DataHelper.TryGetValueFromReader(Of System.Decimal)(reader, "VendorPrice", Decimal.MinValue)
        _introductionDate = DataHelper.TryGetValueFromReader(Of System.DateTime)(reader, "IntroductionDate", MxConstants.DATETIME_NULL)
        _discontinueDate = DataHelper.TryGetValueFromReader(Of System.DateTime)(reader, "DiscontinueDate", MxConstants.DATETIME_NULL)
        _autoUpdateEntityPrice = DataHelper.TryGetValueFromReader(Of String)(reader, "AutoUpdateEntityPrice", Nothing)
        _autoUpdateEntityUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "AutoUpdateEntityUnit", Nothing)
        _operation = DataHelper.TryGetValueFromReader(Of String)(reader, "Operation", Nothing)
        _vendorID = DataHelper.TryGetValueFromReader(Of System.Nullable(Of System.Int64))(reader, "VendorID", Nothing)
        _itemID = DataHelper.TryGetValueFromReader(Of System.Nullable(Of System.Int64))(reader, "ItemID", Nothing)
        _purchaseUnitID = DataHelper.TryGetValueFromReader(Of System.Nullable(Of System.Int16))(reader, "PurchaseUnitID", Nothing)
        _inventoryUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryUnit", Nothing)
        _vendorDistributionCenterCode = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorDistributionCenterCode", Nothing)
        _entityDiscontinueDateOverrideEnabled = DataHelper.TryGetValueFromReader(Of String)(reader, "EntityDiscontinueDateOverrideEnabled", Nothing)
        _entityDiscontinueDateOverridden = DataHelper.TryGetValueFromReader(Of System.Nullable(Of System.Int16))(reader, "EntityDiscontinueDateOverridden", Nothing)
        _purchaseUnitTranslation = DataHelper.TryGetValueFromReader(Of String)(reader, "PurchaseUnitTranslation", Nothing)
        _billingVendorCode = DataHelper.TryGetValueFromReader(Of String)(reader, "BillingVendorCode", Nothing)
        _minOrderQty = DataHelper.TryGetValueFromReader(Of System.Double)(reader, "MinOrderQty", Double.MinValue)
        _maxOrderQty = DataHelper.TryGetValueFromReader(Of System.Double)(reader, "MaxOrderQty", Double.MinValue)
        _stockTakeInner = DataHelper.TryGetValueFromReader(Of String)(reader, "StockTakeInner", Nothing)
        _stockTakeInnerID = DataHelper.TryGetValueFromReader(Of System.Nullable(Of System.Int16))(reader, "StockTakeInnerID", Nothing)
        _performStockCount = DataHelper.TryGetValueFromReader(Of String)(reader, "PerformStockCount", Nothing)
        _setCostToLastPurchasePrice = DataHelper.TryGetValueFromReader(Of String)(reader, "SetCostToLastPurchasePrice", Nothing)
        _replacedVendorItemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ReplacedVendorItemCode", Nothing)
        ' With closeAfterRead False, the reader stays open so that the caller can move on and
        ' build the next record. The single-argument overload passes True, after which the reader
        ' can no longer be used for further rows.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Reads all 39 values by key, including the twelve flags. Missing strings fall back to
    ''' String.Empty here instead of the reader's Nothing; Validate treats the two alike, because
    ''' every string check uses IsNullOrEmpty or IsYesNo.
    ''' </summary>
    Public Sub New(dictionary As System.Collections.IDictionary)
        MyBase.New()
        _vendorCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorCode", String.Empty)
        _itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        _vendorItemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorItemCode", String.Empty)
        _vendorDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorDescription", String.Empty)
        _purchaseUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PurchaseUnit", String.Empty)
        _vendorPrice = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "VendorPrice", Decimal.MinValue)
        _introductionDate = DataHelper.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "IntroductionDate", MxConstants.DATETIME_NULL)
        _discontinueDate = DataHelper.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "DiscontinueDate", MxConstants.DATETIME_NULL)
        _autoUpdateEntityPrice = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AutoUpdateEntityPrice", String.Empty)
        _autoUpdateEntityUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AutoUpdateEntityUnit", String.Empty)
        _operation = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Operation", String.Empty)
        _vendorID = DataHelper.TryGetValueFromDictionary(Of System.Nullable(Of System.Int64))(dictionary, "VendorID", Nothing)
        _itemID = DataHelper.TryGetValueFromDictionary(Of System.Nullable(Of System.Int64))(dictionary, "ItemID", Nothing)
        _purchaseUnitID = DataHelper.TryGetValueFromDictionary(Of System.Nullable(Of System.Int16))(dictionary, "PurchaseUnitID", Nothing)
        _inventoryUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", String.Empty)
        _vendorDistributionCenterCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorDistributionCenterCode", String.Empty)
        _entityDiscontinueDateOverrideEnabled = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EntityDiscontinueDateOverrideEnabled", String.Empty)
        _entityDiscontinueDateOverridden = DataHelper.TryGetValueFromDictionary(Of System.Nullable(Of System.Int16))(dictionary, "EntityDiscontinueDateOverridden", Nothing)
        _purchaseUnitTranslation = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PurchaseUnitTranslation", String.Empty)
        _billingVendorCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "BillingVendorCode", String.Empty)
        _minOrderQty = DataHelper.TryGetValueFromDictionary(Of System.Double)(dictionary, "MinOrderQty", Double.MinValue)
        _maxOrderQty = DataHelper.TryGetValueFromDictionary(Of System.Double)(dictionary, "MaxOrderQty", Double.MinValue)
        _stockTakeInner = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StockTakeInner", String.Empty)
        _stockTakeInnerID = DataHelper.TryGetValueFromDictionary(Of System.Nullable(Of System.Int16))(dictionary, "StockTakeInnerID", Nothing)
        _performStockCount = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PerformStockCount", String.Empty)
        _setCostToLastPurchasePrice = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SetCostToLastPurchasePrice", String.Empty)
        _replacedVendorItemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReplacedVendorItemCode", String.Empty)
        ' Flags fall back to False, matching their field defaults. The keys used throughout this
        ' constructor are the same strings that Items writes, one per property.
        _insertVendorEntityItem_VendorItemCode = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "InsertVendorEntityItem_VendorItemCode", False)
        _updateVendorEntityItem_PurchaseUnit = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateVendorEntityItem_PurchaseUnit", False)
        _defaultToReportingUnit_PurchaseUnit = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "DefaultToReportingUnit_PurchaseUnit", False)
        _updateFromItem_PurchaseUnit = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateFromItem_PurchaseUnit", False)
        _addUOMMapping_PurchaseUnit = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "AddUOMMapping_PurchaseUnit", False)
        _updateVendorEntityItem_DiscontinueDate = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateVendorEntityItem_DiscontinueDate", False)
        _updateVendorEntityItem_PerformStockCount = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateVendorEntityItem_PerformStockCount", False)
        _updateVendorEntityItem_StockTakeInner = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateVendorEntityItem_StockTakeInner", False)
        _updateVendorEntityItem_SetCostToLastPurchasePrice = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateVendorEntityItem_SetCostToLastPurchasePrice", False)
        _updateVendorEntityItem_ReplacedVendorItemCode = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateVendorEntityItem_ReplacedVendorItemCode", False)
        _updateEntityItem_StockTakeInner = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateEntityItem_StockTakeInner", False)
        _updateEntityItem_PurchaseUnit = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateEntityItem_PurchaseUnit", False)
    End Sub

    ''' <summary>
    ''' Copies through the public setters, so each value that differs from the fresh defaults raises
    ''' OnPropertyChanged and resets _items. The validator, record number, FieldCountCorrect,
    ''' RecordImported and any validation results are not copied, so the new record starts
    ''' unvalidated.
    ''' </summary>
    Public Sub New(source As VendorItemImport)
        MyBase.New()
        VendorCode = source.VendorCode
        ItemCode = source.ItemCode
        VendorItemCode = source.VendorItemCode
        VendorDescription = source.VendorDescription
        PurchaseUnit = source.PurchaseUnit
        VendorPrice = source.VendorPrice
        IntroductionDate = source.IntroductionDate
        DiscontinueDate = source.DiscontinueDate
        AutoUpdateEntityPrice = source.AutoUpdateEntityPrice
        AutoUpdateEntityUnit = source.AutoUpdateEntityUnit
        Operation = source.Operation
        VendorID = source.VendorID
        ItemID = source.ItemID
        PurchaseUnitID = source.PurchaseUnitID
        InventoryUnit = source.InventoryUnit
        VendorDistributionCenterCode = source.VendorDistributionCenterCode
        EntityDiscontinueDateOverrideEnabled = source.EntityDiscontinueDateOverrideEnabled
        EntityDiscontinueDateOverridden = source.EntityDiscontinueDateOverridden
        PurchaseUnitTranslation = source.PurchaseUnitTranslation
        BillingVendorCode = source.BillingVendorCode
        MinOrderQty = source.MinOrderQty
        MaxOrderQty = source.MaxOrderQty
        StockTakeInner = source.StockTakeInner
        StockTakeInnerID = source.StockTakeInnerID
        PerformStockCount = source.PerformStockCount
        SetCostToLastPurchasePrice = source.SetCostToLastPurchasePrice
        ReplacedVendorItemCode = source.ReplacedVendorItemCode
        InsertVendorEntityItem_VendorItemCode = source.InsertVendorEntityItem_VendorItemCode
        UpdateVendorEntityItem_PurchaseUnit = source.UpdateVendorEntityItem_PurchaseUnit
        DefaultToReportingUnit_PurchaseUnit = source.DefaultToReportingUnit_PurchaseUnit
        UpdateFromItem_PurchaseUnit = source.UpdateFromItem_PurchaseUnit
        AddUOMMapping_PurchaseUnit = source.AddUOMMapping_PurchaseUnit
        UpdateVendorEntityItem_DiscontinueDate = source.UpdateVendorEntityItem_DiscontinueDate
        UpdateVendorEntityItem_PerformStockCount = source.UpdateVendorEntityItem_PerformStockCount
        UpdateVendorEntityItem_StockTakeInner = source.UpdateVendorEntityItem_StockTakeInner
        UpdateVendorEntityItem_SetCostToLastPurchasePrice = source.UpdateVendorEntityItem_SetCostToLastPurchasePrice
        UpdateVendorEntityItem_ReplacedVendorItemCode = source.UpdateVendorEntityItem_ReplacedVendorItemCode
        UpdateEntityItem_StockTakeInner = source.UpdateEntityItem_StockTakeInner
        UpdateEntityItem_PurchaseUnit = source.UpdateEntityItem_PurchaseUnit
    End Sub

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Exposes all 39 values as a name-to-value dictionary whose keys equal the property names. The
    ''' same instance is returned until a setter changes a value; constructors that write fields
    ''' directly need no reset, because the cache starts out as Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built only on demand, from the fields rather than the properties. Nullable ids are
            ' stored boxed, so an id without a value appears in the dictionary as Nothing.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("VendorCode", _vendorCode)
                _items.Add("ItemCode", _itemCode)
                _items.Add("VendorItemCode", _vendorItemCode)
                _items.Add("VendorDescription", _vendorDescription)
                _items.Add("PurchaseUnit", _purchaseUnit)
                _items.Add("VendorPrice", _vendorPrice)
                _items.Add("IntroductionDate", _introductionDate)
                _items.Add("DiscontinueDate", _discontinueDate)
                _items.Add("AutoUpdateEntityPrice", _autoUpdateEntityPrice)
                _items.Add("AutoUpdateEntityUnit", _autoUpdateEntityUnit)
                _items.Add("Operation", _operation)
                _items.Add("VendorID", _vendorID)
                _items.Add("ItemID", _itemID)
                _items.Add("PurchaseUnitID", _purchaseUnitID)
                _items.Add("InventoryUnit", _inventoryUnit)
                _items.Add("VendorDistributionCenterCode", _vendorDistributionCenterCode)
                _items.Add("EntityDiscontinueDateOverrideEnabled", _entityDiscontinueDateOverrideEnabled)
                _items.Add("EntityDiscontinueDateOverridden", _entityDiscontinueDateOverridden)
                _items.Add("PurchaseUnitTranslation", _purchaseUnitTranslation)
                _items.Add("BillingVendorCode", _billingVendorCode)
                _items.Add("MinOrderQty", _minOrderQty)
                _items.Add("MaxOrderQty", _maxOrderQty)
                _items.Add("StockTakeInner", _stockTakeInner)
                _items.Add("StockTakeInnerID", _stockTakeInnerID)
                _items.Add("PerformStockCount", _performStockCount)
                _items.Add("SetCostToLastPurchasePrice", _setCostToLastPurchasePrice)
                _items.Add("ReplacedVendorItemCode", _replacedVendorItemCode)
                _items.Add("InsertVendorEntityItem_VendorItemCode", _insertVendorEntityItem_VendorItemCode)
                _items.Add("UpdateVendorEntityItem_PurchaseUnit", _updateVendorEntityItem_PurchaseUnit)
                _items.Add("DefaultToReportingUnit_PurchaseUnit", _defaultToReportingUnit_PurchaseUnit)
                _items.Add("UpdateFromItem_PurchaseUnit", _updateFromItem_PurchaseUnit)
                _items.Add("AddUOMMapping_PurchaseUnit", _addUOMMapping_PurchaseUnit)
                _items.Add("UpdateVendorEntityItem_DiscontinueDate", _updateVendorEntityItem_DiscontinueDate)
                _items.Add("UpdateVendorEntityItem_PerformStockCount", _updateVendorEntityItem_PerformStockCount)
                _items.Add("UpdateVendorEntityItem_StockTakeInner", _updateVendorEntityItem_StockTakeInner)
                _items.Add("UpdateVendorEntityItem_SetCostToLastPurchasePrice", _updateVendorEntityItem_SetCostToLastPurchasePrice)
                _items.Add("UpdateVendorEntityItem_ReplacedVendorItemCode", _updateVendorEntityItem_ReplacedVendorItemCode)
                _items.Add("UpdateEntityItem_StockTakeInner", _updateEntityItem_StockTakeInner)
                _items.Add("UpdateEntityItem_PurchaseUnit", _updateEntityItem_PurchaseUnit)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Shared instance behind Empty, created on first use and then kept for the life of the
    ''' process.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As VendorItemImport
    Public Shared ReadOnly Property Empty() As VendorItemImport
        Get
            ' The first call builds the instance and every later call returns that same object. It
            ' is therefore shared by all callers, and any property set on it is seen everywhere.
            If _empty Is Nothing Then
                _empty = New VendorItemImport
                With _empty
                    ' Values go through the setters. Strings moving from Nothing to "" and numbers
                    ' moving to MinValue count as changes and raise notifications; the Nothing ids
                    ' and False flags equal their defaults and raise none. With these fallbacks,
                    ' Empty fails every required-field check in Validate, including price and both
                    ' Y/N answers.
                    .VendorCode = String.Empty
                    .ItemCode = String.Empty
                    .VendorItemCode = String.Empty
                    .VendorDescription = String.Empty
                    .PurchaseUnit = String.Empty
                    .VendorPrice = Decimal.MinValue
                    .IntroductionDate = MxConstants.DATETIME_NULL
                    .DiscontinueDate = MxConstants.DATETIME_NULL
                    .AutoUpdateEntityPrice = String.Empty
                    .AutoUpdateEntityUnit = String.Empty
                    .Operation = String.Empty
                    .VendorID = Nothing
                    .ItemID = Nothing
                    .PurchaseUnitID = Nothing
                    .InventoryUnit = String.Empty
                    .VendorDistributionCenterCode = String.Empty
                    .EntityDiscontinueDateOverrideEnabled = String.Empty
                    .EntityDiscontinueDateOverridden = Nothing
                    .PurchaseUnitTranslation = String.Empty
                    .BillingVendorCode = String.Empty
                    .MinOrderQty = Double.MinValue
                    .MaxOrderQty = Double.MinValue
                    .StockTakeInner = String.Empty
                    .StockTakeInnerID = Nothing
                    .PerformStockCount = String.Empty
                    .SetCostToLastPurchasePrice = String.Empty
                    .ReplacedVendorItemCode = String.Empty
                    .InsertVendorEntityItem_VendorItemCode = False
                    .UpdateVendorEntityItem_PurchaseUnit = False
                    .DefaultToReportingUnit_PurchaseUnit = False
                    .UpdateFromItem_PurchaseUnit = False
                    .AddUOMMapping_PurchaseUnit = False
                    .UpdateVendorEntityItem_DiscontinueDate = False
                    .UpdateVendorEntityItem_PerformStockCount = False
                    .UpdateVendorEntityItem_StockTakeInner = False
                    .UpdateVendorEntityItem_SetCostToLastPurchasePrice = False
                    .UpdateVendorEntityItem_ReplacedVendorItemCode = False
                    .UpdateEntityItem_StockTakeInner = False
                    .UpdateEntityItem_PurchaseUnit = False
                End With
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Returns PropertyInfo entries for all 39 public properties, in the same order as the fields,
    ''' the Items keys and the dictionary constructor. GetProperty looks up names exactly as
    ''' written, so renaming a property without updating its string here makes GetProperty return
    ''' Nothing for that entry.
    ''' </summary>
    Public Shared Function PropertyInformation() As Global.RENVATEC.Utilities.PropertyInfoCollection
        Dim retVal As Global.RENVATEC.Utilities.PropertyInfoCollection = New PropertyInfoCollection
        Dim myType As Type = GetType(VendorItemImport)
        retVal.Add(myType.GetProperty("VendorCode"))
        retVal.Add(myType.GetProperty("ItemCode"))
        retVal.Add(myType.GetProperty("VendorItemCode"))
        retVal.Add(myType.GetProperty("VendorDescription"))
        retVal.Add(myType.GetProperty("PurchaseUnit"))
        retVal.Add(myType.GetProperty("VendorPrice"))
        retVal.Add(myType.GetProperty("IntroductionDate"))
        retVal.Add(myType.GetProperty("DiscontinueDate"))
        retVal.Add(myType.GetProperty("AutoUpdateEntityPrice"))
        retVal.Add(myType.GetProperty("AutoUpdateEntityUnit"))
        retVal.Add(myType.GetProperty("Operation"))
        retVal.Add(myType.GetProperty("VendorID"))
        retVal.Add(myType.GetProperty("ItemID"))
        retVal.Add(myType.GetProperty("PurchaseUnitID"))
        retVal.Add(myType.GetProperty("InventoryUnit"))
        retVal.Add(myType.GetProperty("VendorDistributionCenterCode"))
        retVal.Add(myType.GetProperty("EntityDiscontinueDateOverrideEnabled"))
        retVal.Add(myType.GetProperty("EntityDiscontinueDateOverridden"))
        retVal.Add(myType.GetProperty("PurchaseUnitTranslation"))
        retVal.Add(myType.GetProperty("BillingVendorCode"))
        retVal.Add(myType.GetProperty("MinOrderQty"))
        retVal.Add(myType.GetProperty("MaxOrderQty"))
        retVal.Add(myType.GetProperty("StockTakeInner"))
        retVal.Add(myType.GetProperty("StockTakeInnerID"))
        retVal.Add(myType.GetProperty("PerformStockCount"))
        retVal.Add(myType.GetProperty("SetCostToLastPurchasePrice"))
        retVal.Add(myType.GetProperty("ReplacedVendorItemCode"))
        retVal.Add(myType.GetProperty("InsertVendorEntityItem_VendorItemCode"))
        retVal.Add(myType.GetProperty("UpdateVendorEntityItem_PurchaseUnit"))
        retVal.Add(myType.GetProperty("DefaultToReportingUnit_PurchaseUnit"))
        retVal.Add(myType.GetProperty("UpdateFromItem_PurchaseUnit"))
        retVal.Add(myType.GetProperty("AddUOMMapping_PurchaseUnit"))
        retVal.Add(myType.GetProperty("UpdateVendorEntityItem_DiscontinueDate"))
        retVal.Add(myType.GetProperty("UpdateVendorEntityItem_PerformStockCount"))
        retVal.Add(myType.GetProperty("UpdateVendorEntityItem_StockTakeInner"))
        retVal.Add(myType.GetProperty("UpdateVendorEntityItem_SetCostToLastPurchasePrice"))
        retVal.Add(myType.GetProperty("UpdateVendorEntityItem_ReplacedVendorItemCode"))
        retVal.Add(myType.GetProperty("UpdateEntityItem_StockTakeInner"))
        retVal.Add(myType.GetProperty("UpdateEntityItem_PurchaseUnit"))
        Return retVal
    End Function

    ''' <summary>
    ''' Returns the same list without the twelve Boolean flags, which leaves exactly the 27 columns
    ''' the IDataReader constructor reads. Keep the two in step when adding a column.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As Global.RENVATEC.Utilities.PropertyInfoCollection
        Dim retVal As Global.RENVATEC.Utilities.PropertyInfoCollection = New PropertyInfoCollection
        Dim myType As Type = GetType(VendorItemImport)
        retVal.Add(myType.GetProperty("VendorCode"))
        retVal.Add(myType.GetProperty("ItemCode"))
        retVal.Add(myType.GetProperty("VendorItemCode"))
        retVal.Add(myType.GetProperty("VendorDescription"))
        retVal.Add(myType.GetProperty("PurchaseUnit"))
        retVal.Add(myType.GetProperty("VendorPrice"))
        retVal.Add(myType.GetProperty("IntroductionDate"))
        retVal.Add(myType.GetProperty("DiscontinueDate"))
        retVal.Add(myType.GetProperty("AutoUpdateEntityPrice"))
        retVal.Add(myType.GetProperty("AutoUpdateEntityUnit"))
        retVal.Add(myType.GetProperty("Operation"))
        retVal.Add(myType.GetProperty("VendorID"))
        retVal.Add(myType.GetProperty("ItemID"))
        retVal.Add(myType.GetProperty("PurchaseUnitID"))
        retVal.Add(myType.GetProperty("InventoryUnit"))
        retVal.Add(myType.GetProperty("VendorDistributionCenterCode"))
        retVal.Add(myType.GetProperty("EntityDiscontinueDateOverrideEnabled"))
        retVal.Add(myType.GetProperty("EntityDiscontinueDateOverridden"))
        retVal.Add(myType.GetProperty("PurchaseUnitTranslation"))
        retVal.Add(myType.GetProperty("BillingVendorCode"))
        retVal.Add(myType.GetProperty("MinOrderQty"))
        retVal.Add(myType.GetProperty("MaxOrderQty"))
        retVal.Add(myType.GetProperty("StockTakeInner"))
        retVal.Add(myType.GetProperty("StockTakeInnerID"))
        retVal.Add(myType.GetProperty("PerformStockCount"))
        retVal.Add(myType.GetProperty("SetCostToLastPurchasePrice"))
        retVal.Add(myType.GetProperty("ReplacedVendorItemCode"))
        Return retVal
    End Function

#End Region

End Class
