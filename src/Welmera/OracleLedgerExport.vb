' Holds one row of a ledger export as a change-tracking entity: twenty-one private data fields,
' each behind an overridable property whose setter stores a differing value, drops the cached
' Items dictionary and raises OnPropertyChanged with the property's name. Instances are filled by
' the full constructor, or from a DataRow, an IDataReader or an IDictionary through DataHelper
' lookups keyed by the property names, and all these paths write fields directly so no change
' events fire. Items rebuilds a name-to-value snapshot lazily after any change, Empty hands out
' one shared instance holding sentinel values, and PropertyInformation returns reflection data for
' the properties in the same order used throughout.
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Namespace Welmera
''' <summary>
''' Marked for runtime serialization, so every instance field here is captured by the runtime
''' serializer, including the _items cache once it has been built.
''' </summary>
<Serializable()> _
Public Class OracleLedgerExport
    Inherits Brinofen.Common.Domain.EntityBase

	''' <summary>
	''' Public fixed values for callers; no constructor and not Empty assigns them, so CurrencyCode,
	''' Future and GlobalRegionCode hold only what a source or a setter supplies.
	''' </summary>
	Public Const ConstCurrencyCode As String = "CNY"
	Public Const ConstFuture As String = "0000"
	Public Const ConstGlobalRegionCode As String = "APAC"

#Region " Private Fields "

    ''' <summary>
    ''' Backing fields are hidden from debugger variable windows so only the properties show; each
    ''' is written directly by the constructors and otherwise only through its setter, which keeps
    ''' the _items cache in step.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mdExtractDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mdGroupCount As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mdGroupID As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mdExtractId As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _accountNum As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _batchId As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _category As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _creditAmt As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _currencyCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _debitAmt As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entryDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entryDescr As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entryLineDescr As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fiscalPeriod As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fiscalYear As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _future As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _globalRegionCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _interCompany As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _legalEntityNum As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _responsibilityCenter As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _autoBalance As Boolean
#End Region

#Region " Field Properties "

    Public Overridable Property MdExtractDate() As DateTime
        Get
            Return _mdExtractDate
        End Get
        Set(ByVal value As DateTime)
            ' CObj boxes the DateTime, and a boxed value type is never Nothing, so every Is
            ' Nothing test here is False and the condition reduces to Not
            ' _mdExtractDate.Equals(value); DateTime.Equals compares ticks only, so storing a Utc
            ' value with the same ticks as a stored Local one is skipped and Kind stays as it was.
            If CObj(_mdExtractDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _mdExtractDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_mdExtractDate) IsNot Nothing) Then
                _mdExtractDate = value
                ' Clearing the cache makes the next Items read rebuild from the fields; without it
                ' Items would keep returning the old value.
                _items = Nothing
                ' Raised last, after the field and cache are updated, so anything it triggers that
                ' reads back the property or Items gets the new value.
                OnPropertyChanged("MdExtractDate")
            End If
        End Set
    End Property

    Public Overridable Property MdGroupCount() As Long
        Get
            Return _mdGroupCount
        End Get
        Set(ByVal value As Long)
            ' Same boxed test as MdExtractDate: only Long.Equals decides, so writing the current
            ' count again raises nothing.
            If CObj(_mdGroupCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _mdGroupCount.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_mdGroupCount) IsNot Nothing) Then
                _mdGroupCount = value
                _items = Nothing
                OnPropertyChanged("MdGroupCount")
            End If
        End Set
    End Property

    Public Overridable Property MdGroupID() As String
        Get
            Return _mdGroupID
        End Get
        Set(ByVal value As String)
            ' AndAlso binds tighter than OrElse, so this is three cases: old Nothing and new set,
            ' new set and differing, or new Nothing and old set. The first case short-circuits
            ' before _mdGroupID.Equals could run on Nothing; Nothing to Nothing raises no event;
            ' String.Equals is ordinal and case-sensitive, so "abc" to "ABC" counts as a change.
            If _mdGroupID Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _mdGroupID.Equals(value) OrElse value Is Nothing AndAlso _mdGroupID IsNot Nothing) Then
                _mdGroupID = value
                _items = Nothing
                OnPropertyChanged("MdGroupID")
            End If
        End Set
    End Property

    Public Overridable Property MdExtractId() As Integer
        Get
            Return _mdExtractId
        End Get
        Set(ByVal value As Integer)
            ' Integer.MinValue is the sentinel set by the loaders and Empty; as with the other
            ' value types, only Integer.Equals decides whether to store.
            If CObj(_mdExtractId) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _mdExtractId.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_mdExtractId) IsNot Nothing) Then
                _mdExtractId = value
                _items = Nothing
                OnPropertyChanged("MdExtractId")
            End If
        End Set
    End Property

    Public Overridable Property AccountNum() As String
        Get
            Return _accountNum
        End Get
        Set(ByVal value As String)
            ' Same three-case null-aware test as MdGroupID; the name passed to OnPropertyChanged
            ' must match the property name for anything that listens by name.
            If _accountNum Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _accountNum.Equals(value) OrElse value Is Nothing AndAlso _accountNum IsNot Nothing) Then
                _accountNum = value
                _items = Nothing
                OnPropertyChanged("AccountNum")
            End If
        End Set
    End Property

    Public Overridable Property BatchId() As String
        Get
            Return _batchId
        End Get
        Set(ByVal value As String)
            If _batchId Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _batchId.Equals(value) OrElse value Is Nothing AndAlso _batchId IsNot Nothing) Then
                _batchId = value
                _items = Nothing
                OnPropertyChanged("BatchId")
            End If
        End Set
    End Property

    Public Overridable Property Category() As String
        Get
            Return _category
        End Get
        Set(ByVal value As String)
            ' Ordinal comparison again, so trailing spaces matter: "A" and "A " are different
            ' values and switching between them clears Items and raises the event.
            If _category Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _category.Equals(value) OrElse value Is Nothing AndAlso _category IsNot Nothing) Then
                _category = value
                _items = Nothing
                OnPropertyChanged("Category")
            End If
        End Set
    End Property

    Public Overridable Property CreditAmt() As Decimal
        Get
            Return _creditAmt
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value, not scale: with 1.0 stored, setting 1.00 is
            ' skipped, so the field keeps 1.0 and no event fires.
            If CObj(_creditAmt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _creditAmt.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_creditAmt) IsNot Nothing) Then
                _creditAmt = value
                _items = Nothing
                OnPropertyChanged("CreditAmt")
            End If
        End Set
    End Property

    Public Overridable Property CurrencyCode() As String
        Get
            Return _currencyCode
        End Get
        Set(ByVal value As String)
            ' Null-aware ordinal test; ConstCurrencyCode is never applied here, so a caller that
            ' wants it must assign it.
            If _currencyCode Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _currencyCode.Equals(value) OrElse value Is Nothing AndAlso _currencyCode IsNot Nothing) Then
                _currencyCode = value
                _items = Nothing
                OnPropertyChanged("CurrencyCode")
            End If
        End Set
    End Property

    Public Overridable Property DebitAmt() As Decimal
        Get
            Return _debitAmt
        End Get
        Set(ByVal value As Decimal)
            ' Same value-only comparison as CreditAmt; the two amounts are set independently and
            ' nothing here keeps one of them zero when the other is set.
            If CObj(_debitAmt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _debitAmt.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_debitAmt) IsNot Nothing) Then
                _debitAmt = value
                _items = Nothing
                OnPropertyChanged("DebitAmt")
            End If
        End Set
    End Property

    Public Overridable Property EntryDate() As DateTime
        Get
            Return _entryDate
        End Get
        Set(ByVal value As DateTime)
            ' Same ticks-only DateTime comparison as MdExtractDate.
            If CObj(_entryDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _entryDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_entryDate) IsNot Nothing) Then
                _entryDate = value
                _items = Nothing
                OnPropertyChanged("EntryDate")
            End If
        End Set
    End Property

    Public Overridable Property EntryDescr() As String
        Get
            Return _entryDescr
        End Get
        Set(ByVal value As String)
            If _entryDescr Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _entryDescr.Equals(value) OrElse value Is Nothing AndAlso _entryDescr IsNot Nothing) Then
                _entryDescr = value
                _items = Nothing
                OnPropertyChanged("EntryDescr")
            End If
        End Set
    End Property

    Public Overridable Property EntryLineDescr() As String
        Get
            Return _entryLineDescr
        End Get
        Set(ByVal value As String)
            If _entryLineDescr Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _entryLineDescr.Equals(value) OrElse value Is Nothing AndAlso _entryLineDescr IsNot Nothing) Then
                _entryLineDescr = value
                _items = Nothing
                OnPropertyChanged("EntryLineDescr")
            End If
        End Set
    End Property

    Public Overridable Property FiscalPeriod() As String
        Get
            Return _fiscalPeriod
        End Get
        Set(ByVal value As String)
            ' FiscalPeriod and FiscalYear are held as text and compared ordinally, so "7" and "07"
            ' are different values and switching between them counts as a change.
            If _fiscalPeriod Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _fiscalPeriod.Equals(value) OrElse value Is Nothing AndAlso _fiscalPeriod IsNot Nothing) Then
                _fiscalPeriod = value
                _items = Nothing
                OnPropertyChanged("FiscalPeriod")
            End If
        End Set
    End Property

    Public Overridable Property FiscalYear() As String
        Get
            Return _fiscalYear
        End Get
        Set(ByVal value As String)
            If _fiscalYear Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _fiscalYear.Equals(value) OrElse value Is Nothing AndAlso _fiscalYear IsNot Nothing) Then
                _fiscalYear = value
                _items = Nothing
                OnPropertyChanged("FiscalYear")
            End If
        End Set
    End Property

    Public Overridable Property Future() As String
        Get
            Return _future
        End Get
        Set(ByVal value As String)
            ' ConstFuture is not applied by any constructor or by Empty, so this stays as loaded
            ' until assigned.
            If _future Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _future.Equals(value) OrElse value Is Nothing AndAlso _future IsNot Nothing) Then
                _future = value
                _items = Nothing
                OnPropertyChanged("Future")
            End If
        End Set
    End Property

    Public Overridable Property GlobalRegionCode() As String
        Get
            Return _globalRegionCode
        End Get
        Set(ByVal value As String)
            If _globalRegionCode Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _globalRegionCode.Equals(value) OrElse value Is Nothing AndAlso _globalRegionCode IsNot Nothing) Then
                _globalRegionCode = value
                _items = Nothing
                OnPropertyChanged("GlobalRegionCode")
            End If
        End Set
    End Property

    Public Overridable Property InterCompany() As String
        Get
            Return _interCompany
        End Get
        Set(ByVal value As String)
            If _interCompany Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _interCompany.Equals(value) OrElse value Is Nothing AndAlso _interCompany IsNot Nothing) Then
                _interCompany = value
                _items = Nothing
                OnPropertyChanged("InterCompany")
            End If
        End Set
    End Property

    Public Overridable Property LegalEntityNum() As String
        Get
            Return _legalEntityNum
        End Get
        Set(ByVal value As String)
            If _legalEntityNum Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _legalEntityNum.Equals(value) OrElse value Is Nothing AndAlso _legalEntityNum IsNot Nothing) Then
                _legalEntityNum = value
                _items = Nothing
                OnPropertyChanged("LegalEntityNum")
            End If
        End Set
    End Property

    Public Overridable Property ResponsibilityCenter() As String
        Get
            Return _responsibilityCenter
        End Get
        Set(ByVal value As String)
            If _responsibilityCenter Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _responsibilityCenter.Equals(value) OrElse value Is Nothing AndAlso _responsibilityCenter IsNot Nothing) Then
                _responsibilityCenter = value
                _items = Nothing
                OnPropertyChanged("ResponsibilityCenter")
            End If
        End Set
    End Property

    Public Overridable Property AutoBalance() As Boolean
        Get
            Return _autoBalance
        End Get
        Set(ByVal value As Boolean)
            ' For a Boolean the test reduces to old <> new, so only a real flip from False to True
            ' or back clears Items and raises the event.
            If CObj(_autoBalance) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _autoBalance.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_autoBalance) IsNot Nothing) Then
                _autoBalance = value
                _items = Nothing
                OnPropertyChanged("AutoBalance")
            End If
        End Set
    End Property
#End Region

	''' <summary>
	''' Leaves every field at its type default: Nothing for strings, zero for numbers, False, and
	''' DateTime.MinValue, not the sentinels the loaders and Empty use; Empty builds on this
	''' constructor and then sets the sentinels through the setters.
	''' </summary>
	Public Sub New()

	End Sub

#Region " Full Constructor "

    ''' <summary>
    ''' Assigns fields directly in parameter order, skipping the setters, so no PropertyChanged
    ''' fires and no comparison runs; _items is still Nothing on a new object, so Items builds from
    ''' these values on first read.
    ''' </summary>
    Public Sub New( _
        ByVal mdExtractDate As DateTime, _
        ByVal mdGroupCount As Long, _
            ByVal mdGroupID As String, _
            ByVal mdExtractId As Integer, _
            ByVal accountNum As String, _
            ByVal batchId As String, _
            ByVal category As String, _
            ByVal creditAmt As Decimal, _
            ByVal currencyCode As String, _
            ByVal debitAmt As Decimal, _
        ByVal entryDate As DateTime, _
            ByVal entryDescr As String, _
            ByVal entryLineDescr As String, _
            ByVal fiscalPeriod As String, _
            ByVal fiscalYear As String, _
            ByVal future As String, _
            ByVal globalRegionCode As String, _
            ByVal interCompany As String, _
            ByVal legalEntityNum As String, _
            ByVal responsibilityCenter As String, _
        ByVal autoBalance As Boolean)
		Me._mdExtractDate = mdExtractDate
		Me._mdGroupCount = mdGroupCount
		Me._mdGroupID = mdGroupID
		Me._mdExtractId = mdExtractId
		Me._accountNum = accountNum
		Me._batchId = batchId
		Me._category = category
		Me._creditAmt = creditAmt
		Me._currencyCode = currencyCode
		Me._debitAmt = debitAmt
		Me._entryDate = entryDate
		Me._entryDescr = entryDescr
		Me._entryLineDescr = entryLineDescr
		Me._fiscalPeriod = fiscalPeriod
		Me._fiscalYear = fiscalYear
		Me._future = future
		Me._globalRegionCode = globalRegionCode
		Me._interCompany = interCompany
		Me._legalEntityNum = legalEntityNum
		Me._responsibilityCenter = responsibilityCenter
		Me._autoBalance = autoBalance
    End Sub
#End Region

#Region " Data Reader Constructor "
    ''' <summary>
    ''' Reads each column under the property's name through DataHelper, passing a per-type fallback
    ''' as the third argument; the text fallback here is Nothing but String.Empty in the dictionary
    ''' constructor, so code comparing objects from both sources should not rely on text fields
    ''' being Nothing.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
		Me._mdExtractDate = DataHelper.TryGetValueFromRow(row, "MdExtractDate", MxConstants.DATETIME_NULL)
		Me._mdGroupCount = DataHelper.TryGetValueFromRow(row, "MdGroupCount", Long.MinValue)
        Me._mdGroupID = DataHelper.TryGetValueFromRow(row, "MdGroupID", CType(Nothing, String))
		Me._mdExtractId = DataHelper.TryGetValueFromRow(row, "MdExtractId", Integer.MinValue)
        Me._accountNum = DataHelper.TryGetValueFromRow(row, "AccountNum", CType(Nothing, String))
        Me._batchId = DataHelper.TryGetValueFromRow(row, "BatchId", CType(Nothing, String))
        Me._category = DataHelper.TryGetValueFromRow(row, "Category", CType(Nothing, String))
		Me._creditAmt = DataHelper.TryGetValueFromRow(row, "CreditAmt", Decimal.MinValue)
        Me._currencyCode = DataHelper.TryGetValueFromRow(row, "CurrencyCode", CType(Nothing, String))
		Me._debitAmt = DataHelper.TryGetValueFromRow(row, "DebitAmt", Decimal.MinValue)
		Me._entryDate = DataHelper.TryGetValueFromRow(row, "EntryDate", MxConstants.DATETIME_NULL)
        Me._entryDescr = DataHelper.TryGetValueFromRow(row, "EntryDescr", CType(Nothing, String))
        Me._entryLineDescr = DataHelper.TryGetValueFromRow(row, "EntryLineDescr", CType(Nothing, String))
        Me._fiscalPeriod = DataHelper.TryGetValueFromRow(row, "FiscalPeriod", CType(Nothing, String))
        Me._fiscalYear = DataHelper.TryGetValueFromRow(row, "FiscalYear", CType(Nothing, String))
        Me._future = DataHelper.TryGetValueFromRow(row, "Future", CType(Nothing, String))
        Me._globalRegionCode = DataHelper.TryGetValueFromRow(row, "GlobalRegionCode", CType(Nothing, String))
        Me._interCompany = DataHelper.TryGetValueFromRow(row, "InterCompany", CType(Nothing, String))
        Me._legalEntityNum = DataHelper.TryGetValueFromRow(row, "LegalEntityNum", CType(Nothing, String))
        Me._responsibilityCenter = DataHelper.TryGetValueFromRow(row, "ResponsibilityCenter", CType(Nothing, String))
		Me._autoBalance = DataHelper.TryGetValueFromRow(row, "AutoBalance", False)
    End Sub

    ''' <summary>
    ''' Delegates with closeAfterRead True, so the reader is closed once this one object is built;
    ''' use the two-argument form when looping over several records.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the same names with the same fallbacks as the DataRow constructor, from the reader's
    ''' current record.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		Me._mdExtractDate = DataHelper.TryGetValueFromReader(reader, "MdExtractDate", MxConstants.DATETIME_NULL)
		Me._mdGroupCount = DataHelper.TryGetValueFromReader(reader, "MdGroupCount", Long.MinValue)
        Me._mdGroupID = DataHelper.TryGetValueFromReader(reader, "MdGroupID", CType(Nothing, String))
		Me._mdExtractId = DataHelper.TryGetValueFromReader(reader, "MdExtractId", Integer.MinValue)
        Me._accountNum = DataHelper.TryGetValueFromReader(reader, "AccountNum", CType(Nothing, String))
        Me._batchId = DataHelper.TryGetValueFromReader(reader, "BatchId", CType(Nothing, String))
        Me._category = DataHelper.TryGetValueFromReader(reader, "Category", CType(Nothing, String))
		Me._creditAmt = DataHelper.TryGetValueFromReader(reader, "CreditAmt", Decimal.MinValue)
        Me._currencyCode = DataHelper.TryGetValueFromReader(reader, "CurrencyCode", CType(Nothing, String))
		Me._debitAmt = DataHelper.TryGetValueFromReader(reader, "DebitAmt", Decimal.MinValue)
		Me._entryDate = DataHelper.TryGetValueFromReader(reader, "EntryDate", MxConstants.DATETIME_NULL)
        Me._entryDescr = DataHelper.TryGetValueFromReader(reader, "EntryDescr", CType(Nothing, String))
        Me._entryLineDescr = DataHelper.TryGetValueFromReader(reader, "EntryLineDescr", CType(Nothing, String))
        Me._fiscalPeriod = DataHelper.TryGetValueFromReader(reader, "FiscalPeriod", CType(Nothing, String))
        Me._fiscalYear = DataHelper.TryGetValueFromReader(reader, "FiscalYear", CType(Nothing, String))
        Me._future = DataHelper.TryGetValueFromReader(reader, "Future", CType(Nothing, String))
        Me._globalRegionCode = DataHelper.TryGetValueFromReader(reader, "GlobalRegionCode", CType(Nothing, String))
        Me._interCompany = DataHelper.TryGetValueFromReader(reader, "InterCompany", CType(Nothing, String))
        Me._legalEntityNum = DataHelper.TryGetValueFromReader(reader, "LegalEntityNum", CType(Nothing, String))
        Me._responsibilityCenter = DataHelper.TryGetValueFromReader(reader, "ResponsibilityCenter", CType(Nothing, String))
		Me._autoBalance = DataHelper.TryGetValueFromReader(reader, "AutoBalance", False)
        ' Closing here ends the result set, so a caller looping with Read must pass False and
        ' close the reader itself.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub
#End Region

#Region " Dictionary Constructor "

    ''' <summary>
    ''' Keys are the property names, the same ones Items produces, and Dictionary(Of String, Object)
    ''' also implements IDictionary, so an Items snapshot lines up key for key with this
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
		Me._mdExtractDate = DataHelper.TryGetValueFromDictionary(dictionary, "MdExtractDate", MxConstants.DATETIME_NULL)
		Me._mdGroupCount = DataHelper.TryGetValueFromDictionary(dictionary, "MdGroupCount", Long.MinValue)
        ' Text fallbacks here are String.Empty rather than the Nothing used by the row and reader
        ' paths.
        Me._mdGroupID = DataHelper.TryGetValueFromDictionary(dictionary, "MdGroupID", String.Empty)
		Me._mdExtractId = DataHelper.TryGetValueFromDictionary(dictionary, "MdExtractId", Integer.MinValue)
        Me._accountNum = DataHelper.TryGetValueFromDictionary(dictionary, "AccountNum", String.Empty)
        Me._batchId = DataHelper.TryGetValueFromDictionary(dictionary, "BatchId", String.Empty)
        Me._category = DataHelper.TryGetValueFromDictionary(dictionary, "Category", String.Empty)
		Me._creditAmt = DataHelper.TryGetValueFromDictionary(dictionary, "CreditAmt", Decimal.MinValue)
        Me._currencyCode = DataHelper.TryGetValueFromDictionary(dictionary, "CurrencyCode", String.Empty)
		Me._debitAmt = DataHelper.TryGetValueFromDictionary(dictionary, "DebitAmt", Decimal.MinValue)
		Me._entryDate = DataHelper.TryGetValueFromDictionary(dictionary, "EntryDate", MxConstants.DATETIME_NULL)
        Me._entryDescr = DataHelper.TryGetValueFromDictionary(dictionary, "EntryDescr", String.Empty)
        Me._entryLineDescr = DataHelper.TryGetValueFromDictionary(dictionary, "EntryLineDescr", String.Empty)
        Me._fiscalPeriod = DataHelper.TryGetValueFromDictionary(dictionary, "FiscalPeriod", String.Empty)
        Me._fiscalYear = DataHelper.TryGetValueFromDictionary(dictionary, "FiscalYear", String.Empty)
        Me._future = DataHelper.TryGetValueFromDictionary(dictionary, "Future", String.Empty)
        Me._globalRegionCode = DataHelper.TryGetValueFromDictionary(dictionary, "GlobalRegionCode", String.Empty)
        Me._interCompany = DataHelper.TryGetValueFromDictionary(dictionary, "InterCompany", String.Empty)
        Me._legalEntityNum = DataHelper.TryGetValueFromDictionary(dictionary, "LegalEntityNum", String.Empty)
        Me._responsibilityCenter = DataHelper.TryGetValueFromDictionary(dictionary, "ResponsibilityCenter", String.Empty)
		Me._autoBalance = DataHelper.TryGetValueFromDictionary(dictionary, "AutoBalance", False)
    End Sub
#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Lazily built cache of name-to-value pairs; Nothing means it must be rebuilt, and every
    ''' setter resets it to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' Kept out of XML serialization; the properties carry the same values.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built only on the first read after construction or a change; it holds boxed copies
            ' of the value-type fields, so a dictionary a caller kept from an earlier read keeps
            ' the old values after a setter runs.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Keys follow the same spelling and order as the constructors and
                ' PropertyInformation; Add throws on a duplicate key, so each name may appear
                ' once.
                _items.Add("MdExtractDate", _mdExtractDate)
                _items.Add("MdGroupCount", _mdGroupCount)
                _items.Add("MdGroupID", _mdGroupID)
                _items.Add("MdExtractId", _mdExtractId)
                _items.Add("AccountNum", _accountNum)
                _items.Add("BatchId", _batchId)
                _items.Add("Category", _category)
                _items.Add("CreditAmt", _creditAmt)
                _items.Add("CurrencyCode", _currencyCode)
                _items.Add("DebitAmt", _debitAmt)
                _items.Add("EntryDate", _entryDate)
                _items.Add("EntryDescr", _entryDescr)
                _items.Add("EntryLineDescr", _entryLineDescr)
                _items.Add("FiscalPeriod", _fiscalPeriod)
                _items.Add("FiscalYear", _fiscalYear)
                _items.Add("Future", _future)
                _items.Add("GlobalRegionCode", _globalRegionCode)
                _items.Add("InterCompany", _interCompany)
                _items.Add("LegalEntityNum", _legalEntityNum)
                _items.Add("ResponsibilityCenter", _responsibilityCenter)
                _items.Add("AutoBalance", _autoBalance)
            End If

            ' Returns the cached dictionary itself, so a caller that edits it changes what later
            ' reads see until the next setter call clears it.
            Return _items
        End Get
    End Property
#End Region

    ''' <summary>
    ''' One instance shared by every caller, built once.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As OracleLedgerExport
    ''' <summary>
    ''' Built on first access through the setters, which raise PropertyChanged on an object nobody
    ''' listens to yet; the same instance is returned afterwards, so assigning a property on it
    ''' changes Empty for every later caller.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As OracleLedgerExport
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New OracleLedgerExport()
                With emptyInstance
                    ' The setter stores DATETIME_NULL only if it differs from DateTime.MinValue;
                    ' either way the field ends equal to it.
                    .MdExtractDate = MxConstants.DATETIME_NULL
                    ' Long.MinValue differs from the default 0, so this is stored and the event
                    ' fires, as for the other sentinels below.
                    .MdGroupCount = Long.MinValue
                    .MdGroupID = String.Empty
                    .MdExtractId = Integer.MinValue
                    .AccountNum = String.Empty
                    .BatchId = String.Empty
                    .Category = String.Empty
                    ' Decimal.MinValue for both amounts matches the loaders' fallback, so Empty
                    ' compares equal field by field to a row with no amounts.
                    .CreditAmt = Decimal.MinValue
                    .CurrencyCode = String.Empty
                    .DebitAmt = Decimal.MinValue
                    .EntryDate = MxConstants.DATETIME_NULL
                    .EntryDescr = String.Empty
                    .EntryLineDescr = String.Empty
                    .FiscalPeriod = String.Empty
                    .FiscalYear = String.Empty
                    .Future = String.Empty
                    .GlobalRegionCode = String.Empty
                    .InterCompany = String.Empty
                    .LegalEntityNum = String.Empty
                    .ResponsibilityCenter = String.Empty
                    .AutoBalance = False
                End With
                ' The shared field is assigned only after every property is set, so it never
                ' refers to a partly filled instance once this line has run.
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property
    ''' <summary>
    ''' Looks up each property by name through reflection and adds it in the fixed order used by the
    ''' constructors and Items; a new collection is built on every call.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim theType As Type = GetType(OracleLedgerExport)
        Dim returnCollection As New PropertyInfoCollection()

        ' Type.GetProperty returns Nothing when no public property has that name, so renaming a
        ' property without updating its string here puts Nothing into the collection.
        returnCollection.Add(theType.GetProperty("MdExtractDate"))
        returnCollection.Add(theType.GetProperty("MdGroupCount"))
        returnCollection.Add(theType.GetProperty("MdGroupID"))
        returnCollection.Add(theType.GetProperty("MdExtractId"))
        returnCollection.Add(theType.GetProperty("AccountNum"))
        returnCollection.Add(theType.GetProperty("BatchId"))
        returnCollection.Add(theType.GetProperty("Category"))
        returnCollection.Add(theType.GetProperty("CreditAmt"))
        returnCollection.Add(theType.GetProperty("CurrencyCode"))
        returnCollection.Add(theType.GetProperty("DebitAmt"))
        returnCollection.Add(theType.GetProperty("EntryDate"))
        returnCollection.Add(theType.GetProperty("EntryDescr"))
        returnCollection.Add(theType.GetProperty("EntryLineDescr"))
        returnCollection.Add(theType.GetProperty("FiscalPeriod"))
        returnCollection.Add(theType.GetProperty("FiscalYear"))
        returnCollection.Add(theType.GetProperty("Future"))
        returnCollection.Add(theType.GetProperty("GlobalRegionCode"))
        returnCollection.Add(theType.GetProperty("InterCompany"))
        returnCollection.Add(theType.GetProperty("LegalEntityNum"))
        returnCollection.Add(theType.GetProperty("ResponsibilityCenter"))
        returnCollection.Add(theType.GetProperty("AutoBalance"))

        Return returnCollection
    End Function
    ''' <summary>
    ''' Returns the same list as PropertyInformation, since the reader constructor reads the same
    ''' names as the other loaders.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
End Class
End Namespace
