' Holds four values (an entity ID, an action item instance ID, an action item ID and a date) as a
' serializable business object. It can be built from explicit values or from a dictionary, and
' read back as a dictionary through Items. Every property setter clears the cached _items
' dictionary, so Items rebuilds from the current field values on its next read. Missing values are
' marked with Long.MinValue, Integer.MinValue or DATETIME_NULL. The dictionary constructor falls
' back to these same markers, and the shared Empty instance carries them. PropertyInformation
' exposes the four properties by reflection in a fixed order.
Imports System.Reflection

<Serializable()>
Public Class ActionItemArguments
    Inherits MxBusinessObject

#Region "Private Members"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _actionItemInstanceID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _actionItemID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _actionItemDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private Shared _empty As ActionItemArguments
    ''' <summary>
    ''' Lazily built snapshot of the four fields. Nothing means it must be rebuilt, which is why
    ''' every setter assigns Nothing here.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region

#Region "Constructors"
    Public Sub New()
    End Sub

    Public Sub New(ByVal entityID As Long, ByVal actionItemInstanceID As Integer, ByVal actionItemID As Integer, ByVal actionItemDate As Date)
        _entityID = entityID
        _actionItemInstanceID = actionItemInstanceID
        _actionItemID = actionItemID
        _actionItemDate = actionItemDate
    End Sub

    ''' <summary>
    ''' Reads the keys "EntityID", "ActionItemInstanceID", "ActionItemID" and "ActionItemDate",
    ''' which are the same keys Items writes, so passing an Items dictionary back in recreates the
    ''' values. Any key the helper cannot supply takes the MinValue or DATETIME_NULL marker given as
    ''' its fallback.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _actionItemInstanceID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ActionItemInstanceID", Integer.MinValue)
        _actionItemID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ActionItemID", Integer.MinValue)
        _actionItemDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "ActionItemDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
    End Sub

#End Region

#Region "Public Properties"
    Public Overridable Property EntityID As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            _entityID = value
            ' Clearing the cache here stops Items from returning the old ID after this set.
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ActionItemInstanceID As Integer
        Get
            Return _actionItemInstanceID
        End Get
        Set(ByVal value As Integer)
            _actionItemInstanceID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ActionItemID As Integer
        Get
            Return _actionItemID
        End Get
        Set(ByVal value As Integer)
            _actionItemID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ActionItemDate As Date
        Get
            Return _actionItemDate
        End Get
        Set(ByVal value As Date)
            _actionItemDate = value
            _items = Nothing
        End Set
    End Property

    <Xml.Serialization.XmlIgnore()>
    Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built only on the first read after construction or a setter. Later reads return the
            ' same dictionary object, so changes a caller makes to it persist until a setter
            ' clears it.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("EntityID", _entityID)
                _items.Add("ActionItemInstanceID", _actionItemInstanceID)
                _items.Add("ActionItemID", _actionItemID)
                _items.Add("ActionItemDate", _actionItemDate)
            End If
            Return _items
        End Get
    End Property

    Public Shared ReadOnly Property Empty As ActionItemArguments
        Get
            ' Created on first access and kept in a shared field, so every later call returns the
            ' same instance. Its values are the same markers the dictionary constructor uses as
            ' fallbacks.
            If _empty Is Nothing Then
                Dim emptyInstance As New ActionItemArguments
                With emptyInstance
                    .EntityID = Long.MinValue
                    .ActionItemInstanceID = Integer.MinValue
                    .ActionItemID = Integer.MinValue
                    .ActionItemDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region

#Region "Other Property Information"
    ''' <summary>
    ''' Builds a new collection on each call by looking up the four public properties by name.
    ''' GetProperty returns Nothing for a name with no matching public property, so these strings
    ''' must be kept in step with the property names.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim pic As New RENVATEC.Utilities.PropertyInfoCollection
        Dim t As Type = GetType(ActionItemArguments)
        pic.Add(t.GetProperty("EntityID"))
        pic.Add(t.GetProperty("ActionItemInstanceID"))
        pic.Add(t.GetProperty("ActionItemID"))
        pic.Add(t.GetProperty("ActionItemDate"))

        Return pic
    End Function

    ''' <summary>
    ''' Gives reader-based callers the same four properties, in the same order, as
    ''' PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region
End Class
