' Represents one imported item-subgroup record, built from explicit arguments, a data reader row,
' a dictionary or another instance, with Integer.MinValue and Long.MinValue marking IDs that are
' not set. Validation is lazy. IsValid runs Validate once and caches the verdict and its error
' list. The PropertyChanged handler clears that cache so the next read checks again. Setters
' report a real change through OnPropertyChanged and always discard the cached Items snapshot,
' which is rebuilt from the fields on its next read. PropertyInformation supplies the same nine
' properties, in the same order, by reflection.
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports Brinofen.Common
Imports System.Data
Imports System.Reflection

<Serializable()> _
Public Class CustomIDMappedItemSubGroupImport
    Inherits MxBusinessObject
    Implements IImportable

    #Region "IImportable Implementation"

    ''' <summary>
    ''' Only meaningful while _hasBeenValidated is True; outside of that it may hold the verdict for
    ''' older field values.
    ''' </summary>
    Private _isValid As Boolean
    ''' <summary>
    ''' Filled only by Validate and emptied only by PropertyChangedHandler, so one list spans a
    ''' validation pass and is cleared before the next.
    ''' </summary>
    Private _validationErrors As New MxEventList
    ''' <summary>
    ''' Optional second stage that Validate consults only after every built-in check has passed.
    ''' </summary>
    Private _validator As IValidator
    ''' <summary>
    ''' False forces the next IsValid read to run Validate; cleared by PropertyChangedHandler after
    ''' a field change.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False
    Private _recordNumber As Integer
    Private _recordImported As Boolean = False
    Private _fieldCountCorrect As Boolean = True

    Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
        Get
            ' Lazy check: the first read pays for validation, and later reads return the cached
            ' verdict until a property change resets the flag.
            If Not _hasBeenValidated Then Validate()
            Return _isValid
        End Get
    End Property

    Private Sub Validate()

        ' Starts valid, and each failed check sets False and appends an error. The checks run
        ' independently, so one record can report several problems at once.
        _isValid = True

        'Verify External ID is set
        If Me.ExternalLinkID = Integer.MinValue Then
            _isValid = False
            ' Messages embed RecordNumber, so the importer should set RecordNumber before the
            ' first IsValid read or every message shows the number as it stood then.
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Exception, _
                String.Format("Import Record #{0}: Missing External ID", RecordNumber)))
        End If

        'Verify Operation is set to 'A', 'U', or 'D'
        If String.IsNullOrEmpty(Me.Operation) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Exception, _
                String.Format("Import Record #{0}: Missing Operation", RecordNumber)))
        ElseIf Me.Operation <> "A" AndAlso Me.Operation <> "U" AndAlso Me.Operation <> "D" Then
            ' Any other code fails, e.g. Operation "X" gives "Operation must be 'A', 'U', or 'D'",
            ' while Nothing or "" was already reported by the branch above.
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Exception, _
                String.Format("Import Record #{0}: Operation must be 'A', 'U', or 'D'", RecordNumber)))
        End If

        ' Only an explicit "D" skips the name and group checks. A missing or unrecognised
        ' operation still gets them, so Operation Nothing with no name yields three errors:
        ' Missing Operation, Missing Name and, if GroupExternalLinkID is unset, Missing External
        ' Group ID.
        If String.IsNullOrEmpty(Me.Operation) OrElse Me.Operation <> "D" Then

            'Verify Name is set
            If String.IsNullOrEmpty(Me.Name) Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Exception, _
                    String.Format("Import Record #{0}: Missing Name", RecordNumber)))
            End If

            'Verify GroupExternalLinkID is set
            If Me.GroupExternalLinkID = Integer.MinValue Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Exception, _
                    String.Format("Import Record #{0}: Missing External Group ID", RecordNumber)))
            End If

        End If

        If _isValid AndAlso _validator IsNot Nothing Then
            ' The external validator's return value replaces the verdict outright; whether it adds
            ' its own entries to ValidationErrors depends on that implementation.
            _isValid = _validator.Validate(Me)
        End If

        ' Set last so the verdict and errors above are what later IsValid reads return.
        _hasBeenValidated = True

    End Sub

    Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    Public Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal value As IValidator)
            _validator = value
        End Set
    End Property

    ''' <summary>
    ''' Resets validation whenever PropertyChanged fires, so a record corrected after a failed check
    ''' is validated afresh instead of keeping stale errors.
    ''' </summary>
    Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PropertyChanged
        _hasBeenValidated = False
        _validationErrors.Clear()
    End Sub

    <Xml.Serialization.XmlIgnore()> _
    Public Property Translations() As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
        Get
            ' Each read returns a new empty dictionary, and the setter discards its value, so
            ' entries added by a caller are never kept.
            Return New Dictionary(Of String, String)
        End Get
        Set(ByVal value As System.Collections.Generic.Dictionary(Of String, String))
            'do nothing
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

    #End Region

    Public Function GetEntityID() As System.Nullable(Of Long) Implements IImportable.GetEntityID
        ' Always returns a null Nullable(Of Long), meaning this record reports no entity ID
        ' through this interface.
        Return Nothing
    End Function

    Public Property RecordImported() As Boolean Implements IImportable.RecordImported
        'Premise: Assume that a record is not imported unless the importer tells us.
        Get
            Return _recordImported
        End Get
        Set(ByVal value As Boolean)
            _recordImported = value
        End Set
    End Property

    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        'Premise: Assume the field count is correct unless we're otherwise notified.
        Get
            Return _fieldCountCorrect
        End Get
        Set(ByVal value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property

    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            ' A record without an external ID is identified by the text of Integer.MinValue,
            ' "-2147483648".
            Return Me.ExternalLinkID.ToString()
        End Get
    End Property

    #Region "Public Properties"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _name As String
    Public Overridable Property Name() As String

        Get
            Return _name
        End Get

        Set(ByVal Value As String)

            ' VB string comparison treats Nothing and String.Empty as equal, so switching
            ' between them neither stores the new value nor raises a change. The same holds in
            ' every string setter here.
            ' The cached Items snapshot is dropped on every assignment, even when the value is
            ' unchanged, so the next Items read rebuilds it.
            _items = Nothing
            If _name <> Value Then
                _name = Value
                OnPropertyChanged("Name")
            End If

        End Set

    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    Public Overridable Property Description() As String

        Get
            Return _description
        End Get

        Set(ByVal Value As String)

            _items = Nothing
            If _description <> Value Then
                _description = Value
                OnPropertyChanged("Description")
            End If

        End Set

    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _externalLinkID As Integer
    Public Overridable Property ExternalLinkID() As Integer

        Get
            Return _externalLinkID
        End Get

        Set(ByVal Value As Integer)

            _items = Nothing
            ' Integer comparison, so any differing number, including a move to or from
            ' Integer.MinValue, counts as a change and raises the notification.
            If _externalLinkID <> Value Then
                _externalLinkID = Value
                OnPropertyChanged("ExternalLinkID")
            End If

        End Set

    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _groupExternalLinkID As Integer
    Public Overridable Property GroupExternalLinkID() As Integer

        Get
            Return _groupExternalLinkID
        End Get

        Set(ByVal Value As Integer)

            _items = Nothing
            If _groupExternalLinkID <> Value Then
                _groupExternalLinkID = Value
                OnPropertyChanged("GroupExternalLinkID")
            End If

        End Set

    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _operation As String
    Public Overridable Property Operation() As String

        Get
            Return _operation
        End Get

        Set(ByVal Value As String)

            _items = Nothing
            ' Changing the operation to or from "D" changes which checks apply; the change
            ' notification is what makes the next IsValid read revalidate.
            If _operation <> Value Then
                _operation = Value
                OnPropertyChanged("Operation")
            End If

        End Set

    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemGroupID As Long
    Public Overridable Property ItemGroupID() As Long

        Get
            Return _itemGroupID
        End Get

        Set(ByVal Value As Long)

            _items = Nothing
            If _itemGroupID <> Value Then
                _itemGroupID = Value
                OnPropertyChanged("ItemGroupID")
            End If

        End Set

    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemSubGroupID As Long
    Public Overridable Property ItemSubGroupID() As Long

        Get
            Return _itemSubGroupID
        End Get

        Set(ByVal Value As Long)

            _items = Nothing
            If _itemSubGroupID <> Value Then
                _itemSubGroupID = Value
                OnPropertyChanged("ItemSubGroupID")
            End If

        End Set

    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _importMapSourceSystemID As Long
    Public Overridable Property ImportMapSourceSystemID() As Long

        Get
            Return _importMapSourceSystemID
        End Get

        Set(ByVal Value As Long)

            _items = Nothing
            If _importMapSourceSystemID <> Value Then
                _importMapSourceSystemID = Value
                OnPropertyChanged("ImportMapSourceSystemID")
            End If

        End Set

    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _importEntityID As Long
    Public Overridable Property ImportEntityID() As Long

        Get
            Return _importEntityID
        End Get

        Set(ByVal Value As Long)

            _items = Nothing
            If _importEntityID <> Value Then
                _importEntityID = Value
                OnPropertyChanged("ImportEntityID")
            End If

        End Set

    End Property

    #End Region

    #Region "Constructors"

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Writes fields directly, bypassing the setters, so no change notifications are raised; _items
    ''' is still Nothing here, so no stale snapshot can exist.
    ''' </summary>
    Public Sub New(ByVal name As String, _
                   ByVal description As String, _
                   ByVal externalLinkID As Integer, _
                   ByVal groupExternalLinkID As Integer, _
                   ByVal operation As String, _
                   ByVal itemGroupID As Long, _
                   ByVal itemSubGroupID As Long, _
                   ByVal importMapSourceSystemID As Long, _
                   ByVal importEntityID As Long)

        _name = name
        _description = description
        _externalLinkID = externalLinkID
        _groupExternalLinkID = groupExternalLinkID
        _operation = operation
        _itemGroupID = itemGroupID
        _itemSubGroupID = itemSubGroupID
        _importMapSourceSystemID = importMapSourceSystemID
        _importEntityID = importEntityID

    End Sub

    ''' <summary>
    ''' The reader must already be on the row to read; absent values fall back to Nothing for
    ''' strings and MinValue for IDs, matching the "not set" markers Validate tests. Pass
    ''' closeAfterRead False when building several objects from one reader, since closing it ends
    ''' further reads.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        _name = MxDataUtility.TryGetValueFromReader(reader, "Name", CType(Nothing, String))
        _description = MxDataUtility.TryGetValueFromReader(reader, "Description", CType(Nothing, String))
        _externalLinkID = MxDataUtility.TryGetValueFromReader(reader, "ExternalLinkID", Integer.MinValue)
        _groupExternalLinkID = MxDataUtility.TryGetValueFromReader(reader, "GroupExternalLinkID", Integer.MinValue)
        _operation = MxDataUtility.TryGetValueFromReader(reader, "Operation", CType(Nothing, String))
        _itemGroupID = MxDataUtility.TryGetValueFromReader(reader, "ItemGroupID", Long.MinValue)
        _itemSubGroupID = MxDataUtility.TryGetValueFromReader(reader, "ItemSubGroupID", Long.MinValue)
        _importMapSourceSystemID = MxDataUtility.TryGetValueFromReader(reader, "ImportMapSourceSystemID", Long.MinValue)
        _importEntityID = MxDataUtility.TryGetValueFromReader(reader, "ImportEntityID", Long.MinValue)

        If closeAfterRead Then
            reader.Close()
        End If

    End Sub

    Public Sub New(ByVal dictionary As IDictionary)

        ' Strings default to String.Empty here, not Nothing as in the reader constructor.
        ' Validate's IsNullOrEmpty checks treat both alike.
        _name = MxDataUtility.TryGetValueFromDictionary(dictionary, "Name", String.Empty)
        _description = MxDataUtility.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        _externalLinkID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ExternalLinkID", Integer.MinValue)
        _groupExternalLinkID = MxDataUtility.TryGetValueFromDictionary(dictionary, "GroupExternalLinkID", Integer.MinValue)
        _operation = MxDataUtility.TryGetValueFromDictionary(dictionary, "Operation", String.Empty)
        _itemGroupID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemGroupID", Long.MinValue)
        _itemSubGroupID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemSubGroupID", Long.MinValue)
        _importMapSourceSystemID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ImportMapSourceSystemID", Long.MinValue)
        _importEntityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ImportEntityID", Long.MinValue)

    End Sub

    ''' <summary>
    ''' Copy Constructor
    ''' </summary>
    ''' <param name="source"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal source As CustomIDMappedItemSubGroupImport)
        ' Uses the setters, unlike the other constructors, so each value that differs from the new
        ' instance's defaults raises a change notification. Only these nine properties are copied;
        ' RecordNumber, the external validator, the import flags and validation state start fresh.
        Me.Name = source.Name
        Me.Description = source.Description
        Me.ExternalLinkID = source.ExternalLinkID
        Me.GroupExternalLinkID = source.GroupExternalLinkID
        Me.Operation = source.Operation
        Me.ItemGroupID = source.ItemGroupID
        Me.ItemSubGroupID = source.ItemSubGroupID
        Me.ImportMapSourceSystemID = source.ImportMapSourceSystemID
        Me.ImportEntityID = source.ImportEntityID
    End Sub

    #End Region

    ''' <summary>
    ''' Snapshot cache for Items; Nothing means it must be rebuilt, and every setter sets it back to
    ''' Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get

            ' Built from the current fields on first read after construction or any assignment.
            ' Edits made to the returned dictionary do not write back to the fields and are lost
            ' on the next rebuild.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                _items.Add("Name", _name)
                _items.Add("Description", _description)
                _items.Add("ExternalLinkID", _externalLinkID)
                _items.Add("GroupExternalLinkID", _groupExternalLinkID)
                _items.Add("Operation", _operation)
                _items.Add("ItemGroupID", _itemGroupID)
                _items.Add("ItemSubGroupID", _itemSubGroupID)
                _items.Add("ImportMapSourceSystemID", _importMapSourceSystemID)
                _items.Add("ImportEntityID", _importEntityID)

            End If

            Return _items

        End Get
    End Property

    Public Shared ReadOnly Property Empty() As CustomIDMappedItemSubGroupImport
        Get

            ' Lazily created once per process with no locking, and the same instance goes to every
            ' caller, so changes made through it are seen by all later users.
            If _empty Is Nothing Then

                _empty = New CustomIDMappedItemSubGroupImport
                With _empty
                    ' Assigned through the setters on a fresh instance whose string fields are
                    ' Nothing, so by the string comparison rule String.Empty is not stored and
                    ' Name, Description and Operation stay Nothing. The ID setters do store
                    ' MinValue, because 0 differs from it.
                    .Name = String.Empty
                    .Description = String.Empty
                    .ExternalLinkID = Integer.MinValue
                    .GroupExternalLinkID = Integer.MinValue
                    .Operation = String.Empty
                    .ItemGroupID = Long.MinValue
                    .ItemSubGroupID = Long.MinValue
                    .ImportMapSourceSystemID = Long.MinValue
                    .ImportEntityID = Long.MinValue
                End With

            End If

            Return _empty

        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As CustomIDMappedItemSubGroupImport

    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection

        ' A new collection is built on each call, so callers may change it without affecting
        ' others.
        Dim info As New RENVATEC.Utilities.PropertyInfoCollection

        With GetType(CustomIDMappedItemSubGroupImport)
            ' Type.GetProperty returns Nothing for a name that does not match a public property,
            ' so renaming a property without updating this list adds a null entry.
            info.Add(.GetProperty("Name"))
            info.Add(.GetProperty("Description"))
            info.Add(.GetProperty("ExternalLinkID"))
            info.Add(.GetProperty("GroupExternalLinkID"))
            info.Add(.GetProperty("Operation"))
            info.Add(.GetProperty("ItemGroupID"))
            info.Add(.GetProperty("ItemSubGroupID"))
            info.Add(.GetProperty("ImportMapSourceSystemID"))
            info.Add(.GetProperty("ImportEntityID"))
        End With

        Return info

    End Function

    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' Reader columns use the same names as the properties, so the reader mapping reuses the
        ' property list unchanged.
        Return PropertyInformation()
    End Function

End Class
