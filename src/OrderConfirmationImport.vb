' Represents one imported order confirmation header (store, vendor, purchase order and entity ids)
' together with a list of line items, and answers the IImportable questions an import run asks of
' each record. IsValid runs Validate lazily and caches the result; any property change raised by
' the setters resets that cache and clears the stored errors through PropertyChangedHandler.
' Validate checks the header fields and every item, appending an error message for each failed
' check, and calls the ExternalValidator only after all of those checks pass. Items, Empty and
' PropertyInformation cover only the six header properties.
Imports System.Text
Imports Brinofen.Common.Domain

<Serializable()> _
Public Class OrderConfirmationImport
    Inherits EntityBase
    Implements IImportable

    'FIELDS
    Private _isValid As Boolean
    ''' <summary>
    ''' Filled only by Validate and emptied only by PropertyChangedHandler; the _hasBeenValidated
    ''' flag keeps Validate from running again in between, so messages are not added twice.
    ''' </summary>
    Private _validationErrors As New MxEventList
    Private _validator As IValidator
    ''' <summary>
    ''' False means IsValid must run Validate before answering; set True at the end of Validate and
    ''' back to False on any property change.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False
    Private _recordNumber As Integer
    ''' <summary>
    ''' Starts True; this class only stores what the importer sets.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True
    Private _recordImported As Boolean = False
    ''' <summary>
    ''' Validate loops over these items, but the cached IsValid result is reset only by this
    ''' object's PropertyChanged. Replacing the list or editing its items after IsValid has been
    ''' read does not by itself cause validation to run again.
    ''' </summary>
    Private _multiitemList As New OrderConfirmationImportItemList

    Public Property MultiItemList As OrderConfirmationImportItemList
        Get
            Return _multiitemList
        End Get
        Set(value As OrderConfirmationImportItemList)
            _multiitemList = value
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
    ''' EntityID is a non-nullable Long, so the result is never Nothing; a missing id shows up as 0
    ''' or Long.MinValue instead.
    ''' </summary>
    Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
        Return EntityID
    End Function

    ''' <summary>
    ''' Rebuilt on every read, with a separator after each part, including the last. For example,
    ''' store "12", vendor "X" and order 5 give "Store Number: 12 | Vendor Name: X | Purchase Order
    ''' Number: 5 | ".
    ''' </summary>
    Public ReadOnly Property RecordIdentifier As String Implements IImportable.RecordIdentifier
        Get
            Dim recordId As New StringBuilder
            recordId.Append(String.Format("Store Number: {0} | ", StoreNumber))
            recordId.Append(String.Format("Vendor Name: {0} | ", VendorName))
            recordId.Append(String.Format("Purchase Order Number: {0} | ", PurchaseOrderNumber))
            Return recordId.ToString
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

    <Xml.Serialization.XmlIgnore()> _
    Public Property Translations As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
        Get
            ' Returns a new empty dictionary on each read, and the setter ignores its value, so
            ' entries added to the returned dictionary are not kept.
            Return New Dictionary(Of String, String)
        End Get
        Set(ByVal value As System.Collections.Generic.Dictionary(Of String, String))
            'do nothing
        End Set
    End Property

    Public Property RecordNumber As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal value As Integer)
            _recordNumber = value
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
            ' The first read runs the checks, and later reads reuse _isValid until a property
            ' change resets the flag.
            If Not _hasBeenValidated Then Validate()
            Return _isValid
        End Get
    End Property

    Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    ''' <summary>
    ''' Raised through OnPropertyChanged, which the setters call only when the value actually
    ''' differs, so assigning an equal value leaves the cached result and the error list as they
    ''' are.
    ''' </summary>
    Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PropertyChanged
        'if any of fields change then need to revalidate
        _hasBeenValidated = False

        'clear out previous errors
        _validationErrors.Clear()
    End Sub

    ''' <summary>
    ''' Records every failing check rather than stopping at the first one, so a record can gather
    ''' several messages in one pass.
    ''' </summary>
    Private Sub Validate()
        'start off assuming is valid
        _isValid = True

        'do not allow blank store number
        If String.IsNullOrEmpty(StoreNumber) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.ValidationError, String.Format("Store Number missing")))
        End If

        'do not allow blank EntityID
        If EntityID = 0 Or EntityID = Long.MinValue Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.ValidationError, String.Format("EntityID missing")))
        End If

        'do not allow blank VendorID
        If VendorID = 0 Or VendorID = Long.MinValue Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.ValidationError, String.Format("Vendor ID missing")))
        End If

        'do not allow blank PurchaseOrderNumber
        If PurchaseOrderNumber = Long.MinValue Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.ValidationError, String.Format("Purchase Order Number missing")))
        End If

        ' The item messages do not name the item, so two items both missing a vendor item code
        ' produce two identical messages.
        For Each orci As OrderConfirmationImportItem In MultiItemList
            'do not allow a blank VendorItemCode 
            If String.IsNullOrEmpty(orci.VendorItemCode) Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.ValidationError, String.Format("Vendor Item Code missing")))
            End If

            'do not allow a blank Message Code
            If String.IsNullOrEmpty(orci.MessageCode) Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.ValidationError, String.Format("Message Code missing")))
            End If

            'do not allow a blank NewVendorItemCode
            If String.IsNullOrEmpty(orci.NewVendorItemCode) Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.ValidationError, String.Format("New Vendor Item Code missing")))
            End If

            'do not allow Quantity to be blank
            If orci.Quantity = Decimal.MinValue Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.ValidationError, String.Format("Item Quantity missing")))
            End If
        Next

        'again only use the external validator if everything else has passed.
        If _isValid AndAlso Not _validator Is Nothing Then
            _isValid = _validator.Validate(Me)
        End If

        'mark that data has been validated so will not unnecessarily re-run validation rules
        _hasBeenValidated = True
    End Sub

    ''' <summary>
    ''' Backing field for PurchaseOrderNumber.
    ''' </summary>
    Private _purchaseOrderNumber As Long

#Region " Properties "
    
    Public Overridable Property EntityID As Long
        Get
            Return _entityID
        End Get
        Set(value As Long)
            ' The cache is cleared even when the new value equals the old one; only the property
            ' change event depends on an actual difference.
            _items = Nothing
            If _entityID <> value Then
                _entityID = value
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property
    Private _entityID As Long

    Public Overridable Property StoreNumber As String
        Get
            Return _storeNumber
        End Get
        Set(value As String)
            _items = Nothing
            ' VB string comparison treats Nothing and String.Empty as equal, so changing between
            ' them neither stores the new value nor raises PropertyChanged. For example, assigning
            ' String.Empty to a Nothing StoreNumber leaves it Nothing.
            If _storeNumber <> value Then
                _storeNumber = value
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property
    Private _storeNumber As String

    Public Overridable Property VendorName As String
        Get
            Return _vendorName
        End Get
        Set(value As String)
            _items = Nothing
            If _vendorName <> value Then
                _vendorName = value
                OnPropertyChanged("VendorName")
            End If
        End Set
    End Property
    Private _vendorName As String

    Public Overridable Property VendorCode As String
        Get
            Return _vendorCode
        End Get
        Set(value As String)
            _items = Nothing
            If _vendorCode <> value Then
                _vendorCode = value
                OnPropertyChanged("VendorCode")
            End If
        End Set
    End Property
    Private _vendorCode As String

    Public Overridable Property PurchaseOrderNumber As Long
        Get
            Return _purchaseOrderNumber
        End Get
        Set(value As Long)
            _items = Nothing
            If _purchaseOrderNumber <> value Then
                _purchaseOrderNumber = value
                OnPropertyChanged("PurchaseOrderNumber")
            End If
        End Set
    End Property

    Public Overridable Property VendorID As Long
        Get
            Return _vendorID
        End Get
        Set(value As Long)
            _items = Nothing
            If _vendorID <> value Then
                _vendorID = value
                OnPropertyChanged("VendorID")
            End If
        End Set
    End Property
    Private _vendorID As Long

#End Region

#Region " Constructors "

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Sets the fields directly, so no property change fires; the record still starts unvalidated
    ''' because _hasBeenValidated begins False.
    ''' </summary>
    Public Sub New(ByVal entityID As Long, ByVal storeNumber As String, ByVal vendorName As String, ByVal vendorCode As String, ByVal purchaseOrderNumber As Long, ByVal vendorID As Long)
        _entityID = entityID
        _storeNumber = storeNumber
        _vendorName = vendorName
        _vendorCode = vendorCode
        _purchaseOrderNumber = purchaseOrderNumber
        _vendorID = vendorID
    End Sub

    ''' <summary>
    ''' Missing values fall back to Nothing for strings and Long.MinValue for numbers. Such a record
    ''' fails Validate on store number, EntityID, VendorID and purchase order number.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        _entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "EntityID", Long.MinValue)
        _storeNumber = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of String)(row, "StoreNumber", Nothing)
        _vendorName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of String)(row, "VendorName", Nothing)
        _vendorCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of String)(row, "VendorCode", Nothing)
        _purchaseOrderNumber = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "PurchaseOrderNumber", Long.MinValue)
        _vendorID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "VendorID", Long.MinValue)
    End Sub

    ''' <summary>
    ''' Same fallbacks as the row constructor. The reader is closed unless closeAfterRead is False,
    ''' which a caller reading several rows must pass.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        _storeNumber = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
        _vendorName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "VendorName", Nothing)
        _vendorCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "VendorCode", Nothing)
        _purchaseOrderNumber = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "PurchaseOrderNumber", Long.MinValue)
        _vendorID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "VendorID", Long.MinValue)
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Strings fall back to String.Empty here rather than Nothing; Validate treats both as a
    ''' missing store number.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        _storeNumber = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "StoreNumber", String.Empty)
        _vendorName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "VendorName", String.Empty)
        _vendorCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "VendorCode", String.Empty)
        _purchaseOrderNumber = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "PurchaseOrderNumber", Long.MinValue)
        _vendorID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "VendorID", Long.MinValue)
    End Sub

    ''' <summary>
    ''' Copies through the setters, so the new instance raises PropertyChanged for each value that
    ''' differs from its defaults. MultiItemList is not copied; the copy keeps its own new empty
    ''' list.
    ''' </summary>
    Public Sub New(ByVal source As OrderConfirmationImport)
        EntityID = source.EntityID
        StoreNumber = source.StoreNumber
        VendorName = source.VendorName
        VendorCode = source.VendorCode
        PurchaseOrderNumber = source.PurchaseOrderNumber
        VendorID = source.VendorID
    End Sub

#End Region

#Region " Items "

    ''' <summary>
    ''' Holds only the six header values, under their property names; MultiItemList and the import
    ''' state are left out. The cache is rebuilt after any setter clears it.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("EntityID", _entityID)
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("VendorName", _vendorName)
                _items.Add("VendorCode", _vendorCode)
                _items.Add("PurchaseOrderNumber", _purchaseOrderNumber)
                _items.Add("VendorID", _vendorID)
            End If
            Return _items
        End Get
    End Property
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Empty "

    ''' <summary>
    ''' Shared by every caller and built on first access. Because of VB string equality, assigning
    ''' String.Empty to these still-Nothing fields leaves them Nothing.
    ''' </summary>
    Public Shared ReadOnly Property Empty As OrderConfirmationImport
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New OrderConfirmationImport()
                With emptyInstance
                    .EntityID = Long.MinValue
                    .StoreNumber = String.Empty
                    .VendorName = String.Empty
                    .VendorCode = String.Empty
                    .PurchaseOrderNumber = Long.MinValue
                    .VendorID = Long.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    Private Shared _empty As OrderConfirmationImport

#End Region

#Region " Properties "

    ''' <summary>
    ''' Lists the same six properties as Items, in the same order, looked up by name. A renamed
    ''' property would yield Nothing here until its string is updated.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim infoList As New RENVATEC.Utilities.PropertyInfoCollection
        Dim objType As Type = GetType(OrderConfirmationImport)
        infoList.Add(objType.GetProperty("EntityID"))
        infoList.Add(objType.GetProperty("StoreNumber"))
        infoList.Add(objType.GetProperty("VendorName"))
        infoList.Add(objType.GetProperty("VendorCode"))
        infoList.Add(objType.GetProperty("PurchaseOrderNumber"))
        infoList.Add(objType.GetProperty("VendorID"))
        Return infoList
    End Function

    ''' <summary>
    ''' Delegates to PropertyInformation, so readers built from this type expose only the six header
    ''' properties.
    ''' </summary>
    Public Shared Overloads Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

    
End Class
