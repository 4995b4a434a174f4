' Represents one job entry of a promotion path as an EntityBase entity with four fields. Its
' setters check for a real change, then clear the cached Items dictionary and raise
' OnPropertyChanged. Constructors build it from explicit values, a data-reader row, a dictionary
' or another instance, and it also offers a shared Empty sentinel and a reflection-based property
' list. It also declares the PromotionPathJobAction enumeration.
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Namespace BaseSystem.PromotionPath

<Serializable()> _
Public Class PromotionPathJobs
    Inherits EntityBase

#Region "Constructor"
    ''' <summary>
    ''' Writes fields directly, so no change events fire; Name stays Nothing with this overload,
    ''' while the four-argument form below sets it too.
    ''' </summary>
    Sub New(ByVal promotionPathJobID As Long, ByVal promotionPathID As Long, ByVal jobID As Integer)
        _promotionPathJobID = promotionPathJobID
        _promotionPathID = promotionPathID
        _jobID = jobID
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Sub New(ByVal promotionPathJobID As Long, ByVal promotionPathID As Long, ByVal jobID As Integer, ByVal name As String)
        _promotionPathJobID = promotionPathJobID
        _promotionPathID = promotionPathID
        _jobID = jobID
        _name = name
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Maps only the reader's current row, without calling Read. Missing values fall back to
    ''' MinValue for the ids and Nothing for Name. The reader is closed afterwards only when
    ''' closeAfterRead is True, which the one-argument form always passes.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _promotionPathJobID = DataHelper.TryGetValueFromReader(Of Long)(reader, "PromotionPathJobID", Int64.MinValue)
        _promotionPathID = DataHelper.TryGetValueFromReader(Of Long)(reader, "PromotionPathID", Int64.MinValue)
        _jobID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "JobID", Int32.MinValue)
        _name = DataHelper.TryGetValueFromReader(Of String)(reader, "Name", CType(Nothing, String))
        If closeAfterRead Then reader.Close()
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _promotionPathJobID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "PromotionPathJobID", Int64.MinValue)
        _promotionPathID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "PromotionPathID", Int64.MinValue)
        _jobID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "JobID", Int32.MinValue)
        ' Unlike the reader constructor, the Name fallback here is String.Empty, matching Empty.
        _name = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
    End Sub

    ''' <summary>
    ''' Copies through the setters, so a source PromotionPathJobID of 12 raises OnPropertyChanged,
    ''' while a source value of 0 or a Nothing Name does not. A Nothing source throws on the first
    ''' property read.
    ''' </summary>
    Public Sub New(ByVal source As PromotionPathJobs)
        Me.PromotionPathJobID = source.PromotionPathJobID
        Me.PromotionPathID = source.PromotionPathID
        Me.JobID = source.JobID
        Me.Name = source.Name
    End Sub
#End Region

#Region "Properties"
    Public Overridable Property PromotionPathJobID() As Long
        Get
            Return _promotionPathJobID
        End Get
        Set(ByVal value As Long)
            ' A boxed Long or Integer is never Nothing, so only the Equals test decides; an
            ' unchanged value leaves _items and listeners untouched.
            If (CObj(Me._promotionPathJobID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._promotionPathJobID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._promotionPathJobID) Is Nothing) Then
                Me._promotionPathJobID = value
                _items = Nothing
                OnPropertyChanged("PromotionPathJobID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _promotionPathJobID As Long

    Public Overridable Property PromotionPathID() As Long
        Get
            Return _promotionPathID
        End Get
        Set(ByVal value As Long)
            If (CObj(Me._promotionPathID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._promotionPathID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._promotionPathID) Is Nothing) Then
                Me._promotionPathID = value
                _items = Nothing
                OnPropertyChanged("PromotionPathID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _promotionPathID As Long

    Public Overridable Property JobID() As Integer
        Get
            Return _jobID
        End Get
        Set(ByVal value As Integer)
            If (CObj(Me._jobID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._jobID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._jobID) Is Nothing) Then
                Me._jobID = value
                _items = Nothing
                OnPropertyChanged("JobID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _jobID As Integer

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _name As String
    Public Overridable Property Name() As String
        Get
            Return _name

        End Get
        Set(ByVal Value As String)
            ' Null-safe: a change between Nothing and text, in either direction, counts, and two
            ' non-null strings compare ordinally. OrElse keeps Equals from being called on a
            ' Nothing field.
            If (Me._name Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not Me._name.Equals(Value)) OrElse (Value Is Nothing AndAlso Not Me._name Is Nothing) Then
                Me._name = Value
                _items = Nothing
                OnPropertyChanged("Name")
            End If
        End Set
    End Property


#End Region
#Region "EntityBase Implementation"
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built lazily from the fields and kept until a setter sets _items to Nothing; the
            ' values are boxed copies taken at build time.
            If (_items Is Nothing) Then
                _items = New Dictionary(Of String, Object)()
                _items.Add("PromotionPathJobID", _promotionPathJobID)
                _items.Add("PromotionPathID", _promotionPathID)
                _items.Add("JobID", _jobID)
                _items.Add("Name", _name)
            End If
            Return _items
        End Get
    End Property
    Private _items As Dictionary(Of String, Object)
#End Region
#Region "Enums"
    ''' <summary>
    ''' Members start at 1, so a zero value corresponds to no member; each member carries an
    ''' EnumDescriptionAttribute holding its own name as text.
    ''' </summary>
    Public Enum PromotionPathJobAction
        <EnumDescriptionAttribute("Promote")> Promote = 1
        <EnumDescriptionAttribute("Demote")> Demote = 2
        <EnumDescriptionAttribute("Equivalent")> Equivalent = 3
    End Enum
#End Region
#Region "Empty"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As PromotionPathJobs
    Public Shared ReadOnly Property Empty() As PromotionPathJobs
        Get
            ' Created once on first access and shared by every caller. The setters fire change
            ' events on it before it is stored, because each MinValue differs from the default 0
            ' and Name moves from Nothing to "".
            If (_empty Is Nothing) Then
                Dim emptyInstance As New PromotionPathJobs()
                With emptyInstance
                    .PromotionPathJobID = Int64.MinValue
                    .PromotionPathID = Int64.MinValue
                    .JobID = Int32.MinValue
                    .Name = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region
#Region "PropertyInfo"
    ''' <summary>
    ''' Builds a new collection per call in the order job entry id, path id, job id, name; a renamed
    ''' property would make GetProperty add Nothing.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propCol As PropertyInfoCollection = New PropertyInfoCollection
        Dim t As Type = GetType(PromotionPathJobs)

        propCol.Add(t.GetProperty("PromotionPathJobID"))
        propCol.Add(t.GetProperty("PromotionPathID"))
        propCol.Add(t.GetProperty("JobID"))
        propCol.Add(t.GetProperty("Name"))

        Return propCol
    End Function

    ''' <summary>
    ''' Returns exactly the PropertyInformation set.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region

End Class
End Namespace
