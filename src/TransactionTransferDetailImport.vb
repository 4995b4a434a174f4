''' <summary>
''' Represents one imported transfer line item: an item code, box, inner and inventory-unit
''' quantities, a unit cost, a resolved item ID, a transfer quantity and three transfer unit
''' strings. Instances are filled from a DataRow, an IDataReader or an IDictionary, where missing
''' quantities, cost and ID fall back to their type's MinValue, or copied from another instance. The
''' first read of IsValid runs the private Validate, which adds one MxEvent per failed check to
''' ValidationErrors and caches the outcome. Setters call OnPropertyChanged on real changes and drop
''' the Items dictionary so its next read shows the new values. Set HeaderRecordNumber and
''' RecordNumber before IsValid is first read, because the error messages embed them.
''' </summary>
<Serializable()> _
Public Class TransactionTransferDetailImport
  Inherits Brinofen.Common.Domain.EntityBase
  Implements IImportable

  ''' <summary>
  ''' Written only by Validate, so it holds a real result only once _hasBeenValidated is True.
  ''' </summary>
  Private _isValid As Boolean
  Private _validationErrors As MxEventList = New MxEventList
  Private _validator As IValidator
  ''' <summary>
  ''' Once True, IsValid returns the cached _isValid and Validate does not run again for this
  ''' instance.
  ''' </summary>
  Private _hasBeenValidated As Boolean = False

#Region " Importable Implementation  "

  Private _recordNumber As Integer
  ''' <summary>
  ''' Number of the header record this line belongs to; with RecordNumber it locates errors, as in
  ''' "Import Record #3, Line Item #7: Missing Item Code".
  ''' </summary>
  Private _headerRecordNumber As Integer
  Public Property HeaderRecordNumber() As Integer
    Get
      Return _headerRecordNumber
    End Get
    Set(ByVal value As Integer)
      _headerRecordNumber = value
    End Set
  End Property

  ' Not used but required from Interface
  <System.Xml.Serialization.XmlIgnore()> _
  Public Property Translations() As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
    Get
      ' A new empty dictionary on every read; the setter ignores its value.
      Return New System.Collections.Generic.Dictionary(Of String, String)
    End Get
    Set(ByVal value As Dictionary(Of String, String))
      ' No Operation
    End Set
  End Property


  Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
    Get
      Return _recordNumber
    End Get
    Set(ByVal Value As Integer)
      _recordNumber = Value
    End Set
  End Property

  Public Function GetEntityID() As System.Nullable(Of Long) Implements IImportable.GetEntityID
    ' Always Nothing, so the line offers no entity ID of its own.
    Return Nothing
  End Function

  Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
    Get
      Return String.Empty
    End Get
  End Property

  Private _recordImported As Boolean = False
  Public Property RecordImported() As Boolean Implements IImportable.RecordImported
    Get
      Return _recordImported
    End Get
    Set(ByVal Value As Boolean)
      _recordImported = Value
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
      ' Validates only on the first read; property changes made after that neither change the
      ' result nor add new errors.
      If Not _hasBeenValidated Then
        Validate()
      End If
      Return _isValid
    End Get
  End Property

  Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
    Get
      Return _validationErrors
    End Get
  End Property

  ''' <summary>
  ''' Defaults to True; nothing in this class changes it.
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

  Private Sub Validate()

    ' Starts valid and lets each failing check switch it off; the checks are independent, so one
    ' line can collect several errors.
    _isValid = True

    ' Catches both Nothing, the row and reader fallback, and String.Empty, the dictionary
    ' fallback, for a missing item code.
    If String.IsNullOrEmpty(ItemCode) Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Line Item #{1}: Missing Item Code", HeaderRecordNumber, RecordNumber)))
    End If

    ' Raise error if ItemID does not exist in database
    If ItemID.Equals(Long.MinValue) Then
      ' Long.MinValue is the fallback every constructor uses when no ItemID is supplied, so a line
      ' with no code and no ID gets both this error and the missing-code error.
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Line Item #{1}: Unrecognised Item Code {2} ", HeaderRecordNumber, RecordNumber, ItemCode)))
    End If

    ' Missing quantities fall back to Double.MinValue, which is negative, so an absent BoxQty is
    ' reported here as negative, with Double.MinValue in the message, rather than as missing; zero
    ' passes.
    If BoxQty < 0 Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Line Item #{1}: BoxQty cannot be negative {2} ", HeaderRecordNumber, RecordNumber, BoxQty)))
    End If

    If InnerQty < 0 Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Line Item #{1}: InnerQty cannot be negative {2} ", HeaderRecordNumber, RecordNumber, InnerQty)))
    End If

    ' UnitCost and TransferQty are not checked, and TransferQty falls back to 0, so neither can
    ' make a line invalid.
    If InventoryUnitQty < 0 Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Line Item #{1}: InventoryUnitQty cannot be negative {2} ", HeaderRecordNumber, RecordNumber, InventoryUnitQty)))
    End If

    ' Set after every check has run, so a later IsValid read returns _isValid without adding the
    ' same errors again.
    _hasBeenValidated = True

  End Sub
#End Region

#Region " Persistent properties  "

#Region " ItemCode "
  Private _itemCode As String
  Public Overridable Property ItemCode() As String
    Get
      Return _itemCode
    End Get
    Set(ByVal Value As String)
      ' True when exactly one side is Nothing, or both are set and differ by case-sensitive
      ' String.Equals; reassigning the current value raises no event.
      If (_itemCode Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Value.Equals(_itemCode) = False) OrElse (Value Is Nothing AndAlso _itemCode IsNot Nothing) Then
        _itemCode = Value
        _items = Nothing
        OnPropertyChanged("ItemCode")
      End If

    End Set
  End Property
#End Region

#Region " BoxQty "
  Private _boxQty As Double
  Public Overridable Property BoxQty() As Double
    Get
      Return _boxQty
    End Get
    Set(ByVal Value As Double)
      ' Boxing a Double never gives Nothing, so only the Equals clause decides: 2.0 over 2.0 does
      ' nothing, 2.5 over 2.0 updates and notifies, and because Double.Equals treats NaN as equal
      ' to NaN, NaN over NaN is no change.
      If (CObj(_boxQty) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso _boxQty.Equals(Value) = False) OrElse (CObj(Value) Is Nothing AndAlso CObj(_boxQty) IsNot Nothing) Then
        _boxQty = Value
        ' Dropping the cache forces Items to rebuild with the new quantity on its next read.
        _items = Nothing
        OnPropertyChanged("BoxQty")
      End If

    End Set
  End Property
#End Region

#Region " InnerQty "
  Private _innerQty As Double
  Public Overridable Property InnerQty() As Double
    Get
      Return _innerQty
    End Get
    Set(ByVal Value As Double)
      If (CObj(_innerQty) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso _innerQty.Equals(Value) = False) OrElse (CObj(Value) Is Nothing AndAlso CObj(_innerQty) IsNot Nothing) Then
        _innerQty = Value
        _items = Nothing
        OnPropertyChanged("InnerQty")
      End If

    End Set
  End Property
#End Region

#Region " InventoryUnitQty "
  Private _inventoryUnitQty As Double
  Public Overridable Property InventoryUnitQty() As Double
    Get
      Return _inventoryUnitQty
    End Get
    Set(ByVal Value As Double)
      If (CObj(_inventoryUnitQty) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso _inventoryUnitQty.Equals(Value) = False) OrElse (CObj(Value) Is Nothing AndAlso CObj(_inventoryUnitQty) IsNot Nothing) Then
        _inventoryUnitQty = Value
        _items = Nothing
        OnPropertyChanged("InventoryUnitQty")
      End If

    End Set
  End Property
#End Region

#Region " UnitCost "
  Private _unitCost As Decimal
  Public Overridable Property UnitCost() As Decimal
    Get
      Return _unitCost
    End Get
    Set(ByVal Value As Decimal)
      ' Same boxed comparison, using Decimal.Equals, which compares numeric value: 1.00 over 1.0
      ' counts as no change, so the stored scale stays as it was.
      If (CObj(_unitCost) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso _unitCost.Equals(Value) = False) OrElse (CObj(Value) Is Nothing AndAlso CObj(_unitCost) IsNot Nothing) Then
        _unitCost = Value
        _items = Nothing
        OnPropertyChanged("UnitCost")
      End If

    End Set
  End Property
#End Region

#Region " ItemID "
  ''' <summary>
  ''' Long.MinValue here marks a code with no resolved ID and makes Validate fail the line.
  ''' </summary>
  Private _itemID As Long

  Public Overridable Property ItemID() As Long
    Get
      Return _itemID
    End Get
    Set(ByVal Value As Long)
      If (CObj(_itemID) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso _itemID.Equals(Value) = False) OrElse (CObj(Value) Is Nothing AndAlso CObj(_itemID) IsNot Nothing) Then
        _itemID = Value
        _items = Nothing
        OnPropertyChanged("ItemID")
      End If

    End Set
  End Property
#End Region

#Region " TransferQty "
  Private _transferQty As Double

  Public Overridable Property TransferQty() As Double
    Get
      Return _transferQty
    End Get
    Set(ByVal Value As Double)
      If (CObj(_transferQty) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso _transferQty.Equals(Value) = False) OrElse (CObj(Value) Is Nothing AndAlso CObj(_transferQty) IsNot Nothing) Then
        _transferQty = Value
        _items = Nothing
        OnPropertyChanged("TransferQty")
      End If

    End Set
  End Property
#End Region

#Region " TransferUnit1 "
  Private _transferUnit1 As String

  Public Overridable Property TransferUnit1() As String
    Get
      Return _transferUnit1
    End Get
    Set(ByVal Value As String)
      If (_transferUnit1 Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Value.Equals(_transferUnit1) = False) OrElse (Value Is Nothing AndAlso _transferUnit1 IsNot Nothing) Then
        _transferUnit1 = Value
        _items = Nothing
        OnPropertyChanged("TransferUnit1")
      End If

    End Set
  End Property
#End Region

#Region " TransferUnit2 "
  Private _transferUnit2 As String

  Public Overridable Property TransferUnit2() As String
    Get
      Return _transferUnit2
    End Get
    Set(ByVal Value As String)
      If (_transferUnit2 Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Value.Equals(_transferUnit2) = False) OrElse (Value Is Nothing AndAlso _transferUnit2 IsNot Nothing) Then
        _transferUnit2 = Value
        _items = Nothing
        OnPropertyChanged("TransferUnit2")
      End If

    End Set
  End Property
#End Region

#Region " TransferUnit3 "
  Private _transferUnit3 As String

  Public Overridable Property TransferUnit3() As String
    Get
      Return _transferUnit3
    End Get
    Set(ByVal Value As String)
      If (_transferUnit3 Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Value.Equals(_transferUnit3) = False) OrElse (Value Is Nothing AndAlso _transferUnit3 IsNot Nothing) Then
        _transferUnit3 = Value
        _items = Nothing
        OnPropertyChanged("TransferUnit3")
      End If

    End Set
  End Property
#End Region

#End Region
#Region " Constructors"
  ' Constructors
  Public Sub New()
  End Sub

  Public Sub New( _
  ByVal itemCode As String, _
  ByVal boxQty As Double, _
  ByVal innerQty As Double, _
  ByVal inventoryUnitQty As Double, _
  ByVal unitCost As Decimal, _
   ByVal itemID As Long, _
  ByVal transferQty As Double, _
  ByVal transferUnit1 As String, _
  ByVal transferUnit2 As String, _
  ByVal transferUnit3 As String)
    ' Direct field writes: no notifications are raised, and Items is built on its first read.
    _itemCode = itemCode
    _boxQty = boxQty
    _innerQty = innerQty
    _inventoryUnitQty = inventoryUnitQty
    _unitCost = unitCost
    _itemID = itemID
    _transferQty = transferQty
    _transferUnit1 = transferUnit1
    _transferUnit2 = transferUnit2
    _transferUnit3 = transferUnit3
  End Sub


  'Create a new object from a datarow
  Public Sub New(ByVal row As System.Data.DataRow)
#Region " ItemCode "
    ' Strings missing from the row fall back to Nothing; quantities, UnitCost and ItemID fall back
    ' to their type's MinValue.
    _itemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "ItemCode", Nothing)
#End Region
#Region " BoxQty "
    ' A missing BoxQty therefore later fails the negative check in Validate; the same holds for
    ' InnerQty and InventoryUnitQty below.
    _boxQty = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Double)(row, "BoxQty", Double.MinValue)
#End Region
#Region " InnerQty "
    _innerQty = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Double)(row, "InnerQty", Double.MinValue)
#End Region
#Region " InventoryUnitQty "
    _inventoryUnitQty = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Double)(row, "InventoryUnitQty", Double.MinValue)
#End Region
#Region " UnitCost "
    _unitCost = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "UnitCost", Decimal.MinValue)
#End Region
#Region " ItemID "
    ' Long.MinValue is the marker Validate tests when it reports an unrecognised item code.
    _itemID = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Long)(row, "ItemID", Long.MinValue)
#End Region
#Region " TransferQty "
    ' TransferQty alone falls back to 0 rather than MinValue.
    _transferQty = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Double)(row, "TransferQty", 0)
#End Region
#Region " TransferUnit1 "
    _transferUnit1 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "TransferUnit1", Nothing)
#End Region
#Region " TransferUnit2 "
    _transferUnit2 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "TransferUnit2", Nothing)
#End Region
#Region " TransferUnit3 "
    _transferUnit3 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "TransferUnit3", Nothing)
#End Region

  End Sub


  'Create a new object from an IDataReader
  Public Sub New(ByVal reader As IDataReader)
    ' Delegates with closeAfterRead True, so the caller's reader is closed after all ten columns
    ' are read.
    Me.New(reader, True)
  End Sub

  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

#Region " ItemCode "
    _itemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
#End Region
#Region " BoxQty "
    _boxQty = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "BoxQty", Double.MinValue)
#End Region
#Region " InnerQty "
    _innerQty = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "InnerQty", Double.MinValue)
#End Region
#Region " InventoryUnitQty "
    _inventoryUnitQty = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "InventoryUnitQty", Double.MinValue)
#End Region
#Region " UnitCost "
    _unitCost = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "UnitCost", Decimal.MinValue)
#End Region
#Region " ItemID "
    _itemID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
#End Region
#Region " TransferQty "
    _transferQty = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "TransferQty", 0)
#End Region
#Region " TransferUnit1 "
    _transferUnit1 = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "TransferUnit1", Nothing)
#End Region
#Region " TransferUnit2 "
    _transferUnit2 = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "TransferUnit2", Nothing)
#End Region
#Region " TransferUnit3 "
    _transferUnit3 = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "TransferUnit3", Nothing)
#End Region

    ' With False the reader stays open for the caller.
    If closeAfterRead Then reader.Close()

  End Sub

  'Create a new object from an IDictionary
  Public Sub New(ByVal dictionary As System.Collections.IDictionary)
#Region " ItemCode "
    ' Unlike the row and reader constructors, missing strings here become String.Empty; the
    ' numeric fallbacks are the same.
    _itemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
#End Region
#Region " BoxQty "
    _boxQty = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "BoxQty", Double.MinValue)
#End Region
#Region " InnerQty "
    _innerQty = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "InnerQty", Double.MinValue)
#End Region
#Region " InventoryUnitQty "
    _inventoryUnitQty = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "InventoryUnitQty", Double.MinValue)
#End Region
#Region " UnitCost "
    _unitCost = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "UnitCost", Decimal.MinValue)
#End Region
#Region " ItemID "
    _itemID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
#End Region
#Region " TransferQty "
    _transferQty = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TransferQty", 0)
#End Region
#Region " TransferUnit1 "
    _transferUnit1 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TransferUnit1", String.Empty)
#End Region
#Region " TransferUnit2 "
    _transferUnit2 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TransferUnit2", String.Empty)
#End Region
#Region " TransferUnit3 "
    _transferUnit3 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TransferUnit3", String.Empty)
#End Region

  End Sub


  Public Sub New(ByVal source As TransactionTransferDetailImport)
    ' Copies through the setters, which call OnPropertyChanged for values differing from the
    ' defaults; RecordNumber, HeaderRecordNumber, errors and validation state are not copied, so
    ' the copy validates afresh on its first IsValid read.
    ItemCode = source.ItemCode
    BoxQty = source.BoxQty
    InnerQty = source.InnerQty
    InventoryUnitQty = source.InventoryUnitQty
    UnitCost = source.UnitCost
    ItemID = source.ItemID
    TransferQty = source.TransferQty
    TransferUnit1 = source.TransferUnit1
    TransferUnit2 = source.TransferUnit2
    TransferUnit3 = source.TransferUnit3
  End Sub

#End Region

  Private _items As System.Collections.Generic.Dictionary(Of String, Object)

  <System.Xml.Serialization.XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
    Get
      ' Built lazily from the fields, with numbers stored boxed; keys match the property names in
      ' PropertyInformation's order.
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)
        _items.Add("ItemCode", _itemCode)
        _items.Add("BoxQty", _boxQty)
        _items.Add("InnerQty", _innerQty)
        _items.Add("InventoryUnitQty", _inventoryUnitQty)
        _items.Add("UnitCost", _unitCost)
        _items.Add("ItemID", _itemID)
        _items.Add("TransferQty", _transferQty)
        _items.Add("TransferUnit1", _transferUnit1)
        _items.Add("TransferUnit2", _transferUnit2)
        _items.Add("TransferUnit3", _transferUnit3)
      End If
      Return _items
    End Get
  End Property

  Private Shared _empty As TransactionTransferDetailImport

  Public Shared ReadOnly Property [Empty]() As TransactionTransferDetailImport
    Get
      ' Its values equal the dictionary constructor's fallbacks, so a dictionary with none of the
      ' keys gives the same values; a line holding them fails all five checks: missing code,
      ' unrecognised ID and three negative quantities.
      If _empty Is Nothing Then
        Dim emptyInstance As New TransactionTransferDetailImport
        With emptyInstance
          .ItemCode = String.Empty
          .BoxQty = Double.MinValue
          .InnerQty = Double.MinValue
          .InventoryUnitQty = Double.MinValue
          .UnitCost = Decimal.MinValue
          .ItemID = Long.MinValue
          .TransferQty = 0
          .TransferUnit1 = String.Empty
          .TransferUnit2 = String.Empty
          .TransferUnit3 = String.Empty
        End With
        ' Cached on first access; every later read returns this one shared instance.
        _empty = emptyInstance
      End If
      Return _empty
    End Get
  End Property

  ' All property names so they can be inspected for string lengths.
  Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
    ' Collects the reflected PropertyInfo of all ten persistent properties, in the same order the
    ' constructors read them.
    Dim info As RENVATEC.Utilities.PropertyInfoCollection = New RENVATEC.Utilities.PropertyInfoCollection()
    With GetType(TransactionTransferDetailImport)
      info.Add(.GetProperty("ItemCode"))
      info.Add(.GetProperty("BoxQty"))
      info.Add(.GetProperty("InnerQty"))
      info.Add(.GetProperty("InventoryUnitQty"))
      info.Add(.GetProperty("UnitCost"))
      info.Add(.GetProperty("ItemID"))
      info.Add(.GetProperty("TransferQty"))
      info.Add(.GetProperty("TransferUnit1"))
      info.Add(.GetProperty("TransferUnit2"))
      info.Add(.GetProperty("TransferUnit3"))
    End With
    Return info
  End Function

  Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
    ' Returns the same collection as PropertyInformation, since the reader columns use the
    ' property names.
    Return PropertyInformation()
  End Function

End Class
