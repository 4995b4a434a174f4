' Holds one imported row that links an employee number to a security group, with an action string
' and a user id, and hands it to the import framework through IImportable. Values arrive through
' one of several constructors or through the change-tracking setters. The constructors read from
' plain fields, an IDataReader, a dictionary or another instance. Each setter clears the cached
' Items dictionary on a real change, so Items is rebuilt from the current fields. The optional
' external validator alone decides validity, and IsValid keeps its result after the validator
' first runs.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports System.Text
Imports System.Data.SqlClient
Imports Brinofen.Common.Data

<Serializable()> _
Public Class EmployeeSecurityGroupImport
    Inherits Brinofen.Common.Domain.EntityBase
    Implements IImportable

    ' Fields
    Private _isValid As Boolean
    ''' <summary>
    ''' Returned by ValidationErrors; nothing in this class adds to it.
    ''' </summary>
    Private _validationErrors As MxEventList = New MxEventList
    Private _validator As IValidator
    ''' <summary>
    ''' Set only when an external validator has run; without one, every IsValid read calls validate
    ''' again, which just yields True.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False
    Private _recordNumber As Integer
    Private _recordImported As Boolean = False
    ''' <summary>
    ''' Starts True and this class never changes it; FieldCountCorrect is the only way to set it.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True

    <Xml.Serialization.XmlIgnore()>
    Public Property Translations As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
        Get
            ' Each read returns a new empty dictionary and the setter keeps nothing, so no
            ' translations are held by this record.
            Return New Dictionary(Of String, String)
        End Get
        Set(value As Dictionary(Of String, String))
        End Set
    End Property


    Public Property RecordNumber As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(value As Integer)
            _recordNumber = value
        End Set
    End Property

    Function GetEntityID() As Long? Implements IImportable.GetEntityID
        ' Returns 0 for every record.
        Return 0L
    End Function

    Public ReadOnly Property RecordIdentifier As String Implements IImportable.RecordIdentifier
        Get
            ' Joins the three text fields into one label for messages, with a trailing separator.
            ' For employee E100, group Admins and action Add it yields "Employee No: E100 |
            ' Security Group: Admins | Action: Add | ". A Nothing field formats as empty text.
            Dim sb As StringBuilder = New StringBuilder()

            sb.Append(String.Format("Employee No: {0} | ", EmployeeNumber))
            sb.Append(String.Format("Security Group: {0} | ", SecurityGroup))
            sb.Append(String.Format("Action: {0} | ", Action))

            Return sb.ToString()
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

    Public Property ExternalValidator As IValidator Implements IValidatable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal value As IValidator)
            _validator = value
        End Set
    End Property

    Public ReadOnly Property IsValid() As Boolean Implements IValidatable.IsValid
        Get
            ' The first read runs validate; once a validator has run, later reads return the
            ' stored result even if the fields or the validator change afterward.
            If Not _hasBeenValidated Then
                validate()
            End If
            Return _isValid
        End Get
    End Property

    Public ReadOnly Property ValidationErrors() As MxEventList Implements IValidatable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    Public Property FieldCountCorrect As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property

    ' Helper function to validate the current entity
    Private Sub validate()
        ' Valid by default: with no external validator every record passes, since no field of the
        ' record is checked here.
        _isValid = True

        'Final Validation against any external validator
        If _validator IsNot Nothing Then
            ' The validator receives the whole record, and its Boolean result replaces the
            ' default.
            _isValid = _validator.Validate(Me)
            _hasBeenValidated = True
        End If

    End Sub

    Private _employeeNumber As String
    Private _securityGroup As String
    Private _action As String
    Private _userId As Long

#Region "Properties"
    Public Overridable Property EmployeeNumber() As String
        Get
            Return _employeeNumber
        End Get
        Set(ByVal value As String)
            ' Fires only on a real change. The first clause covers Nothing to a value, the second
            ' a different non-null value, and the third a value to Nothing. Because the first
            ' clause short-circuits when the old value is Nothing, Equals is never called on
            ' Nothing. Equals is case-sensitive, so changing "e100" to "E100" counts as a change.
            If _employeeNumber Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _employeeNumber.Equals(value) OrElse value Is Nothing AndAlso _employeeNumber IsNot Nothing Then
                _employeeNumber = value
                ' Clearing the cache makes the next Items read rebuild the dictionary from the new
                ' value.
                _items = Nothing
                OnPropertyChanged("EmployeeNumber")
            End If
        End Set
    End Property
    Public Overridable Property SecurityGroup() As String
        Get
            Return _securityGroup
        End Get
        Set(ByVal value As String)
            If _securityGroup Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _securityGroup.Equals(value) OrElse value Is Nothing AndAlso _securityGroup IsNot Nothing Then
                _securityGroup = value
                _items = Nothing
                OnPropertyChanged("SecurityGroup")
            End If
        End Set
    End Property
    Public Overridable Property Action() As String
        Get
            Return _action
        End Get
        Set(ByVal value As String)
            If _action Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _action.Equals(value) OrElse value Is Nothing AndAlso _action IsNot Nothing Then
                _action = value
                _items = Nothing
                OnPropertyChanged("Action")
            End If
        End Set
    End Property
    Public Overridable Property UserId() As Long
        Get
            Return _userId
        End Get
        Set(ByVal value As Long)
            ' In this comparison Nothing stands for 0, so setting 0 over 0 raises no event. Any
            ' other differing value clears Items and raises the UserId change.
            If _userId <> value OrElse _userId = Nothing AndAlso value <> Nothing OrElse value = Nothing AndAlso _userId <> Nothing Then
                _userId = value
                _items = Nothing
                OnPropertyChanged("UserId")
            End If
        End Set
    End Property
#End Region


    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Assigns the fields directly, bypassing the setters, so no change events are raised and Items
    ''' is built later on its first read.
    ''' </summary>
    Public Sub New(ByVal employeeNumber As String, ByVal securityGroup As String, ByVal action As String, ByVal userId As Long)
        MyBase.New()
        _employeeNumber = employeeNumber
        _securityGroup = securityGroup
        _action = action
        _userId = userId
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        ' Closes the reader after reading its current row.
        Me.New(reader, True)
    End Sub
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        ' Each call passes a fallback to DataHelper: Nothing for the text fields and Long.MinValue
        ' for UserId.
        _employeeNumber = DataHelper.TryGetValueFromReader(reader, "EmployeeNumber", CType(Nothing, String))
        _securityGroup = DataHelper.TryGetValueFromReader(reader, "SecurityGroup", CType(Nothing, String))
        _action = DataHelper.TryGetValueFromReader(reader, "Action", CType(Nothing, String))
        _userId = DataHelper.TryGetValueFromReader(reader, "UserId", Long.MinValue)
        ' Pass False to keep the reader open, for instance when the caller goes on calling Read
        ' for further rows.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        ' Unlike the reader constructor, the text fallbacks here are String.Empty rather than
        ' Nothing, so records from the two sources can differ when a value is absent.
        _employeeNumber = DataHelper.TryGetValueFromDictionary(dictionary, "EmployeeNumber", String.Empty)
        _securityGroup = DataHelper.TryGetValueFromDictionary(dictionary, "SecurityGroup", String.Empty)
        _action = DataHelper.TryGetValueFromDictionary(dictionary, "Action", String.Empty)
        _userId = DataHelper.TryGetValueFromDictionary(dictionary, "UserId", Long.MinValue)
    End Sub
    Public Sub New(ByVal source As EmployeeSecurityGroupImport)
        MyBase.New()
        ' Copies through the setters, so change events fire and Items is cleared; RecordNumber,
        ' the validator, the import flags and the errors are not copied.
        Me.EmployeeNumber = source.EmployeeNumber
        Me.SecurityGroup = source.SecurityGroup
        Me.Action = source.Action
        Me.UserId = source.UserId
    End Sub

    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built lazily from the fields and kept until a setter clears it; UserId is stored
            ' boxed as a Long.
            If (_items Is Nothing) Then
                _items = New Dictionary(Of String, Object)
                _items.Add("EmployeeNumber", _employeeNumber)
                _items.Add("SecurityGroup", _securityGroup)
                _items.Add("Action", _action)
                _items.Add("UserId", _userId)
            End If
            Return _items
        End Get
    End Property

    Private Shared _empty As EmployeeSecurityGroupImport

    Public Shared ReadOnly Property Empty() As EmployeeSecurityGroupImport
        Get
            ' Created on first use and then shared: every caller gets the same instance, so
            ' changes made to it are seen by all.
            If _empty Is Nothing Then
                Dim emptyInstance As New EmployeeSecurityGroupImport
                With emptyInstance
                    .EmployeeNumber = String.Empty
                    .SecurityGroup = String.Empty
                    .Action = String.Empty
                    ' Long.MinValue matches the fallback the reader and dictionary constructors
                    ' use for UserId.
                    .UserId = Long.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    Private _items As System.Collections.Generic.Dictionary(Of String, Object)
    Public Shared Function PropertyInformation() As Global.RENVATEC.Utilities.PropertyInfoCollection
        ' Builds a new collection on each call, in the fixed order EmployeeNumber, SecurityGroup,
        ' Action, UserId. GetProperty matches by exact name and returns Nothing when no property
        ' matches, so a renamed property must be renamed here too.
        Dim _PropertyInformation As New Global.RENVATEC.Utilities.PropertyInfoCollection
        With GetType(EmployeeSecurityGroupImport)
            _PropertyInformation.Add(.GetProperty("EmployeeNumber"))
            _PropertyInformation.Add(.GetProperty("SecurityGroup"))
            _PropertyInformation.Add(.GetProperty("Action"))
            _PropertyInformation.Add(.GetProperty("UserId"))
        End With
        Return _PropertyInformation
    End Function

    Public Shared Function ReaderPropertyInformation() As Global.RENVATEC.Utilities.PropertyInfoCollection
        ' Reader columns map to the same four properties, so the same collection is returned.
        Return PropertyInformation()
    End Function
End Class
