' Holds one task-to-zone record (task ID, zone ID, zone, zone type) and a list type that holds
' many of them. A record can be built from a data reader row, a dictionary, explicit values or
' another record. Its values are exposed through an Items dictionary that is built on demand and
' discarded by every property setter, so the next read rebuilds it. The list loads itself from a
' reader row by row, copies itself record by record, and can be turned back into a reader using
' the property order from PropertyInformation. Long.MinValue and Integer.MinValue mark unset IDs,
' as in the shared Empty instance.
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

<Serializable()> _
Public Class WorkflowTasksZones : Inherits MxBusinessObject
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taskID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _zoneID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _zone As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _zoneType As String
    ''' <summary>
    ''' Cache behind Items; Nothing means it must be rebuilt from the current field values.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    Public Overridable Property TaskID As Long
        Get
            Return _taskID
        End Get
        Set(ByVal value As Long)
            _taskID = value
            ' Clearing the cache keeps Items in step with the fields, and every setter below does
            ' the same: after ZoneID = 5, the next Items read rebuilds with ZoneID mapped to 5
            ' instead of returning the stale value.
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ZoneID As Integer
        Get
            Return _zoneID
        End Get
        Set(ByVal value As Integer)
            _zoneID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Zone As String
        Get
            Return _zone
        End Get
        Set(ByVal value As String)
            _zone = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ZoneType As String
        Get
            Return _zoneType
        End Get
        Set(ByVal value As String)
            _zoneType = value
            _items = Nothing
        End Set
    End Property

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Sets the fields directly and skips the setters, which is fine because _items is still
    ''' Nothing on a new object.
    ''' </summary>
    Public Sub New(ByVal taskID As Long, ByVal zoneID As Integer, ByVal zone As String, ByVal zoneType As String)
        Me._taskID = taskID
        Me._zoneID = zoneID
        Me._zone = zone
        Me._zoneType = zoneType
    End Sub

    ''' <summary>
    ''' Reads only the reader's current row. closeAfterRead defaults to True, so callers reading
    ''' several rows must pass False, as WorkflowTasksZonesList does.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Me._taskID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "TaskID", Long.MinValue)
        Me._zoneID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "ZoneID", Integer.MinValue)
        ' The fallback passed for Zone and ZoneType is Nothing here, whereas the dictionary
        ' constructor passes String.Empty, so the same missing key can give different values
        ' depending on the source.
        Me._zone = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Zone", Nothing)
        Me._zoneType = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "ZoneType", Nothing)
        If closeAfterRead Then reader.Close()
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        Me._taskID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "TaskID", Long.MinValue)
        Me._zoneID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ZoneID", Integer.MinValue)
        Me._zone = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Zone", String.Empty)
        Me._zoneType = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ZoneType", String.Empty)
    End Sub

    ''' <summary>
    ''' Copy constructor used by WorkflowTasksZonesList.Copy; it goes through the property setters,
    ''' each of which resets the cache.
    ''' </summary>
    Public Sub New(ByVal source As Brinofen.BusinessObjects.WorkflowTasksZones)
        Me.TaskID = source.TaskID
        Me.ZoneID = source.ZoneID
        Me.Zone = source.Zone
        Me.ZoneType = source.ZoneType
    End Sub

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
        Get
            ' Built on first access, with keys matching the property names; the same dictionary
            ' object is returned until a setter clears it.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("TaskID", Me._taskID)
                _items.Add("ZoneID", Me._zoneID)
                _items.Add("Zone", Me._zone)
                _items.Add("ZoneType", Me._zoneType)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As WorkflowTasksZones
    ''' <summary>
    ''' Created once on first access and then returned to every caller, so all callers share one
    ''' instance.
    ''' </summary>
    Public Shared ReadOnly Property Empty As WorkflowTasksZones
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New WorkflowTasksZones()
                With emptyInstance
                    .TaskID = Long.MinValue
                    .ZoneID = Integer.MinValue
                    .Zone = String.Empty
                    .ZoneType = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property


    ''' <summary>
    ''' Lists the four properties in a fixed order: TaskID, ZoneID, Zone, ZoneType. CreateReader
    ''' uses this order, through ReaderPropertyInformation, to lay out its fields.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim info As New PropertyInfoCollection()
        Dim objectType As Type = GetType(Brinofen.BusinessObjects.WorkflowTasksZones)
        info.Add(objectType.GetProperty("TaskID"))
        info.Add(objectType.GetProperty("ZoneID"))
        info.Add(objectType.GetProperty("Zone"))
        info.Add(objectType.GetProperty("ZoneType"))
        Return info
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class

<Serializable()> _
Public Class WorkflowTasksZonesList : Inherits List(Of WorkflowTasksZones)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Each row is built with closeAfterRead False so the loop can keep reading. The Finally block
    ''' closes the reader once, only if it is still open and closeAfterRead is True, and this also
    ''' happens when building a row throws.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            While reader.Read()
                MyBase.Add(New WorkflowTasksZones(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Copies the current items into a new list of the base type. The records themselves are
        ' shared, but adding or removing items later in either list does not affect the other.
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of WorkflowTasksZones)
        Return New MxBusinessObjectDataReader(Of WorkflowTasksZones)(Me, WorkflowTasksZones.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Each record is rebuilt through the copy constructor, so setting a property on a copied
    ''' record leaves the original unchanged.
    ''' </summary>
    Public Function Copy() As Brinofen.BusinessObjects.WorkflowTasksZonesList
        Dim l As New WorkflowTasksZonesList()
        For Each item As WorkflowTasksZones In Me
            l.Add(New WorkflowTasksZones(item))
        Next
        Return l
    End Function

End Class
