' Holds one record of batch, card type, collection flag, amount and date fields as an
' MxBusinessObject, plus a list type that loads many such records from a data reader. An entity
' gets its thirteen fields from explicit arguments, from the current row of an IDataReader, from
' an IDictionary keyed by column name, or by copying another instance. The Items override exposes
' those fields as a name-keyed dictionary that is built on first read and cached in _items. Every
' property setter clears that cache, so the next read reflects the change. BankingEftposReconList
' reads the reader row by row and builds one entity per row, keeping the reader open until the
' last row, then closes it.
Imports System.Collections.Generic
Imports RENVATEC.Utilities

''' <summary>
''' BankingEftposRecon entity.
''' </summary>
''' <remarks><b>BankingEftposRecon Generated Class Definition. 6/6/2011 3:12:11 PM</b></remarks>
<Serializable()>
Public Class BankingEftposRecon
    Inherits MxBusinessObject

    Private _bankingEftposReconID As Long
    Private _bankingCloseID As Long
    Private _batchNo As String
    Private _cardType As String
    Private _collected As Boolean
    Private _amountCollected As Decimal
    Private _variance As Decimal
    Private _amountDeposit As Decimal
    Private _cashOut As Decimal
    Private _amountExpected As Decimal
    Private _transactionDate As DateTime
    Private _hOConfirmedByUserID As Long
    Private _entityID As Long
    ''' <summary>
    ''' Shared by all instances and filled lazily by Empty, so it holds one object for the whole
    ''' class rather than one per instance.
    ''' </summary>
    Private Shared _empty As BankingEftposRecon
    ''' <summary>
    ''' Cache behind Items; Nothing means not yet built or out of date. Each setter assigns Nothing
    ''' here, so the dictionary is rebuilt once on the next Items read rather than on every write.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    Public Property BankingEftposReconID() As Long
        Get
            Return _bankingEftposReconID
        End Get
        Set(ByVal value As Long)
            _bankingEftposReconID = value
            ' Dropping the cache is what keeps Items in step with the fields; a setter added
            ' without this line would leave Items returning the old value until some other setter
            ' ran.
            _items = Nothing
        End Set
    End Property

    Public Property BankingCloseID() As Long
        Get
            Return _bankingCloseID
        End Get
        Set(ByVal value As Long)
            _bankingCloseID = value
            _items = Nothing
        End Set
    End Property

    Public Property BatchNo() As String
        Get
            Return _batchNo
        End Get
        Set(ByVal value As String)
            _batchNo = value
            _items = Nothing
        End Set
    End Property

    Public Property CardType() As String
        Get
            Return _cardType
        End Get
        Set(ByVal value As String)
            _cardType = value
            _items = Nothing
        End Set
    End Property

    Public Property Collected() As Boolean
        Get
            Return _collected
        End Get
        Set(ByVal value As Boolean)
            _collected = value
            _items = Nothing
        End Set
    End Property

    Public Property AmountCollected() As Decimal
        Get
            Return _amountCollected
        End Get
        Set(ByVal value As Decimal)
            _amountCollected = value
            _items = Nothing
        End Set
    End Property

    Public Property Variance() As Decimal
        Get
            Return _variance
        End Get
        Set(ByVal value As Decimal)
            _variance = value
            _items = Nothing
        End Set
    End Property

    Public Property AmountDeposit() As Decimal
        Get
            Return _amountDeposit
        End Get
        Set(ByVal value As Decimal)
            _amountDeposit = value
            _items = Nothing
        End Set
    End Property

    Public Property CashOut() As Decimal
        Get
            Return _cashOut
        End Get
        Set(ByVal value As Decimal)
            _cashOut = value
            _items = Nothing
        End Set
    End Property

    Public Property AmountExpected() As Decimal
        Get
            Return _amountExpected
        End Get
        Set(ByVal value As Decimal)
            _amountExpected = value
            _items = Nothing
        End Set
    End Property

    Public Property TransactionDate() As DateTime
        Get
            Return _transactionDate
        End Get
        Set(ByVal value As DateTime)
            _transactionDate = value
            _items = Nothing
        End Set
    End Property

    Public Property HOConfirmedByUserID() As Long
        Get
            Return _hOConfirmedByUserID
        End Get
        Set(ByVal value As Long)
            _hOConfirmedByUserID = value
            _items = Nothing
        End Set
    End Property

    Public Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            _entityID = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Fields keep their .NET defaults (0, Nothing, False, DateTime.MinValue), not the
    ''' Long.MinValue and Decimal.MinValue values that Empty and the reader and dictionary
    ''' constructors use.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the backing fields directly, so no setter runs; _items is still Nothing on a new
    ''' instance, so Items is built from these values on its first read.
    ''' </summary>
    Public Sub New(ByVal bankingEftposReconID As Long, ByVal bankingCloseID As Long, ByVal batchNo As String, ByVal cardType As String, ByVal collected As Boolean, ByVal amountCollected As Decimal, ByVal variance As Decimal, ByVal amountDeposit As Decimal, ByVal cashOut As Decimal, ByVal amountExpected As Decimal, ByVal transactionDate As DateTime, ByVal hOConfirmedByUserID As Long, ByVal entityID As Long)
        _bankingEftposReconID = bankingEftposReconID
        _bankingCloseID = bankingCloseID
        _batchNo = batchNo
        _cardType = cardType
        _collected = collected
        _amountCollected = amountCollected
        _variance = variance
        _amountDeposit = amountDeposit
        _cashOut = cashOut
        _amountExpected = amountExpected
        _transactionDate = transactionDate
        _hOConfirmedByUserID = hOConfirmedByUserID
        _entityID = entityID
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is already on and never calls Read, so the caller must have
    ''' advanced the reader first. Each column is looked up by name with a per-type value as the
    ''' third argument: Long.MinValue, Decimal.MinValue, MxConstants.DATETIME_NULL, False, or
    ''' Nothing for the two strings. With the default closeAfterRead of True the reader is closed
    ''' after this one row.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _bankingEftposReconID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "BankingEftposReconID", Long.MinValue)
        _bankingCloseID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "BankingCloseID", Long.MinValue)
        _batchNo = MxDataUtility.TryGetValueFromReader(Of String)(reader, "BatchNo", Nothing)
        _cardType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "CardType", Nothing)
        _collected = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "Collected", False)
        _amountCollected = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "AmountCollected", Decimal.MinValue)
        _variance = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Variance", Decimal.MinValue)
        _amountDeposit = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "AmountDeposit", Decimal.MinValue)
        _cashOut = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "CashOut", Decimal.MinValue)
        _amountExpected = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "AmountExpected", Decimal.MinValue)
        _transactionDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "TransactionDate", MxConstants.DATETIME_NULL)
        _hOConfirmedByUserID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "HOConfirmedByUserID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same keys and third arguments as the reader constructor, except that BatchNo and
    ''' CardType get String.Empty here where the reader constructor passes Nothing. The dictionary
    ''' itself is only read.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _bankingEftposReconID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "BankingEftposReconID", Long.MinValue)
        _bankingCloseID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "BankingCloseID", Long.MinValue)
        _batchNo = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "BatchNo", String.Empty)
        _cardType = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "CardType", String.Empty)
        _collected = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "Collected", False)
        _amountCollected = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "AmountCollected", Decimal.MinValue)
        _variance = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Variance", Decimal.MinValue)
        _amountDeposit = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "AmountDeposit", Decimal.MinValue)
        _cashOut = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "CashOut", Decimal.MinValue)
        _amountExpected = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "AmountExpected", Decimal.MinValue)
        _transactionDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "TransactionDate", MxConstants.DATETIME_NULL)
        _hOConfirmedByUserID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "HOConfirmedByUserID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
    End Sub

    ''' <summary>
    ''' Copies through the public properties, so each assignment also clears _items on the new
    ''' instance. BatchNo and CardType end up referring to the same String objects as the source.
    ''' </summary>
    Public Sub New(ByVal source As BankingEftposRecon)
        BankingEftposReconID = source.BankingEftposReconID
        BankingCloseID = source.BankingCloseID
        BatchNo = source.BatchNo
        CardType = source.CardType
        Collected = source.Collected
        AmountCollected = source.AmountCollected
        Variance = source.Variance
        AmountDeposit = source.AmountDeposit
        CashOut = source.CashOut
        AmountExpected = source.AmountExpected
        TransactionDate = source.TransactionDate
        HOConfirmedByUserID = source.HOConfirmedByUserID
        EntityID = source.EntityID
    End Sub

    ''' <summary>
    ''' XmlIgnore keeps this derived dictionary out of XML serialization, since the individual
    ''' properties already carry the same values.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()>
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' After New() this builds 13 entries. If AmountCollected is then set to 50, the setter
            ' clears _items and the next read rebuilds it with "AmountCollected" mapped to 50D.
            ' Between writes, repeated reads return the same Dictionary instance.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)()
                _items.Add("BankingEftposReconID", _bankingEftposReconID)
                _items.Add("BankingCloseID", _bankingCloseID)
                _items.Add("BatchNo", _batchNo)
                _items.Add("CardType", _cardType)
                _items.Add("Collected", _collected)
                _items.Add("AmountCollected", _amountCollected)
                _items.Add("Variance", _variance)
                _items.Add("AmountDeposit", _amountDeposit)
                _items.Add("CashOut", _cashOut)
                _items.Add("AmountExpected", _amountExpected)
                _items.Add("TransactionDate", _transactionDate)
                _items.Add("HOConfirmedByUserID", _hOConfirmedByUserID)
                _items.Add("EntityID", _entityID)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Created on first access and cached in the shared _empty, so every later call returns that
    ''' same instance. Because its setters are public, a change made through one reference is seen
    ''' by every later reader of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As BankingEftposRecon
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New BankingEftposRecon()
                With emptyInstance
                    ' These match the values the dictionary constructor passes, including
                    ' String.Empty for the two strings.
                    .BankingEftposReconID = Long.MinValue
                    .BankingCloseID = Long.MinValue
                    .BatchNo = String.Empty
                    .CardType = String.Empty
                    .Collected = False
                    .AmountCollected = Decimal.MinValue
                    .Variance = Decimal.MinValue
                    .AmountDeposit = Decimal.MinValue
                    .CashOut = Decimal.MinValue
                    .AmountExpected = Decimal.MinValue
                    .TransactionDate = MxConstants.DATETIME_NULL
                    .HOConfirmedByUserID = Long.MinValue
                    .EntityID = Long.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

End Class

''' <summary>
''' List of BankingEftposRecon entities
''' </summary>
<Serializable()>
Public Class BankingEftposReconList
    Inherits List(Of BankingEftposRecon)

    Public Sub New()
        Call MyBase.New()
    End Sub


    Public Sub New(reader As System.Data.IDataReader)
        ' Each Read advances to the next row and the entity constructor copies that row's columns.
        ' Passing False stops the per-row constructor from closing the reader, which would leave
        ' the next Read running against a closed reader.
        While reader.Read()
            Call MyBase.Add(New BankingEftposRecon(reader, False)) 'Mark this as false so we can keep reading till we hit the last record.
        End While
        ' Closes the reader after the last row unless something else already closed it. If
        ' building a row throws, this Close is not reached and the exception propagates with the
        ' reader still open.
        If Not reader.IsClosed Then
            Call reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Converts the list to a list of base object list.
    ''' </summary>
    ''' <returns></returns>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' ToArray takes a snapshot of the current elements. Adding to or removing from the
        ' returned list does not change this list, though both hold the same entity objects.
        Return New List(Of MxBusinessObject)(ToArray())
    End Function

End Class
