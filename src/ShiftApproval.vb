' Defines a serializable record of one shift approval: a user's start and end time against an
' entity and a job, with status and authorisation details. It also defines a list type that holds
' many such records. A record is filled from an open IDataReader, an IDictionary, another instance
' or explicit arguments, and the list's reader constructor builds one record per row while the
' reader stays open between rows. Each property setter writes its field only when the value
' differs, then drops the cached Items dictionary and raises OnPropertyChanged, so Items is
' rebuilt lazily from the current fields. The shared PropertyInformation and
' ReaderPropertyInformation functions name the properties by reflection, and the list's
' CreateReader uses the reader set.
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.MxConstants
Imports Brinofen.Common.Data.DataHelper
Imports Brinofen.Common.Domain

''' <summary>
''' Entity for one shift approval. Long.MinValue, Integer.MinValue, DATETIME_NULL, String.Empty and
''' Nothing are the fallback values used by the reader, dictionary and Empty paths.
''' </summary>
<Serializable()> _
Public Class ShiftApproval
    Inherits EntityBase

    ''' <summary>
    ''' Created lazily by Empty and then shared by every caller of that property, so a change made
    ''' through its public setters is seen by all of them.
    ''' </summary>
    Private Shared _empty As ShiftApproval
    ''' <summary>
    ''' Cache for Items, where Nothing means it must be rebuilt. Every setter resets it when it
    ''' changes a value, so the cached dictionary never reports an old field value. Constructors
    ''' that write fields directly leave it Nothing, which is its starting state.
    ''' </summary>
    Private _items As Dictionary(Of String, object)

#Region " Public constructors "

    ''' <summary>
    '''   Initializes a new instance of the <see cref="ShiftApproval" /> class.
    ''' </summary>
    ''' <remarks>
    ''' Use this constructor in order to be able to set the object's properties
    ''' using the propery setters.
    ''' </remarks>
    Public Sub New()
            
    End Sub

    ''' <summary>
    '''   Initializes a new instance of the <see cref="ShiftApproval" /> object,
    ''' </summary>
    ''' <remarks>
    ''' Use this constructor if all property values are known (all known properties of the entity are 
    ''' passed as parameters).
    ''' </remarks>
    Public Sub New(ByVal shiftApprovalID As Long, ByVal entityID As Long, ByVal entityName As String, ByVal userID As Long, ByVal userName As String, ByVal startTime As DateTime, ByVal endTime As DateTime, ByVal jobID As Long, ByVal status As Byte, ByVal authorised As Boolean, ByVal authorisedByUserID As Long, ByVal authorisedByUserName As String, ByVal updateAuthorise As Boolean, ByVal scheduledShiftID As Integer)
        ' Fields are written directly, so no OnPropertyChanged is raised and the setters'
        ' comparisons are bypassed.
        Me._shiftApprovalID = shiftApprovalID
        Me._entityID = entityID
        Me._entityName = entityName
        Me._userID = userID
        Me._userName = userName
        Me._startTime = startTime
        Me._endTime = endTime
        Me._jobID = jobID
        Me._status = status
        Me._authorised = authorised
        Me._authorisedByUserID = authorisedByUserID
        Me._authorisedByUserName = authorisedByUserName
        Me._updateAuthorise = updateAuthorise
        Me._scheduledShiftID = scheduledShiftID
        
    End Sub


    ''' <summary>
    ''' Reads the current row and then closes the reader, so only one record can be read this way.
    ''' Code that iterates rows uses the two-argument overload with False, as ShiftApprovalList
    ''' does.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    '''   Initializes a new instance of the <see cref="ShiftApproval" /> class
    '''   from a active datareader.
    ''' </summary>
    ''' <param name="reader">The reader.</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' The reader must already be positioned on a row. Each field is read through
        ' TryGetValueFromReader by column name, with the third argument passed as the fallback.
        ' String fields fall back to Nothing here, while the dictionary constructor uses
        ' String.Empty. UpdateAuthorise is not read, so it keeps its default of False.
        _shiftApprovalID = TryGetValueFromReader(Of Long)(reader, "ShiftApprovalID", Long.MinValue)
        _entityID = TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _entityName = TryGetValueFromReader(Of String)(reader, "EntityName", Nothing)
        _userID = TryGetValueFromReader(Of Long)(reader, "UserID", Long.MinValue)
        _userName = TryGetValueFromReader(Of String)(reader, "UserName", Nothing)
        _startTime = TryGetValueFromReader(Of DateTime)(reader, "StartTime", DATETIME_NULL)
        _endTime = TryGetValueFromReader(Of DateTime)(reader, "EndTime", DATETIME_NULL)
        _jobID = TryGetValueFromReader(Of Long)(reader, "JobID", Long.MinValue)
        _status = TryGetValueFromReader(Of Byte)(reader, "Status", CType(0, Byte))
        _authorised = TryGetValueFromReader(Of Boolean)(reader, "Authorised", False)
        _authorisedByUserID = TryGetValueFromReader(Of Long)(reader, "AuthorisedByUserID", Long.MinValue)
        _authorisedByUserName = TryGetValueFromReader(Of String)(reader, "AuthorisedByUserName", Nothing)
        _scheduledShiftID = TryGetValueFromReader(Of Integer)(reader, "ScheduledShiftID", Integer.MinValue)
        
        ' Closing is optional so that a caller looping over rows can keep the reader open. The
        ' single-argument overload passes True.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub
    
   
    ''' <summary>
    '''   Initializes a new instance of the <see cref="ShiftApproval" /> class
    '''   from a dictionary.
    ''' </summary>
    ''' <param name="dictionary">The dictionary.</param>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Uses the same key names as the reader columns, plus UpdateAuthorise. When the fallback
        ' is used for a string, it is String.Empty rather than Nothing, so EntityName, UserName
        ' and AuthorisedByUserName can differ from a reader-built record in that case.
        _shiftApprovalID = TryGetValueFromDictionary(Of Long)(dictionary, "ShiftApprovalID", Long.MinValue)
        _entityID = TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _entityName = TryGetValueFromDictionary(Of String)(dictionary, "EntityName", String.Empty)
        _userID = TryGetValueFromDictionary(Of Long)(dictionary, "UserID", Long.MinValue)
        _userName = TryGetValueFromDictionary(Of String)(dictionary, "UserName", String.Empty)
        _startTime = TryGetValueFromDictionary(Of DateTime)(dictionary, "StartTime", DATETIME_NULL)
        _endTime = TryGetValueFromDictionary(Of DateTime)(dictionary, "EndTime", DATETIME_NULL)
        _jobID = TryGetValueFromDictionary(Of Long)(dictionary, "JobID", Long.MinValue)
        _status = TryGetValueFromDictionary(Of Byte)(dictionary, "Status", CType(0, Byte))
        _authorised = TryGetValueFromDictionary(Of Boolean)(dictionary, "Authorised", False)
        _authorisedByUserID = TryGetValueFromDictionary(Of Long)(dictionary, "AuthorisedByUserID", Long.MinValue)
        _authorisedByUserName = TryGetValueFromDictionary(Of String)(dictionary, "AuthorisedByUserName", String.Empty)
        _updateAuthorise = TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateAuthorise", False)
        _scheduledShiftID = TryGetValueFromDictionary(Of Integer)(dictionary, "ScheduledShiftID", Integer.MinValue)
    End Sub
    
    ''' <summary>
    '''   Initializes a new instance of the <see cref="ShiftApproval" /> class
    '''   as a copy of another instance.
    ''' </summary>
    ''' <param name="source">The source.</param>
    Public Sub New(ByVal source As ShiftApproval)
        ' Copies through the public setters rather than the fields, so each property whose source
        ' value differs from the new instance's default raises OnPropertyChanged. For example, a
        ' source ShiftApprovalID of 42 differs from the initial 0 and raises the event, while an
        ' Authorised of False does not. String references are copied, not the strings themselves.
        Me.ShiftApprovalID = source.ShiftApprovalID
        Me.EntityID = source.EntityID
        Me.EntityName = source.EntityName
        Me.UserID = source.UserID
        Me.UserName = source.UserName
        Me.StartTime = source.StartTime
        Me.EndTime = source.EndTime
        Me.JobID = source.JobID
        Me.Status = source.Status
        Me.Authorised = source.Authorised
        Me.AuthorisedByUserID = source.AuthorisedByUserID
        Me.AuthorisedByUserName = source.AuthorisedByUserName
        Me.UpdateAuthorise = source.UpdateAuthorise
        Me.ScheduledShiftID = source.ScheduledShiftID
    End Sub

#End Region
    
#Region " Public properties "

    ''' <summary>
    '''   Gets or sets the ShiftApprove.ShiftApprovalID value.
    ''' </summary>
    Public Overridable Property ShiftApprovalID() As Long
        Get
            Return _shiftApprovalID
        End Get
        Set(ByVal value As Long)
            ' Both the value and the field are value types, and boxing a value type with CObj
            ' never yields Nothing. The first and third clauses are therefore always False, and
            ' the test reduces to Not Equals. Setting the same value again, such as 5 over 5,
            ' changes nothing and raises no event.
            If CObj(Me._shiftApprovalID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                (CObj(value) IsNot Nothing AndAlso Not Me._shiftApprovalID.Equals(value)) OrElse
                CObj(value) Is Nothing AndAlso CObj(Me._shiftApprovalID) IsNot Nothing Then

                Me._shiftApprovalID = value

                ' Dropping the cache makes Items rebuild from the current fields on its next read.
                ' The same step appears in every setter.
                Me._items = Nothing
                OnPropertyChanged("ShiftApprovalID")
            End If
        End Set
    End Property
    Private _shiftApprovalID As Long

    ''' <summary>
    '''   Gets or sets the ShiftApprove.EntityID value.
    ''' </summary>
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            If CObj(Me._entityID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                (CObj(value) IsNot Nothing AndAlso Not Me._entityID.Equals(value)) OrElse
                CObj(value) Is Nothing AndAlso CObj(Me._entityID) IsNot Nothing Then

                Me._entityID = value

                Me._items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property
    Private _entityID As Long

    ''' <summary>
    '''   Gets or sets the ShiftApprove.EntityName value.
    ''' </summary>
    Public Overridable Property EntityName() As String
        Get
            Return _entityName
        End Get
        Set(ByVal value As String)
            ' Covers three cases for a reference type: Nothing to a string, a string to a
            ' different string, and a string to Nothing. Because of the short-circuits, Equals is
            ' called on the field only when both the field and the value are non-Nothing.
            ' String.Equals is ordinal and case-sensitive, so changing "abc" to "ABC" counts as a
            ' change, and so does Nothing to String.Empty.
            If (Me._entityName Is Nothing AndAlso value IsNot Nothing) OrElse _
                (value IsNot Nothing AndAlso Not Me._entityName.Equals(value)) OrElse _
                (value Is Nothing AndAlso Me._entityName IsNot Nothing) Then

                Me._entityName = value

                Me._items = Nothing
                OnPropertyChanged("EntityName")
            End If
        End Set
    End Property
    Private _entityName As String

    ''' <summary>
    '''   Gets or sets the ShiftApprove.UserID value.
    ''' </summary>
    Public Overridable Property UserID() As Long
        Get
            Return _userID
        End Get
        Set(ByVal value As Long)
            If CObj(Me._userID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                (CObj(value) IsNot Nothing AndAlso Not Me._userID.Equals(value)) OrElse
                CObj(value) Is Nothing AndAlso CObj(Me._userID) IsNot Nothing Then

                Me._userID = value

                Me._items = Nothing
                OnPropertyChanged("UserID")
            End If
        End Set
    End Property
    Private _userID As Long

    ''' <summary>
    '''   Gets or sets the ShiftApprove.UserName value.
    ''' </summary>
    Public Overridable Property UserName() As String
        Get
            Return _userName
        End Get
        Set(ByVal value As String)
            ' Uses the same three-way Nothing-aware test as EntityName. Replacing Nothing with
            ' String.Empty, or the reverse, counts as a change and raises UserName.
            If (Me._userName Is Nothing AndAlso value IsNot Nothing) OrElse _
                (value IsNot Nothing AndAlso Not Me._userName.Equals(value)) OrElse _
                (value Is Nothing AndAlso Me._userName IsNot Nothing) Then

                Me._userName = value

                Me._items = Nothing
                OnPropertyChanged("UserName")
            End If
        End Set
    End Property
    Private _userName As String

    ''' <summary>
    '''   Gets or sets the ShiftApprove.StartTime value.
    ''' </summary>
    Public Overridable Property StartTime() As DateTime
        Get
            Return _startTime
        End Get
        Set(ByVal value As DateTime)
            If CObj(Me._startTime) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                (CObj(value) IsNot Nothing AndAlso Not Me._startTime.Equals(value)) OrElse
                CObj(value) Is Nothing AndAlso CObj(Me._startTime) IsNot Nothing Then

                Me._startTime = value

                Me._items = Nothing
                OnPropertyChanged("StartTime")
            End If
        End Set
    End Property
    Private _startTime As DateTime

    ''' <summary>
    '''   Gets or sets the ShiftApprove.EndTime value.
    ''' </summary>
    Public Overridable Property EndTime() As DateTime
        Get
            Return _endTime
        End Get
        Set(ByVal value As DateTime)
            If CObj(Me._endTime) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                (CObj(value) IsNot Nothing AndAlso Not Me._endTime.Equals(value)) OrElse
                CObj(value) Is Nothing AndAlso CObj(Me._endTime) IsNot Nothing Then

                Me._endTime = value

                Me._items = Nothing
                OnPropertyChanged("EndTime")
            End If
        End Set
    End Property
    Private _endTime As DateTime

    ''' <summary>
    '''   Gets or sets the ShiftApprove.JobID value.
    ''' </summary>
    Public Overridable Property JobID() As Long
        Get
            Return _jobID
        End Get
        Set(ByVal value As Long)
            If CObj(Me._jobID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                (CObj(value) IsNot Nothing AndAlso Not Me._jobID.Equals(value)) OrElse
                CObj(value) Is Nothing AndAlso CObj(Me._jobID) IsNot Nothing Then

                Me._jobID = value

                Me._items = Nothing
                OnPropertyChanged("JobID")
            End If
        End Set
    End Property
    Private _jobID As Long

    ''' <summary>
    '''   Gets or sets the ShiftApprove.Status value.
    ''' </summary>
    Public Overridable Property Status() As Byte
        Get
            Return _status
        End Get
        Set(ByVal value As Byte)
            If CObj(Me._status) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                (CObj(value) IsNot Nothing AndAlso Not Me._status.Equals(value)) OrElse
                CObj(value) Is Nothing AndAlso CObj(Me._status) IsNot Nothing Then

                Me._status = value

                Me._items = Nothing
                OnPropertyChanged("Status")
            End If
        End Set
    End Property
    Private _status As Byte

    ''' <summary>
    '''   Gets or sets the ShiftApprove.Authorised value.
    ''' </summary>
    Public Overridable Property Authorised() As Boolean
        Get
            Return _authorised
        End Get
        Set(ByVal value As Boolean)
            If CObj(Me._authorised) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                (CObj(value) IsNot Nothing AndAlso Not Me._authorised.Equals(value)) OrElse
                CObj(value) Is Nothing AndAlso CObj(Me._authorised) IsNot Nothing Then

                Me._authorised = value

                Me._items = Nothing
                OnPropertyChanged("Authorised")
            End If
        End Set
    End Property
    Private _authorised As Boolean

    ''' <summary>
    '''   Gets or sets the ShiftApprove.AuthorisedByUserID value.
    ''' </summary>
    Public Overridable Property AuthorisedByUserID() As Long
        Get
            Return _authorisedByUserID
        End Get
        Set(ByVal value As Long)
            If CObj(Me._authorisedByUserID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                (CObj(value) IsNot Nothing AndAlso Not Me._authorisedByUserID.Equals(value)) OrElse
                CObj(value) Is Nothing AndAlso CObj(Me._authorisedByUserID) IsNot Nothing Then

                Me._authorisedByUserID = value

                Me._items = Nothing
                OnPropertyChanged("AuthorisedByUserID")
            End If
        End Set
    End Property
    Private _authorisedByUserID As Long

    ''' <summary>
    '''   Gets or sets the ShiftApprove.AuthorisedByUserName value.
    ''' </summary>
    Public Overridable Property AuthorisedByUserName() As String
        Get
            Return _authorisedByUserName
        End Get
        Set(ByVal value As String)
            If (Me._authorisedByUserName Is Nothing AndAlso value IsNot Nothing) OrElse _
                (value IsNot Nothing AndAlso Not Me._authorisedByUserName.Equals(value)) OrElse _
                (value Is Nothing AndAlso Me._authorisedByUserName IsNot Nothing) Then

                Me._authorisedByUserName = value

                Me._items = Nothing
                OnPropertyChanged("AuthorisedByUserName")
            End If
        End Set
    End Property
    Private _authorisedByUserName As String

    ''' <summary>
    '''   Gets or sets the ShiftApprove.UpdateAuthorise value.
    ''' </summary>
    Public Overridable Property UpdateAuthorise() As Boolean
        Get
            ' UpdateAuthorise is the only property that is neither read by the reader constructor
            ' nor listed by ReaderPropertyInformation. It gets a value only from the all-values,
            ' dictionary or copy constructors, or from this setter.
            Return _updateAuthorise
        End Get
        Set(ByVal value As Boolean)
            If CObj(Me._updateAuthorise) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                (CObj(value) IsNot Nothing AndAlso Not Me._updateAuthorise.Equals(value)) OrElse
                CObj(value) Is Nothing AndAlso CObj(Me._updateAuthorise) IsNot Nothing Then

                Me._updateAuthorise = value

                Me._items = Nothing
                OnPropertyChanged("UpdateAuthorise")
            End If
        End Set
    End Property
    Private _updateAuthorise As Boolean

    ''' <summary>
    '''   Gets or sets the ShiftApprove.ScheduledShiftID value.
    ''' </summary>
    Public Overridable Property ScheduledShiftID() As Integer
        Get
            ' Unlike the other identifiers, which are Long, this is an Integer, so its fallback
            ' everywhere is Integer.MinValue rather than Long.MinValue.
            Return _scheduledShiftID
        End Get
        Set(ByVal value As Integer)
            If CObj(Me._scheduledShiftID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                (CObj(value) IsNot Nothing AndAlso Not Me._scheduledShiftID.Equals(value)) OrElse
                CObj(value) Is Nothing AndAlso CObj(Me._scheduledShiftID) IsNot Nothing Then

                Me._scheduledShiftID = value

                Me._items = Nothing
                OnPropertyChanged("ScheduledShiftID")
            End If
        End Set
    End Property
    Private _scheduledShiftID As Integer

    ''' <summary>
    '''   Gets the items of the <see cref="ShiftApproval"/> as a dictionary.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on the first read after construction or after any setter change. Entries are
            ' snapshots of the field values, so they stay current only until a setter clears the
            ' cache. The keys are the same names the dictionary constructor looks up.
            If Me._items Is Nothing Then
                Me._items = New Dictionary(Of String, Object)
                Me._items.Add("ShiftApprovalID", _shiftApprovalID)
                Me._items.Add("EntityID", _entityID)
                Me._items.Add("EntityName", _entityName)
                Me._items.Add("UserID", _userID)
                Me._items.Add("UserName", _userName)
                Me._items.Add("StartTime", _startTime)
                Me._items.Add("EndTime", _endTime)
                Me._items.Add("JobID", _jobID)
                Me._items.Add("Status", _status)
                Me._items.Add("Authorised", _authorised)
                Me._items.Add("AuthorisedByUserID", _authorisedByUserID)
                Me._items.Add("AuthorisedByUserName", _authorisedByUserName)
                Me._items.Add("UpdateAuthorise", _updateAuthorise)
                Me._items.Add("ScheduledShiftID", _scheduledShiftID)
                
            End If
            Return Me._items
        End Get
    End Property

    ''' <summary>
    '''   Gets a <see cref="ShiftApproval"/> that is considered empty.</summary>
    ''' <remarks>
    ''' Use this as an alternative to <c>null</c>. This makes databinding a lot easier.
    ''' </remarks>
    Public Shared ReadOnly Property Empty() As ShiftApproval
        Get
            ' Created on first access and reused afterwards. Its values are assigned through the
            ' setters, so each one that differs from the default raises OnPropertyChanged on the
            ' new instance. For example, EntityName going from Nothing to String.Empty raises an
            ' event, while Status 0 and the False flags match their defaults and raise nothing.
            If _empty Is Nothing Then
                Dim emptyInstance As New ShiftApproval
                With emptyInstance
                    .ShiftApprovalID = Long.MinValue
                    .EntityID = Long.MinValue
                    .EntityName = String.Empty
                    .UserID = Long.MinValue
                    .UserName = String.Empty
                    .StartTime = MxConstants.DATETIME_NULL
                    .EndTime = MxConstants.DATETIME_NULL
                    .JobID = Long.MinValue
                    .Status = CType(0, Byte)
                    .Authorised = False
                    .AuthorisedByUserID = Long.MinValue
                    .AuthorisedByUserName = String.Empty
                    .UpdateAuthorise = False
                    .ScheduledShiftID = Integer.MinValue
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Lists all 14 public properties in declaration order, looking each one up by name with
    ''' reflection. GetProperty returns Nothing for an unknown name, so renaming a property without
    ''' updating its string here adds Nothing to the collection.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyList As New PropertyInfoCollection
        With GetType(ShiftApproval)
            propertyList.Add(.GetProperty("ShiftApprovalID"))
            propertyList.Add(.GetProperty("EntityID"))
            propertyList.Add(.GetProperty("EntityName"))
            propertyList.Add(.GetProperty("UserID"))
            propertyList.Add(.GetProperty("UserName"))
            propertyList.Add(.GetProperty("StartTime"))
            propertyList.Add(.GetProperty("EndTime"))
            propertyList.Add(.GetProperty("JobID"))
            propertyList.Add(.GetProperty("Status"))
            propertyList.Add(.GetProperty("Authorised"))
            propertyList.Add(.GetProperty("AuthorisedByUserID"))
            propertyList.Add(.GetProperty("AuthorisedByUserName"))
            propertyList.Add(.GetProperty("UpdateAuthorise"))
            propertyList.Add(.GetProperty("ScheduledShiftID"))
            
        End With
        Return propertyList
    End Function

    ''' <summary>
    ''' Same as PropertyInformation but without UpdateAuthorise, leaving 13 entries. These match the
    ''' columns the reader constructor reads, and the list's CreateReader passes this set.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Dim propertyList As New PropertyInfoCollection
        With GetType(ShiftApproval)
            propertyList.Add(.GetProperty("ShiftApprovalID"))
            propertyList.Add(.GetProperty("EntityID"))
            propertyList.Add(.GetProperty("EntityName"))
            propertyList.Add(.GetProperty("UserID"))
            propertyList.Add(.GetProperty("UserName"))
            propertyList.Add(.GetProperty("StartTime"))
            propertyList.Add(.GetProperty("EndTime"))
            propertyList.Add(.GetProperty("JobID"))
            propertyList.Add(.GetProperty("Status"))
            propertyList.Add(.GetProperty("Authorised"))
            propertyList.Add(.GetProperty("AuthorisedByUserID"))
            propertyList.Add(.GetProperty("AuthorisedByUserName"))
            propertyList.Add(.GetProperty("ScheduledShiftID"))
            
        End With
        Return propertyList
    End Function
#End Region 

    
End Class

''' <summary>
''' List of ShiftApproval records, with constructors that fill it from a data reader and methods to
''' cast it, wrap it in a data reader or deep-copy it.
''' </summary>
<Serializable()> _
Public Class ShiftApprovalList
    Inherits System.Collections.Generic.List(Of ShiftApproval)

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Reads every remaining row and closes the reader afterwards.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Rows are consumed from the reader's current position until Read returns False, and an empty
    ''' result leaves the list empty. Each record is built with closeAfterRead False, because
    ''' closing inside the loop would end the iteration after the first row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                MyBase.Add(New ShiftApproval(reader, False))
            End While
        Finally
            ' Runs even when a row fails to load, so with closeAfterRead True the reader is closed
            ' before the exception propagates. The IsClosed check skips a reader that is already
            ' closed.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Copies the element references into a new List(Of EntityBase), so the result shares the same
    ''' ShiftApproval objects. Adding or removing items in the result does not change this list.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ShiftApproval)
        ' Passes this list together with ReaderPropertyInformation, which omits UpdateAuthorise,
        ' to the reader wrapper.
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ShiftApproval)(Me, ShiftApproval.ReaderPropertyInformation)
    End Function

    Public Function Copy() As ShiftApprovalList
        Dim list As New ShiftApprovalList
        For Each source As ShiftApproval In Me
            ' Each element is cloned through the copy constructor, so editing a record in the copy
            ' leaves the original record unchanged. An empty list yields an empty copy.
            list.Add(New ShiftApproval(source))
        Next
        Return list
    End Function

#End Region

End Class
