' Holds one imported order-confirmation record with seven data fields, filled from a DataRow, an
' IDataReader, an IDictionary, explicit values or another instance, and exposed to the import
' pipeline through IImportable and IValidatable. The property setters report changes through
' OnPropertyChanged and discard the cached Items dictionary. The PropertyChanged handler then
' marks the record unvalidated and clears its errors. IsValid runs Validate lazily, only on the
' first read after a change, and RecordIdentifier builds the text that names the record to users,
' optionally through Translations.
Imports Brinofen.Common.Domain
Imports System.Text
Imports Brinofen.Common.Validators
Imports Brinofen.Common.Data
Imports Brinofen.Common.Reflection

<Serializable()> _
Public Class OrderConfirmationSimpleImport
    Inherits EntityBase
    Implements IImportable

    ''' <summary>
    ''' Holds the result of the last Validate run; it is only meaningful once _hasBeenValidated is
    ''' True.
    ''' </summary>
    Private _isValid As Boolean
    ''' <summary>
    ''' Errors build up during Validate and are cleared only by PropertyChangedHandler.
    ''' </summary>
    Private _validationErrors As New MxEventList
    Private _validator As IValidator
    ''' <summary>
    ''' Starts False, so the first read of IsValid always runs Validate.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False
    Private _recordNumber As Integer
    ''' <summary>
    ''' Defaults to True; this class never changes it, so only a caller can mark a record as having
    ''' the wrong field count.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True
    Private _recordImported As Boolean = False

    Private _translations As Dictionary(Of String, String)
    ''' <summary>
    ''' Excluded from XML serialization, like Items, so neither the translation table nor the cached
    ''' dictionary is written out with the record.
    ''' </summary>
    <Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property Translations() As Dictionary(Of String, String) Implements IImportable.Translations
        Get
            Return _translations
        End Get
        Set(ByVal value As Dictionary(Of String, String))
            _translations = value
        End Set
    End Property

    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(ByVal Value As Boolean)
            _fieldCountCorrect = Value
        End Set
    End Property

    ''' <summary>
    ''' Wraps EntityID in a Nullable but never returns Nothing; a record loaded without an EntityID
    ''' yields Long.MinValue.
    ''' </summary>
    Public Function GetEntityID() As System.Nullable(Of Long) Implements IImportable.GetEntityID
        Return EntityID
    End Function

    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            ' The result starts with a line break, vendor line first, then order line. For
            ' example, vendor "North" and order 1234 give CRLF + "Your vendor is: North" + CRLF +
            ' "Your order number is: 1234".
            Dim returnValue As New StringBuilder
            Dim purchaseOrderString As String = String.Format("Your order number is: {0}", PurchaseOrderNumber)
            Dim vendorString As String = String.Format("Your vendor is: {0}", VendorName)
            ' A translation found under "VendorName" or "PurchaseOrderNumber" replaces the whole
            ' line, label and value together, because the value is not formatted into it. A
            ' missing key keeps the built-in English line.
            If Not Translations Is Nothing AndAlso Translations.Count > 0 Then
                If Translations.ContainsKey("PurchaseOrderNumber") Then
                    purchaseOrderString = Translations("PurchaseOrderNumber")
                End If
                If Translations.ContainsKey("VendorName") Then
                    vendorString = Translations("VendorName")
                End If
            End If


            returnValue.Append(String.Format("{0}{1}", vbCrLf, vendorString))
            returnValue.Append(String.Format("{0}{1}", vbCrLf, purchaseOrderString))

            Return returnValue.ToString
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

    Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal value As Integer)
            _recordNumber = value
        End Set
    End Property

    Public Property ExternalValidator() As IValidator Implements IValidatable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal Value As IValidator)
            _validator = Value
        End Set
    End Property

    Public ReadOnly Property IsValid() As Boolean Implements IValidatable.IsValid
        Get
            ' Validation is cached. Repeated reads return the stored result until a property
            ' change resets _hasBeenValidated.
            If Not _hasBeenValidated Then
                Validate()
            End If
            Return _isValid
        End Get
    End Property

    Public ReadOnly Property ValidationErrors() As MxEventList Implements IValidatable.ValidationErrors
        Get
            ' The list stays empty until IsValid has been read at least once after the last
            ' change.
            Return _validationErrors
        End Get
    End Property

    ''' <summary>
    ''' Any change raised through OnPropertyChanged discards the cached verdict and its errors, so
    ''' the next IsValid read checks the new values from scratch.
    ''' </summary>
    Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PropertyChanged
        _hasBeenValidated = False
        _validationErrors.Clear()
    End Sub

    ''' <summary>
    ''' Every built-in check runs, so a record missing several fields collects one Fatal event for
    ''' each. Long.MinValue is the marker that the loading constructors use for an absent number.
    ''' </summary>
    Private Sub Validate()
        _isValid = True
        If String.IsNullOrEmpty(StoreNumber) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Fatal, String.Format("Store Number missing")))
        End If

        ' VendorID treats both 0 and Long.MinValue as missing, while PurchaseOrderNumber rejects
        ' only Long.MinValue. An order number of 0 therefore passes.
        If VendorID = 0 Or VendorID = Long.MinValue Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Fatal, String.Format("Vendor ID missing")))
        End If

        If PurchaseOrderNumber = Long.MinValue Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Fatal, String.Format("Purchase Order Number missing")))
        End If

        ' The external validator runs only when all built-in checks have passed, and its return
        ' value replaces _isValid. Any errors it reports are not added to _validationErrors here.
        If _isValid Then
            If Not _validator Is Nothing Then
                _isValid = _validator.Validate(Me)
            End If
        End If
        _hasBeenValidated = True
    End Sub

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseOrderNumber As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _distributionVendorAcknowledge As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorName As String
    ''' <summary>
    ''' The shared instance behind Empty, created on first access.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As OrderConfirmationSimpleImport
    ''' <summary>
    ''' A lazily built snapshot of the field values. Every setter sets it to Nothing when the value
    ''' actually changes.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    Public Overridable Property StoreNumber() As String
        Get
            Return _storeNumber
        End Get
        Set(ByVal Value As String)
            ' The three clauses cover Nothing to a value, one value to a different value, and a
            ' value to Nothing. OrElse and AndAlso short-circuit, so Equals is reached only when
            ' both strings are non-Nothing. Equals on String is an ordinal, case-sensitive
            ' comparison, so "a" to "A" counts as a change.
            If (_storeNumber Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not (_storeNumber.Equals(Value))) OrElse (Value Is Nothing AndAlso Not _storeNumber Is Nothing) Then
                _storeNumber = Value
                _items = Nothing
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property

    Public Overridable Property VendorCode() As String
        Get
            Return _vendorCode
        End Get
        Set(ByVal Value As String)
            If (_vendorCode Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not (_vendorCode.Equals(Value))) OrElse (Value Is Nothing AndAlso Not _vendorCode Is Nothing) Then
                _vendorCode = Value
                _items = Nothing
                OnPropertyChanged("VendorCode")
            End If
        End Set
    End Property

    Public Overridable Property PurchaseOrderNumber() As Long
        Get
            Return _purchaseOrderNumber
        End Get
        Set(ByVal Value As Long)
            ' CObj boxes the Long, so it is never Nothing. The whole condition reduces to "the new
            ' value differs". The same pattern holds for the other Long and Boolean setters.
            If (CObj(_purchaseOrderNumber) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not (_purchaseOrderNumber.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_purchaseOrderNumber) Is Nothing) Then
                _purchaseOrderNumber = Value
                _items = Nothing
                OnPropertyChanged("PurchaseOrderNumber")
            End If
        End Set
    End Property

    Public Overridable Property DistributionVendorAcknowledge() As Boolean
        Get
            Return _distributionVendorAcknowledge
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(_distributionVendorAcknowledge) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not (_distributionVendorAcknowledge.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_distributionVendorAcknowledge) Is Nothing) Then
                _distributionVendorAcknowledge = Value
                _items = Nothing
                OnPropertyChanged("DistributionVendorAcknowledge")
            End If
        End Set
    End Property

    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal Value As Long)
            If (CObj(_entityID) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not (_entityID.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_entityID) Is Nothing) Then
                _entityID = Value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property VendorID() As Long
        Get
            Return _vendorID
        End Get
        Set(ByVal Value As Long)
            If (CObj(_vendorID) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not (_vendorID.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_vendorID) Is Nothing) Then
                _vendorID = Value
                _items = Nothing
                OnPropertyChanged("VendorID")
            End If
        End Set
    End Property

    Public Overridable Property VendorName() As String
        Get
            Return _vendorName
        End Get
        Set(ByVal Value As String)
            If (_vendorName Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not (_vendorName.Equals(Value))) OrElse (Value Is Nothing AndAlso Not _vendorName Is Nothing) Then
                _vendorName = Value
                _items = Nothing
                OnPropertyChanged("VendorName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Leaves strings as Nothing and numbers at 0, not the Long.MinValue "missing" marker the
    ''' loading constructors use. A record built this way therefore fails the VendorID check, but
    ''' passes the PurchaseOrderNumber check.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns fields directly, so no PropertyChanged is raised. The record starts unvalidated
    ''' because _hasBeenValidated is False by default.
    ''' </summary>
    Public Sub New(ByVal storeNumber As String, ByVal vendorCode As String, ByVal purchaseOrderNumber As Long, ByVal distributionVendorAcknowledge As Boolean, ByVal entityID As Long, ByVal vendorID As Long, ByVal vendorName As String)
        _storeNumber = storeNumber
        _vendorCode = vendorCode
        _purchaseOrderNumber = purchaseOrderNumber
        _distributionVendorAcknowledge = distributionVendorAcknowledge
        _entityID = entityID
        _vendorID = vendorID
        _vendorName = vendorName
    End Sub

    ''' <summary>
    ''' Absent string columns default to Nothing and absent numbers to Long.MinValue, so Validate
    ''' reports them as missing.
    ''' </summary>
    Public Sub New(ByVal row As System.Data.DataRow)
        _storeNumber = DataHelper.TryGetValueFromRow(Of String)(row, "StoreNumber", Nothing)
        _vendorCode = DataHelper.TryGetValueFromRow(Of String)(row, "VendorCode", Nothing)
        _purchaseOrderNumber = DataHelper.TryGetValueFromRow(Of Long)(row, "PurchaseOrderNumber", Long.MinValue)
        _distributionVendorAcknowledge = DataHelper.TryGetValueFromRow(Of Boolean)(row, "DistributionVendorAcknowledge", False)
        _entityID = DataHelper.TryGetValueFromRow(Of Long)(row, "EntityID", Long.MinValue)
        _vendorID = DataHelper.TryGetValueFromRow(Of Long)(row, "VendorID", Long.MinValue)
        _vendorName = DataHelper.TryGetValueFromRow(Of String)(row, "VendorName", Nothing)
    End Sub

    ''' <summary>
    ''' Closes the reader after reading, so it cannot be used for further rows.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Values are read through DataHelper from the reader as the caller has positioned it. Pass
    ''' False for closeAfterRead to keep reading later rows from the same reader.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        _storeNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
        _vendorCode = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorCode", Nothing)
        _purchaseOrderNumber = DataHelper.TryGetValueFromReader(Of Long)(reader, "PurchaseOrderNumber", Long.MinValue)
        _distributionVendorAcknowledge = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "DistributionVendorAcknowledge", False)
        _entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _vendorID = DataHelper.TryGetValueFromReader(Of Long)(reader, "VendorID", Long.MinValue)
        _vendorName = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorName", Nothing)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the DataRow and reader constructors, missing strings default to String.Empty rather
    ''' than Nothing. Validate treats both the same for StoreNumber, but VendorCode and VendorName
    ''' will differ between the two sources.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _storeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
        _vendorCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorCode", String.Empty)
        _purchaseOrderNumber = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "PurchaseOrderNumber", Long.MinValue)
        _distributionVendorAcknowledge = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "DistributionVendorAcknowledge", False)
        _entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _vendorID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "VendorID", Long.MinValue)
        _vendorName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorName", String.Empty)
    End Sub

    ''' <summary>
    ''' Copies through the setters, not the fields. Each value that differs from this new instance's
    ''' defaults raises OnPropertyChanged, while values equal to the defaults, such as 0 or False,
    ''' raise nothing.
    ''' </summary>
    Public Sub New(ByVal source As OrderConfirmationSimpleImport)
        StoreNumber = source.StoreNumber
        VendorCode = source.VendorCode
        PurchaseOrderNumber = source.PurchaseOrderNumber
        DistributionVendorAcknowledge = source.DistributionVendorAcknowledge
        EntityID = source.EntityID
        VendorID = source.VendorID
        VendorName = source.VendorName
    End Sub

    <Xml.Serialization.XmlIgnoreAttribute()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built once and reused until a setter sets _items to Nothing. Keys match the property
            ' names, and Long and Boolean values are stored boxed.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("VendorCode", _vendorCode)
                _items.Add("PurchaseOrderNumber", _purchaseOrderNumber)
                _items.Add("DistributionVendorAcknowledge", _distributionVendorAcknowledge)
                _items.Add("EntityID", _entityID)
                _items.Add("VendorID", _vendorID)
                _items.Add("VendorName", _vendorName)
            End If
            Return _items
        End Get
    End Property

    Public Shared ReadOnly Property Empty() As OrderConfirmationSimpleImport
        Get
            ' On first access the instance is built through the setters. Strings become
            ' String.Empty and the Long fields become Long.MinValue. The same instance is then
            ' returned on every later call, so a change made through one caller is seen by all.
            If _empty Is Nothing Then
                Dim emptyInstance As New OrderConfirmationSimpleImport()
                With emptyInstance
                    .StoreNumber = String.Empty
                    .VendorCode = String.Empty
                    .PurchaseOrderNumber = Long.MinValue
                    .DistributionVendorAcknowledge = False
                    .EntityID = Long.MinValue
                    .VendorID = Long.MinValue
                    .VendorName = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Returns PropertyInfo objects in the same order as the Items keys. Type.GetProperty returns
    ''' Nothing for a name that does not match a public property, so renaming a property without
    ''' updating this list adds a Nothing entry.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim properties As New RENVATEC.Utilities.PropertyInfoCollection
        Dim entityType As Type = GetType(OrderConfirmationSimpleImport)
        properties.Add(entityType.GetProperty("StoreNumber"))
        properties.Add(entityType.GetProperty("VendorCode"))
        properties.Add(entityType.GetProperty("PurchaseOrderNumber"))
        properties.Add(entityType.GetProperty("DistributionVendorAcknowledge"))
        properties.Add(entityType.GetProperty("EntityID"))
        properties.Add(entityType.GetProperty("VendorID"))
        properties.Add(entityType.GetProperty("VendorName"))
        Return properties
    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation, so readers and other sources share one
    ''' property order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
