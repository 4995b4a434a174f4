' Models a dashboard task status (a task name, its scheduled start and two style strings) and a
' collection that indexes these statuses by task name. Values come from constructor arguments, a
' DataRow or an IDictionary. Items exposes them as a cached name-to-value dictionary that each
' setter invalidates. Key returns Task, and the collection uses it as the lookup key, so it holds
' at most one status per task name. AddRange and TryGetValue add lookup-aware helpers on top of
' that.
Imports System.Xml.Serialization
Imports System.Collections.ObjectModel
Imports RENVATEC.Utilities

Namespace Reporting
    <Serializable()> _
    Public Class DashboardWorkflowTaskStatus
        Inherits MxBusinessObject

#Region " Constructors "

        Public Sub New()
        End Sub

        Public Sub New(ByVal task As String, ByVal scheduledStart As DateTime, ByVal aMStyle As String, ByVal pMStyle As String)
            _task = task
            _scheduledStart = scheduledStart
            _aMStyle = aMStyle
            _pMStyle = pMStyle
        End Sub

        Public Sub New(ByVal row As DataRow)
            ' Passes Nothing as the default for the three strings, while the dictionary
            ' constructor and Empty use String.Empty. A status built with a Nothing Task also has
            ' a Nothing Key.
            _task = MxDataUtility.TryGetValueFromRow(Of String)(row, "Task", Nothing)
            _scheduledStart = MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "ScheduledStart", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
            _aMStyle = MxDataUtility.TryGetValueFromRow(Of String)(row, "AMStyle", Nothing)
            _pMStyle = MxDataUtility.TryGetValueFromRow(Of String)(row, "PMStyle", Nothing)
        End Sub

        Public Sub New(ByVal dictionary As IDictionary)
            _task = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Task", String.Empty)
            _scheduledStart = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "ScheduledStart", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
            _aMStyle = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AMStyle", String.Empty)
            _pMStyle = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "PMStyle", String.Empty)
        End Sub

#End Region

#Region " Overrides "

        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Built on first read and cached until one of the four setters clears it, so it
                ' holds the current values of the four fields.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("Task", _task)
                    _items.Add("ScheduledStart", _scheduledStart)
                    _items.Add("AMStyle", _aMStyle)
                    _items.Add("PMStyle", _pMStyle)
                End If
                Return _items
            End Get
        End Property

#End Region

#Region " Properties "

        Public Shared ReadOnly Property Empty() As DashboardWorkflowTaskStatus
            Get
                ' One shared instance, created on first access and returned on every later call;
                ' changes made through its setters are seen by all callers.
                If _empty Is Nothing Then
                    Dim emptyInstance As New DashboardWorkflowTaskStatus()
                    With emptyInstance
                        .Task = String.Empty
                        .ScheduledStart = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                        .AMStyle = String.Empty
                        .PMStyle = String.Empty
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Reflection-based set of the four property names. Key is not in it, so Key is not part of
        ''' the reader property set.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim info As PropertyInfoCollection = New PropertyInfoCollection
            Dim type As System.Type = GetType(DashboardWorkflowTaskStatus)

            info.Add(type.GetProperty("Task"))
            info.Add(type.GetProperty("ScheduledStart"))
            info.Add(type.GetProperty("AMStyle"))
            info.Add(type.GetProperty("PMStyle"))

            Return info
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return DashboardWorkflowTaskStatus.PropertyInformation()
        End Function

#End Region

#Region " Properties "

        Public Overridable Property Task() As String
            Get
                Return _task
            End Get
            Set(ByVal Value As String)
                _task = Value
                ' As in every setter here, clearing _items forces Items to be rebuilt with the new
                ' value.
                _items = Nothing
            End Set
        End Property

        Public Overridable Property ScheduledStart() As DateTime
            Get
                Return _scheduledStart
            End Get
            Set(ByVal Value As DateTime)
                _scheduledStart = Value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property AMStyle() As String
            Get
                Return _aMStyle
            End Get
            Set(ByVal Value As String)
                _aMStyle = Value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property PMStyle() As String
            Get
                Return _pMStyle
            End Get
            Set(ByVal Value As String)
                _pMStyle = Value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' Key is just Task. If Task is set after the item is in the collection, KeyedCollection
        ''' keeps it indexed under the old name, so lookups by the new name fail.
        ''' </summary>
        Public ReadOnly Property Key() As String
            Get
                Return Task
            End Get
        End Property

#End Region

#Region " Private Variables "

        Private _task As String
        Private _scheduledStart As Date
        Private _aMStyle As String
        Private _pMStyle As String
        Private Shared _empty As DashboardWorkflowTaskStatus
        Private _items As Dictionary(Of String, Object)

#End Region

    End Class

    <Serializable()> _
    Public Class DashboardWorkflowTaskStatusCollection
        Inherits KeyedCollection(Of String, DashboardWorkflowTaskStatus)

#Region " Constructors "

        Public Sub New()
        End Sub

#End Region

#Region " Overrides "

        ''' <summary>
        ''' KeyedCollection calls this on insert to index the item. String keys use the default
        ''' comparer, so "Open" and "open" are distinct keys.
        ''' </summary>
        Protected Overrides Function GetKeyForItem(ByVal item As DashboardWorkflowTaskStatus) As String
            Return item.Key
        End Function

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Uses Add, which throws ArgumentException when two rows share a Task value; rows added
        ''' before the duplicate stay in the collection.
        ''' </summary>
        Public Sub New(ByVal table As DataTable)
            For Each row As DataRow In table.Rows
                Me.Add(New DashboardWorkflowTaskStatus(row))
            Next
        End Sub

#End Region

        Public Function CreateReader() As MxBusinessObjectDataReader(Of DashboardWorkflowTaskStatus)
            Return New MxBusinessObjectDataReader(Of DashboardWorkflowTaskStatus)(Me, DashboardWorkflowTaskStatus.ReaderPropertyInformation)
        End Function

        ''' <summary>
        ''' Unlike Add, this skips items whose Key is already present, so the first one wins.
        ''' Example: with "A" held, adding A, B, B adds only the first B.
        ''' </summary>
        Public Overloads Sub AddRange(ByVal rangeToAdd As IList(Of DashboardWorkflowTaskStatus))
            For Each item As DashboardWorkflowTaskStatus In rangeToAdd
                If Not Me.Contains(item.Key) Then
                    Me.Add(item)
                End If
            Next
        End Sub

        ''' <summary>
        ''' A Sub rather than a Function: the result is written to value. When key is absent, value
        ''' becomes defaultValue, which is Nothing unless one is given.
        ''' </summary>
        Public Overloads Sub TryGetValue(ByVal key As String, ByRef value As DashboardWorkflowTaskStatus, Optional ByVal defaultValue As DashboardWorkflowTaskStatus = Nothing)
            If Me.Contains(key) Then
                value = Me.Item(key)
            Else
                value = defaultValue
            End If
        End Sub

    End Class
End Namespace
