' Holds one combo line: a sales item code, quantity, zone and service type as text, plus numeric
' IDs for the item, zone and service type. Validate checks that the text values came with IDs and
' that a quantity is present, adding one message per failed rule rather than stopping at the
' first. The verdict is cached until a setter raises PropertyChanged, and setters also drop the
' Items snapshot. ComboImport sets RecordNumber so the messages cite the parent record.
Imports Brinofen.Common.Domain
Imports MxEvent = Brinofen.BusinessObjects.MxEvent
Imports SystemAliases = System
Imports Brinofen.Common.Collections
Imports System.Configuration
Imports System.Text
Imports RENVATEC
<Serializable()>
Public Class ComboItemImport
    Inherits EntityBase
    Implements IImportable

    Private _fieldCountCorrect As Boolean = True
    Private _recordImported As Boolean = False
    Private _recordNumber As Integer
    Private _validationErrors As New MxEventList
    Private _validator As IValidator
    Private _isValid As Boolean
    Private _hasBeenValidated As Boolean = False

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _quantity As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _zone As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _serviceType As String
    ''' <summary>
    ''' The three ID fields are Nullable; Validate treats a missing ID as an unknown code or name.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _salesItemID As Nullable(Of Long)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _zoneID As Nullable(Of Integer)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _serviceTypeID As Nullable(Of Integer)

#Region "  Validation  "
    Private Sub Validate()
        Dim isValidationActive As Boolean = True
        If Not String.IsNullOrEmpty(ConfigurationManager.AppSettings("EnableImportValidation")) Then
            isValidationActive = Boolean.Parse(ConfigurationManager.AppSettings("EnableImportValidation"))
        End If

        _isValid = True
        If isValidationActive Then

            ' An empty or Nothing code gives one error and skips the ID check; only a non-empty
            ' code with no SalesItemID gets the "does not exist" message.
            If String.IsNullOrEmpty(Me.ItemCode) Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0} : Missing Combo's Sales Item Code", RecordNumber)))
            ElseIf Not Me.SalesItemID.HasValue Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0} : Sales Item '{1}' does not exist", RecordNumber, Me.ItemCode)))
            End If

            ' Only exactly zero fails; Decimal.MinValue and negative quantities pass this check.
            ' The parameterless constructor leaves Quantity at 0, so such a record fails until
            ' Quantity is set.
            If Me.Quantity = Decimal.Zero Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0} : Missing quantity for Sales Item '{1}'", RecordNumber, Me.ItemCode)))
            End If

            ' Zone is optional: with no zone text nothing is checked, but zone text without a
            ' ZoneID fails.
            If Not String.IsNullOrEmpty(Me.Zone) Then
                If Not Me.ZoneID.HasValue Then
                    _isValid = False
                    _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0} : Invalid Zone for Sales Item '{1}'", RecordNumber, Me.ItemCode)))
                End If
            End If

            ' ServiceTypeID is required even when ServiceType text is empty. Example: ItemCode "",
            ' Quantity 0, no zone and ServiceTypeID Nothing give three errors: missing code,
            ' missing quantity and invalid service type.
            If Not Me.ServiceTypeID.HasValue Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0} : Invalid Service Type for Sales Item '{1}'", RecordNumber, Me.ItemCode)))
            End If

            _hasBeenValidated = True
        End If
    End Sub

    Public ReadOnly Property IsValid As Boolean Implements IImportable.IsValid
        Get
            ' Validates on first read and caches the result; if validation is switched off, the
            ' flag stays False and every read revalidates.
            If Not _hasBeenValidated Then
                Me.Validate()
            End If
            Return _isValid
        End Get
    End Property

    Public Property ExternalValidator As IValidator Implements IImportable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal Value As IValidator)
            _validator = Value
        End Set
    End Property

    Public ReadOnly Property ValidationErrors As MxEventList Implements IImportable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    ''' <summary>
    ''' Resets after any property change; without the Clear, the next Validate would append a second
    ''' copy of every message.
    ''' </summary>
    Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PropertyChanged
        _hasBeenValidated = False
        _validationErrors.Clear()
    End Sub

#End Region

    Public Property FieldCountCorrect As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(ByVal value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property

    Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
        'This object does not have any identifier
    End Function

    Public ReadOnly Property RecordIdentifier As String Implements IImportable.RecordIdentifier
        Get
            Dim sb = New Text.StringBuilder
            ' With ItemCode Nothing, String.Format prints it as empty, giving "Item Code: ".
            sb.Append(String.Format("Item Code: {0}", Me.ItemCode))
            Return sb.ToString()
        End Get

    End Property

    Public Property RecordImported As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(ByVal value As Boolean)
            _recordImported = value
        End Set
    End Property


    <Xml.Serialization.XmlIgnore()> _
    Overloads Property Translations As Generic.Dictionary(Of String, String) Implements IImportable.Translations
        Get
            ' A new empty dictionary on each read; assigned values are discarded.
            Return New Generic.Dictionary(Of String, String)
        End Get
        Set(ByVal value As Generic.Dictionary(Of String, String))

        End Set
    End Property

    Public Property RecordNumber As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal value As Integer)
            ' Plain store with no PropertyChanged, so messages from an earlier run keep the old
            ' number until a property change resets them.
            _recordNumber = value
        End Set

    End Property

    Public Overridable Property ItemCode As String
        Set(ByVal value As String)
            ' Items is cleared on every assignment, but PropertyChanged is raised only on a real
            ' change. VB string equality counts Nothing and "" as equal, so Nothing to "" raises
            ' nothing and keeps Nothing.
            _items = Nothing
            If Not (_itemCode = value) Then
                _itemCode = value
                OnPropertyChanged("ItemCode")
            End If
        End Set
        Get
            Return _itemCode
        End Get
    End Property
    Public Overridable Property Quantity As Decimal
        Set(ByVal value As Decimal)
            _items = Nothing
            ' Decimal comparison: 5 and 5.00 compare equal, so that assignment keeps the old
            ' value's scale and raises no event.
            If Not (_quantity = value) Then
                _quantity = value
                OnPropertyChanged("Quantity")
            End If
        End Set
        Get
            Return _quantity
        End Get
    End Property
    Public Overridable Property Zone As String
        Set(ByVal value As String)
            _items = Nothing
            If Not (_zone = value) Then
                _zone = value
                OnPropertyChanged("Zone")
            End If
        End Set
        Get
            Return _zone
        End Get
    End Property
    Public Overridable Property ServiceType As String
        Set(ByVal value As String)
            _items = Nothing
            If Not (_serviceType = value) Then
                _serviceType = value
                OnPropertyChanged("ServiceType")
            End If
        End Set
        Get
            Return _serviceType
        End Get
    End Property
    Public Overridable Property SalesItemID As Nullable(Of Long)
        Set(ByVal value As Nullable(Of Long))
            ' The HasValue test catches Nothing to a value. Nullable.Equals catches a different
            ' value and a value cleared to Nothing; Nothing to Nothing is no change.
            _items = Nothing
            If (Not _salesItemID.HasValue AndAlso value.HasValue) OrElse Not _salesItemID.Equals(value) Then
                _salesItemID = value
                OnPropertyChanged("SalesItemID")
            End If
        End Set
        Get
            Return _salesItemID
        End Get
    End Property
    Public Overridable Property ZoneID As Nullable(Of Integer)
        Set(ByVal value As Nullable(Of Integer))
            _items = Nothing
            ' Same change test as SalesItemID: Nothing to 3 or 3 to 4 raises ZoneID, while 3 to 3
            ' does not.
            If (Not _zoneID.HasValue AndAlso value.HasValue) OrElse Not _zoneID.Equals(value) Then
                _zoneID = value
                OnPropertyChanged("ZoneID")
            End If
        End Set
        Get
            Return _zoneID
        End Get
    End Property
    Public Overridable Property ServiceTypeID As Nullable(Of Integer)
        Set(ByVal value As Nullable(Of Integer))
            _items = Nothing
            If (Not _serviceTypeID.HasValue AndAlso value.HasValue) OrElse Not _serviceTypeID.Equals(value) Then
                _serviceTypeID = value
                OnPropertyChanged("ServiceTypeID")
            End If
        End Set
        Get
            Return _serviceTypeID
        End Get
    End Property
    ''' <summary>
    ''' Leaves every field at its default: strings Nothing, Quantity 0, IDs Nothing.
    ''' </summary>
    Public Sub New()

    End Sub
    Public Sub New( _
                ByVal itemCode As String, _
                ByVal quantity As Decimal, _
                ByVal zone As String, _
                ByVal serviceType As String, _
                ByVal salesItemID As Nullable(Of Long), _
                ByVal zoneID As Nullable(Of Integer), _
                ByVal serviceTypeID As Nullable(Of Integer))

        ' Fields are assigned directly, so no PropertyChanged is raised.
        _itemCode = itemCode
        _quantity = quantity
        _zone = zone
        _serviceType = serviceType
        _salesItemID = salesItemID
        _zoneID = zoneID
        _serviceTypeID = serviceTypeID
    End Sub

    ''' <summary>
    ''' The fallbacks passed here are Nothing for text and IDs; the reader is closed after this row
    ''' unless closeAfterRead is False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _itemCode = Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _quantity = Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Quantity", Decimal.MinValue) ' Set to Decimal.MinValue in order for the importer to skip validation of missing value
        _zone = Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Zone", Nothing)
        _serviceType = Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "ServiceType", Nothing)
        _salesItemID = Utilities.MxDataUtility.TryGetValueFromReader(Of Nullable(Of Long))(reader, "SalesItemID", Nothing)
        _zoneID = Utilities.MxDataUtility.TryGetValueFromReader(Of Nullable(Of Integer))(reader, "ZoneID", Nothing)
        _serviceTypeID = Utilities.MxDataUtility.TryGetValueFromReader(Of Nullable(Of Integer))(reader, "ServiceTypeID", Nothing)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' The text fallbacks passed are String.Empty rather than Nothing; Validate's IsNullOrEmpty
    ''' checks treat both alike.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _itemCode = Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        _quantity = Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Quantity", Decimal.MinValue) ' Set to Decimal.MinValue in order for the importer to skip validation of missing value
        _zone = Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Zone", String.Empty)
        _serviceType = Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ServiceType", String.Empty)
        _salesItemID = Utilities.MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "SalesItemID", Nothing)
        _zoneID = Utilities.MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of Integer))(dictionary, "ZoneID", Nothing)
        _serviceTypeID = Utilities.MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of Integer))(dictionary, "ServiceTypeID", Nothing)
    End Sub


    ''' <summary>
    ''' Copies through the setters, so each value that differs from the default raises
    ''' PropertyChanged; RecordNumber, RecordImported and FieldCountCorrect are not copied.
    ''' </summary>
    Public Sub New(ByVal source As ComboItemImport)

        Me.ItemCode = source.ItemCode
        Me.Quantity = source.Quantity
        Me.Zone = source.Zone
        Me.ServiceType = source.ServiceType
        Me.SalesItemID = source.SalesItemID
        Me.ZoneID = source.ZoneID
        Me.ServiceTypeID = source.ServiceTypeID
    End Sub

    Private _items As Generic.Dictionary(Of String, Object)
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            ' Snapshot of the seven field values keyed by property name, rebuilt after any setter
            ' clears it; a Nullable with no value boxes to Nothing, so an empty ID is stored as
            ' Nothing.
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                _items.Add("ItemCode", _itemCode)
                _items.Add("Quantity", _quantity)
                _items.Add("Zone", _zone)
                _items.Add("ServiceType", _serviceType)
                _items.Add("SalesItemID", _salesItemID)
                _items.Add("ZoneID", _zoneID)
                _items.Add("ServiceTypeID", _serviceTypeID)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private Shared _empty As ComboItemImport
    Public Shared ReadOnly Property [Empty]() As ComboItemImport
        Get
            ' Shared instance made on first read. Through the setters, ItemCode, Zone and
            ' ServiceType stay Nothing (equal to "" under VB string equality), the IDs stay
            ' Nothing, and only Quantity changes, from 0 to MinValue.
            If _empty Is Nothing Then
                Dim emptyInstance As New ComboItemImport()
                With emptyInstance
                    .ItemCode = String.Empty
                    .Quantity = Decimal.MinValue ' Set to Decimal.MinValue in order for the importer to skip validation of missing value
                    .Zone = String.Empty
                    .ServiceType = String.Empty
                    .SalesItemID = Nothing
                    .ZoneID = Nothing
                    .ServiceTypeID = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    Public Shared Function PropertyInformation() As Utilities.PropertyInfoCollection
        Dim list As New Utilities.PropertyInfoCollection
        Dim type As Type = GetType(ComboItemImport)
        ' GetProperty yields Nothing for a name that does not match; the order here follows the
        ' key order used by Items.
        list.Add(type.GetProperty("ItemCode"))
        list.Add(type.GetProperty("Quantity"))
        list.Add(type.GetProperty("Zone"))
        list.Add(type.GetProperty("ServiceType"))
        list.Add(type.GetProperty("SalesItemID"))
        list.Add(type.GetProperty("ZoneID"))
        list.Add(type.GetProperty("ServiceTypeID"))
        Return list
    End Function

    Public Shared Function ReaderPropertyInformation() As Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
