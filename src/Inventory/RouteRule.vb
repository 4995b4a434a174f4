' Represents a route rule as an entity whose identity is the integer RouteRuleId. Two instances
' are equal exactly when their IDs match, and the hash code is that ID, so name differences are
' ignored in comparisons and in hash-based collections. Properties raise change notifications and
' clear the cached Items dictionary, while the constructors set fields directly from arguments or
' from a dictionary. Empty gives a shared placeholder with the ID set to Integer.MinValue and an
' empty name.
Option Strict On
Option Explicit On

Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data.DataHelper
Imports RENVATEC.Utilities
Imports System.Collections.Generic

Namespace Inventory

''' <summary>
''' Implements IEquatable so typed comparisons and generic collections call the RouteRule overload
''' without boxing or casting.
''' </summary>
<System.Serializable()> _
Public Class RouteRule
    Inherits EntityBase
    Implements IEquatable(Of RouteRule)

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _routeRuleId As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _routeName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As RouteRule
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Anything that is Nothing or not a RouteRule compares False; otherwise the check is passed to
    ''' the typed overload.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing Then
            Return False
        Else
            Dim other As RouteRule = TryCast(obj, RouteRule)
            If other Is Nothing Then
                Return False
            Else
                ' Because other is typed as RouteRule, overload resolution picks the IEquatable
                ' overload here rather than recursing into this method.
                Return Me.Equals(other)
            End If
        End If
    End Function

    ''' <summary>
    ''' Using the ID as the hash keeps equal objects on equal hashes, but changing RouteRuleId on an
    ''' instance already used as a key or stored in a HashSet leaves it filed under the old value.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        Return RouteRuleId
    End Function

    Public Overloads Function Equals(ByVal other As RouteRule) As Boolean Implements IEquatable(Of RouteRule).Equals
        If other Is Nothing Then
            Return False
        Else
            ' Only the ID is compared, so RouteRule(5, "North") equals RouteRule(5, "South").
            Return RouteRuleId.Equals(other.RouteRuleId)
        End If
    End Function

    Public Overridable Property RouteRuleId() As Integer
        Get
            Return _routeRuleId
        End Get
        Set(ByVal value As Integer)
            ' Boxing an Integer never yields Nothing, so the Equals clause alone decides whether
            ' the ID changes and the event fires.
            If (CObj(_routeRuleId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _routeRuleId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_routeRuleId) IsNot Nothing) Then
                _routeRuleId = value
                _items = Nothing
                OnPropertyChanged("RouteRuleId")
            End If
        End Set
    End Property

    Public Overridable Property RouteName() As String
        Get
            Return _routeName
        End Get
        Set(ByVal value As String)
            If (_routeName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _routeName.Equals(value)) OrElse (value Is Nothing AndAlso _routeName IsNot Nothing) Then
                _routeName = value
                _items = Nothing
                OnPropertyChanged("RouteName")
            End If
        End Set
    End Property

#Region "   Constructors    "

    ''' <summary>
    ''' Implementing the default constructor
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Implementing the full constructor
    ''' </summary>
    Public Sub New(ByVal routeRuleId As Integer, ByVal routeName As String)
        MyBase.New()
        _routeRuleId = routeRuleId
        _routeName = routeName
    End Sub

    ''' <summary>
    '''  Constructor to initialize properties from lookup dictionary
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        MyBase.New()
        ' Integer.MinValue is passed as the fallback for the ID, which is the same ID Empty
        ' carries, so such an instance compares equal to Empty.
        _routeRuleId = TryGetValueFromDictionary(dictionary, "RouteRuleId", Integer.MinValue)
        _routeName = TryGetValueFromDictionary(dictionary, "RouteName", String.Empty)

    End Sub

    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("RouteRuleId", _routeRuleId)
                _items.Add("RouteName", _routeName)
            End If

            Return _items
        End Get
    End Property

#End Region

#Region "   Property\Method Definitions  "

    ''' <summary>
    ''' Created once and kept in the shared field; every caller gets the same object, and since it
    ''' is equal to any rule whose ID is Integer.MinValue, a test against Empty matches those rules
    ''' too.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As RouteRule
        Get
            If _Empty Is Nothing Then
                Dim emptyInstance As New RouteRule
                With emptyInstance
                    ' Integer.MinValue differs from the default 0, so this assignment goes through
                    ' the setter and is stored.
                    .RouteRuleId = Integer.MinValue
                    .RouteName = String.Empty
                End With
                _Empty = emptyInstance
            End If

            Return _Empty
        End Get
    End Property

    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim info As New PropertyInfoCollection
        Dim type As Type = GetType(RouteRule)

        info.Add(type.GetProperty("RouteRuleId"))
        info.Add(type.GetProperty("RouteName"))
        Return info
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class

End Namespace
