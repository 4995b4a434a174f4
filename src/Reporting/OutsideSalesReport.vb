' Models one outside sale (customer, amount, date, invoice number, tax-exempt flag, tender type
' and POS transaction) as an EntityBase, and collects such sales in OutsideSalesReportList. An
' entity is loaded from a reader's current row, a dictionary or plain arguments. Its setters store
' only changed values, clear the cached Items dictionary and raise OnPropertyChanged. The list
' calls Read on the reader, builds each entity with closeAfterRead False and closes the reader in
' Finally when asked. Empty gives one shared default instance. PropertyInformation supplies the
' property set that CreateReader hands to the list's reader.
Imports System.Reflection
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Reporting
    
    ' Root Type: OutsideSalesReport
    <Serializable()> _
    Public Class OutsideSalesReport
        Inherits EntityBase
        
        ''' <summary>
        ''' Leaves SaleAmount and POSTransactionID at 0, strings at Nothing and TaxExempt False.
        ''' Empty differs from this state, with Decimal.MinValue, Long.MinValue and String.Empty.
        ''' </summary>
        Public Sub New()
        End Sub
        
        ''' <summary>
        ''' Arguments are stored straight into the fields, so no change check runs and no event
        ''' fires.
        ''' </summary>
        Public Sub New( _
                    ByVal customerName As String, _
                    ByVal saleAmount As Decimal, _
                    ByVal saleDate As Date, _
                    ByVal invoiceNumber As String, _
                    ByVal taxExempt As Boolean, _
                    ByVal tenderType As String, _
                    ByVal pOSTransactionID As Long)
            
            _customerName = customerName
            _saleAmount = saleAmount
            _saleDate = saleDate
            _invoiceNumber = invoiceNumber
            _taxExempt = taxExempt
            _tenderType = tenderType
            _pOSTransactionID = pOSTransactionID
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub
        
        ''' <summary>
        ''' Reads only the row the reader is on, so the caller must have called Read. Missing
        ''' strings get Nothing here, but String.Empty in the dictionary constructor. The
        ''' one-argument overload closes the reader after this row, so row loops must pass False, as
        ''' OutsideSalesReportList does.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            _customerName = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerName", Nothing)
            _saleAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "SaleAmount", Decimal.MinValue)
            _saleDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "SaleDate", MxConstants.DATETIME_NULL)
            _invoiceNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "InvoiceNumber", Nothing)
            _taxExempt = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "TaxExempt", False)
            _tenderType = DataHelper.TryGetValueFromReader(Of String)(reader, "TenderType", Nothing)
            _pOSTransactionID = DataHelper.TryGetValueFromReader(Of Long)(reader, "POSTransactionID", Long.MinValue)
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub
        
        ''' <summary>
        ''' The values passed as the third argument here match Empty's values one for one.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _customerName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CustomerName", String.Empty)
            _saleAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SaleAmount", Decimal.MinValue)
            _saleDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "SaleDate", MxConstants.DATETIME_NULL)
            _invoiceNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InvoiceNumber", String.Empty)
            _taxExempt = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "TaxExempt", False)
            _tenderType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TenderType", String.Empty)
            _pOSTransactionID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "POSTransactionID", Long.MinValue)
        End Sub

#Region " Enumerables "
        
#End Region
        
#Region " Properties "
        
        Public Overridable Property CustomerName() As String
            Get
                Return _customerName
            End Get
            Set(ByVal value As String)
                ' String.Equals is ordinal and case-sensitive, so "ACME" replacing "Acme" raises a
                ' change. The clause order avoids calling Equals on a Nothing field.
                If _customerName Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _customerName.Equals(value)) OrElse (value Is Nothing AndAlso Not _customerName Is Nothing) Then
                    _customerName = value
                    ' The cache is dropped before PropertyChanged handlers run, so a handler that
                    ' reads Items sees the new value.
                    _items = Nothing
                    OnPropertyChanged("CustomerName")
                End If
            End Set
        End Property
        
        Public Overridable Property SaleAmount() As Decimal
            Get
                Return _saleAmount
            End Get
            Set(ByVal value As Decimal)
                ' Decimal.Equals compares numeric value and ignores scale, so setting 1.00 where
                ' 1.0 is stored counts as no change and raises no event.
                If CObj(_saleAmount) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _saleAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_saleAmount) Is Nothing) Then
                    _saleAmount = value
                    _items = Nothing
                    OnPropertyChanged("SaleAmount")
                End If
            End Set
        End Property
        
        Public Overridable Property SaleDate() As DateTime
            Get
                Return _saleDate
            End Get
            Set(ByVal value As DateTime)
                If CObj(_saleDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _saleDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_saleDate) Is Nothing) Then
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
                If _invoiceNumber Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _invoiceNumber.Equals(value)) OrElse (value Is Nothing AndAlso Not _invoiceNumber Is Nothing) Then
                    _invoiceNumber = value
                    _items = Nothing
                    OnPropertyChanged("InvoiceNumber")
                End If
            End Set
        End Property
        
        Public Overridable Property TaxExempt() As Boolean
            Get
                Return _taxExempt
            End Get
            Set(ByVal value As Boolean)
                ' CObj boxing makes the Nothing tests always False, so only a real flip between
                ' True and False clears the cache and fires.
                If CObj(_taxExempt) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _taxExempt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_taxExempt) Is Nothing) Then
                    _taxExempt = value
                    _items = Nothing
                    OnPropertyChanged("TaxExempt")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' POSTransactionID is declared before TenderType, but Items and PropertyInformation list
        ''' TenderType first. Their order comes from those lists, not from the declaration order.
        ''' </summary>
        Public Overridable Property POSTransactionID() As Long
            Get
                Return _pOSTransactionID
            End Get
            Set(ByVal value As Long)
                If CObj(_pOSTransactionID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _pOSTransactionID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pOSTransactionID) Is Nothing) Then
                    _pOSTransactionID = value
                    _items = Nothing
                    OnPropertyChanged("POSTransactionID")
                End If
            End Set
        End Property
        
        Public Overridable Property TenderType() As String
            Get
                Return _tenderType
            End Get
            Set(ByVal value As String)
                If _tenderType Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _tenderType.Equals(value)) OrElse (value Is Nothing AndAlso Not _tenderType Is Nothing) Then
                    _tenderType = value
                    _items = Nothing
                    OnPropertyChanged("TenderType")
                End If
            End Set
        End Property
        
#End Region
        
#Region " Individual Property Variables "
        
        ''' <summary>
        ''' These initial values set the parameterless constructor's state.
        ''' </summary>
        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1704:IdentifiersShouldBeSpelledCorrectly", MessageId:="Sale")> _
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1805:DoNotInitializeUnnecessarily")> Private _customerName As String = Nothing
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1805:DoNotInitializeUnnecessarily")> Private _saleAmount As Decimal
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1805:DoNotInitializeUnnecessarily")> Private _saleDate As Date
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1805:DoNotInitializeUnnecessarily")> Private _invoiceNumber As String = Nothing
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1805:DoNotInitializeUnnecessarily")> Private _taxExempt As Boolean = False
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1805:DoNotInitializeUnnecessarily")> Private _tenderType As String = Nothing
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1805:DoNotInitializeUnnecessarily")> Private _pOSTransactionID As Long
        
#End Region
        
#Region " Items Collection "
        
        ''' <summary>
        ''' Nothing means the cache must be rebuilt on the next read of Items. Each setter that
        ''' stores a new value resets it.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Builds one entry per property from the current fields, keyed by property name.
                ' Entries hold boxed copies, so editing the dictionary does not change the entity.
                ' A dictionary fetched before a setter ran keeps the old values.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("CustomerName", _customerName)
                    _items.Add("SaleAmount", _saleAmount)
                    _items.Add("SaleDate", _saleDate)
                    _items.Add("InvoiceNumber", _invoiceNumber)
                    _items.Add("TaxExempt", _taxExempt)
                    _items.Add("TenderType", _tenderType)
                    _items.Add("POSTransactionID", _pOSTransactionID)
                End If
                Return _items
            End Get
        End Property
        
#End Region
        
#Region " EntityBase Properties "
        
        ''' <summary>
        ''' Created on first read and shared afterwards. Its values equal the fallbacks used by the
        ''' dictionary constructor, but not those of the reader constructor, which leaves strings
        ''' Nothing.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As OutsideSalesReport
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New OutsideSalesReport
                    With emptyInstance
                        .CustomerName = String.Empty
                        .SaleAmount = Decimal.MinValue
                        .SaleDate = MxConstants.DATETIME_NULL
                        .InvoiceNumber = String.Empty
                        .TaxExempt = False
                        .TenderType = String.Empty
                        .POSTransactionID = Long.MinValue
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
        
        ''' <summary>
        ''' One instance for every caller of Empty, so changes through any reference are visible to
        ''' all of them.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As OutsideSalesReport
        
#End Region
        
#Region " Property Information "
        
        ''' <summary>
        ''' A new collection is built each call. A property renamed without changing its string here
        ''' makes GetProperty add Nothing.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim returnValue As New PropertyInfoCollection
            With GetType(OutsideSalesReport)
                returnValue.Add(.GetProperty("CustomerName"))
                returnValue.Add(.GetProperty("SaleAmount"))
                returnValue.Add(.GetProperty("SaleDate"))
                returnValue.Add(.GetProperty("InvoiceNumber"))
                returnValue.Add(.GetProperty("TaxExempt"))
                returnValue.Add(.GetProperty("TenderType"))
                returnValue.Add(.GetProperty("POSTransactionID"))
            End With
            Return returnValue
        End Function
        
        ''' <summary>
        ''' Gives the same seven properties, in the same order, as PropertyInformation.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function
        
#End Region
        
    End Class
    
    ' Root Type: OutsideSalesReport
    <Serializable()> _
    Public Class OutsideSalesReportList
        Inherits List(Of OutsideSalesReport)
        
#Region " Constructors "
        
        Public Sub New()
            MyBase.New()
        End Sub
        
        Public Sub New(ByVal collection As IEnumerable(Of OutsideSalesReport))
            MyBase.New(collection)
        End Sub
        
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub
        
        ''' <summary>
        ''' The Finally block checks IsClosed before closing, so a reader closed elsewhere is not
        ''' closed again. When an entity constructor throws partway through, the reader is still
        ''' closed when closeAfterRead is True.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                Do While reader.Read
                    Me.Add(New OutsideSalesReport(reader, False))
                Loop
            Finally
                If Not reader.IsClosed AndAlso closeAfterRead Then
                    reader.Close()
                End If
            End Try
        End Sub

#End Region
        
#Region " Methods "

        ''' <summary>
        ''' The new list is separate, so adding or removing items in it leaves this list as it is.
        ''' It holds the same OutsideSalesReport objects, so property changes made through either
        ''' list show in both.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(Me.ToArray)
        End Function

        ''' <summary>
        ''' Hands the reader this list together with the property set from
        ''' ReaderPropertyInformation.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of OutsideSalesReport)
            Return New MxBusinessObjectDataReader(Of OutsideSalesReport)(Me, OutsideSalesReport.ReaderPropertyInformation)
        End Function
		
#End Region
        
    End Class
    
End Namespace
