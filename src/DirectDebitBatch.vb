' Represents one direct-debit batch record as a business object with thirteen stored values. An
' instance can be filled from explicit arguments, the current row of a data reader, a dictionary,
' or another instance. Every property setter clears the cached Items dictionary, so the next read
' of Items rebuilds the name-to-value map from the current fields. Absent values fall back to
' MinValue sentinels, MxConstants.DATETIME_NULL, or Nothing/String.Empty. The shared Empty
' instance uses the same sentinels, and PropertyInformation lists the properties in the same order
' as the Items keys.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

<Serializable()> _
Public Class DirectDebitBatch
  Inherits MxBusinessObject

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _transactionDirectDebitTotalID As Long
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _status As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _directDebitDate As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _processDate As Nullable(Of DateTime)
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _processFileName As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _approvedRecordCount As Long
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _processedRecordCount As Long
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _accountsLinkID As Long
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _approvedAmount As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _approvedRecords As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _financialInstitution As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _bankAccountTitle As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _title As String

  ''' <summary>
  ''' Lazily built cache behind Items, Nothing until first read. Each property setter resets it, so
  ''' a later Items read rebuilds it from the current field values.
  ''' </summary>
  Private _items As Dictionary(Of String, Object)

  ''' <summary>
  ''' Joins Title and Status as "Title: Status"; for example Title "March run" and Status "Approved"
  ''' give "March run: Approved". String.Format renders a Nothing argument as empty, so a missing
  ''' Status yields "March run: ".
  ''' </summary>
  Public ReadOnly Property BatchSummary() As String
    Get
      Return String.Format("{0}: {1}", Me.Title, Me.Status)
    End Get
  End Property

  ''' <summary>
  ''' Produces "Institution - Account title". It is read-only and computed on each call, so it has
  ''' no field and no Items entry.
  ''' </summary>
  Public ReadOnly Property BankAccount() As String
    Get
      Return String.Format("{0} - {1}", Me.FinancialInstitution, Me.BankAccountTitle)
    End Get
  End Property

  Public Overridable Property TransactionDirectDebitTotalID() As Long
    Get
      Return _transactionDirectDebitTotalID
    End Get
    Set(ByVal value As Long)
      _transactionDirectDebitTotalID = value
      ' Clearing the cache keeps Items in step with this property. Every setter below repeats this
      ' line, so a new property needs it too or Items will return its old value.
      _items = Nothing
    End Set
  End Property

  Public Overridable Property [Status]() As String
    Get
      Return _status
    End Get
    Set(ByVal value As String)
      _status = value
      _items = Nothing
    End Set
  End Property

  Public Overridable Property DirectDebitDate() As DateTime
    Get
      Return _directDebitDate
    End Get
    Set(ByVal value As DateTime)
      _directDebitDate = value
      _items = Nothing
    End Set
  End Property

  Public Overridable Property ProcessDate() As Nullable(Of DateTime)
    Get
      Return _processDate
    End Get
    Set(ByVal value As Nullable(Of DateTime))
      _processDate = value
      _items = Nothing
    End Set
  End Property

  Public Overridable Property ProcessFileName() As String
    Get
      Return _processFileName
    End Get
    Set(ByVal value As String)
      _processFileName = value
      _items = Nothing
    End Set
  End Property

  Public Overridable Property ApprovedRecordCount() As Long
    Get
      Return _approvedRecordCount
    End Get
    Set(ByVal value As Long)
      _approvedRecordCount = value
      _items = Nothing
    End Set
  End Property

  Public Overridable Property ProcessedRecordCount() As Long
    Get
      Return _processedRecordCount
    End Get
    Set(ByVal value As Long)
      _processedRecordCount = value
      _items = Nothing
    End Set
  End Property

  Public Overridable Property AccountsLinkID() As Long
    Get
      Return _accountsLinkID
    End Get
    Set(ByVal value As Long)
      _accountsLinkID = value
      _items = Nothing
    End Set
  End Property

  Public Overridable Property ApprovedAmount() As Decimal
    Get
      Return _approvedAmount
    End Get
    Set(ByVal value As Decimal)
      _approvedAmount = value
      _items = Nothing
    End Set
  End Property

  Public Overridable Property ApprovedRecords() As Integer
    Get
      Return _approvedRecords
    End Get
    Set(ByVal value As Integer)
      _approvedRecords = value
      _items = Nothing
    End Set
  End Property

  Public Overridable Property FinancialInstitution() As String
    Get
      Return _financialInstitution
    End Get
    Set(ByVal value As String)
      _financialInstitution = value
      _items = Nothing
    End Set
  End Property

  Public Overridable Property BankAccountTitle() As String
    Get
      Return _bankAccountTitle
    End Get
    Set(ByVal value As String)
      _bankAccountTitle = value
      _items = Nothing
    End Set
  End Property

  Public Overridable Property Title() As String
    Get
      Return _title
    End Get
    Set(ByVal value As String)
      _title = value
      _items = Nothing
    End Set
  End Property

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Assigns the backing fields directly, not through the properties, so no cache reset happens.
  ''' That is harmless because _items is still Nothing here and Items builds it on first read.
  ''' </summary>
  Public Sub New( _
      ByVal transactionDirectDebitTotalID As Long, _
      ByVal status As String, _
      ByVal directDebitDate As DateTime, _
      ByVal processDate As Nullable(Of DateTime), _
      ByVal processFileName As String, _
      ByVal approvedRecordCount As Long, _
      ByVal processedRecordCount As Long, _
      ByVal accountsLinkID As Long, _
      ByVal approvedAmount As Decimal, _
      ByVal approvedRecords As Integer, _
      ByVal financialInstitution As String, _
      ByVal bankAccountTitle As String, _
      ByVal title As String)

    _transactionDirectDebitTotalID = transactionDirectDebitTotalID
    _status = status
    _directDebitDate = directDebitDate
    _processDate = processDate
    _processFileName = processFileName
    _approvedRecordCount = approvedRecordCount
    _processedRecordCount = processedRecordCount
    _accountsLinkID = accountsLinkID
    _approvedAmount = approvedAmount
    _approvedRecords = approvedRecords
    _financialInstitution = financialInstitution
    _bankAccountTitle = bankAccountTitle
    _title = title

  End Sub

  Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

    ' The third argument is the fallback handed to MxDataUtility.TryGetValueFromReader: MinValue
    ' for numeric columns, MxConstants.DATETIME_NULL for the debit date, and Nothing for strings
    ' and ProcessDate.
    _transactionDirectDebitTotalID = MxDataUtility.TryGetValueFromReader(reader, "TransactionDirectDebitTotalID", Long.MinValue)
    _status = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Status", Nothing)
    _directDebitDate = MxDataUtility.TryGetValueFromReader(reader, "DirectDebitDate", MxConstants.DATETIME_NULL)
    _processDate = MxDataUtility.TryGetValueFromReader(Of Nullable(Of DateTime))(reader, "ProcessDate", Nothing)
    _processFileName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ProcessFileName", Nothing)
    _approvedRecordCount = MxDataUtility.TryGetValueFromReader(reader, "ApprovedRecordCount", Long.MinValue)
    _processedRecordCount = MxDataUtility.TryGetValueFromReader(reader, "ProcessedRecordCount", Long.MinValue)
    _accountsLinkID = MxDataUtility.TryGetValueFromReader(reader, "AccountsLinkID", Long.MinValue)
    _approvedAmount = MxDataUtility.TryGetValueFromReader(reader, "ApprovedAmount", Decimal.MinValue)
    _approvedRecords = MxDataUtility.TryGetValueFromReader(reader, "ApprovedRecords", Integer.MinValue)
    _financialInstitution = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FinancialInstitution", Nothing)
    _bankAccountTitle = MxDataUtility.TryGetValueFromReader(Of String)(reader, "BankAccountTitle", Nothing)
    _title = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Title", Nothing)

    ' closeAfterRead defaults to True, so the reader cannot be used for further rows afterwards.
    ' Pass False when building several batches from one reader and close it yourself.
    If closeAfterRead Then
      reader.Close()
    End If

  End Sub

  ''' <summary>
  ''' Uses the same keys and sentinels as the reader constructor, except that the five string values
  ''' fall back to String.Empty here rather than Nothing. The same missing data therefore yields ""
  ''' from a dictionary but Nothing from a reader.
  ''' </summary>
  Public Sub New(ByVal dictionary As IDictionary)

    _transactionDirectDebitTotalID = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionDirectDebitTotalID", Long.MinValue)
    _status = MxDataUtility.TryGetValueFromDictionary(dictionary, "Status", String.Empty)
    _directDebitDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "DirectDebitDate", MxConstants.DATETIME_NULL)
    _processDate = MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of DateTime))(dictionary, "ProcessDate", Nothing)
    _processFileName = MxDataUtility.TryGetValueFromDictionary(dictionary, "ProcessFileName", String.Empty)
    _approvedRecordCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "ApprovedRecordCount", Long.MinValue)
    _processedRecordCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "ProcessedRecordCount", Long.MinValue)
    _accountsLinkID = MxDataUtility.TryGetValueFromDictionary(dictionary, "AccountsLinkID", Long.MinValue)
    _approvedAmount = MxDataUtility.TryGetValueFromDictionary(dictionary, "ApprovedAmount", Decimal.MinValue)
    _approvedRecords = MxDataUtility.TryGetValueFromDictionary(dictionary, "ApprovedRecords", Integer.MinValue)
    _financialInstitution = MxDataUtility.TryGetValueFromDictionary(dictionary, "FinancialInstitution", String.Empty)
    _bankAccountTitle = MxDataUtility.TryGetValueFromDictionary(dictionary, "BankAccountTitle", String.Empty)
    _title = MxDataUtility.TryGetValueFromDictionary(dictionary, "Title", String.Empty)

  End Sub

  ''' <summary>
  ''' Copies through the public properties, so each setter runs and clears _items, which is already
  ''' Nothing here. source must not be Nothing, or the first property access throws
  ''' NullReferenceException. Overrides of the Overridable properties on either object take part in
  ''' the copy.
  ''' </summary>
  Public Sub New(ByVal source As DirectDebitBatch)

    Me.TransactionDirectDebitTotalID = source.TransactionDirectDebitTotalID
    Me.Status = source.Status
    Me.DirectDebitDate = source.DirectDebitDate
    Me.ProcessDate = source.ProcessDate
    Me.ProcessFileName = source.ProcessFileName
    Me.ApprovedRecordCount = source.ApprovedRecordCount
    Me.ProcessedRecordCount = source.ProcessedRecordCount
    Me.AccountsLinkID = source.AccountsLinkID
    Me.ApprovedAmount = source.ApprovedAmount
    Me.ApprovedRecords = source.ApprovedRecords
    Me.FinancialInstitution = source.FinancialInstitution
    Me.BankAccountTitle = source.BankAccountTitle
    Me.Title = source.Title

  End Sub

  ''' <summary>
  ''' Keeps the computed dictionary out of XML serialization; only the individual properties are
  ''' written.
  ''' </summary>
  <XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
    Get
      ' Dictionary.Add throws on a duplicate key, so each name appears once. The keys match the
      ' property names and follow the PropertyInformation order. The same dictionary object is
      ' returned until a setter clears it, so editing it changes the cached copy but never the
      ' fields.
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)

        _items.Add("TransactionDirectDebitTotalID", _transactionDirectDebitTotalID)
        _items.Add("Status", _status)
        _items.Add("DirectDebitDate", _directDebitDate)
        ' ProcessDate is boxed as a Nullable, so an unset date is stored as Nothing in the
        ' dictionary.
        _items.Add("ProcessDate", _processDate)
        _items.Add("ProcessFileName", _processFileName)
        _items.Add("ApprovedRecordCount", _approvedRecordCount)
        _items.Add("ProcessedRecordCount", _processedRecordCount)
        _items.Add("AccountsLinkID", _accountsLinkID)
        _items.Add("ApprovedAmount", _approvedAmount)
        _items.Add("ApprovedRecords", _approvedRecords)
        _items.Add("FinancialInstitution", _financialInstitution)
        _items.Add("BankAccountTitle", _bankAccountTitle)
        _items.Add("Title", _title)

      End If

      Return _items

    End Get
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private Shared _empty As DirectDebitBatch
  ''' <summary>
  ''' Creates the shared instance on first access and returns that same object afterwards. Setting a
  ''' property on it therefore changes what every later caller of Empty sees.
  ''' </summary>
  Public Shared ReadOnly Property Empty() As DirectDebitBatch
    Get
      If _empty Is Nothing Then
        Dim emptyInstance As New DirectDebitBatch
        With emptyInstance
          ' Numeric and date sentinels match the reader and dictionary constructor fallbacks. The
          ' strings use String.Empty, which matches the dictionary constructor but not the reader
          ' constructor's Nothing.
          .TransactionDirectDebitTotalID = Long.MinValue
          .Status = String.Empty
          .DirectDebitDate = MxConstants.DATETIME_NULL
          .ProcessDate = Nothing
          .ProcessFileName = String.Empty
          .ApprovedRecordCount = Long.MinValue
          .ProcessedRecordCount = Long.MinValue
          .AccountsLinkID = Long.MinValue
          .ApprovedAmount = Decimal.MinValue
          .ApprovedRecords = Integer.MinValue
          .FinancialInstitution = String.Empty
          .BankAccountTitle = String.Empty
          .Title = String.Empty
        End With
        _empty = emptyInstance
      End If
      Return _empty
    End Get
  End Property

  ''' <summary>
  ''' Looks each property up by its string name through reflection. Type.GetProperty returns Nothing
  ''' for a name it cannot find, so renaming a property without updating its string here adds
  ''' Nothing to the collection rather than failing.
  ''' </summary>
  Public Shared Function PropertyInformation() As PropertyInfoCollection
    Dim infoCollection As New PropertyInfoCollection
    Dim type As Type = GetType(DirectDebitBatch)

    infoCollection.Add(type.GetProperty("TransactionDirectDebitTotalID"))
    ' The property is declared as [Status] only to escape the keyword; its reflected name is plain
    ' "Status".
    infoCollection.Add(type.GetProperty("Status"))
    infoCollection.Add(type.GetProperty("DirectDebitDate"))
    infoCollection.Add(type.GetProperty("ProcessDate"))
    infoCollection.Add(type.GetProperty("ProcessFileName"))
    infoCollection.Add(type.GetProperty("ApprovedRecordCount"))
    infoCollection.Add(type.GetProperty("ProcessedRecordCount"))
    infoCollection.Add(type.GetProperty("AccountsLinkID"))
    infoCollection.Add(type.GetProperty("ApprovedAmount"))
    infoCollection.Add(type.GetProperty("ApprovedRecords"))
    infoCollection.Add(type.GetProperty("FinancialInstitution"))
    infoCollection.Add(type.GetProperty("BankAccountTitle"))
    infoCollection.Add(type.GetProperty("Title"))

    Return infoCollection

  End Function

  ''' <summary>
  ''' Gives the reader-mapping list the same properties and order as PropertyInformation. Reader
  ''' columns and the Items keys therefore share one naming scheme.
  ''' </summary>
  Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    Return PropertyInformation()
  End Function

End Class
