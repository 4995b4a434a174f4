' Holds one record of daily and weekly deposit, collected and variance totals for a banking close
' and date, plus a list type that loads many such records from a data reader. An entity is filled
' from explicit arguments, from the current row of an IDataReader, from an IDictionary keyed by
' column name, or by copying another instance. Items presents the nine fields as a name-keyed
' dictionary that is cached in _items and cleared by every setter. BankingEftposReconTotalList
' builds one entity per reader row with closing turned off, then closes the reader itself once all
' rows are read.
Imports System.Collections.Generic
Imports RENVATEC.Utilities

''' <summary>
''' BankingEftposReconTotal entity.
''' </summary>
''' <remarks><b>BankingEftposReconTotal Generated Class Definition. 6/9/2011 2:32:33 PM</b></remarks>
<Serializable()>
Public Class BankingEftposReconTotal
    Inherits MxBusinessObject

    Private _bankingCloseID As Long
    Private _transactionDate As DateTime
    Private _collected As Boolean
    Private _dailyAmountDepositTotal As Decimal
    Private _dailyAmountCollectedTotal As Decimal
    Private _dailyVarianceTotal As Decimal
    Private _weeklyAmountDepositTotal As Decimal
    Private _weeklyAmountCollectedTotal As Decimal
    Private _weeklyVarianceTotal As Decimal
    ''' <summary>
    ''' One shared instance for the whole class, filled on the first read of Empty.
    ''' </summary>
    Private Shared _empty As BankingEftposReconTotal
    ''' <summary>
    ''' Cache behind Items; each setter resets it to Nothing so the next read rebuilds it from the
    ''' current fields.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    Public Property BankingCloseID() As Long
        Get
            Return _bankingCloseID
        End Get
        Set(ByVal value As Long)
            _bankingCloseID = value
            ' Without this reset, Items would keep reporting the previous BankingCloseID until
            ' another setter cleared the cache.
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

    Public Property Collected() As Boolean
        Get
            Return _collected
        End Get
        Set(ByVal value As Boolean)
            _collected = value
            _items = Nothing
        End Set
    End Property

    Public Property DailyAmountDepositTotal() As Decimal
        Get
            Return _dailyAmountDepositTotal
        End Get
        Set(ByVal value As Decimal)
            _dailyAmountDepositTotal = value
            _items = Nothing
        End Set
    End Property

    Public Property DailyAmountCollectedTotal() As Decimal
        Get
            Return _dailyAmountCollectedTotal
        End Get
        Set(ByVal value As Decimal)
            _dailyAmountCollectedTotal = value
            _items = Nothing
        End Set
    End Property

    Public Property DailyVarianceTotal() As Decimal
        Get
            Return _dailyVarianceTotal
        End Get
        Set(ByVal value As Decimal)
            _dailyVarianceTotal = value
            _items = Nothing
        End Set
    End Property

    Public Property WeeklyAmountDepositTotal() As Decimal
        Get
            Return _weeklyAmountDepositTotal
        End Get
        Set(ByVal value As Decimal)
            _weeklyAmountDepositTotal = value
            _items = Nothing
        End Set
    End Property

    Public Property WeeklyAmountCollectedTotal() As Decimal
        Get
            Return _weeklyAmountCollectedTotal
        End Get
        Set(ByVal value As Decimal)
            _weeklyAmountCollectedTotal = value
            _items = Nothing
        End Set
    End Property

    Public Property WeeklyVarianceTotal() As Decimal
        Get
            Return _weeklyVarianceTotal
        End Get
        Set(ByVal value As Decimal)
            _weeklyVarianceTotal = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Leaves every field at its .NET default (0, False, DateTime.MinValue), not at the
    ''' Long.MinValue and Decimal.MinValue values used by Empty and the reader and dictionary
    ''' constructors.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Writes the backing fields directly; _items starts as Nothing, so no cache reset is needed
    ''' here.
    ''' </summary>
    Public Sub New(ByVal bankingCloseID As Long, ByVal transactionDate As DateTime, ByVal collected As Boolean, ByVal dailyAmountDepositTotal As Decimal, ByVal dailyAmountCollectedTotal As Decimal, ByVal dailyVarianceTotal As Decimal, ByVal weeklyAmountDepositTotal As Decimal, ByVal weeklyAmountCollectedTotal As Decimal, ByVal weeklyVarianceTotal As Decimal)
        _bankingCloseID = bankingCloseID
        _transactionDate = transactionDate
        _collected = collected
        _dailyAmountDepositTotal = dailyAmountDepositTotal
        _dailyAmountCollectedTotal = dailyAmountCollectedTotal
        _dailyVarianceTotal = dailyVarianceTotal
        _weeklyAmountDepositTotal = weeklyAmountDepositTotal
        _weeklyAmountCollectedTotal = weeklyAmountCollectedTotal
        _weeklyVarianceTotal = weeklyVarianceTotal
    End Sub

    ''' <summary>
    ''' Reads the reader's current row without calling Read, so the caller must position the reader
    ''' first. The third argument per column is Long.MinValue, MxConstants.DATETIME_NULL, False or
    ''' Decimal.MinValue by type. With the default closeAfterRead of True the reader is closed after
    ''' this single row.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _bankingCloseID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "BankingCloseID", Long.MinValue)
        _transactionDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "TransactionDate", MxConstants.DATETIME_NULL)
        _collected = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "Collected", False)
        _dailyAmountDepositTotal = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "DailyAmountDepositTotal", Decimal.MinValue)
        _dailyAmountCollectedTotal = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "DailyAmountCollectedTotal", Decimal.MinValue)
        _dailyVarianceTotal = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "DailyVarianceTotal", Decimal.MinValue)
        _weeklyAmountDepositTotal = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "WeeklyAmountDepositTotal", Decimal.MinValue)
        _weeklyAmountCollectedTotal = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "WeeklyAmountCollectedTotal", Decimal.MinValue)
        _weeklyVarianceTotal = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "WeeklyVarianceTotal", Decimal.MinValue)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same keys and third arguments as the reader constructor. There are no string
    ''' fields, so the two sources pass identical values for every key.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _bankingCloseID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "BankingCloseID", Long.MinValue)
        _transactionDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "TransactionDate", MxConstants.DATETIME_NULL)
        _collected = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "Collected", False)
        _dailyAmountDepositTotal = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "DailyAmountDepositTotal", Decimal.MinValue)
        _dailyAmountCollectedTotal = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "DailyAmountCollectedTotal", Decimal.MinValue)
        _dailyVarianceTotal = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "DailyVarianceTotal", Decimal.MinValue)
        _weeklyAmountDepositTotal = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "WeeklyAmountDepositTotal", Decimal.MinValue)
        _weeklyAmountCollectedTotal = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "WeeklyAmountCollectedTotal", Decimal.MinValue)
        _weeklyVarianceTotal = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "WeeklyVarianceTotal", Decimal.MinValue)
    End Sub

    ''' <summary>
    ''' Goes through the setters, so the new instance's _items is cleared on each assignment. All
    ''' nine fields are value types, so the copy shares nothing with the source.
    ''' </summary>
    Public Sub New(ByVal source As BankingEftposReconTotal)
        BankingCloseID = source.BankingCloseID
        TransactionDate = source.TransactionDate
        Collected = source.Collected
        DailyAmountDepositTotal = source.DailyAmountDepositTotal
        DailyAmountCollectedTotal = source.DailyAmountCollectedTotal
        DailyVarianceTotal = source.DailyVarianceTotal
        WeeklyAmountDepositTotal = source.WeeklyAmountDepositTotal
        WeeklyAmountCollectedTotal = source.WeeklyAmountCollectedTotal
        WeeklyVarianceTotal = source.WeeklyVarianceTotal
    End Sub

    ''' <summary>
    ''' Excluded from XML serialization because it only repeats the values of the nine properties.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()>
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' A new instance yields 9 entries. Setting DailyVarianceTotal to -12.5 clears the
            ' cache, and the next read rebuilds it with "DailyVarianceTotal" mapped to -12.5D;
            ' without a write in between, the same Dictionary object is returned again.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)()
                _items.Add("BankingCloseID", _bankingCloseID)
                _items.Add("TransactionDate", _transactionDate)
                _items.Add("Collected", _collected)
                _items.Add("DailyAmountDepositTotal", _dailyAmountDepositTotal)
                _items.Add("DailyAmountCollectedTotal", _dailyAmountCollectedTotal)
                _items.Add("DailyVarianceTotal", _dailyVarianceTotal)
                _items.Add("WeeklyAmountDepositTotal", _weeklyAmountDepositTotal)
                _items.Add("WeeklyAmountCollectedTotal", _weeklyAmountCollectedTotal)
                _items.Add("WeeklyVarianceTotal", _weeklyVarianceTotal)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Built once and then returned to every caller. Its setters are public, so a change made
    ''' through one reference shows up in every later read of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As BankingEftposReconTotal
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New BankingEftposReconTotal()
                With emptyInstance
                    .BankingCloseID = Long.MinValue
                    .TransactionDate = MxConstants.DATETIME_NULL
                    .Collected = False
                    .DailyAmountDepositTotal = Decimal.MinValue
                    .DailyAmountCollectedTotal = Decimal.MinValue
                    .DailyVarianceTotal = Decimal.MinValue
                    .WeeklyAmountDepositTotal = Decimal.MinValue
                    .WeeklyAmountCollectedTotal = Decimal.MinValue
                    .WeeklyVarianceTotal = Decimal.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

End Class

''' <summary>
''' List of BankingEftposReconTotal entities
''' </summary>
<Serializable()>
Public Class BankingEftposReconTotalList
    Inherits List(Of BankingEftposReconTotal)

    Public Sub New()
        Call MyBase.New()
    End Sub


    Public Sub New(reader As System.Data.IDataReader)
        ' One entity per row. Passing False to the entity constructor keeps the reader open for
        ' the next Read instead of closing it after the first row.
        While reader.Read()
            Call MyBase.Add(New BankingEftposReconTotal(reader, False)) 'Mark this as false so we can keep reading till we hit the last record.
        End While
        ' Closes the reader once Read returns False. An exception while building a row skips this
        ' Close and leaves the reader open.
        If Not reader.IsClosed Then
            Call reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Converts the list to a list of base object list.
    ''' </summary>
    ''' <returns></returns>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' The new list is a separate container holding the same entity objects, so changes to its
        ' membership do not affect this list.
        Return New List(Of MxBusinessObject)(ToArray())
    End Function

End Class
