' Represents one incoming item-group record keyed by an external ID. It carries a name, a
' description, an add/update/delete operation code and three internal identifiers, and checks them
' before import. Records are built from a data reader, a dictionary, explicit values or another
' record; missing numeric values become the type's MinValue, which validation reads as absent.
' IsValid runs the built-in rules and then an optional external validator, caching the result
' until a property change resets it and empties the error list. Items exposes the fields as a
' name-to-value dictionary that every setter invalidates.
#Region " Imports "

Imports System.Reflection
Imports System.ComponentModel
Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

#End Region

<Serializable()> Public Class CustomIDMappedItemGroupImport
    Inherits MxBusinessObject
    Implements IImportable

#Region " Private Member Variables "

    ''' <summary>
    ''' Cached outcome of the last Validate run; it only has meaning while _hasBeenValidated is
    ''' True.
    ''' </summary>
    Private _isValid As Boolean
    ''' <summary>
    ''' Errors gathered by Validate; every constructor creates it because Validate and the change
    ''' handler use it without a null check.
    ''' </summary>
    Private _validationErrors As MxEventList
    Private _validator As IValidator
    Private _hasBeenValidated As Boolean = False

    ''' <summary>
    ''' Position of the record in its import source, used only to prefix validation messages, e.g.
    ''' "Import Record #7: Missing Name".
    ''' </summary>
    Private _recordNumber As Int32
    Private _recordImported As Boolean = False
    Private _fieldCountCorrect As Boolean = True

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _name As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _externalLinkID As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _operation As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _itemGroupID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _importMapSourceSystemID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _importEntityID As Int64

    ''' <summary>
    ''' Backing store for Empty, created on first access and then shared by all callers.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private Shared _empty As CustomIDMappedItemGroupImport

    ''' <summary>
    ''' Lazily built snapshot for Items; every property setter sets it back to Nothing so the next
    ''' read rebuilds it.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)

#End Region


#Region " Interface "

#Region " IValidatable "

    Public ReadOnly Property IsValid() As Boolean Implements IValidatable.IsValid

        Get
            ' Validation runs at most once per set of values; the change handler clears the flag,
            ' so a setter that changes a value forces a fresh run on the next read.
            If Not _hasBeenValidated Then
                Me.Validate()
            End If
            Return _isValid
        End Get

    End Property

    Private Sub Validate()

        ' Starts valid and each failed rule turns it off, so every rule failure is collected in
        ' one pass instead of stopping at the first.
        _isValid = True

        ' External ID is required
        If ExternalLinkID = Int32.MinValue Then
            ' Int32.MinValue is what the reader and dictionary constructors store when the value
            ' is missing, and Empty sets it too, so the shared empty record fails this rule.
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing External ID", RecordNumber)))
        End If

        ' Operation must be 'A', 'U' or 'D'
        If String.IsNullOrEmpty(Operation) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Operation", RecordNumber)))
        ElseIf Operation <> "A" AndAlso Operation <> "U" AndAlso Operation <> "D" Then
            _isValid = False
            ' An operation such as "X" lands here, and with no name it also fails the name rule
            ' below, giving two messages for the record.
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Operation must be 'A', 'U', or 'D'", RecordNumber)))
        End If

        ' Name is required unless the record is a delete
        If String.IsNullOrEmpty(Operation) OrElse Operation <> "D" Then
            ' For Operation "D" this block is skipped, so a delete needs only an external ID; an
            ' empty operation still demands a name, since it is not "D".
            If String.IsNullOrEmpty(Name) Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Name", RecordNumber)))
            End If
        End If

        'Custom Validations on Business Layer
        If _isValid AndAlso _validator IsNot Nothing Then
            ' The external validator runs only when every built-in rule passed, and its return
            ' value replaces the result outright; any messages explaining a False result have to
            ' be added by the validator itself, since nothing here records one.
            _isValid = _validator.Validate(Me)
        End If

        ' Set last, so later IsValid reads reuse this result and its errors until a property
        ' change resets them.
        _hasBeenValidated = True

    End Sub

    Public ReadOnly Property ValidationErrors() As MxEventList Implements IValidatable.ValidationErrors
        Get
            Return _validationErrors
        End Get

    End Property

    Public Property ExternalValidator() As IValidator Implements IValidatable.ExternalValidator
        Get
            Return _validator
        End Get

        Set(value As IValidator)
            _validator = value
        End Set

    End Property

    Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PropertyChanged
        _hasBeenValidated = False    ' If something changes, we need to recheck the validation logic
        ' Validate appends without clearing, so emptying the list here keeps a revalidation from
        ' repeating earlier messages.
        _validationErrors.Clear()
    End Sub

#End Region

#Region " ITranslatable "

    <XmlIgnoreAttribute()>
    Public Property Translations() As Generic.Dictionary(Of String, String) Implements IImportable.Translations
        Get
            ' Each read returns a new empty dictionary and assignments are discarded, so these
            ' records never carry translations.
            Return New Generic.Dictionary(Of String, String)
        End Get
        Set(value As Generic.Dictionary(Of String, String))

        End Set
    End Property

#End Region

#Region " IImportable "

    Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(value As Integer)
            _recordNumber = value
        End Set
    End Property

    Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
        ' No entity ID is reported for these records.
        Return Nothing
    End Function

    Public Property RecordImported() As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(value As Boolean)
            _recordImported = value
        End Set
    End Property

    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property

    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            ' A record with no external ID therefore shows as "-2147483648".
            Return ExternalLinkID.ToString
        End Get
    End Property

#End Region

#End Region

#Region " Public Properties "

    Public Overridable Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            ' VB treats Nothing and an empty string as equal here. Setting "" over Nothing
            ' leaves the field as Nothing and raises no change.
            ' The Items cache is dropped on every assignment, even when the value did not
            ' change, so Items always reflects the current fields.
            _items = Nothing
            If _name <> value Then
                _name = value
                OnPropertyChanged("Name")
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _items = Nothing
            If _description <> value Then
                _description = value
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property ExternalLinkID() As Int32
        Get
            Return _externalLinkID
        End Get
        Set(ByVal value As Int32)
            _items = Nothing
            If _externalLinkID <> value Then
                _externalLinkID = value
                OnPropertyChanged("ExternalLinkID")
            End If
        End Set
    End Property

    Public Overridable Property Operation() As String
        Get
            Return _operation
        End Get
        Set(ByVal value As String)
            _items = Nothing
            If _operation <> value Then
                _operation = value
                OnPropertyChanged("Operation")
            End If
        End Set
    End Property

    Public Overridable Property ItemGroupID() As Int64
        Get
            Return _itemGroupID
        End Get
        Set(ByVal value As Int64)
            _items = Nothing
            If _itemGroupID <> value Then
                _itemGroupID = value
                OnPropertyChanged("ItemGroupID")
            End If
        End Set
    End Property

    Public Overridable Property ImportMapSourceSystemID() As Int64
        Get
            Return _importMapSourceSystemID
        End Get
        Set(ByVal value As Int64)
            _items = Nothing
            If _importMapSourceSystemID <> value Then
                _importMapSourceSystemID = value
                OnPropertyChanged("ImportMapSourceSystemID")
            End If
        End Set
    End Property

    Public Overridable Property ImportEntityID() As Int64
        Get
            Return _importEntityID
        End Get
        Set(ByVal value As Int64)
            _items = Nothing
            If _importEntityID <> value Then
                _importEntityID = value
                OnPropertyChanged("ImportEntityID")
            End If
        End Set
    End Property


#End Region

#Region " Constructors "

    Public Sub New()

        ' Create new flat list object
        _validationErrors = New MxEventList

        Return

    End Sub

    Public Sub New(ByVal name As String, _
                   ByVal description As String, _
                   ByVal externalLinkID As Int32, _
                   ByVal operation As String, _
                   ByVal itemGroupID As Int64, _
                   ByVal importMapSourceSystemID As Int64, _
                   ByVal importEntityID As Int64)

        ' Create new flat list object
        _validationErrors = New MxEventList

        ' Fields are assigned directly, so no change notification is raised, the record starts
        ' unvalidated, and Items is built on first read.
        _name = name
        _description = description
        _externalLinkID = externalLinkID
        _operation = operation
        _itemGroupID = itemGroupID
        _importMapSourceSystemID = importMapSourceSystemID
        _importEntityID = importEntityID

    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        ' Create new flat list object
        _validationErrors = New MxEventList

        ' Absent values fall back to Nothing for strings and MinValue for numbers; validation
        ' treats both as missing.
        _name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
        _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _externalLinkID = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "ExternalLinkID", Int32.MinValue)
        _operation = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Operation", Nothing)
        _itemGroupID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "ItemGroupID", Int64.MinValue)
        _importMapSourceSystemID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "ImportMapSourceSystemID", Int64.MinValue)
        _importEntityID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "ImportEntityID", Int64.MinValue)

        ' Closing is the default, so a caller that builds several records from one reader must
        ' pass False for each of them.
        If closeAfterRead Then
            reader.Close()
        End If

    End Sub

    Public Sub New(ByVal dictionary As IDictionary)

        ' Create new flat list object
        _validationErrors = New MxEventList

        ' Unlike the reader constructor, missing strings default to String.Empty here; Validate
        ' uses IsNullOrEmpty, so both cases count as missing.
        _name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
        _description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _externalLinkID = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "ExternalLinkID", Int32.MinValue)
        _operation = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Operation", String.Empty)
        _itemGroupID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "ItemGroupID", Int64.MinValue)
        _importMapSourceSystemID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "ImportMapSourceSystemID", Int64.MinValue)
        _importEntityID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "ImportEntityID", Int64.MinValue)

    End Sub

    Public Sub New(ByVal source As CustomIDMappedItemGroupImport)

        ' Create new flat list object
        _validationErrors = New MxEventList

        ' Values go through the setters rather than the fields, so each differing value can raise
        ' OnPropertyChanged and reach the change handler, which clears _validationErrors; that is
        ' why the list is created first. Record number, import flags, field-count flag and
        ' validator are not copied.
        Name = source.Name
        Description = source.Description
        ExternalLinkID = source.ExternalLinkID
        Operation = source.Operation
        ItemGroupID = source.ItemGroupID
        ImportMapSourceSystemID = source.ImportMapSourceSystemID
        ImportEntityID = source.ImportEntityID

    End Sub

#End Region

#Region " Public Methods "

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            ' Built from the fields on the first read after a setter cleared it; the dictionary is
            ' returned by reference, and edits to it are not written back to the fields.
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                _items.Add("Name", _name)
                _items.Add("Description", _description)
                _items.Add("ExternalLinkID", _externalLinkID)
                _items.Add("Operation", _operation)
                _items.Add("ItemGroupID", _itemGroupID)
                _items.Add("ImportMapSourceSystemID", _importMapSourceSystemID)
                _items.Add("ImportEntityID", _importEntityID)

            End If
            Return _items
        End Get
    End Property

    'set to a single static empty object
    Public Shared ReadOnly Property Empty() As CustomIDMappedItemGroupImport
        Get
            ' Created once and reused. Because _name starts as Nothing and VB treats "" as equal
            ' to Nothing, the Name, Description and Operation assignments leave those fields as
            ' Nothing, while the numeric ones change from 0 to MinValue.
            If _empty Is Nothing Then
                _empty = New CustomIDMappedItemGroupImport()
                With _empty
                    .Name = String.Empty
                    .Description = String.Empty
                    .ExternalLinkID = Int32.MinValue
                    .Operation = String.Empty
                    .ItemGroupID = Int64.MinValue
                    .ImportMapSourceSystemID = Int64.MinValue
                    .ImportEntityID = Int64.MinValue

                End With
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " Shared [Class_Name] Property Information "

    Shared Shadows Function PropertyInformation() As PropertyInfoCollection
        ' Lists the seven data properties in a fixed order through reflection; Shadows hides any
        ' same-named shared member of the base class for callers that use this type.
        Dim myPropertyInfoCollection As New PropertyInfoCollection
        Dim type As Type = GetType(CustomIDMappedItemGroupImport)

        myPropertyInfoCollection.Add(type.GetProperty("Name"))
        myPropertyInfoCollection.Add(type.GetProperty("Description"))
        myPropertyInfoCollection.Add(type.GetProperty("ExternalLinkID"))
        myPropertyInfoCollection.Add(type.GetProperty("Operation"))
        myPropertyInfoCollection.Add(type.GetProperty("ItemGroupID"))
        myPropertyInfoCollection.Add(type.GetProperty("ImportMapSourceSystemID"))
        myPropertyInfoCollection.Add(type.GetProperty("ImportEntityID"))

        Return myPropertyInfoCollection
    End Function

#Region " Shared ReaderPropertyInformation Function "

    Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection


        ' Reader columns use the same property set, in the same order, as PropertyInformation.
        Return PropertyInformation()
    End Function

#End Region

#End Region

End Class
