' Holds one sales item group row, made of a code and a description, from an import source, and
' decides whether it is fit to import. The constructors fill the backing fields from a reader, a
' dictionary, plain values or another instance. The setters later keep the cached Items dictionary
' and the validation state current. IsValid runs Validate on demand and caches the answer, and
' PropertyChangedHandler clears that cache with its errors on each PropertyChanged event, so a
' changed record is checked again.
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
''' This entity class is used to import sales item group records from a data file
''' </summary>
<Serializable()> _
Public Class SalesItemGroupImport
    Inherits EntityBase
    Implements IImportable

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub ' New

    ''' <summary>
    ''' Writes the fields directly, so no notification is raised and validation has not yet run.
    ''' </summary>
    Public Sub New(ByVal salesItemGroupCode As String, ByVal description As String)
        Me.New()
        _salesItemGroupCode = salesItemGroupCode
        _description = description
    End Sub ' New

    ''' <summary>
    ''' Initializes a new instance of the <see cref="SalesItemGroupImport"/> class with a not null data reader.
    ''' </summary>
    ''' <param name="reader">An <see cref="IDataReader"/> object.</param>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub ' New

    ''' <summary>
    ''' Initializes a new instance of the <see cref="SalesItemGroupImport"/> class with a not null data reader.
    ''' </summary>
    ''' <param name="reader">An <see cref="IDataReader"/> object.</param>
    ''' <param name="closeAfterRead">if set to <c>true</c> close the reader when done.</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Me.New()
        ' Missing values fall back to Nothing here but to String.Empty in the dictionary
        ' constructor. Validate's IsNullOrEmpty test treats both the same.
        _salesItemGroupCode = MxDataUtility.TryGetValueFromReader(reader, "SalesItemGroupCode", DirectCast(Nothing, String))
        _description = MxDataUtility.TryGetValueFromReader(reader, "Description", DirectCast(Nothing, String))
        ' Passing False leaves the reader open so further rows can be read from it. The
        ' one-argument overload passes True.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub ' New

    ''' <summary>
    ''' Occurs when the SalesItemGroupImport is instantiated with dictionary
    ''' </summary>
    ''' <param name="dictionary">An IDictionary object.</param>
    Public Sub New(ByVal dictionary As IDictionary)
        Me.New()
        _salesItemGroupCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemGroupCode", String.Empty)
        _description = MxDataUtility.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
    End Sub ' New

    ''' <summary>
    ''' Occurs when the SalesItemGroupImport is instantiated with another SalesItemGroupImport
    ''' </summary>
    ''' <param name="source">A SalesItemGroupImport object</param>
    Public Sub New(ByVal source As SalesItemGroupImport)
        Me.New()

        ' Goes through the setters, so each differing value raises a notification and resets
        ' validation on the new instance.
        SalesItemGroupCode = source.SalesItemGroupCode
        Description = source.Description
    End Sub ' New

#End Region

#Region "Properties"


#Region "Import Specific"
    ''' <summary>
    ''' Adds at most one built-in error, for an empty code. The external validator runs only when
    ''' that check passes, and its answer then replaces _isValid.
    ''' </summary>
    Private Sub Validate()
        _isValid = True
        If String.IsNullOrEmpty(Me.SalesItemGroupCode) Then
            _isValid = False
            Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Sales Item Group Code.", RecordNumber)))
        End If

        If _isValid AndAlso _validator IsNot Nothing Then
            _isValid = _validator.Validate(Me)
        End If

        ' Caches the result until a property change clears this flag.
        _hasBeenValidated = True
    End Sub
    ''' <summary>
    ''' True by default, so a record counts as having the right field count unless the importer sets
    ''' it otherwise.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True
    Private _recordImported As Boolean = False
    Private _recordNumber As Integer
    Private _validationErrors As New MxEventList
    Private _validator As IValidator
    Private _isValid As Boolean
    Private _hasBeenValidated As Boolean = False
    ''' <summary>
    ''' Example: record 3 with an empty SalesItemGroupCode returns False and leaves "Import Record
    ''' #3: Missing Sales Item Group Code." in ValidationErrors. Repeated reads neither rerun the
    ''' check nor duplicate the error.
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
    ''' A newly assigned validator is consulted only on the next Validate run, which happens on the
    ''' first IsValid read or after a property change.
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
    ''' Any PropertyChanged event on this instance clears the cached verdict and its errors, so the
    ''' next IsValid read starts from an empty list.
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
    ''' Always returns Nothing, as no key is held by this record.
    ''' </summary>
    Public Function GetEntityID() As System.Nullable(Of Long) Implements IImportable.GetEntityID
        Return Nothing
    End Function
    ''' <summary>
    ''' Gives a label, the code and a trailing " | ". For the code SG1 it ends in "SG1 | ".
    ''' </summary>
    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            Dim rid As New StringBuilder
            rid.Append(String.Format("SalesItemGroupCode: {0} | ", SalesItemGroupCode))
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
    ''' A new empty dictionary comes back on every read and the setter discards its value, so no
    ''' translations are kept.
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
    Private _salesItemGroupCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String

    Public Overridable Property SalesItemGroupCode() As String
        Get
            Return _salesItemGroupCode
        End Get
        Set(ByVal value As String)
            ' Treats null to value, value to a different value, and value to null as changes. The
            ' first clause short-circuits so Equals never runs on a null field. An equal value
            ' raises nothing.
            If (_salesItemGroupCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._salesItemGroupCode.Equals(value)) OrElse (value Is Nothing AndAlso Me._salesItemGroupCode IsNot Nothing) Then
                Me._salesItemGroupCode = value
                ' Invalidates the Items snapshot so its next read reflects the new code.
                Me._items = Nothing
                Me.OnPropertyChanged("SalesItemGroupCode")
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
    ''' Snapshot of the fields kept out of serialization, so it is rebuilt on first read after
    ''' deserialization.
    ''' </summary>
    <NonSerialized()> _
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("SalesItemGroupCode", Me._salesItemGroupCode)
                _items.Add("Description", Me._description)
            End If

            Return _items
        End Get
    End Property

    <NonSerialized()> _
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As SalesItemGroupImport
    ''' <summary>
    ''' Builds the shared instance once, filling it before storing it, and returns that same
    ''' instance afterwards. Setting String.Empty over the initial Nothing counts as a change, so
    ''' the setters run their full change path while it is filled in.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As SalesItemGroupImport
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New SalesItemGroupImport()
                With emptyInstance
                    .SalesItemGroupCode = String.Empty
                    .Description = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Reflection lookups by name, in the order SalesItemGroupCode then Description. GetProperty
    ''' gives Nothing for a name that no longer matches a property.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection
        Dim t As Type = GetType(SalesItemGroupImport)
        properties.Add(t.GetProperty("SalesItemGroupCode"))
        properties.Add(t.GetProperty("Description"))
        Return properties
    End Function
    ''' <summary>
    ''' Same list as PropertyInformation, because the reader constructor reads columns with these
    ''' same names.
    ''' </summary>
    Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region

#End Region

End Class ' SalesItemGroupImport 
