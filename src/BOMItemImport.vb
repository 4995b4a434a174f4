' Holds one bill-of-materials line read during an import. It carries both the raw text values from
' the source (item code, recipe unit, zone, service type, classification) and the numeric IDs
' resolved for them, and checks the record before it is imported. Rows arrive through the reader
' or dictionary constructors, which fill the fields directly, while later edits go through the
' property setters. Each setter that changes a value clears the cached Items snapshot and raises
' PropertyChanged, and the handler for that event discards the cached validation result and its
' error list. IsValid runs Validate lazily, so the ID properties must already be filled in before
' it is first read.
Option Strict On
Option Explicit On 

Imports System
Imports RENVATEC.Utilities
Imports System.Data
Imports System.Collections
Imports System.Reflection
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Linq
Imports System.Xml.Serialization
Imports Brinofen.Common.Interfaces
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Text
Imports System.Configuration

''' <summary>
''' Import records implement IImportable: RecordNumber and RecordIdentifier label the row in
''' messages, RecordImported flags its outcome, and GetEntityID always returns Nothing because the
''' row has no stored key yet.
''' </summary>
<Serializable()> _
Public Class BOMItemImport
    Inherits EntityBase
    Implements IImportable
#Region " Validation "

    Private _fieldCountCorrect As Boolean = True
    Private _recordImported As Boolean = False
    Private _recordNumber As Int32

    ''' <summary>
    ''' Collects one MxEvent per failed rule; only PropertyChangedHandler empties it, so it holds
    ''' the results of the most recent Validate run.
    ''' </summary>
    Private _validationErrors As New MxEventList
    Private _validator As IValidator
    Private _isValid As Boolean
    ''' <summary>
    ''' Together with _isValid this caches the validation result; False makes the next IsValid read
    ''' run Validate.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False

#Region " Validation Methods "

    ''' <summary>
    ''' Manually invoke validation rules.
    ''' </summary>
    Private Sub Validate()
        ' Start as valid and let any failing rule clear the flag; every rule is checked, so one
        ' run reports all problems of the record rather than just the first.
        _isValid = True

        'Since we are not using a property validator we have to do some custom validation here
        If String.IsNullOrEmpty(Me.ItemCode) Then
            'Item Code is required and should not be empty.
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0} : Missing BOM ItemCode", Me.RecordNumber)))
        ElseIf Not Me.ItemID.HasValue Then
            _isValid = False
            ' Reached only when an item code is present: the text is not looked up here, so ItemID
            ' must already have been resolved by the caller, and a code with no ID counts as
            ' invalid. The ElseIf means a record gets at most one ItemCode error.
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0} : Invalid BOM ItemCode '{1}'", Me.RecordNumber, Me.ItemCode)))
        End If

        ' RecipeUOM follows the same pattern as ItemCode: an empty unit gives a "Missing" error,
        ' and a non-empty unit with no RecipeUOMID gives an "Invalid" one.
        If String.IsNullOrEmpty(Me.RecipeUOM) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0} : Missing RecipeUOM for Item '{1}'", Me.RecordNumber, Me.ItemCode)))
        ElseIf Not Me.RecipeUOMID.HasValue Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0} : Invalid RecipeUOM for Item '{1}'", Me.RecordNumber, Me.ItemCode)))
        End If
        ' Zero and the missing-value fallback Decimal.MinValue are rejected; other negative quantities are not checked here.
        If Me.Quantity = 0 OrElse Me.Quantity = Decimal.MinValue Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0} : Missing quantity for BOM Item '{1}'", Me.RecordNumber, Me.ItemCode)))
        End If
        ' Zone is optional: Nothing or an empty string passes, but any zone text requires a
        ' resolved ZoneID.
        If Not String.IsNullOrEmpty(Me.Zone) And Not Me.ZoneID.HasValue Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0} : Invalid Zone for BOM Item '{1}'", Me.RecordNumber, Me.ItemCode)))
        End If
        ' Unlike the zone, a service type ID is required even when the ServiceType text is empty.
        If Not Me.ServiceTypeID.HasValue Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0} : Invalid Service Type for BOM Item '{1}'", Me.RecordNumber, Me.ItemCode)))
        End If
        ' Classification must equal the ToString text of Inventory, Packaging or Wages; a Nothing
        ' classification compares as an empty string and fails this rule.
        If (Not Me.Classification = Item.Classification.Inventory.ToString AndAlso _
            Not Me.Classification = Item.Classification.Packaging.ToString AndAlso _
            Not Me.Classification = Item.Classification.Wages.ToString) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0} : Invalid Classification for BOM Item '{1}'", Me.RecordNumber, Me.ItemCode)))
        End If

        ' Allowed range is 0 up to but not including 100: 0 and 99.99 pass, while -1 and 100 fail.
        If (Me.WastePercentage < 0) Or (Me.WastePercentage >= 100) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0} : Invalid WastePercentage for BOM Item '{1}'", Me.RecordNumber, Me.ItemCode)))
        End If

        ' Set even when rules failed, so repeated IsValid reads return the cached result instead
        ' of appending the same errors again.
        _hasBeenValidated = True

    End Sub
    ''' <summary>
    ''' Returns true if this businessObject is valid; false otherwise.
    ''' </summary>
    Public ReadOnly Property IsValid() As Boolean Implements IValidatable.IsValid
        Get
            ' Validate runs only on the first read after construction or after a property change,
            ' which is why the ID properties must be filled before this is read.
            If Not _hasBeenValidated Then
                Validate()
            End If
            Return _isValid
        End Get
    End Property

    ''' <summary>
    ''' Set/get the validator object for this businessObject.
    ''' </summary>
    <XmlIgnore()> _
    Public Property ExternalValidator() As IValidator Implements IValidatable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal value As IValidator)
            _validator = value
        End Set
    End Property

    ''' <summary>
    ''' return a collection of validation errors.
    ''' </summary>
    Public ReadOnly Property ValidationErrors() As MxEventList Implements IValidatable.ValidationErrors
        Get
            ' Returns the live list, not a copy; it fills only once IsValid has been read, so
            ' reading this first yields an empty list even for a bad record.
            Return _validationErrors
        End Get
    End Property

    ''' <summary>
    ''' Runs for every PropertyChanged the setters raise, so any edit drops the cached result;
    ''' clearing the list here keeps errors from an earlier run from appearing next to new ones.
    ''' </summary>
    Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PropertyChanged
        'reset validation
        _hasBeenValidated = False
        _validationErrors.Clear()
    End Sub


#End Region


#End Region

#Region " Constructor "


#Region " Field Count Correct "

    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(ByVal value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property

    

#End Region

    'When importing we have no entity with which to marshall
    ''' <summary>
    ''' Returns the EntityID for this object (our key)
    ''' </summary>
    Public Function GetEntityID() As System.Nullable(Of Long) Implements IImportable.GetEntityID
        'This object doesn't know its ID at this point
        Return Nothing
    End Function

    ''' <summary>
    ''' Short label for the row, e.g. ItemCode "FLR-01" gives "Item Code: FLR-01", and a Nothing
    ''' code gives "Item Code: ".
    ''' </summary>
    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            Dim value As New StringBuilder
            value.Append(String.Format("Item Code: {0}", Me.ItemCode))
            Return value.ToString()

        End Get
    End Property

    ''' <summary>
    ''' False until the import caller marks the record; nothing in this class sets it.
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
    ''' Each read returns a new, empty dictionary and assignments are discarded, so this record
    ''' offers no translations and changes made to the returned dictionary are lost.
    ''' </summary>
    <XmlIgnore()> _
    Public Property Translations() As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
        Get
            Return New Dictionary(Of String, String)
        End Get
        Set(ByVal value As Dictionary(Of String, String))
            'nothing.
        End Set
    End Property

    ''' <summary>
    ''' Printed as "Import Record #n" in every validation message, so it should be set before
    ''' IsValid is read.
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

#Region " Public Properties "

<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _itemCode As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _recipeUOM As String
''' <summary>
''' With the parameterless constructor _quantity starts at 0, which Validate rejects, so a quantity
''' must be assigned before such a record can pass.
''' </summary>
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _quantity As Decimal
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _zone As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _serviceType As String
''' <summary>
''' The default "Inventory" is one of the accepted classifications, so a record that never sets it
''' passes that rule.
''' </summary>
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _classification As String = "Inventory"
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _wastePercentage As Decimal = 0
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _recipeUOMID As System.Nullable(Of Integer)
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _itemID As System.Nullable(Of Long)
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _zoneID As System.Nullable(Of Integer)
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _serviceTypeID As System.Nullable(Of Integer)
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _inventoryUnit As String

Public Overridable Property ItemCode() As String
Get
Return _itemCode
End Get
Set(ByVal value As String)
' Both guards together assign only on a real change. Nothing to Nothing is skipped by the outer
' If, and "A" to "A" fails every inner test. "A" to Nothing passes because "A".Equals(Nothing) is
' False, and Nothing to "A" passes the first inner test. Every string property below uses the same
' pattern.
If Not _itemCode Is Nothing OrElse Not value Is Nothing Then
If _itemCode Is Nothing OrElse Not _itemCode.Equals(value) OrElse Not value Is Nothing AndAlso Not value.Equals(_itemCode) Then
_itemCode = value
_items = Nothing
' Raised after the field is updated, so handlers, including PropertyChangedHandler, see the new
' value.
OnPropertyChanged("ItemCode")
End If
End If
End Set
End Property

Public Overridable Property RecipeUOM() As String
Get
Return _recipeUOM
End Get
Set(ByVal value As String)
If Not _recipeUOM Is Nothing OrElse Not value Is Nothing Then
If _recipeUOM Is Nothing OrElse Not _recipeUOM.Equals(value) OrElse Not value Is Nothing AndAlso Not value.Equals(_recipeUOM) Then
_recipeUOM = value
_items = Nothing
OnPropertyChanged("RecipeUOM")
End If
End If
End Set
End Property

Public Overridable Property Quantity() As Decimal
Get
Return _quantity
End Get
Set(ByVal value As Decimal)
' Setting the current value again raises no event and keeps the cached validation result and Items
' snapshot.
If _quantity <> value Then
_quantity = value
_items = Nothing
OnPropertyChanged("Quantity")
End If
End Set
End Property

Public Overridable Property Zone() As String
Get
Return _zone
End Get
Set(ByVal value As String)
If Not _zone Is Nothing OrElse Not value Is Nothing Then
If _zone Is Nothing OrElse Not _zone.Equals(value) OrElse Not value Is Nothing AndAlso Not value.Equals(_zone) Then
_zone = value
_items = Nothing
OnPropertyChanged("Zone")
End If
End If
End Set
End Property

Public Overridable Property ServiceType() As String
Get
Return _serviceType
End Get
Set(ByVal value As String)
If Not _serviceType Is Nothing OrElse Not value Is Nothing Then
If _serviceType Is Nothing OrElse Not _serviceType.Equals(value) OrElse Not value Is Nothing AndAlso Not value.Equals(_serviceType) Then
_serviceType = value
_items = Nothing
OnPropertyChanged("ServiceType")
End If
End If
End Set
End Property

Public Overridable Property Classification() As String
Get
Return _classification
End Get
Set(ByVal value As String)
If Not _classification Is Nothing OrElse Not value Is Nothing Then
If _classification Is Nothing OrElse Not _classification.Equals(value) OrElse Not value Is Nothing AndAlso Not value.Equals(_classification) Then
_classification = value
_items = Nothing
OnPropertyChanged("Classification")
End If
End If
End Set
End Property

Public Overridable Property WastePercentage() As Decimal
Get
Return _wastePercentage
End Get
Set(ByVal value As Decimal)
If _wastePercentage <> value Then
_wastePercentage = value
_items = Nothing
OnPropertyChanged("WastePercentage")
End If
End Set
End Property

Public Overridable Property RecipeUOMID() As System.Nullable(Of Integer)
Get
Return _recipeUOMID
End Get
Set(ByVal value As System.Nullable(Of Integer))
' Nothing to 5 passes the first part. 5 to 5 fails because the boxed value is equal. 5 to 7 and 5
' to Nothing pass because Equals returns False. Nothing to Nothing fails both parts and is
' skipped. ItemID, ZoneID and ServiceTypeID use the same test.
If (Not _recipeUOMID.HasValue AndAlso value.HasValue) OrElse (_recipeUOMID.HasValue AndAlso Not _recipeUOMID.Value.Equals(value)) Then
_recipeUOMID = value
_items = Nothing
OnPropertyChanged("RecipeUOMID")
End If
End Set
End Property

Public Overridable Property ItemID() As System.Nullable(Of Long)
Get
Return _itemID
End Get
Set(ByVal value As System.Nullable(Of Long))
If (Not _itemID.HasValue AndAlso value.HasValue) OrElse (_itemID.HasValue AndAlso Not _itemID.Value.Equals(value)) Then
_itemID = value
_items = Nothing
OnPropertyChanged("ItemID")
End If
End Set
End Property

Public Overridable Property ZoneID() As System.Nullable(Of Integer)
Get
Return _zoneID
End Get
Set(ByVal value As System.Nullable(Of Integer))
If (Not _zoneID.HasValue AndAlso value.HasValue) OrElse (_zoneID.HasValue AndAlso Not _zoneID.Value.Equals(value)) Then
_zoneID = value
_items = Nothing
OnPropertyChanged("ZoneID")
End If
End Set
End Property

Public Overridable Property ServiceTypeID() As System.Nullable(Of Integer)
Get
Return _serviceTypeID
End Get
Set(ByVal value As System.Nullable(Of Integer))
If (Not _serviceTypeID.HasValue AndAlso value.HasValue) OrElse (_serviceTypeID.HasValue AndAlso Not _serviceTypeID.Value.Equals(value)) Then
_serviceTypeID = value
_items = Nothing
OnPropertyChanged("ServiceTypeID")
End If
End Set
End Property

Public Overridable Property InventoryUnit() As String
Get
Return _inventoryUnit
End Get
Set(ByVal value As String)
If Not _inventoryUnit Is Nothing OrElse Not value Is Nothing Then
If _inventoryUnit Is Nothing OrElse Not _inventoryUnit.Equals(value) OrElse Not value Is Nothing AndAlso Not value.Equals(_inventoryUnit) Then
_inventoryUnit = value
_items = Nothing
OnPropertyChanged("InventoryUnit")
End If
End If
End Set
End Property


#End Region

#Region " Constructors "

    'constructor with no parameter, to all object creation with no parameter passed
    Public Sub New()
    End Sub

    '
    'constructor with all required properties
    'this constructor represents default values be set when class is instantiated
    '
    Public Sub New(ByVal itemCode As String, ByVal recipeUOM As String, ByVal quantity As Decimal, ByVal zone As String, ByVal serviceType As String, ByVal classification As String, ByVal wastePercentage As Decimal, ByVal recipeUOMID As System.Nullable(Of Integer), ByVal itemID As System.Nullable(Of Long), ByVal zoneID As System.Nullable(Of Integer), ByVal serviceTypeID As System.Nullable(Of Integer), ByVal inventoryUnit As String)
        ' Assigns fields directly, bypassing the setters, so no PropertyChanged is raised.
        ' Arguments are kept as given, including a Nothing classification, which Validate then
        ' rejects.
        _itemCode = itemCode
        _recipeUOM = recipeUOM
        _quantity = quantity
        _zone = zone
        _serviceType = serviceType
        _classification = classification
        _wastePercentage = wastePercentage
        _recipeUOMID = recipeUOMID
        _itemID = itemID
        _zoneID = zoneID
        _serviceTypeID = serviceTypeID
        _inventoryUnit = inventoryUnit
    End Sub

#End Region

#Region " Data Reader Constructor "

    ''' <summary>
    ''' Reads only the reader's current row and then closes the reader; the caller must already have
    ''' called Read.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Decimal.MinValue is passed as the quantity fallback, which Validate reports as a missing
    ''' quantity; the classification and waste fallbacks match the field defaults. Pass False for
    ''' closeAfterRead when more rows are to be read from the same reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _itemCode = DataHelper.TryGetValueFromReader(reader, "ItemCode", CType(Nothing, String))
        _recipeUOM = DataHelper.TryGetValueFromReader(reader, "RecipeUOM", CType(Nothing, String))
        _quantity = DataHelper.TryGetValueFromReader(reader, "Quantity", Decimal.MinValue)
        _zone = DataHelper.TryGetValueFromReader(reader, "Zone", CType(Nothing, String))
        _serviceType = DataHelper.TryGetValueFromReader(reader, "ServiceType", CType(Nothing, String))
        _classification = DataHelper.TryGetValueFromReader(reader, "Classification", CType("Inventory", String))
        _wastePercentage = DataHelper.TryGetValueFromReader(reader, "WastePercentage", CType(0, Decimal))
        _recipeUOMID = DataHelper.TryGetValueFromReader(reader, "RecipeUOMID", CType(Nothing, Nullable(Of Integer)))
        _itemID = DataHelper.TryGetValueFromReader(reader, "ItemID", CType(Nothing, Nullable(Of Long)))
        _zoneID = DataHelper.TryGetValueFromReader(reader, "ZoneID", CType(Nothing, Nullable(Of Integer)))
        _serviceTypeID = DataHelper.TryGetValueFromReader(reader, "ServiceTypeID", CType(Nothing, Nullable(Of Integer)))
        _inventoryUnit = DataHelper.TryGetValueFromReader(reader, "InventoryUnit", CType(Nothing, String))
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

#End Region

#Region " Dictionary Constructor "

    ''' <summary>
    ''' String fallbacks here are String.Empty rather than the Nothing used by the reader
    ''' constructor; Validate's IsNullOrEmpty checks treat both alike.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _itemCode = DataHelper.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
        _recipeUOM = DataHelper.TryGetValueFromDictionary(dictionary, "RecipeUOM", String.Empty)
        _quantity = DataHelper.TryGetValueFromDictionary(dictionary, "Quantity", Decimal.MinValue)
        _zone = DataHelper.TryGetValueFromDictionary(dictionary, "Zone", String.Empty)
        _serviceType = DataHelper.TryGetValueFromDictionary(dictionary, "ServiceType", String.Empty)
        _classification = DataHelper.TryGetValueFromDictionary(dictionary, "Classification", CType("Inventory", String))
        _wastePercentage = DataHelper.TryGetValueFromDictionary(dictionary, "WastePercentage", CType(0, Decimal))
        _recipeUOMID = DataHelper.TryGetValueFromDictionary(dictionary, "RecipeUOMID", CType(Nothing, Nullable(Of Integer)))
        _itemID = DataHelper.TryGetValueFromDictionary(dictionary, "ItemID", CType(Nothing, Nullable(Of Long)))
        _zoneID = DataHelper.TryGetValueFromDictionary(dictionary, "ZoneID", CType(Nothing, Nullable(Of Integer)))
        _serviceTypeID = DataHelper.TryGetValueFromDictionary(dictionary, "ServiceTypeID", CType(Nothing, Nullable(Of Integer)))
        _inventoryUnit = DataHelper.TryGetValueFromDictionary(dictionary, "InventoryUnit", String.Empty)
    End Sub

#End Region

#Region " Copy Constructor "

    ''' <summary>
    ''' Copies through the setters, so each value that differs from the new object's defaults raises
    ''' PropertyChanged. Only the twelve data properties are copied; RecordNumber, RecordImported,
    ''' FieldCountCorrect and the validation state start fresh. A Nothing source throws
    ''' NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal source As BOMItemImport)
        Me.ItemCode = source.ItemCode
        Me.RecipeUOM = source.RecipeUOM
        Me.Quantity = source.Quantity
        Me.Zone = source.Zone
        Me.ServiceType = source.ServiceType
        Me.Classification = source.Classification
        Me.WastePercentage = source.WastePercentage
        Me.RecipeUOMID = source.RecipeUOMID
        Me.ItemID = source.ItemID
        Me.ZoneID = source.ZoneID
        Me.ServiceTypeID = source.ServiceTypeID
        Me.InventoryUnit = source.InventoryUnit
    End Sub

#End Region

#Region " Shared Methods "

    ''' <summary>
    ''' Lazily built name-to-value snapshot keyed by property name. The property setters set it
    ''' back to Nothing, so the next read rebuilds it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built from the backing fields on first read, keyed by property name in the same
            ' order as PropertyInformation; nullable IDs without a value are stored as Nothing
            ' entries.
            If _items Is Nothing Then

                _items = New Dictionary(Of String, Object)

                _items.Add("ItemCode", _itemCode)
                _items.Add("RecipeUOM", _recipeUOM)
                _items.Add("Quantity", _quantity)
                _items.Add("Zone", _zone)
                _items.Add("ServiceType", _serviceType)
                _items.Add("Classification", _classification)
                _items.Add("WastePercentage", _wastePercentage)
                _items.Add("RecipeUOMID", _recipeUOMID)
                _items.Add("ItemID", _itemID)
                _items.Add("ZoneID", _zoneID)
                _items.Add("ServiceTypeID", _serviceTypeID)
                _items.Add("InventoryUnit", _inventoryUnit)

            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As BOMItemImport
    ''' <summary>
    ''' One instance is created on first read and returned to every later caller. Its values mirror
    ''' the dictionary-constructor fallbacks, so it fails validation on its empty item code, recipe
    ''' unit and quantity and its missing service type ID. Because it is shared, assigning to its
    ''' properties changes it for every caller.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As BOMItemImport
        Get
            If _empty Is Nothing Then
                _empty = New BOMItemImport()
                With _empty
                    .ItemCode = String.Empty
                    .RecipeUOM = String.Empty
                    .Quantity = Decimal.MinValue
                    .Zone = String.Empty
                    .ServiceType = String.Empty
                    .Classification = "Inventory"
                    .WastePercentage = 0
                    .RecipeUOMID = CType(Nothing, Nullable(Of Integer))
                    .ItemID = CType(Nothing, Nullable(Of Long))
                    .ZoneID = CType(Nothing, Nullable(Of Integer))
                    .ServiceTypeID = CType(Nothing, Nullable(Of Integer))
                    .InventoryUnit = String.Empty
                End With
            End If

            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Looks each property up by name; renaming a property without updating its string here makes
    ''' GetProperty return Nothing for that entry. The order matches Items and the constructor
    ''' parameters.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim result As New PropertyInfoCollection
        Dim objectType As Type = GetType(BOMItemImport)

        result.Add(objectType.GetProperty("ItemCode"))
        result.Add(objectType.GetProperty("RecipeUOM"))
        result.Add(objectType.GetProperty("Quantity"))
        result.Add(objectType.GetProperty("Zone"))
        result.Add(objectType.GetProperty("ServiceType"))
        result.Add(objectType.GetProperty("Classification"))
        result.Add(objectType.GetProperty("WastePercentage"))
        result.Add(objectType.GetProperty("RecipeUOMID"))
        result.Add(objectType.GetProperty("ItemID"))
        result.Add(objectType.GetProperty("ZoneID"))
        result.Add(objectType.GetProperty("ServiceTypeID"))
        result.Add(objectType.GetProperty("InventoryUnit"))
        Return result
    End Function

    ''' <summary>
    ''' Returns exactly what PropertyInformation builds, so reader-based consumers see the same
    ''' twelve properties in the same order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

        Return PropertyInformation()

    End Function


#End Region

End Class
