' Holds one row of a customer sales report: a customer, a payment with its overpayment and credit
' used, and an invoice with its sale, collected, uncollectable and balance-due amounts.
' CustomerSalesReport is filled from explicit values, from the current row of an IDataReader, or
' from a dictionary. Each property setter raises a change notification and drops the cached Items
' dictionary, so the next read rebuilds it. CustomerSalesReportList reads a whole result set row
' by row into entities and can wrap itself in a reader whose columns come from
' ReaderPropertyInformation. Absent amounts and dates are held as sentinels: Decimal.MinValue and
' MxConstants.DATETIME_NULL.
Option Strict On

Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Data
Imports System.Reflection
Imports Brinofen.Common.Data.DataHelper
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

Namespace Reporting
''' <summary>
''' Twelve fields back twelve overridable properties. Items, PropertyInformation, Empty and both
''' loading constructors each key on the same property-name strings. Adding or renaming a field
''' means updating every one of those lists, and the reader column names, together.
''' </summary>
<Serializable()> _
Public Class CustomerSalesReport
    Inherits EntityBase

    ''' <summary>
    ''' Only the constructors write these fields directly. After Items has been read, a direct field
    ''' write leaves the cached dictionary stale, because only the setters reset _items.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _paymentDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _amount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _overPaymentAmount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _creditUsed As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _saleDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _invoiceNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _saleAmount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _collectedDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _collectedAmount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _uncollectable As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _balanceDue As Decimal

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Stores each argument as given, with no checks. Nothing strings and zero amounts stay as they
    ''' are; they do not become the sentinels the other constructors use.
    ''' </summary>
    Public Sub New(ByVal customerName As String, ByVal paymentDate As DateTime, ByVal amount As Decimal, ByVal overPaymentAmount As Decimal, ByVal creditUsed As Decimal, ByVal saleDate As DateTime, ByVal invoiceNumber As String, ByVal saleAmount As Decimal, ByVal collectedDate As DateTime, ByVal collectedAmount As Decimal, ByVal uncollectable As Decimal, ByVal balanceDue As Decimal)

        _customerName = customerName
        _paymentDate = paymentDate
        _amount = amount
        _overPaymentAmount = overPaymentAmount
        _creditUsed = creditUsed
        _saleDate = saleDate
        _invoiceNumber = invoiceNumber
        _saleAmount = saleAmount
        _collectedDate = collectedDate
        _collectedAmount = collectedAmount
        _uncollectable = uncollectable
        _balanceDue = balanceDue


    End Sub

    ''' <summary>
    ''' Reads the current row and then closes the reader. Use the two-argument form with False when
    ''' more rows follow.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub


    ''' <summary>
    ''' Reads the row the reader is already on. It never calls Read, so the caller must have
    ''' advanced the reader first. Each column is looked up by name with a fallback argument:
    ''' Nothing for strings, MxConstants.DATETIME_NULL for dates, and Decimal.MinValue for amounts.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _customerName = reader.TryGetValueFromReader("CustomerName", CType(Nothing, String))
        _paymentDate = reader.TryGetValueFromReader("PaymentDate", MxConstants.DATETIME_NULL)
        _amount = reader.TryGetValueFromReader("Amount", Decimal.MinValue)
        _overPaymentAmount = reader.TryGetValueFromReader("OverPaymentAmount", Decimal.MinValue)
        _creditUsed = reader.TryGetValueFromReader("CreditUsed", Decimal.MinValue)
        _saleDate = reader.TryGetValueFromReader("SaleDate", MxConstants.DATETIME_NULL)
        _invoiceNumber = reader.TryGetValueFromReader("InvoiceNumber", CType(Nothing, String))
        _saleAmount = reader.TryGetValueFromReader("SaleAmount", Decimal.MinValue)
        _collectedDate = reader.TryGetValueFromReader("CollectedDate", MxConstants.DATETIME_NULL)
        _collectedAmount = reader.TryGetValueFromReader("CollectedAmount", Decimal.MinValue)
        _uncollectable = reader.TryGetValueFromReader("Uncollectable", Decimal.MinValue)
        _balanceDue = reader.TryGetValueFromReader("BalanceDue", Decimal.MinValue)
        ' Closing here ends the result set, so pass False whenever the caller keeps reading the
        ' same reader, as CustomerSalesReportList does.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the reader path, string entries default to String.Empty here, matching the values
    ''' Empty assigns. Dates and amounts use the same sentinels as the reader path.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _customerName = dictionary.TryGetValueFromDictionary("CustomerName", String.Empty)
        _paymentDate = dictionary.TryGetValueFromDictionary("PaymentDate", MxConstants.DATETIME_NULL)
        _amount = dictionary.TryGetValueFromDictionary("Amount", Decimal.MinValue)
        _overPaymentAmount = dictionary.TryGetValueFromDictionary("OverPaymentAmount", Decimal.MinValue)
        _creditUsed = dictionary.TryGetValueFromDictionary("CreditUsed", Decimal.MinValue)
        _saleDate = dictionary.TryGetValueFromDictionary("SaleDate", MxConstants.DATETIME_NULL)
        _invoiceNumber = dictionary.TryGetValueFromDictionary("InvoiceNumber", String.Empty)
        _saleAmount = dictionary.TryGetValueFromDictionary("SaleAmount", Decimal.MinValue)
        _collectedDate = dictionary.TryGetValueFromDictionary("CollectedDate", MxConstants.DATETIME_NULL)
        _collectedAmount = dictionary.TryGetValueFromDictionary("CollectedAmount", Decimal.MinValue)
        _uncollectable = dictionary.TryGetValueFromDictionary("Uncollectable", Decimal.MinValue)
        _balanceDue = dictionary.TryGetValueFromDictionary("BalanceDue", Decimal.MinValue)
    End Sub

    Public Overridable Property CustomerName() As String
        Get
            Return _customerName
        End Get
        Set(ByVal value As String)
            ' AndAlso binds tighter than OrElse, so the test reads (old Nothing and new set) or
            ' (new set and not equal) or (new Nothing and old set). When the old name is Nothing
            ' and the new one is not, the first clause wins and Equals is never called on Nothing.
            ' Nothing replaced by Nothing gives False, so no event is raised.
            If _customerName Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _customerName.Equals(value) OrElse value Is Nothing AndAlso _customerName IsNot Nothing) Then
                _customerName = value
                _items = Nothing
                OnPropertyChanged("CustomerName")
            End If
        End Set
    End Property

    Public Overridable Property PaymentDate() As DateTime
        Get
            Return _paymentDate
        End Get
        Set(ByVal value As DateTime)
            ' DateTime is a value type, so CObj boxes it and the Is Nothing checks are never true.
            ' The test reduces to Not _paymentDate.Equals(value), so setting the same date twice
            ' raises no event and keeps the cached Items.
            If CObj(_paymentDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _paymentDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_paymentDate) IsNot Nothing) Then
                _paymentDate = value
                _items = Nothing
                OnPropertyChanged("PaymentDate")
            End If
        End Set
    End Property

    Public Overridable Property Amount() As Decimal
        Get
            Return _amount
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value. Setting 1.00 over a stored 1.0 therefore
            ' counts as no change: no event is raised, and the field keeps the 1.0 scale.
            If CObj(_amount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _amount.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_amount) IsNot Nothing) Then
                _amount = value
                _items = Nothing
                OnPropertyChanged("Amount")
            End If
        End Set
    End Property

    Public Overridable Property OverPaymentAmount() As Decimal
        Get
            Return _overPaymentAmount
        End Get
        Set(ByVal value As Decimal)
            If CObj(_overPaymentAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _overPaymentAmount.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_overPaymentAmount) IsNot Nothing) Then
                _overPaymentAmount = value
                _items = Nothing
                OnPropertyChanged("OverPaymentAmount")
            End If
        End Set
    End Property

    Public Overridable Property CreditUsed() As Decimal
        Get
            Return _creditUsed
        End Get
        Set(ByVal value As Decimal)
            If CObj(_creditUsed) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _creditUsed.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_creditUsed) IsNot Nothing) Then
                _creditUsed = value
                _items = Nothing
                OnPropertyChanged("CreditUsed")
            End If
        End Set
    End Property

    Public Overridable Property SaleDate() As DateTime
        Get
            Return _saleDate
        End Get
        Set(ByVal value As DateTime)
            If CObj(_saleDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _saleDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_saleDate) IsNot Nothing) Then
                _saleDate = value
                _items = Nothing
                OnPropertyChanged("SaleDate")
            End If
        End Set
    End Property

    Public Overridable Property InvoiceNumber() As String
        Get
            Return _invoiceNumber
        End Get
        Set(ByVal value As String)
            ' Uses the same null-aware test as CustomerName. Replacing Nothing with String.Empty
            ' counts as a change, so building Empty raises InvoiceNumber.
            If _invoiceNumber Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _invoiceNumber.Equals(value) OrElse value Is Nothing AndAlso _invoiceNumber IsNot Nothing) Then
                _invoiceNumber = value
                _items = Nothing
                OnPropertyChanged("InvoiceNumber")
            End If
        End Set
    End Property

    Public Overridable Property SaleAmount() As Decimal
        Get
            Return _saleAmount
        End Get
        Set(ByVal value As Decimal)
            If CObj(_saleAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _saleAmount.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_saleAmount) IsNot Nothing) Then
                _saleAmount = value
                _items = Nothing
                OnPropertyChanged("SaleAmount")
            End If
        End Set
    End Property

    Public Overridable Property CollectedDate() As DateTime
        Get
            Return _collectedDate
        End Get
        Set(ByVal value As DateTime)
            If CObj(_collectedDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _collectedDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_collectedDate) IsNot Nothing) Then
                _collectedDate = value
                _items = Nothing
                OnPropertyChanged("CollectedDate")
            End If
        End Set
    End Property

    Public Overridable Property CollectedAmount() As Decimal
        Get
            Return _collectedAmount
        End Get
        Set(ByVal value As Decimal)
            If CObj(_collectedAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _collectedAmount.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_collectedAmount) IsNot Nothing) Then
                _collectedAmount = value
                _items = Nothing
                OnPropertyChanged("CollectedAmount")
            End If
        End Set
    End Property

    Public Overridable Property Uncollectable() As Decimal
        Get
            Return _uncollectable
        End Get
        Set(ByVal value As Decimal)
            If CObj(_uncollectable) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _uncollectable.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_uncollectable) IsNot Nothing) Then
                _uncollectable = value
                _items = Nothing
                OnPropertyChanged("Uncollectable")
            End If
        End Set
    End Property

    Public Overridable Property BalanceDue() As Decimal
        Get
            Return _balanceDue
        End Get
        Set(ByVal value As Decimal)
            If CObj(_balanceDue) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _balanceDue.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_balanceDue) IsNot Nothing) Then
                _balanceDue = value
                _items = Nothing
                OnPropertyChanged("BalanceDue")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Cached snapshot of the fields. Items builds it on demand, and every setter sets it back to
    ''' Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Builds the dictionary once and then reuses it, with keys matching the property
            ' names. The same instance is returned each time. Entries a caller edits persist until
            ' a setter clears the cache, and they never flow back into the fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("CustomerName", _customerName)
                _items.Add("PaymentDate", _paymentDate)
                _items.Add("Amount", _amount)
                _items.Add("OverPaymentAmount", _overPaymentAmount)
                _items.Add("CreditUsed", _creditUsed)
                _items.Add("SaleDate", _saleDate)
                _items.Add("InvoiceNumber", _invoiceNumber)
                _items.Add("SaleAmount", _saleAmount)
                _items.Add("CollectedDate", _collectedDate)
                _items.Add("CollectedAmount", _collectedAmount)
                _items.Add("Uncollectable", _uncollectable)
                _items.Add("BalanceDue", _balanceDue)
            End If
            Return _items
        End Get
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As CustomerSalesReport
    ''' <summary>
    ''' Lazily creates one shared instance with every property set to its sentinel. It is stored in
    ''' _empty only after all twelve setters have run. Because every caller gets the same object, a
    ''' property set on it is seen by all later callers.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As CustomerSalesReport
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New CustomerSalesReport
                With emptyInstance
                    ' Goes through the setters, so each one raises its change event. For example,
                    ' Amount moves from the default 0 to Decimal.MinValue; Equals returns False,
                    ' so the setter fires.
                    .CustomerName = String.Empty
                    .PaymentDate = MxConstants.DATETIME_NULL
                    .Amount = Decimal.MinValue
                    .OverPaymentAmount = Decimal.MinValue
                    .CreditUsed = Decimal.MinValue
                    .SaleDate = MxConstants.DATETIME_NULL
                    .InvoiceNumber = String.Empty
                    .SaleAmount = Decimal.MinValue
                    .CollectedDate = MxConstants.DATETIME_NULL
                    .CollectedAmount = Decimal.MinValue
                    .Uncollectable = Decimal.MinValue
                    .BalanceDue = Decimal.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#Region "IPropertyInformation Members"

    ''' <summary>
    ''' Builds a fresh PropertyInfoCollection on each call, in declaration order. Type.GetProperty
    ''' returns Nothing for a name that matches no public property, so these strings must stay in
    ''' step with the property names.
    ''' </summary>
    Public Overloads Shared Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection
        With GetType(CustomerSalesReport)
            properties.Add(.GetProperty("CustomerName"))
            properties.Add(.GetProperty("PaymentDate"))
            properties.Add(.GetProperty("Amount"))
            properties.Add(.GetProperty("OverPaymentAmount"))
            properties.Add(.GetProperty("CreditUsed"))
            properties.Add(.GetProperty("SaleDate"))
            properties.Add(.GetProperty("InvoiceNumber"))
            properties.Add(.GetProperty("SaleAmount"))
            properties.Add(.GetProperty("CollectedDate"))
            properties.Add(.GetProperty("CollectedAmount"))
            properties.Add(.GetProperty("Uncollectable"))
            properties.Add(.GetProperty("BalanceDue"))
        End With
        Return properties
    End Function

#End Region

    ''' <summary>
    ''' Returns the same list as PropertyInformation, so CreateReader exposes all twelve properties
    ''' in that order.
    ''' </summary>
    Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()

    End Function


End Class

''' <summary>
''' List of report rows that can be loaded from a reader and handed back out through CreateReader.
''' </summary>
<Serializable()> _
Public Class CustomerSalesReportList
    Inherits List(Of CustomerSalesReport)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of CustomerSalesReport))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)

    End Sub

    ''' <summary>
    ''' Calls Read until it returns False, building one entity per row. It passes False so the
    ''' entity does not close the shared reader mid-loop. An empty result set gives an empty list.
    ''' The Finally block closes the reader when asked, even if a row constructor throws, and skips
    ''' Close when the reader is already closed.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                MyBase.Add(New CustomerSalesReport(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies into a new List(Of EntityBase). The elements are the same entity objects, so changes
    ''' to them show through both lists.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Wraps this list in an MxBusinessObjectDataReader over the properties from
    ''' ReaderPropertyInformation.
    ''' </summary>
    Public Overloads Function CreateReader() As MxBusinessObjectDataReader(Of CustomerSalesReport)
        Return New MxBusinessObjectDataReader(Of CustomerSalesReport)(Me, CustomerSalesReport.ReaderPropertyInformation())
    End Function

End Class
End Namespace
