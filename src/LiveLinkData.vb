' Holds one sales record of 27 values and builds it from explicit arguments, a DataRow, an open
' IDataReader or a dictionary keyed by the property names. Every property setter clears the cached
' Items dictionary, so Items is always rebuilt from the current field values on its next read.
' Missing values are marked with type minimums, MxConstants.DATETIME_NULL, Nothing or
' String.Empty, depending on which constructor or member filled the record. LiveLinkDataList walks
' a reader or table row by row into LiveLinkData instances. It can then expose the list again as a
' reader whose columns come from PropertyInformation.
Option Explicit On 
Imports System.Reflection
Imports System.Collections
Imports System.Data
Imports RENVATEC.Utilities

<Serializable()> _
Public Class LiveLinkData
    Inherits MxBusinessObject


    ''' <summary>
    ''' Fields keep their .NET defaults here: 0, Nothing and the default Date. These are not the
    ''' MinValue and DATETIME_NULL markers that the other constructors and Empty use, so a record
    ''' built this way cannot be recognised as blank by comparing against those markers.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly and bypasses the setters, so _items stays Nothing until the
    ''' first read of Items builds it. Nullable parameters accept Nothing to mean no value. Every
    ''' other field is stored exactly as passed, with no marker substitution.
    ''' </summary>
    Public Sub New(ByVal salesMainID As Long, ByVal recordType As String, ByVal transactionID As Long, ByVal recordSubType As String, ByVal entityID As Integer, ByVal registerID As Integer, ByVal pollDate As Date, ByVal pollCount As Double, ByVal pollAmount As Decimal, ByVal clerkID As Integer, ByVal clerkName As String, ByVal customerID As String, ByVal synced As Integer, ByVal pLUCodeID As Long, ByVal pLUCode As String, ByVal sequenceNo As System.Nullable(Of Integer), ByVal flag As System.Nullable(Of Integer), ByVal applyTax As System.Nullable(Of Integer), ByVal itemTax As System.Nullable(Of Decimal), ByVal priceLevel As String, ByVal dateAdded As Date, ByVal subTypeDescription As String, ByVal pOSTransactionID As Long, ByVal transactionVersion As Integer, ByVal syncToken As String, ByVal parentId As System.Nullable(Of Long), ByVal businessDay As System.Nullable(Of Date))
        Me._salesMainID = salesMainID
        Me._recordType = recordType
        Me._transactionID = transactionID
        Me._recordSubType = recordSubType
        Me._entityID = entityID
        Me._registerID = registerID
        Me._pollDate = pollDate
        Me._pollCount = pollCount
        Me._pollAmount = pollAmount
        Me._clerkID = clerkID
        Me._clerkName = clerkName
        Me._customerID = customerID
        Me._synced = synced
        Me._pLUCodeID = pLUCodeID
        Me._pLUCode = pLUCode
        Me._sequenceNo = sequenceNo
        Me._flag = flag
        Me._applyTax = applyTax
        Me._itemTax = itemTax
        Me._priceLevel = priceLevel
        Me._dateAdded = dateAdded
        Me._subTypeDescription = subTypeDescription
        Me._pOSTransactionID = pOSTransactionID
        Me._transactionVersion = transactionVersion
        Me._syncToken = syncToken
        Me._parentId = parentId
        Me._businessDay = businessDay
    End Sub

    ''' <summary>
    ''' Reads each column by name through MxDataUtility and passes a per-type fallback argument.
    ''' Numbers get their type's MinValue, non-nullable dates get MxConstants.DATETIME_NULL, and
    ''' strings and Nullable fields get Nothing. The column names are the same strings that Items
    ''' and PropertyInformation use.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        Me._salesMainID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "SalesMainID", Long.MinValue)
        Me._recordType = MxDataUtility.TryGetValueFromRow(Of String)(row, "RecordType", Nothing)
        Me._transactionID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "TransactionID", Long.MinValue)
        Me._recordSubType = MxDataUtility.TryGetValueFromRow(Of String)(row, "RecordSubType", Nothing)
        Me._entityID = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "EntityID", Integer.MinValue)
        Me._registerID = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "RegisterID", Integer.MinValue)
        Me._pollDate = MxDataUtility.TryGetValueFromRow(Of Date)(row, "PollDate", MxConstants.DATETIME_NULL)
        Me._pollCount = MxDataUtility.TryGetValueFromRow(Of Double)(row, "PollCount", Double.MinValue)
        Me._pollAmount = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "PollAmount", Decimal.MinValue)
        Me._clerkID = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "ClerkID", Integer.MinValue)
        Me._clerkName = MxDataUtility.TryGetValueFromRow(Of String)(row, "ClerkName", Nothing)
        Me._customerID = MxDataUtility.TryGetValueFromRow(Of String)(row, "CustomerID", Nothing)
        Me._synced = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "Synced", Integer.MinValue)
        Me._pLUCodeID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "PLUCodeID", Long.MinValue)
        Me._pLUCode = MxDataUtility.TryGetValueFromRow(Of String)(row, "PLUCode", Nothing)
        Me._sequenceNo = MxDataUtility.TryGetValueFromRow(Of System.Nullable(Of Integer))(row, "SequenceNo", Nothing)
        Me._flag = MxDataUtility.TryGetValueFromRow(Of System.Nullable(Of Integer))(row, "Flag", Nothing)
        Me._applyTax = MxDataUtility.TryGetValueFromRow(Of System.Nullable(Of Integer))(row, "ApplyTax", Nothing)
        Me._itemTax = MxDataUtility.TryGetValueFromRow(Of System.Nullable(Of Decimal))(row, "ItemTax", Nothing)
        Me._priceLevel = MxDataUtility.TryGetValueFromRow(Of String)(row, "PriceLevel", Nothing)
        Me._dateAdded = MxDataUtility.TryGetValueFromRow(Of Date)(row, "DateAdded", MxConstants.DATETIME_NULL)
        Me._subTypeDescription = MxDataUtility.TryGetValueFromRow(Of String)(row, "SubTypeDescription", Nothing)
        Me._pOSTransactionID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "POSTransactionID", Long.MinValue)
        Me._transactionVersion = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "TransactionVersion", Integer.MinValue)
        Me._syncToken = MxDataUtility.TryGetValueFromRow(Of String)(row, "SyncToken", Nothing)
        Me._parentId = MxDataUtility.TryGetValueFromRow(Of System.Nullable(Of Long))(row, "ParentId", Nothing)
        Me._businessDay = MxDataUtility.TryGetValueFromRow(Of System.Nullable(Of Date))(row, "BusinessDay", Nothing)
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is currently on and never calls Read itself, so the caller
    ''' must already have advanced the reader. The fallback arguments match the DataRow constructor,
    ''' so records from a reader and from a row mark missing values the same way.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Me._salesMainID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "SalesMainID", Long.MinValue)
        Me._recordType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "RecordType", Nothing)
        Me._transactionID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "TransactionID", Long.MinValue)
        Me._recordSubType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "RecordSubType", Nothing)
        Me._entityID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "EntityID", Integer.MinValue)
        Me._registerID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "RegisterID", Integer.MinValue)
        Me._pollDate = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "PollDate", MxConstants.DATETIME_NULL)
        Me._pollCount = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "PollCount", Double.MinValue)
        Me._pollAmount = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "PollAmount", Decimal.MinValue)
        Me._clerkID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "ClerkID", Integer.MinValue)
        Me._clerkName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ClerkName", Nothing)
        Me._customerID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "CustomerID", Nothing)
        Me._synced = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "Synced", Integer.MinValue)
        Me._pLUCodeID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "PLUCodeID", Long.MinValue)
        Me._pLUCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "PLUCode", Nothing)
        Me._sequenceNo = MxDataUtility.TryGetValueFromReader(Of System.Nullable(Of Integer))(reader, "SequenceNo", Nothing)
        Me._flag = MxDataUtility.TryGetValueFromReader(Of System.Nullable(Of Integer))(reader, "Flag", Nothing)
        Me._applyTax = MxDataUtility.TryGetValueFromReader(Of System.Nullable(Of Integer))(reader, "ApplyTax", Nothing)
        Me._itemTax = MxDataUtility.TryGetValueFromReader(Of System.Nullable(Of Decimal))(reader, "ItemTax", Nothing)
        Me._priceLevel = MxDataUtility.TryGetValueFromReader(Of String)(reader, "PriceLevel", Nothing)
        Me._dateAdded = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "DateAdded", MxConstants.DATETIME_NULL)
        Me._subTypeDescription = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SubTypeDescription", Nothing)
        Me._pOSTransactionID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "POSTransactionID", Long.MinValue)
        Me._transactionVersion = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "TransactionVersion", Integer.MinValue)
        Me._syncToken = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SyncToken", Nothing)
        Me._parentId = MxDataUtility.TryGetValueFromReader(Of System.Nullable(Of Long))(reader, "ParentId", Nothing)
        Me._businessDay = MxDataUtility.TryGetValueFromReader(Of System.Nullable(Of Date))(reader, "BusinessDay", Nothing)

        ' With the default True, the reader is closed after this single record. A caller that
        ' iterates many rows must pass False, as LiveLinkDataList does, or the next Read would run
        ' against a closed reader.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same key names that Items produces, so the Items dictionary of one record can be
    ''' passed here to build another with the same values. Unlike the row and reader constructors,
    ''' string fallbacks here are String.Empty rather than Nothing. A missing PLUCode therefore
    ''' reads as "" from this path but as Nothing from a DataRow, and comparisons on strings must
    ''' allow for both.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me._salesMainID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "SalesMainID", Long.MinValue)
        Me._recordType = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "RecordType", String.Empty)
        Me._transactionID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionID", Long.MinValue)
        Me._recordSubType = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "RecordSubType", String.Empty)
        Me._entityID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "EntityID", Integer.MinValue)
        Me._registerID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "RegisterID", Integer.MinValue)
        Me._pollDate = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "PollDate", MxConstants.DATETIME_NULL)
        Me._pollCount = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "PollCount", Double.MinValue)
        Me._pollAmount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "PollAmount", Decimal.MinValue)
        Me._clerkID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ClerkID", Integer.MinValue)
        Me._clerkName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ClerkName", String.Empty)
        Me._customerID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "CustomerID", String.Empty)
        Me._synced = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "Synced", Integer.MinValue)
        Me._pLUCodeID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "PLUCodeID", Long.MinValue)
        Me._pLUCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "PLUCode", String.Empty)
        Me._sequenceNo = MxDataUtility.TryGetValueFromDictionary(Of System.Nullable(Of Integer))(dictionary, "SequenceNo", Nothing)
        Me._flag = MxDataUtility.TryGetValueFromDictionary(Of System.Nullable(Of Integer))(dictionary, "Flag", Nothing)
        Me._applyTax = MxDataUtility.TryGetValueFromDictionary(Of System.Nullable(Of Integer))(dictionary, "ApplyTax", Nothing)
        Me._itemTax = MxDataUtility.TryGetValueFromDictionary(Of System.Nullable(Of Decimal))(dictionary, "ItemTax", Nothing)
        Me._priceLevel = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "PriceLevel", String.Empty)
        Me._dateAdded = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "DateAdded", MxConstants.DATETIME_NULL)
        Me._subTypeDescription = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SubTypeDescription", String.Empty)
        Me._pOSTransactionID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "POSTransactionID", Long.MinValue)
        Me._transactionVersion = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "TransactionVersion", Integer.MinValue)
        Me._syncToken = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SyncToken", String.Empty)
        Me._parentId = MxDataUtility.TryGetValueFromDictionary(Of System.Nullable(Of Long))(dictionary, "ParentId", Nothing)
        Me._businessDay = MxDataUtility.TryGetValueFromDictionary(Of System.Nullable(Of Date))(dictionary, "BusinessDay", Nothing)

    End Sub

    ''' <summary>
    ''' Backing fields are hidden from the debugger with DebuggerBrowsable(Never), so only the
    ''' public properties show in watch windows. The pattern below repeats for every field.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _salesMainID As Long
    ''' <summary>
    ''' Every property follows this shape: the getter returns the field, and the setter stores the
    ''' value and then clears the Items cache. Adding a new property needs the same cache reset,
    ''' plus matching entries in the constructors, Items, Empty and PropertyInformation.
    ''' </summary>
    Public Overridable Property SalesMainID() As Long
        Get
            Return _salesMainID
        End Get
        Set(ByVal value As Long)
            _salesMainID = value
            ' Dropping the cache makes the next Items read rebuild from current fields. Without
            ' this line, Items would keep reporting the value from before the set.
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _recordType As String
    Public Overridable Property RecordType() As String
        Get
            Return _recordType
        End Get
        Set(ByVal value As String)
            _recordType = value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _transactionID As Long
    Public Overridable Property TransactionID() As Long
        Get
            Return _transactionID
        End Get
        Set(ByVal value As Long)
            _transactionID = value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _recordSubType As String
    Public Overridable Property RecordSubType() As String
        Get
            Return _recordSubType
        End Get
        Set(ByVal value As String)
            _recordSubType = value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _entityID As Integer
    Public Overridable Property EntityID() As Integer
        Get
            Return _entityID
        End Get
        Set(ByVal value As Integer)
            _entityID = value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _registerID As Integer
    Public Overridable Property RegisterID() As Integer
        Get
            Return _registerID
        End Get
        Set(ByVal value As Integer)
            _registerID = value
            _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Non-nullable date: an absent value is carried as MxConstants.DATETIME_NULL rather than
    ''' Nothing.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _pollDate As Date
    Public Overridable Property PollDate() As Date
        Get
            Return _pollDate
        End Get
        Set(ByVal value As Date)
            _pollDate = value
            _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Absent values are marked with Double.MinValue, so sums over PollCount must exclude that
    ''' marker or the total becomes a huge negative number.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _pollCount As Double
    Public Overridable Property PollCount() As Double
        Get
            Return _pollCount
        End Get
        Set(ByVal value As Double)
            _pollCount = value
            _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Absent values are marked with Decimal.MinValue. Summing two records where one is the marker,
    ''' for example 10 + Decimal.MinValue, stays within range, but adding the marker twice overflows
    ''' and throws OverflowException.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _pollAmount As Decimal
    Public Overridable Property PollAmount() As Decimal
        Get
            Return _pollAmount
        End Get
        Set(ByVal value As Decimal)
            _pollAmount = value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _clerkID As Integer
    Public Overridable Property ClerkID() As Integer
        Get
            Return _clerkID
        End Get
        Set(ByVal value As Integer)
            _clerkID = value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _clerkName As String
    Public Overridable Property ClerkName() As String
        Get
            Return _clerkName
        End Get
        Set(ByVal value As String)
            _clerkName = value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _customerID As String
    Public Overridable Property CustomerID() As String
        Get
            Return _customerID
        End Get
        Set(ByVal value As String)
            _customerID = value
            _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Integer field whose absence is marked with Integer.MinValue. No range or allowed values are
    ''' enforced by the setter.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _synced As Integer
    Public Overridable Property Synced() As Integer
        Get
            Return _synced
        End Get
        Set(ByVal value As Integer)
            _synced = value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _pLUCodeID As Long
    Public Overridable Property PLUCodeID() As Long
        Get
            Return _pLUCodeID
        End Get
        Set(ByVal value As Long)
            _pLUCodeID = value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _pLUCode As String
    Public Overridable Property PLUCode() As String
        Get
            Return _pLUCode
        End Get
        Set(ByVal value As String)
            _pLUCode = value
            _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' From here the Nullable fields use Nothing for absence rather than a MinValue marker, so
    ''' HasValue is the test for a missing value.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _sequenceNo As System.Nullable(Of Integer)
    Public Overridable Property SequenceNo() As System.Nullable(Of Integer)
        Get
            Return _sequenceNo
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            _sequenceNo = value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _flag As System.Nullable(Of Integer)
    Public Overridable Property Flag() As System.Nullable(Of Integer)
        Get
            Return _flag
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            _flag = value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _applyTax As System.Nullable(Of Integer)
    Public Overridable Property ApplyTax() As System.Nullable(Of Integer)
        Get
            Return _applyTax
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            _applyTax = value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _itemTax As System.Nullable(Of Decimal)
    Public Overridable Property ItemTax() As System.Nullable(Of Decimal)
        Get
            Return _itemTax
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            _itemTax = value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _priceLevel As String
    Public Overridable Property PriceLevel() As String
        Get
            Return _priceLevel
        End Get
        Set(ByVal value As String)
            _priceLevel = value
            _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Same DATETIME_NULL convention as PollDate.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _dateAdded As Date
    Public Overridable Property DateAdded() As Date
        Get
            Return _dateAdded
        End Get
        Set(ByVal value As Date)
            _dateAdded = value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _subTypeDescription As String
    Public Overridable Property SubTypeDescription() As String
        Get
            Return _subTypeDescription
        End Get
        Set(ByVal value As String)
            _subTypeDescription = value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _pOSTransactionID As Long
    Public Overridable Property POSTransactionID() As Long
        Get
            Return _pOSTransactionID
        End Get
        Set(ByVal value As Long)
            _pOSTransactionID = value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _transactionVersion As Integer
    Public Overridable Property TransactionVersion() As Integer
        Get
            Return _transactionVersion
        End Get
        Set(ByVal value As Integer)
            _transactionVersion = value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _syncToken As String
    Public Overridable Property SyncToken() As String
        Get
            Return _syncToken
        End Get
        Set(ByVal value As String)
            _syncToken = value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _parentId As System.Nullable(Of Long)
    Public Overridable Property ParentId() As System.Nullable(Of Long)
        Get
            Return _parentId
        End Get
        Set(ByVal value As System.Nullable(Of Long))
            _parentId = value
            _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Unlike PollDate and DateAdded, this date is Nullable, so absence is Nothing here and not
    ''' DATETIME_NULL.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _businessDay As System.Nullable(Of Date)
    Public Overridable Property BusinessDay() As System.Nullable(Of Date)
        Get
            Return _businessDay
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            _businessDay = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Lazily built snapshot of all field values. It is reset to Nothing by every setter and
    ''' rebuilt by Items on demand.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlIgnore keeps XmlSerializer from trying to write the dictionary, which it cannot
    ''' serialize, so XML output contains only the typed properties.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Builds the dictionary only when the cache was cleared. Values are boxed at build
            ' time, so a dictionary obtained earlier keeps old values. For example, read Items,
            ' then set PollAmount = 5: the earlier dictionary still holds the old amount, while a
            ' fresh Items read shows 5. Edits a caller makes to the returned dictionary are not
            ' written back to the fields.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)()
                ' Keys are added in the same order as PropertyInformation and spelled exactly like
                ' the property names. The dictionary constructor looks up these same keys.
                _items.Add("SalesMainID", Me._salesMainID)
                _items.Add("RecordType", Me._recordType)
                _items.Add("TransactionID", Me._transactionID)
                _items.Add("RecordSubType", Me._recordSubType)
                _items.Add("EntityID", Me._entityID)
                _items.Add("RegisterID", Me._registerID)
                _items.Add("PollDate", Me._pollDate)
                _items.Add("PollCount", Me._pollCount)
                _items.Add("PollAmount", Me._pollAmount)
                _items.Add("ClerkID", Me._clerkID)
                _items.Add("ClerkName", Me._clerkName)
                _items.Add("CustomerID", Me._customerID)
                _items.Add("Synced", Me._synced)
                _items.Add("PLUCodeID", Me._pLUCodeID)
                _items.Add("PLUCode", Me._pLUCode)
                ' A Nullable with no value boxes to Nothing, so empty SequenceNo, Flag, ApplyTax,
                ' ItemTax, ParentId and BusinessDay appear in Items as Nothing.
                _items.Add("SequenceNo", Me._sequenceNo)
                _items.Add("Flag", Me._flag)
                _items.Add("ApplyTax", Me._applyTax)
                _items.Add("ItemTax", Me._itemTax)
                _items.Add("PriceLevel", Me._priceLevel)
                _items.Add("DateAdded", Me._dateAdded)
                _items.Add("SubTypeDescription", Me._subTypeDescription)
                _items.Add("POSTransactionID", Me._pOSTransactionID)
                _items.Add("TransactionVersion", Me._transactionVersion)
                _items.Add("SyncToken", Me._syncToken)
                _items.Add("ParentId", Me._parentId)
                _items.Add("BusinessDay", Me._businessDay)
            End If
            Return Me._items
        End Get
    End Property


    ''' <summary>
    ''' Shared cache for the blank record returned by Empty. It is created on first use and reused
    ''' afterwards.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private Shared _empty As LiveLinkData

    Public Shared ReadOnly Property Empty() As LiveLinkData
        Get
            ' Built once and the same instance is returned on every call. Because its properties
            ' have public setters, a value set on Empty by one caller is seen by every later
            ' caller.
            If _empty Is Nothing Then
                ' Assigned through the setters rather than the fields, so each assignment also
                ' clears that instance's Items cache before it is ever read.
                Dim emptyInstance As New LiveLinkData()
                With emptyInstance
                    .SalesMainID = Long.MinValue
                    ' Strings are blanked with String.Empty, matching the dictionary constructor,
                    ' whereas the row and reader constructors produce Nothing for missing strings.
                    ' A record read from a database with missing strings therefore does not match
                    ' Empty field by field.
                    .RecordType = String.Empty
                    .TransactionID = Long.MinValue
                    .RecordSubType = String.Empty
                    .EntityID = Integer.MinValue
                    .RegisterID = Integer.MinValue
                    .PollDate = MxConstants.DATETIME_NULL
                    .PollCount = Double.MinValue
                    .PollAmount = Decimal.MinValue
                    .ClerkID = Integer.MinValue
                    .ClerkName = String.Empty
                    .CustomerID = String.Empty
                    .Synced = Integer.MinValue
                    .PLUCodeID = Long.MinValue
                    .PLUCode = String.Empty
                    .SequenceNo = Nothing
                    .Flag = Nothing
                    .ApplyTax = Nothing
                    .ItemTax = Nothing
                    .PriceLevel = String.Empty
                    .DateAdded = MxConstants.DATETIME_NULL
                    .SubTypeDescription = String.Empty
                    .POSTransactionID = Long.MinValue
                    .TransactionVersion = Integer.MinValue
                    .SyncToken = String.Empty
                    .ParentId = Nothing
                    .BusinessDay = Nothing
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on each call with one PropertyInfo per public property, in the same
    ''' order as Items. GetProperty returns Nothing for a name that does not exist, so renaming a
    ''' property without updating its string here adds a Nothing entry instead of failing.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim pic As New PropertyInfoCollection()
        ' The brackets let the local variable be named like the GetType keyword. It holds the
        ' LiveLinkData Type object used for every lookup below.
        Dim [GetType] As Type = GetType(LiveLinkData)
        pic.Add([GetType].GetProperty("SalesMainID"))
        pic.Add([GetType].GetProperty("RecordType"))
        pic.Add([GetType].GetProperty("TransactionID"))
        pic.Add([GetType].GetProperty("RecordSubType"))
        pic.Add([GetType].GetProperty("EntityID"))
        pic.Add([GetType].GetProperty("RegisterID"))
        pic.Add([GetType].GetProperty("PollDate"))
        pic.Add([GetType].GetProperty("PollCount"))
        pic.Add([GetType].GetProperty("PollAmount"))
        pic.Add([GetType].GetProperty("ClerkID"))
        pic.Add([GetType].GetProperty("ClerkName"))
        pic.Add([GetType].GetProperty("CustomerID"))
        pic.Add([GetType].GetProperty("Synced"))
        pic.Add([GetType].GetProperty("PLUCodeID"))
        pic.Add([GetType].GetProperty("PLUCode"))
        pic.Add([GetType].GetProperty("SequenceNo"))
        pic.Add([GetType].GetProperty("Flag"))
        pic.Add([GetType].GetProperty("ApplyTax"))
        pic.Add([GetType].GetProperty("ItemTax"))
        pic.Add([GetType].GetProperty("PriceLevel"))
        pic.Add([GetType].GetProperty("DateAdded"))
        pic.Add([GetType].GetProperty("SubTypeDescription"))
        pic.Add([GetType].GetProperty("POSTransactionID"))
        pic.Add([GetType].GetProperty("TransactionVersion"))
        pic.Add([GetType].GetProperty("SyncToken"))
        pic.Add([GetType].GetProperty("ParentId"))
        pic.Add([GetType].GetProperty("BusinessDay"))
        Return pic
    End Function

    ''' <summary>
    ''' The reader columns are exactly the full property set, in the same order. CreateReader relies
    ''' on this to define its columns.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return LiveLinkData.PropertyInformation()
    End Function
End Class

''' <summary>
''' A list of LiveLinkData records that can be filled from a data reader or a DataTable, and turned
''' back into a base-type list or a reader.
''' </summary>
<Serializable()> _
Public Class LiveLinkDataList
    Inherits List(Of LiveLinkData)


    Public Sub New()
    End Sub

    ''' <summary>
    ''' Calls Read once per row and builds each record with closeAfterRead False, so no record
    ''' closes the shared reader mid-loop. With three rows, Read returns True three times and False
    ''' on the fourth call, giving three items.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            While reader.Read()
                MyBase.Add(New LiveLinkData(reader, False))
            End While
        Finally
            ' Runs in Finally, so the reader is closed even if building a record throws. The
            ' IsClosed check skips Close when the reader is already closed.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rows are added in table order, each through the DataRow constructor, so missing strings
    ''' arrive as Nothing.
    ''' </summary>
    Public Sub New(ByVal table As DataTable)
        For Each row As DataRow In table.Rows()
            MyBase.Add(New LiveLinkData(row))
        Next
    End Sub
    ''' <summary>
    ''' ToArray copies the references into a LiveLinkData array, which array covariance lets the
    ''' List(Of MxBusinessObject) constructor accept. The new list is separate, but its items are
    ''' the same objects as in this list.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function
    ''' <summary>
    ''' Wraps this list as a data reader whose columns are the properties from
    ''' ReaderPropertyInformation. The reader walks the records held here, so this list is what the
    ''' reader consumes.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of LiveLinkData)
        Return New MxBusinessObjectDataReader(Of LiveLinkData)(Me, LiveLinkData.ReaderPropertyInformation())
    End Function
End Class
