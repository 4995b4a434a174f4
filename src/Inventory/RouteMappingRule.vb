Imports System.Xml.Serialization
Imports Brinofen.Common.Data.DataHelper
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Namespace Inventory
''' <summary>
''' Links one product item to one route rule. Two instances are equal when both ids match, whatever
''' else differs.
''' </summary>
<Serializable()> _
Public Class RouteMappingRule
    Inherits EntityBase

    Implements IEquatable(Of RouteMappingRule)

    ''' <summary>
    ''' Returns False for Nothing and for any object that is not a RouteMappingRule. Otherwise it
    ''' hands off to the typed overload.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing Then Return False
        Dim bo As RouteMappingRule = TryCast(obj, RouteMappingRule)
        If bo Is Nothing Then
            Return False
        End If
        ' bo is typed as RouteMappingRule, so this call resolves to the IEquatable overload, not
        ' back to this method.
        Return Equals(bo)
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' The hash uses the same two ids as Equals, so equal objects hash alike. The "|" keeps
        ' pairs apart: item 12 with route 3 gives "12|3", while item 1 with route 23 gives "1|23".
        ' Without it both would be "123". Keep both ids fixed while the object sits in a hashed
        ' collection, because the hash follows them.
        Return (ProductItemId.ToString() & "|" & RouteRuleId.ToString()).GetHashCode()
    End Function

#Region "Implementation of IEquatable(Of RouteMappingRule)"

    Public Overloads Function Equals(ByVal other As RouteMappingRule) As Boolean _
        Implements IEquatable(Of RouteMappingRule).Equals
        If other Is Nothing Then
            Return False
        End If
        ' ProductItemId and RouteRuleId are the whole identity.
        Return ProductItemId = other.ProductItemId AndAlso RouteRuleId = other.RouteRuleId
    End Function
#End Region

#Region "Entity Field Declarations"
    '----------------------------------------------------------------------------------------
    '							Entity Field Declarations
    '		All private fields should be named with a _ followed by the property name
    '		This formating is important to allow the framework to create instances of your
    '		properties when dynamically necessary.
    '----------------------------------------------------------------------------------------
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _routeRuleId As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _productItemId As Integer
    Private _items As Dictionary(Of String, Object)
#End Region

#Region "Entity Property Declarations"
    '----------------------------------------------------------------------------------------
    '						Entity Property Declarations
    '		Entity properties have change tracking built into them which allows the
    '		application to know when an object changes.
    '----------------------------------------------------------------------------------------
    ''' <summary>
    '''Gets or sets the current RouteRuleId value for the current RouteMappingRule object.
    ''' </summary>
    ''' <value>Datatype: System.Int32</value>
    Public Overridable Property RouteRuleId() As Integer
        Get
            Return _routeRuleId
        End Get
        Set(ByVal value As Integer)
            ' CObj on an Integer never yields Nothing. So only the Equals test decides, and the
            ' change is raised only when the new value differs.
            If CObj(_routeRuleId) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
            Not CObj(value) Is Nothing AndAlso Not _routeRuleId.Equals(value) _
            OrElse CObj(value) Is Nothing AndAlso Not CObj(_routeRuleId) Is Nothing Then
                _routeRuleId = value
                ' _items is cleared before the event, so the next read of Items rebuilds with the
                ' new id instead of returning the cached one.
                'Manually added code to enable the rule engine to work
                'appropriately when the object actually changes
                _items = Nothing
                OnPropertyChanged("RouteRuleId")
            End If
        End Set
    End Property

    ''' <summary>
    '''Gets or sets the current ProductItemId value for the current RouteMappingRule object.
    ''' </summary>
    ''' <value>Datatype: System.Int32</value>
    Public Overridable Property ProductItemId() As Integer
        Get
            Return _productItemId
        End Get
        Set(ByVal value As Integer)
            If CObj(_productItemId) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
            Not CObj(value) Is Nothing AndAlso Not _productItemId.Equals(value) _
            OrElse CObj(value) Is Nothing AndAlso Not CObj(_productItemId) Is Nothing Then
                _productItemId = value
                'Manually added code to enable the rule engine to work
                'appropriately when the object actually changes
                _items = Nothing
                OnPropertyChanged("ProductItemId")
            End If
        End Set
    End Property

#End Region

#Region "Constructor Declarations"
    '----------------------------------------------------------------------------------------
    '							Begin Constructor Declarations
    '----------------------------------------------------------------------------------------
    ''' <summary>
    ''' Initializes a new instance of the <see cref="RouteMappingRule"/> class.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="RouteMappingRule"/> class.
    ''' </summary>
    ''' <param name="routeRuleId">Sets the initial value for the RouteRuleId property.</param>
    ''' <param name="productItemId">Sets the initial value for the ProductItemId property.</param>
    Public Sub New(ByVal routeRuleId As Integer,ByVal productItemId As Integer)
        ' Fields are written directly, so no PropertyChanged is raised while constructing.
        Me._routeRuleId = routeRuleId
        Me._productItemId = productItemId
    End Sub
    ''' <summary>
    ''' Initializes a new instance of the <see cref="RouteMappingRule"/> class.
    ''' </summary>
    ''' <param name="dictionary">Sets the initial value by decomposing the dictionary.</param>
    ''' <remarks>All keys from the dictionary should map to the property names on the object
    ''' NOTE:  This constructor will not update unmapped properties in the dictionary</remarks>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        ' A missing key leaves Int32.MinValue, the same value Empty uses to mark an unset id.
        _routeRuleId = TryGetValueFromDictionary(dictionary ,"RouteRuleId", Int32.MinValue)
        _productItemId = TryGetValueFromDictionary(dictionary ,"ProductItemId", Int32.MinValue)
    End Sub
    '----------------------------------------------------------------------------------------
    '							End of Constructor Declarations
    '----------------------------------------------------------------------------------------
#End Region

#Region "Dictionary Code"

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on first read and cached. The setters reset it to Nothing, so it always
            ' reflects the current ids.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("RouteRuleId", _routeRuleId)
                _items.Add("ProductItemId", _productItemId)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region "Empty Code"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As RouteMappingRule
    Public Shared ReadOnly Property Empty() As RouteMappingRule
        Get
            ' Created once and shared by every caller. Changing a property on it changes it for
            ' all of them.
            If _empty Is Nothing Then
                Dim emptyInstance As New RouteMappingRule()
                With emptyInstance
                    .RouteRuleId = Int32.MinValue
                    .ProductItemId = Int32.MinValue
                End With
                _empty = emptyInstance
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

        Dim t As Type = GetType(RouteMappingRule)

        ' GetProperty returns Nothing for a name that does not exist. These strings must be kept
        ' in step with the property names.
        ret.Add(t.GetProperty("RouteRuleId"))
        ret.Add(t.GetProperty("ProductItemId"))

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
