' Defines two serializable entities derived from EntityBase, MultiTask and TimeZoneItem, each with
' its own typed list class. An entity is filled from constructor arguments or from a dictionary; a
' MultiTask can also be filled from the current row of an IDataReader. Each property setter stores
' a value only when it really differs, discards the cached Items dictionary and then raises
' OnPropertyChanged. Items is rebuilt lazily from the fields, and Empty lazily builds one shared
' placeholder instance. The reflected property lists are passed to MxBusinessObjectDataReader by
' each list's CreateReader, so a list can be read back as rows.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Xml.Serialization
Imports System.Xml.XPath
Imports System.Xml.XPath.XPathDocument
Imports System.Xml.XPath.XPathExpression
Imports Brinofen.BusinessObjects.Helpers
Imports System.Reflection
Imports System.ComponentModel
Imports System.Web
Imports System.Messaging
Imports Brinofen.Configuration
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Exceptions
Imports Brinofen.Common.Data
Imports Brinofen.Common.Globalization
Imports Brinofen.Common.Util
Imports RENVATEC.Utilities
Imports Brinofen.Common
Imports Brinofen.XsltExports.BusinessObjects


#Region "MultiTask"
''' <summary>
''' Holds one task together with one child task, a sequence number, an optional list of nested
''' MultiTask steps and an auto-start flag. Every public property is Overridable and raises change
''' notification through EntityBase.
''' </summary>
<Serializable()> Public Class MultiTask
    Inherits EntityBase


#Region " Constructors "

    ''' <summary>
    ''' Leaves every field at its language default: the integers are 0, the strings and Steps are
    ''' Nothing, and AutoStart is False. Empty relies on these defaults when its setters decide
    ''' whether a value has changed.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the object with the specified property values.
    ''' </summary>

    Public Sub New( _
        ByVal taskNameId As Integer, _
        ByVal taskName As String, _
        ByVal taskDescription As String, _
        ByVal childTaskNameId As Integer, _
        ByVal childTaskName As String, _
        ByVal childTaskDescription As String, _
        ByVal sequence As Integer, _
        ByVal steps As List(Of MultiTask), _
        ByVal autoStart As Boolean)

        ' Fields are assigned directly rather than through the properties, so no change
        ' notification is raised while the object is being constructed.
        _taskNameId = taskNameId
        _taskName = taskName
        _taskDescription = taskDescription
        _childTaskNameId = childTaskNameId
        _childTaskName = childTaskName
        _childTaskDescription = childTaskDescription
        _sequence = sequence
        ' Stores the caller's list reference and does not copy it, so later edits to that list
        ' through either reference are seen by both.
        _steps = steps
        _autoStart = autoStart

    End Sub


#End Region

#Region " Sub-New Overloads "

    ''' <summary>
    ''' Initializes a new instance of the object with a data source.
    ''' </summary>
    ''' <param name="reader">The data source from which this object should initialize itself.</param>

    Public Sub New( _
        ByVal reader As IDataReader)

        ' Delegates with closeAfterRead True, which closes the reader after this single row has
        ' been read.
        MyClass.New(reader, True)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the object with a data source.
    ''' </summary>
    ''' <param name="reader">The data source from which this object should initialize itself.</param>
    ''' <param name="closeAfterRead">A flag used to specify whether the <paramref name="reader"/> 
    ''' should be closed after it is read.</param>
    Public Sub New( _
        ByVal reader As IDataReader, _
        ByVal closeAfterRead As Boolean)

        ' Reads only the row the reader is already positioned on and never calls Read. The integer
        ' columns pass Integer.MinValue as their fallback and the string columns pass Nothing.
        ' Steps is not read here, so it remains Nothing.
        _taskNameId = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TaskNameId", Integer.MinValue)
        _taskName = DataHelper.TryGetValueFromReader(Of String)(reader, "TaskName", Nothing)
        _taskDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "TaskDescription", Nothing)
        _childTaskNameId = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ChildTaskNameId", Integer.MinValue)
        _childTaskName = DataHelper.TryGetValueFromReader(Of String)(reader, "ChildTaskName", Nothing)
        _childTaskDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "ChildTaskDescription", Nothing)
        _sequence = DataHelper.TryGetValueFromReader(Of Integer)(reader, "Sequence", Integer.MinValue)
        _autoStart = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "AutoStart", False)

        ' MultiTaskList passes False at this point so that the reader is not closed partway
        ' through its row loop.
        If closeAfterRead Then
            reader.Close()
        End If

    End Sub

    ''' <summary>
    ''' Initializes a new instance of the object from a dictionary.
    ''' </summary>
    ''' <param name="dictionary">The dictionary from which the object should initialize itself.</param>

    Public Sub New( _
        ByVal dictionary As IDictionary)

        ' The string fallbacks here are "", which differs from the reader constructor's Nothing.
        ' Code that tests for a missing name must therefore handle both values.
        _taskNameId = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TaskNameId", Integer.MinValue)
        _taskName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TaskName", "")
        _taskDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TaskDescription", "")
        _childTaskNameId = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ChildTaskNameId", Integer.MinValue)
        _childTaskName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ChildTaskName", "")
        _childTaskDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ChildTaskDescription", "")
        _sequence = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Sequence", Integer.MinValue)
        ' Unlike the reader path, the dictionary path can carry nested steps under the key
        ' "Steps". This is the same key that Items uses, so an Items dictionary can be passed back
        ' into this constructor.
        _steps = DataHelper.TryGetValueFromDictionary(Of List(Of MultiTask))(dictionary, "Steps", CType(Nothing, List(Of MultiTask)))
        _autoStart = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "AutoStart", False)
    End Sub


#End Region

#Region " Properties "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taskNameId As Integer

    Public Overridable Property TaskNameId() As Integer
        Get
            Return _taskNameId
        End Get
        Set(ByVal value As Integer)
            ' Value-type setters compare with <>. Assigning the current value therefore leaves the
            ' cache intact and raises no event.
            If _taskNameId <> value Then
                _taskNameId = value
                _items = Nothing
                OnPropertyChanged("TaskNameId")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taskName As String

    Public Overridable Property TaskName() As String
        Get
            Return _taskName
        End Get
        Set(ByVal value As String)
            ' The first clause handles Nothing to non-Nothing, the second an actual text change,
            ' and the third non-Nothing to Nothing. Because OrElse short-circuits,
            ' _taskName.Equals is reached only when _taskName is not Nothing. Equals here is
            ' ordinal and case-sensitive, so changing "a" to "A" counts as a change, while Nothing
            ' to Nothing does not.
            If (_taskName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _taskName.Equals(value)) OrElse (value Is Nothing AndAlso _taskName IsNot Nothing) Then
                _taskName = value
                _items = Nothing
                OnPropertyChanged("TaskName")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taskDescription As String

    Public Overridable Property TaskDescription() As String
        Get
            Return _taskDescription
        End Get
        Set(ByVal value As String)
            ' Uses the same null-safe three-clause change test as TaskName.
            If (_taskDescription Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _taskDescription.Equals(value)) OrElse (value Is Nothing AndAlso _taskDescription IsNot Nothing) Then
                _taskDescription = value
                _items = Nothing
                OnPropertyChanged("TaskDescription")
            End If
        End Set
    End Property


    ''' <summary>
    ''' InstanceNo is set by no constructor. It is also absent from Items, from Empty and from both
    ''' property-information lists, so it reaches neither the dictionary nor the reader paths.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _instanceNo As Short

    Public Overridable Property InstanceNo() As Short
        Get
            Return _instanceNo
        End Get
        Set(ByVal value As Short)
            If _instanceNo <> value Then
                _instanceNo = value
                _items = Nothing
                OnPropertyChanged("InstanceNo")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _childTaskNameId As Integer

    Public Overridable Property ChildTaskNameId() As Integer
        Get
            Return _childTaskNameId
        End Get
        Set(ByVal value As Integer)
            If _childTaskNameId <> value Then
                _childTaskNameId = value
                _items = Nothing
                OnPropertyChanged("ChildTaskNameId")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _childTaskName As String

    Public Overridable Property ChildTaskName() As String
        Get
            Return _childTaskName
        End Get
        Set(ByVal value As String)
            ' Uses the same null-safe change test as TaskName.
            If (_childTaskName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _childTaskName.Equals(value)) OrElse (value Is Nothing AndAlso _childTaskName IsNot Nothing) Then
                _childTaskName = value
                _items = Nothing
                OnPropertyChanged("ChildTaskName")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _childTaskDescription As String

    Public Overridable Property ChildTaskDescription() As String
        Get
            Return _childTaskDescription
        End Get
        Set(ByVal value As String)
            ' Uses the same null-safe change test as TaskName.
            If (_childTaskDescription Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _childTaskDescription.Equals(value)) OrElse (value Is Nothing AndAlso _childTaskDescription IsNot Nothing) Then
                _childTaskDescription = value
                _items = Nothing
                OnPropertyChanged("ChildTaskDescription")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sequence As Integer

    Public Overridable Property Sequence() As Integer
        Get
            Return _sequence
        End Get
        Set(ByVal value As Integer)
            If _sequence <> value Then
                _sequence = value
                _items = Nothing
                OnPropertyChanged("Sequence")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _steps As List(Of MultiTask)

    Public Overridable Property Steps() As List(Of MultiTask)
        Get
            Return _steps
        End Get
        Set(ByVal value As List(Of MultiTask))
            ' List.Equals compares references, so assigning a different list with identical
            ' contents counts as a change. Editing the current list in place raises no event and
            ' does not clear the cached Items.
            If (_steps Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _steps.Equals(value)) OrElse (value Is Nothing AndAlso _steps IsNot Nothing) Then
                _steps = value
                _items = Nothing
                OnPropertyChanged("Steps")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _autoStart As Boolean

    Public Overridable Property AutoStart() As Boolean
        Get
            Return _autoStart
        End Get
        Set(ByVal value As Boolean)
            If _autoStart <> value Then
                _autoStart = value
                _items = Nothing
                OnPropertyChanged("AutoStart")
            End If
        End Set
    End Property

#End Region

#Region " Items Collection "

    ''' <summary>
    ''' Caches the Items snapshot. Each setter clears it to Nothing so that the next read rebuilds
    ''' it from the current fields.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Gets the properties of this object as a dictionary.
    ''' </summary>

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is built only when no cached copy exists. Value-type fields are boxed
            ' into it at build time, so they stay fixed until a setter clears the cache.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("TaskNameId", _taskNameId)
                _items.Add("TaskName", _taskName)
                _items.Add("TaskDescription", _taskDescription)
                _items.Add("ChildTaskNameId", _childTaskNameId)
                _items.Add("ChildTaskName", _childTaskName)
                _items.Add("ChildTaskDescription", _childTaskDescription)
                _items.Add("Sequence", _sequence)
                ' Holds the same list reference as _steps, so in-place edits to the steps show
                ' through the cached dictionary.
                _items.Add("Steps", _steps)
                _items.Add("AutoStart", _autoStart)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Empty/Null Instance "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As MultiTask

    ''' <summary>
    ''' Gets a shared instance with property values set to their empty values.
    ''' </summary>

    Public Overloads Shared ReadOnly Property Empty() As MultiTask
        Get
            ' One instance is shared by every caller once built. Changing a property on the value
            ' returned by Empty changes it for everyone who later reads Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New MultiTask
                With emptyInstance
                    ' Assigning through the setters raises change events whenever a value differs
                    ' from the field default. For example, TaskNameId goes from 0 to
                    ' Integer.MinValue and TaskName goes from Nothing to "", so both notify.
                    .TaskNameId = Integer.MinValue
                    .TaskName = ""
                    .TaskDescription = ""
                    .ChildTaskNameId = Integer.MinValue
                    .ChildTaskName = ""
                    .ChildTaskDescription = ""
                    .Sequence = Integer.MinValue
                    ' _steps is already Nothing, so this assignment is a no-op and raises no
                    ' event.
                    .Steps = Nothing
                    .AutoStart = False
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " Property Information "

    ''' <summary>
    ''' Returns meta information for all the properties in this object.
    ''' </summary>
    Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
        ' The properties are added in declaration order. GetProperty returns Nothing for a name
        ' that does not exist, so each string must match a property exactly.
        Dim propertyInfoList As PropertyInfoCollection = New PropertyInfoCollection()
        Dim itemType As Type = GetType(MultiTask)
        propertyInfoList.Add(itemType.GetProperty("TaskNameId"))
        propertyInfoList.Add(itemType.GetProperty("TaskName"))
        propertyInfoList.Add(itemType.GetProperty("TaskDescription"))
        propertyInfoList.Add(itemType.GetProperty("ChildTaskNameId"))
        propertyInfoList.Add(itemType.GetProperty("ChildTaskName"))
        propertyInfoList.Add(itemType.GetProperty("ChildTaskDescription"))
        propertyInfoList.Add(itemType.GetProperty("Sequence"))
        propertyInfoList.Add(itemType.GetProperty("Steps"))
        propertyInfoList.Add(itemType.GetProperty("AutoStart"))
        Return propertyInfoList
    End Function

    ''' <summary>
    ''' Returns meta information for all the properties in this object ignoring those not expected in a Database.
    ''' </summary>
    Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Leaves out Steps because it has no database column; the reader constructor never reads
        ' it either. CreateReader uses this list, so a nested steps collection is not exposed as a
        ' row value.
        Dim propertyInfoList As PropertyInfoCollection = New PropertyInfoCollection()
        Dim itemType As Type = GetType(MultiTask)
        propertyInfoList.Add(itemType.GetProperty("TaskNameId"))
        propertyInfoList.Add(itemType.GetProperty("TaskName"))
        propertyInfoList.Add(itemType.GetProperty("TaskDescription"))
        propertyInfoList.Add(itemType.GetProperty("ChildTaskNameId"))
        propertyInfoList.Add(itemType.GetProperty("ChildTaskName"))
        propertyInfoList.Add(itemType.GetProperty("ChildTaskDescription"))
        propertyInfoList.Add(itemType.GetProperty("Sequence"))
        propertyInfoList.Add(itemType.GetProperty("AutoStart"))
        Return propertyInfoList
    End Function

#End Region

End Class

''' <summary>
''' Collection of MultiTask Objects
''' </summary>
<Serializable()> _
Public Class MultiTaskList
    Inherits List(Of MultiTask)


#Region " Contructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of a list from an enumerable collection of objects.
    ''' </summary>
    ''' <param name="collection">The collection of objects from which this list should initialize.</param>
    Public Sub New(ByVal collection As IEnumerable(Of MultiTask))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of a list from an <see cref="IDataReader"/> (forward-only, read-only).
    ''' </summary>
    ''' <param name="reader">The reader from which this list should be initialized.</param>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of a list from an <see cref="IDataReader"/> (forward-only, read-only).
    ''' </summary>
    ''' <param name="reader">The reader from which this list should be initialized.</param>
    ''' <param name="closeAfterRead">A flag used to specify whether the reader should be closed after it is read.</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' The Finally block runs even when Read or a row constructor throws. The reader is
        ' therefore still closed, if requested, before the exception propagates.
        Try
            While reader.Read()
                ' Passes False so that the per-row constructor does not close the reader, which
                ' would end this loop after the first row.
                MyBase.Add(New MultiTask(reader, False))
            End While
        Finally
            ' The IsClosed check avoids closing a reader twice. If closeAfterRead is False the
            ' reader is left open at its end position for the caller to manage.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region " Collection Methods "
    ''' <summary>
    ''' Copies the element references into a new List(Of EntityBase). Adding to or removing from the
    ''' result does not affect this list, but the entities themselves are shared.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of MultiTask)
        ' Wraps this list in a reader whose columns come from ReaderPropertyInformation, so the
        ' columns match what the reader constructor can consume (all properties except Steps).
        Return New MxBusinessObjectDataReader(Of MultiTask)(Me, MultiTask.ReaderPropertyInformation)
    End Function

#End Region

End Class


#End Region

#Region "TimeZone"
''' <summary>
''' Class used to represent a time zone
''' </summary>
<Serializable()> Public Class TimeZoneItem
    Inherits EntityBase

#Region " Constructors "

    ''' <summary>
    ''' Leaves Id at 0, TimeZone at Nothing and TimeZoneOffset at 0.0, which are the starting points
    ''' for the change tests in Empty.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the object with the specified property values.
    ''' </summary>

    Public Sub New( _
    ByVal id As Integer, _
    ByVal timeZone As String, _
    ByVal timeZoneOffset As Double)

        _id = id
        _timeZone = timeZone
        _timeZoneOffset = timeZoneOffset

    End Sub


#End Region

#Region " Sub-New Overloads "



    ''' <summary>
    ''' Initializes a new instance of the object from a dictionary.
    ''' </summary>
    ''' <param name="dictionary">The dictionary from which the object should initialize itself.</param>

    Public Sub New( _
        ByVal dictionary As IDictionary)

        ' The fallback for a missing Id is Integer.MinValue, for TimeZone it is Nothing, and for
        ' TimeZoneOffset it is Double.MinValue. These are the same values that Empty uses.
        _id = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Id", Integer.MinValue)
        _timeZone = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TimeZone", CType(Nothing, String))
        _timeZoneOffset = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TimeZoneOffset", Double.MinValue)
    End Sub


#End Region

#Region " Properties "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _id As Integer

    Public Overridable Property Id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            If _id <> value Then
                _id = value
                _items = Nothing
                OnPropertyChanged("Id")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _timeZone As String

    Public Overridable Property TimeZone() As String
        Get
            Return _timeZone
        End Get
        Set(ByVal value As String)
            If (_timeZone Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _timeZone.Equals(value)) OrElse (value Is Nothing AndAlso _timeZone IsNot Nothing) Then
                _timeZone = value
                _items = Nothing
                OnPropertyChanged("TimeZone")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _timeZoneOffset As Double

    Public Overridable Property TimeZoneOffset() As Double
        Get
            Return _timeZoneOffset
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN, whereas NaN <> NaN is always True.
            ' Assigning NaN twice therefore raises only one event. The comparison is exact, so 5.5
            ' against 5.50000001 still counts as a change.
            If Not _timeZoneOffset.Equals(value) Then
                _timeZoneOffset = value
                _items = Nothing
                OnPropertyChanged("TimeZoneOffset")
            End If
        End Set
    End Property

#End Region

#Region " Items Collection "

    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Gets the properties of this object as a dictionary.
    ''' </summary>

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built lazily in the same way as the MultiTask cache and cleared by each setter.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("Id", _id)
                _items.Add("TimeZone", _timeZone)
                _items.Add("TimeZoneOffset", _timeZoneOffset)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Empty/Null Instance "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As TimeZoneItem

    ''' <summary>
    ''' Gets a shared instance with property values set to their empty values.
    ''' </summary>

    Public Overloads Shared ReadOnly Property Empty() As TimeZoneItem
        Get
            ' The instance is created once and shared; changes made to it are seen by every later
            ' reader of Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New TimeZoneItem
                With emptyInstance
                    .Id = Integer.MinValue
                    ' _timeZone is already Nothing, so no event fires. The other two setters do
                    ' fire, because Integer.MinValue and Double.MinValue differ from the defaults
                    ' of 0 and 0.0.
                    .TimeZone = Nothing
                    .TimeZoneOffset = Double.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " Property Information "

    ''' <summary>
    ''' Returns meta information for all the properties in this object.
    ''' </summary>
    Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
        Dim propertyInfoList As PropertyInfoCollection = New PropertyInfoCollection()
        Dim itemType As Type = GetType(TimeZoneItem)
        propertyInfoList.Add(itemType.GetProperty("Id"))
        propertyInfoList.Add(itemType.GetProperty("TimeZone"))
        propertyInfoList.Add(itemType.GetProperty("TimeZoneOffset"))
        Return propertyInfoList
    End Function

    ''' <summary>
    ''' Returns meta information for all the properties in this object ignoring those not expected in a Database.
    ''' </summary>
    Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Every TimeZoneItem property is a stored value, so the reader column list is the full
        ' property list.
        Return PropertyInformation()
    End Function

#End Region

End Class
''' <summary>
''' Typed list of TimeZoneItem. Unlike MultiTaskList it has no reader constructor, so it is filled
''' from an existing collection or one item at a time.
''' </summary>
<Serializable()> _
Public Class TimeZoneList
    Inherits List(Of TimeZoneItem)

#Region " Contructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of a list from an enumerable collection of objects.
    ''' </summary>
    ''' <param name="collection">The collection of objects from which this list should initialize.</param>
    Public Sub New(ByVal collection As IEnumerable(Of TimeZoneItem))
        MyBase.New(collection)
    End Sub

#End Region

#Region " Collection Methods "
    Public Function ToBaseList() As List(Of EntityBase)
        ' Returns a new list of the same item references, typed as EntityBase.
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of TimeZoneItem)
        ' Exposes the list as a reader over Id, TimeZone and TimeZoneOffset, in that order.
        Return New MxBusinessObjectDataReader(Of TimeZoneItem)(Me, TimeZoneItem.ReaderPropertyInformation)
    End Function

#End Region

End Class

#End Region
