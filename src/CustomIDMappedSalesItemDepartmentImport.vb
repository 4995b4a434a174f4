' Holds one imported sales item department record as sixteen fields, filled by one of four
' constructors (explicit values, a data reader row, a dictionary or another instance) and exposed
' through properties that raise PropertyChanged. For the importer it reports a record number, a
' readable identifier and validity. Reading IsValid runs Validate once, which checks the
' department, the description and the external link ID and then hands off to an optional external
' validator, collecting messages in ValidationErrors. Each property setter drops the cached Items
' dictionary so that Items rebuilds it from the fields. Empty supplies a shared instance with
' sentinel values, and PropertyInformation lists the sixteen properties through reflection.
Imports System.Text
Imports RENVATEC.Utilities
Imports System.Web

<Serializable()> _
Public Class CustomIDMappedSalesItemDepartmentImport
    Inherits MxBusinessObject
    Implements IImportable

    ''' <summary>
    ''' Outcome of the last Validate run; it means something only once _hasBeenValidated is True,
    ''' which is why IsValid checks that flag first.
    ''' </summary>
    Private _isValid As Boolean
    ''' <summary>
    ''' Validate appends messages here and nothing in this class clears the list, so it holds
    ''' whatever the single validation pass found.
    ''' </summary>
    Private _validationErrors As New MxEventList
    ''' <summary>
    ''' Optional extra check, consulted by Validate only after all built-in checks pass.
    ''' </summary>
    Private _validator As IValidator
    ''' <summary>
    ''' Makes Validate run at most once per instance. Nothing here resets it, so changing fields
    ''' after IsValid has been read does not repeat the checks.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False
    ''' <summary>
    ''' Set by the importer and used only to number the validation messages, e.g. "Import Record #7:
    ''' Missing Description".
    ''' </summary>
    Private _recordNumber As Integer
    ''' <summary>
    ''' Status flags the importer sets and reads back; this class only stores them.
    ''' FieldCountCorrect starts True until told otherwise.
    ''' </summary>
    Private _recordImported As Boolean = False
    Private _fieldCountCorrect As Boolean = True

#Region " Internationalization "
    ''' <summary>
    ''' XmlIgnore keeps this property out of XML serialization of the record.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property Translations() As Generic.Dictionary(Of String, String) Implements IImportable.Translations
        Get
            ' Each read returns a new empty dictionary and the setter discards what it is given,
            ' so this record never carries translations.
            Return New Generic.Dictionary(Of String, String)
        End Get
        Set(ByVal value As Generic.Dictionary(Of String, String))

        End Set
    End Property
#End Region

#Region " IImportable Implementation "

    Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal Value As Integer)
            _recordNumber = Value
        End Set
    End Property

    ''' <summary>
    ''' Gives a one-line label for logs and messages, built from the three fields that Validate
    ''' requires.
    ''' </summary>
    ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            ' For SalesItemDept "Bar", Description "Drinks" and ExternalLinkID 12 this yields
            ' "Department: Bar | Description: Drinks | External ID: 12 | ", trailing separator
            ' included. Fields that are Nothing appear as blanks.
            Dim sb As New StringBuilder

            sb.Append(String.Format("Department: {0} | ", SalesItemDept))
            sb.Append(String.Format("Description: {0} | ", Description))
            sb.Append(String.Format("External ID: {0} | ", ExternalLinkID))
            Return sb.ToString()
        End Get
    End Property

    Public Property RecordImported() As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(ByVal Value As Boolean)
            _recordImported = Value
        End Set
    End Property

    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(ByVal Value As Boolean)
            _fieldCountCorrect = Value
        End Set
    End Property

    Public Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal Value As IValidator)
            _validator = Value
        End Set
    End Property

    Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
        Get
            ' Validation is lazy: the first read of IsValid triggers it, and later reads return
            ' the stored result.
            If Not _hasBeenValidated Then
                Validate()
            End If

            Return _isValid
        End Get
    End Property

    Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    ''' <summary>
    ''' Always reports no entity ID for this record type, whatever ImportEntityID holds.
    ''' </summary>
    Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
        Return Nothing
    End Function

    Private Sub Validate()
        ' Starts valid. Each failing check clears the flag and adds a message but does not return,
        ' so one record with all three problems reports all three.
        _isValid = True
        ' IsNullOrEmpty accepts whitespace-only text, so a department of " " passes this check.
        If String.IsNullOrEmpty(SalesItemDept) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Errors, String.Format("Import Record #{0}: Missing Sales Item Department", RecordNumber)))
        End If

        If String.IsNullOrEmpty(Description) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Errors, String.Format("Import Record #{0}: Missing Description", RecordNumber)))
        End If

        ' Zero and negatives fail, which includes the Integer.MinValue fallback that the reader
        ' and dictionary constructors use, so a record without an external link ID is rejected
        ' here.
        If ExternalLinkID <= 0 Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Errors, String.Format("Import Record #{0}: External Link ID", RecordNumber)))

        End If

        ' The external validator runs only when the built-in checks passed, and its Boolean result
        ' replaces _isValid. If it is not set, the built-in result stands.
        If _isValid Then
            If _validator IsNot Nothing Then
                _isValid = _validator.Validate(Me)
            End If
        End If

        ' Set last so that the next read of IsValid returns the stored result instead of running
        ' the checks again.
        _hasBeenValidated = True
    End Sub

#End Region

#Region " Attributes "
    ''' <summary>
    ''' Backing fields for the public properties. DebuggerBrowsable Never hides them in debugger
    ''' views, so only the properties show.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemDeptID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemDept As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _applyGST As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _performSummary As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _summaryID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sortCode As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _status As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemReportDept As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _kPICategoryID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _splitByInOut As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _externalLinkID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _operation As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _importCacheKeyExtras As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _importMapSourceID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _importEntityID As Int64
    ''' <summary>
    ''' Lazily built snapshot of the fields for Items. Every setter sets it to Nothing, and the
    ''' constructors leave it Nothing.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)
#End Region

#Region " Public Properties "

    Public Overridable Property SalesItemDeptID() As Int64
        Get
            Return _salesItemDeptID
        End Get
        Set(ByVal value As Int64)
            ' PropertyChanged is raised only when the value actually differs.
            ' The cache is cleared on every assignment, even an unchanged value, so the next
            ' read of Items rebuilds it from the fields.
            _items = Nothing
            If _salesItemDeptID <> value Then
                _salesItemDeptID = value
                OnPropertyChanged("SalesItemDeptID")
            End If
        End Set
    End Property

    Public Overridable Property SalesItemDept() As String
        Get
            Return _salesItemDept
        End Get
        Set(ByVal value As String)
            _items = Nothing
            ' VB's <> on strings treats Nothing and "" as equal, so assigning "" to a field that
            ' is Nothing raises no PropertyChanged and leaves the field Nothing.
            If _salesItemDept <> value Then
                _salesItemDept = value
                OnPropertyChanged("SalesItemDept")
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _items = Nothing
            If _description <> value Then
                _description = value
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property ApplyGST() As Integer
        Get
            Return _applyGST
        End Get
        Set(ByVal value As Integer)
            _items = Nothing
            If _applyGST <> value Then
                _applyGST = value
                OnPropertyChanged("ApplyGST")
            End If
        End Set
    End Property

    Public Overridable Property PerformSummary() As Integer
        Get
            Return _performSummary
        End Get
        Set(ByVal value As Integer)
            _items = Nothing
            If _performSummary <> value Then
                _performSummary = value
                OnPropertyChanged("PerformSummary")
            End If
        End Set
    End Property

    Public Overridable Property SummaryID() As Int64
        Get
            Return _summaryID
        End Get
        Set(ByVal value As Int64)
            _items = Nothing
            If _summaryID <> value Then
                _summaryID = value
                OnPropertyChanged("SummaryID")
            End If
        End Set
    End Property

    Public Overridable Property SortCode() As Integer
        Get
            Return _sortCode
        End Get
        Set(ByVal value As Integer)
            _items = Nothing
            If _sortCode <> value Then
                _sortCode = value
                OnPropertyChanged("SortCode")
            End If
        End Set
    End Property

    Public Overridable Property Status() As Integer
        Get
            Return _status
        End Get
        Set(ByVal value As Integer)
            _items = Nothing
            If _status <> value Then
                _status = value
                OnPropertyChanged("Status")
            End If
        End Set
    End Property

    Public Overridable Property SalesItemReportDept() As String
        Get
            Return _salesItemReportDept
        End Get
        Set(ByVal value As String)
            _items = Nothing
            If _salesItemReportDept <> value Then
                _salesItemReportDept = value
                OnPropertyChanged("SalesItemReportDept")
            End If
        End Set
    End Property

    Public Overridable Property KPICategoryID() As Int64
        Get
            Return _kPICategoryID
        End Get
        Set(ByVal value As Int64)
            _items = Nothing
            If _kPICategoryID <> value Then
                _kPICategoryID = value
                OnPropertyChanged("KPICategoryID")
            End If
        End Set
    End Property

    Public Overridable Property SplitByInOut() As Integer
        Get
            Return _splitByInOut
        End Get
        Set(ByVal value As Integer)
            _items = Nothing
            If _splitByInOut <> value Then
                _splitByInOut = value
                OnPropertyChanged("SplitByInOut")
            End If
        End Set
    End Property

    Public Overridable Property ExternalLinkID() As Integer
        Get
            Return _externalLinkID
        End Get
        Set(ByVal value As Integer)
            _items = Nothing
            ' Validate depends on this value being above zero, so a record whose external link ID
            ' is zero or negative is rejected as invalid.
            If _externalLinkID <> value Then
                _externalLinkID = value
                OnPropertyChanged("ExternalLinkID")
            End If
        End Set
    End Property

    Public Overridable Property Operation() As String
        Get
            Return _operation
        End Get
        Set(ByVal value As String)
            _items = Nothing
            If _operation <> value Then
                _operation = value
                OnPropertyChanged("Operation")
            End If
        End Set
    End Property

    Public Overridable Property ImportCacheKeyExtras() As String
        Get
            Return _importCacheKeyExtras
        End Get
        Set(ByVal value As String)
            _items = Nothing
            If _importCacheKeyExtras <> value Then
                _importCacheKeyExtras = value
                OnPropertyChanged("ImportCacheKeyExtras")
            End If
        End Set
    End Property

    Public Overridable Property ImportMapSourceID() As Int64
        Get
            Return _importMapSourceID
        End Get
        Set(ByVal value As Int64)
            _items = Nothing
            If _importMapSourceID <> value Then
                _importMapSourceID = value
                OnPropertyChanged("ImportMapSourceID")
            End If
        End Set
    End Property

    Public Overridable Property ImportEntityID() As Int64
        Get
            Return _importEntityID
        End Get
        Set(ByVal value As Int64)
            _items = Nothing
            If _importEntityID <> value Then
                _importEntityID = value
                OnPropertyChanged("ImportEntityID")
            End If
        End Set
    End Property
#End Region

#Region " Constructors "
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the backing fields directly instead of going through the setters, so no
    ''' PropertyChanged is raised during construction.
    ''' </summary>
    Public Sub New(ByVal salesItemDeptID As Int64, ByVal salesItemDept As String, ByVal description As String, ByVal applyGST As Integer, ByVal performSummary As Integer, ByVal summaryID As Int64, ByVal sortCode As Integer, ByVal status As Integer, ByVal salesItemReportDept As String, ByVal kPICategoryID As Int64, ByVal splitByInOut As Integer, ByVal externalLinkID As Integer, ByVal operation As String, ByVal importCacheKeyExtras As String, ByVal importMapSourceID As Int64, ByVal importEntityID As Int64)
        _salesItemDeptID = salesItemDeptID
        _salesItemDept = salesItemDept
        _description = description
        _applyGST = applyGST
        _performSummary = performSummary
        _summaryID = summaryID
        _sortCode = sortCode
        _status = status
        _salesItemReportDept = salesItemReportDept
        _kPICategoryID = kPICategoryID
        _splitByInOut = splitByInOut
        _externalLinkID = externalLinkID
        _operation = operation
        _importCacheKeyExtras = importCacheKeyExtras
        _importMapSourceID = importMapSourceID
        _importEntityID = importEntityID
    End Sub

    ''' <summary>
    ''' Reads the reader's current row, so the caller positions it with Read first. Text columns
    ''' fall back to Nothing and numeric ones to their type's MinValue.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _salesItemDeptID = MxDataUtility.TryGetValueFromReader(reader, "SalesItemDeptID", Int64.MinValue)
        _salesItemDept = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesItemDept", Nothing)
        _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _applyGST = MxDataUtility.TryGetValueFromReader(reader, "ApplyGST", Integer.MinValue)
        _performSummary = MxDataUtility.TryGetValueFromReader(reader, "PerformSummary", Integer.MinValue)
        _summaryID = MxDataUtility.TryGetValueFromReader(reader, "SummaryID", Int64.MinValue)
        _sortCode = MxDataUtility.TryGetValueFromReader(reader, "SortCode", Integer.MinValue)
        _status = MxDataUtility.TryGetValueFromReader(reader, "Status", Integer.MinValue)
        _salesItemReportDept = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesItemReportDept", Nothing)
        _kPICategoryID = MxDataUtility.TryGetValueFromReader(reader, "KPICategoryID", Int64.MinValue)
        _splitByInOut = MxDataUtility.TryGetValueFromReader(reader, "SplitByInOut", Integer.MinValue)
        _externalLinkID = MxDataUtility.TryGetValueFromReader(reader, "ExternalLinkID", Integer.MinValue)
        _operation = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Operation", Nothing)
        _importCacheKeyExtras = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ImportCacheKeyExtras", Nothing)
        _importMapSourceID = MxDataUtility.TryGetValueFromReader(reader, "ImportMapSourceID", Int64.MinValue)
        _importEntityID = MxDataUtility.TryGetValueFromReader(reader, "ImportEntityID", Int64.MinValue)
        ' closeAfterRead defaults to True, which closes the reader after one row. A caller
        ' building one record per row in a loop passes False and closes the reader itself.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the reader constructor, missing text keys fall back to String.Empty, not Nothing.
    ''' Validate treats both the same through IsNullOrEmpty.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _salesItemDeptID = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemDeptID", Int64.MinValue)
        _salesItemDept = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemDept", String.Empty)
        _description = MxDataUtility.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        _applyGST = MxDataUtility.TryGetValueFromDictionary(dictionary, "ApplyGST", Integer.MinValue)
        _performSummary = MxDataUtility.TryGetValueFromDictionary(dictionary, "PerformSummary", Integer.MinValue)
        _summaryID = MxDataUtility.TryGetValueFromDictionary(dictionary, "SummaryID", Int64.MinValue)
        _sortCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "SortCode", Integer.MinValue)
        _status = MxDataUtility.TryGetValueFromDictionary(dictionary, "Status", Integer.MinValue)
        _salesItemReportDept = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemReportDept", String.Empty)
        _kPICategoryID = MxDataUtility.TryGetValueFromDictionary(dictionary, "KPICategoryID", Int64.MinValue)
        _splitByInOut = MxDataUtility.TryGetValueFromDictionary(dictionary, "SplitByInOut", Integer.MinValue)
        _externalLinkID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ExternalLinkID", Integer.MinValue)
        _operation = MxDataUtility.TryGetValueFromDictionary(dictionary, "Operation", String.Empty)
        _importCacheKeyExtras = MxDataUtility.TryGetValueFromDictionary(dictionary, "ImportCacheKeyExtras", String.Empty)
        _importMapSourceID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ImportMapSourceID", Int64.MinValue)
        _importEntityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ImportEntityID", Int64.MinValue)
    End Sub

    ''' <summary>
    ''' Copies through the property setters, so PropertyChanged fires for each value that differs
    ''' from the new instance's defaults. Only the sixteen data properties are copied; RecordNumber,
    ''' the import flags, the external validator and the validation state start fresh.
    ''' </summary>
    Public Sub New(ByVal source As CustomIDMappedSalesItemDepartmentImport)
        SalesItemDeptID = source.SalesItemDeptID
        SalesItemDept = source.SalesItemDept
        Description = source.Description
        ApplyGST = source.ApplyGST
        PerformSummary = source.PerformSummary
        SummaryID = source.SummaryID
        SortCode = source.SortCode
        Status = source.Status
        SalesItemReportDept = source.SalesItemReportDept
        KPICategoryID = source.KPICategoryID
        SplitByInOut = source.SplitByInOut
        ExternalLinkID = source.ExternalLinkID
        Operation = source.Operation
        ImportCacheKeyExtras = source.ImportCacheKeyExtras
        ImportMapSourceID = source.ImportMapSourceID
        ImportEntityID = source.ImportEntityID
    End Sub
#End Region

#Region " Object Conversion "
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built on first read and reused until a setter clears it. Keys match the property
            ' names, and the values are the field values at the moment of building.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("SalesItemDeptID", _salesItemDeptID)
                _items.Add("SalesItemDept", _salesItemDept)
                _items.Add("Description", _description)
                _items.Add("ApplyGST", _applyGST)
                _items.Add("PerformSummary", _performSummary)
                _items.Add("SummaryID", _summaryID)
                _items.Add("SortCode", _sortCode)
                _items.Add("Status", _status)
                _items.Add("SalesItemReportDept", _salesItemReportDept)
                _items.Add("KPICategoryID", _kPICategoryID)
                _items.Add("SplitByInOut", _splitByInOut)
                _items.Add("ExternalLinkID", _externalLinkID)
                _items.Add("Operation", _operation)
                _items.Add("ImportCacheKeyExtras", _importCacheKeyExtras)
                _items.Add("ImportMapSourceID", _importMapSourceID)
                _items.Add("ImportEntityID", _importEntityID)
            End If
            Return _items
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Backing store for Empty: created on first read and then shared by every caller.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As CustomIDMappedSalesItemDepartmentImport
    Public Shared ReadOnly Property [Empty]() As CustomIDMappedSalesItemDepartmentImport
        Get
            ' Because one instance is shared, anything assigned through its setters is seen by
            ' every later reader of Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New CustomIDMappedSalesItemDepartmentImport
                With emptyInstance
                    ' Uses the setters on a new instance. The numeric fields start at zero, so
                    ' each MinValue assignment changes them.
                    .SalesItemDeptID = Int64.MinValue
                    ' This field starts as Nothing, and VB compares Nothing equal to "", so the
                    ' setter changes nothing here and the field stays Nothing. The same holds for
                    ' the other String.Empty assignments.
                    .SalesItemDept = String.Empty
                    .Description = String.Empty
                    .ApplyGST = Integer.MinValue
                    .PerformSummary = Integer.MinValue
                    .SummaryID = Int64.MinValue
                    .SortCode = Integer.MinValue
                    .Status = Integer.MinValue
                    .SalesItemReportDept = String.Empty
                    .KPICategoryID = Int64.MinValue
                    .SplitByInOut = Integer.MinValue
                    .ExternalLinkID = Integer.MinValue
                    .Operation = String.Empty
                    .ImportCacheKeyExtras = String.Empty
                    .ImportMapSourceID = Int64.MinValue
                    .ImportEntityID = Int64.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Looks properties up by name in the same order as Items. GetProperty returns Nothing for a
    ''' name that matches no public property, so renaming a property means updating its string here.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim infoList As New RENVATEC.Utilities.PropertyInfoCollection
        With GetType(CustomIDMappedSalesItemDepartmentImport)
            infoList.Add(.GetProperty("SalesItemDeptID"))
            infoList.Add(.GetProperty("SalesItemDept"))
            infoList.Add(.GetProperty("Description"))
            infoList.Add(.GetProperty("ApplyGST"))
            infoList.Add(.GetProperty("PerformSummary"))
            infoList.Add(.GetProperty("SummaryID"))
            infoList.Add(.GetProperty("SortCode"))
            infoList.Add(.GetProperty("Status"))
            infoList.Add(.GetProperty("SalesItemReportDept"))
            infoList.Add(.GetProperty("KPICategoryID"))
            infoList.Add(.GetProperty("SplitByInOut"))
            infoList.Add(.GetProperty("ExternalLinkID"))
            infoList.Add(.GetProperty("Operation"))
            infoList.Add(.GetProperty("ImportCacheKeyExtras"))
            infoList.Add(.GetProperty("ImportMapSourceID"))
            infoList.Add(.GetProperty("ImportEntityID"))
        End With
        Return infoList
    End Function

    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' Readers use the same sixteen properties, so this returns the same list that
        ' PropertyInformation builds.
        Return PropertyInformation()
    End Function

End Class
