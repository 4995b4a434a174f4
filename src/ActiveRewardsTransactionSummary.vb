' Holds four values of a summary record (a date, a 64-bit identifier, a decimal amount and a
' double count). It converts them between database readers, dictionaries and a cached
' name-to-value dictionary exposed through Items. The setters invalidate that cache, so Items is
' rebuilt from current fields on its next read. The list class turns every row of a reader into a
' summary and closes the reader when done.
Imports Brinofen.Common.Domain
Imports System.Xml.Serialization
Imports RENVATEC.Utilities


#Region "ActiveRewardsTransactionSummary"
<Serializable()> _
Public Class ActiveRewardsTransactionSummary
    Inherits MxBusinessObject

#Region "Constructors"

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Sets the fields directly; the Items cache starts as Nothing, so no invalidation is needed.
    ''' </summary>
    Public Sub New(ByVal transactionDate As DateTime, _
                   ByVal transactionSummaryID As Int64, _
                   ByVal sales_Excl_GST_EXCL As Decimal, _
                   ByVal noOfCovers As Double)

        _transactionDate = transactionDate
        _transactionSummaryID = transactionSummaryID
        _sales_Excl_GST_EXCL = sales_Excl_GST_EXCL
        _noOfCovers = noOfCovers

    End Sub

    ''' <summary>
    ''' Reads only the row the reader is already on. The date column passes
    ''' MxConstants.DATETIME_NULL and the numeric columns pass type minimums, matching the values
    ''' Empty holds. With the default closeAfterRead of True the reader closes after this row, so a
    ''' caller reading several rows passes False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        _transactionDate = MxDataUtility.TryGetValueFromReader(reader, "TransactionDate", MxConstants.DATETIME_NULL)
        _transactionSummaryID = MxDataUtility.TryGetValueFromReader(reader, "TransactionSummaryID", Int64.MinValue)
        _sales_Excl_GST_EXCL = MxDataUtility.TryGetValueFromReader(reader, "Sales_Excl_GST_EXCL", Decimal.MinValue)
        _noOfCovers = MxDataUtility.TryGetValueFromReader(reader, "NoOfCovers", Double.MinValue)

        If closeAfterRead Then
            reader.Close()
        End If

    End Sub

    ''' <summary>
    ''' Looks up the same four keys that Items writes, with the same sentinels as the reader
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        _transactionDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionDate", MxConstants.DATETIME_NULL)
        _transactionSummaryID = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionSummaryID", Int64.MinValue)
        _sales_Excl_GST_EXCL = MxDataUtility.TryGetValueFromDictionary(dictionary, "Sales_Excl_GST_EXCL", Decimal.MinValue)
        _noOfCovers = MxDataUtility.TryGetValueFromDictionary(dictionary, "NoOfCovers", Double.MinValue)

    End Sub

#End Region

#Region "Public Methods"

    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Rebuilt only after a setter has cleared the cache. Example: after
            ' TransactionSummaryID is set to 42, the next Items call creates a fresh dictionary
            ' whose TransactionSummaryID entry is 42, while a dictionary obtained before the
            ' change keeps the old value.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("TransactionDate", _transactionDate)
                _items.Add("TransactionSummaryID", _transactionSummaryID)
                _items.Add("Sales_Excl_GST_EXCL", _sales_Excl_GST_EXCL)
                _items.Add("NoOfCovers", _noOfCovers)
            End If
            Return _items
        End Get
    End Property

    Private Shared _empty As ActiveRewardsTransactionSummary
    Public Shared ReadOnly Property [Empty]() As ActiveRewardsTransactionSummary
        Get
            ' Lazily creates one shared instance and returns it on every later call; its values
            ' are assigned through the setters.
            If _empty Is Nothing Then
                Dim emptyInstance As New ActiveRewardsTransactionSummary
                With emptyInstance
                    .TransactionDate = MxConstants.DATETIME_NULL
                    .TransactionSummaryID = Int64.MinValue
                    .Sales_Excl_GST_EXCL = Decimal.MinValue
                    .NoOfCovers = Double.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    Private _transactionDate As DateTime
    Public Property TransactionDate() As DateTime
        Get
            Return _transactionDate
        End Get
        Set(ByVal value As DateTime)
            _transactionDate = value
            ' Clearing the cache keeps Items consistent with the new date.
            _items = Nothing
        End Set
    End Property

    Private _transactionSummaryID As Int64
    Public Property TransactionSummaryID() As Int64
        Get
            Return _transactionSummaryID
        End Get
        Set(ByVal value As Int64)
            _transactionSummaryID = value
            _items = Nothing
        End Set
    End Property

    Private _sales_Excl_GST_EXCL As Decimal
    Public Property Sales_Excl_GST_EXCL() As Decimal
        Get
            Return _sales_Excl_GST_EXCL
        End Get
        Set(ByVal value As Decimal)
            _sales_Excl_GST_EXCL = value
            _items = Nothing
        End Set
    End Property

    Private _noOfCovers As Double
    Public Property NoOfCovers() As Double
        Get
            Return _noOfCovers
        End Get
        Set(ByVal value As Double)
            _noOfCovers = value
            _items = Nothing
        End Set
    End Property


#End Region

End Class
#End Region


#Region "ActiveRewardsTransactionSummaryCollection"
<Serializable()> _
Public Class ActiveRewardsTransactionSummaryList
    Inherits List(Of ActiveRewardsTransactionSummary)

#Region "Constructors"

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        'Get the resultSet and convert it into a list
        While reader.Read
            ' Each row is read with closeAfterRead False so the loop can keep calling Read; the
            ' reader is closed once after the loop unless it is already closed.
            Me.Add(New ActiveRewardsTransactionSummary(reader, False))
        End While
        'close the reader if necessary
        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub

#End Region

#Region "Public Methods"

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Returns a new list typed to the base class that holds the same item objects.
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

#End Region

End Class
#End Region
