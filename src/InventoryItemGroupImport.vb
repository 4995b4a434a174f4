' Holds one inventory item group row, made of a code and a description, taken from an import
' source, and checks it before import. The constructors fill the two backing fields from a data
' reader, a dictionary, plain values or another instance. From then on the property setters keep
' the cached Items dictionary and the validation state in step with each change. IsValid runs
' Validate the first time it is read and caches the outcome. PropertyChangedHandler clears that
' cache and the collected errors whenever PropertyChanged is raised, so the next IsValid read
' validates again.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Reflection
Imports System.Text
Imports System.Diagnostics
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports System.Xml.Serialization

''' <summary>
''' This entity class is used to import Inventory Item Group records from a data file
''' </summary>
<Serializable()> _
Public Class InventoryItemGroupImport
    Inherits EntityBase
    Implements IImportable

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub ' New

    ''' <summary>
    ''' Assigns the fields directly, so no change notification is raised and the validation state
    ''' keeps its defaults.
    ''' </summary>
    Public Sub New(ByVal itemGroupCode As String, ByVal description As String)
        Me.New()
        _itemGroupCode = itemGroupCode
        _description = description

    End Sub ' New

    ''' <summary>
    ''' Initializes a new instance of the <see cref="InventoryItemGroupImport"/> class with a not null data reader.
    ''' </summary>
    ''' <param name="reader">An <see cref="IDataReader"/> object.</param>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub ' New

    ''' <summary>
    ''' Initializes a new instance of the <see cref="InventoryItemGroupImport"/> class with a not null data reader.
    ''' </summary>
    ''' <param name="reader">An <see cref="IDataReader"/> object.</param>
    ''' <param name="closeAfterRead">if set to <c>true</c> close the reader when done.</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Reads each column through the helper with Nothing as the fallback, while the dictionary
        ' constructor uses String.Empty. Validate treats both alike because it tests with
        ' IsNullOrEmpty.
        Me.New()
        _itemGroupCode = MxDataUtility.TryGetValueFromReader(reader, "ItemGroupCode", DirectCast(Nothing, String))
        _description = MxDataUtility.TryGetValueFromReader(reader, "Description", DirectCast(Nothing, String))
        ' Closing is optional so that a caller walking a reader row by row can pass False and keep
        ' it open. The one-argument overload passes True.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub ' New

    ''' <summary>
    ''' Occurs when the InventoryItemGroupImport is instantiated with dictionary
    ''' </summary>
    ''' <param name="dictionary">An IDictionary object.</param>
    Public Sub New(ByVal dictionary As IDictionary)
        Me.New()
        _itemGroupCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemGroupCode", String.Empty)
        _description = MxDataUtility.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
    End Sub ' New

    ''' <summary>
    ''' Occurs when the InventoryItemGroupImport is instantiated with another InventoryItemGroupImport
    ''' </summary>
    ''' <param name="source">An InventoryItemGroupImport object</param>
    Public Sub New(ByVal source As InventoryItemGroupImport)
        Me.New()

        ' Copies through the public setters rather than the fields, so each differing value raises
        ' a change notification and leaves this instance marked as not yet validated.
        ItemGroupCode = source.ItemGroupCode
        Description = source.Description
    End Sub ' New

#End Region

#Region "Properties"


#Region "Import Specific"
    ''' <summary>
    ''' Sets _isValid and adds at most one error, for an empty code. The external validator is
    ''' consulted only when that check passes, and its answer replaces _isValid. Errors are only
    ''' appended here; PropertyChangedHandler is what clears them.
    ''' </summary>
    Private Sub Validate()
        _isValid = True
        If String.IsNullOrEmpty(Me.ItemGroupCode) Then
            _isValid = False
            Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Item Group Code.", RecordNumber)))
        End If

        If _isValid AndAlso _validator IsNot Nothing Then
            _isValid = _validator.Validate(Me)
        End If

        ' Caches the result so IsValid does not run the checks again until a property change
        ' clears this flag.
        _hasBeenValidated = True
    End Sub
    ''' <summary>
    ''' Defaults to True, so a record counts as having the right field count unless the importer
    ''' sets it otherwise.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True
    Private _recordImported As Boolean = False
    Private _recordNumber As Integer
    Private _validationErrors As New MxEventList
    Private _validator As IValidator
    Private _isValid As Boolean
    Private _hasBeenValidated As Boolean = False
    ''' <summary>
    ''' Example: for RecordNumber 7 with an empty ItemGroupCode, the first read returns False and
    ''' ValidationErrors holds "Import Record #7: Missing Item Group Code.". Later reads reuse that
    ''' result without adding a second error.
    ''' </summary>
    Public ReadOnly Property IsValid() As Boolean Implements IValidatable.IsValid
        Get
            If Not _hasBeenValidated Then
                Me.Validate()
            End If
            Return _isValid
        End Get
    End Property
    ''' <summary>
    ''' Assigning a validator does not reset a cached result. It is used only on the next Validate
    ''' run, which happens on the first IsValid read or after a property change.
    ''' </summary>
    Public Property ExternalValidator() As IValidator Implements IValidatable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal value As IValidator)
            _validator = value
        End Set
    End Property
    Public ReadOnly Property ValidationErrors() As MxEventList Implements IValidatable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property
    ''' <summary>
    ''' Runs for every PropertyChanged event on this instance, so any edit makes the next IsValid
    ''' read validate again against an empty error list.
    ''' </summary>
    Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PropertyChanged
        'flag to revalidate
        _hasBeenValidated = False
        _validationErrors.Clear()
    End Sub
    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(ByVal value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property
    Public Function GetEntityID() As System.Nullable(Of Long) Implements IImportable.GetEntityID
        Return Nothing
    End Function
    ''' <summary>
    ''' Builds a label, then the code, then a trailing " | ". For the code HW the result ends in "HW
    ''' | ".
    ''' </summary>
    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            Dim rid As New StringBuilder
            rid.Append(String.Format("ItempGroupCode: {0} | ", ItemGroupCode))
            Return rid.ToString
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
    ''' <summary>
    ''' The getter returns a new empty dictionary on every read and the setter keeps nothing, so no
    ''' translations are held by this type.
    ''' </summary>
    <XmlIgnore()> _
    Public Property Translations() As Generic.Dictionary(Of String, String) Implements IImportable.Translations
        Get
            Return New Generic.Dictionary(Of String, String)
        End Get
        Set(ByVal value As Generic.Dictionary(Of String, String))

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
#End Region
#Region "Entity Specific"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemGroupCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String

    Public Overridable Property ItemGroupCode() As String
        Get
            Return _itemGroupCode
        End Get
        Set(ByVal value As String)
            ' The three clauses cover null to value, value to a different value, and value to
            ' null. The first clause short-circuits before Equals could be called on a null field.
            ' Example: "HW" to "HW", or Nothing to Nothing, raises no notification.
            If (_itemGroupCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._itemGroupCode.Equals(value)) OrElse (value Is Nothing AndAlso Me._itemGroupCode IsNot Nothing) Then
                Me._itemGroupCode = value
                ' Drops the cached Items snapshot so that its next read rebuilds it with the new
                ' value.
                Me._items = Nothing
                Me.OnPropertyChanged("ItemGroupCode")
            End If
        End Set
    End Property
    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            If (_description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._description.Equals(value)) OrElse (value Is Nothing AndAlso Me._description IsNot Nothing) Then
                Me._description = value
                Me._items = Nothing
                Me.OnPropertyChanged("Description")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Snapshot of the field values kept out of serialization, so after deserialization it starts
    ''' as Nothing and is rebuilt on first read.
    ''' </summary>
    <NonSerialized()> _
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ItemGroupCode", Me._itemGroupCode)
                _items.Add("Description", Me._description)
            End If

            Return _items
        End Get
    End Property

    <NonSerialized()> _
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As InventoryItemGroupImport
    ''' <summary>
    ''' Builds one shared instance on first read and returns that same instance afterwards.
    ''' Assigning String.Empty over Nothing counts as a change, so the setters run their full change
    ''' path while it is filled in.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As InventoryItemGroupImport
        Get
            If _empty Is Nothing Then
                _empty = New InventoryItemGroupImport()
                With _empty
                    .ItemGroupCode = String.Empty
                    .Description = String.Empty
                End With
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Looks up the properties by name through reflection, in the order ItemGroupCode then
    ''' Description. GetProperty returns Nothing for a name that no longer matches a property.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection
        Dim t As Type = GetType(InventoryItemGroupImport)
        properties.Add(t.GetProperty("ItemGroupCode"))
        properties.Add(t.GetProperty("Description"))
        Return properties
    End Function
    ''' <summary>
    ''' Returns the same list as PropertyInformation, because the reader constructor reads columns
    ''' with these same property names.
    ''' </summary>
    Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region

#End Region

End Class ' InventoryItemGroupImport 
