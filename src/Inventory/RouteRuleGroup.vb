Imports System.Xml.Serialization
Imports Brinofen.Common.Data.DataHelper
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.BusinessObjects.BaseSystem.Rules
Namespace Inventory
''' <summary>
''' Rule group whose only own data is the Routes list. Everything else comes from RuleGroupBase.
''' </summary>
<Serializable()> _
<PreventOverride()> _
Public Class RouteRuleGroup
    Inherits Brinofen.BusinessObjects.BaseSystem.Rules.RuleGroupBase

#Region "Entity Field Declarations"
    '----------------------------------------------------------------------------------------
    '							Entity Field Declarations
    '		All private fields should be named with a _ followed by the property name
    '		This formating is important to allow the framework to create instances of your
    '		properties when dynamically necessary.
    '----------------------------------------------------------------------------------------
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _routes As New RouteRuleList
    ''' <summary>
    ''' Routes starts as an empty list, so a default-constructed group never returns Nothing from
    ''' Routes.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region

#Region "Entity Property Declarations"
    '----------------------------------------------------------------------------------------
    '						Entity Property Declarations
    '		Entity properties have change tracking built into them which allows the
    '		application to know when an object changes.
    '----------------------------------------------------------------------------------------
    ''' <summary>
    '''Gets or sets the current Routes value for the current RouteRuleGroup object.
    ''' </summary>
    ''' <value>Datatype: Brinofen.BusinessObjects.Inventory.RouteRuleList</value>
    Public Overridable Property Routes() As RouteRuleList
        Get
            Return _routes
        End Get
        Set(ByVal value As RouteRuleList)
            ' Nothing is accepted and stored. Replacing Nothing with Nothing raises no event.
            If _routes Is Nothing AndAlso Not value Is Nothing OrElse _
            Not value Is Nothing AndAlso Not _routes.Equals(value) _
            OrElse value Is Nothing AndAlso Not _routes Is Nothing Then
                _routes = value
                'Manually added code to enable the rule engine to work
                'appropriately when the object actually changes
                _items = Nothing
                ' Only replacing the list raises the event and resets _items. Adding to or
                ' removing from the same list does neither.
                Me.OnPropertyChanged("Routes")
            End If
        End Set
    End Property

#End Region

#Region "Constructor Declarations"
    '----------------------------------------------------------------------------------------
    '							Begin Constructor Declarations
    '----------------------------------------------------------------------------------------
    ''' <summary>
    ''' Initializes a new instance of the <see cref="RouteRuleGroup"/> class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
#If Not SILVERLIGHT Then
    ''' <summary>
    ''' Initializes a new instance of the <see cref="RouteRuleGroup"/> class.
    ''' </summary>
    ''' <param name="routes">Sets the initial value for the Routes property.</param>
    Public Sub New(ByVal routes As RouteRuleList)
        ' This overload is compiled only when SILVERLIGHT is not defined. The other two
        ' constructors exist in every build.
        MyBase.New()
        ' Stores the caller's list itself, which may be Nothing. Later changes the caller makes to
        ' that list show up through Routes.
        Me._routes = routes
    End Sub
#End If
    ''' <summary>
    ''' Initializes a new instance of the <see cref="RouteRuleGroup"/> class.
    ''' </summary>
    ''' <param name="dictionary">Sets the initial value by decomposing the dictionary.</param>
    ''' <remarks>All keys from the dictionary should map to the property names on the object
    ''' NOTE:  This constructor will not update unmapped properties in the dictionary</remarks>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        MyBase.New()
        ' A missing key gives a fresh empty list, not Nothing.
        _routes = TryGetValueFromDictionary(dictionary ,"Routes", New RouteRuleList)
    End Sub
    '----------------------------------------------------------------------------------------
    '							End of Constructor Declarations
    '----------------------------------------------------------------------------------------
#End Region

#Region "Dictionary Code"

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' The entry holds the same list reference as Routes, so edits to that list's
                ' contents are visible here without a rebuild.
                _items.Add("Routes", _routes)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region "Empty Code"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As RouteRuleGroup
    Public Shared ReadOnly Property Empty() As RouteRuleGroup
        Get
            If _empty Is Nothing Then
                _empty = New RouteRuleGroup()
                ' Assigned through the property, so it replaces the field-initializer list and
                ' raises PropertyChanged on the new instance.
                _empty.Routes = New RouteRuleList
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region "Reader Code"

    ''' <summary>
    ''' Used by the IMxBaseDataReader infrastructure to create a PropertyInfoCollection
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim ret As New PropertyInfoCollection

        Dim t As Type = GetType(RouteRuleGroup)

        ' This name must match the property for GetProperty to find it.
        ret.Add(t.GetProperty("Routes"))

        Return ret
    End Function

    ''' <summary>
    ''' Used by the IMxBaseDataReader infrastructure to create a PropertyInfoCollection
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region

End Class
End Namespace
