' Maps a job training link (its own ID, a job ID, a name and a training qualification ID) onto an
' EntityBase subclass, with a list type that loads from a data reader. Missing numeric values from
' a reader or dictionary become Integer.MinValue or Int64.MinValue, and Empty uses the same
' values. Setters compare before writing, then clear the lazily built Items cache and raise
' OnPropertyChanged. The list feeds each reader row to the row constructor with closeAfterRead
' False and closes the reader afterwards only if asked.
Option Strict On
Imports System.Collections.Generic
Imports System.Data
Imports System.Diagnostics.CodeAnalysis
Imports System.Reflection
Imports System.Xml.Serialization

Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities


<Serializable()> _
Public Class JobTraining
  Inherits EntityBase

  Public Overridable Property JobTrainingID() As Integer
    Get
      Return _jobTrainingID
    End Get
    Set(value As Integer)
      ' A boxed Integer is never Nothing, so only Equals matters: setting 42 over 42 changes
      ' nothing.
      If (CObj(_jobTrainingID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _jobTrainingID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_jobTrainingID) IsNot Nothing) Then
        _jobTrainingID = value
        _items = Nothing
        OnPropertyChanged("JobTrainingID")
      End If
    End Set
  End Property

  Public Overridable Property JobID() As Int64
    Get
      Return _jobID
    End Get
    Set(value As Int64)
      If (CObj(_jobID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _jobID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_jobID) IsNot Nothing) Then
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
    Set(value As String)
      ' Null-aware test that avoids calling Equals on a Nothing field; setting the same name twice
      ' writes and notifies only once.
      If (_name Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _name.Equals(value)) OrElse (value Is Nothing AndAlso _name IsNot Nothing) Then
        _name = value
        _items = Nothing
        OnPropertyChanged("Name")
      End If
    End Set
  End Property

  Public Overridable Property TrainingQualificationID() As Integer
    Get
      Return _trainingQualificationID
    End Get
    Set(value As Integer)
      If (CObj(_trainingQualificationID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _trainingQualificationID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_trainingQualificationID) IsNot Nothing) Then
        _trainingQualificationID = value
        _items = Nothing
        OnPropertyChanged("TrainingQualificationID")
      End If
    End Set
  End Property

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Assigns fields directly, so construction raises no change notification.
  ''' </summary>
  Public Sub New( _
    jobTrainingID As Integer, _
    jobID As Long, _
    name As String, _
    trainingQualificationID As Integer _
  )
    MyBase.New()
    _jobTrainingID = jobTrainingID
    _jobID = jobID
    _name = name
    _trainingQualificationID = trainingQualificationID
  End Sub

  Public Sub New(reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Reads the current row only. An absent JobTrainingID or TrainingQualificationID becomes
  ''' Integer.MinValue and an absent JobID becomes Int64.MinValue, so callers test for those values
  ''' rather than 0.
  ''' </summary>
  Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
    MyBase.New()
    _jobTrainingID = Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "JobTrainingID", Integer.MinValue)
    _jobID = Data.DataHelper.TryGetValueFromReader(Of Int64)(reader, "JobID", Int64.MinValue)
    _name = Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
    _trainingQualificationID = Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "TrainingQualificationID", Integer.MinValue)
    ' Pass False when iterating rows, as the list does, or the next Read will fail on a closed
    ' reader.
    If closeAfterRead Then
      reader.Close()
    End If
  End Sub

  Public Sub New(dictionary As IDictionary)
    MyBase.New()
    _jobTrainingID = Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "JobTrainingID", Integer.MinValue)
    _jobID = Data.DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "JobID", Int64.MinValue)
    ' Missing Name becomes String.Empty here but Nothing in the reader constructor.
    _name = Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
    _trainingQualificationID = Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TrainingQualificationID", Integer.MinValue)
  End Sub

  ''' <summary>
  ''' Uses the setters against a fresh instance whose IDs are 0. Copying Empty therefore raises
  ''' notifications for the three ID properties (MinValue differs from 0) and for Name (String.Empty
  ''' differs from Nothing).
  ''' </summary>
  Public Sub New(source As JobTraining)
    Me.New()
    Me.JobTrainingID = source.JobTrainingID
    Me.JobID = source.JobID
    Me.Name = source.Name
    Me.TrainingQualificationID = source.TrainingQualificationID
  End Sub

  <XmlIgnore()> _
  Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
    Get
      ' Built on first read and reused until a setter sets it back to Nothing.
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)
        _items.Add("JobTrainingID", _jobTrainingID)
        _items.Add("JobID", _jobID)
        _items.Add("Name", _name)
        _items.Add("TrainingQualificationID", _trainingQualificationID)
      End If
      Return _items
    End Get
  End Property
  
  <SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
  Public Overloads Shared ReadOnly Property Empty As JobTraining
    Get
      ' Shared across callers once created, so it should be treated as read-only.
      If (_empty Is Nothing) Then
        Dim emptyInstance As New JobTraining()
        With emptyInstance
          .JobTrainingID = Integer.MinValue
          .JobID = Int64.MinValue
          .Name = String.Empty
          .TrainingQualificationID = Integer.MinValue
        End With
        _empty = emptyInstance
      End If
      Return _empty
    End Get
  End Property

  <SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
  Public Overloads Shared Function PropertyInformation() As PropertyInfoCollection
    ' Creates a new collection on every call. The strings must match the property names exactly,
    ' because GetProperty returns Nothing on a mismatch.
    Dim info As New PropertyInfoCollection
    With GetType(JobTraining)
      info.Add(.GetProperty("JobTrainingID"))
      info.Add(.GetProperty("JobID"))
      info.Add(.GetProperty("Name"))
      info.Add(.GetProperty("TrainingQualificationID"))
    End With
    Return info
  End Function

  <SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
  Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    Return PropertyInformation()
  End Function

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _jobTrainingID As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _jobID As Int64
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _name As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _trainingQualificationID As Integer

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As JobTraining
  Private _items As Dictionary(Of String, Object)

End Class

<Serializable()> _
Public Class JobTrainingList
  Inherits List(Of JobTraining)

#Region " Constructors "

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Zero rows leave the list empty. A failure while loading a row propagates after the Finally
  ''' block runs.
  ''' </summary>
  Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
    MyBase.New()
    Try
      While reader.Read()
        Me.Add(New JobTraining(reader, False))
      End While
    Finally
      ' Closes only an open reader, and only when the caller handed over ownership.
      If Not reader.IsClosed Then
        If closeAfterRead Then
          reader.Close()
        End If
      End If
    End Try
  End Sub

#End Region

#Region " Methods "

  Public Function ToBaseList() As List(Of EntityBase)
    ' Same element references, typed as EntityBase.
    Return New List(Of EntityBase)(ToArray())
  End Function

  Public Function CreateReader() As MxBusinessObjectDataReader(Of JobTraining)
    Return New MxBusinessObjectDataReader(Of JobTraining)(Me, JobTraining.ReaderPropertyInformation())
  End Function

  Public Function Copy() As JobTrainingList
    ' Each element is rebuilt through the copy constructor, giving independent objects.
    Dim newList As New JobTrainingList
    For Each Entity As JobTraining In Me
      newList.Add(New JobTraining(Entity))
    Next
    Return newList
  End Function

#End Region


End Class
