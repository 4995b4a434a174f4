' Holds one invoice reconciliation summary for a transaction entity: an ID, a start and end date,
' a pay amount and a pay-difference reason. An instance can be filled from a data reader, a
' dictionary, another instance or explicit values, and any missing field gets a sentinel value
' such as Long.MinValue or DATETIME_NULL. Items exposes the fields as a name-to-value dictionary
' that is built lazily, and every property setter discards it so that it matches the latest
' values. PropertyInformation returns the reflected properties under the same five names that
' Items uses as keys.
Imports System.Reflection

Imports RENVATEC.Utilities

''' <summary>
''' Keeps a summary of a TransactionEntity's associated invoice reconciliation.
''' </summary>
<Serializable()> _
Public Class TransactionEntityInvoiceSummary
    Inherits MxBusinessObject

#Region "Properties"
    ''' <summary>
    ''' This is only an auto-property: no constructor fills it, and it is absent from Items,
    ''' PropertyInformation and the copy constructor.
    ''' </summary>
    Public Property EntityId As Nullable(Of Long)
    Public Property InvoiceReconciliationID As Long
        Get
            Return _invoiceReconciliationID
        End Get
        Set(value As Long)
            _invoiceReconciliationID = value
            ' Clearing the cache makes the next Items call rebuild the dictionary with the new ID;
            ' the other setters do the same for their fields.
            _items = Nothing
        End Set
    End Property

    Public Property StartDate As DateTime
        Get
            Return _startDate
        End Get
        Set(value As DateTime)
            _startDate = value
            _items = Nothing
        End Set
    End Property

    Public Property EndDate As DateTime
        Get
            Return _endDate
        End Get
        Set(value As DateTime)
            _endDate = value
            _items = Nothing
        End Set
    End Property

    Public Property PayAmount As Decimal
        Get
            Return _payAmount
        End Get
        Set(value As Decimal)
            _payAmount = value
            _items = Nothing
        End Set
    End Property

    Public Property PayDifferenceReason As String
        Get
            Return _payDifferenceReason
        End Get
        Set(value As String)
            _payDifferenceReason = value
            _items = Nothing
        End Set
    End Property
#End Region

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Fields are assigned directly, so _items stays Nothing until Items is first read.
    ''' </summary>
    Public Sub New(ByVal invoiceReconciliationID As Long, ByVal startDate As Date, ByVal endDate As Date, ByVal payAmount As Decimal, ByVal payDifferenceReason As String)
        _invoiceReconciliationID = invoiceReconciliationID
        _startDate = startDate
        _endDate = endDate
        _payAmount = payAmount
        _payDifferenceReason = payDifferenceReason
    End Sub

    ''' <summary>
    ''' Will process the contents of the IDataReader.
    ''' </summary>
    ''' <remarks>If closeAfterRead = True then the reader will be closed using the reader.Close() method.</remarks>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        'Field assignments from reader
        _invoiceReconciliationID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "InvoiceReconciliationID", Long.MinValue)
        _startDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "EndDate", MxConstants.DATETIME_NULL)
        ' Decimal.MinValue marks a missing amount, so a stored 0 still reads back as a real zero
        ' pay amount.
        _payAmount = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "PayAmount", Decimal.MinValue)
        ' A missing column leaves the reason as Nothing here, whereas the dictionary constructor
        ' uses String.Empty.
        _payDifferenceReason = MxDataUtility.TryGetValueFromReader(Of String)(reader, "PayDifferenceReason", CType(Nothing, String))

        ' Pass False when the caller owns the reader and must keep using it after this object is
        ' built.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Will process the contents of the IDictionary.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        'Field assignments from dictionary
        _invoiceReconciliationID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "InvoiceReconciliationID", Long.MinValue)
        ' The ID, dates and amount get the same sentinels as in the reader constructor.
        _startDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "EndDate", MxConstants.DATETIME_NULL)
        _payAmount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "PayAmount", Decimal.MinValue)
        _payDifferenceReason = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "PayDifferenceReason", String.Empty)
    End Sub

    ''' <summary>
    ''' Will process the contents of the TransactionEntityInvoiceSummary object.
    ''' </summary>
    Public Sub New(ByVal source As TransactionEntityInvoiceSummary)
        ' Copying goes through the setters, each of which clears _items; EntityId is not copied.
        Me.InvoiceReconciliationID = source.InvoiceReconciliationID
        Me.StartDate = source.StartDate
        Me.EndDate = source.EndDate
        Me.PayAmount = source.PayAmount
        Me.PayDifferenceReason = source.PayDifferenceReason
    End Sub

#Region "Static Constructors"
    ''' <summary>
    ''' Gets an empty item.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As TransactionEntityInvoiceSummary
        Get
            ' The instance is built once on first access and then shared, so setting a property on
            ' Empty changes it for every caller that reads Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New TransactionEntityInvoiceSummary()
                With emptyInstance
                    .InvoiceReconciliationID = Long.MinValue
                    .StartDate = MxConstants.DATETIME_NULL
                    .EndDate = MxConstants.DATETIME_NULL
                    .PayAmount = Decimal.MinValue
                    .PayDifferenceReason = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty

        End Get
    End Property
#End Region

#Region "Read-Only Properties"

    ''' <summary>
    ''' A Dictionary(Of String, Object) that contains all the fields for processing without reflection.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is rebuilt only after a setter has set _items to Nothing; its keys
            ' match the property names in PropertyInformation, so callers can pair the two.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("InvoiceReconciliationID", _invoiceReconciliationID)
                _items.Add("StartDate", _startDate)
                _items.Add("EndDate", _endDate)
                _items.Add("PayAmount", _payAmount)
                _items.Add("PayDifferenceReason", _payDifferenceReason)
            End If
            Return _items
        End Get
    End Property


#End Region

    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' A new collection is built on each call; GetProperty returns Nothing for a name that has
        ' no matching public property.
        Dim pic As PropertyInfoCollection = New PropertyInfoCollection()
        With GetType(TransactionEntityInvoiceSummary)
            pic.Add(.GetProperty("InvoiceReconciliationID"))
            pic.Add(.GetProperty("StartDate"))
            pic.Add(.GetProperty("EndDate"))
            pic.Add(.GetProperty("PayAmount"))
            pic.Add(.GetProperty("PayDifferenceReason"))
        End With
        Return pic
    End Function

#Region "Private"

    Private _invoiceReconciliationID As Long
    Private _startDate As DateTime
    Private _endDate As DateTime
    Private _payAmount As Decimal
    Private _payDifferenceReason As String

    ''' <summary>
    ''' Backing store for Empty, shared by all instances.
    ''' </summary>
    Private Shared _empty As TransactionEntityInvoiceSummary
    ''' <summary>
    ''' Cache for Items; Nothing means it must be rebuilt from the current fields.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region

End Class 'TransactionEntityInvoiceSummary
