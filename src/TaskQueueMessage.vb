' Holds one task queue row as an entity that raises change notices, with nineteen data fields
' filled by its constructors from explicit values, the current row of an IDataReader, or an
' IDictionary keyed by column name, and read back through matching public properties. Each setter
' compares the new value with the old one. Only on a real change does it store the value, drop the
' cached Items dictionary and raise OnPropertyChanged, so Items is rebuilt from the current fields
' on its next read. The non-nullable fields use Integer.MinValue, Long.MinValue, Short.MinValue or
' MxConstants.DATETIME_NULL, the same values the shared Empty instance carries.
' PropertyInformation lists the properties by reflection in the same order as Items, and
' TaskQueueMessageList.CreateReader uses that list.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Security.Permissions
Imports System.Reflection
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

''' <summary>
''' Serializable covers all instance fields, so a serialized copy also carries whatever Items
''' snapshot was cached at that moment.
''' </summary>
<Serializable()> _
Public Class TaskQueueMessage
    Inherits Brinofen.Common.Domain.EntityBase

#Region " Backing Fields "
    ''' <summary>
    ''' Nullable, unlike TaskNameID and EventID, so the reading constructors and Empty leave it as
    ''' Nothing instead of a MinValue sentinel.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taskQueueMessageID As Nullable(Of Long)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taskNameID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _eventID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _eventName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityEventTime As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _businessDay As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorID As Nullable(Of Long)
    ''' <summary>
    ''' Three key slots follow, each a type name paired with a value of one width (Integer, Long,
    ''' String). Nothing in this class ties a type name to its value, so each half of a pair can be
    ''' set or left empty on its own.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _integerKeyType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _integerKey As Nullable(Of Integer)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _longKeyType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _longKey As Nullable(Of Long)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _stringKeyType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _stringKey As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _executionTime As DateTime
    ''' <summary>
    ''' Int16, so the range is -32768 to 32767. Short.MinValue (-32768) is both the third argument
    ''' given to DataHelper for this column and the value Empty assigns.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _retryCount As Int16
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _status As Int16
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _comment As String
    ''' <summary>
    ''' Nullable, unlike ExecutionTime and the other DateTime fields, which use
    ''' MxConstants.DATETIME_NULL instead of Nothing.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _completeTime As Nullable(Of DateTime)
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Leaves every field at its .NET default (0 for numbers, Nothing for strings and nullables),
    ''' not at the MinValue sentinels Empty assigns to the integer fields.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly rather than through the properties, so no equality check runs
    ''' and no OnPropertyChanged is raised. Arguments are stored as given, including Nothing
    ''' strings, and _items stays Nothing until Items is first read.
    ''' </summary>
    Public Sub New(ByVal taskQueueMessageID As Nullable(Of Long), ByVal taskNameID As Integer, ByVal eventID As Integer, ByVal eventName As String, ByVal entityEventTime As DateTime, ByVal entityID As Long, ByVal businessDay As DateTime, ByVal vendorID As Nullable(Of Long), ByVal integerKeyType As String, ByVal integerKey As Nullable(Of Integer), ByVal longKeyType As String, ByVal longKey As Nullable(Of Long), ByVal stringKeyType As String, ByVal stringKey As String, ByVal executionTime As DateTime, ByVal retryCount As Int16, ByVal status As Int16, ByVal comment As String, ByVal completeTime As Nullable(Of DateTime))
        _taskQueueMessageID = taskQueueMessageID
        _taskNameID = taskNameID
        _eventID = eventID
        _eventName = eventName
        _entityEventTime = entityEventTime
        _entityID = entityID
        _businessDay = businessDay
        _vendorID = vendorID
        _integerKeyType = integerKeyType
        _integerKey = integerKey
        _longKeyType = longKeyType
        _longKey = longKey
        _stringKeyType = stringKeyType
        _stringKey = stringKey
        _executionTime = executionTime
        _retryCount = retryCount
        _status = status
        _comment = comment
        _completeTime = completeTime
    End Sub


    ''' <summary>
    ''' Passes True, so the reader is closed after this one row. The reader must already be
    ''' positioned on a row, since neither reader overload calls Read.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub


    ''' <summary>
    ''' Looks up each column by name through DataHelper, in the same names and order as Items. Text
    ''' columns are given Nothing as the third argument here, whereas Empty and the dictionary
    ''' constructor use String.Empty.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _taskQueueMessageID = DataHelper.TryGetValueFromReader(Of Nullable(Of Long))(reader, "TaskQueueMessageID", Nothing)
        _taskNameID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TaskNameID", Integer.MinValue)
        _eventID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "EventID", Integer.MinValue)
        _eventName = DataHelper.TryGetValueFromReader(Of String)(reader, "EventName", Nothing)
        ' Date columns are paired with MxConstants.DATETIME_NULL, the same value Empty assigns to
        ' these three dates, while the nullable CompleteTime is paired with Nothing.
        _entityEventTime = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "EntityEventTime", MxConstants.DATETIME_NULL)
        _entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _businessDay = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "BusinessDay", MxConstants.DATETIME_NULL)
        _vendorID = DataHelper.TryGetValueFromReader(Of Nullable(Of Long))(reader, "VendorID", Nothing)
        _integerKeyType = DataHelper.TryGetValueFromReader(Of String)(reader, "IntegerKeyType", Nothing)
        _integerKey = DataHelper.TryGetValueFromReader(Of Nullable(Of Integer))(reader, "IntegerKey", Nothing)
        _longKeyType = DataHelper.TryGetValueFromReader(Of String)(reader, "LongKeyType", Nothing)
        _longKey = DataHelper.TryGetValueFromReader(Of Nullable(Of Long))(reader, "LongKey", Nothing)
        _stringKeyType = DataHelper.TryGetValueFromReader(Of String)(reader, "StringKeyType", Nothing)
        _stringKey = DataHelper.TryGetValueFromReader(Of String)(reader, "StringKey", Nothing)
        _executionTime = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "ExecutionTime", MxConstants.DATETIME_NULL)
        _retryCount = DataHelper.TryGetValueFromReader(Of Int16)(reader, "RetryCount", Short.MinValue)
        _status = DataHelper.TryGetValueFromReader(Of Int16)(reader, "Status", Short.MinValue)
        _comment = DataHelper.TryGetValueFromReader(Of String)(reader, "Comment", Nothing)
        _completeTime = DataHelper.TryGetValueFromReader(Of Nullable(Of DateTime))(reader, "CompleteTime", Nothing)
        ' The close comes only after all nineteen columns are read. With closeAfterRead False the
        ' caller keeps ownership of the reader and must close it; the list types rely on this to
        ' read many rows.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub


    ''' <summary>
    ''' Uses the same key names and non-text values as the reader constructor, but text fields get
    ''' String.Empty instead of Nothing, matching Empty.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _taskQueueMessageID = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "TaskQueueMessageID", Nothing)
        _taskNameID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TaskNameID", Integer.MinValue)
        _eventID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "EventID", Integer.MinValue)
        _eventName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EventName", String.Empty)
        _entityEventTime = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "EntityEventTime", MxConstants.DATETIME_NULL)
        _entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _businessDay = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "BusinessDay", MxConstants.DATETIME_NULL)
        _vendorID = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "VendorID", Nothing)
        _integerKeyType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "IntegerKeyType", String.Empty)
        _integerKey = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Integer))(dictionary, "IntegerKey", Nothing)
        _longKeyType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LongKeyType", String.Empty)
        _longKey = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "LongKey", Nothing)
        _stringKeyType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StringKeyType", String.Empty)
        _stringKey = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StringKey", String.Empty)
        _executionTime = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "ExecutionTime", MxConstants.DATETIME_NULL)
        _retryCount = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "RetryCount", Short.MinValue)
        _status = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "Status", Short.MinValue)
        _comment = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Comment", String.Empty)
        _completeTime = DataHelper.TryGetValueFromDictionary(Of Nullable(Of DateTime))(dictionary, "CompleteTime", Nothing)
    End Sub
#End Region

#Region "Items Dictionary"

    ''' <summary>
    ''' Lazily built snapshot of the fields. Nothing means not yet built or stale, and every setter
    ''' resets it to Nothing on a real change.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)


    ''' <summary>
    ''' Built on the first read after construction or after a setter cleared it, then the same
    ''' dictionary is returned until the next change. Value-type fields are boxed copies, so editing
    ''' the returned dictionary never changes the entity, and nullable fields without a value appear
    ''' as Nothing.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Keys use the same spelling as the reader columns and property names, in
                ' PropertyInformation order. Dictionary.Add throws on a repeated key, so each name
                ' must appear once.
                _items.Add("TaskQueueMessageID", _taskQueueMessageID)
                _items.Add("TaskNameID", _taskNameID)
                _items.Add("EventID", _eventID)
                _items.Add("EventName", _eventName)
                _items.Add("EntityEventTime", _entityEventTime)
                _items.Add("EntityID", _entityID)
                _items.Add("BusinessDay", _businessDay)
                _items.Add("VendorID", _vendorID)
                _items.Add("IntegerKeyType", _integerKeyType)
                _items.Add("IntegerKey", _integerKey)
                _items.Add("LongKeyType", _longKeyType)
                _items.Add("LongKey", _longKey)
                _items.Add("StringKeyType", _stringKeyType)
                _items.Add("StringKey", _stringKey)
                _items.Add("ExecutionTime", _executionTime)
                _items.Add("RetryCount", _retryCount)
                _items.Add("Status", _status)
                _items.Add("Comment", _comment)
                _items.Add("CompleteTime", _completeTime)
            End If
            Return _items
        End Get
    End Property

#End Region ' Items Dictionary

#Region " Properties "
    Public Overridable Property TaskQueueMessageID() As Nullable(Of Long)
        Get

            Return _taskQueueMessageID


        End Get
        Set(ByVal value As Nullable(Of Long))

            ' A change is detected when the old value exists and differs from the new one, or when
            ' there was no value and one is now given. Long.Equals against a boxed Nothing is
            ' False, so the first case also covers clearing to Nothing. Example: 7 to 7 does
            ' nothing, 7 to Nothing stores and notifies, and Nothing to Nothing does nothing.
            If ((_taskQueueMessageID.HasValue AndAlso Not _taskQueueMessageID.Value.Equals(value)) OrElse (Not _taskQueueMessageID.HasValue AndAlso value.HasValue)) Then
                _taskQueueMessageID = value
                _items = Nothing
                OnPropertyChanged("TaskQueueMessageID")
            End If

        End Set
    End Property

    Public Overridable Property TaskNameID() As Integer
        Get

            Return _taskNameID


        End Get
        Set(ByVal value As Integer)

            ' CObj of an Integer is never Nothing, so of the three clauses only Not
            ' _taskNameID.Equals(value) can be True, and the setter acts exactly when the number
            ' differs. Example: 5 to 5 does nothing, while 5 to 6 stores 6, clears Items and
            ' notifies.
            If ((CObj(_taskNameID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _taskNameID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_taskNameID) Is Nothing))) Then
                _taskNameID = value
                ' The cache is cleared before the notice is raised. A handler that reads Items
                ' during the notice therefore gets the new values.
                _items = Nothing
                OnPropertyChanged("TaskNameID")
            End If

        End Set
    End Property

    Public Overridable Property EventID() As Integer
        Get

            Return _eventID


        End Get
        Set(ByVal value As Integer)

            If ((CObj(_eventID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _eventID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_eventID) Is Nothing))) Then
                _eventID = value
                _items = Nothing
                OnPropertyChanged("EventID")
            End If

        End Set
    End Property

    Public Overridable Property EventName() As String
        Get

            Return _eventName


        End Get
        Set(ByVal value As String)

            ' All null cases are handled before Equals is called. Nothing to text and text to
            ' Nothing both count as changes, and Equals only runs when value is not Nothing.
            ' String.Equals is ordinal and case-sensitive, so "abc" to "ABC" is a change, and
            ' Nothing versus String.Empty is also a change.
            If ((_eventName Is Nothing AndAlso Not value Is Nothing) OrElse ((Not value Is Nothing AndAlso Not _eventName.Equals(value)) OrElse (value Is Nothing AndAlso Not _eventName Is Nothing))) Then
                _eventName = value
                _items = Nothing
                OnPropertyChanged("EventName")
            End If

        End Set
    End Property

    Public Overridable Property EntityEventTime() As DateTime
        Get

            Return _entityEventTime


        End Get
        Set(ByVal value As DateTime)

            ' DateTime.Equals compares ticks only, so a value with the same ticks but a different
            ' Kind counts as equal and raises no notice.
            If ((CObj(_entityEventTime) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _entityEventTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_entityEventTime) Is Nothing))) Then
                _entityEventTime = value
                _items = Nothing
                OnPropertyChanged("EntityEventTime")
            End If

        End Set
    End Property

    Public Overridable Property EntityID() As Long
        Get

            Return _entityID


        End Get
        Set(ByVal value As Long)

            If ((CObj(_entityID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_entityID) Is Nothing))) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If

        End Set
    End Property

    Public Overridable Property BusinessDay() As DateTime
        Get

            Return _businessDay


        End Get
        Set(ByVal value As DateTime)

            If ((CObj(_businessDay) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _businessDay.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_businessDay) Is Nothing))) Then
                _businessDay = value
                _items = Nothing
                OnPropertyChanged("BusinessDay")
            End If

        End Set
    End Property

    Public Overridable Property VendorID() As Nullable(Of Long)
        Get

            Return _vendorID


        End Get
        Set(ByVal value As Nullable(Of Long))

            ' Same rule as TaskQueueMessageID: Nothing to Nothing is no change, while any move
            ' between Nothing and a value, or between two different values, is a change.
            If ((_vendorID.HasValue AndAlso Not _vendorID.Value.Equals(value)) OrElse (Not _vendorID.HasValue AndAlso value.HasValue)) Then
                _vendorID = value
                _items = Nothing
                OnPropertyChanged("VendorID")
            End If

        End Set
    End Property

    Public Overridable Property IntegerKeyType() As String
        Get

            Return _integerKeyType


        End Get
        Set(ByVal value As String)

            If ((_integerKeyType Is Nothing AndAlso Not value Is Nothing) OrElse ((Not value Is Nothing AndAlso Not _integerKeyType.Equals(value)) OrElse (value Is Nothing AndAlso Not _integerKeyType Is Nothing))) Then
                _integerKeyType = value
                _items = Nothing
                OnPropertyChanged("IntegerKeyType")
            End If

        End Set
    End Property

    Public Overridable Property IntegerKey() As Nullable(Of Integer)
        Get

            Return _integerKey


        End Get
        Set(ByVal value As Nullable(Of Integer))

            If ((_integerKey.HasValue AndAlso Not _integerKey.Value.Equals(value)) OrElse (Not _integerKey.HasValue AndAlso value.HasValue)) Then
                _integerKey = value
                _items = Nothing
                OnPropertyChanged("IntegerKey")
            End If

        End Set
    End Property

    Public Overridable Property LongKeyType() As String
        Get

            Return _longKeyType


        End Get
        Set(ByVal value As String)

            If ((_longKeyType Is Nothing AndAlso Not value Is Nothing) OrElse ((Not value Is Nothing AndAlso Not _longKeyType.Equals(value)) OrElse (value Is Nothing AndAlso Not _longKeyType Is Nothing))) Then
                _longKeyType = value
                _items = Nothing
                OnPropertyChanged("LongKeyType")
            End If

        End Set
    End Property

    Public Overridable Property LongKey() As Nullable(Of Long)
        Get

            Return _longKey


        End Get
        Set(ByVal value As Nullable(Of Long))

            If ((_longKey.HasValue AndAlso Not _longKey.Value.Equals(value)) OrElse (Not _longKey.HasValue AndAlso value.HasValue)) Then
                _longKey = value
                _items = Nothing
                OnPropertyChanged("LongKey")
            End If

        End Set
    End Property

    Public Overridable Property StringKeyType() As String
        Get

            Return _stringKeyType


        End Get
        Set(ByVal value As String)

            If ((_stringKeyType Is Nothing AndAlso Not value Is Nothing) OrElse ((Not value Is Nothing AndAlso Not _stringKeyType.Equals(value)) OrElse (value Is Nothing AndAlso Not _stringKeyType Is Nothing))) Then
                _stringKeyType = value
                _items = Nothing
                OnPropertyChanged("StringKeyType")
            End If

        End Set
    End Property

    Public Overridable Property StringKey() As String
        Get

            Return _stringKey


        End Get
        Set(ByVal value As String)

            ' Same null and ordinal rules as EventName. Setting String.Empty over Nothing raises a
            ' notice even though both look blank.
            If ((_stringKey Is Nothing AndAlso Not value Is Nothing) OrElse ((Not value Is Nothing AndAlso Not _stringKey.Equals(value)) OrElse (value Is Nothing AndAlso Not _stringKey Is Nothing))) Then
                _stringKey = value
                _items = Nothing
                OnPropertyChanged("StringKey")
            End If

        End Set
    End Property

    Public Overridable Property ExecutionTime() As DateTime
        Get

            Return _executionTime


        End Get
        Set(ByVal value As DateTime)

            If ((CObj(_executionTime) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _executionTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_executionTime) Is Nothing))) Then
                _executionTime = value
                _items = Nothing
                OnPropertyChanged("ExecutionTime")
            End If

        End Set
    End Property

    Public Overridable Property RetryCount() As Int16
        Get

            Return _retryCount


        End Get
        Set(ByVal value As Int16)

            ' Any Int16 is accepted with no range check. Setting Short.MinValue makes RetryCount
            ' equal to the value Empty carries.
            If ((CObj(_retryCount) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _retryCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_retryCount) Is Nothing))) Then
                _retryCount = value
                _items = Nothing
                OnPropertyChanged("RetryCount")
            End If

        End Set
    End Property

    Public Overridable Property Status() As Int16
        Get

            Return _status


        End Get
        Set(ByVal value As Int16)

            If ((CObj(_status) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _status.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_status) Is Nothing))) Then
                _status = value
                _items = Nothing
                OnPropertyChanged("Status")
            End If

        End Set
    End Property

    Public Overridable Property Comment() As String
        Get

            Return _comment


        End Get
        Set(ByVal value As String)

            If ((_comment Is Nothing AndAlso Not value Is Nothing) OrElse ((Not value Is Nothing AndAlso Not _comment.Equals(value)) OrElse (value Is Nothing AndAlso Not _comment Is Nothing))) Then
                _comment = value
                _items = Nothing
                OnPropertyChanged("Comment")
            End If

        End Set
    End Property

    Public Overridable Property CompleteTime() As Nullable(Of DateTime)
        Get

            Return _completeTime


        End Get
        Set(ByVal value As Nullable(Of DateTime))

            ' Follows the same nullable rule as the IDs. When both values are present, DateTime
            ' tick equality decides, so reassigning the same instant raises nothing.
            If ((_completeTime.HasValue AndAlso Not _completeTime.Value.Equals(value)) OrElse (Not _completeTime.HasValue AndAlso value.HasValue)) Then
                _completeTime = value
                _items = Nothing
                OnPropertyChanged("CompleteTime")
            End If

        End Set
    End Property
#End Region ' Properties

#Region " Empty "
    ''' <summary>
    ''' One instance shared by all callers, created on first use of Empty and never replaced
    ''' afterwards.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As TaskQueueMessage

    ''' <summary>
    ''' Returns the same object on every call after the first, so anything written to it is seen by
    ''' every caller that uses Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As TaskQueueMessage
        Get
            If _empty Is Nothing Then
                ' The instance is filled through the property setters rather than the field
                ' constructor. Each assignment that differs from the fresh default (for example 0
                ' to Integer.MinValue, or Nothing to String.Empty) raises OnPropertyChanged on
                ' this not-yet-shared object.
                Dim emptyInstance As New TaskQueueMessage()
                With emptyInstance
                    ' A new instance already has no value here, so this line and the other Nothing
                    ' assignments below raise no change notice.
                    .TaskQueueMessageID = Nothing
                    .TaskNameID = Integer.MinValue
                    .EventID = Integer.MinValue
                    .EventName = String.Empty
                    .EntityEventTime = MxConstants.DATETIME_NULL
                    .EntityID = Long.MinValue
                    .BusinessDay = MxConstants.DATETIME_NULL
                    .VendorID = Nothing
                    .IntegerKeyType = String.Empty
                    .IntegerKey = Nothing
                    .LongKeyType = String.Empty
                    .LongKey = Nothing
                    .StringKeyType = String.Empty
                    .StringKey = String.Empty
                    .ExecutionTime = MxConstants.DATETIME_NULL
                    .RetryCount = Short.MinValue
                    .Status = Short.MinValue
                    .Comment = String.Empty
                    .CompleteTime = Nothing
                End With
                ' The shared field is set only after the With block has filled every property.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on every call by looking up each public property by name, in the
    ''' same order as Items. Type.GetProperty returns Nothing for a name that matches no property,
    ''' so renaming a property without updating its string here adds Nothing to the collection.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim info As PropertyInfoCollection = New PropertyInfoCollection()
        Dim [cType] As Type = GetType(TaskQueueMessage)

        info.Add([cType].GetProperty("TaskQueueMessageID"))
        info.Add([cType].GetProperty("TaskNameID"))
        info.Add([cType].GetProperty("EventID"))
        info.Add([cType].GetProperty("EventName"))
        info.Add([cType].GetProperty("EntityEventTime"))
        info.Add([cType].GetProperty("EntityID"))
        info.Add([cType].GetProperty("BusinessDay"))
        info.Add([cType].GetProperty("VendorID"))
        info.Add([cType].GetProperty("IntegerKeyType"))
        info.Add([cType].GetProperty("IntegerKey"))
        info.Add([cType].GetProperty("LongKeyType"))
        info.Add([cType].GetProperty("LongKey"))
        info.Add([cType].GetProperty("StringKeyType"))
        info.Add([cType].GetProperty("StringKey"))
        info.Add([cType].GetProperty("ExecutionTime"))
        info.Add([cType].GetProperty("RetryCount"))
        info.Add([cType].GetProperty("Status"))
        info.Add([cType].GetProperty("Comment"))
        info.Add([cType].GetProperty("CompleteTime"))

        Return info
    End Function

    ''' <summary>
    ''' Used by TaskQueueMessageList.CreateReader. It returns exactly the PropertyInformation list,
    ''' so both stay in step unless this body changes.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region ' Empty

End Class
