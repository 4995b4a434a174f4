' Pairs a CustomerInformation with a RewardsCustomerCards value as one MxBusinessObject, filled
' from constructor arguments or from a dictionary keyed by property name. Each setter drops the
' cached Items dictionary, so the next read of Items rebuilds it from the current fields.
' PropertyInformation lists the same two properties in the same order as Items.
Imports System.Data.SqlClient
Imports System.Reflection
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

<Serializable()> _
Public Class CustomerCard
    Inherits MxBusinessObject

#Region "Properties"

    Public Overridable Property CustomerInformation As CustomerInformation
        Get
            Return _customerInformation
        End Get
        Set(value As CustomerInformation)
            _customerInformation = value
            ' Clearing the cache here keeps Items in step with the field; without it, Items would
            ' keep returning the reference held before this assignment.
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerInformation As CustomerInformation

    Public Overridable Property RewardsCustomerCards As RewardsCustomerCards
        Get
            Return _rewardsCustomerCards
        End Get
        Set(value As RewardsCustomerCards)
            _rewardsCustomerCards = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _rewardsCustomerCards As RewardsCustomerCards

#End Region

#Region "Constructors"
    Public Sub New()

    End Sub

    Public Sub New( _
        customerInformation As CustomerInformation, _
        rewardsCustomerCards As RewardsCustomerCards _
    )
        _customerInformation = customerInformation
        _rewardsCustomerCards = rewardsCustomerCards
    End Sub

    Public Sub New(dictionary As IDictionary)
        ' The DirectCast gives the Nothing default the CustomerInformation type, so the generic
        ' call infers that type for its result.
        _customerInformation = MxDataUtility.TryGetValueFromDictionary(dictionary, "CustomerInformation", DirectCast(Nothing, CustomerInformation))
        _rewardsCustomerCards = MxDataUtility.TryGetValueFromDictionary(dictionary, "RewardsCustomerCards", DirectCast(Nothing, RewardsCustomerCards))
    End Sub

#End Region

#Region "Empty"

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built once and reused until a setter clears it. It holds
            ' references to the two objects, so changes made inside those objects show through,
            ' but replacing either property needs the rebuild.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("CustomerInformation", _customerInformation)
                _items.Add("RewardsCustomerCards", _rewardsCustomerCards)
            End If
            Return _items
        End Get
    End Property
    Private _items As Dictionary(Of String, Object)

    Public Shared ReadOnly Property Empty() As CustomerCard
        Get
            ' Every caller gets the same shared instance, so a property set on it is seen by all
            ' later callers of Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New CustomerCard
                With emptyInstance
                    .CustomerInformation = Nothing
                    .RewardsCustomerCards = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As CustomerCard

#End Region

#Region "Property Information"

    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection()
        Dim pInfoType As Type = GetType(CustomerCard)
        properties.Add(pInfoType.GetProperty("CustomerInformation"))
        properties.Add(pInfoType.GetProperty("RewardsCustomerCards"))
        Return properties
    End Function

#End Region

#Region "Reader Property Information"

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return CustomerCard.PropertyInformation
    End Function

#End Region

End Class
