' Holds one export definition record of fifteen fields and keeps change notification and a cached
' name-to-value map in step with those fields. Instances are built from constructor arguments,
' from one data reader row or from a dictionary. These paths write the fields directly, so they
' raise no change notifications. Every data property setter compares the old and new values and,
' only on a real change, stores the value, clears the cached Items map and calls
' OnPropertyChanged, so the next read of Items rebuilds it from the current fields. A shared Empty
' instance, a reflection-based property list and a ToString that can append a status or frequency
' label complete the class.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

<Serializable()> _
Public Class XSLTManager
    Inherits EntityBase

    ''' <summary>
    ''' With the default False, ToString returns only Name and ignores EnhancedDisplayType.
    ''' </summary>
    Private _enhancedDisplay As Boolean = False
    ''' <summary>
    ''' Chooses which bracketed label ToString appends when EnhancedDisplay is True; Status is used
    ''' unless changed.
    ''' </summary>
    Private _enhancedDisplayType As EnhancedDisplayTypes = EnhancedDisplayTypes.Status

    Public Enum EnhancedDisplayTypes
        Status
        Frequency
    End Enum

    ''' <summary>
    ''' Unlike the data properties below, these two setters raise no OnPropertyChanged and don't
    ''' clear _items. Neither value appears in Items or PropertyInformation.
    ''' </summary>
    Public Property EnhancedDisplay() As Boolean
        Get
            Return _enhancedDisplay
        End Get
        Set(ByVal value As Boolean)
            _enhancedDisplay = value
        End Set
    End Property

    Public Property EnhancedDisplayType() As EnhancedDisplayTypes
        Get
            Return _enhancedDisplayType
        End Get
        Set(ByVal value As EnhancedDisplayTypes)
            _enhancedDisplayType = value
        End Set
    End Property

    ''' <summary>
    ''' Starts from Name and, only when EnhancedDisplay is True, appends one bracketed label chosen
    ''' by EnhancedDisplayType. For example, Name "Payroll" with type Status and CheckExportStatus
    ''' True gives "Payroll (With Status Check)".
    ''' </summary>
    Public Overrides Function ToString() As String

        Dim returnValue As String
        returnValue = Me.Name

        If _enhancedDisplay = True Then
            Select Case _enhancedDisplayType

                Case EnhancedDisplayTypes.Status
                    returnValue &= " (" & _
                        If(Me.CheckExportStatus = True, "With Status Check", "No Status Check") & ")"

                Case EnhancedDisplayTypes.Frequency

                    Dim freq As String = _
                        "No Frequency"

                    ' Only these four codes map to a label: "W" turns "Payroll" into "Payroll
                    ' (Weekly)". Any other Frequency, including Nothing or an empty string, keeps
                    ' "No Frequency".
                    Select Case Me.Frequency
                        Case "D"
                            freq = "Daily"
                        Case "W"
                            freq = "Weekly"
                        Case "M"
                            freq = "Monthly"
                        Case "P"
                            freq = "Periodic"
                    End Select

                    returnValue &= " (" & freq & ")"

            End Select

        End If

        Return returnValue

    End Function


#Region " Constructors "
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Writes the backing fields directly, so no OnPropertyChanged fires and _items stays unbuilt
    ''' until Items is first read. Arguments are stored as given, with no checks or substitutions.
    ''' </summary>
    Public Sub New(ByVal xSLTManagerID As Long, ByVal name As String, ByVal description As String, ByVal storedProcedure As String, ByVal userAccess As Boolean, ByVal instructions As String, ByVal fileName As String, ByVal frequency As String, ByVal active As Boolean, ByVal businessCalendar As Boolean, ByVal checkExportStatus As Boolean, ByVal serviceMethod As String, ByVal periodEndDateInFilename As Boolean, ByVal highWatermark As Long, ByVal limitPerFile As Integer)
        _xSLTManagerID = xSLTManagerID
        _name = name
        _description = description
        _storedProcedure = storedProcedure
        _userAccess = userAccess
        _instructions = instructions
        _fileName = fileName
        _frequency = frequency
        _active = active
        _businessCalendar = businessCalendar
        _checkExportStatus = checkExportStatus
        _serviceMethod = serviceMethod
        _periodEndDateInFilename = periodEndDateInFilename
        _highWatermark = highWatermark
        _limitPerFile = limitPerFile
    End Sub

    ''' <summary>
    ''' Fully Populates a Dataobject instance from a Datareader.
    ''' </summary>
    ''' <param name="reader">Datareader object</param>
    Public Sub New(ByVal reader As IDataReader)
        ' Closes the reader once this row's values are read. A caller walking several rows needs
        ' the overload below with closeAfterRead set to False.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Fully Populates a Dataobject instance from a Datareader.
    ''' </summary>
    ''' <param name="reader">Datareader object</param>
    ''' <param name="closeAfterRead">closes the datareader after read</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Each column is looked up by name, and the last argument differs by field: Long.MinValue
        ' for the ID, Nothing for strings, False for flags and 0 for the two counts. Strings get
        ' Nothing here but String.Empty in the dictionary constructor, so code that consumes
        ' either must allow both.
        _xSLTManagerID = Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "XSLTManagerID", Long.MinValue)
        _name = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
        _description = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _storedProcedure = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "StoredProcedure", Nothing)
        _userAccess = Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "UserAccess", False)
        _instructions = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Instructions", Nothing)
        _fileName = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "FileName", Nothing)
        _frequency = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Frequency", Nothing)
        _active = Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Active", False)
        _businessCalendar = Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "BusinessCalendar", False)
        _checkExportStatus = Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "CheckExportStatus", False)
        _serviceMethod = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ServiceMethod", Nothing)
        _periodEndDateInFilename = Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "PeriodEndDateInFilename", False)
        _highWatermark = Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "HighWatermark", 0)
        _limitPerFile = Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "LimitPerFile", 0)
        ' Closing happens only after every field has been read. With False, the caller keeps the
        ' reader and is responsible for closing it.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Fully Populates a business/data object instance from a dictionary like object.
    ''' </summary>
    ''' <param name="dictionary">IDictionary collection</param>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Uses the same keys as the reader constructor and as Items. Because Items is a
        ' Dictionary(Of String, Object), which implements IDictionary, an Items map can be passed
        ' back here to rebuild an instance with the same values.
        _xSLTManagerID = Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "XSLTManagerID", Long.MinValue)
        _name = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
        _description = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _storedProcedure = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoredProcedure", String.Empty)
        _userAccess = Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UserAccess", False)
        _instructions = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Instructions", String.Empty)
        _fileName = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FileName", String.Empty)
        _frequency = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Frequency", String.Empty)
        _active = Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Active", False)
        _businessCalendar = Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "BusinessCalendar", False)
        _checkExportStatus = Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "CheckExportStatus", False)
        _serviceMethod = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ServiceMethod", String.Empty)
        _periodEndDateInFilename = Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "PeriodEndDateInFilename", False)
        _highWatermark = Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "HighWatermark", 0)
        _limitPerFile = Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "LimitPerFile", 0)
    End Sub
#End Region

#Region " Properties "

    ''' <summary>
    ''' Lazily built map of the current field values. Every data property setter sets it back to
    ''' Nothing on a real change.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built only when missing, so repeated reads return the same dictionary until a setter
            ' clears it. Values are taken from the fields at build time. Nothing in this class
            ' reads _items back, so edits to the returned dictionary don't change the fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("XSLTManagerID", _xSLTManagerID)
                _items.Add("Name", _name)
                _items.Add("Description", _description)
                _items.Add("StoredProcedure", _storedProcedure)
                _items.Add("UserAccess", _userAccess)
                _items.Add("Instructions", _instructions)
                _items.Add("FileName", _fileName)
                _items.Add("Frequency", _frequency)
                _items.Add("Active", _active)
                _items.Add("BusinessCalendar", _businessCalendar)
                _items.Add("CheckExportStatus", _checkExportStatus)
                _items.Add("ServiceMethod", _serviceMethod)
                _items.Add("PeriodEndDateInFilename", _periodEndDateInFilename)
                _items.Add("HighWatermark", _highWatermark)
                _items.Add("LimitPerFile", _limitPerFile)
            End If
            Return _items
        End Get
    End Property


    ''' <summary>
    ''' Created on first access and shared by all callers. Every call returns that same instance, so
    ''' setting a property on it changes what every later caller of Empty sees.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As XSLTManager
    Public Shared ReadOnly Property Empty() As XSLTManager
        Get

            If _empty Is Nothing Then
                Dim emptyInstance As New XSLTManager
                With emptyInstance
                    ' These are assigned through the setters, so the new instance notifies only
                    ' where a value differs from its field default. XSLTManagerID moves from 0 to
                    ' Long.MinValue and the string fields move from Nothing to String.Empty, while
                    ' the False flags and zero counts raise nothing.
                    .XSLTManagerID = Long.MinValue
                    .Name = String.Empty
                    .Description = String.Empty
                    .StoredProcedure = String.Empty
                    .UserAccess = False
                    .Instructions = String.Empty
                    .FileName = String.Empty
                    .Frequency = String.Empty
                    .Active = False
                    .BusinessCalendar = False
                    .CheckExportStatus = False
                    .ServiceMethod = String.Empty
                    .PeriodEndDateInFilename = False
                    .HighWatermark = 0
                    .LimitPerFile = 0
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

''' <summary>
''' This change test is shared by all value-type setters. Boxing a Long with CObj never yields
''' Nothing, so the null checks are never true and only Equals decides. Setting 7 when the field
''' already holds 7 stores nothing and raises no event.
''' </summary>
Public Overridable Property XSLTManagerID As Long
Get
  Return _xSLTManagerID
End Get
Set(ByVal Value As Long)
  If (CObj(_xSLTManagerID) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not _xSLTManagerID.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_xSLTManagerID) IsNot Nothing)) Then
     _xSLTManagerID = Value
     ' Cleared before OnPropertyChanged, so a handler that reads Items during notification
     ' gets the new value.
     _items = Nothing
     OnPropertyChanged("XSLTManagerID")
  End If
End Set
End Property
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _xSLTManagerID As Long
Public Overridable Property Name As String
Get
  Return _name
End Get
Set(ByVal Value As String)
  ' String setters handle Nothing on both sides: Nothing to "x" and "x" to Nothing count as
  ' changes, and Nothing to Nothing does not. Otherwise String.Equals compares ordinally, so "abc"
  ' to "ABC" is a change, and Nothing to String.Empty is one too.
  If (_name Is Nothing AndAlso Value IsNot Nothing) OrElse ((Value IsNot Nothing AndAlso Not _name.Equals(Value)) OrElse (Value Is Nothing AndAlso _name IsNot Nothing)) Then
     _name = Value
     _items = Nothing
     OnPropertyChanged("Name")
  End If
End Set
End Property
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _name As String
Public Overridable Property Description As String
Get
  Return _description
End Get
Set(ByVal Value As String)
  If (_description Is Nothing AndAlso Value IsNot Nothing) OrElse ((Value IsNot Nothing AndAlso Not _description.Equals(Value)) OrElse (Value Is Nothing AndAlso _description IsNot Nothing)) Then
     _description = Value
     _items = Nothing
     OnPropertyChanged("Description")
  End If
End Set
End Property
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _description As String
Public Overridable Property StoredProcedure As String
Get
  Return _storedProcedure
End Get
Set(ByVal Value As String)
  If (_storedProcedure Is Nothing AndAlso Value IsNot Nothing) OrElse ((Value IsNot Nothing AndAlso Not _storedProcedure.Equals(Value)) OrElse (Value Is Nothing AndAlso _storedProcedure IsNot Nothing)) Then
     _storedProcedure = Value
     _items = Nothing
     OnPropertyChanged("StoredProcedure")
  End If
End Set
End Property
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _storedProcedure As String
Public Overridable Property UserAccess As Boolean
Get
  Return _userAccess
End Get
Set(ByVal Value As Boolean)
  ' Same test as XSLTManagerID: a flag notifies and clears _items only when it actually flips.
  If (CObj(_userAccess) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not _userAccess.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_userAccess) IsNot Nothing)) Then
     _userAccess = Value
     _items = Nothing
     OnPropertyChanged("UserAccess")
  End If
End Set
End Property
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _userAccess As Boolean
Public Overridable Property Instructions As String
Get
  Return _instructions
End Get
Set(ByVal Value As String)
  If (_instructions Is Nothing AndAlso Value IsNot Nothing) OrElse ((Value IsNot Nothing AndAlso Not _instructions.Equals(Value)) OrElse (Value Is Nothing AndAlso _instructions IsNot Nothing)) Then
     _instructions = Value
     _items = Nothing
     OnPropertyChanged("Instructions")
  End If
End Set
End Property
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _instructions As String
Public Overridable Property FileName As String
Get
  Return _fileName
End Get
Set(ByVal Value As String)
  If (_fileName Is Nothing AndAlso Value IsNot Nothing) OrElse ((Value IsNot Nothing AndAlso Not _fileName.Equals(Value)) OrElse (Value Is Nothing AndAlso _fileName IsNot Nothing)) Then
     _fileName = Value
     _items = Nothing
     OnPropertyChanged("FileName")
  End If
End Set
End Property
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _fileName As String
Public Overridable Property Frequency As String
Get
  Return _frequency
End Get
Set(ByVal Value As String)
  ' A change here also changes what ToString shows under the Frequency display type.
  If (_frequency Is Nothing AndAlso Value IsNot Nothing) OrElse ((Value IsNot Nothing AndAlso Not _frequency.Equals(Value)) OrElse (Value Is Nothing AndAlso _frequency IsNot Nothing)) Then
     _frequency = Value
     _items = Nothing
     OnPropertyChanged("Frequency")
  End If
End Set
End Property
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _frequency As String
Public Overridable Property Active As Boolean
Get
  Return _active
End Get
Set(ByVal Value As Boolean)
  If (CObj(_active) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not _active.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_active) IsNot Nothing)) Then
     _active = Value
     _items = Nothing
     OnPropertyChanged("Active")
  End If
End Set
End Property
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _active As Boolean
Public Overridable Property BusinessCalendar As Boolean
Get
  Return _businessCalendar
End Get
Set(ByVal Value As Boolean)
  If (CObj(_businessCalendar) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not _businessCalendar.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_businessCalendar) IsNot Nothing)) Then
     _businessCalendar = Value
     _items = Nothing
     OnPropertyChanged("BusinessCalendar")
  End If
End Set
End Property
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _businessCalendar As Boolean
Public Overridable Property CheckExportStatus As Boolean
Get
  Return _checkExportStatus
End Get
Set(ByVal Value As Boolean)
  ' A change here also alters the Status label that ToString can append.
  If (CObj(_checkExportStatus) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not _checkExportStatus.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_checkExportStatus) IsNot Nothing)) Then
     _checkExportStatus = Value
     _items = Nothing
     OnPropertyChanged("CheckExportStatus")
  End If
End Set
End Property
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _checkExportStatus As Boolean
Public Overridable Property ServiceMethod As String
Get
  Return _serviceMethod
End Get
Set(ByVal Value As String)
  If (_serviceMethod Is Nothing AndAlso Value IsNot Nothing) OrElse ((Value IsNot Nothing AndAlso Not _serviceMethod.Equals(Value)) OrElse (Value Is Nothing AndAlso _serviceMethod IsNot Nothing)) Then
     _serviceMethod = Value
     _items = Nothing
     OnPropertyChanged("ServiceMethod")
  End If
End Set
End Property
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _serviceMethod As String
Public Overridable Property PeriodEndDateInFilename As Boolean
Get
  Return _periodEndDateInFilename
End Get
Set(ByVal Value As Boolean)
  If (CObj(_periodEndDateInFilename) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not _periodEndDateInFilename.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_periodEndDateInFilename) IsNot Nothing)) Then
     _periodEndDateInFilename = Value
     _items = Nothing
     OnPropertyChanged("PeriodEndDateInFilename")
  End If
End Set
End Property
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _periodEndDateInFilename As Boolean
Public Overridable Property HighWatermark As Long
Get
  Return _highWatermark
End Get
Set(ByVal Value As Long)
  ' Same value-type test: assigning the current watermark again raises no notification and keeps
  ' the cached Items map.
  If (CObj(_highWatermark) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not _highWatermark.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_highWatermark) IsNot Nothing)) Then
     _highWatermark = Value
     _items = Nothing
     OnPropertyChanged("HighWatermark")
  End If
End Set
End Property
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _highWatermark As Long = 0
Public Overridable Property LimitPerFile As Integer
Get
  Return _limitPerFile
End Get
Set(ByVal Value As Integer)
  If (CObj(_limitPerFile) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not _limitPerFile.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_limitPerFile) IsNot Nothing)) Then
     _limitPerFile = Value
     _items = Nothing
     OnPropertyChanged("LimitPerFile")
  End If
End Set
End Property
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _limitPerFile As Integer = 0

#End Region

#Region " PropertyInfoCollection(s) "
''' <summary>
''' Builds a new collection on each call by looking up the fifteen public properties by name, in the
''' same order as the constructors and Items. Type.GetProperty returns Nothing when no public
''' property has the given name, so renaming a property without updating its string here makes that
''' lookup yield Nothing.
''' </summary>
Public Shared Function PropertyInformation() As PropertyInfoCollection
Dim propertyInfoCollection As New PropertyInfoCollection()
Dim objectType As Type = GetType(XSLTManager)
propertyInfoCollection.Add(objectType.GetProperty("XSLTManagerID"))
propertyInfoCollection.Add(objectType.GetProperty("Name"))
propertyInfoCollection.Add(objectType.GetProperty("Description"))
propertyInfoCollection.Add(objectType.GetProperty("StoredProcedure"))
propertyInfoCollection.Add(objectType.GetProperty("UserAccess"))
propertyInfoCollection.Add(objectType.GetProperty("Instructions"))
propertyInfoCollection.Add(objectType.GetProperty("FileName"))
propertyInfoCollection.Add(objectType.GetProperty("Frequency"))
propertyInfoCollection.Add(objectType.GetProperty("Active"))
propertyInfoCollection.Add(objectType.GetProperty("BusinessCalendar"))
propertyInfoCollection.Add(objectType.GetProperty("CheckExportStatus"))
propertyInfoCollection.Add(objectType.GetProperty("ServiceMethod"))
propertyInfoCollection.Add(objectType.GetProperty("PeriodEndDateInFilename"))
propertyInfoCollection.Add(objectType.GetProperty("HighWatermark"))
propertyInfoCollection.Add(objectType.GetProperty("LimitPerFile"))
Return propertyInfoCollection
End Function

''' <summary>
''' Returns exactly PropertyInformation's list, a fresh collection on each call.
''' </summary>
Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
Return PropertyInformation()
End Function
#End Region

End Class
