' Holds one allocation import record (store, vendor item, quantity, frequency, start and end
' dates, entity id) and checks it before import. Instances are filled from a data reader, a
' dictionary, explicit values or another instance. Reading IsValid runs Validate once and caches
' the result. Any property setter that sees a real change raises a change notification, which
' PropertyChangedHandler uses to drop the cached result and clear the errors. The Items dictionary
' is a lazily built snapshot of the fields that each setter discards on change.
Imports System.Text
Imports RENVATEC.Utilities

<Serializable()> _
Public Class AllocationImport
  Inherits Common.Domain.EntityBase
  Implements IImportable

#Region " Properties "

#Region " Validation "

  ''' <summary>
  ''' Starts True and is only changed by callers through FieldCountCorrect; Validate does not look
  ''' at it.
  ''' </summary>
  Private _fieldCountCorrect As Boolean = True
  Private _recordImported As Boolean = False

  ''' <summary>
  ''' Set by the caller via RecordNumber and used only to prefix every validation message, e.g.
  ''' "Import Record #7: ...".
  ''' </summary>
  Private _recordNumber As Integer
  Private _validationErrors As New MxEventList
  Private _validator As IValidator
  Private _isValid As Boolean
  ''' <summary>
  ''' Guards the lazy validation in IsValid; reset to False by PropertyChangedHandler so the next
  ''' read re-runs Validate.
  ''' </summary>
  Private _hasBeenValidated As Boolean = False

  ''' <summary>
  ''' Sets _isValid to True, then lets every failed check set it False and add one error, so one
  ''' record can collect several messages. It never clears _validationErrors itself; clearing
  ''' happens only in PropertyChangedHandler.
  ''' </summary>
  Private Sub Validate()

    _isValid = True

    ' Basic object validation
    If String.IsNullOrEmpty(StoreNumber) Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing StoreNumber", _recordNumber)))
    End If
    If String.IsNullOrEmpty(VendorItemCode) Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Vendor Item Code", _recordNumber)))
    End If
    ' Integer.MinValue is the fallback the reader and dictionary constructors use for an absent
    ' value, so it counts as missing, just like zero.
    If AllocationFrequency = 0 OrElse AllocationFrequency = Integer.MinValue Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Allocation Frequeny", _recordNumber)))
    End If
    If AllocationQuantity = 0 OrElse AllocationQuantity = Integer.MinValue Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Allocation Quantity", _recordNumber)))
    End If
    ' The range check is skipped for the missing marker so it is not reported twice. Quantity 0
    ' gets only the "Missing" error, since 0 is inside 0..99999; -5 gets only "Invalid"; 100000
    ' gets only "Invalid".
    If AllocationQuantity <> Integer.MinValue Then
      If AllocationQuantity < 0 OrElse AllocationQuantity > 99999 Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Invalid Allocation Quantity", _recordNumber)))
      End If
    End If

    If AllocationStart = DateTime.MinValue OrElse AllocationStart = MxConstants.DATE_NULL Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Allocation Start Date", _recordNumber)))
    End If
    ' Compares against today's date at midnight, so a start of today passes and yesterday fails.
    ' An absent start (DateTime.MinValue) fails both this and the missing check.
    If AllocationStart < DateTime.Now.Date Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: The Allocation StartDate is less than the current date", _recordNumber)))
    End If

    If AllocationEnd = DateTime.MinValue OrElse AllocationEnd = MxConstants.DATE_NULL Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Allocation End Date", _recordNumber)))
    End If
    'to check if allocation End date is more than the allocation start date
    If AllocationEnd <= AllocationStart Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Allocation End date must be after Allocation Start date ", _recordNumber)))
    End If


    ' External validation (if any)
    If _isValid AndAlso _validator IsNot Nothing Then
      _isValid = _validator.Validate(Me)
    End If

    _hasBeenValidated = True

  End Sub

  ''' <summary>
  ''' Validation is lazy: the first read runs Validate, and later reads return the cached value
  ''' until a property change resets _hasBeenValidated.
  ''' </summary>
  Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
    Get
      If Not _hasBeenValidated Then
        Validate()
      End If
      Return _isValid
    End Get
  End Property

  Public Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
    Get
      Return _validator
    End Get
    Set(ByVal value As IValidator)
      _validator = value
    End Set
  End Property

  Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
    Get
      Return _validationErrors
    End Get
  End Property

  ''' <summary>
  ''' Bound with Handles to this object's own PropertyChanged event, which the setters trigger
  ''' through OnPropertyChanged. Clearing the errors here keeps the list from holding messages about
  ''' values that are no longer current.
  ''' </summary>
  Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PropertyChanged
    _hasBeenValidated = False
    _validationErrors.Clear()
  End Sub

  Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
    Get
      Return _fieldCountCorrect
    End Get
    Set(ByVal value As Boolean)
      _fieldCountCorrect = value
    End Set
  End Property

  ''' <summary>
  ''' Always returns Nothing; EntityId is not passed through here.
  ''' </summary>
  Public Function GetEntityID() As System.Nullable(Of Long) Implements IImportable.GetEntityID
    Return Nothing
  End Function

  ''' <summary>
  ''' Builds a readable key for logs, for example "StoreNumber: 12, VendorItemCode: A1, Allocation
  ''' StartDate: " followed by the date in the current culture's default format.
  ''' </summary>
  Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
    Get
      Dim builder As New StringBuilder
      builder.Append(String.Format("StoreNumber: {0}, VendorItemCode: {1}, Allocation StartDate: {2}", _
                                   StoreNumber, _
                                   VendorItemCode, _
                                   AllocationStart))
      Return builder.ToString
    End Get
  End Property

  Public Property RecordImported() As Boolean Implements IImportable.RecordImported
    Get
      Return _recordImported
    End Get
    Set(ByVal value As Boolean)
      _recordImported = value
    End Set
  End Property

  <Xml.Serialization.XmlIgnore()> _
Property Translations() As Generic.Dictionary(Of String, String) Implements IImportable.Translations
    Get
      Return New Generic.Dictionary(Of String, String)
    End Get
    Set(ByVal value As Generic.Dictionary(Of String, String))

    End Set
  End Property

  Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
    Get
      Return _recordNumber
    End Get
    Set(ByVal value As Integer)
      _recordNumber = value
    End Set
  End Property

#End Region

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _storeNumber As String
  Public Overridable Property StoreNumber() As String
    Get
      Return _storeNumber
    End Get
    Set(ByVal value As String)
      ' Assigns only when the value really differs (null to value, value to a different value, or
      ' value to null). It then clears _items so Items rebuilds, and raises the change
      ' notification that resets validation. Setting the same string again does nothing.
      If _storeNumber Is Nothing AndAlso value IsNot Nothing OrElse _
         (Not value Is Nothing AndAlso Not _storeNumber.Equals(value)) OrElse _
         (value Is Nothing AndAlso _storeNumber IsNot Nothing) Then _storeNumber = value : _items = Nothing : OnPropertyChanged("StoreNumber")
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _vendorItemCode As String
  Public Overridable Property VendorItemCode() As String
    Get
      Return _vendorItemCode
    End Get
    Set(ByVal value As String)
      If _vendorItemCode Is Nothing AndAlso value IsNot Nothing OrElse _
         (Not value Is Nothing AndAlso Not _vendorItemCode.Equals(value)) OrElse _
         (value Is Nothing AndAlso _vendorItemCode IsNot Nothing) Then _vendorItemCode = value : _items = Nothing : OnPropertyChanged("VendorItemCode")
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _allocationQuantity As Int32
  Public Overridable Property AllocationQuantity() As Int32
    Get
      Return _allocationQuantity
    End Get
    Set(ByVal value As Int32)
      ' For this value type, CObj boxes the value and a boxed value is never Nothing, so the test
      ' comes down to the Equals comparison. Setting 5 when the field is already 5 raises nothing.
      If CObj(_allocationQuantity) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
         (Not CObj(value) Is Nothing AndAlso Not _allocationQuantity.Equals(value)) OrElse _
         (CObj(value) Is Nothing AndAlso CObj(_allocationQuantity) IsNot Nothing) Then _allocationQuantity = value : _items = Nothing : OnPropertyChanged("AllocationQuantity")
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _allocationFrequency As Int32
  Public Overridable Property AllocationFrequency() As Int32
    Get
      Return _allocationFrequency
    End Get
    Set(ByVal value As Int32)
      If CObj(_allocationFrequency) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
         (Not CObj(value) Is Nothing AndAlso Not _allocationFrequency.Equals(value)) OrElse _
         (CObj(value) Is Nothing AndAlso CObj(_allocationFrequency) IsNot Nothing) Then _allocationFrequency = value : _items = Nothing : OnPropertyChanged("AllocationFrequency")
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _allocationStart As DateTime
  Public Overridable Property AllocationStart() As DateTime
    Get
      Return _allocationStart
    End Get
    Set(ByVal value As DateTime)
      If CObj(_allocationStart) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
         (Not CObj(value) Is Nothing AndAlso Not _allocationStart.Equals(value)) OrElse _
         (CObj(value) Is Nothing AndAlso CObj(_allocationStart) IsNot Nothing) Then _allocationStart = value : _items = Nothing : OnPropertyChanged("AllocationStart")
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _allocationEnd As DateTime
  Public Overridable Property AllocationEnd() As DateTime
    Get
      Return _allocationEnd
    End Get
    Set(ByVal value As DateTime)
      If CObj(_allocationEnd) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
         (Not CObj(value) Is Nothing AndAlso Not _allocationEnd.Equals(value)) OrElse _
         (CObj(value) Is Nothing AndAlso CObj(_allocationEnd) IsNot Nothing) Then _allocationEnd = value : _items = Nothing : OnPropertyChanged("AllocationEnd")
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _entityId As Long
  Public Overridable Property EntityId() As Long
    Get
      Return _entityId
    End Get
    Set(ByVal value As Long)
      If CObj(_entityId) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
         (Not CObj(value) Is Nothing AndAlso Not _entityId.Equals(value)) OrElse _
         (CObj(value) Is Nothing AndAlso CObj(_entityId) IsNot Nothing) Then _entityId = value : _items = Nothing : OnPropertyChanged("EntityId")
    End Set
  End Property

#End Region

#Region " Class Level Variables "

  Public Sub New()
  End Sub

#End Region

#Region " Constructors "

  ''' <summary>
  ''' Writes the fields directly, so no change notification is raised and _items stays Nothing until
  ''' Items is first read.
  ''' </summary>
  Public Sub New(ByVal storeNumber As String, ByVal vendorItemCode As String, ByVal allocationQuantity As Int32, ByVal allocationFrequency As Int32, ByVal allocationStart As DateTime, ByVal allocationEnd As DateTime, ByVal entityId As Long)
    _storeNumber = storeNumber
    _vendorItemCode = vendorItemCode
    _allocationQuantity = allocationQuantity
    _allocationFrequency = allocationFrequency
    _allocationStart = allocationStart
    _allocationEnd = allocationEnd
    _entityId = entityId
  End Sub

  ''' <summary>
  ''' Delegates with closeAfterRead = True, so the reader is closed after one row is read.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' The third argument to each helper call is the fallback: Nothing for strings, Integer.MinValue
  ''' for the counts, and MxConstants.DATETIME_NULL for dates. Validate reports the first two kinds
  ''' of fallback as missing. Pass False when the caller still needs the reader, for example to read
  ''' further rows.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    _storeNumber = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
    _vendorItemCode = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "VendorItemCode", Nothing)
    _allocationQuantity = Common.Data.DataHelper.TryGetValueFromReader(Of Int32)(reader, "AllocationQuantity", Integer.MinValue)
    _allocationFrequency = Common.Data.DataHelper.TryGetValueFromReader(Of Int32)(reader, "AllocationFrequency", Integer.MinValue)
    _allocationStart = Common.Data.DataHelper.TryGetValueFromReader(Of DateTime)(reader, "AllocationStart", MxConstants.DATETIME_NULL)
    _allocationEnd = Common.Data.DataHelper.TryGetValueFromReader(Of DateTime)(reader, "AllocationEnd", MxConstants.DATETIME_NULL)
    _entityId = Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityId", 0L)
    If closeAfterRead Then reader.Close()
  End Sub

  ''' <summary>
  ''' Unlike the reader constructor, string fallbacks here are String.Empty rather than Nothing;
  ''' Validate's IsNullOrEmpty checks treat both the same.
  ''' </summary>
  Public Sub New(ByVal dictionary As IDictionary)
    _storeNumber = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
    _vendorItemCode = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorItemCode", String.Empty)
    _allocationQuantity = Common.Data.DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "AllocationQuantity", Integer.MinValue)
    _allocationFrequency = Common.Data.DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "AllocationFrequency", Integer.MinValue)
    _allocationStart = Common.Data.DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "AllocationStart", MxConstants.DATETIME_NULL)
    _allocationEnd = Common.Data.DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "AllocationEnd", MxConstants.DATETIME_NULL)
    _entityId = Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityId", 0L)
  End Sub

  ''' <summary>
  ''' ' We'll prefer property validation over field validation here by implementing the new() on the properties
  ''' <seealso cref="New()"></seealso>
  ''' </summary>
  ''' <param name="source"></param>
  ''' <remarks></remarks>
  Sub New(ByVal source As AllocationImport)
    ' Copies through the properties rather than the fields, so each differing value goes through
    ' the setter's change test and raises a notification. A source whose values match the fresh
    ' instance's defaults triggers no notification for those properties.
    StoreNumber = source.StoreNumber
    VendorItemCode = source.VendorItemCode
    AllocationQuantity = source.AllocationQuantity
    AllocationFrequency = source.AllocationFrequency
    AllocationStart = source.AllocationStart
    AllocationEnd = source.AllocationEnd
    EntityId = source.EntityId
  End Sub


#End Region

#Region " Items Dictionary "

  ''' <summary>
  ''' Cache built on demand by Items; every setter resets it to Nothing so the next read reflects
  ''' current values.
  ''' </summary>
  Private _items As Generic.Dictionary(Of String, Object)
  <Xml.Serialization.XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
    Get
      ' Key order here matches PropertyInformation. Once built, the same dictionary is returned
      ' until a setter clears it.
      If _items Is Nothing Then
        _items = New Generic.Dictionary(Of String, Object)
        _items.Add("StoreNumber", _storeNumber)
        _items.Add("VendorItemCode", _vendorItemCode)
        _items.Add("AllocationQuantity", _allocationQuantity)
        _items.Add("AllocationFrequency", _allocationFrequency)
        _items.Add("AllocationStart", _allocationStart)
        _items.Add("AllocationEnd", _allocationEnd)
        _items.Add("EntityId", _entityId)
      End If
      Return _items
    End Get
  End Property

#End Region

#Region " Public Shared Properties "

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private Shared _empty As AllocationImport
  ''' <summary>
  ''' Lazily creates one shared instance on first access. It is filled through the setters with the
  ''' same markers the dictionary constructor uses for absent values: empty strings,
  ''' Integer.MinValue, DATETIME_NULL and 0.
  ''' </summary>
  Public Shared ReadOnly Property Empty() As AllocationImport
    Get
      If _empty Is Nothing Then
        _empty = New AllocationImport
        With _empty
          .StoreNumber = String.Empty
          .VendorItemCode = String.Empty
          .AllocationQuantity = Integer.MinValue
          .AllocationFrequency = Integer.MinValue
          .AllocationStart = MxConstants.DATETIME_NULL
          .AllocationEnd = MxConstants.DATETIME_NULL
          .EntityId = 0L
        End With
      End If
      Return _empty
    End Get
  End Property

#End Region

#Region " Public Shared Methods "

  ''' <summary>
  ''' Gathers the reflected PropertyInfo for the seven data properties in the same order as the
  ''' Items keys. Renaming a property requires changing its string here as well.
  ''' </summary>
  Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
    Dim info As New RENVATEC.Utilities.PropertyInfoCollection
    Dim t As Type = GetType(AllocationImport)

    info.Add(t.GetProperty("StoreNumber"))
    info.Add(t.GetProperty("VendorItemCode"))
    info.Add(t.GetProperty("AllocationQuantity"))
    info.Add(t.GetProperty("AllocationFrequency"))
    info.Add(t.GetProperty("AllocationStart"))
    info.Add(t.GetProperty("AllocationEnd"))
    info.Add(t.GetProperty("EntityId"))

    Return info
  End Function

  ''' <summary>
  ''' Returns the same property list as PropertyInformation, because the reader constructor reads
  ''' columns with the same names as the properties.
  ''' </summary>
  Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
    Return PropertyInformation()
  End Function

#End Region

End Class
