' Holds one imported sales-order detail line and exposes it to an import process through
' IImportable. The line carries a vendor item code, item and vendor-item IDs, ordered and invoiced
' quantities, a unit, a description, a price, an invoice amount and a taxable flag. Values arrive
' through constructors that read a data reader, a dictionary or another instance. Each model
' property setter clears the cached Items map and raises OnPropertyChanged only when the value
' really changes, and Items rebuilds the map from the fields on the next read. Validation is lazy:
' the first read of IsValid runs Validate.
#Region " Imports "

Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Data
Imports System.Reflection
Imports System.Xml.Serialization
Imports Brinofen.Common
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Enumerations
Imports Brinofen.Common.Exceptions
Imports Brinofen.Common.Interfaces
Imports System.ComponentModel

Imports System.Web.UI.WebControls
Imports RENVATEC.Utilities

Imports System.Diagnostics

#End Region

''' <summary>
''' Members tagged XmlIgnore are left out when an instance is XML-serialized, so Translations,
''' ExternalValidator and Items do not appear in that output.
''' </summary>
<Serializable()> _
Public Class TransactionSalesOrderDetailImport
    Inherits Brinofen.Common.Domain.EntityBase
    Implements Brinofen.BusinessObjects.IImportable

#Region "Validation Code"

    ''' <summary>
    ''' Holds the result of Validate and is read through IsValid, which runs Validate first if it
    ''' has not yet run.
    ''' </summary>
    Private _isValid As Boolean
    ''' <summary>
    ''' ValidationErrors hands out this same list object on every read, so entries one caller adds
    ''' are seen by every later reader.
    ''' </summary>
    Private _validationErrors As MxEventList = New MxEventList()
    Private _validator As IValidator
    ''' <summary>
    ''' Stays False until Validate runs, so the first IsValid read does the work and later reads
    ''' reuse _isValid.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False

    Private _recordNumber As Integer
    Public Property HeaderRecordNumber() As Integer
        Get
            Return _headerRecordNumber
        End Get
        Set(ByVal value As Integer)
            _headerRecordNumber = value
        End Set
    End Property
    Private _headerRecordNumber As Integer
    ''' <summary>
    ''' Each read returns a new, empty dictionary and the setter keeps nothing, so entries added to
    ''' a returned dictionary are lost.
    ''' </summary>
    <XmlIgnore()> Public Property Translations() As Dictionary(Of String, String) Implements IImportable.Translations
        Get
            Return New Dictionary(Of String, String)
        End Get
        Set(ByVal value As Dictionary(Of String, String))

        End Set
    End Property

    ''' <summary>
    ''' Position of this record in the import source, set by the caller; the class only stores it.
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
    ''' Returns Nothing, so no stored entity ID is reported for this record.
    ''' </summary>
    Public Function GetEntityID() As System.Nullable(Of Long) Implements IImportable.GetEntityID
        Return Nothing
    End Function

    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Starts False and is only stored here; the importer sets it.
    ''' </summary>
    Private _recordImported As Boolean = False
    Public Property RecordImported() As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(ByVal value As Boolean)
            _recordImported = value
        End Set
    End Property

    ''' <summary>
    ''' Starts True, so a record counts as having the right field count unless the importer sets it
    ''' to False.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True
    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(ByVal value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property

#Region "Validation"
    ''' <summary>
    ''' Holds the validator supplied by the importer in _validator and hands it back unchanged.
    ''' </summary>
    <XmlIgnore()> Public Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal value As IValidator)
            _validator = value
        End Set
    End Property

    ''' <summary>
    ''' Validates lazily on the first access; because Validate only ever sets _isValid to True, this
    ''' property returns True for any instance.
    ''' </summary>
    Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
        Get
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
    ''' Sets _hasBeenValidated, so IsValid calls this at most once per instance.
    ''' </summary>
    Private Sub Validate()
        _isValid = True
        _hasBeenValidated = True
    End Sub

    ''' <summary>
    ''' Looks up the entry for fieldName and reports whether its Directive value contains the given
    ''' directive. A field with no entry yields False rather than an error, because Contains is
    ''' checked before the collection is indexed.
    ''' </summary>
    Private Function CheckFieldDirective(ByVal validationDirectives As ValidationDirectiveCollection, ByVal fieldName As String, ByVal directive As String) As Boolean
        If validationDirectives.Contains(fieldName) Then
            Return validationDirectives(fieldName).Directive.Contains(directive)
        End If
        Return False
    End Function
#End Region
#End Region


#Region "Model Properties"

    ''' <summary>
    ''' These backing fields are hidden from the debugger so only the public properties show there;
    ''' each setter below clears _items when its value changes.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorItemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorEntityItemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderQuantity As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _invoiceQuantity As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemDescription As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchasePrice As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _invoiceAmount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taxableFlag As Boolean

    Public Overridable Property VendorItemCode() As String
        Get
            Return _vendorItemCode
        End Get
        Set(ByVal Value As String)
            ' AndAlso binds tighter than OrElse, so this is true in three cases: Nothing to a
            ' value, a value to a different value, and a value to Nothing. The first clause must
            ' come first, because when _vendorItemCode is Nothing it short-circuits before Equals
            ' would be called on the null field. Equal values skip the assignment, the cache reset
            ' and the notification.
            If _vendorItemCode Is Nothing AndAlso Value IsNot Nothing OrElse _
               Value IsNot Nothing AndAlso Not _vendorItemCode.Equals(Value) OrElse _
               Value Is Nothing AndAlso _vendorItemCode IsNot Nothing Then
                _vendorItemCode = Value
                ' Dropping the cached map makes the next Items read rebuild it with the new value.
                _items = Nothing
                OnPropertyChanged("VendorItemCode")
            End If
        End Set
    End Property

    Public Overridable Property ItemID() As Long
        Get
            Return _itemID
        End Get
        Set(ByVal Value As Long)
            ' Boxing a Long with CObj never yields Nothing, so the null clauses are never true and
            ' the test reduces to Not _itemID.Equals(Value). Setting 5 over 5 does nothing;
            ' setting 7 over 5 assigns, resets _items and raises the event. The same reduction
            ' holds for the other numeric and Boolean setters below.
            If CObj(_itemID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _itemID.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_itemID) IsNot Nothing Then
                _itemID = Value
                _items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property

    Public Overridable Property VendorEntityItemID() As Long
        Get
            Return _vendorEntityItemID
        End Get
        Set(ByVal Value As Long)
            If CObj(_vendorEntityItemID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _vendorEntityItemID.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_vendorEntityItemID) IsNot Nothing Then
                _vendorEntityItemID = Value
                _items = Nothing
                OnPropertyChanged("VendorEntityItemID")
            End If
        End Set
    End Property

    Public Overridable Property OrderQuantity() As Double
        Get
            Return _orderQuantity
        End Get
        Set(ByVal Value As Double)
            ' Double.Equals treats NaN as equal to NaN, so assigning NaN twice raises one change.
            ' It also treats 0.0 and -0.0 as equal, so switching between them raises none.
            If CObj(_orderQuantity) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _orderQuantity.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_orderQuantity) IsNot Nothing Then
                _orderQuantity = Value
                _items = Nothing
                OnPropertyChanged("OrderQuantity")
            End If
        End Set
    End Property

    Public Overridable Property InvoiceQuantity() As Double
        Get
            Return _invoiceQuantity
        End Get
        Set(ByVal Value As Double)
            If CObj(_invoiceQuantity) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _invoiceQuantity.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_invoiceQuantity) IsNot Nothing Then
                _invoiceQuantity = Value
                _items = Nothing
                OnPropertyChanged("InvoiceQuantity")
            End If
        End Set
    End Property

    Public Overridable Property PurchaseUnit() As String
        Get
            Return _purchaseUnit
        End Get
        Set(ByVal Value As String)
            ' Uses the same three-case test as VendorItemCode. String.Equals is ordinal and
            ' case-sensitive, so changing "kg" to "KG" counts as a change.
            If _purchaseUnit Is Nothing AndAlso Value IsNot Nothing OrElse _
               Value IsNot Nothing AndAlso Not _purchaseUnit.Equals(Value) OrElse _
               Value Is Nothing AndAlso _purchaseUnit IsNot Nothing Then
                _purchaseUnit = Value
                _items = Nothing
                OnPropertyChanged("PurchaseUnit")
            End If
        End Set
    End Property

    Public Overridable Property ItemDescription() As String
        Get
            Return _itemDescription
        End Get
        Set(ByVal Value As String)
            If _itemDescription Is Nothing AndAlso Value IsNot Nothing OrElse _
               Value IsNot Nothing AndAlso Not _itemDescription.Equals(Value) OrElse _
               Value Is Nothing AndAlso _itemDescription IsNot Nothing Then
                _itemDescription = Value
                _items = Nothing
                OnPropertyChanged("ItemDescription")
            End If
        End Set
    End Property

    Public Overridable Property PurchasePrice() As Decimal
        Get
            Return _purchasePrice
        End Get
        Set(ByVal Value As Decimal)
            ' Decimal.Equals compares numeric value only, so replacing 1.0 with 1.00 raises no
            ' change even though the scale differs.
            If CObj(_purchasePrice) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _purchasePrice.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_purchasePrice) IsNot Nothing Then
                _purchasePrice = Value
                _items = Nothing
                OnPropertyChanged("PurchasePrice")
            End If
        End Set
    End Property

    Public Overridable Property InvoiceAmount() As Decimal
        Get
            Return _invoiceAmount
        End Get
        Set(ByVal Value As Decimal)
            If CObj(_invoiceAmount) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _invoiceAmount.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_invoiceAmount) IsNot Nothing Then
                _invoiceAmount = Value
                _items = Nothing
                OnPropertyChanged("InvoiceAmount")
            End If
        End Set
    End Property

    Public Overridable Property TaxableFlag() As Boolean
        Get
            Return _taxableFlag
        End Get
        Set(ByVal Value As Boolean)
            If CObj(_taxableFlag) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _taxableFlag.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_taxableFlag) IsNot Nothing Then
                _taxableFlag = Value
                _items = Nothing
                OnPropertyChanged("TaxableFlag")
            End If
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Leaves every field at its type default: strings are Nothing, numbers are 0 and TaxableFlag
    ''' is False.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the backing fields directly, so no change notification is raised. _items is still
    ''' Nothing here, so Items builds from these values on its first read.
    ''' </summary>
    Public Sub New(ByVal vendorItemCode As String, ByVal itemID As Long, ByVal vendorEntityItemID As Long, ByVal orderQuantity As Double, ByVal invoiceQuantity As Double, ByVal purchaseUnit As String, ByVal itemDescription As String, ByVal purchasePrice As Decimal, ByVal invoiceAmount As Decimal, ByVal taxableFlag As Boolean)
        _vendorItemCode = vendorItemCode
        _itemID = itemID
        _vendorEntityItemID = vendorEntityItemID
        _orderQuantity = orderQuantity
        _invoiceQuantity = invoiceQuantity
        _purchaseUnit = purchaseUnit
        _itemDescription = itemDescription
        _purchasePrice = purchasePrice
        _invoiceAmount = invoiceAmount
        _taxableFlag = taxableFlag
    End Sub

    ''' <summary>
    ''' Delegates with closeAfterRead set to True, so the reader is closed once this record is read.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads each column by name, and the third argument of each helper call is the fallback value.
    ''' Nothing passed for Long or Boolean is that type's default, 0 or False. The vendor-item ID,
    ''' quantities and amounts fall back to their type's MinValue.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _vendorItemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "VendorItemCode", Nothing)
        _itemID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemID", Nothing)
        _vendorEntityItemID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "VendorEntityItemID", Long.MinValue)
        _orderQuantity = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "OrderQuantity", Double.MinValue)
        _invoiceQuantity = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "InvoiceQuantity", Double.MinValue)
        _purchaseUnit = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "PurchaseUnit", Nothing)
        _itemDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ItemDescription", Nothing)
        _purchasePrice = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PurchasePrice", Decimal.MinValue)
        _invoiceAmount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "InvoiceAmount", Decimal.MinValue)
        _taxableFlag = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "TaxableFlag", Nothing)
        ' With closeAfterRead False, the caller keeps ownership of the reader and must close it.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Uses the same mapping as the reader constructor, except that string fields fall back to
    ''' String.Empty instead of Nothing, matching the Empty instance.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _vendorItemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorItemCode", String.Empty)
        _itemID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Nothing)
        _vendorEntityItemID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "VendorEntityItemID", Long.MinValue)
        _orderQuantity = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "OrderQuantity", Double.MinValue)
        _invoiceQuantity = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "InvoiceQuantity", Double.MinValue)
        _purchaseUnit = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PurchaseUnit", String.Empty)
        _itemDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemDescription", String.Empty)
        _purchasePrice = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PurchasePrice", Decimal.MinValue)
        _invoiceAmount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "InvoiceAmount", Decimal.MinValue)
        _taxableFlag = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "TaxableFlag", Nothing)
    End Sub
    ''' <summary>
    ''' Copies through the property setters rather than the fields, so each value that differs from
    ''' the new instance's default raises OnPropertyChanged. A source OrderQuantity of 0 matches the
    ''' default and raises nothing, while a non-null VendorItemCode always raises an event. A
    ''' Nothing source throws NullReferenceException on the first line.
    ''' </summary>
    Public Sub New(ByVal source As TransactionSalesOrderDetailImport)
        Me.VendorItemCode = source.VendorItemCode
        Me.ItemID = source.ItemID
        Me.VendorEntityItemID = source.VendorEntityItemID
        Me.OrderQuantity = source.OrderQuantity
        Me.InvoiceQuantity = source.InvoiceQuantity
        Me.PurchaseUnit = source.PurchaseUnit
        Me.ItemDescription = source.ItemDescription
        Me.PurchasePrice = source.PurchasePrice
        Me.InvoiceAmount = source.InvoiceAmount
        Me.TaxableFlag = source.TaxableFlag
    End Sub

    ''' <summary>
    ''' Built lazily from the backing fields and cached in _items until a setter changes a value.
    ''' The same dictionary object is returned each time, so a caller's edits to it persist until
    ''' the next reset. The keys match the names used in PropertyInformation.
    ''' </summary>
    <XmlIgnore()> Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("VendorItemCode", _vendorItemCode)
                _items.Add("ItemID", _itemID)
                _items.Add("VendorEntityItemID", _vendorEntityItemID)
                _items.Add("OrderQuantity", _orderQuantity)
                _items.Add("InvoiceQuantity", _invoiceQuantity)
                _items.Add("PurchaseUnit", _purchaseUnit)
                _items.Add("ItemDescription", _itemDescription)
                _items.Add("PurchasePrice", _purchasePrice)
                _items.Add("InvoiceAmount", _invoiceAmount)
                _items.Add("TaxableFlag", _taxableFlag)
            End If
            Return _items
        End Get
    End Property
    Private _items As Dictionary(Of String, Object)

#End Region

    ''' <summary>
    ''' Created on first access and then shared by every caller, so assigning a property on it
    ''' changes what all later readers of Empty see. Its values match the dictionary constructor's
    ''' fallbacks: empty strings, 0 for ItemID, False for TaxableFlag and MinValue for the remaining
    ''' numbers.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As TransactionSalesOrderDetailImport
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New TransactionSalesOrderDetailImport()
                With emptyInstance
                    .VendorItemCode = String.Empty
                    ' Nothing converts to 0 for a Long, which equals the default, so this setter
                    ' raises no change. VendorEntityItemID below does raise one, because
                    ' Long.MinValue differs from 0.
                    .ItemID = Nothing
                    .VendorEntityItemID = Long.MinValue
                    .OrderQuantity = Double.MinValue
                    .InvoiceQuantity = Double.MinValue
                    .PurchaseUnit = String.Empty
                    .ItemDescription = String.Empty
                    .PurchasePrice = Decimal.MinValue
                    .InvoiceAmount = Decimal.MinValue
                    .TaxableFlag = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As TransactionSalesOrderDetailImport

#Region "Shared Methods"

    ''' <summary>
    ''' Builds a new collection on every call by looking up each property by name through
    ''' reflection. GetProperty returns Nothing for a name that matches no property, so renaming a
    ''' property means updating its string here and its key in Items.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyInfos As New PropertyInfoCollection()
        Dim t As Type = GetType(TransactionSalesOrderDetailImport)
        propertyInfos.Add(t.GetProperty("VendorItemCode"))
        propertyInfos.Add(t.GetProperty("ItemID"))
        propertyInfos.Add(t.GetProperty("VendorEntityItemID"))
        propertyInfos.Add(t.GetProperty("OrderQuantity"))
        propertyInfos.Add(t.GetProperty("InvoiceQuantity"))
        propertyInfos.Add(t.GetProperty("PurchaseUnit"))
        propertyInfos.Add(t.GetProperty("ItemDescription"))
        propertyInfos.Add(t.GetProperty("PurchasePrice"))
        propertyInfos.Add(t.GetProperty("InvoiceAmount"))
        propertyInfos.Add(t.GetProperty("TaxableFlag"))
        Return propertyInfos
    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation, since the reader constructor maps the same ten
    ''' names.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return TransactionSalesOrderDetailImport.PropertyInformation()
    End Function

#End Region

End Class
