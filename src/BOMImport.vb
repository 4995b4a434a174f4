' Holds one imported bill-of-materials record: a BOM code, its type, the parent's type and a flag
' saying whether the two types agree, plus a list of child BOM item records. Values arrive through
' the constructors or through setters that raise PropertyChanged only on a real change and drop
' the cached Items snapshot. Validation is lazy: IsValid runs Validate once, pulls in each child's
' errors, and any PropertyChanged resets the verdict and clears the error list. Set BOMItems
' before RecordNumber, since the number is copied into the items only when it is assigned.
Imports Brinofen.Common.Collections
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Security
Imports Brinofen.Common.Serialization
Imports MxEvent = Brinofen.BusinessObjects.MxEvent
Imports System.Configuration
Imports System.Text
Imports RENVATEC

<Serializable()> _
Public Class BOMImport
    Inherits EntityBase
    Implements IImportable

    Private _fieldCountCorrect As Boolean = True

    Private _recordImported As Boolean = False
    Private _recordNumber As Integer
    Private _validationErrors As New MxEventList
    Private _validator As IValidator
    Private _isValid As Boolean
    ''' <summary>
    ''' _hasBeenValidated and _isValid together cache the last verdict; _hasBeenValidated turns True
    ''' only after a run with validation switched on.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bOM As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bOMType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _parentBOMType As String
    ''' <summary>
    ''' Starts True, so a record built without this value passes the type check in Validate.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bOMTypeMatch As Boolean = True

#Region "  Validation  "
    ''' <summary>
    ''' Auto-property with no change notification, so assigning a new list does not reset a cached
    ''' verdict; every constructor sets it to Nothing, which Validate reports as missing items.
    ''' </summary>
    Public Property BOMItems As BOMItemImportList


    ''' <summary>
    ''' Validation runs unless the EnableImportValidation app setting holds a value. If it does,
    ''' Boolean.Parse reads it and throws on anything other than true or false. When validation
    ''' is off, the record is valid, and IsValid reads the setting again on every call.
    ''' </summary>
    Private Sub Validate()
        Dim isValidationActive As Boolean = True
        If Not String.IsNullOrEmpty(ConfigurationManager.AppSettings("EnableImportValidation")) Then
            isValidationActive = Boolean.Parse(ConfigurationManager.AppSettings("EnableImportValidation"))
        End If

        _isValid = True
        If isValidationActive Then
            ' Nothing fails the record, but an empty list passes, because the loop below then has
            ' no items to check.
            If BOMItems Is Nothing Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0} : Missing BOM Items", RecordNumber)))
            Else
                ' The type check runs only when items exist; a record without items reports only
                ' the missing-items error.
                If Not Me.BOMTypeMatch Then
                    _isValid = False
                    _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0} : BOM Type does not match with the parent BOM's type.", RecordNumber)))
                End If

                For Each bomItem In BOMItems
                    ' Each child's IsValid triggers its own lazy validation; its errors are copied
                    ' in one by one, so a child with two errors adds two entries here.
                    If Not bomItem.IsValid Then
                        _isValid = False
                        For Each error_ In bomItem.ValidationErrors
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
            If Not _hasBeenValidated Then
                Me.Validate()
            End If
            Return _isValid
        End Get
    End Property

    <Xml.Serialization.XmlIgnore()> _
    Public Property ExternalValidator As IValidator Implements IImportable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal Value As IValidator)
            _validator = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the live list rather than a copy; Validate fills it and PropertyChangedHandler
    ''' empties it, so read IsValid first to populate it.
    ''' </summary>
    Public ReadOnly Property ValidationErrors As MxEventList Implements IImportable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    ''' <summary>
    ''' Runs whenever this object raises PropertyChanged. Validate appends without clearing, so
    ''' dropping the flag and the errors together keeps the next run from duplicating messages.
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

    Public ReadOnly Property RecordHash As String
        Get
            Try
                ' Hashes the XML form of the whole record; any failure in serializing or hashing
                ' yields an empty string, so two failing records share the same hash value.
                Return Hash.SHA1HashStringForUTF8String(New SerializationHelper().SerializeToXmlDocument(Me).InnerXml)
            Catch ex As Exception
                Return String.Empty
            End Try
        End Get

    End Property

    ''' <summary>
    ''' With no Return statement the function yields Nothing, the default for Long?.
    ''' </summary>
    Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
        'This object does not have any identifier
    End Function


    Public ReadOnly Property RecordIdentifier As String Implements IImportable.RecordIdentifier
        Get
            Dim sb = New Text.StringBuilder
            ' For RecordNumber 7 this gives "BOM Import : 7".
            sb.Append(String.Format("BOM Import : {0}", Me.RecordNumber))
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
            ' A new empty dictionary on every read, and a setter that discards its value: entries
            ' added to the returned dictionary are lost.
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
            'Update ItemList record number.. 
            If Not Me.BOMItems Is Nothing Then
                If Me.BOMItems.Count > 0 Then
                    For Each item In Me.BOMItems
                        item.RecordNumber = value
                    Next
                End If
            End If
        End Set

    End Property

    Public Overridable Property BOM As String
        Set(ByVal value As String)
            ' AndAlso binds tighter than OrElse, so this reads as three cases: Nothing to a value,
            ' one value to a different one (ordinal, case-sensitive Equals), or a value to
            ' Nothing. The first clause short-circuits before _bOM.Equals could run on Nothing.
            ' Example: "A" to "a" is a change; "A" to "A" and Nothing to Nothing are not.
            If _bOM Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _bOM.Equals(value)) OrElse (value Is Nothing AndAlso Not _bOM Is Nothing) Then
                _bOM = value
                ' Only a real change clears the Items snapshot so it is rebuilt from the new
                ' value.
                _items = Nothing
                OnPropertyChanged("BOM")
            End If
        End Set
        Get
            Return _bOM
        End Get
    End Property
    Public Overridable Property BOMType As String
        Set(ByVal value As String)
            If _bOMType Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _bOMType.Equals(value)) OrElse (value Is Nothing AndAlso Not _bOMType Is Nothing) Then
                _bOMType = value
                _items = Nothing
                OnPropertyChanged("BOMType")
            End If
        End Set
        Get
            Return _bOMType
        End Get
    End Property
    Public Overridable Property ParentBOMType As String
        Set(ByVal value As String)
            If _parentBOMType Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _parentBOMType.Equals(value)) OrElse (value Is Nothing AndAlso Not _parentBOMType Is Nothing) Then
                _parentBOMType = value
                _items = Nothing
                OnPropertyChanged("ParentBOMType")
            End If
        End Set
        Get
            Return _parentBOMType
        End Get
    End Property
    Public Overridable Property BOMTypeMatch As Boolean
        Set(ByVal value As Boolean)
            ' A boxed Boolean is never Nothing, so only the Equals clause decides: True to False
            ' raises a change, True to True does nothing.
            If CObj(_bOMTypeMatch) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _bOMTypeMatch.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_bOMTypeMatch) Is Nothing) Then
                _bOMTypeMatch = value
                _items = Nothing
                OnPropertyChanged("BOMTypeMatch")
            End If
        End Set
        Get
            Return _bOMTypeMatch
        End Get
    End Property
    Public Sub New()
        Me.BOMItems = Nothing
    End Sub
    ''' <summary>
    ''' Assigns fields directly, so no PropertyChanged is raised; Items is built later from these
    ''' values.
    ''' </summary>
    Public Sub New( _
                ByVal bOM As String, _
                ByVal bOMType As String, _
                ByVal parentBOMType As String, _
                ByVal bOMTypeMatch As Boolean)
        Me.BOMItems = Nothing
        _bOM = bOM
        _bOMType = bOMType
        _parentBOMType = parentBOMType
        _bOMTypeMatch = bOMTypeMatch
    End Sub

    ''' <summary>
    ''' With the default closeAfterRead the reader is closed after this single row, so a caller
    ''' looping over rows must pass False. The fallbacks passed are Nothing for the strings and True
    ''' for BOMTypeMatch.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Me.BOMItems = Nothing
        _bOM = Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "BOM", Nothing)
        _bOMType = Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "BOMType", Nothing)
        _parentBOMType = Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "ParentBOMType", Nothing)
        _bOMTypeMatch = Utilities.MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "BOMTypeMatch", True)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same fields as the reader constructor, but the string fallbacks passed are String.Empty
    ''' instead of Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me.BOMItems = Nothing
        _bOM = Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "BOM", String.Empty)
        _bOMType = Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "BOMType", String.Empty)
        _parentBOMType = Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ParentBOMType", String.Empty)
        _bOMTypeMatch = Utilities.MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "BOMTypeMatch", True)
    End Sub


    ''' <summary>
    ''' Copies through the setters, so each differing value raises PropertyChanged; BOMItems and
    ''' RecordNumber are not copied, so the copy starts with no items.
    ''' </summary>
    Public Sub New(ByVal source As BOMImport)
        Me.BOMItems = Nothing
        Me.BOM = source.BOM
        Me.BOMType = source.BOMType
        Me.ParentBOMType = source.ParentBOMType
        Me.BOMTypeMatch = source.BOMTypeMatch
    End Sub

    Private _items As Generic.Dictionary(Of String, Object)
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            ' Built once from the fields and reused until a setter sets _items to Nothing; the
            ' keys match the property names.
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                _items.Add("BOM", _bOM)
                _items.Add("BOMType", _bOMType)
                _items.Add("ParentBOMType", _parentBOMType)
                _items.Add("BOMTypeMatch", _bOMTypeMatch)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As BOMImport
    Public Shared ReadOnly Property [Empty]() As BOMImport
        Get
            ' Created on first read and shared by every caller, so a change made through the
            ' returned instance is seen by all later reads. The setters move BOM and both type
            ' fields from Nothing to "", while BOMTypeMatch = True is no change.
            If _empty Is Nothing Then
                Dim emptyInstance As New BOMImport()
                With emptyInstance
                    .BOM = String.Empty
                    .BOMType = String.Empty
                    .ParentBOMType = String.Empty
                    .BOMTypeMatch = True
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    Public Shared Function PropertyInformation() As Utilities.PropertyInfoCollection
        Dim list As New Utilities.PropertyInfoCollection
        Dim type As Type = GetType(BOMImport)
        ' GetProperty returns Nothing for a name that does not match, so renaming a property means
        ' changing its string here.
        list.Add(type.GetProperty("BOM"))
        list.Add(type.GetProperty("BOMType"))
        list.Add(type.GetProperty("ParentBOMType"))
        list.Add(type.GetProperty("BOMTypeMatch"))
        Return list
    End Function

    Public Shared Function ReaderPropertyInformation() As Utilities.PropertyInfoCollection
        Return PropertyInformation()

    End Function

End Class
