' Holds one imported vendor item record, tied to a store number or a zone, and checks it before
' import. An instance is filled from a data reader, a dictionary, a full argument list or another
' instance. The reader, dictionary and argument-list constructors write fields directly, while the
' copy constructor goes through the setters. Each setter acts only on a real change: it drops the
' cached Items dictionary and calls OnPropertyChanged, and a PropertyChanged event resets the
' validation state. IsValid runs Validate lazily and once, recording one MxEvent per broken rule,
' before deferring to an optional external validator.
Option Explicit On
Option Strict On
Imports System
Imports System.Data
Imports System.Text
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports System.Collections.Generic
Imports System.Reflection

''' ****************************************************************************************************
''' <summary>
''' VendorEntityItemImport
''' </summary>
''' ****************************************************************************************************
<Serializable()> _
Public Class VendorEntityItemImport
    Inherits EntityBase
    Implements IImportable

#Region " Private Code "

    ''' <summary>
    ''' Starts True. Nothing in this class clears it; it is only stored and returned through
    ''' FieldCountCorrect for the import code to set when a source row has the wrong number of
    ''' fields.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True
    ''' <summary>
    ''' Starts False and is only stored and returned through RecordImported; no member here sets it
    ''' during validation.
    ''' </summary>
    Private _recordImported As Boolean = False
    ''' <summary>
    ''' Row position given by the caller through RecordNumber. Every validation message is prefixed
    ''' with it as "Import Record #n", so it should be set before IsValid is first read.
    ''' </summary>
    Private _recordNumber As Integer
    ''' <summary>
    ''' Errors found by Validate, appended in rule order. The list object is created once and
    ''' reused: Validate only adds to it, and only PropertyChangedHandler empties it.
    ''' </summary>
    Private _validationErrors As New MxEventList()
    ''' <summary>
    ''' Optional extra check supplied through ExternalValidator. It is consulted only when every
    ''' built-in rule in Validate has passed.
    ''' </summary>
    Private _validator As IValidator
    ''' <summary>
    ''' Result of the last Validate run. It is meaningful only while _hasBeenValidated is True,
    ''' because Validate sets it to True first and then clears it on each failure.
    ''' </summary>
    Private _isValid As Boolean
    ''' <summary>
    ''' Cache flag for IsValid. Validate sets it at the end and PropertyChangedHandler clears it, so
    ''' validation reruns only after a property has changed through its setter.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False

    ''' <summary>
    ''' Checks every field rule in a fixed order and does not stop at the first failure, so one
    ''' record can collect several errors. For example, a row with no ItemCode and a negative
    ''' VendorPrice gets both messages. The only field writes are the "N" defaults for the three
    ''' flag fields. These go straight to the fields, so they raise no PropertyChanged event and do
    ''' not reset the validation that is under way.
    ''' </summary>
    Private Sub Validate()
        ' Starts optimistic; each failing rule below sets this to False and adds one message.
        _isValid = True
        If String.IsNullOrEmpty(_vendorCode) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing VendorCode", _recordNumber)))
        Else
            ' Reached only when VendorCode is present. The vendor must already be resolved by the
            ' caller; only a missing VendorID fails here, so a VendorID of 0 is accepted, unlike
            ' the store and zone IDs below.
            If _vendorID Is Nothing Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: VendorCode does not exist", _recordNumber)))
            End If
        End If

        ' At least one of Zone and StoreNumber is required. If both are empty, there is a single
        ' combined error and neither lookup is checked.
        If String.IsNullOrEmpty(_zone) AndAlso String.IsNullOrEmpty(_storeNumber) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Zone or Store Number", _recordNumber)))
        Else
            ' When StoreNumber is given, EntityID must be set and nonzero. For example,
            ' StoreNumber "12" with EntityID 0 fails with "Store Number '12' does not exist". This
            ' check runs independently of the Zone check, so a row with both can fail twice.
            If Not String.IsNullOrEmpty(_storeNumber) Then
                If _entityID Is Nothing OrElse _entityID.Value = 0 Then
                    _isValid = False
                    _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Store Number '{1}' does not exist in MX Database", _recordNumber, _storeNumber)))
                End If
            End If
            ' When Zone is given, ZoneID must be set and nonzero, using the same rule as the store
            ' lookup above.
            If Not String.IsNullOrEmpty(_zone) Then
                If _zoneID Is Nothing OrElse _zoneID.Value = 0 Then
                    _isValid = False
                    _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Zone '{1}' does not exist in MX Database", _recordNumber, _zone)))
                End If
            End If
        End If

        If String.IsNullOrEmpty(_itemCode) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing ItemCode", _recordNumber)))
        Else
            ' As with VendorID, only a missing ItemID fails; a value of 0 passes this check.
            If _itemID Is Nothing Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: ItemCode '{1}' does not exist", _recordNumber, _itemCode)))
            End If
        End If

        ' VendorItemCode and VendorDescription are required text with no lookup. Both Nothing and
        ' String.Empty count as missing.
        If String.IsNullOrEmpty(_vendorItemCode) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing VendorItemCode", _recordNumber)))
        End If

        If String.IsNullOrEmpty(_vendorDescription) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing VendorDescription", _recordNumber)))
        End If

        ' Zero passes; only negative prices fail. A row read without a VendorPrice column defaults
        ' to Decimal.MinValue in the reader and dictionary constructors, and that value fails here
        ' with "Invalid VendorPrice".
        If _vendorPrice < 0 Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Invalid VendorPrice", _recordNumber)))
        End If

        ' An empty flag is not an error: it becomes "N". The default is written to the field, so a
        ' cached Items dictionary built earlier still holds the empty value.
        If String.IsNullOrEmpty(_performStockCount) Then
            _performStockCount = "N"
        Else
            ' Accepts exactly "Y", "N" or "A". The comparison is case-sensitive, so "y" or "a " is
            ' rejected.
            If Not IsYesNo(_performStockCount) AndAlso _performStockCount <> "A" Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Invalid PerformStockCount", _recordNumber)))
            End If
        End If

        ' StockTakeInner is optional. Only when it is given must the caller have resolved
        ' StockTakeInnerID, and any value there, including 0, passes.
        If Not String.IsNullOrEmpty(_stockTakeInner) Then
            If _stockTakeInnerID Is Nothing Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: StockTakeInner '{1}' does not exist", _recordNumber, _stockTakeInner)))
            End If
        End If

        ' Unlike PerformStockCount, this flag and OverrideLocalStatus accept only "Y" or "N"; an
        ' empty value defaults to "N".
        If String.IsNullOrEmpty(_setCostToLastPurchasePrice) Then
            _setCostToLastPurchasePrice = "N"
        Else
            If Not IsYesNo(_setCostToLastPurchasePrice) Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Invalid SetCostToLastPurchasePrice", _recordNumber)))
            End If
        End If

        If String.IsNullOrEmpty(_overrideLocalStatus) Then
            _overrideLocalStatus = "N"
        Else
            If Not IsYesNo(_overrideLocalStatus) Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Invalid OverrideLocalStatus", _recordNumber)))
            End If
        End If

        ' The external validator runs only if all built-in rules passed, and its result replaces
        ' _isValid. Any errors it reports are up to that validator; this method adds none for it.
        If _isValid AndAlso _validator IsNot Nothing Then
            _isValid = _validator.Validate(Me)
        End If
        ' Marks the result as current so IsValid does not call Validate again until a property
        ' change clears the flag.
        _hasBeenValidated = True
    End Sub

    ''' <summary>
    ''' Case-sensitive test for the exact strings "Y" and "N". Nothing and lowercase values return
    ''' False.
    ''' </summary>
    Private Function IsYesNo(ByVal value As String) As Boolean
        Dim result As Boolean
        If value = "Y" OrElse value = "N" Then
            result = True
        Else
            result = False
        End If
        Return result
    End Function

#End Region

#Region " IValidatable "

    ''' <summary>
    ''' Lazy entry point for validation. The first read runs Validate and later reads return the
    ''' cached result until a PropertyChanged event resets it. Set RecordNumber and
    ''' ExternalValidator before the first read, because changing either one does not rerun
    ''' Validate.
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
    ''' Assigning a validator does not clear _hasBeenValidated. If IsValid was already read, the new
    ''' validator is used only after some data property changes.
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
    ''' Returns the live list, not a copy. Reading it does not trigger Validate, so it is empty
    ''' until IsValid has been read.
    ''' </summary>
    Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    ''' <summary>
    ''' Runs on each PropertyChanged event of this instance. It clears the cached result and the
    ''' stored errors together, so the next IsValid read rebuilds both from scratch and Validate
    ''' never appends to stale messages.
    ''' </summary>
    Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PropertyChanged
        _hasBeenValidated = False
        _validationErrors.Clear()
    End Sub

#End Region

#Region " IImportable "

    ''' <summary>
    ''' Only stored and returned here; Validate does not look at it.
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
    ''' Always returns Nothing for this record type, whatever IDs have been resolved.
    ''' </summary>
    Public Function GetEntityID() As System.Nullable(Of Long) Implements IImportable.GetEntityID
        Return Nothing
    End Function

    ''' <summary>
    ''' Built from VendorCode only, so rows from the same vendor share the same identifier. A
    ''' Nothing VendorCode is formatted as an empty string after the label.
    ''' </summary>
    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            Dim sb As New StringBuilder()
            sb.Append((String.Format("Vender Code: {0}", VendorCode)))
            Return sb.ToString()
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

    ''' <summary>
    ''' Used only to number validation messages; changing it does not raise PropertyChanged or reset
    ''' earlier messages.
    ''' </summary>
    Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal value As Integer)
            _recordNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Each read returns a new, empty dictionary, and assigned values are discarded, so no
    ''' translations are kept for this record. It is also excluded from XML serialization.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property Translations() As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
        Get
            Return New Dictionary(Of String, String)
        End Get
        Set(ByVal value As Dictionary(Of String, String))
        End Set
    End Property

#End Region

#Region " Private _propValues "

    ''' <summary>
    ''' Backing fields for the public data properties. They are hidden from the debugger view, so
    ''' inspect these values through the properties.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorCode As String

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _zone As String

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeNumber As String

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorItemCode As String

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorDescription As String

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseUnit As String

    ''' <summary>
    ''' Set to Decimal.MinValue when the reader or dictionary supplies no value, and by Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorPrice As Decimal

    ''' <summary>
    ''' Holds the raw import text. Validate may rewrite an empty value to "N" in place.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _performStockCount As String

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockTakeInner As String

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _setCostToLastPurchasePrice As String

    ''' <summary>
    ''' Order quantities have no rule in Validate. Missing values default to Double.MinValue in the
    ''' reader and dictionary constructors.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _minOrderQty As Double

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _maxOrderQty As Double

    ''' <summary>
    ''' Missing dates default to MxConstants.DATETIME_NULL in the reader, dictionary and Empty
    ''' paths. Validate does not check them.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _introductionDate As Date

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _discontinueDate As Date

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _overrideLocalStatus As String

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _discontinueDateOverrideEnabled As String

    ''' <summary>
    ''' Missing values default to Int16.MinValue when read from a reader or dictionary.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _discontinueDateOverridden As Int16

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _restrictedOrder As Boolean

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _operation As String

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _replacedVendorItemCode As String

    ''' <summary>
    ''' Resolved database IDs that the caller must fill in before validation. Validate treats
    ''' Nothing as an unknown code; for EntityID and ZoneID it also treats 0 as unknown.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorID As System.Nullable(Of Long)

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As System.Nullable(Of Long)

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _zoneID As System.Nullable(Of Int32)

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As System.Nullable(Of Long)

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseUnitID As System.Nullable(Of Int16)

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockTakeInnerID As System.Nullable(Of Int16)

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnit As String

    ''' <summary>
    ''' The four update flags are carried through to Items and the copy constructor, but Validate
    ''' does not read them.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateEntityItemPerformStockCount As Boolean

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateEntityItemPurchaseUnit As Boolean

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateEntityItemStockTakeInner As Boolean

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateEntityItemReportingUnitForFirstVendorEntityItem As Boolean

    ''' <summary>
    ''' Lazily built snapshot of every data field for the Items property. Each setter sets it to
    ''' Nothing on a real change so the next read rebuilds it.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#End Region

#Region "Public Properties"

    'Key Properties (Read/Write)
    Public Overridable Property VendorCode() As String
        Get
            Return _vendorCode
        End Get
        Set(ByVal value As String)
            ' Three cases count as a change: Nothing to a value, a value to a different value, and
            ' a value to Nothing. String.Equals is ordinal and case-sensitive, so "abc" to "ABC"
            ' is a change, while assigning the same text again is a no-op with no event and no
            ' cache reset.
            If _vendorCode Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _vendorCode.Equals(value) OrElse value Is Nothing AndAlso _vendorCode IsNot Nothing Then
                _vendorCode = value
                'Clear out the dictionary of object properties.
                _items = Nothing
                OnPropertyChanged("VendorCode")
            End If
        End Set
    End Property

    Public Overridable Property Zone() As String
        Get
            Return _zone
        End Get
        Set(ByVal value As String)
            ' Zone and StoreNumber together decide which lookups Validate checks. Changing either
            ' one does not clear ZoneID or EntityID; those must be reassigned by the caller.
            If _zone Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _zone.Equals(value) OrElse value Is Nothing AndAlso _zone IsNot Nothing Then
                _zone = value
                'Clear out the dictionary of object properties.
                _items = Nothing
                OnPropertyChanged("Zone")
            End If
        End Set
    End Property

    Public Overridable Property StoreNumber() As String
        Get
            Return _storeNumber
        End Get
        Set(ByVal value As String)
            If _storeNumber Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _storeNumber.Equals(value) OrElse value Is Nothing AndAlso _storeNumber IsNot Nothing Then
                _storeNumber = value
                'Clear out the dictionary of object properties.
                _items = Nothing
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property

    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            ' Changing ItemCode leaves ItemID as it was, so a stale ItemID would still satisfy
            ' Validate unless the caller updates it.
            If _itemCode Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _itemCode.Equals(value) OrElse value Is Nothing AndAlso _itemCode IsNot Nothing Then
                _itemCode = value
                'Clear out the dictionary of object properties.
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    Public Overridable Property VendorItemCode() As String
        Get
            Return _vendorItemCode
        End Get
        Set(ByVal value As String)
            If _vendorItemCode Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _vendorItemCode.Equals(value) OrElse value Is Nothing AndAlso _vendorItemCode IsNot Nothing Then
                _vendorItemCode = value
                'Clear out the dictionary of object properties.
                _items = Nothing
                OnPropertyChanged("VendorItemCode")
            End If
        End Set
    End Property


    Public Overridable Property VendorDescription() As String
        Get
            Return _vendorDescription
        End Get
        Set(ByVal value As String)
            If _vendorDescription Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _vendorDescription.Equals(value) OrElse value Is Nothing AndAlso _vendorDescription IsNot Nothing Then
                _vendorDescription = value
                'Clear out the dictionary of object properties.
                _items = Nothing
                OnPropertyChanged("VendorDescription")
            End If
        End Set
    End Property

    Public Overridable Property PurchaseUnit() As String
        Get
            Return _purchaseUnit
        End Get
        Set(ByVal value As String)
            If _purchaseUnit Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _purchaseUnit.Equals(value) OrElse value Is Nothing AndAlso _purchaseUnit IsNot Nothing Then
                _purchaseUnit = value
                'Clear out the dictionary of object properties.
                _items = Nothing
                OnPropertyChanged("PurchaseUnit")
            End If
        End Set
    End Property


    Public Overridable Property VendorPrice() As Decimal
        Get
            Return _vendorPrice
        End Get
        Set(ByVal value As Decimal)
            ' Boxing a Decimal never gives Nothing, so the Nothing checks here are always false
            ' and the test reduces to Not _vendorPrice.Equals(value). An equal price assigned
            ' again raises no event.
            If CObj(_vendorPrice) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not _vendorPrice.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_vendorPrice) IsNot Nothing Then
                _vendorPrice = value
                'Clear out the dictionary of object properties.
                _items = Nothing
                OnPropertyChanged("VendorPrice")
            End If
        End Set
    End Property

    Public Overridable Property PerformStockCount() As String
        Get
            Return _performStockCount
        End Get
        Set(ByVal value As String)
            ' Follows the same string change test. A later setter change after Validate has
            ' written "N" is still detected, because the field already holds "N".
            If _performStockCount Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _performStockCount.Equals(value) OrElse value Is Nothing AndAlso _performStockCount IsNot Nothing Then
                _performStockCount = value
                'Clear out the dictionary of object properties.
                _items = Nothing
                OnPropertyChanged("PerformStockCount")
            End If
        End Set
    End Property

    Public Overridable Property StockTakeInner() As String
        Get
            Return _stockTakeInner
        End Get
        Set(ByVal value As String)
            If _stockTakeInner Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _stockTakeInner.Equals(value) OrElse value Is Nothing AndAlso _stockTakeInner IsNot Nothing Then
                _stockTakeInner = value
                'Clear out the dictionary of object properties.
                _items = Nothing
                OnPropertyChanged("StockTakeInner")
            End If
        End Set
    End Property

    Public Overridable Property SetCostToLastPurchasePrice() As String
        Get
            Return _setCostToLastPurchasePrice
        End Get
        Set(ByVal value As String)
            If _setCostToLastPurchasePrice Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _setCostToLastPurchasePrice.Equals(value) OrElse value Is Nothing AndAlso _setCostToLastPurchasePrice IsNot Nothing Then
                _setCostToLastPurchasePrice = value
                'Clear out the dictionary of object properties.
                _items = Nothing
                OnPropertyChanged("SetCostToLastPurchasePrice")
            End If
        End Set
    End Property


    Public Overridable Property MinOrderQty() As Double
        Get
            Return _minOrderQty
        End Get
        Set(ByVal value As Double)
            ' Like the other value-type setters, this reduces to an Equals test. Double.Equals
            ' treats NaN as equal to NaN, so assigning NaN twice raises only one event.
            If CObj(_minOrderQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not _minOrderQty.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_minOrderQty) IsNot Nothing Then
                _minOrderQty = value
                'Clear out the dictionary of object properties.
                _items = Nothing
                OnPropertyChanged("MinOrderQty")
            End If
        End Set
    End Property

    Public Overridable Property MaxOrderQty() As Double
        Get
            Return _maxOrderQty
        End Get
        Set(ByVal value As Double)
            If CObj(_maxOrderQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not _maxOrderQty.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_maxOrderQty) IsNot Nothing Then
                _maxOrderQty = value
                'Clear out the dictionary of object properties.
                _items = Nothing
                OnPropertyChanged("MaxOrderQty")
            End If
        End Set
    End Property

    Public Overridable Property IntroductionDate() As Date
        Get
            Return _introductionDate
        End Get
        Set(ByVal value As Date)
            ' Date.Equals compares ticks only, so two dates with the same ticks but different Kind
            ' count as unchanged.
            If CObj(_introductionDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not _introductionDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_introductionDate) IsNot Nothing Then
                _introductionDate = value
                'Clear out the dictionary of object properties.
                _items = Nothing
                OnPropertyChanged("IntroductionDate")
            End If
        End Set
    End Property

    Public Overridable Property DiscontinueDate() As Date
        Get
            Return _discontinueDate
        End Get
        Set(ByVal value As Date)
            If CObj(_discontinueDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not _discontinueDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_discontinueDate) IsNot Nothing Then
                _discontinueDate = value
                'Clear out the dictionary of object properties.
                _items = Nothing
                OnPropertyChanged("DiscontinueDate")
            End If
        End Set
    End Property

    Public Overridable Property OverrideLocalStatus() As String
        Get
            Return _overrideLocalStatus
        End Get
        Set(ByVal value As String)
            If _overrideLocalStatus Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _overrideLocalStatus.Equals(value) OrElse value Is Nothing AndAlso _overrideLocalStatus IsNot Nothing Then
                _overrideLocalStatus = value
                'Clear out the dictionary of object properties.
                _items = Nothing
                OnPropertyChanged("OverrideLocalStatus")
            End If
        End Set
    End Property

    Public Overridable Property DiscontinueDateOverrideEnabled() As String
        Get
            Return _discontinueDateOverrideEnabled
        End Get
        Set(ByVal value As String)
            If _discontinueDateOverrideEnabled Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _discontinueDateOverrideEnabled.Equals(value) OrElse value Is Nothing AndAlso _discontinueDateOverrideEnabled IsNot Nothing Then
                _discontinueDateOverrideEnabled = value
                'Clear out the dictionary of object properties.
                _items = Nothing
                OnPropertyChanged("DiscontinueDateOverrideEnabled")
            End If
        End Set
    End Property

    Public Overridable Property DiscontinueDateOverridden() As Int16
        Get
            Return _discontinueDateOverridden
        End Get
        Set(ByVal value As Int16)
            ' Same Equals-only change test as the other value-type setters; for example, 0 to 0
            ' raises no event.
            If CObj(_discontinueDateOverridden) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not _discontinueDateOverridden.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_discontinueDateOverridden) IsNot Nothing Then
                _discontinueDateOverridden = value
                'Clear out the dictionary of object properties.
                _items = Nothing
                OnPropertyChanged("DiscontinueDateOverridden")
            End If
        End Set
    End Property


    Public Overridable Property RestrictedOrder() As Boolean
        Get
            Return _restrictedOrder
        End Get
        Set(ByVal value As Boolean)
            ' A Boolean setter fires only when the value flips, for example False to True.
            If CObj(_restrictedOrder) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not _restrictedOrder.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_restrictedOrder) IsNot Nothing Then
                _restrictedOrder = value
                'Clear out the dictionary of object properties.
                _items = Nothing
                OnPropertyChanged("RestrictedOrder")
            End If
        End Set
    End Property

    Public Overridable Property Operation() As String
        Get
            Return _operation
        End Get
        Set(ByVal value As String)
            If _operation Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _operation.Equals(value) OrElse value Is Nothing AndAlso _operation IsNot Nothing Then
                _operation = value
                'Clear out the dictionary of object properties.
                _items = Nothing
                OnPropertyChanged("Operation")
            End If
        End Set
    End Property

    Public Overridable Property ReplacedVendorItemCode() As String
        Get
            Return _replacedVendorItemCode
        End Get
        Set(ByVal value As String)
            If _replacedVendorItemCode Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _replacedVendorItemCode.Equals(value) OrElse value Is Nothing AndAlso _replacedVendorItemCode IsNot Nothing Then
                _replacedVendorItemCode = value
                'Clear out the dictionary of object properties.
                _items = Nothing
                OnPropertyChanged("ReplacedVendorItemCode")
            End If
        End Set
    End Property

    'Derived Properties (Read/Write)
    Public Overridable Property VendorID() As Long?
        Get
            Return _vendorID
        End Get
        Set(ByVal value As Long?)
            ' Covers the nullable cases: Nothing to a value assigns, a value to a different
            ' value or to Nothing assigns, and Nothing to Nothing is a no-op. Equals on the
            ' boxed Long? is false for Nothing, so clearing an ID is seen as a change.
            If Not _vendorID.HasValue AndAlso value.HasValue OrElse _vendorID.HasValue AndAlso Not _vendorID.Value.Equals(value) Then
                _vendorID = value
                _items = Nothing
                OnPropertyChanged("VendorID")
            End If
        End Set
    End Property

    Public Overridable Property EntityID() As Long?
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long?)
            ' Follows the nullable rule described on VendorID. Note that Validate rejects an
            ' EntityID of 0 as well as Nothing, so setting 0 passes this setter but not
            ' validation.
            If Not _entityID.HasValue AndAlso value.HasValue OrElse _entityID.HasValue AndAlso Not _entityID.Value.Equals(value) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property ZoneID() As Integer?
        Get
            Return _zoneID
        End Get
        Set(ByVal value As Integer?)
            ' ZoneID uses the same nullable change rule. Validate treats 0 here the same as
            ' Nothing when Zone is given.
            If Not _zoneID.HasValue AndAlso value.HasValue OrElse _zoneID.HasValue AndAlso Not _zoneID.Value.Equals(value) Then
                _zoneID = value
                _items = Nothing
                OnPropertyChanged("ZoneID")
            End If
        End Set
    End Property

    Public Overridable Property ItemID() As Long?
        Get
            Return _itemID
        End Get
        Set(ByVal value As Long?)
            If Not _itemID.HasValue AndAlso value.HasValue OrElse _itemID.HasValue AndAlso Not _itemID.Value.Equals(value) Then
                _itemID = value
                _items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property

    Public Overridable Property PurchaseUnitID() As Int16?
        Get
            Return _purchaseUnitID
        End Get
        Set(ByVal value As Int16?)
            If Not _purchaseUnitID.HasValue AndAlso value.HasValue OrElse _purchaseUnitID.HasValue AndAlso Not _purchaseUnitID.Value.Equals(value) Then
                _purchaseUnitID = value
                _items = Nothing
                OnPropertyChanged("PurchaseUnitID")
            End If
        End Set
    End Property

    Public Overridable Property StockTakeInnerID() As Int16?
        Get
            Return _stockTakeInnerID
        End Get
        Set(ByVal value As Int16?)
            If Not _stockTakeInnerID.HasValue AndAlso value.HasValue OrElse _stockTakeInnerID.HasValue AndAlso Not _stockTakeInnerID.Value.Equals(value) Then
                _stockTakeInnerID = value
                _items = Nothing
                OnPropertyChanged("StockTakeInnerID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Although listed among the derived values, InventoryUnit uses the string-setter rule.
    ''' </summary>
    Public Overridable Property InventoryUnit() As String
        Get
            Return _inventoryUnit
        End Get
        Set(ByVal value As String)
            ' Not checked by Validate; it only flows into Items and the copy constructor.
            If _inventoryUnit Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _inventoryUnit.Equals(value) OrElse value Is Nothing AndAlso _inventoryUnit IsNot Nothing Then
                _inventoryUnit = value
                'Clear out the dictionary of object properties.
                _items = Nothing
                OnPropertyChanged("InventoryUnit")
            End If
        End Set
    End Property


    Public Overridable Property UpdateEntityItemPerformStockCount() As Boolean
        Get
            Return _updateEntityItemPerformStockCount
        End Get
        Set(ByVal value As Boolean)
            ' The update flags follow the Boolean setter pattern and are carried as data only.
            If CObj(_updateEntityItemPerformStockCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not _updateEntityItemPerformStockCount.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_updateEntityItemPerformStockCount) IsNot Nothing Then
                _updateEntityItemPerformStockCount = value
                'Clear out the dictionary of object properties.
                _items = Nothing
                OnPropertyChanged("UpdateEntityItemPerformStockCount")
            End If
        End Set
    End Property

    Public Overridable Property UpdateEntityItemPurchaseUnit() As Boolean
        Get
            Return _updateEntityItemPurchaseUnit
        End Get
        Set(ByVal value As Boolean)
            If CObj(_updateEntityItemPurchaseUnit) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not _updateEntityItemPurchaseUnit.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_updateEntityItemPurchaseUnit) IsNot Nothing Then
                _updateEntityItemPurchaseUnit = value
                'Clear out the dictionary of object properties.
                _items = Nothing
                OnPropertyChanged("UpdateEntityItemPurchaseUnit")
            End If
        End Set
    End Property

    Public Overridable Property UpdateEntityItemStockTakeInner() As Boolean
        Get
            Return _updateEntityItemStockTakeInner
        End Get
        Set(ByVal value As Boolean)
            If CObj(_updateEntityItemStockTakeInner) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not _updateEntityItemStockTakeInner.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_updateEntityItemStockTakeInner) IsNot Nothing Then
                _updateEntityItemStockTakeInner = value
                'Clear out the dictionary of object properties.
                _items = Nothing
                OnPropertyChanged("UpdateEntityItemStockTakeInner")
            End If
        End Set
    End Property

    Public Overridable Property UpdateEntityItemReportingUnitForFirstVendorEntityItem() As Boolean
        Get
            Return _updateEntityItemReportingUnitForFirstVendorEntityItem
        End Get
        Set(ByVal value As Boolean)
            If CObj(_updateEntityItemReportingUnitForFirstVendorEntityItem) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not _updateEntityItemReportingUnitForFirstVendorEntityItem.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_updateEntityItemReportingUnitForFirstVendorEntityItem) IsNot Nothing Then
                _updateEntityItemReportingUnitForFirstVendorEntityItem = value
                'Clear out the dictionary of object properties.
                _items = Nothing
                OnPropertyChanged("UpdateEntityItemReportingUnitForFirstVendorEntityItem")
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Leaves every field at its type default. Strings are Nothing, numbers are 0 and IDs have no
    ''' value, which differs from the MinValue and DATETIME_NULL defaults used by the reader,
    ''' dictionary and Empty paths.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Writes each argument straight to its field, so no PropertyChanged event is raised and no
    ''' validation state is reset. The Items cache starts empty and is built on first read.
    ''' </summary>
    Public Sub New(ByVal vendorCode As String, ByVal zone As String, ByVal storeNumber As String, ByVal itemCode As String, ByVal vendorItemCode As String, ByVal vendorDescription As String, ByVal purchaseUnit As String, ByVal vendorPrice As Decimal, ByVal performStockCount As String, ByVal stockTakeInner As String, ByVal setCostToLastPurchasePrice As String, ByVal minOrderQty As Double, ByVal maxOrderQty As Double, ByVal introductionDate As Date, ByVal discontinueDate As Date, ByVal overrideLocalStatus As String, ByVal discontinueDateOverrideEnabled As String, ByVal discontinueDateOverridden As Int16, ByVal restrictedOrder As Boolean, ByVal operation As String, ByVal replacedVendorItemCode As String, ByVal vendorID As System.Nullable(Of Long), ByVal entityID As System.Nullable(Of Long), ByVal zoneID As System.Nullable(Of Int32), ByVal itemID As System.Nullable(Of Long), ByVal purchaseUnitID As System.Nullable(Of Int16), ByVal stockTakeInnerID As System.Nullable(Of Int16), ByVal inventoryUnit As String, ByVal updateEntityItemPerformStockCount As Boolean, ByVal updateEntityItemPurchaseUnit As Boolean, ByVal updateEntityItemStockTakeInner As Boolean, ByVal updateEntityItemReportingUnitForFirstVendorEntityItem As Boolean)
        _vendorCode = vendorCode
        _zone = zone
        _storeNumber = storeNumber
        _itemCode = itemCode
        _vendorItemCode = vendorItemCode
        _vendorDescription = vendorDescription
        _purchaseUnit = purchaseUnit
        _vendorPrice = vendorPrice
        _performStockCount = performStockCount
        _stockTakeInner = stockTakeInner
        _setCostToLastPurchasePrice = setCostToLastPurchasePrice
        _minOrderQty = minOrderQty
        _maxOrderQty = maxOrderQty
        _introductionDate = introductionDate
        _discontinueDate = discontinueDate
        _overrideLocalStatus = overrideLocalStatus
        _discontinueDateOverrideEnabled = discontinueDateOverrideEnabled
        _discontinueDateOverridden = discontinueDateOverridden
        _restrictedOrder = restrictedOrder
        _operation = operation
        _replacedVendorItemCode = replacedVendorItemCode
        _vendorID = vendorID
        _entityID = entityID
        _zoneID = zoneID
        _itemID = itemID
        _purchaseUnitID = purchaseUnitID
        _stockTakeInnerID = stockTakeInnerID
        _inventoryUnit = inventoryUnit
        _updateEntityItemPerformStockCount = updateEntityItemPerformStockCount
        _updateEntityItemPurchaseUnit = updateEntityItemPurchaseUnit
        _updateEntityItemStockTakeInner = updateEntityItemStockTakeInner
        _updateEntityItemReportingUnitForFirstVendorEntityItem = updateEntityItemReportingUnitForFirstVendorEntityItem
    End Sub

    ''' <summary>
    ''' This overload always closes the reader after reading the current row. Use the two-argument
    ''' form to keep reading further rows from the same reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the current row; the caller must have advanced the reader before calling. Fields
    ''' are assigned directly, so construction raises no events.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Missing or null text columns become Nothing. Validate's IsNullOrEmpty checks treat that
        ' the same as the String.Empty default used by the dictionary constructor.
        _vendorCode = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorCode", Nothing)
        _zone = DataHelper.TryGetValueFromReader(Of String)(reader, "Zone", Nothing)
        _storeNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
        _itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _vendorItemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorItemCode", Nothing)
        _vendorDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorDescription", Nothing)
        _purchaseUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "PurchaseUnit", Nothing)
        ' Value-type columns fall back to sentinel minimums rather than 0. Only VendorPrice is
        ' affected by this in Validate, where the sentinel fails the negative check.
        _vendorPrice = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "VendorPrice", Decimal.MinValue)
        _performStockCount = DataHelper.TryGetValueFromReader(Of String)(reader, "PerformStockCount", Nothing)
        _stockTakeInner = DataHelper.TryGetValueFromReader(Of String)(reader, "StockTakeInner", Nothing)
        _setCostToLastPurchasePrice = DataHelper.TryGetValueFromReader(Of String)(reader, "SetCostToLastPurchasePrice", Nothing)
        _minOrderQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "MinOrderQty", Double.MinValue)
        _maxOrderQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "MaxOrderQty", Double.MinValue)
        _introductionDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "IntroductionDate", MxConstants.DATETIME_NULL)
        _discontinueDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "DiscontinueDate", MxConstants.DATETIME_NULL)
        _overrideLocalStatus = DataHelper.TryGetValueFromReader(Of String)(reader, "OverrideLocalStatus", Nothing)
        _discontinueDateOverrideEnabled = DataHelper.TryGetValueFromReader(Of String)(reader, "DiscontinueDateOverrideEnabled", Nothing)
        _discontinueDateOverridden = DataHelper.TryGetValueFromReader(Of Int16)(reader, "DiscontinueDateOverridden", Int16.MinValue)
        _restrictedOrder = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "RestrictedOrder", False)
        _operation = DataHelper.TryGetValueFromReader(Of String)(reader, "Operation", Nothing)
        _replacedVendorItemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ReplacedVendorItemCode", Nothing)
        ' Absent ID columns stay Nothing, which Validate reports as a missing lookup whenever the
        ' matching code is present.
        _vendorID = DataHelper.TryGetValueFromReader(Of Long?)(reader, "VendorID", Nothing)
        _entityID = DataHelper.TryGetValueFromReader(Of Long?)(reader, "EntityID", Nothing)
        _zoneID = DataHelper.TryGetValueFromReader(Of Int32?)(reader, "ZoneID", Nothing)
        _itemID = DataHelper.TryGetValueFromReader(Of Long?)(reader, "ItemID", Nothing)
        _purchaseUnitID = DataHelper.TryGetValueFromReader(Of Int16?)(reader, "PurchaseUnitID", Nothing)
        _stockTakeInnerID = DataHelper.TryGetValueFromReader(Of Int16?)(reader, "StockTakeInnerID", Nothing)
        _inventoryUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryUnit", Nothing)
        _updateEntityItemPerformStockCount = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "UpdateEntityItemPerformStockCount", False)
        _updateEntityItemPurchaseUnit = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "UpdateEntityItemPurchaseUnit", False)
        _updateEntityItemStockTakeInner = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "UpdateEntityItemStockTakeInner", False)
        _updateEntityItemReportingUnitForFirstVendorEntityItem = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "UpdateEntityItemReportingUnitForFirstVendorEntityItem", False)

        ' Runs after every field is read, so the reader can be closed here without losing any of
        ' the row's values.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Mirrors the reader constructor, except that missing text keys become String.Empty instead of
    ''' Nothing. It raises no events and does not close or change the dictionary.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        _vendorCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorCode", String.Empty)
        _zone = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Zone", String.Empty)
        _storeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
        _itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        _vendorItemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorItemCode", String.Empty)
        _vendorDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorDescription", String.Empty)
        _purchaseUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PurchaseUnit", String.Empty)
        _vendorPrice = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "VendorPrice", Decimal.MinValue)
        _performStockCount = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PerformStockCount", String.Empty)
        _stockTakeInner = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StockTakeInner", String.Empty)
        _setCostToLastPurchasePrice = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SetCostToLastPurchasePrice", String.Empty)
        _minOrderQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MinOrderQty", Double.MinValue)
        _maxOrderQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MaxOrderQty", Double.MinValue)
        _introductionDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "IntroductionDate", MxConstants.DATETIME_NULL)
        _discontinueDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "DiscontinueDate", MxConstants.DATETIME_NULL)
        _overrideLocalStatus = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "OverrideLocalStatus", String.Empty)
        _discontinueDateOverrideEnabled = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DiscontinueDateOverrideEnabled", String.Empty)
        _discontinueDateOverridden = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "DiscontinueDateOverridden", Int16.MinValue)
        _restrictedOrder = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "RestrictedOrder", False)
        _operation = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Operation", String.Empty)
        _replacedVendorItemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReplacedVendorItemCode", String.Empty)
        _vendorID = DataHelper.TryGetValueFromDictionary(Of Long?)(dictionary, "VendorID", Nothing)
        _entityID = DataHelper.TryGetValueFromDictionary(Of Long?)(dictionary, "EntityID", Nothing)
        _zoneID = DataHelper.TryGetValueFromDictionary(Of Int32?)(dictionary, "ZoneID", Nothing)
        _itemID = DataHelper.TryGetValueFromDictionary(Of Long?)(dictionary, "ItemID", Nothing)
        _purchaseUnitID = DataHelper.TryGetValueFromDictionary(Of Int16?)(dictionary, "PurchaseUnitID", Nothing)
        _stockTakeInnerID = DataHelper.TryGetValueFromDictionary(Of Int16?)(dictionary, "StockTakeInnerID", Nothing)
        _inventoryUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", String.Empty)
        _updateEntityItemPerformStockCount = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateEntityItemPerformStockCount", False)
        _updateEntityItemPurchaseUnit = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateEntityItemPurchaseUnit", False)
        _updateEntityItemStockTakeInner = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateEntityItemStockTakeInner", False)
        _updateEntityItemReportingUnitForFirstVendorEntityItem = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateEntityItemReportingUnitForFirstVendorEntityItem", False)
    End Sub

    ''' <summary>
    ''' Copies through the public setters, so each property that differs from this new instance's
    ''' defaults raises PropertyChanged. Properties equal to those defaults, such as Nothing IDs or
    ''' False flags, are skipped. RecordNumber, ExternalValidator, FieldCountCorrect, RecordImported
    ''' and any validation results are not copied and start fresh.
    ''' </summary>
    Public Sub New(ByVal source As VendorEntityItemImport)
        Me.VendorCode = source.VendorCode
        Me.Zone = source.Zone
        Me.StoreNumber = source.StoreNumber
        Me.ItemCode = source.ItemCode
        Me.VendorItemCode = source.VendorItemCode
        Me.VendorDescription = source.VendorDescription
        Me.PurchaseUnit = source.PurchaseUnit
        Me.VendorPrice = source.VendorPrice
        Me.PerformStockCount = source.PerformStockCount
        Me.StockTakeInner = source.StockTakeInner
        Me.SetCostToLastPurchasePrice = source.SetCostToLastPurchasePrice
        Me.MinOrderQty = source.MinOrderQty
        Me.MaxOrderQty = source.MaxOrderQty
        Me.IntroductionDate = source.IntroductionDate
        Me.DiscontinueDate = source.DiscontinueDate
        Me.OverrideLocalStatus = source.OverrideLocalStatus
        Me.DiscontinueDateOverrideEnabled = source.DiscontinueDateOverrideEnabled
        Me.DiscontinueDateOverridden = source.DiscontinueDateOverridden
        Me.RestrictedOrder = source.RestrictedOrder
        Me.Operation = source.Operation
        Me.ReplacedVendorItemCode = source.ReplacedVendorItemCode
        ' Nullable IDs copy with their HasValue state. A source value of Nothing leaves this
        ' instance's ID unset without raising an event.
        Me.VendorID = source.VendorID
        Me.EntityID = source.EntityID
        Me.ZoneID = source.ZoneID
        Me.ItemID = source.ItemID
        Me.PurchaseUnitID = source.PurchaseUnitID
        Me.StockTakeInnerID = source.StockTakeInnerID
        Me.InventoryUnit = source.InventoryUnit
        Me.UpdateEntityItemPerformStockCount = source.UpdateEntityItemPerformStockCount
        Me.UpdateEntityItemPurchaseUnit = source.UpdateEntityItemPurchaseUnit
        Me.UpdateEntityItemStockTakeInner = source.UpdateEntityItemStockTakeInner
        Me.UpdateEntityItemReportingUnitForFirstVendorEntityItem = source.UpdateEntityItemReportingUnitForFirstVendorEntityItem
    End Sub


    ''' -------------------------------------------------------------------
    ''' <summary>
    ''' Pools the public proeprites of this object in a dictionary 
    ''' object.
    ''' </summary>
    ''' -------------------------------------------------------------------
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is built on first read and reused until a setter sets _items to
            ' Nothing. Direct field writes, such as the "N" defaults in Validate, do not
            ' rebuild it.
            If _items Is Nothing Then
                ' Keys match the public property names, and every value reads a backing field.
                ' Value types are boxed into the dictionary as a snapshot, so later field writes
                ' are not seen until a setter drops the cache.
                _items = New Dictionary(Of String, Object)
                _items.Add("VendorCode", Me._vendorCode)
                _items.Add("Zone", Me._zone)
                _items.Add("StoreNumber", Me._storeNumber)
                _items.Add("ItemCode", Me._itemCode)
                _items.Add("VendorItemCode", Me._vendorItemCode)
                _items.Add("VendorDescription", Me._vendorDescription)
                _items.Add("PurchaseUnit", Me._purchaseUnit)
                _items.Add("VendorPrice", Me._vendorPrice)
                _items.Add("PerformStockCount", Me._performStockCount)
                _items.Add("StockTakeInner", Me._stockTakeInner)
                _items.Add("SetCostToLastPurchasePrice", Me._setCostToLastPurchasePrice)
                _items.Add("MinOrderQty", Me._minOrderQty)
                _items.Add("MaxOrderQty", Me._maxOrderQty)
                _items.Add("IntroductionDate", Me._introductionDate)
                _items.Add("DiscontinueDate", Me._discontinueDate)
                _items.Add("OverrideLocalStatus", Me._overrideLocalStatus)
                _items.Add("DiscontinueDateOverrideEnabled", Me._discontinueDateOverrideEnabled)
                _items.Add("DiscontinueDateOverridden", Me._discontinueDateOverridden)
                _items.Add("RestrictedOrder", Me._restrictedOrder)
                _items.Add("Operation", Me._operation)
                _items.Add("ReplacedVendorItemCode", Me._replacedVendorItemCode)
                ' Nullable IDs are boxed as they stand, so an unset ID is stored as Nothing and a
                ' set ID as its underlying number.
                _items.Add("VendorID", Me._vendorID)
                _items.Add("EntityID", Me._entityID)
                _items.Add("ZoneID", Me._zoneID)
                _items.Add("ItemID", Me._itemID)
                _items.Add("PurchaseUnitID", Me._purchaseUnitID)
                _items.Add("StockTakeInnerID", Me._stockTakeInnerID)
                _items.Add("InventoryUnit", Me._inventoryUnit)
                _items.Add("UpdateEntityItemPerformStockCount", Me._updateEntityItemPerformStockCount)
                _items.Add("UpdateEntityItemPurchaseUnit", Me._updateEntityItemPurchaseUnit)
                _items.Add("UpdateEntityItemStockTakeInner", Me._updateEntityItemStockTakeInner)
                _items.Add("UpdateEntityItemReportingUnitForFirstVendorEntityItem", Me._updateEntityItemReportingUnitForFirstVendorEntityItem)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Single shared instance returned by Empty, built on first access.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As VendorEntityItemImport
    Public Shared ReadOnly Property Empty() As VendorEntityItemImport
        Get
            ' Every call after the first returns the same object, so a change made through one
            ' caller is seen by all callers of Empty.
            If _empty Is Nothing Then
                _empty = New VendorEntityItemImport()
                With _empty
                    ' Fills through the setters, using the same sentinel values as the dictionary
                    ' constructor: String.Empty text, MinValue numbers and
                    ' MxConstants.DATETIME_NULL dates.
                    .VendorCode = String.Empty
                    .Zone = String.Empty
                    .StoreNumber = String.Empty
                    .ItemCode = String.Empty
                    .VendorItemCode = String.Empty
                    .VendorDescription = String.Empty
                    .PurchaseUnit = String.Empty
                    .VendorPrice = Decimal.MinValue
                    .PerformStockCount = String.Empty
                    .StockTakeInner = String.Empty
                    .SetCostToLastPurchasePrice = String.Empty
                    .MinOrderQty = Double.MinValue
                    .MaxOrderQty = Double.MinValue
                    .IntroductionDate = MxConstants.DATETIME_NULL
                    .DiscontinueDate = MxConstants.DATETIME_NULL
                    .OverrideLocalStatus = String.Empty
                    .DiscontinueDateOverrideEnabled = String.Empty
                    .DiscontinueDateOverridden = Int16.MinValue
                    .RestrictedOrder = False
                    .Operation = String.Empty
                    .ReplacedVendorItemCode = String.Empty
                    ' On a fresh instance these IDs are already Nothing, so these assignments
                    ' match the current value and raise no event.
                    .VendorID = Nothing
                    .EntityID = Nothing
                    .ZoneID = Nothing
                    .ItemID = Nothing
                    .PurchaseUnitID = Nothing
                    .StockTakeInnerID = Nothing
                    .InventoryUnit = String.Empty
                    .UpdateEntityItemPerformStockCount = False
                    .UpdateEntityItemPurchaseUnit = False
                    .UpdateEntityItemStockTakeInner = False
                    .UpdateEntityItemReportingUnitForFirstVendorEntityItem = False
                End With
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on each call, in the same order as the Items keys. Type.GetProperty
    ''' returns Nothing for a name that matches no public property, so renaming a property without
    ''' updating its string here adds Nothing to the list.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propInfo As New PropertyInfoCollection()
        Dim objType As Type = GetType(VendorEntityItemImport)
        propInfo.Add(objType.GetProperty("VendorCode"))
        propInfo.Add(objType.GetProperty("Zone"))
        propInfo.Add(objType.GetProperty("StoreNumber"))
        propInfo.Add(objType.GetProperty("ItemCode"))
        propInfo.Add(objType.GetProperty("VendorItemCode"))
        propInfo.Add(objType.GetProperty("VendorDescription"))
        propInfo.Add(objType.GetProperty("PurchaseUnit"))
        propInfo.Add(objType.GetProperty("VendorPrice"))
        propInfo.Add(objType.GetProperty("PerformStockCount"))
        propInfo.Add(objType.GetProperty("StockTakeInner"))
        propInfo.Add(objType.GetProperty("SetCostToLastPurchasePrice"))
        propInfo.Add(objType.GetProperty("MinOrderQty"))
        propInfo.Add(objType.GetProperty("MaxOrderQty"))
        propInfo.Add(objType.GetProperty("IntroductionDate"))
        propInfo.Add(objType.GetProperty("DiscontinueDate"))
        propInfo.Add(objType.GetProperty("OverrideLocalStatus"))
        propInfo.Add(objType.GetProperty("DiscontinueDateOverrideEnabled"))
        propInfo.Add(objType.GetProperty("DiscontinueDateOverridden"))
        propInfo.Add(objType.GetProperty("RestrictedOrder"))
        propInfo.Add(objType.GetProperty("Operation"))
        propInfo.Add(objType.GetProperty("ReplacedVendorItemCode"))
        propInfo.Add(objType.GetProperty("VendorID"))
        propInfo.Add(objType.GetProperty("EntityID"))
        propInfo.Add(objType.GetProperty("ZoneID"))
        propInfo.Add(objType.GetProperty("ItemID"))
        propInfo.Add(objType.GetProperty("PurchaseUnitID"))
        propInfo.Add(objType.GetProperty("StockTakeInnerID"))
        propInfo.Add(objType.GetProperty("InventoryUnit"))
        propInfo.Add(objType.GetProperty("UpdateEntityItemPerformStockCount"))
        propInfo.Add(objType.GetProperty("UpdateEntityItemPurchaseUnit"))
        propInfo.Add(objType.GetProperty("UpdateEntityItemStockTakeInner"))
        propInfo.Add(objType.GetProperty("UpdateEntityItemReportingUnitForFirstVendorEntityItem"))
        Return propInfo
    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation, so the reader path and the general path share
    ''' one property set and order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
