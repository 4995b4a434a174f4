' Defines serializable entity classes for user events, labour pay allocation statuses and user
' logon attempt counts, plus typed collections that fill themselves from a data reader and can be
' passed on again through MxBusinessObjectDataReader. Each entity keeps its values in private
' fields. Each setter raises a change notification through EntityBase and discards a lazily built
' Items dictionary, so the next read of Items rebuilds it from the fields. Collections call Read
' themselves and hand each row to the entity's reader constructor with closeAfterRead False, then
' close the reader once in a Finally block. Pay allocation statuses are keyed by their ID and can
' be turned into read-only copies whose setters throw.
Imports System
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Data
Imports System.Linq
Imports System.Linq.Expressions
Imports System.Xml.Serialization

Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.DbCriterium
Imports RENVATEC.Utilities.PropertyInfoExtensions
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

Namespace Labour

#Region "UserEvent"

    ''' <summary>
    ''' Holds one event row: an ID, a user ID, a timestamp, a Short event code and a name string.
    ''' The same five names appear in the reader constructor, the dictionary constructor, Items and
    ''' PropertyInformation, so renaming one property means changing it in all four places.
    ''' </summary>
    <Serializable()> _
    Public Class UserEvent
        Inherits EntityBase


        ''' <summary>
        ''' Values start at 1. The EventEnum property stores a raw Short rather than this enum, so
        ''' the 0 used by the reader default and by Empty matches no member, and callers convert
        ''' with CType.
        ''' </summary>
        Public Enum EventTypeEnum As Short
            <EnumDescription("Inserted")> Inserted = 1
            <EnumDescription("Updated")> Updated = 2
            <EnumDescription("Terminated")> Terminated = 3
        End Enum

#Region "Properties"

        ''' <summary>
        ''' The backing fields are hidden from debugger variable windows; the public properties show
        ''' the same values.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _userEventID As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _userID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _eventDateTime As DateTime
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _eventEnum As Short
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _byUserFullName As String


        ''' <summary>
        ''' Every setter here follows one pattern: only when the value differs does it store it,
        ''' drop the cached Items dictionary and raise the change notification. Assigning the
        ''' current value again does nothing and fires no event.
        ''' </summary>
        Public Overridable Property UserEventID() As Integer
            Get
                Return _userEventID
            End Get
            Set(ByVal value As Integer)
                If _userEventID <> value Then
                    _userEventID = value
                    ' Clearing the cache is what keeps Items in step with the fields; a setter
                    ' that skipped this would leave Items returning the old value.
                    _items = Nothing
                    MyBase.OnPropertyChanged("UserEventID")
                End If
            End Set
        End Property
        Public Overridable Property UserID() As Long
            Get
                Return _userID
            End Get
            Set(ByVal value As Long)
                If _userID <> value Then
                    _userID = value
                    _items = Nothing
                    MyBase.OnPropertyChanged("UserID")
                End If
            End Set
        End Property
        Public Overridable Property EventDateTime() As DateTime
            Get
                Return _eventDateTime
            End Get
            Set(ByVal value As DateTime)
                If _eventDateTime <> value Then
                    _eventDateTime = value
                    _items = Nothing
                    MyBase.OnPropertyChanged("EventDateTime")
                End If
            End Set
        End Property
        Public Overridable Property EventEnum() As Short
            Get
                Return _eventEnum
            End Get
            Set(ByVal value As Short)
                If _eventEnum <> value Then
                    _eventEnum = value
                    _items = Nothing
                    MyBase.OnPropertyChanged("EventEnum")
                End If
            End Set
        End Property
        Public Overridable Property ByUserFullName() As String
            Get
                Return _byUserFullName
            End Get
            Set(ByVal value As String)
                ' Null-aware comparison so Equals is never called on Nothing. Old Nothing and new
                ' "A" passes the first test. Old "A" and new "B" passes the second, which is only
                ' reached once the first has failed, so _byUserFullName is then not Nothing. Old
                ' "A" and new Nothing passes the third. Old "A" and new "A" passes none, so no
                ' event is raised.
                If (_byUserFullName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _byUserFullName.Equals(value)) OrElse (value Is Nothing AndAlso _byUserFullName IsNot Nothing) Then
                    _byUserFullName = value
                    _items = Nothing
                    MyBase.OnPropertyChanged("ByUserFullName")
                End If
            End Set
        End Property

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Leaves every field at its type default, so EventDateTime is DateTime.MinValue here,
        ''' whereas Empty sets it to MxConstants.DATETIME_NULL.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Assigns the fields directly, so no change notification fires, and _items is still
        ''' Nothing and needs no clearing.
        ''' </summary>
        Public Sub New(ByVal userEventID As Integer, ByVal userID As Long, ByVal eventDateTime As DateTime, ByVal eventEnum As Short, ByVal byUserFullName As String)
            Me._userEventID = userEventID
            Me._userID = userID
            Me._eventDateTime = eventDateTime
            Me._eventEnum = eventEnum
            Me._byUserFullName = byUserFullName
        End Sub

        ''' <summary>
        ''' Closes the reader after taking a single row, so it only suits a reader whose one wanted
        ''' row is current; the collections below use the two-argument form instead.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads only the row the reader is already on and never calls Read, so the caller must
        ''' have called Read and got True. The default passed for each column is 0 for the numbers,
        ''' MxConstants.DATETIME_NULL for the time and Nothing for the name.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            _userEventID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "UserEventID", CType(0, Integer))
            _userID = DataHelper.TryGetValueFromReader(Of Long)(reader, "UserID", CType(0, Long))
            _eventDateTime = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "EventDateTime", MxConstants.DATETIME_NULL)
            _eventEnum = DataHelper.TryGetValueFromReader(Of Short)(reader, "EventEnum", CType(0, Short))
            _byUserFullName = DataHelper.TryGetValueFromReader(Of String)(reader, "ByUserFullName", CType(Nothing, String))

            ' Closing here ends the reader for the caller as well; list constructors pass False so
            ' their Read loop can go on to the next row.
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Same name-to-field mapping and the same defaults, taken from a dictionary keyed by the
        ''' property names; there is no reader to close.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _userEventID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "UserEventID", CType(0, Integer))
            _userID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "UserID", CType(0, Long))
            _eventDateTime = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "EventDateTime", MxConstants.DATETIME_NULL)
            _eventEnum = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "EventEnum", CType(0, Short))
            _byUserFullName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ByUserFullName", CType(Nothing, String))
        End Sub

#End Region


        ''' <summary>
        ''' Lazily built snapshot of the field values keyed by property name; Nothing means it must
        ''' be rebuilt on the next read.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' Built on the first read after construction or after any setter change. XmlIgnore keeps
        ''' it out of XML serialization. Value-type fields are boxed as they are added, so writing
        ''' into the returned dictionary does not change the entity, and the next effective setter
        ''' call discards the dictionary.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                If (_items Is Nothing) Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("UserEventID", _userEventID)
                    _items.Add("UserID", _userID)
                    _items.Add("EventDateTime", _eventDateTime)
                    _items.Add("EventEnum", _eventEnum)
                    _items.Add("ByUserFullName", _byUserFullName)
                End If

                Return _items
            End Get
        End Property


        ''' <summary>
        ''' One instance shared by every caller of Empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As [UserEvent]

        ''' <summary>
        ''' Created on first access and returned unchanged afterwards, so each later call gets the
        ''' same object, and a caller that changes a property on it changes it for every other user
        ''' of Empty. The values are assigned through the setters, so a change notification fires
        ''' for each value that differs from the field default.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As UserEvent
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New UserEvent()
                    With emptyInstance
                        .UserEventID = 0
                        .UserID = CType(0, Long)
                        .EventDateTime = MxConstants.DATETIME_NULL
                        .EventEnum = CType(0, Short)
                        .ByUserFullName = Nothing
                    End With
                    _empty = emptyInstance
                End If

                Return _empty
            End Get
        End Property
        ''' <summary>
        ''' Builds a new collection on each call by reflecting over the type. The order of the adds
        ''' fixes the order handed to MxBusinessObjectDataReader. GetProperty returns Nothing for a
        ''' name with no matching public property, so a property rename must also be made here.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim pic As New PropertyInfoCollection()
            With GetType(UserEvent)
                pic.Add(.GetProperty("UserEventID"))
                pic.Add(.GetProperty("UserID"))
                pic.Add(.GetProperty("EventDateTime"))
                pic.Add(.GetProperty("EventEnum"))
                pic.Add(.GetProperty("ByUserFullName"))
            End With
            Return pic
        End Function

        ''' <summary>
        ''' Returns exactly what PropertyInformation returns; CreateReader calls this one.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

    End Class

    ''' <summary>
    ''' A plain list with no key, so rows with the same UserEventID can sit side by side.
    ''' </summary>
    <Serializable()> _
    Public Class UserEventList
        Inherits List(Of UserEvent)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of UserEvent))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Each Read advances one row and that row becomes a new UserEvent. False stops the entity
        ''' from closing the reader mid-loop. The Finally block also runs when a row constructor
        ''' throws, so with closeAfterRead True the reader is closed on failure too. The IsClosed
        ''' check skips Close when the reader is already shut.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read()
                    MyBase.Add(New UserEvent(reader, False))
                End While
            Finally
                If reader.IsClosed = False Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        ''' <summary>
        ''' ToArray copies the references into an array, and the new list holds the same entity
        ''' objects typed as EntityBase, so changing one through either list changes the single
        ''' shared object.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(ToArray())
        End Function

        ''' <summary>
        ''' Wraps this list itself rather than a copy, together with the ordered property list.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of UserEvent)
            Return New MxBusinessObjectDataReader(Of UserEvent)(Me, UserEvent.ReaderPropertyInformation())
        End Function

    End Class
#End Region

#Region "LabourPayAllocationStatus"

    ''' <summary>
    ''' Uses MinValue rather than 0 as the default for missing numeric values, so a row lacking
    ''' LabourPayAllocationStatusId gets the key Long.MinValue.
    ''' </summary>
    <Serializable()> _
    Public Class LabourPayAllocationStatus
        Inherits EntityBase

#Region "Properties"

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _labourPayAllocationStatusId As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityId As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _payAllocationStatus As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _jobID As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _processTime As DateTime


        ''' <summary>
        ''' Overridable so that ReadOnlyLabourPayAllocationStatus can replace the setter with one
        ''' that throws; the base setter clears the cache and notifies like the ones in UserEvent.
        ''' </summary>
        Public Overridable Property LabourPayAllocationStatusId() As Long
            Get
                Return _labourPayAllocationStatusId
            End Get
            Set(ByVal value As Long)
                If _labourPayAllocationStatusId <> value Then
                    _labourPayAllocationStatusId = value
                    _items = Nothing
                    MyBase.OnPropertyChanged("LabourPayAllocationStatusId")
                End If
            End Set
        End Property
        Public Overridable Property EntityId() As Long
            Get
                Return _entityId
            End Get
            Set(ByVal value As Long)
                If _entityId <> value Then
                    _entityId = value
                    _items = Nothing
                    MyBase.OnPropertyChanged("EntityId")
                End If
            End Set
        End Property
        Public Overridable Property PayAllocationStatus() As Integer
            Get
                Return _payAllocationStatus
            End Get
            Set(ByVal value As Integer)
                If _payAllocationStatus <> value Then
                    _payAllocationStatus = value
                    _items = Nothing
                    MyBase.OnPropertyChanged("PayAllocationStatus")
                End If
            End Set
        End Property
        Public Overridable Property JobID() As Integer
            Get
                Return _jobID
            End Get
            Set(ByVal value As Integer)
                If _jobID <> value Then
                    _jobID = value
                    _items = Nothing
                    MyBase.OnPropertyChanged("JobID")
                End If
            End Set
        End Property
        Public Overridable Property ProcessTime() As DateTime
            Get
                Return _processTime
            End Get
            Set(ByVal value As DateTime)
                If _processTime <> value Then
                    _processTime = value
                    _items = Nothing
                    MyBase.OnPropertyChanged("ProcessTime")
                End If
            End Set
        End Property

#End Region

#Region "ToReadOnly"

        ''' <summary>
        ''' Returns a new read-only object holding the current values; later changes to this object
        ''' are not reflected in it.
        ''' </summary>
        Public Function ToReadOnly() As ReadOnlyLabourPayAllocationStatus
            Return New ReadOnlyLabourPayAllocationStatus(Me)
        End Function

#End Region

#Region "Constructors"

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Assigns the fields directly, with no change notification and no cache to clear.
        ''' </summary>
        Public Sub New(ByVal labourPayAllocationStatusId As Long, ByVal entityId As Long, ByVal payAllocationStatus As Integer, ByVal jobID As Integer, ByVal processTime As DateTime)
            Me._labourPayAllocationStatusId = labourPayAllocationStatusId
            Me._entityId = entityId
            Me._payAllocationStatus = payAllocationStatus
            Me._jobID = jobID
            Me._processTime = processTime
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads the current row only, like UserEvent. Two rows that both lack the ID column would
        ''' both get Long.MinValue and collide in the keyed collection below.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            _labourPayAllocationStatusId = DataHelper.TryGetValueFromReader(Of Long)(reader, "LabourPayAllocationStatusId", CType(Long.MinValue, Long))
            _entityId = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityId", CType(Long.MinValue, Long))
            _payAllocationStatus = DataHelper.TryGetValueFromReader(Of Integer)(reader, "PayAllocationStatus", CType(Integer.MinValue, Integer))
            _jobID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "JobID", CType(Integer.MinValue, Integer))
            _processTime = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "ProcessTime", MxConstants.DATETIME_NULL)

            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        Public Sub New(ByVal dictionary As IDictionary)
            _labourPayAllocationStatusId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "LabourPayAllocationStatusId", CType(Long.MinValue, Long))
            _entityId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityId", CType(Long.MinValue, Long))
            _payAllocationStatus = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PayAllocationStatus", CType(Integer.MinValue, Integer))
            _jobID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "JobID", CType(Integer.MinValue, Integer))
            _processTime = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "ProcessTime", MxConstants.DATETIME_NULL)
        End Sub

        ''' <summary>
        ''' Goes through the Overridable setters, raising a notification on the new object for each
        ''' value that differs from the field default. Because those calls dispatch virtually, a
        ''' read-only subclass calling this constructor would reach its own throwing setters, which
        ''' is why ReadOnlyLabourPayAllocationStatus does not use it.
        ''' </summary>
        Public Sub New(ByVal source As LabourPayAllocationStatus)
            Me.LabourPayAllocationStatusId = source.LabourPayAllocationStatusId
            Me.EntityId = source.EntityId
            Me.PayAllocationStatus = source.PayAllocationStatus
            Me.JobID = source.JobID
            Me.ProcessTime = source.ProcessTime
        End Sub

#End Region

        Private _items As Dictionary(Of String, Object)

        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                If (_items Is Nothing) Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("LabourPayAllocationStatusId", _labourPayAllocationStatusId)
                    _items.Add("EntityId", _entityId)
                    _items.Add("PayAllocationStatus", _payAllocationStatus)
                    _items.Add("JobID", _jobID)
                    _items.Add("ProcessTime", _processTime)
                End If

                Return _items
            End Get
        End Property


        ''' <summary>
        ''' One instance shared by every caller of Empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As [LabourPayAllocationStatus]

        ''' <summary>
        ''' Lazily created once and shared, with the same MinValue and MxConstants.DATETIME_NULL
        ''' values that the reader constructor uses for missing columns.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As LabourPayAllocationStatus
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New LabourPayAllocationStatus()
                    With emptyInstance
                        .LabourPayAllocationStatusId = CType(Long.MinValue, Long)
                        .EntityId = CType(Long.MinValue, Long)
                        .PayAllocationStatus = CType(Integer.MinValue, Integer)
                        .JobID = CType(Integer.MinValue, Integer)
                        .ProcessTime = MxConstants.DATETIME_NULL
                    End With
                    _empty = emptyInstance
                End If

                Return _empty
            End Get
        End Property
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim pic As New PropertyInfoCollection()
            With GetType(LabourPayAllocationStatus)
                pic.Add(.GetProperty("LabourPayAllocationStatusId"))
                pic.Add(.GetProperty("EntityId"))
                pic.Add(.GetProperty("PayAllocationStatus"))
                pic.Add(.GetProperty("JobID"))
                pic.Add(.GetProperty("ProcessTime"))
            End With
            Return pic
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

        ''' <summary>
        ''' The ID is the collection key. KeyedCollection records the key when an item is added, so
        ''' changing the ID of an item already in a collection leaves lookups under the old key.
        ''' </summary>
        Public ReadOnly Property Key() As Long
            Get
                Return LabourPayAllocationStatusId
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Keyed by Key, so Add throws ArgumentException when an item with the same ID is already
    ''' present.
    ''' </summary>
    <Serializable()> _
    Public Class LabourPayAllocationStatusCollection
        Inherits KeyedCollection(Of Long, LabourPayAllocationStatus)

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' KeyedCollection calls this on each add or replace to get the lookup key.
        ''' </summary>
        Protected Overrides Function GetKeyForItem(ByVal item As LabourPayAllocationStatus) As Long
            Return item.Key
        End Function

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' A second row with an ID already read makes Add throw; the Finally block still closes the
        ''' reader when asked to.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read()
                    MyBase.Add(New LabourPayAllocationStatus(reader, False))
                End While
            Finally
                If reader.IsClosed = False Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        Public Function CreateReader() As MxBusinessObjectDataReader(Of LabourPayAllocationStatus)
            Return New MxBusinessObjectDataReader(Of LabourPayAllocationStatus)(Me, LabourPayAllocationStatus.ReaderPropertyInformation())
        End Function

        ''' <summary>
        ''' Skips any item whose key is already present, keeping the first one. For example, with ID
        ''' 5 already held and a range of IDs 5, 7 and 7, only the first 7 is added. The second 7 is
        ''' skipped because the first was added before it was checked.
        ''' </summary>
        Public Sub AddRange(ByVal rangeToAdd As Global.System.Collections.Generic.IList(Of LabourPayAllocationStatus))
            For Each item As LabourPayAllocationStatus In rangeToAdd
                If Me.Contains(item.Key) = False Then
                    Me.Add(item)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Reports through the ByRef argument instead of a return value and never throws for a
        ''' missing key; the fallback is Nothing unless defaultValue is given.
        ''' </summary>
        Public Sub TryGetValue(ByVal key As Long, ByRef value As LabourPayAllocationStatus, Optional ByVal defaultValue As LabourPayAllocationStatus = Nothing)
            If Contains(key) Then
                value = Me(key)
            Else
                value = defaultValue
            End If
        End Sub

        ''' <summary>
        ''' SetItem replaces the item at that position and updates the key lookup for the new item's
        ''' key; an index outside the list throws ArgumentOutOfRangeException.
        ''' </summary>
        Public Sub ChangeItem(ByVal index As Integer, ByVal item As LabourPayAllocationStatus)
            SetItem(index, item)
        End Sub

        ''' <summary>
        ''' IndexOf compares with Equals over the underlying list. An item not in the collection
        ''' gives -1, and SetItem then throws ArgumentOutOfRangeException.
        ''' </summary>
        Public Sub ChangeItem(ByVal item As LabourPayAllocationStatus)
            Dim index As Integer = Items.IndexOf(item)
            SetItem(index, item)
        End Sub

        ''' <summary>
        ''' Builds one read-only copy per item, in collection order, then wraps the list.
        ''' </summary>
        Public Function ToReadOnly() As ReadOnlyLabourPayAllocationStatusCollection
            Dim readOnlyList As New List(Of ReadOnlyLabourPayAllocationStatus)

            For Each item As LabourPayAllocationStatus In Me
                readOnlyList.Add(item.ToReadOnly())
            Next

            Return New ReadOnlyLabourPayAllocationStatusCollection(readOnlyList)
        End Function

        ''' <summary>
        ''' Each item is rebuilt through the copy constructor, so edits to the copy do not reach the
        ''' originals. Keys carry over unchanged, and since they were unique in the source no Add
        ''' here can collide.
        ''' </summary>
        Public Function Copy() As LabourPayAllocationStatusCollection
            Dim result As New LabourPayAllocationStatusCollection()
            For Each item As LabourPayAllocationStatus In Me
                result.Add(New LabourPayAllocationStatus(item))
            Next
            Return result
        End Function

    End Class

    ''' <summary>
    ''' Sealed, so no further subclass can restore the setters.
    ''' </summary>
    <Serializable()> _
    Public NotInheritable Class ReadOnlyLabourPayAllocationStatus
        Inherits LabourPayAllocationStatus

        ''' <summary>
        ''' MyBase.New() followed by MyBase setter calls reaches the base implementations
        ''' non-virtually, bypassing the throwing overrides below. Using Me.X or the base copy
        ''' constructor would dispatch to those overrides and throw during construction.
        ''' </summary>
        Public Sub New(ByVal source As LabourPayAllocationStatus)
            MyBase.New()
            MyBase.LabourPayAllocationStatusId = source.LabourPayAllocationStatusId
            MyBase.EntityId = source.EntityId
            MyBase.PayAllocationStatus = source.PayAllocationStatus
            MyBase.JobID = source.JobID
            MyBase.ProcessTime = source.ProcessTime
        End Sub

        ''' <summary>
        ''' Getters pass straight through; each setter here throws InvalidOperationException, so any
        ''' code that assigns to an instance, for example through a copy constructor, fails.
        ''' </summary>
        Public Overrides Property LabourPayAllocationStatusId() As Long
            Get
                Return MyBase.LabourPayAllocationStatusId
            End Get
            Set(ByVal value As Long)
                Throw New InvalidOperationException("Object is readonly.")
            End Set
        End Property
        Public Overrides Property EntityId() As Long
            Get
                Return MyBase.EntityId
            End Get
            Set(ByVal value As Long)
                Throw New InvalidOperationException("Object is readonly.")
            End Set
        End Property
        Public Overrides Property PayAllocationStatus() As Integer
            Get
                Return MyBase.PayAllocationStatus
            End Get
            Set(ByVal value As Integer)
                Throw New InvalidOperationException("Object is readonly.")
            End Set
        End Property
        Public Overrides Property JobID() As Integer
            Get
                Return MyBase.JobID
            End Get
            Set(ByVal value As Integer)
                Throw New InvalidOperationException("Object is readonly.")
            End Set
        End Property
        Public Overrides Property ProcessTime() As DateTime
            Get
                Return MyBase.ProcessTime
            End Get
            Set(ByVal value As DateTime)
                Throw New InvalidOperationException("Object is readonly.")
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Wraps the list it is given without copying it, so changes made later to that list show
    ''' through; the wrapper itself offers no add or remove.
    ''' </summary>
    Public NotInheritable Class ReadOnlyLabourPayAllocationStatusCollection
        Inherits ReadOnlyCollection(Of ReadOnlyLabourPayAllocationStatus)

        Public Sub New(ByVal collection As Global.System.Collections.Generic.IList(Of ReadOnlyLabourPayAllocationStatus))
            MyBase.New(collection)
        End Sub

        ''' <summary>
        ''' Passes the wrapped list and the base type's property list; reading those properties on a
        ''' read-only item reaches the overriding getters, which return the base values.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of ReadOnlyLabourPayAllocationStatus)
            Return New MxBusinessObjectDataReader(Of ReadOnlyLabourPayAllocationStatus)(Me.Items, LabourPayAllocationStatus.PropertyInformation())
        End Function

    End Class
#End Region

#Region "UserLogonAttempts"

    ''' <summary>
    ''' Two fields with no ID, so there is no key and no keyed collection for this type.
    ''' </summary>
    <Serializable()> _
    Public Class UserLogonAttempts
        Inherits EntityBase

#Region "Properties"

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _failedLogonAttempts As Byte
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _logonDisabled As Boolean


        ''' <summary>
        ''' Stored as a Byte, so the count ranges from 0 to 255.
        ''' </summary>
        Public Overridable Property FailedLogonAttempts() As Byte
            Get
                Return _failedLogonAttempts
            End Get
            Set(ByVal value As Byte)
                If _failedLogonAttempts <> value Then
                    _failedLogonAttempts = value
                    _items = Nothing
                    MyBase.OnPropertyChanged("FailedLogonAttempts")
                End If
            End Set
        End Property
        Public Overridable Property LogonDisabled() As Boolean
            Get
                Return _logonDisabled
            End Get
            Set(ByVal value As Boolean)
                If _logonDisabled <> value Then
                    _logonDisabled = value
                    _items = Nothing
                    MyBase.OnPropertyChanged("LogonDisabled")
                End If
            End Set
        End Property

#End Region

#Region "Constructors"

        Public Sub New()
        End Sub

        Public Sub New(ByVal failedLogonAttempts As Byte, ByVal logonDisabled As Boolean)
            Me._failedLogonAttempts = failedLogonAttempts
            Me._logonDisabled = logonDisabled
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads the current row only; a missing column gives 0 or False.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            _failedLogonAttempts = DataHelper.TryGetValueFromReader(Of Byte)(reader, "FailedLogonAttempts", CType(0, Byte))
            _logonDisabled = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "LogonDisabled", False)

            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        Public Sub New(ByVal dictionary As IDictionary)
            _failedLogonAttempts = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "FailedLogonAttempts", CType(0, Byte))
            _logonDisabled = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "LogonDisabled", False)
        End Sub

        ''' <summary>
        ''' Copies through the setters, raising a notification on the new object for each value that
        ''' differs from the field default.
        ''' </summary>
        Public Sub New(ByVal source As UserLogonAttempts)
            Me.FailedLogonAttempts = source.FailedLogonAttempts
            Me.LogonDisabled = source.LogonDisabled
        End Sub

#End Region

        Private _items As Dictionary(Of String, Object)

        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                If (_items Is Nothing) Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("FailedLogonAttempts", _failedLogonAttempts)
                    _items.Add("LogonDisabled", _logonDisabled)
                End If

                Return _items
            End Get
        End Property


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As [UserLogonAttempts]

        ''' <summary>
        ''' Lazily created once and shared, so a change made to it is seen by every caller.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As UserLogonAttempts
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New UserLogonAttempts()
                    With emptyInstance
                        .FailedLogonAttempts = CType(0, Byte)
                        .LogonDisabled = CType(False, Boolean)
                    End With
                    _empty = emptyInstance
                End If

                Return _empty
            End Get
        End Property
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim pic As New PropertyInfoCollection()
            With GetType(UserLogonAttempts)
                pic.Add(.GetProperty("FailedLogonAttempts"))
                pic.Add(.GetProperty("LogonDisabled"))
            End With
            Return pic
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function


    End Class

    ''' <summary>
    ''' A plain list with no key, used for a reader's rows of this two-field type.
    ''' </summary>
    <Serializable()> _
    Public Class UserLogonAttemptsList
        Inherits List(Of UserLogonAttempts)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of UserLogonAttempts))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Same Read loop and Finally close as UserEventList.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read()
                    MyBase.Add(New UserLogonAttempts(reader, False))
                End While
            Finally
                If reader.IsClosed = False Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(ToArray())
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of UserLogonAttempts)
            Return New MxBusinessObjectDataReader(Of UserLogonAttempts)(Me, UserLogonAttempts.ReaderPropertyInformation())
        End Function

        ''' <summary>
        ''' Builds new objects through the copy constructor, so the copy and the original do not
        ''' share items.
        ''' </summary>
        Public Function Copy() As UserLogonAttemptsList
            Dim result As New UserLogonAttemptsList()
            For Each item As UserLogonAttempts In Me
                result.Add(New UserLogonAttempts(item))
            Next
            Return result
        End Function

    End Class
#End Region


    ''' <summary>
    ''' Keyed by AbsenceReason.Key, so adding a second item with the same key throws
    ''' ArgumentException.
    ''' </summary>
    <Serializable()> _
    Public Class AbsenceReasonCollection
        Inherits KeyedCollection(Of Integer, AbsenceReason)

        ''' <summary>
        ''' Returns a new collection holding the same item objects, not copies, in their original
        ''' order; it is empty when nothing matches. Adds cannot collide because the source keys are
        ''' already unique.
        ''' </summary>
        Public Function FindByPaid(ByVal isPaid As Boolean) As AbsenceReasonCollection
            Dim result As New AbsenceReasonCollection()
            For Each item As AbsenceReason In Items
                If item.IsPaid = isPaid Then result.Add(item)
            Next
            Return result
        End Function

#Region "Public Constructors and Methods"

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides Function GetKeyForItem(ByVal item As AbsenceReason) As Integer
            Return item.Key
        End Function

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Same Read loop and Finally close as the other collections; a row whose key repeats an
        ''' earlier row makes Add throw.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read()
                    MyBase.Add(New AbsenceReason(reader, False))
                End While
            Finally
                If reader.IsClosed = False Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        Public Function CreateReader() As MxBusinessObjectDataReader(Of AbsenceReason)
            Return New MxBusinessObjectDataReader(Of AbsenceReason)(Me, AbsenceReason.ReaderPropertyInformation())
        End Function

        ''' <summary>
        ''' Skips items whose key is already present, keeping the first, exactly as in
        ''' LabourPayAllocationStatusCollection.AddRange.
        ''' </summary>
        Public Sub AddRange(ByVal rangeToAdd As Global.System.Collections.Generic.IList(Of AbsenceReason))
            For Each item As AbsenceReason In rangeToAdd
                If Not Me.Contains(item.Key) Then
                    Me.Add(item)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Reports through the ByRef argument and never throws for a missing key.
        ''' </summary>
        Public Sub TryGetValue(ByVal key As Integer, ByRef value As AbsenceReason, Optional ByVal defaultValue As AbsenceReason = Nothing)
            If Me.Contains(key) Then
                value = Me(key)
            Else
                value = defaultValue
            End If
        End Sub

        Public Sub ChangeItem(ByVal index As Integer, ByVal item As AbsenceReason)
            Me.SetItem(index, item)
        End Sub

        ''' <summary>
        ''' An item not found by IndexOf gives -1, and SetItem then throws
        ''' ArgumentOutOfRangeException.
        ''' </summary>
        Public Sub ChangeItem(ByVal item As AbsenceReason)
            Dim index As Integer = Me.Items.IndexOf(item)
            Me.SetItem(index, item)
        End Sub

        ''' <summary>
        ''' Rebuilds each item through the AbsenceReason constructor that takes a source item; keys
        ''' carry over unchanged, so no Add here collides.
        ''' </summary>
        Public Function Copy() As AbsenceReasonCollection
            Dim result As New AbsenceReasonCollection()
            For Each item As AbsenceReason In Me
                result.Add(New AbsenceReason(item))
            Next
            Return result
        End Function


#End Region

    End Class


End Namespace
