' Holds a rule group with a vicinity switch (off by default) and a minute count (90 by default).
' It can be built from field values, from a dictionary or by copying another instance. Each
' property setter writes its field only when the value actually differs, then drops the cached
' Items dictionary and raises a change notification, so Items is rebuilt from the current fields
' on its next read. Shared helpers give a lazily created default instance and the reflected list
' of the two properties.
Imports Brinofen.BusinessObjects.BaseSystem.Rules

Namespace Labour

  <Serializable()> _
  Public Class TimeAndAttendanceRuleGroup
    Inherits RuleGroupBase

#Region " Properties "


    Public Overridable Property UseVicinity() As Boolean
      Get
        Return Me._useVicinity
      End Get
      Set(ByVal value As Boolean)
        ' A boxed Boolean is never Nothing, so all the Nothing tests are false and the test
        ' reduces to Not _useVicinity.Equals(value); setting True over False writes and notifies,
        ' while setting False over False does nothing.
        If (CObj(Me._useVicinity) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._useVicinity.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(Me._useVicinity) Is Nothing) Then
          _useVicinity = value
          ' Items holds boxed copies of the field values, so it must be discarded here or it would
          ' keep returning the old value.
          _items = Nothing
          OnPropertyChanged("UseVicinity")
        End If
      End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _useVicinity As Boolean = False


    Public Overridable Property VicinityMinutes() As Integer
      Get
        Return Me._vicinityMinutes
      End Get
      Set(ByVal value As Integer)
        If (CObj(Me._vicinityMinutes) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._vicinityMinutes.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(Me._vicinityMinutes) Is Nothing) Then
          _vicinityMinutes = value
          _items = Nothing
          OnPropertyChanged("VicinityMinutes")
        End If
      End Set
    End Property
    ''' <summary>
    ''' 90 also appears as the dictionary constructor's fallback and in Empty; all three need to
    ''' change together to stay consistent.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vicinityMinutes As Integer = 90

#End Region

#Region "Construction"

#Region "Default"
    Public Sub New()
    End Sub
#End Region

#Region "Fields"
    ''' <summary>
    ''' Creates a new instance of the <see cref="TimeAndAttendanceRuleGroup" /> class.
    ''' </summary>
    ''' <param name="useVicinity">The <em>UseVicinity</em> value.</param>
    ''' <param name="vicinityMinutes">The <em>VicinityMinutes</em> value.</param>
    Public Sub New(ByVal useVicinity As Boolean, ByVal vicinityMinutes As Integer)
      MyBase.New()

      ' Initialize complex/composite properties.
      Me._useVicinity = useVicinity
      ' The fields are assigned directly rather than through the setters, so no change
      ' notification is raised during construction.
      Me._vicinityMinutes = vicinityMinutes
    End Sub


#End Region

#Region "Dictionary"
    ''' <summary>
    ''' Creates a new instance of the <see cref="TimeAndAttendanceRuleGroup" /> class.
    ''' </summary>
    ''' <param name="dictionary">An <see cref="IDictionary" /> containing the initial property values.</param>
    Public Sub New(ByVal dictionary As IDictionary)
      MyBase.New()

      ' Initialize complex/composite properties.
      Me._useVicinity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "UseVicinity", False)
      ' Missing keys fall back to False and 90, the same values as the field initializers;
      ' afterwards the same dictionary is handed to the base class's InitFromDictionary.
      Me._vicinityMinutes = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "VicinityMinutes", 90)

      ' Extended initialization code goes here.
      NewExtended(dictionary)
    End Sub
#End Region

#Region "Clone"
    ''' <summary>
    ''' Creates a new instance of the <see cref="TimeAndAttendanceRuleGroup" /> class.
    ''' </summary>
    ''' <param name="source">The source object to be copied.</param>
    Public Sub New(ByVal source As TimeAndAttendanceRuleGroup)
      MyBase.New()

      ' Initialize complex/composite properties.

      UseVicinity = source.UseVicinity
      ' The copy goes through the setters, and the new instance starts at False and 90, so a
      ' notification is raised only for a source value that differs from those defaults.
      VicinityMinutes = source.VicinityMinutes
    End Sub
#End Region


    Private Sub NewExtended(ByVal dictionary As System.Collections.IDictionary)
      ' Extended initialization code goes here.

      InitFromDictionary(dictionary)
    End Sub

#End Region

#Region " Dictionary "

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
      Get
        ' The dictionary is built on first read and reused until a setter resets _items to
        ' Nothing.
        If Me._items Is Nothing Then
          Me._items = New System.Collections.Generic.Dictionary(Of String, Object)
          Me._items.Add("UseVicinity", Me._useVicinity)
          Me._items.Add("VicinityMinutes", Me._vicinityMinutes)
        End If
        Return Me._items
      End Get
    End Property
    Private _items As Dictionary(Of String, Object)

#End Region


#Region " Static Methods "

    ''' <summary>
    ''' Gets an empty <see cref="TimeAndAttendanceRuleGroup" />.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As TimeAndAttendanceRuleGroup
      Get
        ' The instance is created on first access; every later call returns that same shared
        ' object, so any change made to it is seen by all callers.
        If _empty Is Nothing Then
          Dim emptyInstance As New TimeAndAttendanceRuleGroup
          With emptyInstance
            .UseVicinity = False
            .VicinityMinutes = 90
          End With
          _empty = emptyInstance
        End If
        Return _empty
      End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As TimeAndAttendanceRuleGroup

    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Dim _PropertyInfoCollection As New RENVATEC.Utilities.PropertyInfoCollection
      Dim type As Type = GetType(TimeAndAttendanceRuleGroup)
      ' Properties are looked up by name string, so renaming one without updating the string here
      ' makes GetProperty return Nothing for it.
      _PropertyInfoCollection.Add(type.GetProperty("UseVicinity"))
      _PropertyInfoCollection.Add(type.GetProperty("VicinityMinutes"))
      Return _PropertyInfoCollection
    End Function

    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Return PropertyInformation()
    End Function

#End Region

  End Class

End Namespace
