' Carries the details of a manager's override of a time punch error: the punch type, error type
' and message, the punch id, the manager and user ids and the punch time, and can write itself out
' as XML bytes. Each setter raises a change notification only on a real change, Items exposes the
' fields as a lazily built dictionary, and the dictionary constructor reads back the same keys.
' Unlike SimpleTimePunch, every setter here clears the Items cache before comparing, even when the
' value is unchanged.
Imports System
Imports System.Collections

Imports RENVATEC.Utilities
Imports Brinofen.Common.Serialization
Imports Brinofen.Common.Domain

Namespace Labour

<Serializable()> _
Public Class TimePunchOverrideResult
    Inherits EntityBase

    ''' <summary>
    ''' Serialises this instance to XML through SerializationHelper and returns the resulting bytes;
    ''' Items is excluded from the XML by its XmlIgnore attribute.
    ''' </summary>
    Public Function Serialise() As Byte()
        Return SerializationHelper.XmlSerialise(Of TimePunchOverrideResult)(Me).ToArray
    End Function


#Region " Public 'Direct' Business Properties "

    Public Overridable Property [Type]() As SimpleTimePunchType
        Get
            Return _type
        End Get
        Set(ByVal Value As SimpleTimePunchType)

            ' Clearing the cache first means even an unchanged assignment forces the next Items
            ' read to rebuild, though no change event is raised.
            _items = Nothing
            If (_type <> Value) Then
                _type = Value
                OnPropertyChanged("Type")
            End If

        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _type As SimpleTimePunchType

    Public Overridable Property ErrorType() As TimePunchOverrideErrorType
        Get
            Return _errorType
        End Get
        Set(ByVal Value As TimePunchOverrideErrorType)

            _items = Nothing
            If (_errorType <> Value) Then
                _errorType = Value
                OnPropertyChanged("ErrorType")
            End If

        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _errorType As TimePunchOverrideErrorType

    Public Overridable Property ErrorMessage() As String
        Get
            Return _errorMessage
        End Get
        Set(ByVal Value As String)

            _items = Nothing
            ' VB string comparison treats Nothing and String.Empty as equal, so switching between
            ' them raises no change event and the field keeps its old value.
            If (_errorMessage <> Value) Then
                _errorMessage = Value
                OnPropertyChanged("ErrorMessage")
            End If

        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _errorMessage As String

    Public Overridable Property EntityId() As Long
        Get
            Return _entityId
        End Get
        Set(ByVal Value As Long)

            _items = Nothing
            If (_entityId <> Value) Then
                _entityId = Value
                OnPropertyChanged("EntityId")
            End If

        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityId As Long

    Public Overridable Property ManagerId() As Long
        Get
            Return _managerId
        End Get
        Set(ByVal Value As Long)

            _items = Nothing
            If (_managerId <> Value) Then
                _managerId = Value
                OnPropertyChanged("ManagerId")
            End If

        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _managerId As Long

    Public Overridable Property UserId() As Long
        Get
            Return _userId
        End Get
        Set(ByVal Value As Long)

            _items = Nothing
            If (_userId <> Value) Then
                _userId = Value
                OnPropertyChanged("UserId")
            End If

        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _userId As Long

    Public Overridable Property Time() As DateTime
        Get
            Return _time
        End Get
        Set(ByVal Value As DateTime)

            _items = Nothing
            If (_time <> Value) Then
                _time = Value
                OnPropertyChanged("Time")
            End If

        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _time As DateTime


    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on first read from the current fields and reused until any setter clears it;
            ' the keys match the ones the dictionary constructor reads, so New
            ' TimePunchOverrideResult(result.Items) copies all seven values.
            If (_items Is Nothing) Then

                _items = New Dictionary(Of String, Object)

                _items.Add("Type", _type)
                _items.Add("ErrorType", _errorType)
                _items.Add("ErrorMessage", _errorMessage)
                _items.Add("EntityId", _entityId)
                _items.Add("ManagerId", _managerId)
                _items.Add("UserId", _userId)
                _items.Add("Time", _time)

            End If

            Return _items

        End Get
    End Property
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Constructors / Initialisers "

    Public Sub New()
        MyBase.New()
    End Sub


    ''' <param name="type">The time punch type.</param>
    ''' <param name="errorType">The type of error.</param>
    ''' <param name="errorMessage">The full text of the error message.</param>
    ''' <param name="entityId">The time punch id.</param>
    ''' <param name="managerId">The id of the manager that override the time punch.</param>
    ''' <param name="userId">The id of the user whose alarms should be overridden.</param>
    ''' <param name="time">The datetime of the time punch</param>
    Public Sub New(ByVal type As SimpleTimePunchType, ByVal errorType As TimePunchOverrideErrorType, ByVal errorMessage As String, ByVal entityId As Long, ByVal managerId As Long, ByVal userId As Long, ByVal time As DateTime)

        ' Direct field assignment skips the setters, so no change events are raised and the Items
        ' cache stays unbuilt.
        _type = type
        _errorType = errorType
        _errorMessage = errorMessage
        _entityId = entityId
        _managerId = managerId
        _userId = userId
        _time = time

    End Sub


    Public Sub New(ByVal dictionary As IDictionary)

        ' Each fallback matches the value Empty assigns: StartShift, None, String.Empty,
        ' Long.MinValue for the three ids and DATETIME_NULL for the time.
        _type = MxDataUtility.TryGetValueFromDictionary(dictionary, "Type", SimpleTimePunchType.StartShift)
        _errorType = MxDataUtility.TryGetValueFromDictionary(dictionary, "ErrorType", TimePunchOverrideErrorType.None)
        _errorMessage = MxDataUtility.TryGetValueFromDictionary(dictionary, "ErrorMessage", String.Empty)
        _entityId = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityId", Long.MinValue)
        _managerId = MxDataUtility.TryGetValueFromDictionary(dictionary, "ManagerId", Long.MinValue)
        _userId = MxDataUtility.TryGetValueFromDictionary(dictionary, "UserId", Long.MinValue)
        _time = MxDataUtility.TryGetValueFromDictionary(dictionary, "Time", MxConstants.DATETIME_NULL)

    End Sub


    Public Sub New(ByVal source As TimePunchOverrideResult)

        ' Copying through the setters raises OnPropertyChanged for each value that differs from
        ' the new instance's defaults, and leaves _items cleared.
        Me.Type = source.Type
        Me.ErrorType = source.ErrorType
        Me.ErrorMessage = source.ErrorMessage
        Me.EntityId = source.EntityId
        Me.ManagerId = source.ManagerId
        Me.UserId = source.UserId
        Me.Time = source.Time

    End Sub

#End Region


#Region " Public Shared -  Static Empty Implementation "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As TimePunchOverrideResult
    Public Shared ReadOnly Property Empty() As TimePunchOverrideResult
        Get
            ' Built once on first read and shared by every caller afterwards. While it is built,
            ' ErrorMessage = String.Empty leaves the field Nothing and raises nothing, because VB
            ' compares Nothing as equal to an empty string.
            If (_empty Is Nothing) Then

                Dim emptyInstance As New TimePunchOverrideResult

                With emptyInstance

                    .Type = SimpleTimePunchType.StartShift
                    .ErrorType = TimePunchOverrideErrorType.None
                    .ErrorMessage = String.Empty
                    .EntityId = Long.MinValue
                    .ManagerId = Long.MinValue
                    .UserId = Long.MinValue
                    .Time = MxConstants.DATETIME_NULL


                End With
                _empty = emptyInstance

            End If

            Return _empty

        End Get
    End Property

#End Region

#Region " Public Shared - PropertyInformation Implementation "

    ''' <summary>
    ''' Lists the seven properties in the same order as Items, as a new collection on each call;
    ''' GetProperty passes Nothing to Add for a name with no matching public property.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection

        Dim infoCollection As New RENVATEC.Utilities.PropertyInfoCollection

        Dim typ As Type = GetType(TimePunchOverrideResult)
        infoCollection.Add(typ.GetProperty("Type"))
        infoCollection.Add(typ.GetProperty("ErrorType"))
        infoCollection.Add(typ.GetProperty("ErrorMessage"))
        infoCollection.Add(typ.GetProperty("EntityId"))
        infoCollection.Add(typ.GetProperty("ManagerId"))
        infoCollection.Add(typ.GetProperty("UserId"))
        infoCollection.Add(typ.GetProperty("Time"))

        Return (infoCollection)

    End Function


    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection

        ' The bare PropertyInformation is a call, so each reader request gets a freshly built
        ' collection.
        Return (PropertyInformation)

    End Function

#End Region


End Class


End Namespace
