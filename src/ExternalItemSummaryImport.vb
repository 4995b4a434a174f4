' Holds one imported item-summary row (store, business day, item identifiers, quantity, usage,
' variance and cost figures) and lets callers check it through the IImportable members. An
' instance is filled in one of four ways: from a data reader, from a dictionary, from explicit
' values or from another instance. Property setters drop the cached Items snapshot and raise
' change notifications; the constructors that assign fields directly do neither. IsValid runs
' Validate once, on its first read, which records errors in ValidationErrors and then defers to an
' optional ExternalValidator only if the built-in checks pass. Items and PropertyInformation
' expose the same 27 data properties in the same order for generic consumers.
Imports System.Reflection
Imports System.Text
Imports Brinofen.BusinessObjects.Interfaces
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Utility

''' <summary>
''' Serializable covers every instance field here, including the validation state, the validator
''' reference and the Items cache, because none is marked NonSerialized.
''' </summary>
<Serializable()> _
Public Class ExternalItemSummaryImport
    Inherits EntityBase
    Implements IImportable

    ''' <summary>
    ''' Meaningful only once _hasBeenValidated is True; before the first IsValid read it holds the
    ''' Boolean default False.
    ''' </summary>
    Private _isValid As Boolean
    ''' <summary>
    ''' Created once per instance and never cleared by this class, so errors from the single
    ''' Validate run stay in it for the life of the record.
    ''' </summary>
    Private _validationErrors As MxEventList = New MxEventList()
    Private _validator As IValidator
    ''' <summary>
    ''' Set only at the end of Validate and never reset here, so after the first IsValid read, later
    ''' property changes do not re-run the checks and IsValid keeps its first answer.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False
    ''' <summary>
    ''' Used only in the validation messages; no constructor sets it, so it reads 0 unless the
    ''' caller assigns it before IsValid is first read.
    ''' </summary>
    Private _recordNumber As Int32
    ''' <summary>
    ''' Stored for callers through RecordImported; nothing in this class reads it.
    ''' </summary>
    Private _recordImported As Boolean = False
    ''' <summary>
    ''' Starts True and is only changed from outside; nothing in this class reads it.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True

    ''' <summary>
    ''' XmlIgnore keeps this member out of XML serialization, which matters because it is not backed
    ''' by a field.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property Translations() As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
        Get
            ' Each read creates a new empty dictionary, so entries a caller adds are lost and two
            ' reads never return the same object; the setter discards its value.
            Return New Dictionary(Of String, String)()
        End Get
        Set(ByVal value As Dictionary(Of String, String))
            'Not Needed
        End Set
    End Property

    Public Property RecordNumber() As Int32 Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal Value As Int32)
            _recordNumber = Value
        End Set
    End Property

    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            ' Builds a one-line label for messages, e.g. ItemName "Fries", EntityID 12,
            ' ExternalLinkID 40 gives "Item Name: Fries | Business Day: <date> | EntityID: 12 |
            ' External ID: 40 | " with a trailing separator. A Nothing ItemName prints as empty
            ' text, and an EntityID left at Int64.MinValue prints as -9223372036854775808.
            Dim strFull = New StringBuilder
            strFull.Append(String.Format("Item Name: {0} | ", ItemName))
            strFull.Append(String.Format("Business Day: {0} | ", BusinessDay))
            strFull.Append(String.Format("EntityID: {0} | ", EntityID))
            strFull.Append(String.Format("External ID: {0} | ", ExternalLinkID))
            Return strFull.ToString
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
            ' Validation is lazy: the first read runs Validate, and every later read returns the
            ' stored result without checking again.
            If _hasBeenValidated = False Then
                Me.Validate()
            End If
            Return _isValid
        End Get
    End Property

    Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
        Get
            ' Returns the live list rather than a copy; it stays empty until IsValid has been
            ' read, since only Validate adds to it.
            Return _validationErrors
        End Get
    End Property

    ''' <summary>
    ''' Provides a nullable entityID for the import
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetEntityID() As System.Nullable(Of Int64) Implements IImportable.GetEntityID
        ' Zero and every negative value, including the Int64.MinValue used as the unset marker,
        ' map to Nothing; for example 0 gives Nothing and 42 gives 42.
        If Me.EntityID > 0 Then
            Return Me.EntityID
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Basic Validation shared amongst different imports
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Validate()
        ' Starts valid, and each failed check clears the flag and adds its own error; the checks
        ' do not stop at the first failure, so a record missing its name, link id and business day
        ' gets three errors.
        _isValid = True

        ' IsNullOrEmpty treats the Nothing set by the reader constructor and the String.Empty set
        ' by the dictionary constructor the same way.
        If String.IsNullOrEmpty(ItemName) = True Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Sales Item Group", RecordNumber)))
        End If

        ' Either a positive EntityID or a non-empty StoreNumber is enough. For example, EntityID
        ' Int64.MinValue with StoreNumber "0042" passes, but EntityID 0 with StoreNumber Nothing
        ' fails.
        If EntityID <= 0 AndAlso String.IsNullOrEmpty(StoreNumber) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: No EntityID or Store Number for Item:({1})", RecordNumber, ItemName)))
        End If

        ' Zero, any negative value and the Int32.MinValue unset marker all fail this check.
        If ExternalLinkID <= 0 Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: External Link ID for Item:({1})", RecordNumber, ItemName)))
        End If

        ' A non-positive ItemID fails, and the message quotes both the name and the link id so the
        ' row can be traced.
        If ItemID <= 0 Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Failed to get Item ID for Item:({1}) External Link ID:({2})", RecordNumber, ItemName, ExternalLinkID)))
        End If

        ' Only the exact DateTime.MinValue counts as missing; any other date, however early,
        ' passes this check.
        If BusinessDay = DateTime.MinValue Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Business Day for Item:({1})", RecordNumber, ItemName)))
        End If

        ' The external validator is consulted only when all five built-in checks pass, and its
        ' Boolean result replaces _isValid. When it returns False, Validate adds no entry itself,
        ' so IsValid can be False while ValidationErrors is empty unless the validator records
        ' something.
        If _isValid = True _
        AndAlso Not _validator Is Nothing Then
            _isValid = _validator.Validate(Me)
        End If

        ' The flag is set only after the external validator returns, so that validator must not
        ' read IsValid on this same record, which would start Validate again.
        _hasBeenValidated = True

    End Sub

    ''' <summary>
    ''' The backing fields are hidden from debugger variable windows by this attribute, so their
    ''' values are inspected through the properties.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _externalItemSummaryID As System.Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As System.Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _storeNumber As System.String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _businessDay As System.DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemID As System.Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemType As System.String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _departmentName As System.String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _className As System.String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _stockCode As System.String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemName As System.String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _unitType As System.String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _externalLinkID As System.Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _beginQuantity As System.Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _receivedQuantity As System.Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferQuantity As System.Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _wasteQuantity As System.Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _endQuantity As System.Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _actualUsage As System.Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _theoreticalUsage As System.Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _varianceQuantity As System.Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _varianceCost As System.Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _variancePercentage As System.Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _percentageOfSales As System.Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _actualCost As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _importCacheKeyExtras As System.String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _importMapSourceID As System.Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _importEntityID As System.Int64

    Public Overridable Property ExternalItemSummaryID() As System.Int32
        Get
            Return _externalItemSummaryID
        End Get
        Set(value As System.Int32)
            ' Every setter follows this pattern: it clears the Items cache on every assignment,
            ' even an unchanged value, and raises OnPropertyChanged only when the new value
            ' differs.
            _items = Nothing
            If _externalItemSummaryID <> value Then
                _externalItemSummaryID = value
                OnPropertyChanged("ExternalItemSummaryID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' EntityID is read by GetEntityID, by the entity check in Validate and by RecordIdentifier; a
    ''' change after IsValid has been read does not alter the stored result.
    ''' </summary>
    Public Overridable Property EntityID() As System.Int64
        Get
            Return _entityID
        End Get
        Set(value As System.Int64)
            _items = Nothing
            If _entityID <> value Then
                _entityID = value
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property StoreNumber() As System.String
        Get
            Return _storeNumber
        End Get
        Set(value As System.String)
            _items = Nothing
            ' VB string comparison treats Nothing and "" as equal, so assigning "" over Nothing,
            ' or the reverse, keeps the old field value and raises no change event.
            If _storeNumber <> value Then
                _storeNumber = value
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Validate tests this value against DateTime.MinValue, and RecordIdentifier prints it.
    ''' </summary>
    Public Overridable Property BusinessDay() As System.DateTime
        Get
            Return _businessDay
        End Get
        Set(value As System.DateTime)
            _items = Nothing
            If _businessDay <> value Then
                _businessDay = value
                OnPropertyChanged("BusinessDay")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This value must be positive to pass validation.
    ''' </summary>
    Public Overridable Property ItemID() As System.Int64
        Get
            Return _itemID
        End Get
        Set(value As System.Int64)
            _items = Nothing
            If _itemID <> value Then
                _itemID = value
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property

    Public Overridable Property ItemType() As System.String
        Get
            Return _itemType
        End Get
        Set(value As System.String)
            _items = Nothing
            If _itemType <> value Then
                _itemType = value
                OnPropertyChanged("ItemType")
            End If
        End Set
    End Property

    Public Overridable Property DepartmentName() As System.String
        Get
            Return _departmentName
        End Get
        Set(value As System.String)
            _items = Nothing
            If _departmentName <> value Then
                _departmentName = value
                OnPropertyChanged("DepartmentName")
            End If
        End Set
    End Property

    Public Overridable Property ClassName() As System.String
        Get
            Return _className
        End Get
        Set(value As System.String)
            _items = Nothing
            If _className <> value Then
                _className = value
                OnPropertyChanged("ClassName")
            End If
        End Set
    End Property

    Public Overridable Property StockCode() As System.String
        Get
            Return _stockCode
        End Get
        Set(value As System.String)
            _items = Nothing
            If _stockCode <> value Then
                _stockCode = value
                OnPropertyChanged("StockCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This value is required by Validate and is quoted in every other validation message, where a
    ''' Nothing value prints as empty parentheses.
    ''' </summary>
    Public Overridable Property ItemName() As System.String
        Get
            Return _itemName
        End Get
        Set(value As System.String)
            _items = Nothing
            If _itemName <> value Then
                _itemName = value
                OnPropertyChanged("ItemName")
            End If
        End Set
    End Property

    Public Overridable Property UnitType() As System.String
        Get
            Return _unitType
        End Get
        Set(value As System.String)
            _items = Nothing
            If _unitType <> value Then
                _unitType = value
                OnPropertyChanged("UnitType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is an Int32, unlike the Int64 EntityID and ItemID, so its unset marker from the reader
    ''' and dictionary constructors is Int32.MinValue; it must be positive to validate.
    ''' </summary>
    Public Overridable Property ExternalLinkID() As System.Int32
        Get
            Return _externalLinkID
        End Get
        Set(value As System.Int32)
            _items = Nothing
            If _externalLinkID <> value Then
                _externalLinkID = value
                OnPropertyChanged("ExternalLinkID")
            End If
        End Set
    End Property

    Public Overridable Property BeginQuantity() As System.Double
        Get
            Return _beginQuantity
        End Get
        Set(value As System.Double)
            _items = Nothing
            ' For Double properties, NaN <> NaN is True, so assigning NaN raises a change event
            ' every time, even when the field already holds NaN.
            If _beginQuantity <> value Then
                _beginQuantity = value
                OnPropertyChanged("BeginQuantity")
            End If
        End Set
    End Property

    Public Overridable Property ReceivedQuantity() As System.Double
        Get
            Return _receivedQuantity
        End Get
        Set(value As System.Double)
            _items = Nothing
            If _receivedQuantity <> value Then
                _receivedQuantity = value
                OnPropertyChanged("ReceivedQuantity")
            End If
        End Set
    End Property

    Public Overridable Property TransferQuantity() As System.Double
        Get
            Return _transferQuantity
        End Get
        Set(value As System.Double)
            _items = Nothing
            If _transferQuantity <> value Then
                _transferQuantity = value
                OnPropertyChanged("TransferQuantity")
            End If
        End Set
    End Property

    Public Overridable Property WasteQuantity() As System.Double
        Get
            Return _wasteQuantity
        End Get
        Set(value As System.Double)
            _items = Nothing
            If _wasteQuantity <> value Then
                _wasteQuantity = value
                OnPropertyChanged("WasteQuantity")
            End If
        End Set
    End Property

    Public Overridable Property EndQuantity() As System.Double
        Get
            Return _endQuantity
        End Get
        Set(value As System.Double)
            _items = Nothing
            If _endQuantity <> value Then
                _endQuantity = value
                OnPropertyChanged("EndQuantity")
            End If
        End Set
    End Property

    Public Overridable Property ActualUsage() As System.Double
        Get
            Return _actualUsage
        End Get
        Set(value As System.Double)
            _items = Nothing
            If _actualUsage <> value Then
                _actualUsage = value
                OnPropertyChanged("ActualUsage")
            End If
        End Set
    End Property

    Public Overridable Property TheoreticalUsage() As System.Double
        Get
            Return _theoreticalUsage
        End Get
        Set(value As System.Double)
            _items = Nothing
            If _theoreticalUsage <> value Then
                _theoreticalUsage = value
                OnPropertyChanged("TheoreticalUsage")
            End If
        End Set
    End Property

    Public Overridable Property VarianceQuantity() As System.Double
        Get
            Return _varianceQuantity
        End Get
        Set(value As System.Double)
            _items = Nothing
            If _varianceQuantity <> value Then
                _varianceQuantity = value
                OnPropertyChanged("VarianceQuantity")
            End If
        End Set
    End Property

    Public Overridable Property VarianceCost() As System.Double
        Get
            Return _varianceCost
        End Get
        Set(value As System.Double)
            _items = Nothing
            If _varianceCost <> value Then
                _varianceCost = value
                OnPropertyChanged("VarianceCost")
            End If
        End Set
    End Property

    Public Overridable Property VariancePercentage() As System.Double
        Get
            Return _variancePercentage
        End Get
        Set(value As System.Double)
            _items = Nothing
            If _variancePercentage <> value Then
                _variancePercentage = value
                OnPropertyChanged("VariancePercentage")
            End If
        End Set
    End Property

    Public Overridable Property PercentageOfSales() As System.Double
        Get
            Return _percentageOfSales
        End Get
        Set(value As System.Double)
            _items = Nothing
            If _percentageOfSales <> value Then
                _percentageOfSales = value
                OnPropertyChanged("PercentageOfSales")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ActualCost is the only Decimal figure; the other amounts are Double, so comparisons and
    ''' defaults use Decimal.MinValue here.
    ''' </summary>
    Public Overridable Property ActualCost() As System.Decimal
        Get
            Return _actualCost
        End Get
        Set(value As System.Decimal)
            _items = Nothing
            If _actualCost <> value Then
                _actualCost = value
                OnPropertyChanged("ActualCost")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The three import properties below are stored, cached and reflected like the rest, but
    ''' nothing in this class reads them.
    ''' </summary>
    Public Overridable Property ImportCacheKeyExtras() As System.String
        Get
            Return _importCacheKeyExtras
        End Get
        Set(value As System.String)
            _items = Nothing
            If _importCacheKeyExtras <> value Then
                _importCacheKeyExtras = value
                OnPropertyChanged("ImportCacheKeyExtras")
            End If
        End Set
    End Property

    Public Overridable Property ImportMapSourceID() As System.Int64
        Get
            Return _importMapSourceID
        End Get
        Set(value As System.Int64)
            _items = Nothing
            If _importMapSourceID <> value Then
                _importMapSourceID = value
                OnPropertyChanged("ImportMapSourceID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This value is separate from EntityID; GetEntityID and Validate look only at EntityID.
    ''' </summary>
    Public Overridable Property ImportEntityID() As System.Int64
        Get
            Return _importEntityID
        End Get
        Set(value As System.Int64)
            _items = Nothing
            If _importEntityID <> value Then
                _importEntityID = value
                OnPropertyChanged("ImportEntityID")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Leaves numbers at 0, strings at Nothing and the date at DateTime.MinValue rather than the
    ''' MinValue markers used elsewhere. An instance left like this fails all five built-in checks,
    ''' and GetEntityID returns Nothing.
    ''' </summary>
    Public Sub New()

    End Sub


    Public Sub New( _
    ByVal externalItemSummaryID As System.Int32, _
    ByVal entityID As System.Int64, _
    ByVal storeNumber As System.String, _
    ByVal businessDay As System.DateTime, _
    ByVal itemID As System.Int64, _
    ByVal itemType As System.String, _
    ByVal departmentName As System.String, _
    ByVal className As System.String, _
    ByVal stockCode As System.String, _
    ByVal itemName As System.String, _
    ByVal unitType As System.String, _
    ByVal externalLinkID As System.Int32, _
    ByVal beginQuantity As System.Double, _
    ByVal receivedQuantity As System.Double, _
    ByVal transferQuantity As System.Double, _
    ByVal wasteQuantity As System.Double, _
    ByVal endQuantity As System.Double, _
    ByVal actualUsage As System.Double, _
    ByVal theoreticalUsage As System.Double, _
    ByVal varianceQuantity As System.Double, _
    ByVal varianceCost As System.Double, _
    ByVal variancePercentage As System.Double, _
    ByVal percentageOfSales As System.Double, _
    ByVal actualCost As System.Decimal, _
    ByVal importCacheKeyExtras As System.String, _
    ByVal importMapSourceID As System.Int64, _
    ByVal importEntityID As System.Int64 _
    )
        ' Fields are assigned directly, bypassing the setters, so no change events fire; _items is
        ' still Nothing, so the first Items read reflects these values.
        _externalItemSummaryID = externalItemSummaryID
        _entityID = entityID
        _storeNumber = storeNumber
        _businessDay = businessDay
        _itemID = itemID
        _itemType = itemType
        _departmentName = departmentName
        _className = className
        _stockCode = stockCode
        _itemName = itemName
        _unitType = unitType
        _externalLinkID = externalLinkID
        _beginQuantity = beginQuantity
        _receivedQuantity = receivedQuantity
        _transferQuantity = transferQuantity
        _wasteQuantity = wasteQuantity
        _endQuantity = endQuantity
        _actualUsage = actualUsage
        _theoreticalUsage = theoreticalUsage
        _varianceQuantity = varianceQuantity
        _varianceCost = varianceCost
        _variancePercentage = variancePercentage
        _percentageOfSales = percentageOfSales
        _actualCost = actualCost
        _importCacheKeyExtras = importCacheKeyExtras
        _importMapSourceID = importMapSourceID
        _importEntityID = importEntityID
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Reads each column by name, passing a per-type default: MinValue for numbers,
        ' DATETIME_NULL for the day and Nothing for strings. This constructor does not call Read,
        ' so the caller must position the reader on the row first.
        _externalItemSummaryID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.Int32)(reader, "ExternalItemSummaryID", Int32.MinValue)
        _entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.Int64)(reader, "EntityID", Int64.MinValue)
        _storeNumber = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.String)(reader, "StoreNumber", Nothing)
        _businessDay = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.DateTime)(reader, "BusinessDay", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _itemID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.Int64)(reader, "ItemID", Int64.MinValue)
        _itemType = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.String)(reader, "ItemType", Nothing)
        _departmentName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.String)(reader, "DepartmentName", Nothing)
        _className = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.String)(reader, "ClassName", Nothing)
        _stockCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.String)(reader, "StockCode", Nothing)
        _itemName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.String)(reader, "ItemName", Nothing)
        _unitType = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.String)(reader, "UnitType", Nothing)
        _externalLinkID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.Int32)(reader, "ExternalLinkID", Int32.MinValue)
        _beginQuantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.Double)(reader, "BeginQuantity", Double.MinValue)
        _receivedQuantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.Double)(reader, "ReceivedQuantity", Double.MinValue)
        _transferQuantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.Double)(reader, "TransferQuantity", Double.MinValue)
        _wasteQuantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.Double)(reader, "WasteQuantity", Double.MinValue)
        _endQuantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.Double)(reader, "EndQuantity", Double.MinValue)
        _actualUsage = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.Double)(reader, "ActualUsage", Double.MinValue)
        _theoreticalUsage = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.Double)(reader, "TheoreticalUsage", Double.MinValue)
        _varianceQuantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.Double)(reader, "VarianceQuantity", Double.MinValue)
        _varianceCost = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.Double)(reader, "VarianceCost", Double.MinValue)
        _variancePercentage = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.Double)(reader, "VariancePercentage", Double.MinValue)
        _percentageOfSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.Double)(reader, "PercentageOfSales", Double.MinValue)
        _actualCost = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.Decimal)(reader, "ActualCost", Decimal.MinValue)
        _importCacheKeyExtras = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.String)(reader, "ImportCacheKeyExtras", Nothing)
        _importMapSourceID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.Int64)(reader, "ImportMapSourceID", Int64.MinValue)
        _importEntityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.Int64)(reader, "ImportEntityID", Int64.MinValue)
        ' By default the reader is closed after this one row; pass False to keep it open and read
        ' further rows into more instances.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        ' Reads the same keys as the reader constructor, but its string defaults are String.Empty
        ' instead of Nothing; Validate uses IsNullOrEmpty, so both defaults validate the same way.
        _externalItemSummaryID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.Int32)(dictionary, "ExternalItemSummaryID", Int32.MinValue)
        _entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.Int64)(dictionary, "EntityID", Int64.MinValue)
        _storeNumber = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.String)(dictionary, "StoreNumber", String.Empty)
        _businessDay = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "BusinessDay", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _itemID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.Int64)(dictionary, "ItemID", Int64.MinValue)
        _itemType = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.String)(dictionary, "ItemType", String.Empty)
        _departmentName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.String)(dictionary, "DepartmentName", String.Empty)
        _className = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.String)(dictionary, "ClassName", String.Empty)
        _stockCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.String)(dictionary, "StockCode", String.Empty)
        _itemName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.String)(dictionary, "ItemName", String.Empty)
        _unitType = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.String)(dictionary, "UnitType", String.Empty)
        _externalLinkID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.Int32)(dictionary, "ExternalLinkID", Int32.MinValue)
        _beginQuantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.Double)(dictionary, "BeginQuantity", Double.MinValue)
        _receivedQuantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.Double)(dictionary, "ReceivedQuantity", Double.MinValue)
        _transferQuantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.Double)(dictionary, "TransferQuantity", Double.MinValue)
        _wasteQuantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.Double)(dictionary, "WasteQuantity", Double.MinValue)
        _endQuantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.Double)(dictionary, "EndQuantity", Double.MinValue)
        _actualUsage = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.Double)(dictionary, "ActualUsage", Double.MinValue)
        _theoreticalUsage = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.Double)(dictionary, "TheoreticalUsage", Double.MinValue)
        _varianceQuantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.Double)(dictionary, "VarianceQuantity", Double.MinValue)
        _varianceCost = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.Double)(dictionary, "VarianceCost", Double.MinValue)
        _variancePercentage = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.Double)(dictionary, "VariancePercentage", Double.MinValue)
        _percentageOfSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.Double)(dictionary, "PercentageOfSales", Double.MinValue)
        _actualCost = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "ActualCost", Decimal.MinValue)
        _importCacheKeyExtras = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.String)(dictionary, "ImportCacheKeyExtras", String.Empty)
        _importMapSourceID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.Int64)(dictionary, "ImportMapSourceID", Int64.MinValue)
        _importEntityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.Int64)(dictionary, "ImportEntityID", Int64.MinValue)
    End Sub

    Public Sub New(ByVal source As ExternalItemSummaryImport)
        ' Copies values through the property setters, so each value that differs from the new
        ' instance's zero or Nothing default raises a change event; RecordNumber, the flags, the
        ' validator and the validation state are not copied, and a Nothing source throws
        ' NullReferenceException.
        ExternalItemSummaryID = source.ExternalItemSummaryID
        EntityID = source.EntityID
        StoreNumber = source.StoreNumber
        BusinessDay = source.BusinessDay
        ItemID = source.ItemID
        ItemType = source.ItemType
        DepartmentName = source.DepartmentName
        ClassName = source.ClassName
        StockCode = source.StockCode
        ItemName = source.ItemName
        UnitType = source.UnitType
        ExternalLinkID = source.ExternalLinkID
        BeginQuantity = source.BeginQuantity
        ReceivedQuantity = source.ReceivedQuantity
        TransferQuantity = source.TransferQuantity
        WasteQuantity = source.WasteQuantity
        EndQuantity = source.EndQuantity
        ActualUsage = source.ActualUsage
        TheoreticalUsage = source.TheoreticalUsage
        VarianceQuantity = source.VarianceQuantity
        VarianceCost = source.VarianceCost
        VariancePercentage = source.VariancePercentage
        PercentageOfSales = source.PercentageOfSales
        ActualCost = source.ActualCost
        ImportCacheKeyExtras = source.ImportCacheKeyExtras
        ImportMapSourceID = source.ImportMapSourceID
        ImportEntityID = source.ImportEntityID
    End Sub

    ''' <summary>
    ''' Holds the lazily built name-to-value snapshot; every setter sets it back to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on the first read after construction or any assignment, with keys in the same
            ' order as PropertyInformation. Values are boxed copies of the fields at build time,
            ' so editing the dictionary does not change the properties, and a dictionary taken
            ' earlier keeps its old values once a setter drops the cache.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ExternalItemSummaryID", _externalItemSummaryID)
                _items.Add("EntityID", _entityID)
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("BusinessDay", _businessDay)
                _items.Add("ItemID", _itemID)
                _items.Add("ItemType", _itemType)
                _items.Add("DepartmentName", _departmentName)
                _items.Add("ClassName", _className)
                _items.Add("StockCode", _stockCode)
                _items.Add("ItemName", _itemName)
                _items.Add("UnitType", _unitType)
                _items.Add("ExternalLinkID", _externalLinkID)
                _items.Add("BeginQuantity", _beginQuantity)
                _items.Add("ReceivedQuantity", _receivedQuantity)
                _items.Add("TransferQuantity", _transferQuantity)
                _items.Add("WasteQuantity", _wasteQuantity)
                _items.Add("EndQuantity", _endQuantity)
                _items.Add("ActualUsage", _actualUsage)
                _items.Add("TheoreticalUsage", _theoreticalUsage)
                _items.Add("VarianceQuantity", _varianceQuantity)
                _items.Add("VarianceCost", _varianceCost)
                _items.Add("VariancePercentage", _variancePercentage)
                _items.Add("PercentageOfSales", _percentageOfSales)
                _items.Add("ActualCost", _actualCost)
                _items.Add("ImportCacheKeyExtras", _importCacheKeyExtras)
                _items.Add("ImportMapSourceID", _importMapSourceID)
                _items.Add("ImportEntityID", _importEntityID)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ExternalItemSummaryImport
    ''' <summary>
    ''' Built once on first read and then shared, so every caller gets the same instance and a
    ''' property set on it is seen by all later readers. Its IDs are MinValue markers, so
    ''' GetEntityID returns Nothing and it fails the ItemName and entity checks.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ExternalItemSummaryImport
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ExternalItemSummaryImport()
                With emptyInstance
                    .ExternalItemSummaryID = Int32.MinValue
                    .EntityID = Int64.MinValue
                    .StoreNumber = String.Empty
                    .BusinessDay = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .ItemID = Int64.MinValue
                    .ItemType = String.Empty
                    .DepartmentName = String.Empty
                    .ClassName = String.Empty
                    .StockCode = String.Empty
                    .ItemName = String.Empty
                    .UnitType = String.Empty
                    .ExternalLinkID = Int32.MinValue
                    .BeginQuantity = Double.MinValue
                    .ReceivedQuantity = Double.MinValue
                    .TransferQuantity = Double.MinValue
                    .WasteQuantity = Double.MinValue
                    .EndQuantity = Double.MinValue
                    .ActualUsage = Double.MinValue
                    .TheoreticalUsage = Double.MinValue
                    .VarianceQuantity = Double.MinValue
                    .VarianceCost = Double.MinValue
                    .VariancePercentage = Double.MinValue
                    .PercentageOfSales = Double.MinValue
                    .ActualCost = Decimal.MinValue
                    .ImportCacheKeyExtras = String.Empty
                    .ImportMapSourceID = Int64.MinValue
                    .ImportEntityID = Int64.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Returns PropertyInfo for the 27 data properties in the same order as Items, leaving out the
    ''' IImportable members. Type.GetProperty returns Nothing for a name it cannot find, so a
    ''' renamed property would put a Nothing entry in the list rather than fail here.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim returnObj As New RENVATEC.Utilities.PropertyInfoCollection
        Dim entityType As Type = GetType(ExternalItemSummaryImport)

        returnObj.Add(entityType.GetProperty("ExternalItemSummaryID"))
        returnObj.Add(entityType.GetProperty("EntityID"))
        returnObj.Add(entityType.GetProperty("StoreNumber"))
        returnObj.Add(entityType.GetProperty("BusinessDay"))
        returnObj.Add(entityType.GetProperty("ItemID"))
        returnObj.Add(entityType.GetProperty("ItemType"))
        returnObj.Add(entityType.GetProperty("DepartmentName"))
        returnObj.Add(entityType.GetProperty("ClassName"))
        returnObj.Add(entityType.GetProperty("StockCode"))
        returnObj.Add(entityType.GetProperty("ItemName"))
        returnObj.Add(entityType.GetProperty("UnitType"))
        returnObj.Add(entityType.GetProperty("ExternalLinkID"))
        returnObj.Add(entityType.GetProperty("BeginQuantity"))
        returnObj.Add(entityType.GetProperty("ReceivedQuantity"))
        returnObj.Add(entityType.GetProperty("TransferQuantity"))
        returnObj.Add(entityType.GetProperty("WasteQuantity"))
        returnObj.Add(entityType.GetProperty("EndQuantity"))
        returnObj.Add(entityType.GetProperty("ActualUsage"))
        returnObj.Add(entityType.GetProperty("TheoreticalUsage"))
        returnObj.Add(entityType.GetProperty("VarianceQuantity"))
        returnObj.Add(entityType.GetProperty("VarianceCost"))
        returnObj.Add(entityType.GetProperty("VariancePercentage"))
        returnObj.Add(entityType.GetProperty("PercentageOfSales"))
        returnObj.Add(entityType.GetProperty("ActualCost"))
        returnObj.Add(entityType.GetProperty("ImportCacheKeyExtras"))
        returnObj.Add(entityType.GetProperty("ImportMapSourceID"))
        returnObj.Add(entityType.GetProperty("ImportEntityID"))

        Return returnObj
    End Function

    ''' <summary>
    ''' Returns exactly the same list as PropertyInformation; the reader-based path uses no separate
    ''' mapping.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function


End Class
