' Serializable business object holding a session's status, offline-until time, session key,
' version, entity id and message-queue values, built from a data reader, a dictionary, explicit
' arguments or the shared Empty instance. Every property setter clears the cached _items
' dictionary, so the Items override rebuilds it from the current fields on its next read.
' Constructors write the backing fields directly, which leaves the cache unbuilt because _items
' starts as Nothing. PropertyInformation exposes the same seven properties through reflection, in
' the same order as the Items keys.
Option Explicit On 

Imports System.Reflection
Imports RENVATEC.Utilities
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Xml.Serialization

<Serializable()>
Public Class LeaseStatus
    Inherits MxBusinessObject

#Region " Enumerations "

    ''' <summary>
    ''' Values are explicit, so stored integers map to members by number; 0 (Online) is also what an
    ''' unset field holds and the default the loaders pass.
    ''' </summary>
    Public Enum SessionStatus As Int32

        Online = 0
        Offline = 1
        OfflineUntil = 2
        AwaitingActivation = 3

    End Enum

#End Region

#Region " Properties "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _status As SessionStatus
    Public Overridable Property Status() As SessionStatus
        Get
            Return _status
        End Get
        Set(ByVal value As SessionStatus)
            _status = value
            ' Clearing the cache in every setter is what keeps Items in step with the fields; a
            ' new property needs the same line and a matching Items entry.
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _offLineUntil As Date
    Public Overridable Property OffLineUntil() As Date
        Get
            Return _offLineUntil
        End Get
        Set(ByVal value As Date)
            _offLineUntil = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _sessionKey As String
    Public Overridable Property SessionKey() As String
        Get
            Return _sessionKey
        End Get
        Set(ByVal value As String)
            _sessionKey = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _version As String
    Public Overridable Property Version() As String
        Get
            Return _version
        End Get
        Set(ByVal value As String)
            _version = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _entityId As Int32
    Public Overridable Property EntityId() As Int32
        Get
            Return _entityId
        End Get
        Set(ByVal value As Int32)
            _entityId = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _messageWaiting As Boolean = False
    Public Overridable Property MessageWaiting() As Boolean
        Get
            Return _messageWaiting
        End Get
        Set(ByVal value As Boolean)
            _messageWaiting = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _messageQueueNumber As Int32
    Public Overridable Property MessageQueueNumber() As Int32
        Get
            Return _messageQueueNumber
        End Get
        Set(ByVal value As Int32)
            _messageQueueNumber = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' The parameterless constructor, declared because another constructor has been defined.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' A constructor used to create an Lease and set all instance variables.
    ''' </summary>
    Public Sub New(ByVal status As Brinofen.BusinessObjects.LeaseStatus.SessionStatus, ByVal offLineUntil As Date, ByVal sessionKey As String, ByVal version As String, ByVal entityId As Int32, ByVal messageWaiting As Boolean, ByVal messageQueueNumber As Int32)
        _status = status
                _offLineUntil = offLineUntil
                _sessionKey = sessionKey
                _version = version
                _entityId = entityId
                _messageWaiting = messageWaiting
                _messageQueueNumber = messageQueueNumber
    End Sub

    ''' <summary>
    ''' Creates an instance of an Lease from an IDataReader.
    ''' </summary>
    ''' <param name="reader">The IDataReader to use to create this Lease.</param>
    ''' <param name="closeAfterRead">A boolean value indicating whether to close the reader after reading a record.</param>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
' Each column is looked up by name with a default argument of the field's type; strings get
' Nothing here, while the dictionary constructor and Empty use String.Empty, so an object loaded
' from a reader may hold Nothing where another holds an empty string.
_status = MxDataUtility.TryGetValueFromReader(reader, "Status", Brinofen.BusinessObjects.LeaseStatus.SessionStatus.Online)
                _offLineUntil = MxDataUtility.TryGetValueFromReader(reader, "OffLineUntil", MxConstants.DATETIME_NULL)
                _sessionKey = MxDataUtility.TryGetValueFromReader(reader, "SessionKey", CType(Nothing, String))
                _version = MxDataUtility.TryGetValueFromReader(reader, "Version", CType(Nothing, String))
                _entityId = MxDataUtility.TryGetValueFromReader(reader, "EntityId", Int32.MinValue)
                _messageWaiting = MxDataUtility.TryGetValueFromReader(reader, "MessageWaiting", False)
                _messageQueueNumber = MxDataUtility.TryGetValueFromReader(reader, "MessageQueueNumber", Int32.MinValue)
        'Close the DataReader if required.
        If closeAfterRead = True Then
            ' With closeAfterRead left at its default of True the reader is closed after one
            ' record, so callers looping over rows must pass False and close it themselves.
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Creates an instance of an Lease from an IDictionary.
    ''' </summary>
    ''' <param name="dictionary">The IDictionary to use to create this Lease.</param>
    Public Sub New(ByVal dictionary As IDictionary)
' Looks up the same key strings that Items writes, with string defaults matching Empty rather than
' the reader constructor.
_status = MxDataUtility.TryGetValueFromDictionary(dictionary, "Status", Brinofen.BusinessObjects.LeaseStatus.SessionStatus.Online)
                _offLineUntil = MxDataUtility.TryGetValueFromDictionary(dictionary, "OffLineUntil", MxConstants.DATETIME_NULL)
                _sessionKey = MxDataUtility.TryGetValueFromDictionary(dictionary, "SessionKey", String.Empty)
                _version = MxDataUtility.TryGetValueFromDictionary(dictionary, "Version", String.Empty)
                _entityId = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityId", Int32.MinValue)
                _messageWaiting = MxDataUtility.TryGetValueFromDictionary(dictionary, "MessageWaiting", False)
                _messageQueueNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "MessageQueueNumber", Int32.MinValue)
    End Sub

#End Region

#Region " Method Overrides "

    Private _items As Dictionary(Of String, Object)

    <XmlIgnore()>
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built lazily on the first read after construction or after any setter; later reads
            ' return the same dictionary object until a setter clears it, so a caller holding that
            ' reference keeps the old values after a change.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Status goes in as the boxed SessionStatus enum value, not as a plain integer.
                _items.Add("Status", _status)
                _items.Add("OffLineUntil", _offLineUntil)
                _items.Add("SessionKey", _sessionKey)
                _items.Add("Version", _version)
                _items.Add("EntityId", _entityId)
                _items.Add("MessageWaiting", _messageWaiting)
                _items.Add("MessageQueueNumber", _messageQueueNumber)

            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Shared "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private Shared _empty As LeaseStatus

    ''' <summary>
    ''' Returns a Lease with all empty values.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As LeaseStatus
        Get
            ' Created once and cached in the shared field, so every caller gets the same instance,
            ' and assigning a property on it changes Empty for all later callers.
            If _empty Is Nothing Then
                Dim emptyInstance As New LeaseStatus()

                With emptyInstance
                        ' Going through the setters here, unlike in the constructors, also clears
                        ' _items, though it is still Nothing at this point.
                        .Status = Brinofen.BusinessObjects.LeaseStatus.SessionStatus.Online
                        .OffLineUntil = MxConstants.DATETIME_NULL
                        .SessionKey = String.Empty
                        .Version = String.Empty
                        ' Int32.MinValue matches the defaults the loaders pass for EntityId and
                        ' MessageQueueNumber.
                        .EntityId = Int32.MinValue
                        .MessageWaiting = False
                        .MessageQueueNumber = Int32.MinValue
                    End With
                    _empty = emptyInstance


            End If

            Return _empty

        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on every call by looking up each property by its name string;
    ''' Type.GetProperty returns Nothing for a name that no longer exists, so renaming a property
    ''' without updating its string here yields a Nothing entry.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim _propertyInfoCollection = New PropertyInfoCollection
        Dim _Type As System.Type = GetType(LeaseStatus)

        _propertyInfoCollection.Add(_Type.GetProperty("Status"))
        _propertyInfoCollection.Add(_Type.GetProperty("OffLineUntil"))
        _propertyInfoCollection.Add(_Type.GetProperty("SessionKey"))
        _propertyInfoCollection.Add(_Type.GetProperty("Version"))
        _propertyInfoCollection.Add(_Type.GetProperty("EntityId"))
        _propertyInfoCollection.Add(_Type.GetProperty("MessageWaiting"))
        _propertyInfoCollection.Add(_Type.GetProperty("MessageQueueNumber"))

        Return _propertyInfoCollection


    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

        ' Returns the same seven properties, since the reader constructor loads exactly the
        ' columns PropertyInformation lists.
        Return PropertyInformation()


    End Function

#End Region

End Class
