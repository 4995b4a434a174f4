Option Explicit On
Option Strict On

Imports RENVATEC.Utilities

''' <summary>
''' <see cref="AccountExportPettyCash" /> represents a AccountExportPettyCash object in the Brinofen system.
''' </summary>
<Serializable()> _
Public Class AccountExportPettyCash
    Inherits MxBusinessObject

#Region "Private Fields"

    Private _eCompanyNumber As String
    Private _eCountryCode As String
    Private _eBrandID As String
    Private _eCostCenter As String
    Private _eStateCode As String
    Private _glGSTAccountName As String
    Private _glGSTAccountNumber As String
    Private _glPettyCashClearingAccountName As String
    Private _glPettyCashClearingAccountNumber As String
    Private _glPettyCashGSTAccountName As String
    Private _glPettyCashGSTAccountNumber As String
    Private _pettyCashTransactionDate As DateTime
    Private _pettyCashGST As Decimal
    Private _pettyCashTotalAmount As Decimal
    Private _pettyCashAccountNumber As String
    Private _pettyCashInvoiceNumber As String
    ''' <summary>
    ''' Cache behind Items; Nothing means it must be rebuilt. It starts as Nothing, and each setter
    ''' resets it to Nothing.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)
#End Region

#Region "Public Properties"

    Public Property eCompanyNumber() As String
        Get
            Return _eCompanyNumber
        End Get
        Set(ByVal Value As String)
            _eCompanyNumber = Value
            ' Dropping the cache here forces the next Items read to rebuild from the fields;
            ' without it Items would keep returning the old value. Every other setter below does
            ' the same.
            _items = Nothing
        End Set
    End Property
    Public Property eCountryCode() As String
        Get
            Return _eCountryCode
        End Get
        Set(ByVal Value As String)
            _eCountryCode = Value
            _items = Nothing
        End Set
    End Property
    Public Property eBrandID() As String
        Get
            Return _eBrandID
        End Get
        Set(ByVal Value As String)
            _eBrandID = Value
            _items = Nothing
        End Set
    End Property
    Public Property eCostCenter() As String
        Get
            Return _eCostCenter
        End Get
        Set(ByVal Value As String)
            _eCostCenter = Value
            _items = Nothing
        End Set
    End Property
    Public Property eStateCode() As String
        Get
            Return _eStateCode
        End Get
        Set(ByVal Value As String)
            _eStateCode = Value
            _items = Nothing
        End Set
    End Property
    Public Property glGSTAccountName() As String
        Get
            Return _glGSTAccountName
        End Get
        Set(ByVal Value As String)
            _glGSTAccountName = Value
            _items = Nothing
        End Set
    End Property
    Public Property glGSTAccountNumber() As String
        Get
            Return _glGSTAccountNumber
        End Get
        Set(ByVal Value As String)
            _glGSTAccountNumber = Value
            _items = Nothing
        End Set
    End Property
    Public Property glPettyCashClearingAccountName() As String
        Get
            Return _glPettyCashClearingAccountName
        End Get
        Set(ByVal Value As String)
            _glPettyCashClearingAccountName = Value
            _items = Nothing
        End Set
    End Property
    Public Property glPettyCashClearingAccountNumber() As String
        Get
            Return _glPettyCashClearingAccountNumber
        End Get
        Set(ByVal Value As String)
            _glPettyCashClearingAccountNumber = Value
            _items = Nothing
        End Set
    End Property
    Public Property glPettyCashGSTAccountName() As String
        Get
            Return _glPettyCashGSTAccountName
        End Get
        Set(ByVal Value As String)
            _glPettyCashGSTAccountName = Value
            _items = Nothing
        End Set
    End Property
    Public Property glPettyCashGSTAccountNumber() As String
        Get
            Return _glPettyCashGSTAccountNumber
        End Get
        Set(ByVal Value As String)
            _glPettyCashGSTAccountNumber = Value
            _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Loading paths that find no date store MxConstants.DATETIME_NULL here rather than leaving
    ''' DateTime's default.
    ''' </summary>
    Public Property PettyCashTransactionDate() As DateTime
        Get
            Return _pettyCashTransactionDate
        End Get
        Set(ByVal Value As DateTime)
            _pettyCashTransactionDate = Value
            _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Decimal.MinValue stands for an absent amount in the reader, dictionary and Empty paths, so
    ''' code reading this must tell that value apart from a real GST of zero.
    ''' </summary>
    Public Property PettyCashGST() As Decimal
        Get
            Return _pettyCashGST
        End Get
        Set(ByVal Value As Decimal)
            _pettyCashGST = Value
            _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Uses the same Decimal.MinValue marker for an absent amount as PettyCashGST.
    ''' </summary>
    Public Property PettyCashTotalAmount() As Decimal
        Get
            Return _pettyCashTotalAmount
        End Get
        Set(ByVal Value As Decimal)
            _pettyCashTotalAmount = Value
            _items = Nothing
        End Set
    End Property
    Public Property PettyCashAccountNumber() As String
        Get
            Return _pettyCashAccountNumber
        End Get
        Set(ByVal Value As String)
            _pettyCashAccountNumber = Value
            _items = Nothing
        End Set
    End Property
    Public Property PettyCashInvoiceNumber() As String
        Get
            Return _pettyCashInvoiceNumber
        End Get
        Set(ByVal Value As String)
            _pettyCashInvoiceNumber = Value
            _items = Nothing
        End Set
    End Property
#End Region

#Region "Constructors"

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Writes the fields directly without going through the setters; _items is still Nothing on a
    ''' new instance, so the first Items read builds from these values.
    ''' </summary>
    Public Sub New(eCompanyNumber As String, eCountryCode As String, eBrandID As String, eCostCenter As String, eStateCode As String, glGSTAccountName As String, glGSTAccountNumber As String, glPettyCashClearingAccountName As String, glPettyCashClearingAccountNumber As String, glPettyCashGSTAccountName As String, glPettyCashGSTAccountNumber As String, pettyCashTransactionDate As DateTime, pettyCashGST As Decimal, pettyCashTotalAmount As Decimal, pettyCashAccountNumber As String, pettyCashInvoiceNumber As String)
        _eCompanyNumber = eCompanyNumber
        _eCountryCode = eCountryCode
        _eBrandID = eBrandID
        _eCostCenter = eCostCenter
        _eStateCode = eStateCode
        _glGSTAccountName = glGSTAccountName
        _glGSTAccountNumber = glGSTAccountNumber
        _glPettyCashClearingAccountName = glPettyCashClearingAccountName
        _glPettyCashClearingAccountNumber = glPettyCashClearingAccountNumber
        _glPettyCashGSTAccountName = glPettyCashGSTAccountName
        _glPettyCashGSTAccountNumber = glPettyCashGSTAccountNumber
        _pettyCashTransactionDate = pettyCashTransactionDate
        _pettyCashGST = pettyCashGST
        _pettyCashTotalAmount = pettyCashTotalAmount
        _pettyCashAccountNumber = pettyCashAccountNumber
        _pettyCashInvoiceNumber = pettyCashInvoiceNumber
    End Sub
    ''' <summary>
    ''' Reads only the reader's current row and never calls Read, so the caller must already have
    ''' moved the reader onto a row. The third argument of each call is the fallback passed to
    ''' MxDataUtility; here text falls back to Nothing, whereas the dictionary constructor uses
    ''' String.Empty.
    ''' </summary>
    Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
        _eCompanyNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "eCompanyNumber", Nothing)
        _eCountryCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "eCountryCode", Nothing)
        _eBrandID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "eBrandID", Nothing)
        _eCostCenter = MxDataUtility.TryGetValueFromReader(Of String)(reader, "eCostCenter", Nothing)
        _eStateCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "eStateCode", Nothing)
        _glGSTAccountName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glGSTAccountName", Nothing)
        _glGSTAccountNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glGSTAccountNumber", Nothing)
        _glPettyCashClearingAccountName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glPettyCashClearingAccountName", Nothing)
        _glPettyCashClearingAccountNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glPettyCashClearingAccountNumber", Nothing)
        _glPettyCashGSTAccountName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glPettyCashGSTAccountName", Nothing)
        _glPettyCashGSTAccountNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glPettyCashGSTAccountNumber", Nothing)
        _pettyCashTransactionDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "PettyCashTransactionDate", MxConstants.DATETIME_NULL)
        _pettyCashGST = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "PettyCashGST", Decimal.MinValue)
        _pettyCashTotalAmount = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "PettyCashTotalAmount", Decimal.MinValue)
        _pettyCashAccountNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "PettyCashAccountNumber", Nothing)
        _pettyCashInvoiceNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "PettyCashInvoiceNumber", Nothing)
        ' The default of True suits loading a single record; AccountExportPettyCashList passes
        ' False so it can keep reading later rows from the same reader.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub
    ''' <summary>
    ''' Uses exactly the key names that Items produces, so a dictionary taken from another
    ''' instance's Items lines up field for field. Text fields fall back to String.Empty, not
    ''' Nothing as in the reader constructor.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _eCompanyNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "eCompanyNumber", [String].Empty)
        _eCountryCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "eCountryCode", [String].Empty)
        _eBrandID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "eBrandID", [String].Empty)
        _eCostCenter = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "eCostCenter", [String].Empty)
        _eStateCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "eStateCode", [String].Empty)
        _glGSTAccountName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glGSTAccountName", [String].Empty)
        _glGSTAccountNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glGSTAccountNumber", [String].Empty)
        _glPettyCashClearingAccountName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glPettyCashClearingAccountName", [String].Empty)
        _glPettyCashClearingAccountNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glPettyCashClearingAccountNumber", [String].Empty)
        _glPettyCashGSTAccountName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glPettyCashGSTAccountName", [String].Empty)
        _glPettyCashGSTAccountNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glPettyCashGSTAccountNumber", [String].Empty)
        _pettyCashTransactionDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "PettyCashTransactionDate", MxConstants.DATETIME_NULL)
        _pettyCashGST = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "PettyCashGST", Decimal.MinValue)
        _pettyCashTotalAmount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "PettyCashTotalAmount", Decimal.MinValue)
        _pettyCashAccountNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "PettyCashAccountNumber", [String].Empty)
        _pettyCashInvoiceNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "PettyCashInvoiceNumber", [String].Empty)
    End Sub

    ''' <summary>
    ''' Copies through the property setters, so each assignment clears _items on the new instance.
    ''' Both strings and values carry over as they are, including any absent-value markers. Passing
    ''' Nothing as source throws a NullReferenceException at the first read.
    ''' </summary>
    Public Sub New(source As AccountExportPettyCash)
        Me.eCompanyNumber = source.eCompanyNumber
        Me.eCountryCode = source.eCountryCode
        Me.eBrandID = source.eBrandID
        Me.eCostCenter = source.eCostCenter
        Me.eStateCode = source.eStateCode
        Me.glGSTAccountName = source.glGSTAccountName
        Me.glGSTAccountNumber = source.glGSTAccountNumber
        Me.glPettyCashClearingAccountName = source.glPettyCashClearingAccountName
        Me.glPettyCashClearingAccountNumber = source.glPettyCashClearingAccountNumber
        Me.glPettyCashGSTAccountName = source.glPettyCashGSTAccountName
        Me.glPettyCashGSTAccountNumber = source.glPettyCashGSTAccountNumber
        Me.PettyCashTransactionDate = source.PettyCashTransactionDate
        Me.PettyCashGST = source.PettyCashGST
        Me.PettyCashTotalAmount = source.PettyCashTotalAmount
        Me.PettyCashAccountNumber = source.PettyCashAccountNumber
        Me.PettyCashInvoiceNumber = source.PettyCashInvoiceNumber
    End Sub
#End Region
    ''' <summary>
    ''' XmlIgnore keeps this derived dictionary out of XML serialization, because the fields already
    ''' carry the data. The dictionary is built in a fixed key order on first access. Dictionary.Add
    ''' throws on a repeated key, so each key must stay unique. The cached instance itself is
    ''' returned: editing it does not reach the fields, and such edits last only until a setter
    ''' clears the cache. Example: after PettyCashGST is set to 12.5, the next read rebuilds the
    ''' cache and "PettyCashGST" maps to 12.5.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                _items.Add("eCompanyNumber", _eCompanyNumber)
                _items.Add("eCountryCode", _eCountryCode)
                _items.Add("eBrandID", _eBrandID)
                _items.Add("eCostCenter", _eCostCenter)
                _items.Add("eStateCode", _eStateCode)
                _items.Add("glGSTAccountName", _glGSTAccountName)
                _items.Add("glGSTAccountNumber", _glGSTAccountNumber)
                _items.Add("glPettyCashClearingAccountName", _glPettyCashClearingAccountName)
                _items.Add("glPettyCashClearingAccountNumber", _glPettyCashClearingAccountNumber)
                _items.Add("glPettyCashGSTAccountName", _glPettyCashGSTAccountName)
                _items.Add("glPettyCashGSTAccountNumber", _glPettyCashGSTAccountNumber)
                _items.Add("PettyCashTransactionDate", _pettyCashTransactionDate)
                _items.Add("PettyCashGST", _pettyCashGST)
                _items.Add("PettyCashTotalAmount", _pettyCashTotalAmount)
                _items.Add("PettyCashAccountNumber", _pettyCashAccountNumber)
                _items.Add("PettyCashInvoiceNumber", _pettyCashInvoiceNumber)
            End If
            Return _items
        End Get
    End Property
    ''' <summary>
    ''' Backing field for Empty; it stays Nothing until Empty is first read, and then holds the one
    ''' shared instance.
    ''' </summary>
    Private Shared _empty As AccountExportPettyCash
    ''' <summary>
    ''' Built once and then returned to every caller as the same object. Because its properties stay
    ''' writable, changing any of them changes what every later Empty read returns.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As AccountExportPettyCash
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New AccountExportPettyCash
                With emptyInstance
                    .eCompanyNumber = String.Empty
                    .eCountryCode = String.Empty
                    .eBrandID = String.Empty
                    .eCostCenter = String.Empty
                    .eStateCode = String.Empty
                    .glGSTAccountName = String.Empty
                    .glGSTAccountNumber = String.Empty
                    .glPettyCashClearingAccountName = String.Empty
                    .glPettyCashClearingAccountNumber = String.Empty
                    .glPettyCashGSTAccountName = String.Empty
                    .glPettyCashGSTAccountNumber = String.Empty
                    .PettyCashTransactionDate = MxConstants.DATETIME_NULL
                    .PettyCashGST = Decimal.MinValue
                    .PettyCashTotalAmount = Decimal.MinValue
                    .PettyCashAccountNumber = String.Empty
                    .PettyCashInvoiceNumber = String.Empty
                End With
                ' Assigned only after every property is set, so _empty never refers to a partly
                ' filled instance.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
End Class
''' <summary>
''' Collection of petty cash export records that can be filled straight from a data reader and
''' handed on as a list of the MxBusinessObject base type.
''' </summary>
<Serializable()> _
Public Class AccountExportPettyCashList : Inherits Generic.List(Of AccountExportPettyCash)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Consumes the reader to its end, adding one record per row. A reader with no rows gives an
    ''' empty list.
    ''' </summary>
    Public Sub New(reader As IDataReader)
        MyBase.New()
        While reader.Read
            ' False keeps the record constructor from closing the reader, which would stop the
            ' next Read from working.
            Me.Add(New AccountExportPettyCash(reader, False))
        End While
        ' Closes the reader once all rows are read, unless it is already closed, so the caller
        ' does not need to close it afterwards.
        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' ToArray copies the current records into an array, and the new list is filled from that array
    ''' as the base type. The records are the same objects, but adding or removing entries in the
    ''' returned list does not change this list.
    ''' </summary>
    Public Function ToBusinessObjectList() As Generic.List(Of MxBusinessObject)
        Return New Generic.List(Of MxBusinessObject)(ToArray())
    End Function

End Class
