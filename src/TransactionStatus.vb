' Holds one record of period status data (IDs, a fiscal year, a date range, a period number and
' six integer status codes) and moves it between database rows, dictionaries and reflection-based
' readers. A TransactionStatus is filled by its full constructor, from the current row of an
' IDataReader or from an IDictionary, with Long.MinValue, Int32.MinValue or
' MxConstants.DATETIME_NULL passed as fallbacks for absent values. Its Items property is a
' name-keyed dictionary of the fields that is built on first read and discarded by every property
' setter. TransactionStatusList loads every row of a reader into instances and can expose itself
' again as an MxBusinessObjectDataReader described by PropertyInformation.
Imports RENVATEC.Utilities

<Serializable()> _
Public Class TransactionStatus
    Inherits MxBusinessObject


    Public Property TransactionStatusID As Long
        Get
            Return _transactionStatusID
        End Get
        Set(value As Long)
            _transactionStatusID = value
            ' Every setter in this class clears the cached Items dictionary, so the next read of
            ' Items rebuilds it from current field values instead of returning stale ones.
            _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Hiding the backing field keeps the debugger showing only the public property for each value.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionStatusID As Long

    Public Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal Value As Long)
            _entityID = Value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long

    Public Property EntityTypeID As Long
        Get
            Return _entityTypeID
        End Get
        Set(value As Long)
            _entityTypeID = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityTypeID As Long

    Public Property OwnerEntityID As Long
        Get
            Return _ownerEntityID
        End Get
        Set(value As Long)
            _ownerEntityID = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _ownerEntityID As Long

    Public Property FiscalYear As String
        Get
            Return _fiscalYear
        End Get
        Set(value As String)
            _fiscalYear = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fiscalYear As String

    Public Property StartDate As Date
        Get
            Return _startDate
        End Get
        Set(value As Date)
            _startDate = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _startDate As Date

    Public Property EndDate As Date
        Get
            Return _endDate
        End Get
        Set(value As Date)
            _endDate = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _endDate As Date

    Public Property PeriodNo() As Integer
        Get
            Return _periodNo
        End Get
        Set(ByVal Value As Integer)
            _periodNo = Value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _periodNo As Integer

    Public Property StockTakeStatus() As Integer
        Get
            Return _stockTakeStatus
        End Get
        Set(ByVal Value As Integer)
            _stockTakeStatus = Value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _stockTakeStatus As Integer


    Public Property VarianceStatus() As Integer
        Get
            Return _varianceStatus
        End Get
        Set(ByVal Value As Integer)
            _varianceStatus = Value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _varianceStatus As Integer

    Public Property CategorySalesStatus() As Integer
        Get
            Return _categorySalesStatus
        End Get
        Set(ByVal Value As Integer)
            _categorySalesStatus = Value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _categorySalesStatus As Integer

    Public Property SalesSummaryStatus() As Integer
        Get
            Return _salesSummaryStatus
        End Get
        Set(ByVal Value As Integer)
            _salesSummaryStatus = Value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesSummaryStatus As Integer

    Public Property InvoiceStatus() As Integer
        Get
            Return _invoiceStatus
        End Get
        Set(ByVal Value As Integer)
            _invoiceStatus = Value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _invoiceStatus As Integer

    Public Property SubmitStatus() As Integer
        Get
            Return _submitStatus
        End Get
        Set(ByVal Value As Integer)
            _submitStatus = Value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _submitStatus As Integer

#Region " Constructors "

    ''' <summary>
    ''' Creates a new TransactionStatus object.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Creates a new TransactionStatus object.
    ''' </summary>
    ''' <param name="TransactionStatusID">The TransactionStatusID value for the TransactionStatus.</param>
    ''' <param name="EntityID">The EntityID value for the TransactionStatus.</param>
    ''' <param name="EntityTypeID">The EntityTypeID value for the TransactionStatus.</param>
    ''' <param name="OwnerEntityID">The OwnerEntityID value for the TransactionStatus.</param>
    ''' <param name="FiscalYear">The FiscalYear value for the TransactionStatus.</param>
    ''' <param name="StartDate">The StartDate value for the TransactionStatus.</param>
    ''' <param name="EndDate">The EndDate value for the TransactionStatus.</param>
    ''' <param name="StockTakeStatus">The StockTakeStatus value of the TransactionStatus.</param>
    ''' <param name="varianceStatus">The Variance Status value of the TransactionStatus.</param>
    ''' <param name="invoiceStatus">The Invoice value of the TransactionStatus.</param>
    Public Sub New(ByVal transactionStatusID As Long, ByVal entityID As Long, ByVal entityTypeID As Long, ByVal ownerEntityID As Long, ByVal fiscalYear As String, ByVal startDate As Date, ByVal endDate As Date, ByVal periodNo As Integer, ByVal stockTakeStatus As Integer, ByVal varianceStatus As Integer,
                   ByVal categorySalesStatus As Integer, ByVal salesSummaryStatus As Integer, ByVal invoiceStatus As Integer, submitStatus As Integer)
        ' Fields are written directly rather than through the setters; that skips clearing _items,
        ' which is harmless because a new object has no cached dictionary yet.
        _transactionStatusID = transactionStatusID
        _entityID = entityID
        _entityTypeID = entityTypeID
        _ownerEntityID = ownerEntityID
        _fiscalYear = fiscalYear
        _startDate = startDate
        _endDate = endDate
        _periodNo = periodNo
        _stockTakeStatus = stockTakeStatus
        _varianceStatus = varianceStatus
        _categorySalesStatus = categorySalesStatus
        _salesSummaryStatus = salesSummaryStatus
        _invoiceStatus = invoiceStatus
        _submitStatus = submitStatus
    End Sub

    ''' <summary>
    ''' Creates a new TransactionStatus object.
    ''' </summary>
    ''' <param name="reader">The IDataReader to load values from.</param>
    ''' <param name="closeAfterRead">Value indicating if the reader should be closed after reading.</param>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Reads only the row the reader is already positioned on and never calls Read, so the
        ' caller must advance the reader first. The third argument is the fallback handed to
        ' MxDataUtility for each column.
        _transactionStatusID = MxDataUtility.TryGetValueFromReader(reader, "TransactionStatusID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        _entityTypeID = MxDataUtility.TryGetValueFromReader(reader, "EntityTypeID", Long.MinValue)
        _ownerEntityID = MxDataUtility.TryGetValueFromReader(reader, "OwnerEntityID", Long.MinValue)
        ' The FiscalYear fallback here is Nothing, while the dictionary constructor and Empty use
        ' String.Empty, so code checking for an unset year may meet either value.
        _fiscalYear = MxDataUtility.TryGetValueFromReader(reader, "FiscalYear", CType(Nothing, String))
        _startDate = MxDataUtility.TryGetValueFromReader(reader, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = MxDataUtility.TryGetValueFromReader(reader, "EndDate", MxConstants.DATETIME_NULL)
        _periodNo = MxDataUtility.TryGetValueFromReader(reader, "PeriodNo", Int32.MinValue)
        _stockTakeStatus = MxDataUtility.TryGetValueFromReader(reader, "StockTakeStatus", Int32.MinValue)
        _varianceStatus = MxDataUtility.TryGetValueFromReader(reader, "VarianceStatus", Int32.MinValue)
        _categorySalesStatus = MxDataUtility.TryGetValueFromReader(reader, "CategorySalesStatus", Int32.MinValue)
        _salesSummaryStatus = MxDataUtility.TryGetValueFromReader(reader, "SalesSummaryStatus", Int32.MinValue)
        _invoiceStatus = MxDataUtility.TryGetValueFromReader(reader, "InvoiceStatus", Int32.MinValue)
        _submitStatus = MxDataUtility.TryGetValueFromReader(reader, "SubmitStatus", Int32.MinValue)

        ' With the default of True, the reader is closed after a single row, which suits
        ' single-record queries; TransactionStatusList passes False so the shared reader stays
        ' open across its loop.
        If (closeAfterRead) Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Creates a new TransactionStatus object.
    ''' </summary>
    ''' <param name="dictionary">The dictionary to load values from.</param>
    Public Sub New(ByVal dictionary As IDictionary)
        ' The keys looked up here are the same names Items writes, so a dictionary taken from
        ' Items carries every field this constructor reads.
        _transactionStatusID = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionStatusID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        _entityTypeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityTypeID", Long.MinValue)
        _ownerEntityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "OwnerEntityID", Long.MinValue)
        ' Unlike the reader constructor, a missing FiscalYear becomes String.Empty here, matching
        ' Empty.
        _fiscalYear = MxDataUtility.TryGetValueFromDictionary(dictionary, "FiscalYear", String.Empty)
        _startDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "EndDate", MxConstants.DATETIME_NULL)
        _periodNo = MxDataUtility.TryGetValueFromDictionary(dictionary, "PeriodNo", Int32.MinValue)
        _stockTakeStatus = MxDataUtility.TryGetValueFromDictionary(dictionary, "StockTakeStatus", Int32.MinValue)
        _varianceStatus = MxDataUtility.TryGetValueFromDictionary(dictionary, "VarianceStatus", Int32.MinValue)
        _categorySalesStatus = MxDataUtility.TryGetValueFromDictionary(dictionary, "CategorySalesStatus", Int32.MinValue)
        _salesSummaryStatus = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesSummaryStatus", Int32.MinValue)
        _invoiceStatus = MxDataUtility.TryGetValueFromDictionary(dictionary, "InvoiceStatus", Int32.MinValue)
        _submitStatus = MxDataUtility.TryGetValueFromDictionary(dictionary, "SubmitStatus", Int32.MinValue)
    End Sub

#End Region


    ''' <summary>
    ''' Cache behind Items; Nothing means it must be rebuilt on the next read.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlIgnore keeps XML serialization from writing this derived dictionary alongside the real
    ''' properties.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is built once per change. If it were rebuilt on an existing instance,
            ' Add would throw on the duplicate keys, which is why a new Dictionary is made first.
            If (_items Is Nothing) Then
                _items = New Dictionary(Of String, Object)
                ' Values are boxed copies taken at build time. For example, a caller that reads
                ' Items, then sets PeriodNo = 3, keeps an old dictionary still showing the
                ' previous period number, while the next Items read returns a new dictionary with
                ' 3.
                _items.Add("TransactionStatusID", Me._transactionStatusID)
                _items.Add("EntityID", Me._entityID)
                _items.Add("EntityTypeID", Me._entityTypeID)
                _items.Add("OwnerEntityID", Me._ownerEntityID)
                _items.Add("FiscalYear", Me._fiscalYear)
                _items.Add("StartDate", Me._startDate)
                _items.Add("EndDate", Me._endDate)
                _items.Add("PeriodNo", Me._periodNo)
                _items.Add("StockTakeStatus", Me._stockTakeStatus)
                _items.Add("VarianceStatus", Me._varianceStatus)
                _items.Add("CategorySalesStatus", Me._categorySalesStatus)
                _items.Add("SalesSummaryStatus", Me._salesSummaryStatus)
                _items.Add("InvoiceStatus", Me._invoiceStatus)
                _items.Add("SubmitStatus", Me._submitStatus)
            End If

            Return _items
        End Get
    End Property


    ''' <summary>
    ''' Shared by all callers of Empty and created lazily on first access.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As TransactionStatus
    ''' <summary>
    ''' Empty instance of TransactionStatus.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As TransactionStatus
        Get
            If (_empty Is Nothing) Then
                ' Going through the setters clears _items on each assignment, which costs nothing
                ' here because no dictionary has been built yet.
                Dim emptyInstance As New TransactionStatus()
                With emptyInstance
                    .TransactionStatusID = Long.MinValue
                    .EntityID = Long.MinValue
                    .EntityTypeID = Long.MinValue
                    .OwnerEntityID = Long.MinValue
                    .FiscalYear = String.Empty
                    .StartDate = MxConstants.DATETIME_NULL
                    .EndDate = MxConstants.DATETIME_NULL
                    .PeriodNo = Int32.MinValue
                    .StockTakeStatus = Int32.MinValue
                    .VarianceStatus = Int32.MinValue
                    .CategorySalesStatus = Int32.MinValue
                    .SalesSummaryStatus = Int32.MinValue
                    .InvoiceStatus = Int32.MinValue
                    .SubmitStatus = Int32.MinValue
                End With
                ' Every caller gets this same object, so setting a property on the value returned
                ' by Empty changes it for all later users of Empty.
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

#Region " BuisenesObjects Variables "
    ''' <summary>
    ''' Returns a new collection on every call; CreateReader calls this each time it builds a
    ''' reader, so nothing is cached.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim infoCollection As New RENVATEC.Utilities.PropertyInfoCollection
        Dim type As Type = GetType(TransactionStatus)

        ' GetProperty looks properties up by name string and returns Nothing for a name that no
        ' longer exists, so renaming a property requires updating this list to keep the collection
        ' complete.
        infoCollection.Add(type.GetProperty("TransactionStatusID"))
        infoCollection.Add(type.GetProperty("EntityID"))
        infoCollection.Add(type.GetProperty("EntityTypeID"))
        infoCollection.Add(type.GetProperty("OwnerEntityID"))
        infoCollection.Add(type.GetProperty("FiscalYear"))
        infoCollection.Add(type.GetProperty("StartDate"))
        infoCollection.Add(type.GetProperty("EndDate"))
        infoCollection.Add(type.GetProperty("PeriodNo"))
        infoCollection.Add(type.GetProperty("StockTakeStatus"))
        infoCollection.Add(type.GetProperty("VarianceStatus"))
        infoCollection.Add(type.GetProperty("CategorySalesStatus"))
        infoCollection.Add(type.GetProperty("SalesSummaryStatus"))
        infoCollection.Add(type.GetProperty("InvoiceStatus"))
        infoCollection.Add(type.GetProperty("SubmitStatus"))

        Return infoCollection
    End Function
#End Region
End Class


<Serializable()>
Public Class TransactionStatusList
    Inherits System.Collections.Generic.List(Of TransactionStatus)

    Public Sub New()
        ' Empty 
    End Sub

    ''' <summary>
    ''' Consumes the reader from its current position to the end, adding one TransactionStatus per
    ''' row; a reader with no rows leaves the list empty.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Do While (reader.Read())
            ' False stops each item from closing the reader, which would otherwise end the loop
            ' after the first row.
            Me.Add(New TransactionStatus(reader, False))
        Loop
        ' The reader is closed once after all rows are read; the IsClosed check skips closing a
        ' reader that is already closed.
        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub

    Public Function ToBusinessObjectList() As Generic.List(Of MxBusinessObject)
        ' ToArray copies the items, so adding or removing entries in the returned list leaves this
        ' list unchanged, although both lists hold the same TransactionStatus instances.
        Return New Generic.List(Of MxBusinessObject)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionStatus)

        ' The reader is given this list together with the property set from PropertyInformation,
        ' so the properties it describes follow the order listed there.
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionStatus)(Me, TransactionStatus.PropertyInformation)

    End Function

End Class
