' Pairs a BankingTransaction with a TransactionCashDeposit in one serialisable record, and
' provides a list that fills itself from a data reader. The record can be built from explicit
' values, a reader row or a dictionary. Its setters clear the cached Items dictionary, which
' ToString walks to print each key and value. A shared Empty instance holds Nothing in both
' fields.
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Text
Imports System.Xml.Serialization

<Serializable()> _
Public Class OfflineBankingTransactionRecordList
    Inherits List(Of OfflineBankingTransactionRecord)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()
        ' The reader is closed only after every row has been read without an exception; an error
        ' part-way leaves it open for the caller to close.
        While reader.Read()
            Add(New OfflineBankingTransactionRecord(reader, False))
        End While

        If Not reader.IsClosed Then reader.Close()
    End Sub

    ''' <summary> Convert to a list of the base record type, can be used
    '''  to populate a control bound to mx.common.domain.entity for example </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(ToArray())
    End Function

End Class

''' <summary>
''' A business object that grants access to Banking Transactions for users that 
''' do not have direct access to the database.
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public Class OfflineBankingTransactionRecord
    Inherits MxBusinessObject

#Region " Private Fields "
    Private _transaction As BankingTransaction
    Private _cashDeposit As TransactionCashDeposit
#End Region

#Region " Persisted Properties "
    Public Property Transaction() As BankingTransaction
        Get
            Return _transaction
        End Get
        Set(ByVal Value As BankingTransaction)
            _transaction = Value
            _items = Nothing
        End Set
    End Property

    Public Property CashDeposit() As TransactionCashDeposit
        Get
            Return _cashDeposit
        End Get
        Set(ByVal Value As TransactionCashDeposit)
            _cashDeposit = Value
            _items = Nothing
        End Set
    End Property

#End Region


#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub


    Public Sub New(ByVal transaction As BankingTransaction, _
                    ByVal cashDeposit As TransactionCashDeposit)
        Me.New()
        _transaction = transaction
        _cashDeposit = cashDeposit

    End Sub

    ''' <summary>
    ''' Asks the current reader row for whole BankingTransaction and TransactionCashDeposit objects
    ''' under the column names Transaction and CashDeposit, with Nothing as the fallback for each.
    ''' Read is not called here.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Me.New()
        _transaction = MxDataUtility.TryGetValueFromReader(Of BankingTransaction)(reader, "Transaction", Nothing)
        _cashDeposit = MxDataUtility.TryGetValueFromReader(Of TransactionCashDeposit)(reader, "CashDeposit", Nothing)

        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Both fallbacks are Nothing, the same as in the reader constructor and in Empty.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me.New()
        _transaction = MxDataUtility.TryGetValueFromDictionary(Of BankingTransaction)(dictionary, "Transaction", Nothing)
        _cashDeposit = MxDataUtility.TryGetValueFromDictionary(Of TransactionCashDeposit)(dictionary, "CashDeposit", Nothing)

    End Sub
#End Region



    Private _items As Generic.Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Two entries, Transaction then CashDeposit, are added on the first read and kept
            ' until a setter clears the cache.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("Transaction", _transaction)
                _items.Add("CashDeposit", _cashDeposit)
            End If
            Return _items
        End Get
    End Property

    Private Shared _empty As OfflineBankingTransactionRecord
    Public Shared ReadOnly Property Empty() As OfflineBankingTransactionRecord
        Get
            ' Built on first access and cached in the shared field; both properties are set to
            ' Nothing, which is already the default for new fields.
            If _empty Is Nothing Then
                Dim emptyInstance As New OfflineBankingTransactionRecord()

                With emptyInstance
                    .Transaction = Nothing
                    .CashDeposit = Nothing
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

    ' displays just the Items collection
    Public Overrides Function ToString() As String
        Dim s As New StringBuilder()
        s.Append("(OfflineBankingTransactionRecord)")
        ' Iterates Items in insertion order, so Empty prints "(OfflineBankingTransactionRecord) -
        ' [Transaction]=[null] - [CashDeposit]=[null]".
        For Each kvp As KeyValuePair(Of String, Object) In Items
            ' A Nothing value is written as null instead of calling ToString on it, which would
            ' throw NullReferenceException.
            s.AppendFormat(" - [{0}]=[{1}]", kvp.Key, If(kvp.Value Is Nothing, "null", kvp.Value.ToString))
        Next
        Return s.ToString()
    End Function
End Class
