' Holds the pairing of an entity id with a module id plus an integer close type, and nests
' MxModuleCloseType, which lists close periods from Daily (1) to Period (10). The object can be
' filled from explicit values, from the current row of a reader, from a dictionary keyed by
' property name, or from another instance. Each setter clears the cached Items dictionary. The
' shared Empty instance marks unset fields with MinValue sentinels.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Xml.Serialization
Imports RENVATEC.Utilities


#Region "EntityMxModule"

<Serializable()> _
Public Class EntityMxModule
    Inherits MxBusinessObject

#Region "Private Members"

    ''' <summary>
    ''' EntityID is a Long, so its unset sentinel is Long.MinValue rather than Integer.MinValue.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mxModuleID As Integer
    ''' <summary>
    ''' Stored as an Integer rather than as MxModuleCloseType, so converting between the two is up
    ''' to callers.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _closeType As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As EntityMxModule
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Initializes a new instance of the EntityMxModule class.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Initializes a new instance of the EntityMxModule class.
    ''' </summary>
    Public Sub New(ByVal entityID As Long, _
        ByVal mxModuleID As Integer, _
        ByVal closeType As Integer)

        ' Fields are assigned directly; a new object has no Items cache to clear.
        _entityID = entityID
        _mxModuleID = mxModuleID
        _closeType = closeType

    End Sub
    ''' <summary>
    ''' Initializes a new instance of the EntityMxModule class.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        ' Reads the reader's current row, and each column falls back to the MinValue of its own
        ' type.
        _entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        _mxModuleID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "MxModuleID", Integer.MinValue)
        _closeType = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "CloseType", Integer.MinValue)

        ' Callers that loop over rows pass False so the reader stays open.
        If closeAfterRead Then
            reader.Close()
        End If

    End Sub
    ''' <summary>
    ''' Initializes a new instance of the EntityMxModule class.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)

        ' The keys match the property names Items uses.
        _entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        _mxModuleID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "MxModuleID", Integer.MinValue)
        _closeType = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "CloseType", Integer.MinValue)

    End Sub
    ''' <summary>
    ''' Initializes a new instance of the EntityMxModule class.
    ''' </summary>
    Public Sub New(ByVal source As EntityMxModule)

        ' Copies through the Overridable setters, each of which clears the still-empty cache.
        EntityID = source.EntityID
        MxModuleID = source.MxModuleID
        CloseType = source.CloseType

    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Each setter stores the value and then clears _items so the next Items read reflects it.
    ''' </summary>
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            _entityID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property MxModuleID() As Integer
        Get
            Return _mxModuleID
        End Get
        Set(ByVal value As Integer)
            _mxModuleID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property CloseType() As Integer
        Get
            Return _closeType
        End Get
        Set(ByVal value As Integer)
            _closeType = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Dictionary of all the properties of this business object
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get

            ' Built once after each change and returned as the same cached instance until a setter
            ' clears it.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("EntityID", _entityID)
                _items.Add("MxModuleID", _mxModuleID)
                _items.Add("CloseType", _closeType)
            End If

            Return _items

        End Get
    End Property

    ''' <summary>
    ''' Singleton property for an Empty instance of EntityMxModule
    ''' </summary>
    Public Shared ReadOnly Property Empty() As EntityMxModule
        Get
            ' Lazily created and shared; changing a property on it changes it for every later
            ' caller.
            If _empty Is Nothing Then
                Dim emptyInstance As New EntityMxModule
                With emptyInstance
                    ' MinValue sentinels mark unset values, unlike New(), which leaves all three
                    ' fields at 0.
                    .EntityID = Long.MinValue
                    .MxModuleID = Integer.MinValue
                    .CloseType = Integer.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    ''' <summary>
    ''' Reflection lookup by name; a renamed property must be renamed here, since GetProperty
    ''' returns Nothing for an unknown name.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim result As New RENVATEC.Utilities.PropertyInfoCollection()
        Dim this As Type = GetType(EntityMxModule)

        result.Add(this.GetProperty("EntityID"))
        result.Add(this.GetProperty("MxModuleID"))
        result.Add(this.GetProperty("CloseType"))

        Return result
    End Function
    ''' <summary>
    ''' Returns the same set as PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

#Region "EntityMxModule Enumerations"

    ''' <summary>
    ''' Enumerates all module if they can be closed daily, weekly, fortnightly, monthly, 
    ''' monthly using business calendar, ...
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum MxModuleCloseType As Short
        ''' <summary>
        ''' Numbering starts at 1, so neither 0 (a field's default) nor Integer.MinValue (the Empty
        ''' sentinel) matches any member. EnumDescription supplies the display text.
        ''' </summary>
        <EnumDescription("Daily")> _
        Daily = 1

        <EnumDescription("Weekly")> _
        Weekly = 2

        <EnumDescription("Fortnightly")> _
        Fortnightly = 3

        <EnumDescription("Monthly")> _
        Monthly = 4

        <EnumDescription("Monthly By Business Calendar")> _
        MonthlyBC = 5

        <EnumDescription("Quarterly")> _
        Quarter = 6

        <EnumDescription("Quarterly By Business Calendar")> _
        QuarterBC = 7

        <EnumDescription("Yearly")> _
        Year = 8

        <EnumDescription("Yearly By Business Calendar")> _
        YearBC = 9

        <EnumDescription("Period")> _
        Period = 10

    End Enum

#End Region

End Class

#End Region

#Region "BackLog"
#Region "Business Logic"
#End Region
#End Region
