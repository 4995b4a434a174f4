' Holds one scheduled-order record during an import and exposes it through IImportable. The record
' can be filled from a data reader, a dictionary, another instance or explicit values. Vendor,
' store and order class travel both as text and as resolved numeric IDs; MinValue IDs and
' DATETIME_NULL dates mark values that were not supplied or not resolved. IsValid runs Validate on
' first access, collects MxEvent errors, may consult an external IValidator, then caches the
' result. Every setter stores only a changed value, drops the cached Items dictionary and raises
' OnPropertyChanged, so Items is rebuilt from current fields on its next read.
Imports System.Text
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data.DataHelper

#Region " ScheduledOrderImport "

''' <summary>
''' Schedule Order Import.
''' </summary>
<Serializable()> _
Public Class ScheduledOrderImport
    Inherits EntityBase
    Implements IImportable

#Region " Private Members "

    ''' <summary>
    ''' Outcome of the last Validate run; it is only meaningful once _hasBeenValidated is True,
    ''' which is why IsValid checks that flag first.
    ''' </summary>
    Private _isValid As Boolean
    ''' <summary>
    ''' Errors collected by Validate; nothing here clears the list, and entries are only added
    ''' during the single validation pass.
    ''' </summary>
    Private _validationErrors As New MxEventList
    ''' <summary>
    ''' Optional extra validator supplied through ExternalValidator and consulted by Validate only
    ''' after every built-in check before it has passed.
    ''' </summary>
    Private _validator As IValidator

    ''' <summary>
    ''' Makes validation run once per instance; property changes made after the first IsValid read
    ''' do not reset it.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False
    ''' <summary>
    ''' Position of this record in the import source; it is set from outside and used only to prefix
    ''' every validation message.
    ''' </summary>
    Private _recordNumber As Integer
    Private _recordImported As Boolean = False
    ''' <summary>
    ''' Starts True, so a record counts as having the right field count unless the importer says
    ''' otherwise.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _skipDuplicates As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendor As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderClass As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _deliveryDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cutoffTime As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _deliveryTime As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _autoSubmit As Boolean = False
    ''' <summary>
    ''' Resolved store identifier; Long.MinValue means the store code was missing or did not match,
    ''' and Validate reports which case applies.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
    ''' <summary>
    ''' Resolved vendor identifier, using the same Long.MinValue "not resolved" convention as
    ''' EntityID.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorID As Long
    ''' <summary>
    ''' Resolved order class identifier; Integer.MinValue means it could not be resolved.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderClassID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _actualStartDate As DateTime
    ''' <summary>
    ''' Short.MinValue means the cutoff minutes could not be worked out, and Validate rejects the
    ''' record in that case.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _actualCutoffMinutes As Short

#End Region

#Region " Validation "

    <System.Xml.Serialization.XmlIgnore()> _
    Public Property Translations() As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
        Get
            Return New System.Collections.Generic.Dictionary(Of String, String)
        End Get
        Set(ByVal value As System.Collections.Generic.Dictionary(Of String, String))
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

    Public Function GetEntityID() As Nullable(Of Long) Implements IImportable.GetEntityID

    End Function

    ''' <summary>
    ''' Builds a single-line summary of the record's source values for messages about this record.
    ''' The IDs are left out so an unresolved code still shows as it was supplied.
    ''' </summary>
    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            Dim Order As New StringBuilder

            ' Each segment ends with " | ", so the finished text also has a trailing separator
            ' after the delivery date.
            Order.Append(String.Format("Vendor: {0} | ", Vendor))
            Order.Append(String.Format("Vendor Name: {0} | ", VendorName))
            Order.Append(String.Format("Store Code: {0} | ", StoreCode))
            Order.Append(String.Format("Order Class: {0} | ", OrderClass))

            ' VB Format with "dd-MMM-yyyy" gives a two-digit day, an abbreviated month name and a
            ' four-digit year, using the current culture's month names.
            Order.Append(String.Format("Order Date: {0} | ", Format(OrderDate, "dd-MMM-yyyy")))
            Order.Append(String.Format("Delivery Date: {0} | ", Format(DeliveryDate, "dd-MMM-yyyy")))

            Return Order.ToString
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

    ''' <summary>
    ''' Lazily triggers Validate on the first read. Later reads return the cached result, even if
    ''' properties have changed since then.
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
    ''' Runs every built-in check instead of stopping at the first failure, so ValidationErrors
    ''' lists all problems found for the record. Each failure sets _isValid to False and adds an
    ''' error event tagged with RecordNumber.
    ''' </summary>
    Private Sub Validate()
        ' The record starts as valid, and any failing check below turns it invalid; no check sets
        ' it back to True, except the external validator.
        _isValid = True

        ' An unresolved VendorID is split into two cases by the text: an empty code gives
        ' "Missing", and a code that did not resolve gives "Unrecognised". For example, VendorID
        ' Long.MinValue with Vendor "X1" yields "Import Record #n: Unrecognised Vendor Code".
        If VendorID = Long.MinValue Then
            If String.IsNullOrEmpty(Vendor) Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Vendor Code", RecordNumber)))
            Else
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Unrecognised Vendor Code", RecordNumber)))
            End If
        End If

        ' VendorName has no ID counterpart, so only its presence is checked; Nothing and
        ' String.Empty both fail.
        If String.IsNullOrEmpty(VendorName) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Vendor Name", RecordNumber)))
        End If

        ' Same missing/unrecognised split as the vendor check, based on EntityID and StoreCode.
        If EntityID = Long.MinValue Then
            If String.IsNullOrEmpty(StoreCode) Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Store Code", RecordNumber)))
            Else
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Unrecognised Store Code", RecordNumber)))
            End If
        End If

        ' Same split again for the order class, with Integer.MinValue as the unresolved marker.
        If OrderClassID = Integer.MinValue Then
            If String.IsNullOrEmpty(OrderClass) Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Order Class", RecordNumber)))
            Else
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Unrecognised Order Class", RecordNumber)))
            End If
        End If

        If OrderDate = MxConstants.DATETIME_NULL Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Order Date", RecordNumber)))
        End If

        If DeliveryDate = MxConstants.DATETIME_NULL Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Delivery Date", RecordNumber)))
        End If

        ' This ordering check runs only when both dates are present, so a missing date produces
        ' only its "Missing" error. An order date one day after the delivery date fails, while
        ' equal dates pass.
        If OrderDate <> MxConstants.DATETIME_NULL AndAlso DeliveryDate <> MxConstants.DATETIME_NULL AndAlso OrderDate > DeliveryDate Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Delivery date BEFORE Order date", RecordNumber)))
        End If

        If CutoffTime = MxConstants.DATETIME_NULL Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Cutoff Time", RecordNumber)))
        End If

        ' Requires the cutoff to be no earlier than the order date; both values must be present,
        ' otherwise the earlier "Missing" checks already report the problem.
        If CutoffTime <> MxConstants.DATETIME_NULL AndAlso OrderDate <> MxConstants.DATETIME_NULL AndAlso CutoffTime < OrderDate Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Cutoff Time BEFORE Order date", RecordNumber)))
        End If

        ' The external validator runs only if every check above passed, and its Boolean result
        ' replaces _isValid outright; its own messages are not added here.
        If _isValid AndAlso _validator IsNot Nothing Then
            _isValid = _validator.Validate(Me)
        End If

        ' This check and the cutoff-minutes check run after the external validator, so they can
        ' still mark the record invalid even when the external validator returned True.
        If CutoffTime <> MxConstants.DATETIME_NULL AndAlso DeliveryDate <> MxConstants.DATETIME_NULL AndAlso CutoffTime > DeliveryDate Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Delivery Date BEFORE Cutoff Time", RecordNumber)))
        End If

        ' Short.MinValue is the default that the reader and dictionary constructors use when no
        ' cutoff minutes are supplied, so a record without that value fails here.
        If ActualCutoffMinutes = Short.MinValue Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Unable to calculate cut off minutes", RecordNumber)))
        End If

        ' Set last, so IsValid caches this outcome and never calls Validate again for this
        ' instance.
        _hasBeenValidated = True
    End Sub

    Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    ''' <summary>
    ''' Assign this before the first IsValid read, because validation runs only once and the
    ''' validator is read during that run.
    ''' </summary>
    Public Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal value As IValidator)
            _validator = value
        End Set
    End Property

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' This setter and those below follow one pattern: assign only when the value really changes,
    ''' then clear _items and raise OnPropertyChanged. Setting an equal value therefore leaves the
    ''' Items cache in place and raises no event.
    ''' </summary>
    Public Overridable Property SkipDuplicates() As Boolean
        Get
            Return _skipDuplicates
        End Get
        Set(ByVal value As Boolean)
            ' Boxing a Boolean never gives Nothing, so the only condition that can be true here is
            ' the Equals comparison.
            If (CObj(_skipDuplicates) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _skipDuplicates.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_skipDuplicates) IsNot Nothing) Then
                _skipDuplicates = value
                _items = Nothing
                OnPropertyChanged("SkipDuplicates")
            End If
        End Set
    End Property

    Public Overridable Property Vendor() As String
        Get
            Return _vendor
        End Get
        Set(ByVal value As String)
            ' For strings, the three clauses cover null to value, value to a different value, and
            ' value to null; assigning an equal string or Nothing over Nothing changes nothing.
            If (_vendor Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _vendor.Equals(value)) OrElse (value Is Nothing AndAlso _vendor IsNot Nothing) Then
                _vendor = value
                ' Clears the cached snapshot so the next Items read reflects the new value.
                _items = Nothing
                OnPropertyChanged("Vendor")
            End If
        End Set
    End Property

    Public Overridable Property VendorName() As String
        Get
            Return _vendorName
        End Get
        Set(ByVal value As String)
            If (_vendorName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _vendorName.Equals(value)) OrElse (value Is Nothing AndAlso _vendorName IsNot Nothing) Then
                _vendorName = value
                _items = Nothing
                OnPropertyChanged("VendorName")
            End If
        End Set
    End Property

    Public Overridable Property StoreCode() As String
        Get
            Return _storeCode
        End Get
        Set(ByVal value As String)
            If (_storeCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _storeCode.Equals(value)) OrElse (value Is Nothing AndAlso _storeCode IsNot Nothing) Then
                _storeCode = value
                _items = Nothing
                OnPropertyChanged("StoreCode")
            End If
        End Set
    End Property

    Public Overridable Property OrderClass() As String
        Get
            Return _orderClass
        End Get
        Set(ByVal value As String)
            If (_orderClass Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _orderClass.Equals(value)) OrElse (value Is Nothing AndAlso _orderClass IsNot Nothing) Then
                _orderClass = value
                _items = Nothing
                OnPropertyChanged("OrderClass")
            End If
        End Set
    End Property

    Public Overridable Property OrderDate() As DateTime
        Get
            Return _orderDate
        End Get
        Set(ByVal value As DateTime)
            ' DateTime is a value type, so the CObj null tests are always false and the change
            ' test is a plain Equals on the two dates.
            If (CObj(_orderDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _orderDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_orderDate) IsNot Nothing) Then
                _orderDate = value
                _items = Nothing
                OnPropertyChanged("OrderDate")
            End If
        End Set
    End Property

    Public Overridable Property DeliveryDate() As DateTime
        Get
            Return _deliveryDate
        End Get
        Set(ByVal value As DateTime)
            If (CObj(_deliveryDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _deliveryDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_deliveryDate) IsNot Nothing) Then
                _deliveryDate = value
                _items = Nothing
                OnPropertyChanged("DeliveryDate")
            End If
        End Set
    End Property

    Public Overridable Property CutoffTime() As DateTime
        Get
            Return _cutoffTime
        End Get
        Set(ByVal value As DateTime)
            If (CObj(_cutoffTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _cutoffTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_cutoffTime) IsNot Nothing) Then
                _cutoffTime = value
                _items = Nothing
                OnPropertyChanged("CutoffTime")
            End If
        End Set
    End Property

    Public Overridable Property DeliveryTime() As DateTime
        Get
            Return _deliveryTime
        End Get
        Set(ByVal value As DateTime)
            If (CObj(_deliveryTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _deliveryTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_deliveryTime) IsNot Nothing) Then
                _deliveryTime = value
                _items = Nothing
                OnPropertyChanged("DeliveryTime")
            End If
        End Set
    End Property

    Public Overridable Property AutoSubmit() As Boolean
        Get
            Return _autoSubmit
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_autoSubmit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _autoSubmit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_autoSubmit) IsNot Nothing) Then
                _autoSubmit = value
                _items = Nothing
                OnPropertyChanged("AutoSubmit")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Normally holds a resolved store ID or Long.MinValue; Validate treats Long.MinValue as
    ''' unresolved.
    ''' </summary>
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property VendorID() As Long
        Get
            Return _vendorID
        End Get
        Set(ByVal value As Long)
            If (CObj(_vendorID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _vendorID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vendorID) IsNot Nothing) Then
                _vendorID = value
                _items = Nothing
                OnPropertyChanged("VendorID")
            End If
        End Set
    End Property

    Public Overridable Property OrderClassID() As Integer
        Get
            Return _orderClassID
        End Get
        Set(ByVal value As Integer)
            If (CObj(_orderClassID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _orderClassID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_orderClassID) IsNot Nothing) Then
                _orderClassID = value
                _items = Nothing
                OnPropertyChanged("OrderClassID")
            End If
        End Set
    End Property

    Public Overridable Property ActualStartDate() As DateTime
        Get
            Return _actualStartDate
        End Get
        Set(ByVal value As DateTime)
            If (CObj(_actualStartDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _actualStartDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_actualStartDate) IsNot Nothing) Then
                _actualStartDate = value
                _items = Nothing
                OnPropertyChanged("ActualStartDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A value of Short.MinValue makes Validate report that the cutoff minutes could not be
    ''' calculated.
    ''' </summary>
    Public Overridable Property ActualCutoffMinutes() As Short
        Get
            Return _actualCutoffMinutes
        End Get
        Set(ByVal value As Short)
            If (CObj(_actualCutoffMinutes) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _actualCutoffMinutes.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_actualCutoffMinutes) IsNot Nothing) Then
                _actualCutoffMinutes = value
                _items = Nothing
                OnPropertyChanged("ActualCutoffMinutes")
            End If
        End Set
    End Property

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Create an instance of the ScheduledOrderImport entity class
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()


    End Sub

    ''' <summary>
    ''' Create an instance of the ScheduledOrderImport entity class and initialize it with values.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal skipDuplicates As Boolean, ByVal vendor As String, ByVal vendorName As String, ByVal storeCode As String, ByVal orderClass As String, ByVal orderDate As DateTime, ByVal deliveryDate As DateTime, ByVal cutoffTime As DateTime, ByVal deliveryTime As DateTime, ByVal autoSubmit As Boolean, ByVal entityID As Long, ByVal vendorID As Long, ByVal orderClassID As Integer, ByVal actualStartDate As DateTime, ByVal actualCutoffMinutes As Short)
        ' Assigns the fields directly instead of going through the setters, so no PropertyChanged
        ' events are raised while the object is built.
        MyBase.New()

        _skipDuplicates = skipDuplicates
        _vendor = vendor
        _vendorName = vendorName
        _storeCode = storeCode
        _orderClass = orderClass
        _orderDate = orderDate
        _deliveryDate = deliveryDate
        _cutoffTime = cutoffTime
        _deliveryTime = deliveryTime
        _autoSubmit = autoSubmit
        _entityID = entityID
        _vendorID = vendorID
        _orderClassID = orderClassID
        _actualStartDate = actualStartDate
        _actualCutoffMinutes = actualCutoffMinutes

    End Sub

    ''' <summary>
    ''' Create an instance of the ScheduledOrderImport entity class and initialize it with values from an IDataReader object.
    ''' </summary>
    ''' <param name="reader">reader parameter exposing an IDatareader object providing values for properties . Read() is called on the Reader prior to extracting values.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal reader As IDataReader)
        ' Delegates with closeAfterRead set to True, so the reader is always closed after this
        ' overload reads it.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Create an instance of the ScheduledOrderImport entity class and initialize it with values from an IDataReader object.
    ''' </summary>
    ''' <param name="reader">reader parameter exposing an IDatareader object providing values for properties.</param>
    ''' <param name="closeAfterRead">closeAfterRead parameter determining whether the Reader is closed after the values have been extracted.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Each field is read by column name, falling back to the same sentinels that Validate
        ' checks: Nothing for strings, DATETIME_NULL for dates and MinValue for IDs and minutes.
        MyBase.New()

        _skipDuplicates = TryGetValueFromReader(Of Boolean)(reader, "SkipDuplicates", False)
        ' A missing string column leaves Nothing, unlike the dictionary constructor's
        ' String.Empty; Validate's IsNullOrEmpty checks treat both the same way.
        _vendor = TryGetValueFromReader(Of String)(reader, "Vendor", Nothing)
        _vendorName = TryGetValueFromReader(Of String)(reader, "VendorName", Nothing)
        _storeCode = TryGetValueFromReader(Of String)(reader, "StoreCode", Nothing)
        _orderClass = TryGetValueFromReader(Of String)(reader, "OrderClass", Nothing)
        _orderDate = TryGetValueFromReader(Of DateTime)(reader, "OrderDate", MxConstants.DATETIME_NULL)
        _deliveryDate = TryGetValueFromReader(Of DateTime)(reader, "DeliveryDate", MxConstants.DATETIME_NULL)
        _cutoffTime = TryGetValueFromReader(Of DateTime)(reader, "CutoffTime", MxConstants.DATETIME_NULL)
        _deliveryTime = TryGetValueFromReader(Of DateTime)(reader, "DeliveryTime", MxConstants.DATETIME_NULL)
        _autoSubmit = TryGetValueFromReader(Of Boolean)(reader, "AutoSubmit", False)
        _entityID = TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _vendorID = TryGetValueFromReader(Of Long)(reader, "VendorID", Long.MinValue)
        _orderClassID = TryGetValueFromReader(Of Integer)(reader, "OrderClassID", Integer.MinValue)
        _actualStartDate = TryGetValueFromReader(Of DateTime)(reader, "ActualStartDate", MxConstants.DATETIME_NULL)
        _actualCutoffMinutes = TryGetValueFromReader(Of Short)(reader, "ActualCutoffMinutes", Short.MinValue)

        ' Closing happens only after all fifteen reads, and only if the caller asked for it;
        ' otherwise the caller still owns the reader.
        If closeAfterRead Then
            reader.Close()
        End If

    End Sub

    ''' <summary>
    ''' Create an instance of the ScheduledOrderImport entity class and initialize it with values from an IDictionary object.
    ''' </summary>
    ''' <param name="dictionary">dictionary parameter exposing an IDictionary object providing values for properties. Each values should be listed against the matching property name key, e.g. dictionary("Vendor").</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Keys are matched to property names. Missing keys fall back to String.Empty for text and
        ' to the same date and ID sentinels as the reader constructor.
        MyBase.New()

        _skipDuplicates = TryGetValueFromDictionary(Of Boolean)(dictionary, "SkipDuplicates", False)
        _vendor = TryGetValueFromDictionary(Of String)(dictionary, "Vendor", String.Empty)
        _vendorName = TryGetValueFromDictionary(Of String)(dictionary, "VendorName", String.Empty)
        _storeCode = TryGetValueFromDictionary(Of String)(dictionary, "StoreCode", String.Empty)
        _orderClass = TryGetValueFromDictionary(Of String)(dictionary, "OrderClass", String.Empty)
        _orderDate = TryGetValueFromDictionary(Of DateTime)(dictionary, "OrderDate", MxConstants.DATETIME_NULL)
        _deliveryDate = TryGetValueFromDictionary(Of DateTime)(dictionary, "DeliveryDate", MxConstants.DATETIME_NULL)
        _cutoffTime = TryGetValueFromDictionary(Of DateTime)(dictionary, "CutoffTime", MxConstants.DATETIME_NULL)
        _deliveryTime = TryGetValueFromDictionary(Of DateTime)(dictionary, "DeliveryTime", MxConstants.DATETIME_NULL)
        _autoSubmit = TryGetValueFromDictionary(Of Boolean)(dictionary, "AutoSubmit", False)
        _entityID = TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _vendorID = TryGetValueFromDictionary(Of Long)(dictionary, "VendorID", Long.MinValue)
        _orderClassID = TryGetValueFromDictionary(Of Integer)(dictionary, "OrderClassID", Integer.MinValue)
        _actualStartDate = TryGetValueFromDictionary(Of DateTime)(dictionary, "ActualStartDate", MxConstants.DATETIME_NULL)
        _actualCutoffMinutes = TryGetValueFromDictionary(Of Short)(dictionary, "ActualCutoffMinutes", Short.MinValue)
    End Sub

    ''' <summary>
    ''' Copy constructor
    ''' </summary>
    ''' <param name="source">Source instance to copy from.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal source As ScheduledOrderImport)
        MyBase.New()

        ' Copies through the public setters, so each changed value raises OnPropertyChanged. Only
        ' the fifteen data properties are copied; RecordNumber, the import flags, the external
        ' validator and the collected errors start fresh.
        Me.SkipDuplicates = source.SkipDuplicates
        Me.Vendor = source.Vendor
        Me.VendorName = source.VendorName
        Me.StoreCode = source.StoreCode
        Me.OrderClass = source.OrderClass
        Me.OrderDate = source.OrderDate
        Me.DeliveryDate = source.DeliveryDate
        Me.CutoffTime = source.CutoffTime
        Me.DeliveryTime = source.DeliveryTime
        Me.AutoSubmit = source.AutoSubmit
        Me.EntityID = source.EntityID
        Me.VendorID = source.VendorID
        Me.OrderClassID = source.OrderClassID
        Me.ActualStartDate = source.ActualStartDate
        Me.ActualCutoffMinutes = source.ActualCutoffMinutes
    End Sub

#End Region

#Region " Overrides "

    ''' <summary>
    ''' Lazily built key/value snapshot of the data fields. Every setter sets it to Nothing so it is
    ''' rebuilt on demand.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

    ''' <summary>
    ''' Dictionary of property Keys and Values
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' This property is intended use by by pre-binding routines in order to determine the 
    ''' run-time value of the property at initialization rather than returning the compile-time default.
    ''' </remarks>	
    <System.Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Builds the dictionary only when no snapshot exists, using the fields as they are at
            ' that moment; keys match the property names used by PropertyInformation.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("SkipDuplicates", _skipDuplicates)
                _items.Add("Vendor", _vendor)
                _items.Add("VendorName", _vendorName)
                _items.Add("StoreCode", _storeCode)
                _items.Add("OrderClass", _orderClass)
                _items.Add("OrderDate", _orderDate)
                _items.Add("DeliveryDate", _deliveryDate)
                _items.Add("CutoffTime", _cutoffTime)
                _items.Add("DeliveryTime", _deliveryTime)
                _items.Add("AutoSubmit", _autoSubmit)
                _items.Add("EntityID", _entityID)
                _items.Add("VendorID", _vendorID)
                _items.Add("OrderClassID", _orderClassID)
                _items.Add("ActualStartDate", _actualStartDate)
                _items.Add("ActualCutoffMinutes", _actualCutoffMinutes)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Properties "

    ''' <summary>
    ''' Backing store for the shared Empty instance, created on its first request.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As ScheduledOrderImport

    ''' <summary>
    ''' Returns a an instance of the ScheduledOrderImport initialized with notional or default values
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property [Empty]() As ScheduledOrderImport
        Get
            ' Created once and then reused, so every caller gets the same instance, and any change
            ' made through one reference is seen by all callers.
            If _empty Is Nothing Then
                Dim emptyInstance As New ScheduledOrderImport
                With emptyInstance
                    ' Initialize the factory or empty singleton with notional values if necessary 
                    .SkipDuplicates = False
                    .Vendor = String.Empty
                    .VendorName = String.Empty
                    .StoreCode = String.Empty
                    .OrderClass = String.Empty
                    ' Uses the same sentinels as the reader constructor defaults, so this instance
                    ' reads as "nothing supplied" to Validate.
                    .OrderDate = MxConstants.DATETIME_NULL
                    .DeliveryDate = MxConstants.DATETIME_NULL
                    .CutoffTime = MxConstants.DATETIME_NULL
                    .DeliveryTime = MxConstants.DATETIME_NULL
                    .AutoSubmit = False
                    .EntityID = Long.MinValue
                    .VendorID = Long.MinValue
                    .OrderClassID = Integer.MinValue
                    .ActualStartDate = MxConstants.DATETIME_NULL
                    .ActualCutoffMinutes = Short.MinValue

                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Retrieve this object's list of property metadata for an instance of this class.
    ''' </summary>
    ''' <returns>PropertyInfoCollection of PropertyInfo objects</returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        ' Lists the fifteen data properties by name through reflection, in the same order as
        ' Items. Type.GetProperty returns Nothing for a name that does not exist, so these strings
        ' must follow any rename of a property.
        Dim properties As New PropertyInfoCollection
        Dim objectType As Type = GetType(ScheduledOrderImport)
        properties.Add(objectType.GetProperty("SkipDuplicates"))
        properties.Add(objectType.GetProperty("Vendor"))
        properties.Add(objectType.GetProperty("VendorName"))
        properties.Add(objectType.GetProperty("StoreCode"))
        properties.Add(objectType.GetProperty("OrderClass"))
        properties.Add(objectType.GetProperty("OrderDate"))
        properties.Add(objectType.GetProperty("DeliveryDate"))
        properties.Add(objectType.GetProperty("CutoffTime"))
        properties.Add(objectType.GetProperty("DeliveryTime"))
        properties.Add(objectType.GetProperty("AutoSubmit"))
        properties.Add(objectType.GetProperty("EntityID"))
        properties.Add(objectType.GetProperty("VendorID"))
        properties.Add(objectType.GetProperty("OrderClassID"))
        properties.Add(objectType.GetProperty("ActualStartDate"))
        properties.Add(objectType.GetProperty("ActualCutoffMinutes"))
        Return properties

    End Function

    ''' <summary>
    ''' Retrieve this object's list of database field metadata for an instance of this class.
    ''' </summary>
    ''' <returns>PropertyInfoCollection of PropertyInfo objects</returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Database columns share the property names, as the reader constructor shows, so the
        ' reader metadata is the same list.
        Return PropertyInformation()
    End Function

#End Region

End Class

#End Region
