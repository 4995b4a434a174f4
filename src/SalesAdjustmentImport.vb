' Holds one imported sales-adjustment record and decides whether it may be imported. Values arrive
' through one of the constructors (an IDataReader row, a dictionary, another instance, or explicit
' arguments) and sit in private fields behind change-checking properties. Each setter that sees a
' real change drops the cached Items dictionary and calls OnPropertyChanged.
' PropertyChangedHandler clears the validation flag and the error list whenever PropertyChanged
' fires, so the next read of IsValid runs Validate again. Validate applies three built-in checks,
' then the optional ExternalValidator, and tags each failure in ValidationErrors with
' RecordNumber.
Imports System.Collections.Generic
Imports System.Data
Imports System.Text
Imports System.Xml.Serialization
Imports Brinofen.Common.Data.DataHelper
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

''' <summary>
''' Marked Serializable, with XmlIgnore on Items and Translations, so XML serialization writes the
''' data properties but skips the cached dictionary and the translation map.
''' </summary>
<Serializable()> _
Public Class SalesAdjustmentImport
    Inherits EntityBase
    Implements IImportable

#Region " Private Members "
    ''' <summary>
    ''' Starts True, and this class only changes it through the FieldCountCorrect setter; nothing
    ''' here reads it to decide validity.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True
    ''' <summary>
    ''' Changed only through RecordImported; no logic in this class depends on it.
    ''' </summary>
    Private _recordImported As Boolean = False
    ''' <summary>
    ''' Appears in every built-in validation message as "Import Record #n", so it should be set
    ''' before IsValid is first read.
    ''' </summary>
    Private _recordNumber As Integer
    ''' <summary>
    ''' Created once per instance and handed out by reference from ValidationErrors; Validate only
    ''' appends to it and only PropertyChangedHandler empties it.
    ''' </summary>
    Private _validationErrors As New MxEventList
    ''' <summary>
    ''' Optional; when it is Nothing, only the three built-in checks decide validity.
    ''' </summary>
    Private _validator As IValidator
    ''' <summary>
    ''' Meaningful only while _hasBeenValidated is True; before that it may hold the result of an
    ''' earlier run.
    ''' </summary>
    Private _isValid As Boolean
    ''' <summary>
    ''' Gate for lazy validation: IsValid runs Validate only while this is False, and any property
    ''' change sets it back to False.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False
#End Region

#Region "Methods"
    ''' <summary>
    ''' Starts from valid and lets each failed check clear _isValid and add one error, so all
    ''' built-in failures are reported together instead of stopping at the first. Example: record 7
    ''' read with no EntityID and no StoreNumber but a real BusinessDay yields "Import Record #7:
    ''' Invalid Store Number" and "Import Record #7: Missing Store Number", _isValid ends False, and
    ''' the external validator is not called.
    ''' </summary>
    Private Sub Validate()
        _isValid = True

        ' Int64.MinValue is the fallback that the reader, dictionary and Empty paths assign for
        ' EntityID, so records built that way without an EntityID fail here; a default-constructed
        ' instance holds 0 and passes this check.
        If (Me.EntityID = Int64.MinValue) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Invalid Store Number", Me.RecordNumber)))
        End If

        ' VB string equality treats Nothing and String.Empty as equal, so a store number left
        ' Nothing by the reader constructor fails here just like the String.Empty set by the
        ' dictionary constructor.
        If (Me.StoreNumber = String.Empty) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Store Number", Me.RecordNumber)))
        End If

        ' Compares against DateTime.MinValue, which is what a default-constructed instance holds
        ' in BusinessDay.
        If (Me.BusinessDay = DateTime.MinValue) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing BusinessDay", Me.RecordNumber)))
        End If

        ' The external validator runs only when all three built-in checks passed, and its result
        ' replaces _isValid outright, so it can turn a passing record invalid but never rescue a
        ' failing one.
        If (_isValid AndAlso _validator IsNot Nothing) Then
            _isValid = _validator.Validate(Me)
        End If

        ' Set even when the record failed, so repeated reads of IsValid return the stored result
        ' without appending the same errors again.
        _hasBeenValidated = True
    End Sub
#End Region

#Region "IImportable Implementation"
    ''' <summary>
    ''' Lazy: the first read after construction or after any property change runs Validate; later
    ''' reads return the stored flag.
    ''' </summary>
    Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
        Get
            ' Because Validate may call the external validator, the first read of IsValid can do
            ' real work rather than just return a field.
            If Not _hasBeenValidated Then
                Me.Validate()
            End If

            Return Me._isValid
        End Get
    End Property

    ''' <summary>
    ''' Assigning a validator does not clear _hasBeenValidated, so it should be set before IsValid
    ''' is first read; otherwise it is not consulted until some property changes.
    ''' </summary>
    Public Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal value As IValidator)
            ' Replacing the validator leaves any earlier result and errors in place.
            _validator = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the live list, which fills only when IsValid triggers Validate and is emptied
    ''' whenever a property changes.
    ''' </summary>
    Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    ''' <summary>
    ''' Hooked to this object's own PropertyChanged event; resetting the flag and the list together
    ''' keeps ValidationErrors from showing errors for values that have since changed.
    ''' </summary>
    Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PropertyChanged
        _hasBeenValidated = False
        _validationErrors.Clear()
    End Sub

    ''' <summary>
    ''' Carried for the import process; Validate does not consult it.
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
    ''' Always returns Nothing, whatever EntityID holds.
    ''' </summary>
    Public Function GetEntityID() As Int64? Implements IImportable.GetEntityID
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds a readable key from the two values Validate requires. Example: store "0412" gives
    ''' "StoreNumber: 0412 | BusinessDay: " followed by the date in the current culture's default
    ''' format; a Nothing store number leaves the gap after the colon empty.
    ''' </summary>
    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            Dim recid As New StringBuilder
            recid.Append(String.Format("StoreNumber: {0} | ", Me.StoreNumber))
            recid.Append(String.Format("BusinessDay: {0}", Me.BusinessDay))
            Return recid.ToString
        End Get
    End Property

    ''' <summary>
    ''' Set and read only from outside; no logic in this class depends on it.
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
    ''' The getter hands out a fresh empty dictionary on every call and the setter discards its
    ''' argument, so translations added by a caller are not kept.
    ''' </summary>
    <XmlIgnore()> Public Property Translations() As Dictionary(Of String, String) Implements IImportable.Translations
        Get
            Return New Dictionary(Of String, String)
        End Get
        Set(ByVal translationValue As Dictionary(Of String, String))
        End Set
    End Property

    ''' <summary>
    ''' Within this class it is used only to label Validate's messages.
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

#Region "Properties"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _storeNumber As String
    Public Overridable Property StoreNumber As String
        Get
            Return _storeNumber
        End Get
        Set(ByVal Value As [String])
            ' Change test for strings: AndAlso binds tighter than OrElse, so it reads as (old
            ' Nothing and new set) or (new set and different from old) or (new Nothing and old
            ' set). Two Nothings count as no change, and the first clause short-circuits before
            ' Equals could be called on a Nothing field. Only on a real change is the field
            ' written, the Items cache dropped and OnPropertyChanged called.
            If _storeNumber Is Nothing AndAlso Value IsNot Nothing OrElse Not (Value Is Nothing) AndAlso Not _storeNumber.Equals(Value) OrElse Value Is Nothing AndAlso Not _storeNumber Is Nothing Then
                _storeNumber = Value
                ' Clearing _items makes the next Items read rebuild the dictionary from the
                ' current fields.
                _items = Nothing
                Me.OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Int64
    Public Overridable Property EntityID As Int64
        Get
            Return _entityID
        End Get
        Set(ByVal Value As Int64)
            ' For value types CObj boxes the value, which is never Nothing, so the first and last
            ' clauses are always False and only the Equals test decides; setting EntityID to the
            ' value it already holds calls nothing.
            If CObj(_entityID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse Not (CObj(Value) Is Nothing) AndAlso Not _entityID.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_entityID) Is Nothing Then
                _entityID = Value
                _items = Nothing
                Me.OnPropertyChanged("EntityID")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _storeName As String
    Public Overridable Property StoreName As String
        Get
            Return _storeName
        End Get
        Set(ByVal Value As [String])
            If _storeName Is Nothing AndAlso Value IsNot Nothing OrElse Not (Value Is Nothing) AndAlso Not _storeName.Equals(Value) OrElse Value Is Nothing AndAlso Not _storeName Is Nothing Then
                _storeName = Value
                _items = Nothing
                Me.OnPropertyChanged("StoreName")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _businessDay As DateTime
    ''' <summary>
    ''' BusinessDay feeds one of the three built-in checks and RecordIdentifier, and a change here
    ''' resets validation like any other property.
    ''' </summary>
    Public Overridable Property BusinessDay As DateTime
        Get
            Return _businessDay
        End Get
        Set(ByVal Value As DateTime)
            If CObj(_businessDay) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse Not (CObj(Value) Is Nothing) AndAlso Not _businessDay.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_businessDay) Is Nothing Then
                _businessDay = Value
                _items = Nothing
                Me.OnPropertyChanged("BusinessDay")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _adjustmentDateTime As DateTime
    Public Overridable Property AdjustmentDateTime As DateTime
        Get
            Return _adjustmentDateTime
        End Get
        Set(ByVal Value As DateTime)
            If CObj(_adjustmentDateTime) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse Not (CObj(Value) Is Nothing) AndAlso Not _adjustmentDateTime.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_adjustmentDateTime) Is Nothing Then
                _adjustmentDateTime = Value
                _items = Nothing
                Me.OnPropertyChanged("AdjustmentDateTime")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _grossSales As [Decimal]
    Public Overridable Property GrossSales As [Decimal]
        Get
            Return _grossSales
        End Get
        Set(ByVal Value As [Decimal])
            If CObj(_grossSales) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse Not (CObj(Value) Is Nothing) AndAlso Not _grossSales.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_grossSales) Is Nothing Then
                _grossSales = Value
                _items = Nothing
                Me.OnPropertyChanged("GrossSales")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _tax As [Decimal]
    Public Overridable Property Tax As [Decimal]
        Get
            Return _tax
        End Get
        Set(ByVal Value As [Decimal])
            If CObj(_tax) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse Not (CObj(Value) Is Nothing) AndAlso Not _tax.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_tax) Is Nothing Then
                _tax = Value
                _items = Nothing
                Me.OnPropertyChanged("Tax")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Initialised to 0 rather than left to the type default, matching the 0 fallback the reader
    ''' and dictionary constructors use, so a missing discount reads as zero while missing
    ''' GrossSales and Tax carry Decimal.MinValue.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _discounts As [Decimal] = 0
    Public Overridable Property Discounts As [Decimal]
        Get
            Return _discounts
        End Get
        Set(ByVal Value As [Decimal])
            If CObj(_discounts) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse Not (CObj(Value) Is Nothing) AndAlso Not _discounts.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_discounts) Is Nothing Then
                _discounts = Value
                _items = Nothing
                Me.OnPropertyChanged("Discounts")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionCount As Int32
    Public Overridable Property TransactionCount As Int32
        Get
            Return _transactionCount
        End Get
        Set(ByVal Value As Int32)
            If CObj(_transactionCount) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse Not (CObj(Value) Is Nothing) AndAlso Not _transactionCount.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_transactionCount) Is Nothing Then
                _transactionCount = Value
                _items = Nothing
                Me.OnPropertyChanged("TransactionCount")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _daySegment As String
    Public Overridable Property DaySegment As String
        Get
            Return _daySegment
        End Get
        Set(ByVal Value As [String])
            If _daySegment Is Nothing AndAlso Value IsNot Nothing OrElse Not (Value Is Nothing) AndAlso Not _daySegment.Equals(Value) OrElse Value Is Nothing AndAlso Not _daySegment Is Nothing Then
                _daySegment = Value
                _items = Nothing
                Me.OnPropertyChanged("DaySegment")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _serviceType As String
    Public Overridable Property ServiceType As String
        Get
            Return _serviceType
        End Get
        Set(ByVal Value As [String])
            If _serviceType Is Nothing AndAlso Value IsNot Nothing OrElse Not (Value Is Nothing) AndAlso Not _serviceType.Equals(Value) OrElse Value Is Nothing AndAlso Not _serviceType Is Nothing Then
                _serviceType = Value
                _items = Nothing
                Me.OnPropertyChanged("ServiceType")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _serviceTypeID As Int32
    Public Overridable Property ServiceTypeID As Int32
        Get
            Return _serviceTypeID
        End Get
        Set(ByVal Value As Int32)
            If CObj(_serviceTypeID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse Not (CObj(Value) Is Nothing) AndAlso Not _serviceTypeID.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_serviceTypeID) Is Nothing Then
                _serviceTypeID = Value
                _items = Nothing
                Me.OnPropertyChanged("ServiceTypeID")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _adjustmentReason As String
    Public Overridable Property AdjustmentReason As String
        Get
            Return _adjustmentReason
        End Get
        Set(ByVal Value As [String])
            If _adjustmentReason Is Nothing AndAlso Value IsNot Nothing OrElse Not (Value Is Nothing) AndAlso Not _adjustmentReason.Equals(Value) OrElse Value Is Nothing AndAlso Not _adjustmentReason Is Nothing Then
                _adjustmentReason = Value
                _items = Nothing
                Me.OnPropertyChanged("AdjustmentReason")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _adjustmentReasonID As Int32
    Public Overridable Property AdjustmentReasonID As Int32
        Get
            Return _adjustmentReasonID
        End Get
        Set(ByVal Value As Int32)
            If CObj(_adjustmentReasonID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse Not (CObj(Value) Is Nothing) AndAlso Not _adjustmentReasonID.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_adjustmentReasonID) Is Nothing Then
                _adjustmentReasonID = Value
                _items = Nothing
                Me.OnPropertyChanged("AdjustmentReasonID")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _userName As String
    Public Overridable Property UserName As String
        Get
            Return _userName
        End Get
        Set(ByVal Value As [String])
            If _userName Is Nothing AndAlso Value IsNot Nothing OrElse Not (Value Is Nothing) AndAlso Not _userName.Equals(Value) OrElse Value Is Nothing AndAlso Not _userName Is Nothing Then
                _userName = Value
                _items = Nothing
                Me.OnPropertyChanged("UserName")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fiscalYear As String
    Public Overridable Property FiscalYear As String
        Get
            Return _fiscalYear
        End Get
        Set(ByVal Value As [String])
            If _fiscalYear Is Nothing AndAlso Value IsNot Nothing OrElse Not (Value Is Nothing) AndAlso Not _fiscalYear.Equals(Value) OrElse Value Is Nothing AndAlso Not _fiscalYear Is Nothing Then
                _fiscalYear = Value
                _items = Nothing
                Me.OnPropertyChanged("FiscalYear")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _periodNo As Int32
    Public Overridable Property PeriodNo As Int32
        Get
            Return _periodNo
        End Get
        Set(ByVal Value As Int32)
            If CObj(_periodNo) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse Not (CObj(Value) Is Nothing) AndAlso Not _periodNo.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_periodNo) Is Nothing Then
                _periodNo = Value
                _items = Nothing
                Me.OnPropertyChanged("PeriodNo")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _startDate As DateTime
    Public Overridable Property StartDate As DateTime
        Get
            Return _startDate
        End Get
        Set(ByVal Value As DateTime)
            If CObj(_startDate) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse Not (CObj(Value) Is Nothing) AndAlso Not _startDate.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_startDate) Is Nothing Then
                _startDate = Value
                _items = Nothing
                Me.OnPropertyChanged("StartDate")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _endDate As DateTime
    Public Overridable Property EndDate As DateTime
        Get
            Return _endDate
        End Get
        Set(ByVal Value As DateTime)
            If CObj(_endDate) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse Not (CObj(Value) Is Nothing) AndAlso Not _endDate.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_endDate) Is Nothing Then
                _endDate = Value
                _items = Nothing
                Me.OnPropertyChanged("EndDate")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionSummaryID As Int64
    Public Overridable Property TransactionSummaryID As Int64
        Get
            Return _transactionSummaryID
        End Get
        Set(ByVal Value As Int64)
            If CObj(_transactionSummaryID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse Not (CObj(Value) Is Nothing) AndAlso Not _transactionSummaryID.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_transactionSummaryID) Is Nothing Then
                _transactionSummaryID = Value
                _items = Nothing
                Me.OnPropertyChanged("TransactionSummaryID")
            End If
        End Set
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Leaves every field at its type default (strings Nothing, numbers 0, dates
    ''' DateTime.MinValue), so Validate reports a missing store number and business day but not an
    ''' invalid store number.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Writes straight to the fields, bypassing the setters, so OnPropertyChanged is not called and
    ''' the instance starts unvalidated with an empty error list.
    ''' </summary>
    Public Sub New(ByVal storeNumber As String, ByVal entityID As Int64, ByVal storeName As String, ByVal businessDay As DateTime, ByVal adjustmentDateTime As DateTime, ByVal grossSales As [Decimal], ByVal tax As [Decimal], ByVal discounts As [Decimal], ByVal transactionCount As Int32, ByVal daySegment As String, ByVal serviceType As String, ByVal serviceTypeID As Int32, ByVal adjustmentReason As String, ByVal adjustmentReasonID As Int32, ByVal userName As String, ByVal fiscalYear As String, ByVal periodNo As Int32, ByVal startDate As DateTime, ByVal endDate As DateTime, ByVal transactionSummaryID As Int64)
        _storeNumber = storeNumber
        _entityID = entityID
        _storeName = storeName
        _businessDay = businessDay
        _adjustmentDateTime = adjustmentDateTime
        _grossSales = grossSales
        _tax = tax
        _discounts = discounts
        _transactionCount = transactionCount
        _daySegment = daySegment
        _serviceType = serviceType
        _serviceTypeID = serviceTypeID
        _adjustmentReason = adjustmentReason
        _adjustmentReasonID = adjustmentReasonID
        _userName = userName
        _fiscalYear = fiscalYear
        _periodNo = periodNo
        _startDate = startDate
        _endDate = endDate
        _transactionSummaryID = transactionSummaryID
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Closes the reader after reading, so this overload suits a single row; to build several
        ' objects from one open reader use the overload with closeAfterRead False.
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Each field is fetched by its column name with a fallback value; strings fall back to
        ' Nothing here, unlike String.Empty in the dictionary constructor.
        Me._storeNumber = TryGetValueFromReader(Of [String])(reader, "StoreNumber", Nothing)
        ' The Int64.MinValue fallback is the value Validate reports as an invalid store number.
        Me._entityID = TryGetValueFromReader(Of Int64)(reader, "EntityID", Int64.MinValue)
        Me._storeName = TryGetValueFromReader(Of [String])(reader, "StoreName", Nothing)
        Me._businessDay = TryGetValueFromReader(Of DateTime)(reader, "BusinessDay", MxConstants.DATETIME_NULL)

        Me._adjustmentDateTime = TryGetValueFromReader(Of DateTime)(reader, "AdjustmentDateTime", MxConstants.DATETIME_NULL)
        Me._grossSales = TryGetValueFromReader(Of [Decimal])(reader, "GrossSales", Decimal.MinValue)
        Me._tax = TryGetValueFromReader(Of [Decimal])(reader, "Tax", Decimal.MinValue)
        ' Discounts alone falls back to 0; GrossSales and Tax fall back to Decimal.MinValue.
        Me._discounts = TryGetValueFromReader(Of [Decimal])(reader, "Discounts", 0)
        Me._transactionCount = TryGetValueFromReader(Of Int32)(reader, "TransactionCount", Int32.MinValue)
        Me._daySegment = TryGetValueFromReader(Of [String])(reader, "DaySegment", Nothing)
        Me._serviceType = TryGetValueFromReader(Of [String])(reader, "ServiceType", Nothing)
        Me._serviceTypeID = TryGetValueFromReader(Of Int32)(reader, "ServiceTypeID", Int32.MinValue)
        Me._adjustmentReason = TryGetValueFromReader(Of [String])(reader, "AdjustmentReason", Nothing)
        Me._adjustmentReasonID = TryGetValueFromReader(Of Int32)(reader, "AdjustmentReasonID", Int32.MinValue)
        Me._userName = TryGetValueFromReader(Of [String])(reader, "UserName", Nothing)
        Me._fiscalYear = TryGetValueFromReader(Of [String])(reader, "FiscalYear", Nothing)
        Me._periodNo = TryGetValueFromReader(Of Int32)(reader, "PeriodNo", Int32.MinValue)
        Me._startDate = TryGetValueFromReader(Of DateTime)(reader, "StartDate", MxConstants.DATETIME_NULL)
        Me._endDate = TryGetValueFromReader(Of DateTime)(reader, "EndDate", MxConstants.DATETIME_NULL)
        Me._transactionSummaryID = TryGetValueFromReader(Of Int64)(reader, "TransactionSummaryID", Int64.MinValue)

        ' Closing comes last, after every column has been read.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Mirrors the reader constructor key for key with the same numeric and date fallbacks, but
    ''' missing strings become String.Empty; fields are set directly, so no OnPropertyChanged call
    ''' is made.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _storeNumber = TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
        _entityID = TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", Int64.MinValue)
        _storeName = TryGetValueFromDictionary(Of String)(dictionary, "StoreName", String.Empty)
        _businessDay = TryGetValueFromDictionary(Of DateTime)(dictionary, "BusinessDay", MxConstants.DATETIME_NULL)
        _adjustmentDateTime = TryGetValueFromDictionary(Of DateTime)(dictionary, "AdjustmentDateTime", MxConstants.DATETIME_NULL)
        _grossSales = TryGetValueFromDictionary(Of [Decimal])(dictionary, "GrossSales", Decimal.MinValue)
        _tax = TryGetValueFromDictionary(Of [Decimal])(dictionary, "Tax", Decimal.MinValue)
        _discounts = TryGetValueFromDictionary(Of [Decimal])(dictionary, "Discounts", 0)
        _transactionCount = TryGetValueFromDictionary(Of Int32)(dictionary, "TransactionCount", Int32.MinValue)
        _daySegment = TryGetValueFromDictionary(Of String)(dictionary, "DaySegment", String.Empty)
        _serviceType = TryGetValueFromDictionary(Of String)(dictionary, "ServiceType", String.Empty)
        _serviceTypeID = TryGetValueFromDictionary(Of Int32)(dictionary, "ServiceTypeID", Int32.MinValue)
        _adjustmentReason = TryGetValueFromDictionary(Of String)(dictionary, "AdjustmentReason", String.Empty)
        _adjustmentReasonID = TryGetValueFromDictionary(Of Int32)(dictionary, "AdjustmentReasonID", Int32.MinValue)
        _userName = TryGetValueFromDictionary(Of String)(dictionary, "UserName", String.Empty)
        _fiscalYear = TryGetValueFromDictionary(Of String)(dictionary, "FiscalYear", String.Empty)
        _periodNo = TryGetValueFromDictionary(Of Int32)(dictionary, "PeriodNo", Int32.MinValue)
        _startDate = TryGetValueFromDictionary(Of DateTime)(dictionary, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = TryGetValueFromDictionary(Of DateTime)(dictionary, "EndDate", MxConstants.DATETIME_NULL)
        _transactionSummaryID = TryGetValueFromDictionary(Of Int64)(dictionary, "TransactionSummaryID", Int64.MinValue)
    End Sub

    ''' <summary>
    ''' Goes through the public Overridable setters, so any override runs and each value that
    ''' differs from this new instance's defaults calls OnPropertyChanged. Only the twenty data
    ''' properties are copied; RecordNumber, ExternalValidator, FieldCountCorrect, RecordImported
    ''' and validation state keep their defaults. A Nothing source throws a NullReferenceException
    ''' on the first line.
    ''' </summary>
    Public Sub New(ByVal source As SalesAdjustmentImport)
        StoreNumber = source.StoreNumber
        EntityID = source.EntityID
        StoreName = source.StoreName
        BusinessDay = source.BusinessDay
        AdjustmentDateTime = source.AdjustmentDateTime
        GrossSales = source.GrossSales
        Tax = source.Tax
        Discounts = source.Discounts
        TransactionCount = source.TransactionCount
        DaySegment = source.DaySegment
        ServiceType = source.ServiceType
        ServiceTypeID = source.ServiceTypeID
        AdjustmentReason = source.AdjustmentReason
        AdjustmentReasonID = source.AdjustmentReasonID
        UserName = source.UserName
        FiscalYear = source.FiscalYear
        PeriodNo = source.PeriodNo
        StartDate = source.StartDate
        EndDate = source.EndDate
        TransactionSummaryID = source.TransactionSummaryID
    End Sub
#End Region

#Region " Required MLF Members (Items, Empty) "
    ''' <summary>
    ''' Cache behind Items; Nothing means it must be rebuilt, and every setter resets it on a real
    ''' change.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built on demand from the fields, with keys matching the property and column names
            ' and in the same order PropertyInformation lists them.
            If (_items Is Nothing) Then
                _items = New Dictionary(Of String, Object)
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("EntityID", _entityID)
                _items.Add("StoreName", _storeName)
                _items.Add("BusinessDay", _businessDay)
                _items.Add("AdjustmentDateTime", _adjustmentDateTime)
                _items.Add("GrossSales", _grossSales)
                _items.Add("Tax", _tax)
                _items.Add("Discounts", _discounts)
                _items.Add("TransactionCount", _transactionCount)
                _items.Add("DaySegment", _daySegment)
                _items.Add("ServiceType", _serviceType)
                _items.Add("ServiceTypeID", _serviceTypeID)
                _items.Add("AdjustmentReason", _adjustmentReason)
                _items.Add("AdjustmentReasonID", _adjustmentReasonID)
                _items.Add("UserName", _userName)
                _items.Add("FiscalYear", _fiscalYear)
                _items.Add("PeriodNo", _periodNo)
                _items.Add("StartDate", _startDate)
                _items.Add("EndDate", _endDate)
                _items.Add("TransactionSummaryID", _transactionSummaryID)
            End If
            ' Returns the cached dictionary itself, so writes into it do not reach the fields and
            ' are lost the next time a setter clears the cache.
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As SalesAdjustmentImport
    ''' <summary>
    ''' One shared instance built on first use and returned to every caller, so changing its
    ''' properties changes it for all of them.
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As SalesAdjustmentImport
        Get
            If _empty Is Nothing Then
                ' Filled through the setters with the same numeric and date fallbacks the reader
                ' constructor uses, and String.Empty for strings as in the dictionary constructor.
                Dim emptyInstance As New SalesAdjustmentImport
                emptyInstance.StoreNumber = String.Empty
                emptyInstance.EntityID = Int64.MinValue
                emptyInstance.StoreName = String.Empty
                emptyInstance.BusinessDay = MxConstants.DATETIME_NULL
                emptyInstance.AdjustmentDateTime = MxConstants.DATETIME_NULL
                emptyInstance.GrossSales = Decimal.MinValue
                emptyInstance.Tax = Decimal.MinValue
                emptyInstance.Discounts = 0
                emptyInstance.TransactionCount = Int32.MinValue
                emptyInstance.DaySegment = String.Empty
                emptyInstance.ServiceType = String.Empty
                emptyInstance.ServiceTypeID = Int32.MinValue
                emptyInstance.AdjustmentReason = String.Empty
                emptyInstance.AdjustmentReasonID = Int32.MinValue
                emptyInstance.UserName = String.Empty
                emptyInstance.FiscalYear = String.Empty
                emptyInstance.PeriodNo = Int32.MinValue
                emptyInstance.StartDate = MxConstants.DATETIME_NULL
                emptyInstance.EndDate = MxConstants.DATETIME_NULL
                emptyInstance.TransactionSummaryID = Int64.MinValue
                _empty = emptyInstance
            End If
            ' Later calls skip the build and return the same object.
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' returns a PropertyInfoCollection of properties as they are defined on this type,
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' A new collection is built on every call, listing the properties in the same order as
        ' Items.
        Dim propInfo As New PropertyInfoCollection
        Dim thisType As Type = GetType(SalesAdjustmentImport)
        ' Type.GetProperty returns Nothing when no public property has the given name, so renaming
        ' a property without updating these strings adds Nothing to the collection.
        propInfo.Add(thisType.GetProperty("StoreNumber"))
        propInfo.Add(thisType.GetProperty("EntityID"))
        propInfo.Add(thisType.GetProperty("StoreName"))
        propInfo.Add(thisType.GetProperty("BusinessDay"))
        propInfo.Add(thisType.GetProperty("AdjustmentDateTime"))
        propInfo.Add(thisType.GetProperty("GrossSales"))
        propInfo.Add(thisType.GetProperty("Tax"))
        propInfo.Add(thisType.GetProperty("Discounts"))
        propInfo.Add(thisType.GetProperty("TransactionCount"))
        propInfo.Add(thisType.GetProperty("DaySegment"))
        propInfo.Add(thisType.GetProperty("ServiceType"))
        propInfo.Add(thisType.GetProperty("ServiceTypeID"))
        propInfo.Add(thisType.GetProperty("AdjustmentReason"))
        propInfo.Add(thisType.GetProperty("AdjustmentReasonID"))
        propInfo.Add(thisType.GetProperty("UserName"))
        propInfo.Add(thisType.GetProperty("FiscalYear"))
        propInfo.Add(thisType.GetProperty("PeriodNo"))
        propInfo.Add(thisType.GetProperty("StartDate"))
        propInfo.Add(thisType.GetProperty("EndDate"))
        propInfo.Add(thisType.GetProperty("TransactionSummaryID"))

        Return propInfo
    End Function

    ''' <summary>
    ''' Reader columns share the property names, so this returns the same list as
    ''' PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region
End Class
