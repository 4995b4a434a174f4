''' <summary>
''' Represents one imported row of store traffic (entity ID, store number, business day, reading
''' minutes and traffic count) and implements IImportable so an import process can check and track
''' it. Instances are built from explicit values, the current row of a data reader, a dictionary or
''' another instance. The first read of IsValid runs the built-in field checks and then the optional
''' external validator, and caches the result with its warning events until a PropertyChanged event
''' clears both. Setters act only when a value really changes, and each change discards the cached
''' Items dictionary. PropertyInformation lists the five properties by name for reader-based
''' binding.
''' </summary>
<Serializable()> _
Public Class TrafficDataImport
    Inherits Brinofen.Common.Domain.EntityBase
    Implements IImportable

#Region "IImportable members"
    ''' <summary>
    ''' Starts True, so a record counts as having the right column count until the import sets it to
    ''' False.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True
    Private _recordImported As Boolean = False
    Private _recordNumber As Integer
    ''' <summary>
    ''' Warnings from Validate collect here. Validate runs only while _hasBeenValidated is False,
    ''' which holds at first and again after PropertyChangedHandler has cleared this list, so
    ''' warnings never pile up across runs.
    ''' </summary>
    Private _validationErrors As New MxEventList()
    Private _validator As IValidator
    Private _isValid As Boolean
    ''' <summary>
    ''' Cache flag for IsValid. PropertyChangedHandler is the only code that resets it.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False

    'IImportable declarations
    Private Sub Validate()
        ' Starts out valid. Every check below runs, and each failing one adds its own warning, so
        ' one pass reports all problems; for example, ReadingMinutes 0 together with TrafficCount
        ' 0 gives two warnings.
        _isValid = True
        ' Long.MinValue is the fallback the reader and dictionary constructors use when no
        ' EntityID is found.
        If EntityID = Long.MinValue Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("Import Record #{0}: Invalid Store Number", RecordNumber)))
        End If
        ' VB's = operator treats Nothing as equal to an empty string, so a store number left
        ' Nothing by the reader constructor fails this check as well.
        If StoreNumber = String.Empty Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("Import Record #{0}: Missing Store Number", RecordNumber)))
        End If
        If BusinessDay = DateTime.MinValue Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("Import Record #{0}: Missing BusinessDay", RecordNumber)))
        End If
        ' 1440 is 24 × 60, the number of minutes in a day, so a reading must cover at least one
        ' minute and at most a whole day. The default of 0 fails.
        If ReadingMinutes <= 0 OrElse ReadingMinutes > 1440 Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("Import Record #{0}: Invalid Reading Minutes, must be greater than 0 and less than or equal to 1440", RecordNumber)))
        End If
        ' Also catches the Integer.MinValue fallback used when no TrafficCount is found.
        If TrafficCount <= 0 Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("Import Record #{0}: Missing Traffic Count", RecordNumber)))
        End If
        ' The external validator is consulted only when every built-in check passed, and its
        ' Boolean replaces the result. It adds no warnings to the list here.
        If _isValid AndAlso _validator IsNot Nothing Then
            _isValid = _validator.Validate(Me)
        End If

        _hasBeenValidated = True
    End Sub
    ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
        Get
            ' Validation is lazy and cached. Setting ExternalValidator afterwards does not reset
            ' the cache, so the validator must be assigned before IsValid is first read.
            If Not _hasBeenValidated Then
                Validate()
            End If

            Return _isValid
        End Get
    End Property


    ''' <summary>
    ''' It's possible to validate outside of entity and return boolean
    ''' result with validator externally provided by import process.
    ''' The reason is that some properties of base entity may need to be changed.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal value As IValidator)
            _validator = value
        End Set
    End Property

    ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    'managing the cashed validation values
    Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PropertyChanged
        ' Any property change clears the cached validation and its warnings, so the next IsValid
        ' read re-runs every check against the new values.
        _hasBeenValidated = False
        _validationErrors.Clear()
    End Sub
    'Local property to determine if the correct number of columns are found in the 
    'import file. This property is being used in the ImportBase.XSLT
    Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(ByVal Value As Boolean)
            _fieldCountCorrect = Value
        End Set
    End Property
    ''' <summary>
    ''' Always returns Nothing, so this type never offers an existing entity ID to the importer.
    ''' </summary>
    Function GetEntityID() As Long? Implements IImportable.GetEntityID
        Return Nothing
    End Function
    ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            ' Builds readable text from the store number, business day and reading minutes, for
            ' identifying the record in messages. EntityID and TrafficCount are not included.
            Dim str As New System.Text.StringBuilder

            str.Append(String.Format("StoreNumber: {0} | ", StoreNumber))
            str.Append(String.Format("BusinessDay: {0}", BusinessDay))
            str.Append(String.Format("Reading Minutes: {0}", ReadingMinutes))

            Return str.ToString
        End Get
    End Property
    Property RecordImported() As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(ByVal Value As Boolean)
            _recordImported = Value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnore()> _
    Public Property Translations() As Dictionary(Of String, String) Implements IImportable.Translations
        Get
            ' Each read returns a new empty dictionary and the setter ignores its value, so
            ' entries added to the returned dictionary are lost.
            Return New Dictionary(Of String, String)
        End Get
        Set(ByVal Value As Dictionary(Of String, String))
            ' Translations are not supposed to be stored in the object.
        End Set
    End Property

    Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal Value As Integer)
            _recordNumber = Value
        End Set
    End Property
#End Region


#Region "Object property syntatic sugar"
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _entityID As Long

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _storeNumber As [String]

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _businessDay As Date

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _readingMinutes As Integer = 0

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _trafficCount As Integer

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private Shared _empty As TrafficDataImport

    ''' <summary>
    ''' Lazily built snapshot of the field values behind Items. Every setter sets it to Nothing when
    ''' its value changes.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            ' CObj of a Long is never Nothing, so the test comes down to Not Equals. Writing the
            ' same value does nothing: the cache is kept and no event is raised.
            If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing)) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property StoreNumber() As [String]
        Get
            Return _storeNumber
        End Get
        Set(ByVal value As [String])
            ' Handles Nothing on either side: Nothing to "x", "x" to Nothing and "x" to "y" all
            ' count as changes, while Nothing to Nothing does not. String.Equals is ordinal and
            ' case-sensitive, so changing "A" to "a" counts as a change.
            If (_storeNumber Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _storeNumber.Equals(value)) OrElse (value Is Nothing AndAlso _storeNumber IsNot Nothing)) Then
                _storeNumber = value
                _items = Nothing
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property

    Public Overridable Property BusinessDay() As Date
        Get
            Return _businessDay
        End Get
        Set(ByVal value As Date)
            If (CObj(_businessDay) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _businessDay.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_businessDay) IsNot Nothing)) Then
                _businessDay = value
                _items = Nothing
                OnPropertyChanged("BusinessDay")
            End If
        End Set
    End Property

    Public Overridable Property ReadingMinutes() As Integer
        Get
            Return _readingMinutes
        End Get
        Set(ByVal value As Integer)
            If (CObj(_readingMinutes) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _readingMinutes.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_readingMinutes) IsNot Nothing)) Then
                _readingMinutes = value
                _items = Nothing
                OnPropertyChanged("ReadingMinutes")
            End If
        End Set
    End Property

    Public Overridable Property TrafficCount() As Integer
        Get
            Return _trafficCount
        End Get
        Set(ByVal value As Integer)
            If (CObj(_trafficCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _trafficCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_trafficCount) IsNot Nothing)) Then
                _trafficCount = value
                _items = Nothing
                OnPropertyChanged("TrafficCount")
            End If
        End Set
    End Property

#End Region


#Region "Object Constructor"
    Public Sub New()
    End Sub


    ''' <summary>
    ''' Assigns the fields directly, so no PropertyChanged is raised and the validation state is
    ''' left untouched.
    ''' </summary>
    Public Sub New(ByVal entityID As Long, ByVal storeNumber As [String], ByVal businessDay As Date, ByVal readingMinutes As Integer, ByVal trafficCount As Integer)
        _entityID = entityID
        _storeNumber = storeNumber
        _businessDay = businessDay
        _readingMinutes = readingMinutes
        _trafficCount = trafficCount
    End Sub

    ''' <param name="reader"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub


    ''' <param name="reader"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As [Boolean])
        ' Reads only the reader's current row, so the caller must already have called Read. The
        ' fallbacks chosen for EntityID, ReadingMinutes and TrafficCount all fail Validate when
        ' used.
        _entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _storeNumber = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
        _businessDay = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Date)(reader, "BusinessDay", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _readingMinutes = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "ReadingMinutes", 0)
        _trafficCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "TrafficCount", Integer.MinValue)
        ' The single-argument overload passes True. Pass False when reading several rows from one
        ' reader, or the reader closes after the first row.
        If closeAfterRead Then reader.Close()
    End Sub


    ''' <param name="dictionary"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal dictionary As IDictionary)
        _entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        ' Unlike the reader constructor, this falls back to String.Empty rather than Nothing.
        ' Validate treats both as a missing store number.
        _storeNumber = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
        _businessDay = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "BusinessDay", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _readingMinutes = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ReadingMinutes", 0)
        _trafficCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "TrafficCount", Integer.MinValue)
    End Sub

    ''' <param name="source"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal source As TrafficDataImport)
        ' Copies through the setters, so each value that differs from the default raises
        ' PropertyChanged. Import-tracking state such as RecordNumber, RecordImported,
        ' FieldCountCorrect and the external validator is not copied.
        EntityID = source.EntityID
        StoreNumber = source.StoreNumber
        BusinessDay = source.BusinessDay
        ReadingMinutes = source.ReadingMinutes
        TrafficCount = source.TrafficCount
    End Sub
#End Region


#Region "Dictionary methods"
    ''' <summary>
    ''' Dictionary of MT values
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilt on the first read after a setter has invalidated it. It holds the values as
            ' they were at build time, and editing the dictionary does not change the fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of [String], Object)
                _items.Add("EntityID", _entityID)
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("BusinessDay", _businessDay)
                _items.Add("ReadingMinutes", _readingMinutes)
                _items.Add("TrafficCount", _trafficCount)
            End If

            Return _items
        End Get
    End Property


    Public Shared ReadOnly Property Empty() As TrafficDataImport
        Get
            ' Created on first use and then shared. Every caller gets the same instance, so a
            ' change made through its setters is seen by all callers.
            If _empty Is Nothing Then
                _empty = New TrafficDataImport()

                With _empty
                    .EntityID = Long.MinValue
                    .StoreNumber = [String].Empty
                    .BusinessDay = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .ReadingMinutes = 0
                    .TrafficCount = Integer.MinValue
                End With
            End If

            Return _empty
        End Get
    End Property
#End Region


#Region "Class Property Information"
    ''' <summary>
    ''' The strings must match the property names exactly. Type.GetProperty returns Nothing for a
    ''' name it cannot find, and that Nothing would be added to the collection.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim coll As New RENVATEC.Utilities.PropertyInfoCollection()
        Dim type As Type = GetType(TrafficDataImport)
        coll.Add(type.GetProperty("EntityID"))
        coll.Add(type.GetProperty("StoreNumber"))
        coll.Add(type.GetProperty("BusinessDay"))
        coll.Add(type.GetProperty("ReadingMinutes"))
        coll.Add(type.GetProperty("TrafficCount"))

        Return coll
    End Function


    ''' <summary>
    ''' Returns the same five properties as PropertyInformation. It is the entry point used when
    ''' building a data reader over a list of these objects.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region

End Class
