' Represents a job record with a payroll flag, clock-in and clock-out values, and labour category
' and type data, plus a list type that loads, copies and re-exposes jobs. Each property setter
' compares the new value with the stored one. Only on a real change does it store the value, clear
' the cached Items dictionary and raise OnPropertyChanged with the property's name. The reader and
' dictionary constructors write fields directly, using Long.MinValue and Integer.MinValue as
' number fallbacks, the same values the shared Empty instance holds. PropertyInformation collects
' the properties by reflection, and JobList.CreateReader passes that set to
' MxBusinessObjectDataReader together with the list.
Imports System.Configuration
Imports System.Data
Imports Brinofen.Common
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities


<Serializable()> _
Public Class Job
    Inherits EntityBase

#Region "Fields"

    ''' <summary>
    ''' The DebuggerBrowsable attributes hide these backing fields in debugger windows, leaving the
    ''' properties as the visible view of the values.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _jobID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _name As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sortOrder As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _calculatePayroll As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _earlyClockIn As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _earlyClockOut As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lateClockIn As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lateClockOut As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _labourAgeCategoryID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _labourTypeID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _labourTypeCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _overridePayrate As Nullable(Of Boolean)

    ''' <summary>
    ''' Created the first time Empty is read and reused afterwards.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As Job
    ''' <summary>
    ''' Cache for Items. Nothing means it will be rebuilt on the next read.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region "Properties"


    Public Overridable Property JobID() As Long
        Get
            Return _jobID
        End Get
        Set(ByVal value As Long)
            ' Assigning the current value again does nothing, so no change event is raised and the
            ' cache survives. The other numeric and Boolean setters use the same test.
            If Not _jobID = value Then
                _jobID = value
                _items = Nothing
                OnPropertyChanged("JobID")
            End If
        End Set
    End Property


    Public Overridable Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            ' AndAlso binds tighter than OrElse, so the test is true in three cases: only the old
            ' value is Nothing, both are set and differ, or only the new value is Nothing. The
            ' first clause is checked first, so _name.Equals is never called while _name is
            ' Nothing. For example, Nothing to "A" and "A" to Nothing both count as changes, while
            ' "A" to "A" and Nothing to Nothing do not. String.Equals is ordinal, so "a" to "A" is
            ' a change.
            If _name Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _name.Equals(value) OrElse value Is Nothing AndAlso _name IsNot Nothing) Then
                _name = value
                _items = Nothing
                OnPropertyChanged("Name")
            End If
        End Set
    End Property


    Public Overridable Property SortOrder() As Integer
        Get
            Return _sortOrder
        End Get
        Set(ByVal value As Integer)
            If Not _sortOrder = value Then
                _sortOrder = value
                _items = Nothing
                OnPropertyChanged("SortOrder")
            End If
        End Set
    End Property


    Public Overridable Property CalculatePayroll() As Boolean
        Get
            Return _calculatePayroll
        End Get
        Set(ByVal value As Boolean)
            If Not _calculatePayroll = value Then
                _calculatePayroll = value
                _items = Nothing
                OnPropertyChanged("CalculatePayroll")
            End If
        End Set
    End Property


    Public Overridable Property EarlyClockIn() As Integer
        Get
            Return _earlyClockIn
        End Get
        Set(ByVal value As Integer)
            If Not _earlyClockIn = value Then
                _earlyClockIn = value
                _items = Nothing
                OnPropertyChanged("EarlyClockIn")
            End If
        End Set
    End Property


    Public Overridable Property EarlyClockOut() As Integer
        Get
            Return _earlyClockOut
        End Get
        Set(ByVal value As Integer)
            If Not _earlyClockOut = value Then
                _earlyClockOut = value
                _items = Nothing
                OnPropertyChanged("EarlyClockOut")
            End If
        End Set
    End Property


    Public Overridable Property LateClockIn() As Integer
        Get
            Return _lateClockIn
        End Get
        Set(ByVal value As Integer)
            If Not _lateClockIn = value Then
                _lateClockIn = value
                _items = Nothing
                OnPropertyChanged("LateClockIn")
            End If
        End Set
    End Property


    Public Overridable Property LateClockOut() As Integer
        Get
            Return _lateClockOut
        End Get
        Set(ByVal value As Integer)
            If Not _lateClockOut = value Then
                _lateClockOut = value
                _items = Nothing
                OnPropertyChanged("LateClockOut")
            End If
        End Set
    End Property


    Public Overridable Property LabourAgeCategoryID() As Integer
        Get
            Return _labourAgeCategoryID
        End Get
        Set(ByVal value As Integer)
            If Not _labourAgeCategoryID = value Then
                _labourAgeCategoryID = value
                _items = Nothing
                OnPropertyChanged("LabourAgeCategoryID")
            End If
        End Set
    End Property


    Public Overridable Property LabourTypeID() As Integer
        Get
            Return _labourTypeID
        End Get
        Set(ByVal value As Integer)
            If Not _labourTypeID = value Then
                _labourTypeID = value
                _items = Nothing
                OnPropertyChanged("LabourTypeID")
            End If
        End Set
    End Property


    Public Overridable Property LabourTypeCode() As String
        Get
            Return _labourTypeCode
        End Get
        Set(ByVal value As String)
            ' Uses the same Nothing-aware test as Name: only a real difference, including a switch
            ' to or from Nothing, updates the value and raises the event.
            If _labourTypeCode Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _labourTypeCode.Equals(value) OrElse value Is Nothing AndAlso _labourTypeCode IsNot Nothing) Then
                _labourTypeCode = value
                _items = Nothing
                OnPropertyChanged("LabourTypeCode")
            End If
        End Set
    End Property


    Public Overridable Property OverridePayrate() As Nullable(Of Boolean)
        Get
            Return _overridePayrate
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            ' The value is left alone when both are empty or both hold the same Boolean. Any other
            ' pair, such as empty to False or True to empty, counts as a change.
            If Not (Not _overridePayrate.HasValue AndAlso Not value.HasValue OrElse (_overridePayrate.HasValue AndAlso value.HasValue AndAlso _overridePayrate.Value.Equals(value.Value))) Then
                _overridePayrate = value
                _items = Nothing
                OnPropertyChanged("OverridePayrate")
            End If
        End Set
    End Property


#End Region
    

#Region "Constructors"


    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Assigns fields directly, so no change notifications are raised while the object is being
    ''' built.
    ''' </summary>
    Public Sub New(ByVal jobID As Long, ByVal name As String, ByVal sortOrder As Integer, ByVal calculatePayroll As Boolean, ByVal earlyClockIn As Integer, ByVal earlyClockOut As Integer, ByVal lateClockIn As Integer, ByVal lateClockOut As Integer, ByVal labourAgeCategoryID As Integer, ByVal labourTypeID As Integer, ByVal labourTypeCode As String, ByVal overridePayrate As Nullable(Of Boolean))
        MyBase.New()
        _jobID = jobID
        _name = name
        _sortOrder = sortOrder
        _calculatePayroll = calculatePayroll
        _earlyClockIn = earlyClockIn
        _earlyClockOut = earlyClockOut
        _lateClockIn = lateClockIn
        _lateClockOut = lateClockOut
        _labourAgeCategoryID = labourAgeCategoryID
        _labourTypeID = labourTypeID
        _labourTypeCode = labourTypeCode
        _overridePayrate = overridePayrate
    End Sub

    ''' <summary>
    ''' Closes the reader after reading its current row, so this form suits a single-row read.
    ''' JobList uses the two-argument form with False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Missing numbers fall back to Long.MinValue or Integer.MinValue and CalculatePayroll to
        ' False, matching Empty. Strings fall back to Nothing here, while Empty uses String.Empty.
        _jobID = DataHelper.TryGetValueFromReader(Of Long)(reader, "JobID", Long.MinValue)
        _name = DataHelper.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
        _sortOrder = DataHelper.TryGetValueFromReader(Of Integer)(reader, "SortOrder", Integer.MinValue)
        _calculatePayroll = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "CalculatePayroll", False)
        _earlyClockIn = DataHelper.TryGetValueFromReader(Of Integer)(reader, "EarlyClockIn", Integer.MinValue)
        _earlyClockOut = DataHelper.TryGetValueFromReader(Of Integer)(reader, "EarlyClockOut", Integer.MinValue)
        _lateClockIn = DataHelper.TryGetValueFromReader(Of Integer)(reader, "LateClockIn", Integer.MinValue)
        _lateClockOut = DataHelper.TryGetValueFromReader(Of Integer)(reader, "LateClockOut", Integer.MinValue)
        _labourAgeCategoryID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "LabourAgeCategoryID", Integer.MinValue)
        _labourTypeID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "LabourTypeID", Integer.MinValue)
        _labourTypeCode = DataHelper.TryGetValueFromReader(Of String)(reader, "LabourTypeCode", Nothing)
        ' When no value is available, OverridePayrate stays without a value, so code reading the
        ' property must check HasValue.
        _overridePayrate = DataHelper.TryGetValueFromReader(Of Nullable(Of Boolean))(reader, "OverridePayrate", Nothing)
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Unlike the reader constructor, missing strings fall back to String.Empty. The numeric
    ''' fallbacks are the same MinValue markers.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _jobID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "JobID", Long.MinValue)
        _name = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
        _sortOrder = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "SortOrder", Integer.MinValue)
        _calculatePayroll = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "CalculatePayroll", False)
        _earlyClockIn = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "EarlyClockIn", Integer.MinValue)
        _earlyClockOut = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "EarlyClockOut", Integer.MinValue)
        _lateClockIn = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "LateClockIn", Integer.MinValue)
        _lateClockOut = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "LateClockOut", Integer.MinValue)
        _labourAgeCategoryID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "LabourAgeCategoryID", Integer.MinValue)
        _labourTypeID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "LabourTypeID", Integer.MinValue)
        _labourTypeCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LabourTypeCode", String.Empty)
        _overridePayrate = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Boolean))(dictionary, "OverridePayrate", Nothing)
    End Sub

    ''' <summary>
    ''' Copies through the setters, so OnPropertyChanged is raised for each value that differs from
    ''' a new object's defaults. For example, a JobID of 5 replacing 0 raises it, while a False
    ''' CalculatePayroll matching the default raises nothing.
    ''' </summary>
    Public Sub New(ByVal source As Job)
        JobID = source.JobID
        Name = source.Name
        SortOrder = source.SortOrder
        CalculatePayroll = source.CalculatePayroll
        EarlyClockIn = source.EarlyClockIn
        EarlyClockOut = source.EarlyClockOut
        LateClockIn = source.LateClockIn
        LateClockOut = source.LateClockOut
        LabourAgeCategoryID = source.LabourAgeCategoryID
        LabourTypeID = source.LabourTypeID
        LabourTypeCode = source.LabourTypeCode
        OverridePayrate = source.OverridePayrate
    End Sub

#End Region

#Region "Methods"

    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built from the fields on first read and kept until a setter changes a value. Boxing
            ' the nullable OverridePayrate stores Nothing when it is empty and a plain Boolean
            ' when it is set.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("JobID", _jobID)
                _items.Add("Name", _name)
                _items.Add("SortOrder", _sortOrder)
                _items.Add("CalculatePayroll", _calculatePayroll)
                _items.Add("EarlyClockIn", _earlyClockIn)
                _items.Add("EarlyClockOut", _earlyClockOut)
                _items.Add("LateClockIn", _lateClockIn)
                _items.Add("LateClockOut", _lateClockOut)
                _items.Add("LabourAgeCategoryID", _labourAgeCategoryID)
                _items.Add("LabourTypeID", _labourTypeID)
                _items.Add("LabourTypeCode", _labourTypeCode)
                _items.Add("OverridePayrate", _overridePayrate)
            End If
            Return _items
        End Get
    End Property


    Public Shared ReadOnly Property Empty() As Job
        Get
            ' Filled through the setters, so change events fire on this new instance before it is
            ' shared. OverridePayrate starts out empty, so setting it to Nothing raises nothing.
            ' Once stored, the same instance is returned to every caller.
            If _empty Is Nothing Then
                Dim emptyInstance As New Job
                With emptyInstance
                    .JobID = Long.MinValue
                    .Name = String.Empty
                    .SortOrder = Integer.MinValue
                    .CalculatePayroll = False
                    .EarlyClockIn = Integer.MinValue
                    .EarlyClockOut = Integer.MinValue
                    .LateClockIn = Integer.MinValue
                    .LateClockOut = Integer.MinValue
                    .LabourAgeCategoryID = Integer.MinValue
                    .LabourTypeID = Integer.MinValue
                    .LabourTypeCode = String.Empty
                    .OverridePayrate = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property


    ''' <summary>
    ''' The name strings must match the property names exactly, since GetProperty returns Nothing
    ''' for a name it does not find.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim info As New PropertyInfoCollection
        Dim jobType As Type = GetType(Job)

        info.Add(jobType.GetProperty("JobID"))
        info.Add(jobType.GetProperty("Name"))
        info.Add(jobType.GetProperty("SortOrder"))
        info.Add(jobType.GetProperty("CalculatePayroll"))
        info.Add(jobType.GetProperty("EarlyClockIn"))
        info.Add(jobType.GetProperty("EarlyClockOut"))
        info.Add(jobType.GetProperty("LateClockIn"))
        info.Add(jobType.GetProperty("LateClockOut"))
        info.Add(jobType.GetProperty("LabourAgeCategoryID"))
        info.Add(jobType.GetProperty("LabourTypeID"))
        info.Add(jobType.GetProperty("LabourTypeCode"))
        info.Add(jobType.GetProperty("OverridePayrate"))

        Return info
    End Function


    ''' <summary>
    ''' Returns the same property set as PropertyInformation; this is the set CreateReader hands to
    ''' the data reader.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return Job.PropertyInformation
    End Function

#End Region


End Class


<Serializable()> _
Public Class JobList
    Inherits List(Of Job)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of Job))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' The Finally block closes the reader even when reading a row throws, but only when
        ' closeAfterRead is True and the reader is still open. With False, the caller stays
        ' responsible for closing it.
        Try
            While reader.Read()
                ' False stops each row constructor from closing the reader between rows.
                Me.Add(New Job(reader, False))
            End While
        Finally
            If reader.IsClosed = False Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The new list holds the same Job instances, typed as EntityBase.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    ''' <summary>
    ''' The properties passed to the reader come from ReaderPropertyInformation, which returns the
    ''' full PropertyInformation set.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of Job)
        Return New MxBusinessObjectDataReader(Of Job)(Me, Job.ReaderPropertyInformation())
    End Function

    ''' <summary>
    ''' Each item is copied with the Job copy constructor, so the new list holds new Job objects and
    ''' changing a property on one leaves the original unchanged.
    ''' </summary>
    Public Function Copy() As JobList
        Dim list As New JobList
        For Each item As Job In Me
            list.Add(New Job(item))
        Next
        Return list
    End Function
End Class
