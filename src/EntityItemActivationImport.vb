Imports System.Collections.Generic
Imports System.Data
Imports System.Reflection
Imports RENVATEC.Utilities

<Serializable()> _
Public Class EntityItemActivationImport
  Inherits Brinofen.Common.Domain.EntityBase
  Implements IImportable

#Region " IImportable Implementation "

  ''' <summary>
  ''' Outcome of the most recent Validate run; read only through IsValid, which runs Validate first
  ''' when it has not run yet.
  ''' </summary>
  Private _isValid As Boolean
  ''' <summary>
  ''' NonSerialized, so after deserialization this is Nothing, which is why both ValidationErrors
  ''' and Validate create the list on demand before using it.
  ''' </summary>
  <NonSerialized()> Private _validationErrors As New MxEventList
  ''' <summary>
  ''' The optional extra validator is also NonSerialized, so a deserialized record has none until
  ''' ExternalValidator is assigned again.
  ''' </summary>
  <NonSerialized()> Private _validator As IValidator
  ''' <summary>
  ''' Because this flag is not serialized, a deserialized record is validated again on its first
  ''' IsValid read.
  ''' </summary>
  <NonSerialized()> Private _hasBeenValidated As Boolean = False
  ''' <summary>
  ''' The record's position in the import, shown in every validation message.
  ''' </summary>
  Private _recordNumber As Integer
  Private _recordImported As Boolean = False
  ''' <summary>
  ''' Starts True and changes only when a caller sets FieldCountCorrect.
  ''' </summary>
  Private _fieldCountCorrect As Boolean = True

  Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
    Get
      Return Me._fieldCountCorrect
    End Get
    Set(ByVal value As Boolean)
      Me._fieldCountCorrect = value
    End Set
  End Property

  Public Function GetEntityID() As Nullable(Of Long) Implements IImportable.GetEntityID
    Return Nothing
  End Function

  Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
    Get
      Dim sb As New System.Text.StringBuilder
      ' For StoreNumber "12" and ItemCode "A1" this yields "Store Number: 12 | Item Code: A1".
      sb.Append(String.Format("Store Number: {0} | ", Me.StoreNumber))
      sb.Append(String.Format("Item Code: {0}", Me.ItemCode))

      Return sb.ToString
    End Get
  End Property

  Public Property RecordImported() As Boolean Implements IImportable.RecordImported
    Get
      Return Me._recordImported
    End Get
    Set(ByVal value As Boolean)
      Me._recordImported = value
    End Set
  End Property

  <Xml.Serialization.XmlIgnore()> _
  Public Property Translations() As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
    Get
      Return New System.Collections.Generic.Dictionary(Of String, String)
    End Get
    Set(ByVal value As System.Collections.Generic.Dictionary(Of String, String))

    End Set
  End Property

  Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
    Get
      Return Me._recordNumber
    End Get
    Set(ByVal value As Integer)
      Me._recordNumber = value
    End Set
  End Property

  Public Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
    Get
      Return Me._validator
    End Get
    Set(ByVal value As IValidator)
      Me._validator = value
    End Set
  End Property

  Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
    Get
      ' Validation runs at most once per instance: no property setter clears _hasBeenValidated, so
      ' changing StoreNumber or ItemCode after the first read leaves the cached result in place.
      If Not _hasBeenValidated Then Me.Validate()
      Return Me._isValid
    End Get
  End Property

  Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
    Get
      If Me._validationErrors Is Nothing Then Me._validationErrors = New MxEventList
      Return Me._validationErrors
    End Get
  End Property

#Region " Constructors "

  Public Sub New(ByVal storeNumber As String, ByVal itemCode As String, ByVal activationDate As Date, _
                 ByVal onHandQuantity As Double, ByVal averageCost As Decimal, ByVal minLevel As Double)
    ' The Double and Decimal arguments widen to Nullable, so these three values always have a
    ' value here. EntityID, Item and EntityItem keep their defaults (0 and Nothing), and no change
    ' notifications are raised because fields are written directly.
    Me.New()
    ' Set the private fields
    Me._storeNumber = storeNumber
    Me._itemCode = itemCode
    Me._activationDate = activationDate
    Me._onHandQuantity = onHandQuantity
    Me._averageCost = averageCost
    Me._minLevel = minLevel
  End Sub

#End Region

  ''' <summary>
  ''' Checks run in a fixed order and each failure adds its own Warning, so a record missing all
  ''' three fields gets three messages. Errors are appended, not cleared, which is fine only because
  ''' the once-per-instance flag keeps this from running twice.
  ''' </summary>
  Private Sub Validate()

    ' Clear validation
    Me._isValid = True
    If Me._validationErrors Is Nothing Then Me._validationErrors = New MxEventList

    ' Make sure store number exists
    If String.IsNullOrEmpty(Me.StoreNumber) Then
      Me._isValid = False
      Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("Import Record #{0}: Missing Store Number #{1}", Me.RecordNumber, Me.StoreNumber)))
    End If
    ' Make sure the activation date exists
    If Me.ActivationDate = Nothing Then
      Me._isValid = False
      ' The "#" is followed by the checked value itself, which here is the default date.
      Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("Import Record #{0}: Missing Activation Date #{1}", Me.RecordNumber, Me.ActivationDate)))
    End If
    ' Make sure item code exists
    If String.IsNullOrEmpty(Me.ItemCode) Then
      Me._isValid = False
      Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("Import Record #{0}: Missing Item Code #{1}", Me.RecordNumber, Me.ItemCode)))
    End If
    ' The external validator is consulted only when the built-in checks all pass, and its result
    ' then replaces _isValid entirely.
    If Me._isValid _
    AndAlso Not Me._validator Is Nothing Then
      Me._isValid = Me._validator.Validate(Me)
    End If
    Me._hasBeenValidated = True
  End Sub

#End Region

#Region " Fields "

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeNumber As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _activationDate As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _onHandQuantity As Nullable(Of Double)
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _averageCost As Nullable(Of Decimal)
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _minLevel As Nullable(Of Double)
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _item As Item
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityItem As EntityItem
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As EntityItemActivationImport
  ''' <summary>
  ''' Cached name/value snapshot built by Items; every property setter resets it to Nothing so the
  ''' next read rebuilds it.
  ''' </summary>
  Private _items As Dictionary(Of String, Object)

#End Region

#Region " Properties "

  Public Overridable Property StoreNumber() As String
    Get
      Return _storeNumber
    End Get
    Set(ByVal value As String)
      ' The three clauses cover Nothing to value, value to a different value (String.Equals, so
      ' "a1" and "A1" differ), and value to Nothing. Assigning the current value raises no event
      ' and keeps the Items cache.
      If (_storeNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _storeNumber.Equals(value)) OrElse (value Is Nothing AndAlso _storeNumber IsNot Nothing) Then
        _storeNumber = value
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
      If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
        _itemCode = value
        _items = Nothing
        OnPropertyChanged("ItemCode")
      End If
    End Set
  End Property

  Public Overridable Property ActivationDate() As DateTime
    Get
      Return _activationDate
    End Get
    Set(ByVal value As DateTime)
      ' Boxing a DateTime never gives Nothing, so only the middle clause can be true and this
      ' reduces to a plain Equals comparison.
      If (CObj(_activationDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _activationDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_activationDate) IsNot Nothing) Then
        _activationDate = value
        _items = Nothing
        OnPropertyChanged("ActivationDate")
      End If
    End Set
  End Property

  Public Overridable Property OnHandQuantity() As Nullable(Of Double)
    Get
      Return _onHandQuantity
    End Get
    Set(ByVal value As Nullable(Of Double))
      ' The middle clause covers clearing a value, e.g. 5.0 to Nothing. The last one uses lifted
      ' <>, which is evaluated only when the old value exists; Nothing to Nothing matches none of
      ' the clauses.
      If (Not _onHandQuantity.HasValue AndAlso value.HasValue) OrElse (_onHandQuantity.HasValue AndAlso Not value.HasValue) OrElse (_onHandQuantity.HasValue AndAlso _onHandQuantity <> value) Then
        _onHandQuantity = value
        _items = Nothing
        OnPropertyChanged("OnHandQuantity")
      End If
    End Set
  End Property

  Public Overridable Property AverageCost() As Nullable(Of Decimal)
    Get
      Return _averageCost
    End Get
    Set(ByVal value As Nullable(Of Decimal))
      If (Not _averageCost.HasValue AndAlso value.HasValue) OrElse (_averageCost.HasValue AndAlso Not value.HasValue) OrElse (_averageCost.HasValue AndAlso _averageCost <> value) Then
        _averageCost = value
        _items = Nothing
        OnPropertyChanged("AverageCost")
      End If
    End Set
  End Property

  Public Overridable Property MinLevel() As Nullable(Of Double)
    Get
      Return _minLevel
    End Get
    Set(ByVal value As Nullable(Of Double))
      If (Not _minLevel.HasValue AndAlso value.HasValue) OrElse (_minLevel.HasValue AndAlso Not value.HasValue) OrElse (_minLevel.HasValue AndAlso _minLevel <> value) Then
        _minLevel = value
        _items = Nothing
        OnPropertyChanged("MinLevel")
      End If
    End Set
  End Property

  Public Overridable Property EntityID() As Long
    Get
      Return _entityID
    End Get
    Set(ByVal value As Long)
      ' As with ActivationDate, a boxed Long is never Nothing, so a change is detected purely
      ' through Equals.
      If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
        _entityID = value
        _items = Nothing
        OnPropertyChanged("EntityID")
      End If
    End Set
  End Property

  Public Overridable Property Item() As Item
    Get
      Return _item
    End Get
    Set(ByVal value As Item)
      ' A change is decided by the Equals of the current Item, so whatever equality that type
      ' defines governs whether the event fires.
      If (_item Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _item.Equals(value)) OrElse (value Is Nothing AndAlso _item IsNot Nothing) Then
        _item = value
        _items = Nothing
        OnPropertyChanged("Item")
      End If
    End Set
  End Property

  Public Overridable Property EntityItem() As EntityItem
    Get
      Return _entityItem
    End Get
    Set(ByVal value As EntityItem)
      If (_entityItem Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _entityItem.Equals(value)) OrElse (value Is Nothing AndAlso _entityItem IsNot Nothing) Then
        _entityItem = value
        _items = Nothing
        OnPropertyChanged("EntityItem")
      End If
    End Set
  End Property

#End Region

#Region " Generated Constructors "

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Fields are assigned directly, so no change notifications are raised and the Items cache is
  ''' simply built on its first read.
  ''' </summary>
  Public Sub New(ByVal storeNumber As String, ByVal itemCode As String, ByVal activationDate As DateTime, _
                 ByVal onHandQuantity As Nullable(Of Double), ByVal averageCost As Nullable(Of Decimal), ByVal minLevel As Nullable(Of Double), _
                 ByVal entityID As Long, ByVal item As Item, ByVal entityItem As EntityItem)
    _storeNumber = storeNumber
    _itemCode = itemCode
    _activationDate = activationDate
    _onHandQuantity = onHandQuantity
    _averageCost = averageCost
    _minLevel = minLevel
    _entityID = entityID
    _item = item
    _entityItem = entityItem
  End Sub

  Public Sub New(ByVal reader As IDataReader)
    ' Closes the reader afterwards; use the two-argument overload with False when more rows must
    ' be read from the same reader.
    Me.New(reader, True)
  End Sub

  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    ' Defaults for absent values: Nothing for strings and nullable numbers,
    ' MxConstants.DATETIME_NULL for the date and Long.MinValue for EntityID.
    _storeNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
    _itemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
    _activationDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "ActivationDate", MxConstants.DATETIME_NULL)
    _onHandQuantity = MxDataUtility.TryGetValueFromReader(Of Nullable(Of Double))(reader, "OnHandQuantity", Nothing)
    _averageCost = MxDataUtility.TryGetValueFromReader(Of Nullable(Of Decimal))(reader, "AverageCost", Nothing)
    _minLevel = MxDataUtility.TryGetValueFromReader(Of Nullable(Of Double))(reader, "MinLevel", Nothing)
    _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
    _item = MxDataUtility.TryGetValueFromReader(Of Item)(reader, "Item", Nothing)
    _entityItem = MxDataUtility.TryGetValueFromReader(Of EntityItem)(reader, "EntityItem", Nothing)
    ' Closing the reader here ends any further reading from it, so callers looping over rows must
    ' pass False.
    If closeAfterRead Then
      reader.Close()
    End If
  End Sub

  Public Sub New(ByVal dictionary As System.Collections.IDictionary)
    ' Unlike the reader constructor, missing strings default to String.Empty rather than Nothing;
    ' validation treats both alike through IsNullOrEmpty.
    _storeNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
    _itemCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
    _activationDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "ActivationDate", MxConstants.DATETIME_NULL)
    _onHandQuantity = MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of Double))(dictionary, "OnHandQuantity", Nothing)
    _averageCost = MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of Decimal))(dictionary, "AverageCost", Nothing)
    _minLevel = MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of Double))(dictionary, "MinLevel", Nothing)
    _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
    _item = MxDataUtility.TryGetValueFromDictionary(Of Item)(dictionary, "Item", Nothing)
    _entityItem = MxDataUtility.TryGetValueFromDictionary(Of EntityItem)(dictionary, "EntityItem", Nothing)
  End Sub

  Public Sub New(ByVal source As EntityItemActivationImport)
    ' Copies through the property setters, so every value differing from the new instance's
    ' defaults raises a change notification.
    StoreNumber = source.StoreNumber
    ItemCode = source.ItemCode
    ActivationDate = source.ActivationDate
    OnHandQuantity = source.OnHandQuantity
    AverageCost = source.AverageCost
    MinLevel = source.MinLevel
    EntityID = source.EntityID
    ' Me. makes the property, not the type of the same name, the target of the assignment.
    Me.Item = source.Item
    Me.EntityItem = source.EntityItem
  End Sub

#End Region

#Region " Helpers "

  <Xml.Serialization.XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
    Get
      ' The snapshot is built lazily from the fields, keyed by property name in the same order as
      ' PropertyInformation; it stays until a setter clears it.
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)
        _items.Add("StoreNumber", _storeNumber)
        _items.Add("ItemCode", _itemCode)
        _items.Add("ActivationDate", _activationDate)
        _items.Add("OnHandQuantity", _onHandQuantity)
        _items.Add("AverageCost", _averageCost)
        _items.Add("MinLevel", _minLevel)
        _items.Add("EntityID", _entityID)
        _items.Add("Item", _item)
        _items.Add("EntityItem", _entityItem)
      End If
      Return _items
    End Get
  End Property

  Public Shared ReadOnly Property Empty() As EntityItemActivationImport
    Get
      ' The instance is created once and then shared, so every caller receives the same object and
      ' any change made to it is seen by all later callers.
      If _empty Is Nothing Then
        _empty = New EntityItemActivationImport()
        With _empty
          ' Assigned through the setters, so String.Empty replaces the constructor's Nothing and
          ' raises a change event.
          .StoreNumber = String.Empty
          .ItemCode = String.Empty
          .ActivationDate = MxConstants.DATETIME_NULL
          .OnHandQuantity = Nothing
          .AverageCost = Nothing
          .MinLevel = Nothing
          .EntityID = Long.MinValue
          .Item = Nothing
          .EntityItem = Nothing
        End With
      End If
      Return _empty
    End Get
  End Property

  ''' <summary>
  ''' Property names are looked up by string, so renaming a property means updating its name here
  ''' too, or GetProperty returns Nothing for it.
  ''' </summary>
  Public Shared Function PropertyInformation() As PropertyInfoCollection
    Dim properties As New PropertyInfoCollection
    Dim entityType As Type = GetType(EntityItemActivationImport)
    properties.Add(entityType.GetProperty("StoreNumber"))
    properties.Add(entityType.GetProperty("ItemCode"))
    properties.Add(entityType.GetProperty("ActivationDate"))
    properties.Add(entityType.GetProperty("OnHandQuantity"))
    properties.Add(entityType.GetProperty("AverageCost"))
    properties.Add(entityType.GetProperty("MinLevel"))
    properties.Add(entityType.GetProperty("EntityID"))
    properties.Add(entityType.GetProperty("Item"))
    properties.Add(entityType.GetProperty("EntityItem"))
    Return properties
  End Function

  Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    ' The list used when mapping reader columns is the same as the full property list.
    Return PropertyInformation()
  End Function

#End Region

End Class
