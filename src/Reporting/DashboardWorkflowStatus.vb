' Holds one dashboard workflow task (an id, a description, a status and four timestamps) and a
' list type that builds such tasks from a DataTable. A task can be filled from constructor
' arguments, a DataRow or an IDictionary. It exposes its values through Items, a name-to-value
' dictionary that is built on first read and dropped by every setter. Empty, Items and
' PropertyInformation all use the same seven names. DashboardWorkflowTaskList.CreateReader hands
' that property set, together with the list, to MxBusinessObjectDataReader.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

Namespace Reporting
    <Serializable()> _
    Public Class DashboardWorkflowTask
        Inherits MxBusinessObject

#Region " Constructors "

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Assigns the fields directly rather than through the setters; _items is still Nothing at
        ''' this point, so there is no cached dictionary to clear.
        ''' </summary>
        Public Sub New(ByVal taskID As Long, ByVal description As String, ByVal statusID As Integer, ByVal startTime As DateTime, ByVal finishTime As DateTime, ByVal holderStartTime As DateTime, ByVal holderEndTime As DateTime)
            _taskID = taskID
            _description = description
            _statusID = statusID
            _startTime = startTime
            _finishTime = finishTime
            _holderStartTime = holderStartTime
            _holderEndTime = holderEndTime
        End Sub

        ''' <summary>
        ''' Each lookup names a column and passes a default: Long.MinValue and Integer.MinValue for
        ''' the ids, DATETIME_NULL for the times. Description's default here is Nothing, while the
        ''' dictionary constructor and Empty use String.Empty, so tasks built the two ways can
        ''' differ in Description.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            _taskID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "TaskID", Long.MinValue)
            _description = MxDataUtility.TryGetValueFromRow(Of String)(row, "Description", Nothing)
            _statusID = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "StatusID", Integer.MinValue)
            _startTime = MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "StartTime", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
            _finishTime = MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "FinishTime", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
            _holderStartTime = MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "HolderStartTime", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
            _holderEndTime = MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "HolderEndTime", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        End Sub

        ''' <summary>
        ''' Reads the same seven key names that Items writes, with String.Empty rather than Nothing
        ''' as the Description default.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _taskID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "TaskID", Long.MinValue)
            _description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
            _statusID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "StatusID", Integer.MinValue)
            _startTime = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "StartTime", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
            _finishTime = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "FinishTime", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
            _holderStartTime = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "HolderStartTime", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
            _holderEndTime = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "HolderEndTime", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        End Sub

#End Region

#Region " Overrides "

        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Built lazily and cached: the first read after construction, or after any setter,
                ' copies the seven fields into a new dictionary. Later reads return that same
                ' instance until a setter clears _items. The values are copied when the dictionary
                ' is built, so a field change that does not clear _items would leave stale values
                ' here.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("TaskID", _taskID)
                    _items.Add("Description", _description)
                    _items.Add("StatusID", _statusID)
                    _items.Add("StartTime", _startTime)
                    _items.Add("FinishTime", _finishTime)
                    _items.Add("HolderStartTime", _holderStartTime)
                    _items.Add("HolderEndTime", _holderEndTime)
                End If
                Return _items
            End Get
        End Property

#End Region

#Region " Properties "

        Public Shared ReadOnly Property Empty() As DashboardWorkflowTask
            Get
                ' Created on first access and kept in a shared field, so every later call returns
                ' the same object. Setting its properties changes it for all callers. The local
                ' instance is stored in _empty only after all its values are set.
                If _empty Is Nothing Then
                    Dim emptyInstance As New DashboardWorkflowTask()
                    With emptyInstance
                        .TaskID = Long.MinValue
                        .Description = String.Empty
                        .StatusID = Integer.MinValue
                        .StartTime = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                        .FinishTime = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                        .HolderStartTime = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                        .HolderEndTime = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Builds a new collection on each call from seven property names looked up by reflection.
        ''' Type.GetProperty returns Nothing for a name with no matching public property, so
        ''' renaming a property also needs the string here changed.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim info As PropertyInfoCollection = New PropertyInfoCollection
            Dim type As System.Type = GetType(DashboardWorkflowTask)

            info.Add(type.GetProperty("TaskID"))
            info.Add(type.GetProperty("Description"))
            info.Add(type.GetProperty("StatusID"))
            info.Add(type.GetProperty("StartTime"))
            info.Add(type.GetProperty("FinishTime"))
            info.Add(type.GetProperty("HolderStartTime"))
            info.Add(type.GetProperty("HolderEndTime"))

            Return info
        End Function

        ''' <summary>
        ''' Returns the same property set as PropertyInformation, as a new collection on each call;
        ''' the list's CreateReader uses it.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return DashboardWorkflowTask.PropertyInformation()
        End Function

#End Region

#Region " Properties "

        Public Overridable Property TaskID() As Long
            Get
                Return _taskID
            End Get
            Set(ByVal Value As Long)
                _taskID = Value
                ' Every setter follows this pattern: store the value, then clear _items so the
                ' next read of Items rebuilds it with the new value.
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Description() As String
            Get
                Return _description
            End Get
            Set(ByVal Value As String)
                _description = Value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property StatusID() As Integer
            Get
                Return _statusID
            End Get
            Set(ByVal Value As Integer)
                _statusID = Value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property StartTime() As DateTime
            Get
                Return _startTime
            End Get
            Set(ByVal Value As DateTime)
                _startTime = Value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property FinishTime() As DateTime
            Get
                Return _finishTime
            End Get
            Set(ByVal Value As DateTime)
                _finishTime = Value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property HolderStartTime() As DateTime
            Get
                Return _holderStartTime
            End Get
            Set(ByVal Value As DateTime)
                _holderStartTime = Value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property HolderEndTime() As DateTime
            Get
                Return _holderEndTime
            End Get
            Set(ByVal Value As DateTime)
                _holderEndTime = Value
                _items = Nothing
            End Set
        End Property

#End Region

#Region " Private Variables "

        Private _taskID As Long
        Private _description As String
        Private _statusID As Integer
        ''' <summary>
        ''' The time fields are declared as Date, which is the same type as DateTime in VB.
        ''' </summary>
        Private _startTime As Date
        Private _finishTime As Date
        Private _holderStartTime As Date
        Private _holderEndTime As Date
        Private Shared _empty As DashboardWorkflowTask
        ''' <summary>
        ''' Cache behind Items; Nothing means it must be rebuilt on the next read.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

#End Region

    End Class

    <Serializable()> _
    Public Class DashboardWorkflowTaskList
        Inherits List(Of DashboardWorkflowTask)

#Region " Constructors "

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Adds one task per row, in table row order; repeated TaskIDs are all kept, since this is
        ''' a plain list.
        ''' </summary>
        Public Sub New(ByVal table As DataTable)
            For Each row As DataRow In table.Rows
                Me.Add(New DashboardWorkflowTask(row))
            Next
        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Copies the current items into a new list typed as the base class. The task objects are
        ''' shared, but adding to or removing from either list does not affect the other.
        ''' </summary>
        Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
            Return New List(Of MxBusinessObject)(Me.ToArray)
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of DashboardWorkflowTask)
            ' Passes this list itself along with the reader property set; no copy of the items is
            ' made here.
            Return New MxBusinessObjectDataReader(Of DashboardWorkflowTask)(Me, DashboardWorkflowTask.ReaderPropertyInformation())
        End Function

#End Region

    End Class
End Namespace
