Imports RENVATEC.Utilities
Imports System.Data.Common
Imports System.Reflection
Imports Brinofen.BusinessObjects.BaseSystem.AutoNotification

Namespace Mobile

    ''' <summary>
    ''' Pairs an alert user with an alert. It has no list type and no reader constructor.
    ''' </summary>
    <Serializable()>
    Public Class MobileAlertClient
        Inherits MxBusinessObject

#Region "Fields"

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _userDetails As AlertUser
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _alertDetails As Alert

#End Region

#Region "Properties"

        Public Overridable Property UserDetails() As AlertUser
            Get
                Return _userDetails
            End Get
            Set(ByVal value As AlertUser)
                ' No change check and no PropertyChanged; every assignment clears Items.
                _userDetails = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property AlertDetails() As Alert
            Get
                Return _alertDetails
            End Get
            Set(ByVal value As Alert)
                _alertDetails = value
                _items = Nothing
            End Set
        End Property

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Initializes a _new instance of the MobileAlertClient class.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Initializes a _new instance of the MobileAlertClient class.
        ''' </summary>
        Public Sub New(ByVal userDetails As AlertUser, ByVal alertDetails As Alert)
            ' Arguments are stored as given; Nothing is accepted for either part.
            _userDetails = userDetails
            _alertDetails = alertDetails
        End Sub

        ''' <summary>
        ''' Initializes a _new instance of the MobileAlertClient class.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            ' Nothing is the fallback for both parts, the same value Empty uses.
            _userDetails = MxDataUtility.TryGetValueFromDictionary(Of AlertUser)(dictionary, "UserDetails", Nothing)
            _alertDetails = MxDataUtility.TryGetValueFromDictionary(Of Alert)(dictionary, "AlertDetails", Nothing)
        End Sub


#End Region

        ''' <summary>
        ''' Gets a self-populating dictionary of keys (column names) and values.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Holds references to both objects, so changes made inside them show through
                ' without clearing the cache.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("UserDetails", _userDetails)
                    _items.Add("AlertDetails", _alertDetails)
                End If
                Return _items
            End Get
        End Property
        Dim _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' Gets an empty default instance for this business object type.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As MobileAlertClient
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New MobileAlertClient()
                    With emptyInstance
                        ' These fields are already Nothing on a new instance, so these lines only
                        ' clear Items.
                        .UserDetails = Nothing
                        .AlertDetails = Nothing
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private Shared _empty As MobileAlertClient


        ''' <summary>
        ''' Gets a collection of PropertyInfo objects describing this business object's properties.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim props As PropertyInfoCollection = New PropertyInfoCollection

            Dim t As Type = GetType(MobileAlertClient)
            ' Type.GetProperty returns Nothing for an unknown name, so these strings must match
            ' the property names exactly.
            props.Add(t.GetProperty("UserDetails"))
            props.Add(t.GetProperty("AlertDetails"))

            Return props
        End Function

        ''' <summary>
        ''' Gets a collection of PropertyInfo objects describing this business object's properties. Identical to PropertyInformation.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Builds a new collection by reflection on every call.
            Return PropertyInformation()
        End Function

    End Class
End Namespace
