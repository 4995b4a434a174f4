' Holds one inventory item sub group row, made of its own code, a description, a parent group code
' and a parent group key, and checks it before import. The constructors fill the four backing
' fields from a data reader, a dictionary, plain values or another instance. From then on the
' setters keep the cached Items dictionary and the validation state current. Validate requires
' both codes and a nonzero group key. IsValid runs Validate lazily and caches the outcome until
' PropertyChangedHandler clears it on the next PropertyChanged event.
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
''' This entity class is used to import Inventory Item Sub Group records from a data file
''' </summary>
<Serializable()> _
Public Class InventoryItemSubGroupImport
    Inherits EntityBase
    Implements IImportable

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub ' New

    ''' <summary>
    ''' Sets the fields directly, so no notification fires. itemGroupID may arrive as Nothing here
    ''' even though Validate will then reject the record.
    ''' </summary>
    Public Sub New(ByVal itemSubGroupCode As String, ByVal description As String, ByVal itemGroupCode As String, ByVal itemGroupID As Nullable(Of Long))
        Me.New()
        _itemSubGroupCode = itemSubGroupCode
        _description = description
        _itemGroupCode = itemGroupCode
        _itemGroupID = itemGroupID

    End Sub ' New

    ''' <summary>
    ''' Initializes a new instance of the <see cref="InventoryItemSubGroupImport"/> class with a not null data reader.
    ''' </summary>
    ''' <param name="reader">An <see cref="IDataReader"/> object.</param>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub ' New

    ''' <summary>
    ''' Initializes a new instance of the <see cref="InventoryItemSubGroupImport"/> class with a not null data reader.
    ''' </summary>
    ''' <param name="reader">An <see cref="IDataReader"/> object.</param>
    ''' <param name="closeAfterRead">if set to <c>true</c> close the reader when done.</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Me.New()
        ' The string columns fall back to Nothing and ItemGroupID falls back to an empty Nullable.
        ' The dictionary constructor uses String.Empty for the strings, and Validate treats that
        ' the same way as Nothing.
        _itemSubGroupCode = MxDataUtility.TryGetValueFromReader(reader, "ItemSubGroupCode", DirectCast(Nothing, String))
        _description = MxDataUtility.TryGetValueFromReader(reader, "Description", DirectCast(Nothing, String))
        _itemGroupCode = MxDataUtility.TryGetValueFromReader(reader, "ItemGroupCode", DirectCast(Nothing, String))
        _itemGroupID = MxDataUtility.TryGetValueFromReader(reader, "ItemGroupID", DirectCast(Nothing, System.Nullable(Of Int64)))
        ' Pass False to keep a reader open while reading several rows from it. The one-argument
        ' overload passes True.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub ' New

    ''' <summary>
    ''' Occurs when the InventoryItemSubGroupImport is instantiated with dictionary
    ''' </summary>
    ''' <param name="dictionary">An IDictionary object.</param>
    Public Sub New(ByVal dictionary As IDictionary)
        Me.New()
        _itemSubGroupCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemSubGroupCode", String.Empty)
        _description = MxDataUtility.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        _itemGroupCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemGroupCode", String.Empty)
        _itemGroupID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemGroupID", DirectCast(Nothing, System.Nullable(Of Int64)))
    End Sub ' New

    ''' <summary>
    ''' Occurs when the InventoryItemSubGroupImport is instantiated with another InventoryItemSubGroupImport
    ''' </summary>
    ''' <param name="source">An InventoryItemSubGroupImport object</param>
    Public Sub New(ByVal source As InventoryItemSubGroupImport)
        Me.New()

        ' Copies through the setters, so each differing value raises a notification and resets
        ' this instance's validation state.
        ItemSubGroupCode = source.ItemSubGroupCode
        Description = source.Description
        ItemGroupCode = source.ItemGroupCode
        ItemGroupID = source.ItemGroupID
    End Sub ' New

#End Region

#Region "Properties"


#Region "Import Specific"
    ''' <summary>
    ''' Runs every built-in check, so one call can report up to two errors. The external validator
    ''' is called only when none of them failed, and its result then replaces _isValid.
    ''' </summary>
    Private Sub Validate()
        _isValid = True
        If String.IsNullOrEmpty(Me.ItemSubGroupCode) Then
            _isValid = False
            Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Item Sub Group Code.", RecordNumber)))
        End If

        ' The key is examined only when a group code is present, so a record missing the code gets
        ' only the missing-code error and not also the key error.
        If String.IsNullOrEmpty(Me.ItemGroupCode) Then
            _isValid = False
            Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Item Group Code.", RecordNumber)))
        ElseIf Not Me.ItemGroupID.HasValue OrElse Me.ItemGroupID.Value = 0 Then
            _isValid = False
            Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Invalid Item Group Code.", RecordNumber)))
        End If

        If _isValid AndAlso _validator IsNot Nothing Then
            _isValid = _validator.Validate(Me)
        End If

        ' Caches the result until a property change clears this flag.
        _hasBeenValidated = True
    End Sub
    Private _fieldCountCorrect As Boolean = True
    Private _recordImported As Boolean = False
    Private _recordNumber As Integer
    Private _validationErrors As New MxEventList
    Private _validator As IValidator
    Private _isValid As Boolean
    Private _hasBeenValidated As Boolean = False
    ''' <summary>
    ''' The first read validates. Later reads return the cached value, and the error list is not
    ''' added to again until a change resets it.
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
    ''' Replacing the validator does not clear a cached result. It is used on the next Validate run
    ''' only.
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
    ''' Every PropertyChanged event on this instance lands here, so editing any of the four values
    ''' forces a fresh validation against an empty error list.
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
    ''' <summary>
    ''' Always returns Nothing, since this record holds no key of its own.
    ''' </summary>
    Public Function GetEntityID() As System.Nullable(Of Long) Implements IImportable.GetEntityID
        Return Nothing
    End Function
    ''' <summary>
    ''' Contains only the sub group code, so two rows with the same sub group code under different
    ''' groups get the same identifier.
    ''' </summary>
    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            Dim rid As New StringBuilder
            rid.Append(String.Format("ItemSubGroupCode: {0} | ", ItemSubGroupCode))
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
    ''' Each read returns a new empty dictionary and the setter stores nothing, so no translations
    ''' are held by this type.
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
    Private _itemSubGroupCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemGroupCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemGroupID As Nullable(Of Long)

    Public Overridable Property ItemSubGroupCode() As String
        Get
            Return _itemSubGroupCode
        End Get
        Set(ByVal value As String)
            ' Three clauses: null to value, value to a different value, and value to null. The
            ' first clause short-circuits so Equals is never called on a null field. Setting a
            ' value equal to the current one raises no notification.
            If (_itemSubGroupCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._itemSubGroupCode.Equals(value)) OrElse (value Is Nothing AndAlso Me._itemSubGroupCode IsNot Nothing) Then
                Me._itemSubGroupCode = value
                Me._items = Nothing
                Me.OnPropertyChanged("ItemSubGroupCode")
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
    Public Overridable Property ItemGroupCode() As String
        Get
            Return _itemGroupCode
        End Get
        Set(ByVal value As String)
            If (_itemGroupCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._itemGroupCode.Equals(value)) OrElse (value Is Nothing AndAlso Me._itemGroupCode IsNot Nothing) Then
                Me._itemGroupCode = value
                Me._items = Nothing
                Me.OnPropertyChanged("ItemGroupCode")
            End If
        End Set
    End Property
    Public Overridable Property ItemGroupID() As Nullable(Of Long)
        Get
            Return _itemGroupID
        End Get
        Set(ByVal value As Nullable(Of Long))
            ' Compares the nullable key in three cases: gaining a value, losing one, or changing
            ' it. Example: 5 to 7 passes the third clause and 5 to Nothing passes the second.
            ' Nothing to 5 passes the first, while 5 to 5 or Nothing to Nothing raises nothing.
            If (Not Me._itemGroupID.HasValue AndAlso value.HasValue) OrElse (Me._itemGroupID.HasValue AndAlso Not value.HasValue) OrElse (Me._itemGroupID.HasValue AndAlso Not Me._itemGroupID.Value = value) Then
                Me._itemGroupID = value
                ' Clears the Items snapshot so it is rebuilt with the new key.
                Me._items = Nothing
                Me.OnPropertyChanged("ItemGroupID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept out of serialization, so it is Nothing after deserialization and is rebuilt from the
    ''' fields on first access.
    ''' </summary>
    <NonSerialized()> _
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            ' Keys follow the field order. The ItemGroupID entry holds the nullable key and may be
            ' Nothing.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ItemSubGroupCode", Me._itemSubGroupCode)
                _items.Add("Description", Me._description)
                _items.Add("ItemGroupCode", Me._itemGroupCode)
                _items.Add("ItemGroupID", Me._itemGroupID)
            End If

            Return _items
        End Get
    End Property

    <NonSerialized()> _
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As InventoryItemSubGroupImport
    ''' <summary>
    ''' Fills a local instance completely before storing it in _empty, and the same instance is
    ''' returned on every later read. Setting ItemGroupID to Nothing on a new instance is not a
    ''' change and raises nothing.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As InventoryItemSubGroupImport
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New InventoryItemSubGroupImport()
                With emptyInstance
                    .ItemSubGroupCode = String.Empty
                    .Description = String.Empty
                    .ItemGroupCode = String.Empty
                    .ItemGroupID = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Reflection lookups by name in a fixed order of four. GetProperty yields Nothing for a name
    ''' that no longer matches a property.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection
        Dim t As Type = GetType(InventoryItemSubGroupImport)
        properties.Add(t.GetProperty("ItemSubGroupCode"))
        properties.Add(t.GetProperty("Description"))
        properties.Add(t.GetProperty("ItemGroupCode"))
        properties.Add(t.GetProperty("ItemGroupID"))
        Return properties
    End Function
    ''' <summary>
    ''' Same list as PropertyInformation, because the reader constructor reads columns with these
    ''' four names.
    ''' </summary>
    Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region

#End Region

End Class ' InventoryItemSubGroupImport 
