' Holds one imported recipe-item record and decides whether it can be imported. Values arrive
' through one of the constructors (plain fields, an IDataReader row, a dictionary or another
' instance) or through the property setters. Each setter that sees a real change drops the cached
' Items dictionary and calls OnPropertyChanged. PropertyChangedHandler handles PropertyChanged by
' clearing the errors and marking the record unvalidated. IsValid runs Validate on the first read
' after that and caches the result. A code or unit that has no matching ID value is reported as
' invalid, so the ID fields must be filled in before IsValid is read.
#Region " RecipeItemImport Class "

<Serializable()> _
Public Class RecipeItemImport

    Inherits Brinofen.Common.Domain.EntityBase
    Implements IImportable

    ''' <summary>
    ''' Starts True. This class only stores and returns it; validation never reads it.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True
    Private _recordImported As Boolean = False
    ''' <summary>
    ''' Appears in every validation message, so a parent that sets it lets errors point back to the
    ''' source record.
    ''' </summary>
    Private _recordNumber As Integer

    ''' <summary>
    ''' Only Validate fills this list and only PropertyChangedHandler empties it. ValidationErrors
    ''' returns this same instance, so callers see it change in place.
    ''' </summary>
    Private _validationErrors As New MxEventList
    Private _validator As IValidator
    Private _isValid As Boolean
    ''' <summary>
    ''' This flag and _isValid together form the cached result; _isValid means nothing while this
    ''' flag is False.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False


#Region " Validation "

    ''' <summary>
    ''' Runs every check instead of stopping at the first failure, so one record can collect several
    ''' fatal events. It appends to _validationErrors without clearing it first. That works because
    ''' IsValid calls it only once per change cycle, after PropertyChangedHandler has emptied the
    ''' list.
    ''' </summary>
    Private Sub Validate()

        Me._isValid = True

        ' ItemCode is required, and when present it must already have a matching ItemID. A code
        ' such as 'ABC' whose ItemID is still Nothing is reported as invalid, not missing.
        If String.IsNullOrEmpty(Me.ItemCode) Then
            Me._isValid = False
            _validationErrors.Add( _
                New MxEvent( _
                    MxEvent.EventType.FatalEvent, _
                    String.Format("Import Record #{0} : Missing Recipe Item ItemCode", Me.RecordNumber)))
        ElseIf Not Me.ItemID.HasValue Then
            Me._isValid = False
            _validationErrors.Add( _
                New MxEvent( _
                    MxEvent.EventType.FatalEvent, _
                    String.Format("Import Record #{0} : Invalid Recipe Item ItemCode '{1}'", Me.RecordNumber, Me.ItemCode)))

        End If

        ' RecipeUOM follows the same rule: the text is required, and RecipeUOMID must hold a
        ' value.
        If String.IsNullOrEmpty(Me.RecipeUOM) Then
            Me._isValid = False
            _validationErrors.Add( _
                New MxEvent( _
                    MxEvent.EventType.FatalEvent, _
                    String.Format("Import Record #{0} : Missing RecipeUOM for Item '{1}'", Me.RecordNumber, Me.ItemCode)))
        ElseIf Not Me.RecipeUOMID.HasValue Then
            Me._isValid = False
            _validationErrors.Add( _
                New MxEvent( _
                    MxEvent.EventType.FatalEvent, _
                    String.Format("Import Record #{0} : Invalid RecipeUOM for Item '{1}'", Me.RecordNumber, Me.ItemCode)))
        End If

        ' An exact zero, or the Decimal.MinValue left by a missing Quantity, is rejected here.
        If Me.Quantity = Decimal.Zero OrElse Me.Quantity = Decimal.MinValue Then
            Me._isValid = False
            _validationErrors.Add( _
                New MxEvent( _
                    MxEvent.EventType.FatalEvent, _
                    String.Format("Import Record #{0} : Missing quantity for Recipe Item '{1}'", Me.RecordNumber, Me.ItemCode)))
        End If

        ' Zone is optional. Nothing or an empty string skips this check, but any zone text without
        ' a ZoneID is rejected.
        If Not String.IsNullOrEmpty(Me.Zone) And Not Me.ZoneID.HasValue Then
            Me._isValid = False
            _validationErrors.Add( _
                New MxEvent( _
                    MxEvent.EventType.FatalEvent, _
                    String.Format("Import Record #{0} : Invalid Zone for Recipe Item '{1}'", Me.RecordNumber, Me.ItemCode)))
        End If

        ' ServiceTypeID is required whatever the ServiceType text holds; this method never reads
        ' ServiceType.
        If Not Me.ServiceTypeID.HasValue Then
            Me._isValid = False
            _validationErrors.Add( _
                New MxEvent( _
                    MxEvent.EventType.FatalEvent, _
                    String.Format("Import Record #{0} : Invalid Service Type for Recipe Item '{1}'", Me.RecordNumber, Me.ItemCode)))
        End If

        ' Classification must equal the ToString name of one of three Item.Classification members.
        ' The default 'Inventory' passes. Nothing fails, because VB string comparison treats it as
        ' an empty string.
        If Me.Classification <> [Item].Classification.Inventory.ToString AndAlso _
           Me.Classification <> [Item].Classification.Packaging.ToString AndAlso _
           Me.Classification <> [Item].Classification.Wages.ToString Then
            Me._isValid = False
            _validationErrors.Add( _
                New MxEvent( _
                    MxEvent.EventType.FatalEvent, _
                    String.Format("Import Record #{0} : Invalid Classification for Recipe Item '{1}'", Me.RecordNumber, Me.ItemCode)))
        End If

        ' The accepted range is 0 up to but not including 100: 0 and 99.5 pass, while -0.5 and 100
        ' fail.
        If Me.WastePercentage < 0.0 Or Me.WastePercentage >= 100.0 Then
            Me._isValid = False
            _validationErrors.Add( _
                New MxEvent( _
                    MxEvent.EventType.FatalEvent, _
                    String.Format("Import Record #{0} : Invalid WastePercentage for Recipe Item '{1}'", Me.RecordNumber, Me.ItemCode)))
        End If

        ' Marks the cached result as current, so later IsValid reads return _isValid without
        ' running the checks again.
        Me._hasBeenValidated = True

    End Sub

    ''' <summary>
    ''' Validation runs here on the first read after construction or after any change. Reading
    ''' IsValid is therefore what fills ValidationErrors.
    ''' </summary>
    Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
        Get
            If Not Me._hasBeenValidated Then Me.Validate()
            Return Me._isValid
        End Get
    End Property

    <Xml.Serialization.XmlIgnore()> _
    Public Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
        Get
            Return Me._validator
        End Get
        Set(ByVal Value As IValidator)
            Me._validator = Value
        End Set
    End Property

    ''' <summary>
    ''' Stays empty until IsValid has been read, because reading this property does not start
    ''' validation.
    ''' </summary>
    Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
        Get
            Return Me._validationErrors
        End Get
    End Property

    ''' <summary>
    ''' Resetting the flag makes the next IsValid read check the new values. Clearing the list keeps
    ''' messages from the previous run from being repeated.
    ''' </summary>
    Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PropertyChanged

        Me._hasBeenValidated = False
        Me._validationErrors.Clear()

    End Sub

#End Region

    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(ByVal value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing on every call; this record carries no entity ID of its own.
    ''' </summary>
    Public Function GetEntityID() As System.Nullable(Of Long) Implements IImportable.GetEntityID

        Return Nothing

    End Function

    ''' <summary>
    ''' Built from ItemCode alone, for example 'Item Code: ABC'. A Nothing ItemCode gives 'Item
    ''' Code: '.
    ''' </summary>
    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            Dim builder As New Text.StringBuilder()
            builder.Append(String.Format("Item Code: {0}", Me.ItemCode))

            Return builder.ToString()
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
            ' Every read returns a new empty dictionary and the setter discards its value, so
            ' entries added through the getter are lost.
            Return New Generic.Dictionary(Of String, String)
        End Get
        Set(ByVal value As System.Collections.Generic.Dictionary(Of String, String))
            'do nothing
        End Set
    End Property

    Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return Me._recordNumber
        End Get
        Set(ByVal value As Integer)
            ' set record number
            Me._recordNumber = value
        End Set
    End Property

#Region " Private Members "

    Private _itemCode As String
    Private _recipeUOM As String
    ''' <summary>
    ''' A parameterless instance leaves this at zero, which Validate rejects in the same way as a
    ''' missing quantity.
    ''' </summary>
    Private _quantity As Decimal
    Private _zone As String
    Private _serviceType As String
    ''' <summary>
    ''' These defaults match the ones used by the reader and dictionary constructors and by Empty.
    ''' </summary>
    Private _classification As String = "Inventory"
    Private _wastePercentage As Decimal = 0.0
    Private _description As String
    Private _recipeUOMID As System.Nullable(Of Integer)
    Private _itemID As System.Nullable(Of Long)
    Private _zoneID As System.Nullable(Of Integer)
    Private _serviceTypeID As System.Nullable(Of Integer)
    Private _inventoryUnit As String
    ''' <summary>
    ''' Backing field for the shared Empty instance, created on the first read.
    ''' </summary>
    Private Shared _empty As RecipeItemImport

#End Region

#Region " Public Properties "

    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal Value As String)
            ' The three clauses cover Nothing to text, text to different text, and text to
            ' Nothing. The middle clause is reached only when the first is false, so
            ' _itemCode.Equals is never called on Nothing. String.Equals is ordinal, so changing
            ' 'abc' to 'ABC' counts as a change.
            If _
                (_itemCode Is Nothing AndAlso Value IsNot Nothing) OrElse _
                (Value IsNot Nothing AndAlso Not _itemCode.Equals(Value)) OrElse _
                (Value Is Nothing AndAlso _itemCode IsNot Nothing) _
            Then
                _itemCode = Value
                ' Dropping the Items snapshot makes the next Items read rebuild it from the
                ' fields. Every setter in this region uses the same order: change check, cache
                ' drop, then OnPropertyChanged.
                Me._items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    Public Overridable Property RecipeUOM() As String
        Get
            Return _recipeUOM
        End Get
        Set(ByVal Value As String)
            If _
                (_recipeUOM Is Nothing AndAlso Value IsNot Nothing) OrElse _
                (Value IsNot Nothing AndAlso Not _recipeUOM.Equals(Value)) OrElse _
                (Value Is Nothing AndAlso _recipeUOM IsNot Nothing) _
            Then
                _recipeUOM = Value
                Me._items = Nothing
                OnPropertyChanged("RecipeUOM")
            End If
        End Set
    End Property

    Public Overridable Property Quantity() As Decimal
        Get
            Return _quantity
        End Get
        Set(ByVal Value As Decimal)
            ' Decimal equality compares values, so changing 1.0 to 1.00 counts as no change and
            ' raises nothing.
            If Not _quantity = Value Then
                _quantity = Value
                Me._items = Nothing
                OnPropertyChanged("Quantity")
            End If
        End Set
    End Property

    Public Overridable Property Zone() As String
        Get
            Return _zone
        End Get
        Set(ByVal Value As String)
            If _
                (_zone Is Nothing AndAlso Value IsNot Nothing) OrElse _
                (Value IsNot Nothing AndAlso Not _zone.Equals(Value)) OrElse _
                (Value Is Nothing AndAlso _zone IsNot Nothing) _
            Then
                _zone = Value
                Me._items = Nothing
                OnPropertyChanged("Zone")
            End If
        End Set
    End Property

    Public Overridable Property ServiceType() As String
        Get
            Return _serviceType
        End Get
        Set(ByVal Value As String)
            If _
                (_serviceType Is Nothing AndAlso Value IsNot Nothing) OrElse _
                (Value IsNot Nothing AndAlso Not _serviceType.Equals(Value)) OrElse _
                (Value Is Nothing AndAlso _serviceType IsNot Nothing) _
            Then
                _serviceType = Value
                Me._items = Nothing
                OnPropertyChanged("ServiceType")
            End If
        End Set
    End Property

    Public Overridable Property Classification() As String
        Get
            Return _classification
        End Get
        Set(ByVal Value As String)
            If _
                (_classification Is Nothing AndAlso Value IsNot Nothing) OrElse _
                (Value IsNot Nothing AndAlso Not _classification.Equals(Value)) OrElse _
                (Value Is Nothing AndAlso _classification IsNot Nothing) _
            Then
                _classification = Value
                Me._items = Nothing
                OnPropertyChanged("Classification")
            End If
        End Set
    End Property

    Public Overridable Property WastePercentage() As Decimal
        Get
            Return _wastePercentage
        End Get
        Set(ByVal Value As Decimal)
            If Not _wastePercentage = Value Then
                _wastePercentage = Value
                Me._items = Nothing
                OnPropertyChanged("WastePercentage")
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal Value As String)
            If _
                (_description Is Nothing AndAlso Value IsNot Nothing) OrElse _
                (Value IsNot Nothing AndAlso Not _description.Equals(Value)) OrElse _
                (Value Is Nothing AndAlso _description IsNot Nothing) _
            Then
                _description = Value
                Me._items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property RecipeUOMID() As System.Nullable(Of Integer)
        Get
            Return _recipeUOMID
        End Get
        Set(ByVal Value As System.Nullable(Of Integer))
            ' Going from no value to a value, or away from a held value, counts as a change.
            ' Setting Nothing on a field that is already Nothing raises nothing.
            If _
                (Not _recipeUOMID.HasValue AndAlso Value.HasValue) OrElse _
                (_recipeUOMID.HasValue AndAlso Not _recipeUOMID.Value.Equals(Value)) _
            Then
                _recipeUOMID = Value
                Me._items = Nothing
                OnPropertyChanged("RecipeUOMID")
            End If
        End Set
    End Property

    Public Overridable Property ItemID() As System.Nullable(Of Long)
        Get
            Return _itemID
        End Get
        Set(ByVal Value As System.Nullable(Of Long))
            If _
                (Not _itemID.HasValue AndAlso Value.HasValue) OrElse _
                (_itemID.HasValue AndAlso Not _itemID.Value.Equals(Value)) _
            Then
                _itemID = Value
                Me._items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property

    Public Overridable Property ZoneID() As System.Nullable(Of Integer)
        Get
            Return _zoneID
        End Get
        Set(ByVal Value As System.Nullable(Of Integer))
            If _
                (Not _zoneID.HasValue AndAlso Value.HasValue) OrElse _
                (_zoneID.HasValue AndAlso Not _zoneID.Value.Equals(Value)) _
            Then
                _zoneID = Value
                Me._items = Nothing
                OnPropertyChanged("ZoneID")
            End If
        End Set
    End Property

    Public Overridable Property ServiceTypeID() As System.Nullable(Of Integer)
        Get
            Return _serviceTypeID
        End Get
        Set(ByVal Value As System.Nullable(Of Integer))
            If _
                (Not _serviceTypeID.HasValue AndAlso Value.HasValue) OrElse _
                (_serviceTypeID.HasValue AndAlso Not _serviceTypeID.Value.Equals(Value)) _
            Then
                _serviceTypeID = Value
                Me._items = Nothing
                OnPropertyChanged("ServiceTypeID")
            End If
        End Set
    End Property

    Public Overridable Property InventoryUnit() As String
        Get
            Return _inventoryUnit
        End Get
        Set(ByVal Value As String)
            If _
                (_inventoryUnit Is Nothing AndAlso Value IsNot Nothing) OrElse _
                (Value IsNot Nothing AndAlso Not _inventoryUnit.Equals(Value)) OrElse _
                (Value Is Nothing AndAlso _inventoryUnit IsNot Nothing) _
            Then
                _inventoryUnit = Value
                Me._items = Nothing
                OnPropertyChanged("InventoryUnit")
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    Public Sub New()

        ' nothing to do here

    End Sub

    ''' <summary>
    ''' Writes the fields directly, so no PropertyChanged is raised and the validation state is
    ''' untouched. The record is still validated on its first IsValid read.
    ''' </summary>
    Public Sub New( _
        ByVal itemCode As String, _
        ByVal recipeUOM As String, _
        ByVal quantity As Decimal, _
        ByVal zone As String, _
        ByVal serviceType As String, _
        ByVal classification As String, _
        ByVal wastePercentage As Decimal, _
        ByVal description As String, _
        ByVal recipeUOMID As System.Nullable(Of Integer), _
        ByVal itemID As System.Nullable(Of Long), _
        ByVal zoneID As System.Nullable(Of Integer), _
        ByVal serviceTypeID As System.Nullable(Of Integer), _
        ByVal inventoryUnit As String _
    )

        _itemCode = itemCode
        _recipeUOM = recipeUOM
        _quantity = quantity
        _zone = zone
        _serviceType = serviceType
        _classification = classification
        _wastePercentage = wastePercentage
        _description = description
        _recipeUOMID = recipeUOMID
        _itemID = itemID
        _zoneID = zoneID
        _serviceTypeID = serviceTypeID
        _inventoryUnit = inventoryUnit

    End Sub

    ''' <summary>
    ''' Closes the reader after reading, so this overload suits a reader on a single row that will
    ''' not be read again.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)

        Me.New(reader, True)

    End Sub

    ''' <summary>
    ''' The third argument of each call is its fallback value. Text and IDs fall back to Nothing,
    ''' Classification to 'Inventory' and WastePercentage to 0. Quantity falls back to
    ''' Decimal.MinValue, which Validate reports as missing.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        _itemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _recipeUOM = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "RecipeUOM", Nothing)
        _quantity = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Quantity", Decimal.MinValue)
        _zone = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Zone", Nothing)
        _serviceType = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ServiceType", Nothing)
        _classification = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Classification", "Inventory")
        _wastePercentage = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "WastePercentage", 0D)
        _description = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _recipeUOMID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.Nullable(Of Integer))(reader, "RecipeUOMID", Nothing)
        _itemID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.Nullable(Of Long))(reader, "ItemID", Nothing)
        _zoneID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.Nullable(Of Integer))(reader, "ZoneID", Nothing)
        _serviceTypeID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.Nullable(Of Integer))(reader, "ServiceTypeID", Nothing)
        _inventoryUnit = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryUnit", Nothing)

        ' Pass False when the caller will read more rows from the same reader.
        If closeAfterRead Then reader.Close()

    End Sub

    ''' <summary>
    ''' Uses the same fallbacks as the reader constructor, except that missing text becomes
    ''' String.Empty instead of Nothing. Validate treats both alike through String.IsNullOrEmpty, so
    ''' an absent Zone still counts as no zone.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        _itemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        _recipeUOM = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "RecipeUOM", String.Empty)
        _quantity = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Quantity", Decimal.MinValue)
        _zone = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Zone", String.Empty)
        _serviceType = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ServiceType", String.Empty)
        _classification = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Classification", "Inventory")
        _wastePercentage = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "WastePercentage", 0D)
        _description = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _recipeUOMID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.Nullable(Of Integer))(dictionary, "RecipeUOMID", Nothing)
        _itemID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.Nullable(Of Long))(dictionary, "ItemID", Nothing)
        _zoneID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.Nullable(Of Integer))(dictionary, "ZoneID", Nothing)
        _serviceTypeID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.Nullable(Of Integer))(dictionary, "ServiceTypeID", Nothing)
        _inventoryUnit = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", String.Empty)

    End Sub

    ''' <summary>
    ''' Copies through the property setters, so change events fire for every value that differs from
    ''' the defaults. RecordNumber, RecordImported, FieldCountCorrect and the error list are not
    ''' copied.
    ''' </summary>
    Public Sub New(ByVal source As RecipeItemImport)

        Me.ItemCode = source.ItemCode
        Me.RecipeUOM = source.RecipeUOM
        Me.Quantity = source.Quantity
        Me.Zone = source.Zone
        Me.ServiceType = source.ServiceType
        Me.Classification = source.Classification
        Me.WastePercentage = source.WastePercentage
        Me.Description = source.Description
        Me.RecipeUOMID = source.RecipeUOMID
        Me.ItemID = source.ItemID
        Me.ZoneID = source.ZoneID
        Me.ServiceTypeID = source.ServiceTypeID
        Me.InventoryUnit = source.InventoryUnit

    End Sub

#End Region

#Region " Items Dictionary "

    ''' <summary>
    ''' Snapshot of the field values. It is built on demand and set to Nothing by every setter that
    ''' detects a change.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)

    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Keys match the property names and values are the raw fields. Quantity may therefore
            ' be Decimal.MinValue and the ID entries may be Nothing.
            If _items Is Nothing Then

                _items = New System.Collections.Generic.Dictionary(Of String, Object)

                _items.Add("ItemCode", _itemCode)
                _items.Add("RecipeUOM", _recipeUOM)
                _items.Add("Quantity", _quantity)
                _items.Add("Zone", _zone)
                _items.Add("ServiceType", _serviceType)
                _items.Add("Classification", _classification)
                _items.Add("WastePercentage", _wastePercentage)
                _items.Add("Description", _description)
                _items.Add("RecipeUOMID", _recipeUOMID)
                _items.Add("ItemID", _itemID)
                _items.Add("ZoneID", _zoneID)
                _items.Add("ServiceTypeID", _serviceTypeID)
                _items.Add("InventoryUnit", _inventoryUnit)

            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Empty Property "
    ''' <summary>
    ''' Every caller receives this same instance, created on the first read. Its Decimal.MinValue
    ''' Quantity and missing IDs mean it fails Validate.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As RecipeItemImport
        Get
            If _empty Is Nothing Then
                _empty = New RecipeItemImport

                With _empty

                    .ItemCode = String.Empty
                    .RecipeUOM = String.Empty
                    .Quantity = Decimal.MinValue
                    .Zone = String.Empty
                    .ServiceType = String.Empty
                    .Classification = "Inventory"
                    .WastePercentage = 0.0D
                    .Description = String.Empty
                    .RecipeUOMID = Nothing
                    .ItemID = Nothing
                    .ZoneID = Nothing
                    .ServiceTypeID = Nothing
                    .InventoryUnit = String.Empty

                End With
            End If

            Return _empty
        End Get
    End Property
#End Region

#Region "Property Information"
    ''' <summary>
    ''' Lists the thirteen data properties in the same order as the constructors and Items.
    ''' GetProperty returns Nothing for a name that does not exist, so renaming a property without
    ''' updating this list adds a Nothing entry.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim coll As New RENVATEC.Utilities.PropertyInfoCollection
        Dim type As System.Type = GetType(RecipeItemImport)

        coll.Add(type.GetProperty("ItemCode"))
        coll.Add(type.GetProperty("RecipeUOM"))
        coll.Add(type.GetProperty("Quantity"))
        coll.Add(type.GetProperty("Zone"))
        coll.Add(type.GetProperty("ServiceType"))
        coll.Add(type.GetProperty("Classification"))
        coll.Add(type.GetProperty("WastePercentage"))
        coll.Add(type.GetProperty("Description"))
        coll.Add(type.GetProperty("RecipeUOMID"))
        coll.Add(type.GetProperty("ItemID"))
        coll.Add(type.GetProperty("ZoneID"))
        coll.Add(type.GetProperty("ServiceTypeID"))
        coll.Add(type.GetProperty("InventoryUnit"))

        Return coll
    End Function

    ''' <summary>
    ''' Returns the same list, so reader-based and general property mappings stay identical.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class

#End Region
