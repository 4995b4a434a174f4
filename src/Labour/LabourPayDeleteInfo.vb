' Carries the entity, optional employee and pay-cycle ranges that a data tier needs to delete
' labour pay records. Values come from the constructors, the property setters, or a dictionary
' keyed by property name. Items builds a name-to-value dictionary on demand and caches it, and
' each setter discards that cache so the next read reflects the change. A shared Empty instance
' uses Long.MinValue as the entity ID, the same fallback the dictionary constructor uses.
' PropertyInformation returns the same three properties through reflection for reader-based
' access.
Imports RENVATEC.Utilities

Namespace Labour
''' <summary>
''' Represents the data required by a data tier to delete LabourPay and related entities.
''' </summary>
<Serializable()> Public Class LabourPayDeleteInfo

    Inherits MxBusinessObject

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As LabourPayDeleteInfo
    Private _items As Dictionary(Of String, Object)

    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal Value As Long)
            _entityID = Value
            ' Discarding the cached Items dictionary forces a rebuild with the new value. Without
            ' this, Items would keep returning the old entity ID.
            _items = Nothing
        End Set
    End Property

    Public Overridable Property EmployeeID() As Long?
        Get
            Return _employeeID
        End Get
        Set(ByVal Value As Long?)
            _employeeID = Value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property PayCycles() As List(Of DateRange)
        Get
            Return _payCycles
        End Get
        Set(ByVal Value As List(Of DateRange))
            _payCycles = Value
            _items = Nothing
        End Set
    End Property

    Sub New()

    End Sub

    Sub New(ByVal entityID As Long, ByVal employeeID As Long?, ByVal payCycles As List(Of DateRange))
        _entityID = entityID
        _employeeID = employeeID
        _payCycles = payCycles
    End Sub

    Sub New(ByVal dictionary As IDictionary)
        ' Missing keys fall back to Long.MinValue for the entity and to Nothing for the employee
        ' and pay cycles, matching what Empty holds.
        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, NameOf(EntityID), Long.MinValue)
        _employeeID = MxDataUtility.TryGetValueFromDictionary(Of Long?)(dictionary, NameOf(EmployeeID), Nothing)
        _payCycles = MxDataUtility.TryGetValueFromDictionary(Of List(Of DateRange))(dictionary, NameOf(PayCycles), Nothing)
    End Sub

    ''' <summary>
    ''' Provides access to property names and values. This is especially handy when passing parameter lists to the
    ''' data tier.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built on the first read and again after any setter call. Later reads return the same
            ' dictionary object until a setter clears it.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add(NameOf(EntityID), _entityID)
                _items.Add(NameOf(EmployeeID), _employeeID)
                _items.Add(NameOf(PayCycles), _payCycles)
            End If

            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _employeeID As Long?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _payCycles As List(Of DateRange)

    Public Shared ReadOnly Property Empty() As LabourPayDeleteInfo
        Get
            ' Created on first access. Every later call returns the same shared instance.
            If _empty Is Nothing Then
                Dim emptyInstance As New LabourPayDeleteInfo
                With emptyInstance
                    .EntityID = Long.MinValue
                    .EmployeeID = Nothing
                    .PayCycles = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim result As New PropertyInfoCollection

        Dim propType As Type = GetType(LabourPayDeleteInfo)
        result.Add(propType.GetProperty(NameOf(EntityID)))
        result.Add(propType.GetProperty(NameOf(EmployeeID)))
        result.Add(propType.GetProperty(NameOf(PayCycles)))

        Return result
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
End Namespace
