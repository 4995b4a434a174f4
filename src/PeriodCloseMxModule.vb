' Holds a period-close record for one entity and module: the day that is currently open and an
' integer status, with the nested OpenCloseStatus naming 0 as Close and 1 as Open. The object can
' be filled from explicit values, from a dictionary, from the current row of a reader, or from
' another instance. Each setter clears the cached Items dictionary. Empty shares one instance
' whose fields hold the unset markers.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Xml.Serialization
Imports RENVATEC.Utilities


#Region "PeriodCloseMxModule"

<Serializable()>
Public Class PeriodCloseMxModule
    Inherits MxBusinessObject

#Region "Private Members"

    ''' <summary>
    ''' EntityID is a Long, so it uses Long.MinValue as its unset marker.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mxModuleID As Integer
    ''' <summary>
    ''' The unset marker is MxConstants.DATETIME_NULL, used by the dictionary, reader and Empty
    ''' paths alike.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _currentOpenDay As DateTime
    ''' <summary>
    ''' Stored as an Integer rather than as OpenCloseStatus, so callers compare it against the enum
    ''' values themselves.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _status As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As PeriodCloseMxModule
    ''' <summary>
    ''' Cached snapshot for Items, reset to Nothing by each setter.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Initializes is instance of the PeriodCloseMxModule class
    ''' </summary>
    Public Sub New()
        'Default constructor no property filled
    End Sub

    ''' <summary>
    ''' Is to initialize a new instance of the PeriodCloseMxModule class
    ''' from values of all properties.
    ''' </summary>
    Public Sub New(ByVal entityID As Long, _
                   ByVal mxModuleID As Integer, _
                   ByVal currentOpenDay As DateTime, _
                   ByVal status As Integer)

        ' Direct assignment; there is no Items cache yet on a new object.
        _entityID = entityID
        _mxModuleID = mxModuleID
        _currentOpenDay = currentOpenDay
        _status = status

    End Sub

    ''' <summary>
    ''' Initialize a new instance of PeriodCloseMxModule class
    ''' from values of a Form dictionary
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        'Reading value from a dictionary
        _entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        ' Each key falls back to the unset marker of its field's type.
        _mxModuleID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "MxModuleID", Integer.MinValue)
        _currentOpenDay = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "CurrentOpenDay", _
            RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _status = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Status", Integer.MinValue)

    End Sub

    ''' <summary>
    ''' Is to initialize a new instance of PeriodCloseMxModule class
    ''' from values of a SqlReader.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        ' Reads the row the reader is currently on, so the caller advances it with Read first.
        _entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        _mxModuleID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "MxModuleID", Integer.MinValue)
        _currentOpenDay = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "CurrentOpenDay", _
            RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _status = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "Status", Integer.MinValue)

        ' A caller that loops over rows passes False to keep the reader open.
        If closeAfterRead Then
            reader.Close()
        End If

    End Sub

    ''' <summary>
    ''' Is to initialize a new instance of PeriodCloseMxModule class
    ''' from another PeriodCloseMxModule instance values.
    ''' </summary>
    Public Sub New(ByVal source As PeriodCloseMxModule)

        ' Copies through the Overridable setters, each of which also clears the empty cache.
        EntityID = source.EntityID
        MxModuleID = source.MxModuleID
        CurrentOpenDay = source.CurrentOpenDay
        Status = source.Status

    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Each setter stores the value and then clears _items so the next Items read sees it.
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

    Public Overridable Property CurrentOpenDay() As DateTime
        Get
            Return _currentOpenDay
        End Get
        Set(ByVal value As DateTime)
            _currentOpenDay = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Status() As Integer
        Get
            Return _status
        End Get
        Set(ByVal value As Integer)
            _status = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Dictionary of the properties of this business object
    ''' </summary>
    <XmlIgnore()>
    Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built once after each change and then returned as the same cached instance until a
            ' setter clears it.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("EntityID", _entityID)
                _items.Add("MxModuleID", _mxModuleID)
                _items.Add("CurrentOpenDay", _currentOpenDay)
                _items.Add("Status", _status)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Singleton property for an EMPTY instance of PeriodCloseMxModule class
    ''' </summary>
    Public Shared ReadOnly Property Empty As PeriodCloseMxModule
        Get
            ' Lazily created and shared; a property change on it is seen by every later caller.
            If _empty Is Nothing Then
                Dim emptyInstance As New PeriodCloseMxModule
                With emptyInstance
                    .EntityID = Long.MinValue
                    .MxModuleID = Integer.MinValue
                    .CurrentOpenDay = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    ' A Status of Integer.MinValue matches neither OpenCloseStatus member, while
                    ' New() leaves Status at 0, which equals Close.
                    .Status = Integer.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Reflection lookup by property name; GetProperty returns Nothing for a name that matches no
    ''' public property.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim result As New RENVATEC.Utilities.PropertyInfoCollection
        Dim this As Type = GetType(PeriodCloseMxModule)

        result.Add(this.GetProperty("EntityID"))
        result.Add(this.GetProperty("MxModuleID"))
        result.Add(this.GetProperty("CurrentOpenDay"))
        result.Add(this.GetProperty("Status"))

        Return result
    End Function

    ''' <summary>
    ''' Returns the same set as PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

#Region "PeriodCloseMxModule Enumerations"

    ''' <summary>
    ''' Enumeration of different close status.
    ''' </summary>
    Public Enum OpenCloseStatus As Short

        ''' <summary>
        ''' Close is 0, so a Status that was never assigned reads as Close.
        ''' </summary>
        <EnumDescription("Close")> _
        Close = 0
        <EnumDescription("Open")> _
        Open = 1

    End Enum

#End Region

End Class

#End Region

#Region "Business Logic"
#End Region
