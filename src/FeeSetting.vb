' Holds one set of fee configuration values as a business object: an identifier, a description, a
' remittance cycle code, a polled sales threshold, a nullable default zone and a run of Boolean
' switches. It can be filled from positional arguments, from the current row of an IDataReader, or
' from a dictionary keyed by column name. Every property setter discards the cached Items
' dictionary, so the next read of Items rebuilds the name-to-value map from the fields. The reader
' and dictionary constructors, Items and PropertyInformation all use the same fifteen key strings,
' so renaming a property means changing all four together.
Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

<Serializable()> _
Public Class FeeSetting
    Inherits MxBusinessObject

    ''' <summary>
    ''' Named values for the stored FeeRemittanceCycle code: 1 is weekly and 2 is monthly. The Short
    ''' base type matches the backing field, so the cast in FeeRemittanceCycleEnum is a plain
    ''' reinterpretation of the number.
    ''' </summary>
    Enum FeeRemittanceCycleType As Short
        <EnumDescription("Weekly")> Weekly = 1
        <EnumDescription("Monthly")> Monthly = 2
    End Enum
    ''' <summary>
    ''' Converts the raw code with CType, which does no range check. A stored 2 yields Monthly,
    ''' while 0, 3 or the Short.MinValue sentinel (-32768) set by Empty yield enum values with no
    ''' named member, so a comparison against Weekly or Monthly then matches neither.
    ''' </summary>
    Public ReadOnly Property FeeRemittanceCycleEnum() As FeeRemittanceCycleType
        Get
            Return CType(FeeRemittanceCycle, FeeRemittanceCycleType)
        End Get
    End Property

#Region " Class Member Declarations "
    ''' <summary>
    ''' The constructors write these fields directly and bypass the setters, which needs no cache
    ''' reset because _items starts as Nothing.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _feeSettingsID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _feeRemittanceCycle As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _polledSalesThreshold As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _canAuthoriseFees As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _canAuthoriseInvoices As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _canAuthorisePayments As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _canAuthorisePeriod As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _canInvoiceStores As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _includeFeesInPayment As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _includeInvoicesInPayment As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _showFeeAccountingExportable As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _showFeeBankingExportable As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _includeInvoiceStepInBA As Boolean
    ''' <summary>
    ''' Nothing means no default zone is chosen, and every constructor, Items and Empty carry that
    ''' Nothing through as is.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _defaultBASelectedZoneID As System.Nullable(Of Integer)
    ''' <summary>
    ''' Lazily built cache behind Items. Nothing means it is not yet built or is stale, and every
    ''' setter resets it to Nothing.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)
#End Region

#Region " Class Property Declarations "
    ''' <summary>
    ''' Each setter follows the same rule: store the value, then drop the Items cache so a later
    ''' read cannot return the old value. Because the properties are Overridable and _items is
    ''' private, an overriding setter that does not call the base setter leaves the cache unchanged.
    ''' </summary>
    Public Overridable Property FeeSettingsID() As Integer
        Get
            Return _feeSettingsID
        End Get
        Set(ByVal value As Integer)
            _feeSettingsID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' This is the raw cycle code that FeeRemittanceCycleEnum reads, so setting it also changes
    ''' that property's result.
    ''' </summary>
    Public Overridable Property FeeRemittanceCycle() As Short
        Get
            Return _feeRemittanceCycle
        End Get
        Set(ByVal value As Short)
            _feeRemittanceCycle = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property PolledSalesThreshold() As Decimal
        Get
            Return _polledSalesThreshold
        End Get
        Set(ByVal value As Decimal)
            _polledSalesThreshold = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property CanAuthoriseFees() As Boolean
        Get
            Return _canAuthoriseFees
        End Get
        Set(ByVal value As Boolean)
            _canAuthoriseFees = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property CanAuthoriseInvoices() As Boolean
        Get
            Return _canAuthoriseInvoices
        End Get
        Set(ByVal value As Boolean)
            _canAuthoriseInvoices = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property CanAuthorisePayments() As Boolean
        Get
            Return _canAuthorisePayments
        End Get
        Set(ByVal value As Boolean)
            _canAuthorisePayments = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property CanAuthorisePeriod() As Boolean
        Get
            Return _canAuthorisePeriod
        End Get
        Set(ByVal value As Boolean)
            _canAuthorisePeriod = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property CanInvoiceStores() As Boolean
        Get
            Return _canInvoiceStores
        End Get
        Set(ByVal value As Boolean)
            _canInvoiceStores = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property IncludeFeesInPayment() As Boolean
        Get
            Return _includeFeesInPayment
        End Get
        Set(ByVal value As Boolean)
            _includeFeesInPayment = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property IncludeInvoicesInPayment() As Boolean
        Get
            Return _includeInvoicesInPayment
        End Get
        Set(ByVal value As Boolean)
            _includeInvoicesInPayment = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ShowFeeAccountingExportable() As Boolean
        Get
            Return _showFeeAccountingExportable
        End Get
        Set(ByVal value As Boolean)
            _showFeeAccountingExportable = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ShowFeeBankingExportable() As Boolean
        Get
            Return _showFeeBankingExportable
        End Get
        Set(ByVal value As Boolean)
            _showFeeBankingExportable = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property IncludeInvoiceStepInBA() As Boolean
        Get
            Return _includeInvoiceStepInBA
        End Get
        Set(ByVal value As Boolean)
            _includeInvoiceStepInBA = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Assigning Nothing clears the default zone, and the cache is dropped just as in the
    ''' non-nullable setters.
    ''' </summary>
    Public Overridable Property DefaultBASelectedZoneID() As System.Nullable(Of Integer)
        Get
            Return _defaultBASelectedZoneID
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            _defaultBASelectedZoneID = value
            _items = Nothing
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Leaves every field at its .NET default (0, False, Nothing), which differs from the MinValue
    ''' sentinels that Empty and the reader and dictionary constructors use for absent values.
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' Copies each argument straight into its field with no validation. A feeRemittanceCycle other
    ''' than 1 or 2 is accepted and only shows as an unnamed value through FeeRemittanceCycleEnum.
    ''' </summary>
    Sub New(ByVal feeSettingsID As Integer, ByVal description As String, ByVal feeRemittanceCycle As Short, _
        ByVal polledSalesThreshold As Decimal, ByVal canAuthoriseFees As Boolean, ByVal canAuthoriseInvoices As Boolean, _
        ByVal canAuthorisePayments As Boolean, ByVal canAuthorisePeriod As Boolean, ByVal canInvoiceStores As Boolean, _
        ByVal includeFeesInPayment As Boolean, ByVal includeInvoicesInPayment As Boolean, ByVal showFeeAccountingExportable As Boolean, _
        ByVal showFeeBankingExportable As Boolean, ByVal includeInvoiceStepInBA As Boolean, ByVal defaultBASelectedZoneID As System.Nullable(Of Integer))

        _feeSettingsID = feeSettingsID
        _description = description
        _feeRemittanceCycle = feeRemittanceCycle
        _polledSalesThreshold = polledSalesThreshold
        _canAuthoriseFees = canAuthoriseFees
        _canAuthoriseInvoices = canAuthoriseInvoices
        _canAuthorisePayments = canAuthorisePayments
        _canAuthorisePeriod = canAuthorisePeriod
        _canInvoiceStores = canInvoiceStores
        _includeFeesInPayment = includeFeesInPayment
        _includeInvoicesInPayment = includeInvoicesInPayment
        _showFeeAccountingExportable = showFeeAccountingExportable
        _showFeeBankingExportable = showFeeBankingExportable
        _includeInvoiceStepInBA = includeInvoiceStepInBA
        _defaultBASelectedZoneID = defaultBASelectedZoneID
    End Sub

    ''' <summary>
    ''' Maps the reader's current row into the fields by column name, passing a fallback for each
    ''' column: MinValue for numbers, False for flags and Nothing for the zone. This constructor
    ''' never calls Read, so the reader must already be on a row. With closeAfterRead left True it
    ''' closes the reader afterwards, so a loop over several rows must pass False and close the
    ''' reader itself.
    ''' </summary>
    Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        _feeSettingsID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "FeeSettingsID", Integer.MinValue)
        ' The fallback here is Nothing, while the dictionary constructor and Empty use
        ' String.Empty, so Description can be Nothing or empty depending on which path built the
        ' object.
        _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _feeRemittanceCycle = MxDataUtility.TryGetValueFromReader(Of Short)(reader, "FeeRemittanceCycle", Short.MinValue)
        _polledSalesThreshold = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "PolledSalesThreshold", Decimal.MinValue)
        _canAuthoriseFees = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "CanAuthoriseFees", False)
        _canAuthoriseInvoices = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "CanAuthoriseInvoices", False)
        _canAuthorisePayments = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "CanAuthorisePayments", False)
        _canAuthorisePeriod = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "CanAuthorisePeriod", False)
        _canInvoiceStores = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "CanInvoiceStores", False)
        _includeFeesInPayment = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "IncludeFeesInPayment", False)
        _includeInvoicesInPayment = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "IncludeInvoicesInPayment", False)
        _showFeeAccountingExportable = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "ShowFeeAccountingExportable", False)
        _showFeeBankingExportable = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "ShowFeeBankingExportable", False)
        _includeInvoiceStepInBA = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "IncludeInvoiceStepInBA", False)
        _defaultBASelectedZoneID = MxDataUtility.TryGetValueFromReader(Of System.Nullable(Of Integer))(reader, "DefaultBASelectedZoneID", Nothing)

        ' Closing comes only after every field has been read, because the calls above need the
        ' reader open.
        If closeAfterRead Then reader.Close()

    End Sub

    ''' <summary>
    ''' Fills the fields from a dictionary keyed by the same column names as the reader path, with
    ''' the same fallbacks except Description, which falls back to String.Empty. No reader is
    ''' involved, so nothing is closed.
    ''' </summary>
    Sub New(ByVal dictionary As System.Collections.IDictionary)

        _feeSettingsID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "FeeSettingsID", Integer.MinValue)
        _description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _feeRemittanceCycle = MxDataUtility.TryGetValueFromDictionary(Of Short)(dictionary, "FeeRemittanceCycle", Short.MinValue)
        _polledSalesThreshold = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "PolledSalesThreshold", Decimal.MinValue)
        _canAuthoriseFees = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "CanAuthoriseFees", False)
        _canAuthoriseInvoices = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "CanAuthoriseInvoices", False)
        _canAuthorisePayments = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "CanAuthorisePayments", False)
        _canAuthorisePeriod = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "CanAuthorisePeriod", False)
        _canInvoiceStores = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "CanInvoiceStores", False)
        _includeFeesInPayment = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "IncludeFeesInPayment", False)
        _includeInvoicesInPayment = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "IncludeInvoicesInPayment", False)
        _showFeeAccountingExportable = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowFeeAccountingExportable", False)
        _showFeeBankingExportable = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowFeeBankingExportable", False)
        _includeInvoiceStepInBA = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "IncludeInvoiceStepInBA", False)
        _defaultBASelectedZoneID = MxDataUtility.TryGetValueFromDictionary(Of System.Nullable(Of Integer))(dictionary, "DefaultBASelectedZoneID", Nothing)

    End Sub

#Region " IPersistentObject Implementation "
    ''' <summary>
    ''' XmlIgnore keeps this cache dictionary out of XML serialization.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is rebuilt only after a setter has cleared it, so repeated reads
            ' between changes return the same instance. A caller who edits the returned dictionary
            ' therefore changes what later reads see, until the next setter call.
            If (_items Is Nothing) Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)()
                _items.Add("FeeSettingsID", _feeSettingsID)
                _items.Add("Description", _description)
                _items.Add("FeeRemittanceCycle", _feeRemittanceCycle)
                _items.Add("PolledSalesThreshold", _polledSalesThreshold)
                _items.Add("CanAuthoriseFees", _canAuthoriseFees)
                _items.Add("CanAuthoriseInvoices", _canAuthoriseInvoices)
                _items.Add("CanAuthorisePayments", _canAuthorisePayments)
                _items.Add("CanAuthorisePeriod", _canAuthorisePeriod)
                _items.Add("CanInvoiceStores", _canInvoiceStores)
                _items.Add("IncludeFeesInPayment", _includeFeesInPayment)
                _items.Add("IncludeInvoicesInPayment", _includeInvoicesInPayment)
                _items.Add("ShowFeeAccountingExportable", _showFeeAccountingExportable)
                _items.Add("ShowFeeBankingExportable", _showFeeBankingExportable)
                _items.Add("IncludeInvoiceStepInBA", _includeInvoiceStepInBA)
                ' A Nullable with no value is boxed as Nothing, so this entry holds Nothing when
                ' no zone is set.
                _items.Add("DefaultBASelectedZoneID", _defaultBASelectedZoneID)
            End If
            Return _items
        End Get
    End Property

    '**************************************************************************************************************************
    ' Declare private member to hold empty instance of class.
    ' This function should return a true empty instance of your class populated with zeroes and / or nothings - NO RECORDSET DATA!
    ' **************************************************************************************************************************
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Shared _empty As FeeSetting
    ''' <summary>
    ''' Returns one shared instance, built on first use and kept for the life of the process.
    ''' Because it is shared, setting a property on it changes it for every caller holding Empty. It
    ''' is built through the setters, each of which clears the cache, so the instance starts with no
    ''' Items snapshot.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Empty() As FeeSetting
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New FeeSetting()
                With emptyInstance
                    ' These sentinels match the fallbacks the dictionary constructor passes, so an
                    ' object built from a dictionary with every key absent has the same values as
                    ' Empty.
                    .FeeSettingsID = Integer.MinValue
                    .Description = String.Empty
                    .FeeRemittanceCycle = Short.MinValue
                    .PolledSalesThreshold = Decimal.MinValue
                    .CanAuthoriseFees = False
                    .CanAuthoriseInvoices = False
                    .CanAuthorisePayments = False
                    .CanAuthorisePeriod = False
                    .CanInvoiceStores = False
                    .IncludeFeesInPayment = False
                    .IncludeInvoicesInPayment = False
                    .ShowFeeAccountingExportable = False
                    .ShowFeeBankingExportable = False
                    .IncludeInvoiceStepInBA = False
                    .DefaultBASelectedZoneID = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a fresh collection on each call by looking up each property by name with reflection,
    ''' in the same order as the Items keys. Type.GetProperty returns Nothing for a name that no
    ''' longer matches a public property, so a rename not repeated here adds Nothing rather than
    ''' failing.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim col As New PropertyInfoCollection()
        Dim t As Type = GetType(FeeSetting)

        col.Add(t.GetProperty("FeeSettingsID"))
        col.Add(t.GetProperty("Description"))
        col.Add(t.GetProperty("FeeRemittanceCycle"))
        col.Add(t.GetProperty("PolledSalesThreshold"))
        col.Add(t.GetProperty("CanAuthoriseFees"))
        col.Add(t.GetProperty("CanAuthoriseInvoices"))
        col.Add(t.GetProperty("CanAuthorisePayments"))
        col.Add(t.GetProperty("CanAuthorisePeriod"))
        col.Add(t.GetProperty("CanInvoiceStores"))
        col.Add(t.GetProperty("IncludeFeesInPayment"))
        col.Add(t.GetProperty("IncludeInvoicesInPayment"))
        col.Add(t.GetProperty("ShowFeeAccountingExportable"))
        col.Add(t.GetProperty("ShowFeeBankingExportable"))
        col.Add(t.GetProperty("IncludeInvoiceStepInBA"))
        col.Add(t.GetProperty("DefaultBASelectedZoneID"))

        Return col

    End Function

    ''' <summary>
    ''' Delegates to PropertyInformation, so the reader mapping and the general property list stay
    ''' the same fifteen properties.
    ''' </summary>
    Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
