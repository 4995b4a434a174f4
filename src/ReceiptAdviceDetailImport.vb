' Holds one line item of an imported receipt advice: a vendor item code, received, ordered and
' shipped quantities, item identity, purchase unit and price, and three order-matching flags.
' Instances are filled from a DataRow, an IDataReader, a name/value dictionary, explicit arguments
' or another instance. The row, reader and dictionary sources all pass Double.MinValue for the
' quantities, Decimal.MinValue for the price and 0 for ItemId as defaults, the same values Empty
' uses. Setters raise change notifications only when the value really differs, and they drop the
' cached Items dictionary so it is rebuilt from current fields. Validation runs lazily the first
' time IsValid is read and tags each error with the header and line record numbers.
Imports System
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

''' <summary>
''' The XmlIgnore attributes on Translations, ExternalValidator and Items keep those members out of
''' XML serialization, while the twelve data properties are serialized.
''' </summary>
<Serializable()> _
Public Class ReceiptAdviceDetailImport
    Inherits EntityBase
    Implements IImportable
#Region "IImportable Interface"
    ''' <summary>
    ''' Used as the line item number in validation messages, after HeaderRecordNumber.
    ''' </summary>
    Private _recordNumber As Integer
    ''' <summary>
    ''' Number of the header record this detail belongs to; it is not part of IImportable but
    ''' appears first in every validation message.
    ''' </summary>
    Private _headerRecordNumber As Integer
    Private _recordImported As Boolean = False
    ''' <summary>
    ''' Starts True, so a record counts as having the right field count until something sets it
    ''' False.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True

    Public Property HeaderRecordNumber() As Integer
        Get
            Return _headerRecordNumber
        End Get
        Set(ByVal value As Integer)
            _headerRecordNumber = value
        End Set
    End Property
    ''' <summary>
    ''' Translations for EntityBase
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Shadows Property Translations() As Dictionary(Of String, String) Implements IImportable.Translations
        Get
            ' A new empty dictionary is returned on every read and the setter stores nothing, so
            ' this class supplies no translations.
            Return New Dictionary(Of String, String)
        End Get
        Set(ByVal value As Dictionary(Of String, String))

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
    Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
        ' No entity ID is exposed; callers always get a null Long?.
        Return Nothing
    End Function
    ''' <summary>
    ''' A unique identifier for the record based on the concatenation of PrimaryKey values if such exist.
    ''' </summary>
    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            ' The getter returns String.Empty regardless of the field values.
            Return String.Empty
        End Get
    End Property
    ''' <summary>
    ''' Flag that the import process uses to determine that the row has been imported
    ''' </summary>
    ''' <value>True, has been imported</value>
    ''' <returns>Whether it has been imported</returns>
    Public Property RecordImported() As [Boolean] Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(ByVal value As [Boolean])
            _recordImported = value
        End Set
    End Property
#End Region
#Region "IValidatable Interface"
    Private _isValid As Boolean
    ''' <summary>
    ''' Created once per instance and only appended to by Validate; ValidationErrors hands out this
    ''' same list, not a copy.
    ''' </summary>
    Private _validationErrors As New MxEventList
    Private _validator As IValidator
    ''' <summary>
    ''' Set by Validate so IsValid runs the checks only once per instance; nothing in this class
    ''' resets it, so the first result is kept for the instance's lifetime.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False
    ''' <summary>
    ''' Gets or sets an external validation class
    ''' </summary>

    <Xml.Serialization.XmlIgnore()> _
    Public Property ExternalValidator() As IValidator Implements IValidatable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal value As IValidator)
            _validator = value
        End Set
    End Property
    ''' <summary>
    ''' Determine if this object is valid for saving.
    ''' </summary>
    ''' <returns>True is valid, False is not</returns>
    Public ReadOnly Property IsValid() As Boolean Implements IValidatable.IsValid
        Get
            ' Validation is deferred until the first read. For example, a record built with a
            ' blank vendor code reports False here and gains one error on that first read; later
            ' reads return the stored result without adding errors.
            If Not _hasBeenValidated Then
                Validate()
            End If

            Return _isValid
        End Get
    End Property
    ''' <summary>
    ''' The collection of errors.
    ''' </summary>
    ''' <returns>Returns a collection of errors</returns>
    Public ReadOnly Property ValidationErrors() As MxEventList Implements IValidatable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property
    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(ByVal value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property
#Region "Validate Function"
    ''' <summary>
    ''' The vendor code and received quantity are checked independently, so one record can collect
    ''' up to two errors, one for each.
    ''' </summary>
    Private Sub Validate()
        ' Starts as valid; any failed rule below sets it to False and none sets it back.
        _isValid = True
        'check the Vendor Item Code rule
        If String.IsNullOrEmpty(VendorItemCode) Then
            _isValid = False
            ' With HeaderRecordNumber 3 and RecordNumber 7 the message reads Import Record #3,
            ' Line Item #7: Missing Vendor Item Code.
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Errors, String.Format("Import Record #{0}, Line Item #{1}: Missing Vendor Item Code", HeaderRecordNumber, RecordNumber)))
        End If

        ' Double.MinValue is the default the row, reader and dictionary constructors pass for this
        ' field, so it is treated as missing. It must be tested before the negative check because
        ' MinValue is itself below zero and would otherwise be reported as a negative quantity.
        If ReceivedQuantity = Double.MinValue Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Errors, String.Format("Import Record #{0}, Line Item #{1}: Missing Received Quantity", HeaderRecordNumber, RecordNumber)))
        ElseIf ReceivedQuantity < 0 Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Errors, String.Format("Import Record #{0}, Line Item #{1}: Received Quantity cannot be less than zero", HeaderRecordNumber, RecordNumber)))
        End If


        'Set the _hasBeenValidated field to true
        _hasBeenValidated = True
    End Sub
#End Region
#End Region
#Region "Constructors"
    ''' <summary>
    ''' New ReceiptAdviceDetailImport
    ''' </summary>
    Public Sub New()
        ' Leaves every field at its language default (Nothing, 0, False), not the sentinel values
        ' Empty assigns.
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Assigns the backing fields directly, so no change notifications fire and the Items cache is
    ''' built only on its first read.
    ''' </summary>
    Public Sub New(ByVal vendorItemCode As String, ByVal receivedQuantity As Double, ByVal itemId As Long, ByVal itemCode As String, ByVal orderedQuantity As Double, ByVal shippedQuantity As Double, ByVal purchaseUnit As String, ByVal purchasePrice As Decimal, ByVal description As String, ByVal isInOrder As Boolean, ByVal isInImport As Boolean, ByVal isMatchedOrder As Boolean)
        MyBase.New()
        _vendorItemCode = vendorItemCode
        _receivedQuantity = receivedQuantity
        _itemId = itemId
        _itemCode = itemCode
        _orderedQuantity = orderedQuantity
        _shippedQuantity = shippedQuantity
        _purchaseUnit = purchaseUnit
        _purchasePrice = purchasePrice
        _description = description
        _isInOrder = isInOrder
        _isInImport = isInImport
        _isMatchedOrder = isMatchedOrder
    End Sub
    ''' <summary>
    ''' New ReceiptAdviceDetailImport - with data row
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        MyBase.New()
        ' Missing string columns default to Nothing here, while the dictionary constructor uses
        ' String.Empty; Validate's IsNullOrEmpty check treats both the same way.
        _vendorItemCode = DataHelper.TryGetValueFromRow(Of String)(row, "VendorItemCode", Nothing)
        ' Quantities and price default to their type's MinValue; of these, Validate inspects only
        ' ReceivedQuantity for that value.
        _receivedQuantity = DataHelper.TryGetValueFromRow(Of Double)(row, "ReceivedQuantity", Double.MinValue)
        _itemId = DataHelper.TryGetValueFromRow(Of Int64)(row, "ItemId", 0)
        _itemCode = DataHelper.TryGetValueFromRow(Of String)(row, "ItemCode", Nothing)
        _orderedQuantity = DataHelper.TryGetValueFromRow(Of Double)(row, "OrderedQuantity", Double.MinValue)
        _shippedQuantity = DataHelper.TryGetValueFromRow(Of Double)(row, "ShippedQuantity", Double.MinValue)
        _purchaseUnit = DataHelper.TryGetValueFromRow(Of String)(row, "PurchaseUnit", Nothing)
        _purchasePrice = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PurchasePrice", Decimal.MinValue)
        _description = DataHelper.TryGetValueFromRow(Of String)(row, "Description", Nothing)
        _isInOrder = DataHelper.TryGetValueFromRow(Of Boolean)(row, "IsInOrder", False)
        _isInImport = DataHelper.TryGetValueFromRow(Of Boolean)(row, "IsInImport", False)
        _isMatchedOrder = DataHelper.TryGetValueFromRow(Of Boolean)(row, "IsMatchedOrder", False)
    End Sub
    ''' <summary>
    ''' New ReceiptAdviceDetailImport - with DataReader
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' This overload closes the reader after one row, so code that loops over a reader must
        ' call the two-argument form with False.
        Me.New(reader, True)
    End Sub
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        ' The constructor never calls Read, so the reader must already be positioned on the row to
        ' load.
        _vendorItemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorItemCode", Nothing)
        _receivedQuantity = DataHelper.TryGetValueFromReader(Of Double)(reader, "ReceivedQuantity", Double.MinValue)
        _itemId = DataHelper.TryGetValueFromReader(Of Int64)(reader, "ItemId", 0)
        _itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _orderedQuantity = DataHelper.TryGetValueFromReader(Of Double)(reader, "OrderedQuantity", Double.MinValue)
        _shippedQuantity = DataHelper.TryGetValueFromReader(Of Double)(reader, "ShippedQuantity", Double.MinValue)
        _purchaseUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "PurchaseUnit", Nothing)
        _purchasePrice = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PurchasePrice", Decimal.MinValue)
        _description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _isInOrder = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsInOrder", False)
        _isInImport = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsInImport", False)
        _isMatchedOrder = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsMatchedOrder", False)
        If closeAfterRead Then
            ' Closing happens only after every field has been read from the current row.
            reader.Close()
        End If
    End Sub
    ''' <summary>
    ''' New ReceiptAdviceDetailImport - with name value list in a Dictionary.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        ' String defaults here are String.Empty rather than Nothing, unlike the row and reader
        ' constructors.
        _vendorItemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorItemCode", String.Empty)
        _receivedQuantity = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ReceivedQuantity", Double.MinValue)
        _itemId = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ItemId", 0)
        _itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        _orderedQuantity = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "OrderedQuantity", Double.MinValue)
        _shippedQuantity = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ShippedQuantity", Double.MinValue)
        _purchaseUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PurchaseUnit", String.Empty)
        _purchasePrice = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PurchasePrice", Decimal.MinValue)
        _description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _isInOrder = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsInOrder", False)
        _isInImport = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsInImport", False)
        _isMatchedOrder = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsMatchedOrder", False)
    End Sub
    ''' <summary>
    ''' Shallow copy from an existing object.
    ''' </summary>
    Public Sub New(ByVal source As ReceiptAdviceDetailImport)
        MyBase.New()
        ' Goes through the property setters, so each copied value that differs from the new
        ' instance's defaults raises OnPropertyChanged. Record numbers, import flags, field-count
        ' flag and validation state are not copied and start fresh.
        VendorItemCode = source.VendorItemCode
        ReceivedQuantity = source.ReceivedQuantity
        ItemId = source.ItemId
        ItemCode = source.ItemCode
        OrderedQuantity = source.OrderedQuantity
        ShippedQuantity = source.ShippedQuantity
        PurchaseUnit = source.PurchaseUnit
        PurchasePrice = source.PurchasePrice
        Description = source.Description
        IsInOrder = source.IsInOrder
        IsInImport = source.IsInImport
        IsMatchedOrder = source.IsMatchedOrder
    End Sub
#End Region
#Region "Constants"
#End Region
#Region "Private Variables"
    ''' <summary>
    ''' Backing fields are hidden from the debugger's variable windows, so inspect values through
    ''' the properties or Items.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorItemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _receivedQuantity As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemId As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _orderedQuantity As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _shippedQuantity As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _purchaseUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _purchasePrice As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _isInOrder As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _isInImport As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _isMatchedOrder As Boolean
    ''' <summary>
    ''' Lazily built shared instance returned by Empty; one object is shared by every caller.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ReceiptAdviceDetailImport
    ''' <summary>
    ''' Cache of field values for Items; each setter that changes a value sets it back to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region
#Region "Properties"
    Public Overridable Property VendorItemCode() As String
        Get
            Return _vendorItemCode
        End Get
        Set(ByVal value As String)
            ' Three cases count as a change: Nothing to a value, a value to a different value, and
            ' a value to Nothing. OrElse short-circuiting means Equals is only called when the old
            ' value is not Nothing. Old Nothing and new Nothing fails all three clauses without
            ' calling Equals. The comparison is ordinal and case-sensitive, so changing "a" to "A"
            ' is a change.
            If (_vendorItemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _vendorItemCode.Equals(value)) OrElse (value Is Nothing AndAlso _vendorItemCode IsNot Nothing) Then
                _vendorItemCode = value
                _items = Nothing
                OnPropertyChanged("VendorItemCode")
            End If
        End Set
    End Property
    Public Overridable Property ReceivedQuantity() As Double
        Get
            Return _receivedQuantity
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats two NaN values as equal, so assigning NaN over NaN raises no
            ' change.
            If Not _receivedQuantity.Equals(value) Then
                _receivedQuantity = value
                _items = Nothing
                OnPropertyChanged("ReceivedQuantity")
            End If
        End Set
    End Property
    Public Overridable Property ItemId() As Long
        Get
            Return _itemId
        End Get
        Set(ByVal value As Long)
            If Not _itemId.Equals(value) Then
                _itemId = value
                _items = Nothing
                OnPropertyChanged("ItemId")
            End If
        End Set
    End Property
    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            ' Same null-aware three-case comparison as VendorItemCode, so clearing the code to
            ' Nothing also invalidates Items and notifies.
            If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                _itemCode = value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property
    Public Overridable Property OrderedQuantity() As Double
        Get
            Return _orderedQuantity
        End Get
        Set(ByVal value As Double)
            If Not _orderedQuantity.Equals(value) Then
                _orderedQuantity = value
                _items = Nothing
                OnPropertyChanged("OrderedQuantity")
            End If
        End Set
    End Property
    Public Overridable Property ShippedQuantity() As Double
        Get
            Return _shippedQuantity
        End Get
        Set(ByVal value As Double)
            If Not _shippedQuantity.Equals(value) Then
                _shippedQuantity = value
                _items = Nothing
                OnPropertyChanged("ShippedQuantity")
            End If
        End Set
    End Property
    Public Overridable Property PurchaseUnit() As String
        Get
            Return _purchaseUnit
        End Get
        Set(ByVal value As String)
            If (_purchaseUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _purchaseUnit.Equals(value)) OrElse (value Is Nothing AndAlso _purchaseUnit IsNot Nothing) Then
                _purchaseUnit = value
                _items = Nothing
                OnPropertyChanged("PurchaseUnit")
            End If
        End Set
    End Property
    Public Overridable Property PurchasePrice() As Decimal
        Get
            Return _purchasePrice
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value and ignores scale, so replacing 1.0 with 1.00
            ' raises no change and keeps the cached Items.
            If Not _purchasePrice.Equals(value) Then
                _purchasePrice = value
                _items = Nothing
                OnPropertyChanged("PurchasePrice")
            End If
        End Set
    End Property
    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            If (_description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property
    Public Overridable Property IsInOrder() As Boolean
        Get
            Return _isInOrder
        End Get
        Set(ByVal value As Boolean)
            If Not _isInOrder.Equals(value) Then
                _isInOrder = value
                _items = Nothing
                OnPropertyChanged("IsInOrder")
            End If
        End Set
    End Property
    Public Overridable Property IsInImport() As Boolean
        Get
            Return _isInImport
        End Get
        Set(ByVal value As Boolean)
            If Not _isInImport.Equals(value) Then
                _isInImport = value
                _items = Nothing
                OnPropertyChanged("IsInImport")
            End If
        End Set
    End Property
    Public Overridable Property IsMatchedOrder() As Boolean
        Get
            Return _isMatchedOrder
        End Get
        Set(ByVal value As Boolean)
            If Not _isMatchedOrder.Equals(value) Then
                _isMatchedOrder = value
                _items = Nothing
                OnPropertyChanged("IsMatchedOrder")
            End If
        End Set
    End Property
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built on the first read after construction or after any changing setter. The values
            ' are boxed snapshots, so a dictionary already handed out keeps its old values after a
            ' field changes, while the next read builds a new one.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Keys match the property names and follow the order used by PropertyInformation
                ' and the constructors.
                _items.Add("VendorItemCode", _vendorItemCode)
                _items.Add("ReceivedQuantity", _receivedQuantity)
                _items.Add("ItemId", _itemId)
                _items.Add("ItemCode", _itemCode)
                _items.Add("OrderedQuantity", _orderedQuantity)
                _items.Add("ShippedQuantity", _shippedQuantity)
                _items.Add("PurchaseUnit", _purchaseUnit)
                _items.Add("PurchasePrice", _purchasePrice)
                _items.Add("Description", _description)
                _items.Add("IsInOrder", _isInOrder)
                _items.Add("IsInImport", _isInImport)
                _items.Add("IsMatchedOrder", _isMatchedOrder)

            End If
            Return _items
        End Get
    End Property
    Public Shared ReadOnly Property Empty() As ReceiptAdviceDetailImport
        Get
            ' Created on first access. The default constructor leaves ReceivedQuantity at 0, so
            ' setting it to Double.MinValue here raises a change, while ItemId = 0 does not.
            ' Because the instance is shared, setting a property on it changes what every later
            ' Empty read returns.
            If _empty Is Nothing Then
                Dim emptyInstance As New ReceiptAdviceDetailImport()
                With emptyInstance
                    .VendorItemCode = String.Empty
                    .ReceivedQuantity = Double.MinValue
                    .ItemId = 0
                    .ItemCode = String.Empty
                    .OrderedQuantity = Double.MinValue
                    .ShippedQuantity = Double.MinValue
                    .PurchaseUnit = String.Empty
                    .PurchasePrice = Decimal.MinValue
                    .Description = String.Empty
                    .IsInOrder = False
                    .IsInImport = False
                    .IsMatchedOrder = False
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region
#Region "Methods"
#Region "Normal Methods"
    ''' <summary>
    ''' Properties are looked up by name, so after a property is renamed GetProperty returns Nothing
    ''' and that Nothing is passed to Add; the strings here must follow any rename.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim list As New PropertyInfoCollection
        Dim type As Type = GetType(ReceiptAdviceDetailImport)
        list.Add(type.GetProperty("VendorItemCode"))
        list.Add(type.GetProperty("ReceivedQuantity"))
        list.Add(type.GetProperty("ItemId"))
        list.Add(type.GetProperty("ItemCode"))
        list.Add(type.GetProperty("OrderedQuantity"))
        list.Add(type.GetProperty("ShippedQuantity"))
        list.Add(type.GetProperty("PurchaseUnit"))
        list.Add(type.GetProperty("PurchasePrice"))
        list.Add(type.GetProperty("Description"))
        list.Add(type.GetProperty("IsInOrder"))
        list.Add(type.GetProperty("IsInImport"))
        list.Add(type.GetProperty("IsMatchedOrder"))
        Return list
    End Function
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' The reader constructor reads columns with the same names as these properties, so the
        ' same list serves both.
        Return PropertyInformation()
    End Function
#End Region
#End Region
End Class
