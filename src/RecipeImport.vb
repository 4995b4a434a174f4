' RecipeImport holds one imported recipe row: a record type, item code, item ID and item type,
' plus one nested import object for each recipe kind. Validation is lazy. Reading IsValid runs
' Validate once, which checks the code and ID, then the nested object that RecordType selects,
' then the optional external validator, and collects every message in ValidationErrors. Changing
' any of the four row properties raises PropertyChanged, and the handler then clears the cached
' result and errors so the next IsValid read validates again. Constructors fill the row from
' values, a data reader, a dictionary or another instance, and Items exposes a cached snapshot of
' the four values.
Imports System.Text
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports System.Collections.ObjectModel
Imports System.Data.Common
Imports System.Reflection

<Serializable>
Public Class RecipeImport
    Inherits EntityBase
    Implements IImportable

#Region " Recipe Record Types "
    ''' <summary>
    ''' This Enum is used to determine what type of recipe is being imported. This allows the 
    ''' import to switch business objects and field mappings
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum RecipeRecordType As Short

        ''' <summary>
        ''' Validate casts the Short RecordType to this enum to pick which nested object must be
        ''' present, and the description strings appear in error messages. Any value outside 0 to 4,
        ''' such as the Int16.MinValue default used by the reader and dictionary constructors, falls
        ''' to the Case Else branch.
        ''' </summary>
        <EnumDescription("BOM")> BOM = 0

        <EnumDescription("StandardLinkedItem")> StandardLinkedItem = 1

        <EnumDescription("StandardLinkedClass")> StandardLinkedClass = 2

        <EnumDescription("Combo")> Combo = 3

        <EnumDescription("SalesItemRecipe")> SalesItemRecipe = 4

    End Enum

#End Region

#Region " Fields "
    ''' <summary>
    ''' Starts True and changes only when a caller sets FieldCountCorrect; Validate never reads it.
    ''' </summary>
    Dim _fieldCountCorrect As Boolean = True
    Dim _recordImported As Boolean = False
    ''' <summary>
    ''' The RecordNumber setter also copies this value into whichever nested objects exist when it
    ''' is assigned.
    ''' </summary>
    Dim _recordNumber As Int32
    ''' <summary>
    ''' Collects messages from this record and from nested objects; only PropertyChangedHandler
    ''' clears it, not Validate itself.
    ''' </summary>
    Dim _validationErrors As New MxEventList
    ''' <summary>
    ''' Optional; Validate consults it only after every built-in check has passed.
    ''' </summary>
    Dim _validator As IValidator
    Dim _isValid As Boolean
    ''' <summary>
    ''' While False, _isValid holds no meaningful result; IsValid uses this flag to decide whether
    ''' Validate must run.
    ''' </summary>
    Dim _hasBeenValidated As Boolean = False
    ''' <summary>
    ''' Only the nested object that matches RecordType is checked; the others may be assigned but
    ''' Validate ignores them.
    ''' </summary>
    Dim _BOM As BOMImport = Nothing
    Dim _Combo As ComboImport = Nothing
    Dim _StandardLinkedItem As StandardLinkedItemImport = Nothing
    Dim _StandardLinkedClass As StandardLinkedClassImport = Nothing
    Dim _SalesItemRecipe As SalesItemRecipeImport = Nothing
#End Region

#Region " Properties "

    ''' <summary>
    ''' The nested-object setters only assign the field and raise no PropertyChanged, so assigning
    ''' one after IsValid was read leaves the cached result and errors unchanged.
    ''' </summary>
    Public Property BOM As BOMImport
        Get
            Return _BOM
        End Get
        Set(value As BOMImport)
            _BOM = value
        End Set
    End Property

    Public Property Combo As ComboImport
        Get
            Return _Combo
        End Get
        Set(value As ComboImport)
            _Combo = value
        End Set
    End Property

    Public Property StandardLinkedItem As StandardLinkedItemImport
        Get
            Return _StandardLinkedItem
        End Get
        Set(value As StandardLinkedItemImport)
            _StandardLinkedItem = value
        End Set
    End Property

    Public Property StandardLinkedClass As StandardLinkedClassImport
        Get
            Return _StandardLinkedClass
        End Get
        Set(value As StandardLinkedClassImport)
            _StandardLinkedClass = value
        End Set
    End Property

    Public Property SalesItemRecipe As SalesItemRecipeImport
        Get
            Return _SalesItemRecipe
        End Get
        Set(value As SalesItemRecipeImport)
            _SalesItemRecipe = value
        End Set
    End Property

#End Region

#Region " Methods "

#Region "Validtion "

    ''' <summary>
    ''' Performs basic ItemCode and ItemID validation, basic validation of complex objects and calls an external validator.
    ''' Errors are passed back as MxEvents
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Validate()
        ' Starts as valid and each failing check clears it; no check returns early, so one run
        ' collects every error for the record.
        _isValid = True

        ' Check ItemCode.
        If String.IsNullOrEmpty(ItemCode) Then
            _isValid = False
            ' Record 5 with RecordType 0 and no code gives "Import Record #5 : Missing BOM
            ' ItemCode".
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Failed, String.Format("Import Record #{0} : Missing {1} ItemCode", RecordNumber, EnumUtils(Of RecipeRecordType).GetDescription(CType(RecordType, RecipeRecordType)), RecordType)))
        Else ' Check ItemID.
            ' ItemID is checked only when a code is present; a code without an ID is reported as
            ' an item that does not exist.
            If Not ItemID.HasValue Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Failed, String.Format("Import Record #{0} : {1} Item '{2}' does not exist.", RecordNumber, EnumUtils(Of RecipeRecordType).GetDescription(CType(RecordType, RecipeRecordType)), ItemCode)))
            End If
        End If

        ' Validate Complex Objects
        Select Case CType(RecordType, RecipeImport.RecipeRecordType)
            Case RecipeImport.RecipeRecordType.BOM

                ' A BOM record also needs ItemType "BOM"; in VB string comparison Nothing acts
                ' like an empty string, so a missing ItemType fails here too.
                If ItemType <> "BOM" Then
                    _isValid = False
                    _validationErrors.Add(New MxEvent(MxEvent.EventType.Failed, String.Format("Import Record #{0} : Recipe Item Code '{1}': Invalid BOM Item Type", RecordNumber, ItemCode)))
                End If

                If BOM Is Nothing Then
                    _isValid = False
                    _validationErrors.Add(New MxEvent(MxEvent.EventType.Failed, String.Format("Import Record #{0} : Recipe Item Code '{1}': Missing BOM", RecordNumber, ItemCode)))
                Else
                    ' Reading the nested IsValid runs the nested validation; its messages are
                    ' copied into this list and carry the nested object's own RecordNumber.
                    If Not BOM.IsValid Then
                        _isValid = False
                        For Each e As MxEvent In BOM.ValidationErrors
                            _validationErrors.Add(e)
                        Next
                    End If
                End If

            ' Same pattern as BOM: the nested object must be present and valid, and its errors are
            ' merged, but no ItemType check is made.
            Case RecipeImport.RecipeRecordType.StandardLinkedItem
                If StandardLinkedItem Is Nothing Then
                    _isValid = False
                    _validationErrors.Add(New MxEvent(MxEvent.EventType.Failed, String.Format("Import Record #{0} - Recipe Item Code '{1}': Missing StandardLinkedItem", RecordNumber, ItemCode)))
                Else
                    If Not StandardLinkedItem.IsValid Then
                        _isValid = False
                        For Each e As MxEvent In StandardLinkedItem.ValidationErrors
                            _validationErrors.Add(e)
                        Next
                    End If
                End If

            Case RecipeImport.RecipeRecordType.StandardLinkedClass
                If StandardLinkedClass Is Nothing Then
                    _isValid = False
                    _validationErrors.Add(New MxEvent(MxEvent.EventType.Failed, String.Format("Import Record #{0} - Recipe Item Code '{1}': Missing StandardLinkedClass", RecordNumber, ItemCode)))
                Else
                    If Not StandardLinkedClass.IsValid Then
                        _isValid = False
                        For Each e As MxEvent In StandardLinkedClass.ValidationErrors
                            _validationErrors.Add(e)
                        Next
                    End If
                End If

            Case RecipeImport.RecipeRecordType.Combo
                If Combo Is Nothing Then
                    _isValid = False
                    _validationErrors.Add(New MxEvent(MxEvent.EventType.Failed, String.Format("Import Record #{0} - Recipe Item Code '{1}': Missing Combo", RecordNumber, ItemCode)))
                Else
                    If Not Combo.IsValid Then
                        _isValid = False
                        For Each e As MxEvent In Combo.ValidationErrors
                            _validationErrors.Add(e)
                        Next
                    End If
                End If

            Case RecipeImport.RecipeRecordType.SalesItemRecipe
                If SalesItemRecipe Is Nothing Then
                    _isValid = False
                    _validationErrors.Add(New MxEvent(MxEvent.EventType.Failed, String.Format("Import Record #{0} - Recipe Item Code '{1}': Missing SalesItemRecipe", RecordNumber, ItemCode)))
                Else
                    If Not SalesItemRecipe.IsValid Then
                        _isValid = False
                        For Each e As MxEvent In SalesItemRecipe.ValidationErrors
                            _validationErrors.Add(e)
                        Next
                    End If
                End If

            ' Reached for any RecordType outside the enum, for example Int16.MinValue when the
            ' source had no RecordType column.
            Case Else
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Failed, String.Format("Import Record #{0} - Recipe Item Code '{1}': Invalid RecordType {2}", RecordNumber, ItemCode, RecordType)))
        End Select

        ' Validate with exeternally supplied validator
        If _isValid AndAlso _validator IsNot Nothing Then _isValid = _validator.Validate(Me)

        ' Ran validation procedure
        _hasBeenValidated = True
    End Sub

    ''' <summary>
    ''' The first read runs Validate, and later reads return the cached result until a row property
    ''' changes. The external validator runs only when the built-in checks pass, and its Boolean
    ''' then replaces _isValid.
    ''' </summary>
    Public ReadOnly Property IsValid As Boolean Implements IImportable.IsValid
        Get
            If Not _hasBeenValidated Then
                Validate()
            End If

            Return _isValid
        End Get
    End Property

    ''' <summary>
    ''' Assigning a validator raises no PropertyChanged, so it only takes effect if set before
    ''' IsValid is first read or before the next change to a row property.
    ''' </summary>
    Public Property ExternalValidator As IValidator Implements IImportable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(value As IValidator)
            _validator = value
        End Set
    End Property

    Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PropertyChanged
        '  when a property changes we know we'll have to revalidate and clear the previous validation erros from memory.
        _hasBeenValidated = False
        ' Errors are cleared together with the flag, so after revalidation the list holds only
        ' messages from the newest run.
        _validationErrors.Clear()
    End Sub

    ''' <summary>
    ''' Returns the live list rather than a copy, and it stays empty until IsValid has been read.
    ''' </summary>
    Public ReadOnly Property ValidationErrors As MxEventList Implements IImportable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

#End Region

#Region " IsImportable Members "

    Public Property FieldCountCorrect As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property

    ''' <summary>
    ''' Always returns Nothing for this class, whatever its state.
    ''' </summary>
    Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
        ' delegate to datasource sub-classes, then return nothing; because an ID won't yet exist:
        Return Nothing
    End Function

    ''' <summary>
    ''' The text is the same for every record type; RecordNumber 12 gives "Sales Item Recipe Import
    ''' : 12".
    ''' </summary>
    Public ReadOnly Property RecordIdentifier As String Implements IImportable.RecordIdentifier
        Get
            Dim sb As New StringBuilder
            sb.Append(String.Format("Sales Item Recipe Import : {0}", RecordNumber))
            Return sb.ToString
        End Get
    End Property

    Public Property RecordImported As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(value As Boolean)
            _recordImported = value
        End Set
    End Property

    <XmlIgnore()>
    Public Property Translations() As Dictionary(Of String, String) Implements IImportable.Translations
        Get
            ' Each read returns a new empty dictionary and the setter discards its value, so
            ' entries added through this property are not kept.
            Return New Dictionary(Of String, String)()
        End Get
        Set(value As Dictionary(Of String, String))
        End Set
    End Property

    Public Property RecordNumber As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(value As Integer)
            ' Nested objects assigned after this setter runs keep their own number, so set
            ' RecordNumber after assigning them. This setter raises no PropertyChanged.
            _recordNumber = value
            ' Populate on complex objects, so that their errors are correctly kept track of.
            If BOM IsNot Nothing Then BOM.RecordNumber = value
            If Combo IsNot Nothing Then Combo.RecordNumber = value
            If SalesItemRecipe IsNot Nothing Then SalesItemRecipe.RecordNumber = value
            If StandardLinkedItem IsNot Nothing Then StandardLinkedItem.RecordNumber = value
            If StandardLinkedClass IsNot Nothing Then StandardLinkedClass.RecordNumber = value
        End Set
    End Property

#End Region

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Minimal constructor.
    ''' </summary>
    ''' <remarks>Should only be called in subclass implementations or by .NET Reflection (such as serialization, WebServices, XAML).</remarks>
    Sub New()
    End Sub

#End Region

#Region " AutoGen Section "
    '----- BEGIN AUTOGENERATED CODE SECTION --- DO NOT CHANGE THIS CODE DIRECTLY - REGENERATE FROM .SQL TEMPLATE

#Region " Fields "
    ''' <summary>
    ''' Stored as Short rather than as the enum, so any Int16 value can be held and Validate decides
    ''' whether it is acceptable.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _recordType As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Long?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemType As String
#End Region

#Region " Constructors "

    ''' <summary>
    ''' Initialize from SQL database using individually specified property values.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(recordType As Short, itemCode As String, itemID As Long?, itemType As String)
        ' Fields are set directly, so no PropertyChanged is raised during construction.
        _recordType = recordType
        _itemCode = itemCode
        _itemID = itemID
        _itemType = itemType
    End Sub

    ''' <summary>
    ''' Construct and initialize from source reader.
    ''' (Expects the reader MoveNext to have been called sometime previously, so that the reader will be positioned on a Valid record.)
    ''' </summary>
    ''' <param name="reader">Current reader state for creating this value</param>
    ''' <param name="closeAfterRead">If True, will call reader.Close() after reading in the record or collection of records.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' A missing column yields Int16.MinValue, which fails validation; ItemCode and ItemType
        ' default to Nothing here.
        _recordType = MxDataUtility.TryGetValueFromReader(Of System.Int16)(reader, "RecordType", Int16.MinValue)
        _itemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _itemID = MxDataUtility.TryGetValueFromReader(Of System.Int64?)(reader, "ItemID", Nothing)
        _itemType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemType", Nothing)
        ' Closing is the default, which suits reading a single row; pass False when the caller
        ' goes on to read further rows.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Construct and initialize from the specified dictionary.
    ''' This is similar to Key/Value pair collection.
    ''' The value is object, but is cast to the correct types here.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Unlike the reader constructor, missing strings default to String.Empty; either way
        ' IsNullOrEmpty reports a missing ItemCode.
        _recordType = MxDataUtility.TryGetValueFromDictionary(Of System.Int16)(dictionary, "RecordType", Int16.MinValue)
        _itemCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        _itemID = MxDataUtility.TryGetValueFromDictionary(Of System.Int64?)(dictionary, "ItemID", Nothing)
        _itemType = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemType", String.Empty)
    End Sub

    ''' <summary>
    ''' Copy constructor.
    ''' Initialize from passed in data source.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal source As RecipeImport)
        ' Goes through the setters, so PropertyChanged fires for values that differ. Only the four
        ' row values are copied; nested objects, RecordNumber and the validator are not.
        RecordType = source.RecordType
        ItemCode = source.ItemCode
        ItemID = source.ItemID
        ItemType = source.ItemType
    End Sub

#End Region

#Region " Properties "

    Public Overridable Property RecordType As Short
        Get
            Return _recordType
        End Get
        Set(value As Short)
            ' The Items snapshot is dropped even when the value is unchanged, so the next Items
            ' read rebuilds it.
            _items = Nothing
            ' PropertyChanged, and with it the reset of cached validation, fires only when the
            ' value actually differs.
            If _recordType <> value Then
                _recordType = value
                OnPropertyChanged("RecordType")
            End If
        End Set
    End Property

    Public Overridable Property ItemCode As String
        Get
            Return _itemCode
        End Get
        Set(value As String)
            _items = Nothing
            ' VB string inequality treats Nothing and "" as equal, so changing Nothing to ""
            ' raises no PropertyChanged.
            If _itemCode <> value Then
                _itemCode = value
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    Public Overridable Property ItemID As Long?
        Get
            Return _itemID
        End Get
        Set(value As Long?)
            _items = Nothing
            ' The HasValue test covers the cases where one side is Nothing; a lifted <> with a
            ' Nothing operand yields Nothing, which If treats as False. Nothing to 5 raises the
            ' event, while 5 to 5 and Nothing to Nothing do not.
            If (_itemID.HasValue <> value.HasValue) OrElse _itemID <> value Then
                _itemID = value
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property

    Public Overridable Property ItemType As String
        Get
            Return _itemType
        End Get
        Set(value As String)
            _items = Nothing
            If _itemType <> value Then
                _itemType = value
                OnPropertyChanged("ItemType")
            End If
        End Set
    End Property

    <XmlIgnore()>
    Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
        Get
            ' HACK: This method only creates a snapshot of the values when first called.
            If _items Is Nothing Then
                ' Built on the first read and then reused until one of the four setters sets
                ' _items to Nothing, so it reflects the values as of that first read.
                _items = New Dictionary(Of String, Object)
                _items.Add("RecordType", _recordType)
                _items.Add("ItemCode", _itemCode)
                _items.Add("ItemID", _itemID)
                _items.Add("ItemType", _itemType)
            End If
            Return _items
        End Get
    End Property
    Dim _items As Dictionary(Of String, Object)

    Public Shared ReadOnly Property [Empty] As RecipeImport
        Get
            ' Created once, on first use, and shared by every caller, so changes made to it are
            ' seen everywhere.
            If _empty Is Nothing Then
                _empty = New RecipeImport()
                With _empty
                    ' Int16.MinValue and an empty ItemCode mean this instance fails IsValid with
                    ' both the missing ItemCode and the invalid RecordType errors.
                    .RecordType = Int16.MinValue
                    .ItemCode = String.Empty
                    .ItemID = Nothing
                    .ItemType = String.Empty
                End With
            End If
            Return _empty
        End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As RecipeImport
#End Region

#Region " Methods "

#Region " Static Factories "

    ''' <summary>
    ''' Returns a collection of PropertyInfo objects mapping to the properties on this object which may be serialized with the System.Xml.Serialization serialization mechanism.
    ''' Similar to the native method Type.GetProperties, but only returns public properties that are flagged as being serializable.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>Use the XmlIgnore compiler attirbute to eliminate serialization of specific public properties.</remarks>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' Lists only the four row properties, in constructor order; nested objects and the import
        ' bookkeeping properties are left out.
        Dim props As New PropertyInfoCollection
        Dim t As Type = GetType(RecipeImport)
        props.Add(t.GetProperty("RecordType"))
        props.Add(t.GetProperty("ItemCode"))
        props.Add(t.GetProperty("ItemID"))
        props.Add(t.GetProperty("ItemType"))
        Return props
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Returns the same four properties as PropertyInformation.
        Return PropertyInformation()
    End Function

#End Region

#Region " Overloaded Operators "
#End Region

#Region " Standard Methods "
#End Region

#End Region

#End Region

End Class
