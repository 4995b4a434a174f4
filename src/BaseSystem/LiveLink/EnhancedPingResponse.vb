' Holds the two values of a ping reply, a Boolean status and a Byte count named QueueSizeExceeded,
' as an entity that raises property-change notifications and also exposes its values through a
' cached name-to-value dictionary. Property setters clear that cache, so the next read of Items
' rebuilds it from the fields. Constructors write the fields directly instead. A shared Empty
' instance is built on first use, and PropertyInformation lists the properties by reflection for
' reader-style consumers.
Imports System.Messaging
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Consts
Imports RENVATEC.Utilities

Namespace BaseSystem.LiveLink
    <Serializable()>
    Public Class EnhancedPingResponse
        Inherits EntityBase

#Region "PROPERTIES"
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _pingStatus As Boolean

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _queueSizeExceeded As Byte

        Public Overridable Property PingStatus As Boolean
            Get
                Return _pingStatus
            End Get
            Set(ByVal value As Boolean)
                ' CObj boxes a Boolean, and a boxed value is never Nothing, so the test comes down
                ' to the Equals comparison: assigning the current value leaves the cache and any
                ' listeners untouched.
                If (CObj(_pingStatus) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _pingStatus.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_pingStatus) IsNot Nothing)) Then
                    _pingStatus = value
                    ' Dropping the cached dictionary makes Items rebuild from the fields; without
                    ' this, Items would keep returning the old PingStatus.
                    _items = Nothing
                    OnPropertyChanged("PingStatus")
                End If
            End Set
        End Property

        Public Overridable Property QueueSizeExceeded As Byte
            Get
                Return _queueSizeExceeded
            End Get
            Set(ByVal value As Byte)
                If (CObj(_queueSizeExceeded) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _queueSizeExceeded.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_queueSizeExceeded) IsNot Nothing)) Then
                    _queueSizeExceeded = value
                    _items = Nothing
                    OnPropertyChanged("QueueSizeExceeded")
                End If
            End Set
        End Property

#End Region

#Region "CONSTRUCTOR(S)"
        Public Sub New()
            'do nothing..
        End Sub

        Public Sub New(ByVal pingStatus As Boolean,
                       ByVal queueSizeExceeded As Byte)

            ' Fields are set directly, so no PropertyChanged is raised and _items stays Nothing
            ' until Items is first read.
            _pingStatus = pingStatus
            _queueSizeExceeded = queueSizeExceeded

        End Sub

        Public Sub New(ByVal dictionary As IDictionary)

            ' The third argument is the fallback value; 0 is cast to Byte so the fallback has the
            ' same type as the field.
            _pingStatus = MxDataUtility.TryGetValueFromDictionary(dictionary, "PingStatus", False)
            _queueSizeExceeded = MxDataUtility.TryGetValueFromDictionary(dictionary, "QueueSizeExceeded", CType(0, Byte))

        End Sub

#End Region

#Region "CUSTOM ENTITY PROPERTIES"

        'Replace "Private" of Items Property with "Protected Overrides" when implementing Customization partial class
        Private _items As Dictionary(Of String, Object)

        <XmlIgnore()>
        Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
            Get
                ' Keys match the property names, and the values are copies of the fields taken
                ' when the dictionary is built.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)()

                    _items.Add("PingStatus", _pingStatus)
                    _items.Add("QueueSizeExceeded", _queueSizeExceeded)

                End If

                Return _items
            End Get
        End Property

#End Region

#Region "EMPTY VALUE"

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private Shared _empty As EnhancedPingResponse

        Public Shared ReadOnly Property Empty As EnhancedPingResponse
            Get
                ' The instance is created on the first read and then shared, so every caller gets
                ' the same object, and changing its properties changes Empty for all later
                ' callers.
                If _empty Is Nothing Then
                    Dim emptyInstance As New EnhancedPingResponse
                    With emptyInstance
                        .PingStatus = False
                        .QueueSizeExceeded = 0
                    End With
                    _empty = emptyInstance

                End If

                Return _empty
            End Get
        End Property

#End Region

#Region "PROPERTY INFORMATION"
	''' <summary>
	''' Properties are added in declaration order, and ReaderPropertyInformation returns this same
	''' collection unchanged.
	''' </summary>
	Public Overloads Shared Function PropertyInformation() As PropertyInfoCollection
            Dim pis As New PropertyInfoCollection()
            Dim t As Type = GetType(EnhancedPingResponse)

            pis.Add(t.GetProperty("PingStatus"))
			
            pis.Add(t.GetProperty("QueueSizeExceeded"))
			
            Return pis
	End Function
        Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
	End Function
#End Region
    End Class
End Namespace
