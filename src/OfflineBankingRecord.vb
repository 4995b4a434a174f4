' Pairs a Banking header with an OfflineBankingTransactionRecordList of details as one
' MxBusinessObject. It can be built from the two parts, a reader row, a dictionary or another
' record. Both setters clear the cached Items dictionary, which Items rebuilds on its next read
' and ToString reads from.
Imports System.Text
Imports RENVATEC.Utilities


''' <summary> A business object used for offline banking. </summary>
<Serializable()> Public Class OfflineBankingRecord
    Inherits MxBusinessObject

    '////////////////////////////////////////////////
    'Private Members
    '////////////////////////////////////////////////
    Private _bankingHeader As Banking
    ''' <summary>
    ''' Both parts may be Nothing: Empty and the parameterless constructor leave them unset.
    ''' </summary>
    Private _bankingDetail As OfflineBankingTransactionRecordList

    '////////////////////////////////////////////////
    'Public Properties
    '////////////////////////////////////////////////
    Public Property BankingHeader() As Banking
        Get
            Return _bankingHeader
        End Get
        Set(ByVal value As Banking)
            _bankingHeader = value
            ' Clearing the cache makes the next read of Items, and therefore of ToString, show the
            ' new header.
            _items = Nothing
        End Set
    End Property

    Public Property BankingDetail() As OfflineBankingTransactionRecordList
        Get
            Return _bankingDetail
        End Get
        Set(ByVal value As OfflineBankingTransactionRecordList)
            _bankingDetail = value
            _items = Nothing
        End Set
    End Property

    '////////////////////////////////////////////////
    'Constructors
    '////////////////////////////////////////////////
    Public Sub New()
        'Blank constructor
    End Sub

    Public Sub New(ByVal bankingHeader As Banking, ByVal bankingDetail As OfflineBankingTransactionRecordList)
        _bankingHeader = bankingHeader
        _bankingDetail = bankingDetail
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Reads whole objects from the "BankingHeader" and "BankingDetail" columns of the current
        ' row, with Nothing as the fallback for each.
        _bankingHeader = MxDataUtility.TryGetValueFromReader(Of Banking)(reader, "BankingHeader", Nothing)
        _bankingDetail = MxDataUtility.TryGetValueFromReader(Of OfflineBankingTransactionRecordList)(reader, "BankingDetail", Nothing)
        ' The Optional parameter defaults to True, so callers that omit it find the reader closed
        ' after this row.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        'This constructor is used when creating objects from Hashtables or Dictionary(Of String, Object)s
        _bankingHeader = MxDataUtility.TryGetValueFromDictionary(Of Banking)(dictionary, "BankingHeader", Nothing)
        _bankingDetail = MxDataUtility.TryGetValueFromDictionary(Of OfflineBankingTransactionRecordList)(dictionary, "BankingDetail", Nothing)
    End Sub

    ''' <summary>
    ''' Assigns through the setters, so this record holds whatever BankingHeader and BankingDetail
    ''' return on the source.
    ''' </summary>
    Public Sub New(ByVal source As OfflineBankingRecord)
        Me.BankingHeader = source.BankingHeader
        Me.BankingDetail = source.BankingDetail
    End Sub

    '//////////////////////////////////////////////
    'Public Overridable Properties
    '//////////////////////////////////////////////
    Private _items As Dictionary(Of String, Object)
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built once and reused until a setter clears it; both values may be Nothing.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("BankingHeader", _bankingHeader)
                _items.Add("BankingDetail", _bankingDetail)
            End If
            Return _items
        End Get
    End Property

    '//////////////////////////////////////////////
    'Public Shared Properties and Overrides
    '//////////////////////////////////////////////
    Private Shared _empty As OfflineBankingRecord
    ''' <summary> Returns a shared OfflineBankingRecord object with all properties set to Nothing. </summary>
    Public Shared ReadOnly Property Empty() As OfflineBankingRecord
        Get
            ' Created once and shared; since the fields already start as Nothing, the two
            ' assignments below leave them unchanged.
            If _empty Is Nothing Then
                Dim emptyInstance As New OfflineBankingRecord()
                With emptyInstance
                    .BankingHeader = Nothing
                    .BankingDetail = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append("[OfflineBankingRecord:")
        ' The empty format specifier prints the plain value, and a Nothing value prints as empty
        ' text, so Empty gives "[OfflineBankingRecord: BankingHeader='' BankingDetail='']".
        sb.AppendFormat(" {0}='{1:}'", "BankingHeader", Items("BankingHeader"))
        sb.AppendFormat(" {0}='{1:}'", "BankingDetail", Items("BankingDetail"))
        sb.Append("]")
        Return sb.ToString()
    End Function
End Class
