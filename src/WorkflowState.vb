' Models a workflow instance record: instance and template IDs, a business date, the entity it
' belongs to, a description, a previous status code, free-form data text, an error message, and
' flags for refresh, pending-task checks and completion. Each setter compares the new value with
' the stored one and, only on a change, stores it, drops the cached Items dictionary and raises
' OnPropertyChanged, so unchanged assignments raise no notification. Values arrive through the
' full constructor or a dictionary. Items and PropertyInformation present the twelve properties in
' one shared order, and Empty returns one lazily created shared placeholder.
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Reflection
Imports RENVATEC.Utilities

''' <summary>
'''<para>Represents a WorkflowState business object.</para>
''' </summary>
<Serializable()>
Public Class WorkflowState
    Inherits EntityBase

#Region "Fields (14) "

    ''' <summary>
    ''' Starts at Long.MinValue rather than zero, the same value Empty assigns; the other numeric
    ''' fields start at zero.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _instanceID As Long = Long.MinValue

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _templateID As Long

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _businessDate As Date

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _entityID As Long

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _entity As String

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _description As String

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _previousInstanceStatus As Integer

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _data As String

    ''' <summary>
    ''' Defaults to True for a new instance, matching the dictionary constructor's fallback and the
    ''' value Empty sets.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _refreshRequired As Boolean = True

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _checkPendingTasks As Boolean = False

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _errorMessage As String

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _isCompleted As Boolean = False

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private Shared _empty As WorkflowState

    ''' <summary>
    ''' Cached result of Items, cleared by every setter that records a change.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region 'Fields

#Region "Properties (14) "

    Public Overridable Property InstanceID As Long
        Get
            Return _instanceID
        End Get
        Set(value As Long)
            ' For a value type, CObj boxes the value and never gives Nothing, so only the middle
            ' test matters: the assignment goes through just when Equals reports a different
            ' value. For example, setting 5 when the field holds 5 does nothing, while setting 6
            ' stores it, clears the cache and raises InstanceID.
            If (CObj(_instanceID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _instanceID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_instanceID) IsNot Nothing) Then
                _instanceID = value
                _items = Nothing
                OnPropertyChanged("InstanceID")
            End If
        End Set
    End Property

    Public Overridable Property TemplateID As Long
        Get
            Return _templateID
        End Get
        Set(value As Long)
            If (CObj(_templateID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _templateID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_templateID) IsNot Nothing) Then
                _templateID = value
                _items = Nothing
                OnPropertyChanged("TemplateID")
            End If
        End Set
    End Property

    Public Overridable Property BusinessDate As Date
        Get
            Return _businessDate
        End Get
        Set(value As Date)
            ' Date.Equals compares the full value including time, so two values on the same day
            ' with different times count as a change.
            If (CObj(_businessDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _businessDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_businessDate) IsNot Nothing) Then
                _businessDate = value
                _items = Nothing
                OnPropertyChanged("BusinessDate")
            End If
        End Set
    End Property

    Public Overridable Property EntityID As Long
        Get
            Return _entityID
        End Get
        Set(value As Long)
            If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property Entity As String
        Get
            Return _entity
        End Get
        Set(value As String)
            ' For strings the Nothing tests are real: both Nothing to text and text to Nothing
            ' count as changes. _entity.Equals is reached only when both values are not Nothing,
            ' because the first clause catches a Nothing field and AndAlso stops on a Nothing
            ' value. String.Equals is ordinal and case-sensitive, so changing only the letter case
            ' also counts.
            If (_entity Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso _entity IsNot Nothing) Then
                _entity = value
                _items = Nothing
                OnPropertyChanged("Entity")
            End If
        End Set
    End Property

    Public Overridable Property Description As String
        Get
            Return _description
        End Get
        Set(value As String)
            If (_description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property PreviousInstanceStatus As Integer
        Get
            Return _previousInstanceStatus
        End Get
        Set(value As Integer)
            If (CObj(_previousInstanceStatus) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _previousInstanceStatus.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_previousInstanceStatus) IsNot Nothing) Then
                _previousInstanceStatus = value
                _items = Nothing
                OnPropertyChanged("PreviousInstanceStatus")
            End If
        End Set
    End Property

    Public Overridable Property Data As String
        Get
            Return _data
        End Get
        Set(value As String)
            ' Assigning String.Empty to a field that holds Nothing counts as a change and raises a
            ' notification.
            If (_data Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _data.Equals(value)) OrElse (value Is Nothing AndAlso _data IsNot Nothing) Then
                _data = value
                _items = Nothing
                OnPropertyChanged("Data")
            End If
        End Set
    End Property

    Public Overridable Property RefreshRequired As Boolean
        Get
            Return _refreshRequired
        End Get
        Set(value As Boolean)
            ' Because the field starts True, assigning True to a new instance raises nothing;
            ' assigning False does.
            If (CObj(_refreshRequired) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _refreshRequired.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_refreshRequired) IsNot Nothing) Then
                _refreshRequired = value
                _items = Nothing
                OnPropertyChanged("RefreshRequired")
            End If
        End Set
    End Property

    Public Overridable Property CheckPendingTasks As Boolean
        Get
            Return _checkPendingTasks
        End Get
        Set(value As Boolean)
            ' The field starts False, so on a new instance only assigning True stores anything and
            ' notifies.
            If (CObj(_checkPendingTasks) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _checkPendingTasks.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_checkPendingTasks) IsNot Nothing) Then
                _checkPendingTasks = value
                _items = Nothing
                OnPropertyChanged("CheckPendingTasks")
            End If
        End Set
    End Property

    Public Overridable Property ErrorMessage As String
        Get
            Return _errorMessage
        End Get
        Set(value As String)
            If (_errorMessage Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _errorMessage.Equals(value)) OrElse (value Is Nothing AndAlso _errorMessage IsNot Nothing) Then
                _errorMessage = value
                _items = Nothing
                OnPropertyChanged("ErrorMessage")
            End If
        End Set
    End Property

    Public Overridable Property IsCompleted As Boolean
        Get
            Return _isCompleted
        End Get
        Set(value As Boolean)
            If (CObj(_isCompleted) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _isCompleted.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_isCompleted) IsNot Nothing) Then
                _isCompleted = value
                _items = Nothing
                OnPropertyChanged("IsCompleted")
            End If
        End Set
    End Property

    <XmlIgnore()>
    Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of System.String, System.Object)
        Get
            ' Keys are added in the same order PropertyInformation lists the properties. Values
            ' are read at build time, and later setter changes reach callers only because the
            ' setters clear this cache.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("InstanceID", _instanceID)
                _items.Add("TemplateID", _templateID)
                _items.Add("BusinessDate", _businessDate)
                _items.Add("EntityID", _entityID)
                _items.Add("Entity", _entity)
                _items.Add("Description", _description)
                _items.Add("PreviousInstanceStatus", _previousInstanceStatus)
                _items.Add("Data", _data)
                _items.Add("RefreshRequired", _refreshRequired)
                _items.Add("CheckPendingTasks", _checkPendingTasks)
                _items.Add("ErrorMessage", _errorMessage)
                _items.Add("IsCompleted", _isCompleted)
            End If
            Return _items
        End Get
    End Property

    Public Shared ReadOnly Property [Empty] As WorkflowState
        Get
            ' Built through the setters, so only assignments that differ from the field
            ' initializers raise OnPropertyChanged. InstanceID, RefreshRequired, CheckPendingTasks
            ' and IsCompleted already hold the assigned values. TemplateID, EntityID and
            ' PreviousInstanceStatus move from zero to MinValue, and the string fields move from
            ' Nothing to String.Empty. The one instance is shared by every caller.
            If _empty Is Nothing Then
                Dim emptyInstance As New WorkflowState
                emptyInstance.InstanceID = Long.MinValue
                emptyInstance.TemplateID = Long.MinValue
                emptyInstance.BusinessDate = MxConstants.DATETIME_NULL
                emptyInstance.EntityID = Long.MinValue
                emptyInstance.Entity = String.Empty
                emptyInstance.Description = String.Empty
                emptyInstance.PreviousInstanceStatus = Integer.MinValue
                emptyInstance.Data = String.Empty
                emptyInstance.RefreshRequired = True
                emptyInstance.CheckPendingTasks = False
                emptyInstance.ErrorMessage = String.Empty
                emptyInstance.IsCompleted = False
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region 'Properties

#Region "Constructors (3) "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Assigns fields directly, bypassing the setters, so no OnPropertyChanged is raised; the Items
    ''' cache, still Nothing, is built from these values on first read.
    ''' </summary>
    Public Sub New(instanceID As Long, templateID As Long, businessDate As Date, entityID As Long, entity As String, description As String, previousInstanceStatus As Integer, data As String, refreshRequired As Boolean, checkPendingTasks As Boolean, errorMessage As String, isCompleted As Boolean)
        MyBase.New()
        _instanceID = instanceID
        _templateID = templateID
        _businessDate = businessDate
        _entityID = entityID
        _entity = entity
        _description = description
        _previousInstanceStatus = previousInstanceStatus
        _data = data
        _refreshRequired = refreshRequired
        _checkPendingTasks = checkPendingTasks
        _errorMessage = errorMessage
        _isCompleted = isCompleted
    End Sub

    ''' <summary>
    ''' The fallback passed for each key is the same value Empty assigns, including True for
    ''' RefreshRequired and MxConstants.DATETIME_NULL for BusinessDate. These calls go through
    ''' DataHelper rather than MxDataUtility. Fields are written directly, so no change notification
    ''' is raised.
    ''' </summary>
    Public Sub New(dictionary As System.Collections.IDictionary)
        MyBase.New()
        Me._instanceID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "InstanceID", Long.MinValue)
        Me._templateID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TemplateID", Long.MinValue)
        Me._businessDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "BusinessDate", MxConstants.DATETIME_NULL)
        Me._entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        Me._entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
        Me._description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        Me._previousInstanceStatus = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PreviousInstanceStatus", Integer.MinValue)
        Me._data = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Data", String.Empty)
        Me._refreshRequired = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "RefreshRequired", True)
        Me._checkPendingTasks = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "CheckPendingTasks", False)
        Me._errorMessage = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ErrorMessage", String.Empty)
        Me._isCompleted = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsCompleted", False)
    End Sub

#End Region

#Region "Methods (2) "

    ''' <summary>
    ''' Returns a new collection on each call, listing all twelve properties in declaration order.
    ''' GetProperty returns Nothing for a name with no matching public property, so renaming a
    ''' property requires updating its string here.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim infoCol As New PropertyInfoCollection
        Dim t As Type = GetType(WorkflowState)
        infoCol.Add(t.GetProperty("InstanceID"))
        infoCol.Add(t.GetProperty("TemplateID"))
        infoCol.Add(t.GetProperty("BusinessDate"))
        infoCol.Add(t.GetProperty("EntityID"))
        infoCol.Add(t.GetProperty("Entity"))
        infoCol.Add(t.GetProperty("Description"))
        infoCol.Add(t.GetProperty("PreviousInstanceStatus"))
        infoCol.Add(t.GetProperty("Data"))
        infoCol.Add(t.GetProperty("RefreshRequired"))
        infoCol.Add(t.GetProperty("CheckPendingTasks"))
        infoCol.Add(t.GetProperty("ErrorMessage"))
        infoCol.Add(t.GetProperty("IsCompleted"))
        Return infoCol

    End Function

    ''' <summary>
    ''' Delegates so that reader consumers and other callers share one property list; any change to
    ''' PropertyInformation applies to both.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

        Return PropertyInformation()

    End Function

#End Region

End Class
