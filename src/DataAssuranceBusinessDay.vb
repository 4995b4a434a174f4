' Holds data-assurance records for a business day and the failures reported against them.
' DataAssuranceOverride is a plain property bag keyed by entity, day and assurance type, with a
' flag and a comment. DataAssuranceFailure builds its display text and action dialog either from
' literal strings or from enum members, and a zero enum member makes each property fall back to
' the string form. OverrideDialog is the only member that changes a failure after construction.
Imports RENVATEC.Utilities

#Region " DataAssuranceOverride Class "
Public Class DataAssuranceOverride
  
    ''' <summary>
    ''' Nullable, so it reads Nothing until assigned; the other fields take their type defaults.
    ''' </summary>
    Private _id As System.Nullable(Of Long)
    Public Overridable Property Id() As System.Nullable(Of Long)
        Get
            Return Me._id
        End Get
        Set(ByVal value As System.Nullable(Of Long))
            Me._id = value
        End Set
    End Property

    Private _entityId As Long
    Public Overridable Property EntityId() As Long
        Get
            Return Me._entityId
        End Get
        Set(ByVal value As Long)
            Me._entityId = value
        End Set
    End Property

    Private _businessDay As Date
    Public Overridable Property BusinessDay() As Date
        Get
            Return Me._businessDay
        End Get
        Set(ByVal value As Date)
            Me._businessDay = value
        End Set
    End Property

    Private _dataAssuranceType As String
    Public Overridable Property DataAssuranceType() As String
        Get
            Return Me._dataAssuranceType
        End Get
        Set(ByVal value As String)
            Me._dataAssuranceType = value
        End Set
    End Property

    Private _overrideFlag As Boolean
    Public Overridable Property OverrideFlag() As Boolean
        Get
            Return Me._overrideFlag
        End Get
        Set(ByVal value As Boolean)
            Me._overrideFlag = value
        End Set
    End Property

    Private _comment As System.String
    Public Overridable Property Comment() As System.String
        Get
            Return Me._comment
        End Get
        Set(ByVal value As System.String)
            Me._comment = value
        End Set
    End Property

    Public Sub New()
        ' Intentionally left blank
    End Sub

End Class
#End Region

#Region " DataAssuranceFailure Class "
''' <summary>
''' A failure is built once, through one of four constructors that pair a text source (a string or a
''' DaFailureTextEnum) with an action source (a dialog string or a DaActionItemEnum); whichever enum
''' field a string overload skips keeps its zero member.
''' </summary>
Public Class DataAssuranceFailure : Implements IDataAssuranceFailure

    Private ReadOnly _failure As DaFailureTextEnum = Nothing
    Private ReadOnly _actionItem As DaActionItemEnum = Nothing
    Private ReadOnly _failureText As String = String.Empty
    Private ReadOnly _canAction As Boolean = False
    ''' <summary>
    ''' Not ReadOnly, since OverrideDialog replaces it after construction.
    ''' </summary>
    Private _dialog As String = String.Empty

    Public Sub New(ByVal failureText As String, ByVal actionDialog As String, ByVal actionable As Boolean)
        _failureText = failureText
        _dialog = actionDialog
        _canAction = actionable
    End Sub

    ''' <summary>
    ''' If daFailure is the enum's zero member, Text falls back to _failureText, which this overload
    ''' leaves as String.Empty.
    ''' </summary>
    Public Sub New(ByVal daFailure As DaFailureTextEnum, ByVal actionDialog As String, ByVal actionable As Boolean)
        _failure = daFailure
        _dialog = actionDialog
        _canAction = actionable
    End Sub

    Public Sub New(ByVal failureText As String, ByVal action As DaActionItemEnum, ByVal actionable As Boolean)
        _failureText = failureText
        _actionItem = action
        _canAction = actionable
    End Sub

    Public Sub New(ByVal daFailure As DaFailureTextEnum, ByVal action As DaActionItemEnum, ByVal actionable As Boolean)
        _failure = daFailure
        _actionItem = action
        _canAction = actionable
    End Sub

    Public ReadOnly Property Text() As String Implements IDataAssuranceFailure.Text
        Get
            ' Compares against the enum's zero member: New("Stock missing", "dlg", True) leaves
            ' _failure at zero, so Text returns "Stock missing", while a non-zero member returns
            ' the description EnumUtils gives for it instead.
            Return If(_failure = Nothing, _failureText, EnumUtils(Of DaFailureTextEnum).GetDescription(_failure))
        End Get
    End Property

    Public ReadOnly Property ActionDialog() As String Implements IDataAssuranceFailure.ActionDialog
        Get
            ' A non-zero action member gives its description unless OverrideDialog set a dialog.
            Return If(_actionItem = Nothing OrElse Not String.IsNullOrEmpty(_dialog), _dialog, EnumUtils(Of DaActionItemEnum).GetDescription(_actionItem))
        End Get
    End Property

    Public ReadOnly Property ActionValue() As String Implements IDataAssuranceFailure.ActionValue
        Get
            ' Yields the member's name through ToString, while ActionDialog gives its description;
            ' the result is String.Empty when the action is the zero member.
            Return If(_actionItem = Nothing, String.Empty, _actionItem.ToString)
        End Get
    End Property

    Public ReadOnly Property Actionable() As Boolean Implements IDataAssuranceFailure.Actionable
        Get
            Return _canAction
        End Get
    End Property

    ''' <summary>
    ''' Replaces the dialog that ActionDialog shows, the action member's description included.
    ''' </summary>
    Public Sub OverrideDialog(ByVal dialog As String) Implements IDataAssuranceFailure.OverrideDialog
        _dialog = dialog
    End Sub
End Class
#End Region
