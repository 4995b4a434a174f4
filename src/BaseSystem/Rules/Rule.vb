Namespace BaseSystem.Rules
    ''' <summary>
    ''' One policy of a rule group: its name, the message shown when it is broken and how hard it
    ''' weighs. A group registers its rules under its own Key (see RuleGroupBase.AddDefaultPolicy);
    ''' within the group a rule is known by its Name.
    ''' </summary>
    <Serializable()> _
    Public Class Rule
        Inherits Common.Domain.EntityBase

        Private _parentKey As Integer
        Private _name As String
        Private _message As String
        Private _impact As RuleImpact = RuleImpact.None
        Private _isActive As Boolean
        Private _items As Generic.Dictionary(Of String, Object)

        Public Sub New()
        End Sub

        Public Sub New(parentKey As Integer, name As String, message As String, impact As RuleImpact, isActive As Boolean)
            _parentKey = parentKey
            _name = name
            _message = message
            _impact = impact
            _isActive = isActive
        End Sub

        Public Property ParentKey As Integer
            Get
                Return _parentKey
            End Get
            Set(ByVal value As Integer)
                _parentKey = value
                _items = Nothing
            End Set
        End Property

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
                _items = Nothing
            End Set
        End Property

        Public Property Message As String
            Get
                Return _message
            End Get
            Set(ByVal value As String)
                _message = value
                _items = Nothing
            End Set
        End Property

        Public Property Impact As RuleImpact
            Get
                Return _impact
            End Get
            Set(ByVal value As RuleImpact)
                _impact = value
                _items = Nothing
            End Set
        End Property

        Public Property IsActive As Boolean
            Get
                Return _isActive
            End Get
            Set(ByVal value As Boolean)
                _isActive = value
                _items = Nothing
            End Set
        End Property

        Public ReadOnly Property Key As String
            Get
                Return Name
            End Get
        End Property

        <Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items As Generic.Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    _items = New Generic.Dictionary(Of String, Object)
                    _items.Add("ParentKey", _parentKey)
                    _items.Add("Name", _name)
                    _items.Add("Message", _message)
                    _items.Add("Impact", _impact)
                    _items.Add("IsActive", _isActive)
                End If
                Return _items
            End Get
        End Property

        Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Dim props As New RENVATEC.Utilities.PropertyInfoCollection
            For Each name As String In New String() {"ParentKey", "Name", "Message", "Impact", "IsActive"}
                props.Add(GetType(Rule).GetProperty(name))
            Next
            Return props
        End Function

    End Class

    ''' <summary>
    ''' Marks a rule group whose rules a lower-level ruleset may not add to.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class, Inherited:=True)> _
    Public NotInheritable Class PreventAddInOverrideAttribute
        Inherits Attribute
    End Class

    ''' <summary>
    ''' Marks a rule group whose rules a lower-level ruleset may not delete.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class, Inherited:=True)> _
    Public NotInheritable Class PreventDeleteInOverrideAttribute
        Inherits Attribute
    End Class

    ''' <summary>
    ''' Marks a rule group that a lower-level ruleset may not override at all.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class, Inherited:=True)> _
    Public NotInheritable Class PreventOverrideAttribute
        Inherits Attribute
    End Class
End Namespace
