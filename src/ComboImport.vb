' Holds one imported combo record: a combo code and a list of combo item records that carry the
' detailed values and their own validation. Validation is lazy and cached; it fails the combo when
' the list is missing and gathers every invalid item's errors into this record's list. Any
' PropertyChanged, or assigning ComboItems, clears the cached verdict and errors. RecordNumber is
' pushed into the items present when it is set, so attach the list first.
Imports Brinofen.Common.Domain
Imports MxEvent = Brinofen.BusinessObjects.MxEvent
Imports SystemAliases = System
Imports Brinofen.Common.Collections
Imports System.Configuration
Imports System.Text
Imports RENVATEC
<Serializable()>
Public Class ComboImport
    Inherits EntityBase
    Implements IImportable

    Private _fieldCountCorrect As Boolean = True
    Private _recordImported As Boolean = False
    Private _recordNumber As Integer
    Private _validationErrors As New MxEventList
    Private _validator As IValidator
    Private _isValid As Boolean
    Private _hasBeenValidated As Boolean = False

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _combo As String

    Private _ComboItems As ComboItemImportList
    ''' <summary>
    ''' Assigning a list calls the validation reset directly, so a new list is checked afresh on the
    ''' next IsValid read.
    ''' </summary>
    Public Property ComboItems As ComboItemImportList
        Get
            Return _ComboItems
        End Get
        Set(ByVal value As ComboItemImportList)
            _ComboItems = value
            PropertyChangedHandler(Me, EventArgs.Empty)
        End Set
    End Property

#Region "  Validation  "
    ''' <summary>
    ''' Validation runs unless the EnableImportValidation app setting holds a value. If it does,
    ''' Boolean.Parse reads it and throws on anything other than true or false. When validation
    ''' is off, the record is valid.
    ''' </summary>
    Private Sub Validate()
        Dim isValidationActive As Boolean = True
        If Not String.IsNullOrEmpty(ConfigurationManager.AppSettings("EnableImportValidation")) Then
            isValidationActive = Boolean.Parse(ConfigurationManager.AppSettings("EnableImportValidation"))
        End If

        _isValid = True
        If isValidationActive Then
            ' Nothing fails the combo; an empty list passes with no errors.
            If Me.ComboItems Is Nothing Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0} : Missing Combo Items", RecordNumber)))
            Else
                For Each comboItem In ComboItems
                    ' Reading comboItem.IsValid runs that item's own validation, whose messages
                    ' carry the item's record number.
                    If Not comboItem.IsValid Then
                        _isValid = False
                        For Each error_ In comboItem.ValidationErrors
                            _validationErrors.Add(error_)
                        Next
                    End If
                Next
            End If
            _hasBeenValidated = True
        End If
    End Sub

    Public ReadOnly Property IsValid As Boolean Implements IImportable.IsValid
        Get
            ' When the setting turns validation off, the flag is never set, so each read calls
            ' Validate again and rereads the setting.
            If Not _hasBeenValidated Then
                Me.Validate()
            End If
            Return _isValid
        End Get
    End Property

    Public Property ExternalValidator As IValidator Implements IImportable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal Value As IValidator)
            _validator = Value
        End Set
    End Property

    Public ReadOnly Property ValidationErrors As MxEventList Implements IImportable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    ''' <summary>
    ''' Also called by the ComboItems setter. Validate appends without clearing, so clearing here
    ''' keeps a second run from duplicating messages.
    ''' </summary>
    Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PropertyChanged
        _hasBeenValidated = False
        _validationErrors.Clear()
    End Sub

#End Region

    Public Property FieldCountCorrect As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(ByVal value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property

    Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
        'This object does not have any identifier
    End Function
    Public ReadOnly Property RecordIdentifier As String Implements IImportable.RecordIdentifier
        Get
            Dim sb = New Text.StringBuilder
            sb.Append(String.Format("Combo Import : {0}", Me.RecordNumber))
            Return sb.ToString()
        End Get

    End Property

    Public Property RecordImported As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(ByVal value As Boolean)
            _recordImported = value
        End Set
    End Property

    <Xml.Serialization.XmlIgnore()> _
    Overloads Property Translations As Generic.Dictionary(Of String, String) Implements IImportable.Translations
        Get
            ' Returns a fresh empty dictionary on each read and ignores assignments.
            Return New Generic.Dictionary(Of String, String)
        End Get
        Set(ByVal value As Generic.Dictionary(Of String, String))

        End Set
    End Property

    Public Property RecordNumber As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal value As Integer)
            _recordNumber = value
            ' Each item gets the parent's number, so its messages read "Import Record #n" with the
            ' same n; no PropertyChanged is raised for this.
            If Me.ComboItems IsNot Nothing Then
                For Each item In Me.ComboItems
                    item.RecordNumber = value
                Next
            End If
        End Set

    End Property

    Public Overridable Property Combo As String
        Set(ByVal value As String)
            ' The snapshot is dropped on every assignment, even when the value is unchanged.
            _items = Nothing
            ' VB string equality treats Nothing and "" as equal, so Nothing to "" is not a change:
            ' _combo stays Nothing and no event is raised.
            If Not (_combo = value) Then
                _combo = value
                OnPropertyChanged("Combo")
            End If
        End Set
        Get
            Return _combo
        End Get
    End Property
    Public Sub New()
        ' Goes through the ComboItems setter, which also runs the validation reset.
        Me.ComboItems = Nothing
    End Sub
    Public Sub New( _
                ByVal combo As String)
        Me.ComboItems = Nothing
        _combo = combo
    End Sub

    ''' <summary>
    ''' The reader is closed after this row unless closeAfterRead is False; the Combo fallback
    ''' passed is Nothing here but String.Empty in the dictionary constructor.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Me.ComboItems = Nothing
        _combo = Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Combo", Nothing)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        Me.ComboItems = Nothing
        _combo = Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Combo", String.Empty)
    End Sub


    Public Sub New(ByVal source As ComboImport)
        Me.ComboItems = Nothing
        ' Copies only Combo, through the setter; items and RecordNumber are not copied. A source
        ' Combo of "" leaves this copy's Combo as Nothing.
        Me.Combo = source.Combo
    End Sub

    Private _items As Generic.Dictionary(Of String, Object)
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            ' Single-key snapshot, rebuilt after any Combo assignment clears it.
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                _items.Add("Combo", _combo)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private Shared _empty As ComboImport
    Public Shared ReadOnly Property [Empty]() As ComboImport
        Get
            ' Shared, lazily created instance. Because of the string test in the Combo setter,
            ' Combo here stays Nothing rather than "".
            If _empty Is Nothing Then
                _empty = New ComboImport()
                With _empty
                    .Combo = String.Empty
                End With
            End If
            Return _empty
        End Get
    End Property

    Public Shared Function PropertyInformation() As Utilities.PropertyInfoCollection
        Dim list As New Utilities.PropertyInfoCollection
        Dim type As Type = GetType(ComboImport)
        ' GetProperty yields Nothing for an unknown name, so this string must track the property's
        ' name.
        list.Add(type.GetProperty("Combo"))
        Return list
    End Function

    Public Shared Function ReaderPropertyInformation() As Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
