' Holds one franchisee transfer as a flat record. For each side, from and to, it keeps a company
' number, country, brand, cost center and state code, plus debit, credit and tax account numbers
' and names; it also keeps the two entity IDs, a receive date and a cost. Instances are filled by
' value, from the current row of an IDataReader, from an IDictionary keyed by column name, or by
' copying another instance. Every property setter drops the cached Items dictionary, so Items is
' rebuilt from the fields on its next read. Empty hands out one shared instance whose numeric and
' date fields hold the same fallback values the reader and dictionary constructors pass in.
Imports System.Collections.Generic
Imports RENVATEC.Utilities

<Serializable()> _
Public Class AccountExportTransferFranchisee
    Inherits MxBusinessObject
#Region " Constructors "

    ''' <summary>
    ''' Leaves every field at its language default: strings are Nothing, both IDs and TransferCost
    ''' are zero, and receiveDate is the default Date. These are not the values Empty stores or the
    ''' fallbacks the reader and dictionary constructors pass, so a test against Int64.MinValue will
    ''' not match an instance built here.
    ''' </summary>
    Public Sub New()
        ' This exists for XMLSerializer
    End Sub

    ''' <summary>
    ''' Stores each argument straight into its backing field in the same order as the fields,
    ''' without going through the setters and without any checks, so Nothing strings and any numbers
    ''' are kept exactly as given. _items stays Nothing, so the first read of Items builds the
    ''' dictionary.
    ''' </summary>
    Public Sub New( _
    ByVal from_eCompanyNumber As String, _
    ByVal from_eCountryCode As String, _
    ByVal from_eBrandID As String, _
    ByVal from_eCostCenter As String, _
    ByVal from_eStateCode As String, _
    ByVal from_glFranchiseeTransferDrAccountNumber As String, _
    ByVal from_glFranchiseeTransferDrAccountName As String, _
    ByVal from_glFranchiseeTransferCrAccountNumber As String, _
    ByVal from_glFranchiseeTransferCrAccountName As String, _
    ByVal from_glFranchiseeTransferTaxAccountNumber As String, _
    ByVal from_glFranchiseeTransferTaxAccountName As String, _
    ByVal to_eCompanyNumber As String, _
    ByVal to_eCountryCode As String, _
    ByVal to_eBrandID As String, _
    ByVal to_eCostCenter As String, _
    ByVal to_eStateCode As String, _
    ByVal to_glFranchiseeTransferDrAccountNumber As String, _
    ByVal to_glFranchiseeTransferDrAccountName As String, _
    ByVal to_glFranchiseeTransferCrAccountNumber As String, _
    ByVal to_glFranchiseeTransferCrAccountName As String, _
    ByVal to_glFranchiseeTransferTaxAccountNumber As String, _
    ByVal to_glFranchiseeTransferTaxAccountName As String, _
    ByVal transferFromEntityID As Int64, _
    ByVal transferToEntityID As Int64, _
    ByVal receiveDate As Date, _
    ByVal transferCost As Decimal)
        _from_eCompanyNumber = from_eCompanyNumber
        _from_eCountryCode = from_eCountryCode
        _from_eBrandID = from_eBrandID
        _from_eCostCenter = from_eCostCenter
        _from_eStateCode = from_eStateCode
        _from_glFranchiseeTransferDrAccountNumber = from_glFranchiseeTransferDrAccountNumber
        _from_glFranchiseeTransferDrAccountName = from_glFranchiseeTransferDrAccountName
        _from_glFranchiseeTransferCrAccountNumber = from_glFranchiseeTransferCrAccountNumber
        _from_glFranchiseeTransferCrAccountName = from_glFranchiseeTransferCrAccountName
        _from_glFranchiseeTransferTaxAccountNumber = from_glFranchiseeTransferTaxAccountNumber
        _from_glFranchiseeTransferTaxAccountName = from_glFranchiseeTransferTaxAccountName
        _to_eCompanyNumber = to_eCompanyNumber
        _to_eCountryCode = to_eCountryCode
        _to_eBrandID = to_eBrandID
        _to_eCostCenter = to_eCostCenter
        _to_eStateCode = to_eStateCode
        _to_glFranchiseeTransferDrAccountNumber = to_glFranchiseeTransferDrAccountNumber
        _to_glFranchiseeTransferDrAccountName = to_glFranchiseeTransferDrAccountName
        _to_glFranchiseeTransferCrAccountNumber = to_glFranchiseeTransferCrAccountNumber
        _to_glFranchiseeTransferCrAccountName = to_glFranchiseeTransferCrAccountName
        _to_glFranchiseeTransferTaxAccountNumber = to_glFranchiseeTransferTaxAccountNumber
        _to_glFranchiseeTransferTaxAccountName = to_glFranchiseeTransferTaxAccountName
        _transferFromEntityID = transferFromEntityID
        _transferToEntityID = transferToEntityID
        _receiveDate = receiveDate
        _transferCost = transferCost
    End Sub

    ''' <summary>
    ''' Reads only the reader's current row and never calls Read, so the caller must have moved the
    ''' reader onto a row first. Each column is fetched by name through
    ''' MxDataUtility.TryGetValueFromReader, and the last argument is the fallback value handed to
    ''' that helper.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _from_eCompanyNumber = MxDataUtility.TryGetValueFromReader(reader, "from_eCompanyNumber", CType(Nothing, String))
        _from_eCountryCode = MxDataUtility.TryGetValueFromReader(reader, "from_eCountryCode", CType(Nothing, String))
        _from_eBrandID = MxDataUtility.TryGetValueFromReader(reader, "from_eBrandID", CType(Nothing, String))
        _from_eCostCenter = MxDataUtility.TryGetValueFromReader(reader, "from_eCostCenter", CType(Nothing, String))
        _from_eStateCode = MxDataUtility.TryGetValueFromReader(reader, "from_eStateCode", CType(Nothing, String))
        _from_glFranchiseeTransferDrAccountNumber = MxDataUtility.TryGetValueFromReader(reader, "from_glFranchiseeTransferDrAccountNumber", CType(Nothing, String))
        _from_glFranchiseeTransferDrAccountName = MxDataUtility.TryGetValueFromReader(reader, "from_glFranchiseeTransferDrAccountName", CType(Nothing, String))
        _from_glFranchiseeTransferCrAccountNumber = MxDataUtility.TryGetValueFromReader(reader, "from_glFranchiseeTransferCrAccountNumber", CType(Nothing, String))
        _from_glFranchiseeTransferCrAccountName = MxDataUtility.TryGetValueFromReader(reader, "from_glFranchiseeTransferCrAccountName", CType(Nothing, String))
        _from_glFranchiseeTransferTaxAccountNumber = MxDataUtility.TryGetValueFromReader(reader, "from_glFranchiseeTransferTaxAccountNumber", CType(Nothing, String))
        _from_glFranchiseeTransferTaxAccountName = MxDataUtility.TryGetValueFromReader(reader, "from_glFranchiseeTransferTaxAccountName", CType(Nothing, String))
        ' Column names for the to side begin with a capital T while the from side is all lower
        ' case. The dictionary constructor and the Items keys use the same spellings, so renaming
        ' a column means changing all three places together.
        _to_eCompanyNumber = MxDataUtility.TryGetValueFromReader(reader, "To_eCompanyNumber", CType(Nothing, String))
        _to_eCountryCode = MxDataUtility.TryGetValueFromReader(reader, "To_eCountryCode", CType(Nothing, String))
        _to_eBrandID = MxDataUtility.TryGetValueFromReader(reader, "To_eBrandID", CType(Nothing, String))
        _to_eCostCenter = MxDataUtility.TryGetValueFromReader(reader, "To_eCostCenter", CType(Nothing, String))
        _to_eStateCode = MxDataUtility.TryGetValueFromReader(reader, "To_eStateCode", CType(Nothing, String))
        _to_glFranchiseeTransferDrAccountNumber = MxDataUtility.TryGetValueFromReader(reader, "To_glFranchiseeTransferDrAccountNumber", CType(Nothing, String))
        _to_glFranchiseeTransferDrAccountName = MxDataUtility.TryGetValueFromReader(reader, "To_glFranchiseeTransferDrAccountName", CType(Nothing, String))
        _to_glFranchiseeTransferCrAccountNumber = MxDataUtility.TryGetValueFromReader(reader, "To_glFranchiseeTransferCrAccountNumber", CType(Nothing, String))
        _to_glFranchiseeTransferCrAccountName = MxDataUtility.TryGetValueFromReader(reader, "To_glFranchiseeTransferCrAccountName", CType(Nothing, String))
        _to_glFranchiseeTransferTaxAccountNumber = MxDataUtility.TryGetValueFromReader(reader, "To_glFranchiseeTransferTaxAccountNumber", CType(Nothing, String))
        _to_glFranchiseeTransferTaxAccountName = MxDataUtility.TryGetValueFromReader(reader, "To_glFranchiseeTransferTaxAccountName", CType(Nothing, String))
        ' The IDs and TransferCost get the minimum value of their type as the fallback, and
        ' receiveDate gets MxConstants.DATETIME_NULL; Empty stores the same values.
        _transferFromEntityID = MxDataUtility.TryGetValueFromReader(reader, "TransferFromEntityID", Int64.MinValue)
        _transferToEntityID = MxDataUtility.TryGetValueFromReader(reader, "TransferToEntityID", Int64.MinValue)
        _receiveDate = MxDataUtility.TryGetValueFromReader(reader, "receiveDate", MxConstants.DATETIME_NULL)
        _transferCost = MxDataUtility.TryGetValueFromReader(reader, "TransferCost", Decimal.MinValue)
        ' With the default True the reader is closed after this single row, which ends any later
        ' rows. Code that loops over a result set must pass False, as
        ' AccountExportTransferFranchiseeList does.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Fills the fields from an IDictionary using exactly the keys that Items produces, so the
    ''' Items dictionary of one instance names every key this constructor looks up. Each lookup goes
    ''' through MxDataUtility.TryGetValueFromDictionary, with the last argument as the fallback
    ''' value.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        ' Strings get String.Empty as their fallback here, whereas the reader constructor passes
        ' Nothing. An instance built from a dictionary that lacks a string key can therefore
        ' differ from one read off a reader that lacks that column.
        _from_eCompanyNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "from_eCompanyNumber", String.Empty)
        _from_eCountryCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "from_eCountryCode", String.Empty)
        _from_eBrandID = MxDataUtility.TryGetValueFromDictionary(dictionary, "from_eBrandID", String.Empty)
        _from_eCostCenter = MxDataUtility.TryGetValueFromDictionary(dictionary, "from_eCostCenter", String.Empty)
        _from_eStateCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "from_eStateCode", String.Empty)
        _from_glFranchiseeTransferDrAccountNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "from_glFranchiseeTransferDrAccountNumber", String.Empty)
        _from_glFranchiseeTransferDrAccountName = MxDataUtility.TryGetValueFromDictionary(dictionary, "from_glFranchiseeTransferDrAccountName", String.Empty)
        _from_glFranchiseeTransferCrAccountNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "from_glFranchiseeTransferCrAccountNumber", String.Empty)
        _from_glFranchiseeTransferCrAccountName = MxDataUtility.TryGetValueFromDictionary(dictionary, "from_glFranchiseeTransferCrAccountName", String.Empty)
        _from_glFranchiseeTransferTaxAccountNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "from_glFranchiseeTransferTaxAccountNumber", String.Empty)
        _from_glFranchiseeTransferTaxAccountName = MxDataUtility.TryGetValueFromDictionary(dictionary, "from_glFranchiseeTransferTaxAccountName", String.Empty)
        _to_eCompanyNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "To_eCompanyNumber", String.Empty)
        _to_eCountryCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "To_eCountryCode", String.Empty)
        _to_eBrandID = MxDataUtility.TryGetValueFromDictionary(dictionary, "To_eBrandID", String.Empty)
        _to_eCostCenter = MxDataUtility.TryGetValueFromDictionary(dictionary, "To_eCostCenter", String.Empty)
        _to_eStateCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "To_eStateCode", String.Empty)
        _to_glFranchiseeTransferDrAccountNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "To_glFranchiseeTransferDrAccountNumber", String.Empty)
        _to_glFranchiseeTransferDrAccountName = MxDataUtility.TryGetValueFromDictionary(dictionary, "To_glFranchiseeTransferDrAccountName", String.Empty)
        _to_glFranchiseeTransferCrAccountNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "To_glFranchiseeTransferCrAccountNumber", String.Empty)
        _to_glFranchiseeTransferCrAccountName = MxDataUtility.TryGetValueFromDictionary(dictionary, "To_glFranchiseeTransferCrAccountName", String.Empty)
        _to_glFranchiseeTransferTaxAccountNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "To_glFranchiseeTransferTaxAccountNumber", String.Empty)
        _to_glFranchiseeTransferTaxAccountName = MxDataUtility.TryGetValueFromDictionary(dictionary, "To_glFranchiseeTransferTaxAccountName", String.Empty)
        _transferFromEntityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransferFromEntityID", Int64.MinValue)
        _transferToEntityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransferToEntityID", Int64.MinValue)
        _receiveDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "receiveDate", MxConstants.DATETIME_NULL)
        _transferCost = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransferCost", Decimal.MinValue)
    End Sub

    ''' <summary>
    ''' Copies another instance field by field through the public properties, so each assignment
    ''' runs a setter and clears _items. The new object builds its own Items on first read instead
    ''' of sharing the source's dictionary. String references are shared with the source, which
    ''' cannot affect it because .NET strings are immutable. A Nothing source raises a
    ''' NullReferenceException at the first property read.
    ''' </summary>
    Public Sub New(ByVal source As AccountExportTransferFranchisee)
        from_eCompanyNumber = source.from_eCompanyNumber
        from_eCountryCode = source.from_eCountryCode
        from_eBrandID = source.from_eBrandID
        from_eCostCenter = source.from_eCostCenter
        from_eStateCode = source.from_eStateCode
        from_glFranchiseeTransferDrAccountNumber = source.from_glFranchiseeTransferDrAccountNumber
        from_glFranchiseeTransferDrAccountName = source.from_glFranchiseeTransferDrAccountName
        from_glFranchiseeTransferCrAccountNumber = source.from_glFranchiseeTransferCrAccountNumber
        from_glFranchiseeTransferCrAccountName = source.from_glFranchiseeTransferCrAccountName
        from_glFranchiseeTransferTaxAccountNumber = source.from_glFranchiseeTransferTaxAccountNumber
        from_glFranchiseeTransferTaxAccountName = source.from_glFranchiseeTransferTaxAccountName
        To_eCompanyNumber = source.To_eCompanyNumber
        To_eCountryCode = source.To_eCountryCode
        To_eBrandID = source.To_eBrandID
        To_eCostCenter = source.To_eCostCenter
        To_eStateCode = source.To_eStateCode
        To_glFranchiseeTransferDrAccountNumber = source.To_glFranchiseeTransferDrAccountNumber
        To_glFranchiseeTransferDrAccountName = source.To_glFranchiseeTransferDrAccountName
        To_glFranchiseeTransferCrAccountNumber = source.To_glFranchiseeTransferCrAccountNumber
        To_glFranchiseeTransferCrAccountName = source.To_glFranchiseeTransferCrAccountName
        To_glFranchiseeTransferTaxAccountNumber = source.To_glFranchiseeTransferTaxAccountNumber
        To_glFranchiseeTransferTaxAccountName = source.To_glFranchiseeTransferTaxAccountName
        TransferFromEntityID = source.TransferFromEntityID
        TransferToEntityID = source.TransferToEntityID
        receiveDate = source.receiveDate
        TransferCost = source.TransferCost
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Each field below is paired with a property whose getter returns the field and whose setter
    ''' stores the value and then sets _items to Nothing. Only the constructors that take values, a
    ''' reader or a dictionary write these fields directly.
    ''' </summary>
    Private _from_eCompanyNumber As String
    Public Property from_eCompanyNumber() As String
        Get
            Return _from_eCompanyNumber
        End Get
        Set(ByVal Value As String)
            _from_eCompanyNumber = Value
            ' Dropping the cache is what keeps Items in step with the fields. For example, reading
            ' Items, then setting from_eCompanyNumber to a new value, then reading Items again
            ' yields a fresh dictionary that holds the new value. Without this line the stale
            ' dictionary would be returned.
            _items = Nothing
        End Set
    End Property

    Private _from_eCountryCode As String
    Public Property from_eCountryCode() As String
        Get
            Return _from_eCountryCode
        End Get
        Set(ByVal Value As String)
            _from_eCountryCode = Value
            _items = Nothing
        End Set
    End Property

    Private _from_eBrandID As String
    Public Property from_eBrandID() As String
        Get
            Return _from_eBrandID
        End Get
        Set(ByVal Value As String)
            _from_eBrandID = Value
            _items = Nothing
        End Set
    End Property

    Private _from_eCostCenter As String
    Public Property from_eCostCenter() As String
        Get
            Return _from_eCostCenter
        End Get
        Set(ByVal Value As String)
            _from_eCostCenter = Value
            _items = Nothing
        End Set
    End Property

    Private _from_eStateCode As String
    Public Property from_eStateCode() As String
        Get
            Return _from_eStateCode
        End Get
        Set(ByVal Value As String)
            _from_eStateCode = Value
            _items = Nothing
        End Set
    End Property

    Private _from_glFranchiseeTransferDrAccountNumber As String
    Public Property from_glFranchiseeTransferDrAccountNumber() As String
        Get
            Return _from_glFranchiseeTransferDrAccountNumber
        End Get
        Set(ByVal Value As String)
            _from_glFranchiseeTransferDrAccountNumber = Value
            _items = Nothing
        End Set
    End Property

    Private _from_glFranchiseeTransferDrAccountName As String
    Public Property from_glFranchiseeTransferDrAccountName() As String
        Get
            Return _from_glFranchiseeTransferDrAccountName
        End Get
        Set(ByVal Value As String)
            _from_glFranchiseeTransferDrAccountName = Value
            _items = Nothing
        End Set
    End Property

    Private _from_glFranchiseeTransferCrAccountNumber As String
    Public Property from_glFranchiseeTransferCrAccountNumber() As String
        Get
            Return _from_glFranchiseeTransferCrAccountNumber
        End Get
        Set(ByVal Value As String)
            _from_glFranchiseeTransferCrAccountNumber = Value
            _items = Nothing
        End Set
    End Property

    Private _from_glFranchiseeTransferCrAccountName As String
    Public Property from_glFranchiseeTransferCrAccountName() As String
        Get
            Return _from_glFranchiseeTransferCrAccountName
        End Get
        Set(ByVal Value As String)
            _from_glFranchiseeTransferCrAccountName = Value
            _items = Nothing
        End Set
    End Property

    Private _from_glFranchiseeTransferTaxAccountNumber As String
    Public Property from_glFranchiseeTransferTaxAccountNumber() As String
        Get
            Return _from_glFranchiseeTransferTaxAccountNumber
        End Get
        Set(ByVal Value As String)
            _from_glFranchiseeTransferTaxAccountNumber = Value
            _items = Nothing
        End Set
    End Property

    Private _from_glFranchiseeTransferTaxAccountName As String
    Public Property from_glFranchiseeTransferTaxAccountName() As String
        Get
            Return _from_glFranchiseeTransferTaxAccountName
        End Get
        Set(ByVal Value As String)
            _from_glFranchiseeTransferTaxAccountName = Value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' The to-side fields mirror the from-side ones one for one. The property names start with a
    ''' capital To while the backing fields start with _to.
    ''' </summary>
    Private _to_eCompanyNumber As String
    Public Property To_eCompanyNumber() As String
        Get
            Return _to_eCompanyNumber
        End Get
        Set(ByVal Value As String)
            _to_eCompanyNumber = Value
            _items = Nothing
        End Set
    End Property

    Private _to_eCountryCode As String
    Public Property To_eCountryCode() As String
        Get
            Return _to_eCountryCode
        End Get
        Set(ByVal Value As String)
            _to_eCountryCode = Value
            _items = Nothing
        End Set
    End Property

    Private _to_eBrandID As String
    Public Property To_eBrandID() As String
        Get
            Return _to_eBrandID
        End Get
        Set(ByVal Value As String)
            _to_eBrandID = Value
            _items = Nothing
        End Set
    End Property

    Private _to_eCostCenter As String
    Public Property To_eCostCenter() As String
        Get
            Return _to_eCostCenter
        End Get
        Set(ByVal Value As String)
            _to_eCostCenter = Value
            _items = Nothing
        End Set
    End Property

    Private _to_eStateCode As String
    Public Property To_eStateCode() As String
        Get
            Return _to_eStateCode
        End Get
        Set(ByVal Value As String)
            _to_eStateCode = Value
            _items = Nothing
        End Set
    End Property

    Private _to_glFranchiseeTransferDrAccountNumber As String
    Public Property To_glFranchiseeTransferDrAccountNumber() As String
        Get
            Return _to_glFranchiseeTransferDrAccountNumber
        End Get
        Set(ByVal Value As String)
            _to_glFranchiseeTransferDrAccountNumber = Value
            _items = Nothing
        End Set
    End Property

    Private _to_glFranchiseeTransferDrAccountName As String
    Public Property To_glFranchiseeTransferDrAccountName() As String
        Get
            Return _to_glFranchiseeTransferDrAccountName
        End Get
        Set(ByVal Value As String)
            _to_glFranchiseeTransferDrAccountName = Value
            _items = Nothing
        End Set
    End Property

    Private _to_glFranchiseeTransferCrAccountNumber As String
    Public Property To_glFranchiseeTransferCrAccountNumber() As String
        Get
            Return _to_glFranchiseeTransferCrAccountNumber
        End Get
        Set(ByVal Value As String)
            _to_glFranchiseeTransferCrAccountNumber = Value
            _items = Nothing
        End Set
    End Property

    Private _to_glFranchiseeTransferCrAccountName As String
    Public Property To_glFranchiseeTransferCrAccountName() As String
        Get
            Return _to_glFranchiseeTransferCrAccountName
        End Get
        Set(ByVal Value As String)
            _to_glFranchiseeTransferCrAccountName = Value
            _items = Nothing
        End Set
    End Property

    Private _to_glFranchiseeTransferTaxAccountNumber As String
    Public Property To_glFranchiseeTransferTaxAccountNumber() As String
        Get
            Return _to_glFranchiseeTransferTaxAccountNumber
        End Get
        Set(ByVal Value As String)
            _to_glFranchiseeTransferTaxAccountNumber = Value
            _items = Nothing
        End Set
    End Property

    Private _to_glFranchiseeTransferTaxAccountName As String
    Public Property To_glFranchiseeTransferTaxAccountName() As String
        Get
            Return _to_glFranchiseeTransferTaxAccountName
        End Get
        Set(ByVal Value As String)
            _to_glFranchiseeTransferTaxAccountName = Value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Int64.MinValue is the value the reader and dictionary constructors fall back to for this ID
    ''' and the value Empty stores, so it is the value to test for when a row carried no ID.
    ''' </summary>
    Private _transferFromEntityID As Int64
    Public Property TransferFromEntityID() As Int64
        Get
            Return _transferFromEntityID
        End Get
        Set(ByVal Value As Int64)
            _transferFromEntityID = Value
            _items = Nothing
        End Set
    End Property

    Private _transferToEntityID As Int64
    Public Property TransferToEntityID() As Int64
        Get
            Return _transferToEntityID
        End Get
        Set(ByVal Value As Int64)
            _transferToEntityID = Value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' A Date is a value type and cannot hold Nothing as an absent value, so
    ''' MxConstants.DATETIME_NULL serves as the fallback in both data constructors and as the value
    ''' in Empty.
    ''' </summary>
    Private _receiveDate As Date
    Public Property receiveDate() As Date
        Get
            Return _receiveDate
        End Get
        Set(ByVal Value As Date)
            _receiveDate = Value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Decimal.MinValue is both the fallback and the Empty value for TransferCost. Adding it into a
    ''' total along with real costs would swamp the sum with a huge negative figure.
    ''' </summary>
    Private _transferCost As Decimal
    Public Property TransferCost() As Decimal
        Get
            Return _transferCost
        End Get
        Set(ByVal Value As Decimal)
            _transferCost = Value
            _items = Nothing
        End Set
    End Property

    ' Returns the internal data as a dictionary of column names and values.
    <Xml.Serialization.XmlIgnoreAttribute()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built only when _items is Nothing, which is its state after
            ' construction and after any setter runs. The same dictionary is then returned on
            ' every later read until a setter clears it again.
            If _items Is Nothing Then
                ' Keys are added in field order, spelled exactly as the reader and dictionary
                ' constructors expect, giving 26 entries (11 from-side, 11 to-side and 4 others).
                ' Dictionary.Add throws on a repeated key, so each key may appear only once.
                _items = New Dictionary(Of String, Object)
                _items.Add("from_eCompanyNumber", _from_eCompanyNumber)
                _items.Add("from_eCountryCode", _from_eCountryCode)
                _items.Add("from_eBrandID", _from_eBrandID)
                _items.Add("from_eCostCenter", _from_eCostCenter)
                _items.Add("from_eStateCode", _from_eStateCode)
                _items.Add("from_glFranchiseeTransferDrAccountNumber", _from_glFranchiseeTransferDrAccountNumber)
                _items.Add("from_glFranchiseeTransferDrAccountName", _from_glFranchiseeTransferDrAccountName)
                _items.Add("from_glFranchiseeTransferCrAccountNumber", _from_glFranchiseeTransferCrAccountNumber)
                _items.Add("from_glFranchiseeTransferCrAccountName", _from_glFranchiseeTransferCrAccountName)
                _items.Add("from_glFranchiseeTransferTaxAccountNumber", _from_glFranchiseeTransferTaxAccountNumber)
                _items.Add("from_glFranchiseeTransferTaxAccountName", _from_glFranchiseeTransferTaxAccountName)
                _items.Add("To_eCompanyNumber", _to_eCompanyNumber)
                _items.Add("To_eCountryCode", _to_eCountryCode)
                _items.Add("To_eBrandID", _to_eBrandID)
                _items.Add("To_eCostCenter", _to_eCostCenter)
                _items.Add("To_eStateCode", _to_eStateCode)
                _items.Add("To_glFranchiseeTransferDrAccountNumber", _to_glFranchiseeTransferDrAccountNumber)
                _items.Add("To_glFranchiseeTransferDrAccountName", _to_glFranchiseeTransferDrAccountName)
                _items.Add("To_glFranchiseeTransferCrAccountNumber", _to_glFranchiseeTransferCrAccountNumber)
                _items.Add("To_glFranchiseeTransferCrAccountName", _to_glFranchiseeTransferCrAccountName)
                _items.Add("To_glFranchiseeTransferTaxAccountNumber", _to_glFranchiseeTransferTaxAccountNumber)
                _items.Add("To_glFranchiseeTransferTaxAccountName", _to_glFranchiseeTransferTaxAccountName)
                ' Value-type fields are boxed as they stand at build time. A caller still holding
                ' this dictionary after a setter runs keeps the old values; only the next Items
                ' read sees the change.
                _items.Add("TransferFromEntityID", _transferFromEntityID)
                _items.Add("TransferToEntityID", _transferToEntityID)
                _items.Add("receiveDate", _receiveDate)
                _items.Add("TransferCost", _transferCost)
            End If
            ' Returns the cached dictionary itself, not a copy. An entry changed through it is not
            ' written back to the fields, and the next setter call discards the dictionary.
            Return _items
        End Get
    End Property
    ''' <summary>
    ''' This is the cache behind Items, where Nothing means it must be rebuilt. It is assigned only
    ''' by the Items getter and cleared by every setter.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Returns one shared instance built on first use. Callers get the same object every time, so
    ''' setting a property on it changes what every later read of Empty returns.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As AccountExportTransferFranchisee
        Get
            If _empty Is Nothing Then
                ' The instance is filled in a local variable and assigned to _empty only after
                ' every property has been set.
                Dim emptyInstance As New AccountExportTransferFranchisee
                With emptyInstance
                    .from_eCompanyNumber = String.Empty
                    .from_eCountryCode = String.Empty
                    .from_eBrandID = String.Empty
                    .from_eCostCenter = String.Empty
                    .from_eStateCode = String.Empty
                    .from_glFranchiseeTransferDrAccountNumber = String.Empty
                    .from_glFranchiseeTransferDrAccountName = String.Empty
                    .from_glFranchiseeTransferCrAccountNumber = String.Empty
                    .from_glFranchiseeTransferCrAccountName = String.Empty
                    .from_glFranchiseeTransferTaxAccountNumber = String.Empty
                    .from_glFranchiseeTransferTaxAccountName = String.Empty
                    .To_eCompanyNumber = String.Empty
                    .To_eCountryCode = String.Empty
                    .To_eBrandID = String.Empty
                    .To_eCostCenter = String.Empty
                    .To_eStateCode = String.Empty
                    .To_glFranchiseeTransferDrAccountNumber = String.Empty
                    .To_glFranchiseeTransferDrAccountName = String.Empty
                    .To_glFranchiseeTransferCrAccountNumber = String.Empty
                    .To_glFranchiseeTransferCrAccountName = String.Empty
                    .To_glFranchiseeTransferTaxAccountNumber = String.Empty
                    .To_glFranchiseeTransferTaxAccountName = String.Empty
                    ' These values match the fallbacks the reader and dictionary constructors pass
                    ' for the IDs, receiveDate and TransferCost. The strings match only the
                    ' dictionary constructor, since the reader constructor passes Nothing for
                    ' strings.
                    .TransferFromEntityID = Int64.MinValue
                    .TransferToEntityID = Int64.MinValue
                    .receiveDate = MxConstants.DATETIME_NULL
                    .TransferCost = Decimal.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    ''' <summary>
    ''' Shared by all instances; it is Nothing until Empty is first read.
    ''' </summary>
    Private Shared _empty As AccountExportTransferFranchisee

#End Region

End Class
