' Holds one row of five values (a task id, a byte flag, a group name, a group id and an override
' flag) as an EntityBase, plus a list type that fills itself from an IDataReader. Values enter
' through the parameter, reader or dictionary constructors, which write the fields directly, or
' through the property setters. Each setter stores a value only when it differs, clears the cached
' Items dictionary so the next read rebuilds it, and raises PropertyChanged. The list's reader
' constructor builds one entity per row while keeping the reader open, then closes it once at the
' end if asked. PropertyInformation fixes the property order that CreateReader hands to
' MxBusinessObjectDataReader.
#Region "NameSpaces added by Code Smith"

Imports Brinofen.Common.Domain
Imports System.Collections.Generic
Imports Brinofen.Common.Data
Imports System.Data
Imports RENVATEC.Utilities


#End Region


''' <summary>
''' Serializable entity whose fields are mirrored into a lazily built Items dictionary; Empty gives
''' one shared instance holding the default values.
''' </summary>
<Serializable()> _
Public Class ExportSecurity
    Inherits EntityBase

#Region "Member Variables"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taskNameID As Int32
    ''' <summary>
    ''' A Byte rather than a Boolean; the reader and dictionary constructors fall back to
    ''' Byte.MinValue, which is 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _active As Byte
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _groupName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _groupID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _securityGroupOverride As Boolean

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Default Constructor
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Construct using parameters
    ''' </summary>
    Public Sub New(ByVal taskNameID As Int32, ByVal active As Byte, ByVal groupName As String, ByVal groupID As Long, ByVal securityGroupOverride As Boolean)
        ' Fields are written directly, so no PropertyChanged is raised and _items stays Nothing
        ' until Items is first read.
        _taskNameID = taskNameID
        _active = active
        _groupName = groupName
        _groupID = groupID
        _securityGroupOverride = securityGroupOverride
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' This overload always closes the reader after the current row; the list type uses the
        ' two-argument form so the reader stays open between rows.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Construct using property values from reader
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Reads only the reader's current row and never calls Read, so the caller must position
        ' the reader first. Each call passes a column name and a default; the numeric defaults are
        ' the same values Empty assigns.
        _taskNameID = DataHelper.TryGetValueFromReader(reader, "TaskNameID", Int32.MinValue)
        _active = DataHelper.TryGetValueFromReader(reader, "Active", Byte.MinValue)
        ' The default here is Nothing, while the dictionary constructor and Empty use
        ' String.Empty, so GroupName may end up as either one depending on how the entity was
        ' built.
        _groupName = DataHelper.TryGetValueFromReader(reader, "GroupName", CType(Nothing, String))
        _groupID = DataHelper.TryGetValueFromReader(reader, "GroupID", Int64.MinValue)
        _securityGroupOverride = DataHelper.TryGetValueFromReader(reader, "SecurityGroupOverride", False)
        ' Closing happens only after all five fields are read; with closeAfterRead False the
        ' caller keeps ownership of the reader.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Construct using property values from dictionary
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _taskNameID = DataHelper.TryGetValueFromDictionary(dictionary, "TaskNameID", Int32.MinValue)
        _active = DataHelper.TryGetValueFromDictionary(dictionary, "Active", Byte.MinValue)
        _groupName = DataHelper.TryGetValueFromDictionary(dictionary, "GroupName", String.Empty)
        _groupID = DataHelper.TryGetValueFromDictionary(dictionary, "GroupID", Int64.MinValue)
        _securityGroupOverride = DataHelper.TryGetValueFromDictionary(dictionary, "SecurityGroupOverride", False)
    End Sub

    Public Sub New(ByVal source As ExportSecurity)
        ' Copies through the setters, so each value that differs from the new instance's defaults
        ' raises PropertyChanged on it. For example, TaskNameID 7 raises the event, while Active 0
        ' does not. Passing Nothing as source throws a NullReferenceException here.
        Me.TaskNameID = source.TaskNameID
        Me.Active = source.Active
        Me.GroupName = source.GroupName
        Me.GroupID = source.GroupID
        Me.SecurityGroupOverride = source.SecurityGroupOverride
    End Sub

#End Region

#Region "Access Methods"

    ''' <summary>
    ''' Access method for TaskNameID.
    ''' </summary>
    Public Overridable Property TaskNameID() As Int32
        Get
            Return _taskNameID
        End Get
        Set(ByVal Value As Int32)
            ' Boxing a value type never yields Nothing, so the first and third clauses are always
            ' False and the test reduces to Not _taskNameID.Equals(Value). Setting 5 over 5 does
            ' nothing; setting 6 over 5 stores 6 and raises the event.
            If (CObj(_taskNameID) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not _taskNameID.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_taskNameID) Is Nothing) Then
                _taskNameID = Value
                ' _items is cleared before the event, so a handler that reads Items during it
                ' gets the new value.
                _items = Nothing
                OnPropertyChanged("TaskNameID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Access method for Active.
    ''' </summary>
    Public Overridable Property Active() As Byte
        Get
            Return _active
        End Get
        Set(ByVal Value As Byte)
            If (CObj(_active) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not _active.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_active) Is Nothing) Then
                _active = Value
                _items = Nothing
                OnPropertyChanged("Active")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Access method for GroupName.
    ''' </summary>
    Public Overridable Property GroupName() As String
        Get
            Return _groupName
        End Get
        Set(ByVal Value As String)
            ' The three clauses cover Nothing to text, text to different text, and text to
            ' Nothing. String.Equals is ordinal and case-sensitive, so "abc" over "Abc" counts as
            ' a change, while Nothing over Nothing raises nothing.
            If (_groupName Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _groupName.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _groupName Is Nothing) Then
                _groupName = Value
                _items = Nothing
                OnPropertyChanged("GroupName")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Access method for GroupID.
    ''' </summary>
    Public Overridable Property GroupID() As Long
        Get
            Return _groupID
        End Get
        Set(ByVal Value As Long)
            If (CObj(_groupID) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not _groupID.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_groupID) Is Nothing) Then
                _groupID = Value
                _items = Nothing
                OnPropertyChanged("GroupID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Access method for SecurityGroupOverride.
    ''' </summary>
    Public Overridable Property SecurityGroupOverride() As Boolean
        Get
            Return _securityGroupOverride
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(_securityGroupOverride) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not _securityGroupOverride.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_securityGroupOverride) Is Nothing) Then
                _securityGroupOverride = Value
                _items = Nothing
                OnPropertyChanged("SecurityGroupOverride")
            End If
        End Set
    End Property

#End Region

#Region "Shared Variables"

    ''' <summary>
    ''' Created on the first read of Empty and then shared by every caller.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ExportSecurity

#End Region

#Region "Protected/Private Variables"

    ''' <summary>
    ''' Nothing means the cache must be rebuilt; every setter clears it when a value changes.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region "Methods"

    ''' <summary>
    ''' Used to retrieve properties as a dictionary.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built once and reused until a setter clears _items. The values are boxed copies of
            ' the fields at build time. The same dictionary instance is returned each time, so a
            ' caller's edits to it remain in the cache until the next property change.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("TaskNameID", _taskNameID)
                _items.Add("Active", _active)
                _items.Add("GroupName", _groupName)
                _items.Add("GroupID", _groupID)
                _items.Add("SecurityGroupOverride", _securityGroupOverride)
            End If
            Return _items
        End Get
    End Property


    ''' <summary>
    ''' Empty instance
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ExportSecurity
        Get
            ' Built in a local and stored in _empty only after all five values are set. On the
            ' fresh instance, TaskNameID (0 to Int32.MinValue), GroupName (Nothing to "") and
            ' GroupID raise PropertyChanged; Active and SecurityGroupOverride already hold their
            ' defaults and raise nothing. The instance is mutable and shared, so changing one of
            ' its properties changes it for every later caller.
            If _empty Is Nothing Then
                Dim emptyInstance As New ExportSecurity()
                With emptyInstance
                    .TaskNameID = Int32.MinValue
                    .Active = Byte.MinValue
                    .GroupName = String.Empty
                    .GroupID = Int64.MinValue
                    .SecurityGroupOverride = False
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim result As New PropertyInfoCollection
        ' Type.GetProperty returns Nothing for a name that matches no public property, so these
        ' strings must follow any rename; their order matches the keys in Items.
        With GetType(ExportSecurity)
            result.Add(.GetProperty("TaskNameID"))
            result.Add(.GetProperty("Active"))
            result.Add(.GetProperty("GroupName"))
            result.Add(.GetProperty("GroupID"))
            result.Add(.GetProperty("SecurityGroupOverride"))
        End With
        Return result
    End Function
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' The reader sees the same properties in the same order as PropertyInformation.
        Return PropertyInformation()
    End Function

#End Region

End Class

<Serializable()> _
Public Class ExportSecurityList
    Inherits List(Of ExportSecurity)

#Region "Constructors"

    ''' <summary>
    ''' Default Constructor
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Construct using existing collection or expand to use another list type (ie. Casting)
    ''' </summary>
    ''' <param name="collection">Existing collection</param>
    Public Sub New(ByVal collection As IEnumerable(Of ExportSecurity))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Create new list based upon the values in the reader
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Construct using existing data reader or option to close the after reading
    ''' </summary>
    ''' <param name="reader">Data reader to use</param>
    ''' <param name="closeAfterRead">Close reader when completed</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            ' Each row becomes an entity built with closeAfterRead False, so the reader stays open
            ' for the next Read.
            While reader.Read
                Me.Add(New ExportSecurity(reader, False))
            End While
        Finally
            ' The Finally block runs even when Read or an entity constructor throws. The IsClosed
            ' check skips a reader that is already closed, and with closeAfterRead False the
            ' reader is left open for the caller.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region "Methods"
    Public Function ToBaseList() As List(Of EntityBase)
        ' The new list holds the same entity references; adding to or removing from either list
        ' leaves the other unchanged, but edits to an entity show through both.
        Return New List(Of EntityBase)(Me.ToArray())
    End Function
    ''' <summary>
    ''' Create reader using the list.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of ExportSecurity)
        ' Passes this list itself and the property set from ReaderPropertyInformation, so the
        ' reader's columns follow the order PropertyInformation builds.
        Return New MxBusinessObjectDataReader(Of ExportSecurity)(CType(Me, IList(Of ExportSecurity)), ExportSecurity.ReaderPropertyInformation())
    End Function
    Public Function Copy() As ExportSecurityList
        Dim result As New ExportSecurityList
        Dim ec As ExportSecurity
        For Each ec In Me
            ' Each element is rebuilt through the copy constructor, so editing an entity in the
            ' result leaves the original untouched; a Nothing element throws here.
            result.Add(New ExportSecurity(ec))
        Next
        Return result
    End Function

#End Region

End Class
