Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

''' <summary>
''' A store's cash deposit for one day: the register sales it banks and the cash over, with its
''' verification status. Missing values load as the MinValue / DATETIME_NULL sentinels.
''' </summary>
<Serializable()> _
Public Class TransactionCashDeposit
    Inherits EntityBase

    ''' <summary>
    ''' Keeps the row key, and like every field here it holds a MinValue sentinel rather than
    ''' Nothing when the column had no value.
    ''' </summary>
    Private _transactionCashDepositID As Long
    Private _entityID As Long
    Private _cashDepositDate As DateTime
    Private _registerSales As Decimal
    Private _cashOver As Decimal
    Private _statusVerificationAuthorised As Integer
    ''' <summary>
    ''' Lazily built name-to-value snapshot returned by Items. Each setter sets it to Nothing on a
    ''' real change, and the next read of Items rebuilds it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#Region " Constructors "

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Reads the six columns from the reader's current row, passing each field's sentinel as the
    ''' fallback. The reader is closed only after all six reads, so pass False when the caller will
    ''' go on to further rows.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _transactionCashDepositID = DataHelper.TryGetValueFromReader(Of Long)(reader, "TransactionCashDepositID", Long.MinValue)
        _entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _cashDepositDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "CashDepositDate", MxConstants.DATETIME_NULL)
        _registerSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "RegisterSales", Decimal.MinValue)
        _cashOver = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CashOver", Decimal.MinValue)
        _statusVerificationAuthorised = DataHelper.TryGetValueFromReader(Of Integer)(reader, "StatusVerificationAuthorised", Integer.MinValue)
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Uses the same column names and fallbacks as the reader constructor, so a column rename has
    ''' to be made in both places.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        _transactionCashDepositID = DataHelper.TryGetValueFromRow(Of Long)(row, "TransactionCashDepositID", Long.MinValue)
        _entityID = DataHelper.TryGetValueFromRow(Of Long)(row, "EntityID", Long.MinValue)
        _cashDepositDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "CashDepositDate", MxConstants.DATETIME_NULL)
        _registerSales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "RegisterSales", Decimal.MinValue)
        _cashOver = DataHelper.TryGetValueFromRow(Of Decimal)(row, "CashOver", Decimal.MinValue)
        _statusVerificationAuthorised = DataHelper.TryGetValueFromRow(Of Integer)(row, "StatusVerificationAuthorised", Integer.MinValue)
    End Sub

    ''' <summary>
    ''' Copies through the Overridable public properties, so a derived source's overrides decide the
    ''' copied values. The new instance starts with no cached Items and builds its own dictionary on
    ''' first use.
    ''' </summary>
    Public Sub New(ByVal source As TransactionCashDeposit)
        _transactionCashDepositID = source.TransactionCashDepositID
        _entityID = source.EntityID
        _cashDepositDate = source.CashDepositDate
        _registerSales = source.RegisterSales
        _cashOver = source.CashOver
        _statusVerificationAuthorised = source.StatusVerificationAuthorised
    End Sub

#End Region

#Region " Properties "

    Public Overridable Property TransactionCashDepositID() As Long
        Get
            Return _transactionCashDepositID
        End Get
        Set(ByVal value As Long)
            ' Comparing first means an assignment of the current value does nothing. For example,
            ' setting RegisterSales from 10.50 to 10.50 neither drops the cache nor raises
            ' PropertyChanged.
            If _transactionCashDepositID <> value Then
                _transactionCashDepositID = value
                ' The cache is cleared before the change notification, so any code reached from
                ' OnPropertyChanged that reads Items gets a dictionary rebuilt with the new value.
                _items = Nothing
                OnPropertyChanged("TransactionCashDepositID")
            End If
        End Set
    End Property

    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            If _entityID <> value Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property CashDepositDate() As DateTime
        Get
            Return _cashDepositDate
        End Get
        Set(ByVal value As DateTime)
            If _cashDepositDate <> value Then
                _cashDepositDate = value
                _items = Nothing
                OnPropertyChanged("CashDepositDate")
            End If
        End Set
    End Property

    Public Overridable Property RegisterSales() As Decimal
        Get
            Return _registerSales
        End Get
        Set(ByVal value As Decimal)
            If _registerSales <> value Then
                _registerSales = value
                _items = Nothing
                OnPropertyChanged("RegisterSales")
            End If
        End Set
    End Property

    Public Overridable Property CashOver() As Decimal
        Get
            Return _cashOver
        End Get
        Set(ByVal value As Decimal)
            If _cashOver <> value Then
                _cashOver = value
                _items = Nothing
                OnPropertyChanged("CashOver")
            End If
        End Set
    End Property

    Public Overridable Property StatusVerificationAuthorised() As Integer
        Get
            Return _statusVerificationAuthorised
        End Get
        Set(ByVal value As Integer)
            If _statusVerificationAuthorised <> value Then
                _statusVerificationAuthorised = value
                _items = Nothing
                OnPropertyChanged("StatusVerificationAuthorised")
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' XmlIgnore keeps this derived dictionary out of XML serialization, because the six properties
    ''' already carry the same data.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The values are boxed when the dictionary is built, so it is a snapshot of the fields
            ' at that moment. The same instance is returned on every read until a setter changes a
            ' value. Its keys match the property names used by PropertyInformation.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("TransactionCashDepositID", _transactionCashDepositID)
                _items.Add("EntityID", _entityID)
                _items.Add("CashDepositDate", _cashDepositDate)
                _items.Add("RegisterSales", _registerSales)
                _items.Add("CashOver", _cashOver)
                _items.Add("StatusVerificationAuthorised", _statusVerificationAuthorised)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Looks up the same six properties by name, in the same order as Items. Type.GetProperty
    ''' returns Nothing for a name that no longer matches, so a renamed property must also be
    ''' renamed in this string. Each call builds a new collection.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim result As New PropertyInfoCollection
        Dim t As Type = GetType(TransactionCashDeposit)
        result.Add(t.GetProperty("TransactionCashDepositID"))
        result.Add(t.GetProperty("EntityID"))
        result.Add(t.GetProperty("CashDepositDate"))
        result.Add(t.GetProperty("RegisterSales"))
        result.Add(t.GetProperty("CashOver"))
        result.Add(t.GetProperty("StatusVerificationAuthorised"))
        Return result
    End Function

    ''' <summary>
    ''' Returns exactly the list from PropertyInformation. The reader columns and the public
    ''' properties share names, so no separate mapping is needed.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
