' Holds one transaction record as a change-tracking entity with twenty-five stored values, plus a
' formatted date for display. An instance is filled from a data reader already positioned on a
' row, from a dictionary, from an explicit argument list or from another instance. It can also be
' taken as the shared Empty sentinel, whose numeric and date fields hold minimum values. Every
' property setter compares the old and new value, stores the new one, drops the cached Items
' dictionary and raises OnPropertyChanged, so Items is rebuilt from the fields on its next read.
' PropertyInformation lists the same twenty-five properties by reflection, in the order used
' throughout the class.
Imports System.Data.SqlClient
Imports System.Xml.XPath
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data.DataHelper



#Region "Enums"
#End Region

#Region "CustomerTransaction Class"

''' <summary>
'''Business Logic class for CustomerTransaction.
''' </summary>
<Serializable()> _
Public Class CustomerTransaction
    Inherits Brinofen.Common.Domain.EntityBase
    
#Region "Properties"
    ''' <summary>
    ''' Computed on every read from the TransactionDate getter, so a subclass override of
    ''' TransactionDate changes this text too. It has no backing field, is absent from Items and
    ''' PropertyInformation, and raises no change notification of its own when TransactionDate
    ''' changes.
    ''' </summary>
    Public ReadOnly Property TransactionDateDisplay() As String
        Get
            ' The pattern gives a two-digit day, an abbreviated month name, a four-digit year and
            ' 24-hour hours and minutes. With no format provider the current thread culture
            ' supplies the month abbreviation. A DATETIME_NULL value loaded for a missing date is
            ' formatted like any other date, not shown blank.
            Return Me.TransactionDate.ToString("dd-MMM-yyyy HH:mm")
        End Get
    End Property
    
    
    ''' <summary>
    ''' Hides the backing field from the debugger's variable windows so only the property appears;
    ''' the same attribute is on every backing field in the class.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionSummaryID As Nullable(Of Int64)
    ''' <summary>
    ''' One of only two nullable identifiers. Nothing is its empty state on every path (reader,
    ''' dictionary and Empty), whereas the Int64 identifiers use Int64.MinValue.
    ''' </summary>
    Public Overridable Property TransactionSummaryID() As Nullable(Of Int64)
        Get
            Return _transactionSummaryID ' If a subclass of a class has overridden any property then the subclass must declare that property as overridable. 
        End Get
        Set(ByVal value As Nullable(Of Int64))
            ' Int64.Equals receives the nullable boxed, which is Nothing when the new value has
            ' none and so never equals. As a result, Nothing to a number, a number to a different
            ' number, and a number to Nothing all count as changes, while Nothing to Nothing
            ' passes neither clause. Example: with 42 stored, assigning 42 is ignored; assigning
            ' Nothing stores it and raises the event.
            If (
                ((Not _transactionSummaryID.HasValue) AndAlso value.HasValue) OrElse
                (_transactionSummaryID.HasValue AndAlso (Not _transactionSummaryID.Value.Equals(value)))
                ) Then
                _transactionSummaryID = value
                ' Clearing the cache is what keeps Items in step with the fields; any new setter
                ' must reset it too, or Items keeps returning the old value.
                _items = Nothing
                ' The notification comes after both the field and the cache are updated, and only
                ' when the value actually changed.
                OnPropertyChanged("TransactionSummaryID")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _newLoyaltySchemebalanceID As Int64
    Public Overridable Property NewLoyaltySchemebalanceID() As Int64
        Get
            Return _newLoyaltySchemebalanceID
        End Get
        Set(ByVal value As Int64)
            ' Boxing a non-nullable Int64 never yields Nothing, so only the Equals clause can
            ' pass. The field changes and the event fires exactly when the new number differs, and
            ' assigning the same value again is a no-op. Every value-type setter below follows
            ' this same pattern.
            If ((CObj(_newLoyaltySchemebalanceID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _newLoyaltySchemebalanceID.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_newLoyaltySchemebalanceID) IsNot Nothing)) Then
                _newLoyaltySchemebalanceID = value
                _items = Nothing
                OnPropertyChanged("NewLoyaltySchemebalanceID")

            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesItemCount As Double
    Public Overridable Property SalesItemCount() As Double
        Get
            Return _salesItemCount
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats two NaN values as equal and 0.0 as equal to -0.0, so neither
            ' NaN after NaN nor a sign flip of zero updates the field or raises the event.
            If ((CObj(_salesItemCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _salesItemCount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesItemCount) IsNot Nothing)) Then
                _salesItemCount = value
                _items = Nothing
                OnPropertyChanged("SalesItemCount")

            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _quantity As Double
    Public Overridable Property Quantity() As Double
        Get
            Return _quantity
        End Get
        Set(ByVal value As Double)
            If ((CObj(_quantity) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _quantity.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_quantity) IsNot Nothing)) Then
                _quantity = value
                _items = Nothing
                OnPropertyChanged("Quantity")

            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _monetaryValue As Double
    Public Overridable Property MonetaryValue() As Double
        Get
            Return _monetaryValue
        End Get
        Set(ByVal value As Double)
            If ((CObj(_monetaryValue) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _monetaryValue.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_monetaryValue) IsNot Nothing)) Then
                _monetaryValue = value
                _items = Nothing
                OnPropertyChanged("MonetaryValue")

            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionDate As Date
    Public Overridable Property TransactionDate() As Date
        Get
            Return _transactionDate
        End Get
        Set(ByVal value As Date)
            ' Date.Equals compares ticks only, so assigning the same instant with a different Kind
            ' counts as no change: the stored Kind stays as it was and no event is raised.
            If ((CObj(_transactionDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _transactionDate.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionDate) IsNot Nothing)) Then
                _transactionDate = value
                _items = Nothing
                OnPropertyChanged("TransactionDate")

            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sales_Incl_GST_INCL As Decimal
    Public Overridable Property Sales_Incl_GST_INCL() As Decimal
        Get
            Return _sales_Incl_GST_INCL
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value and ignores scale. Assigning 1.00 over a
            ' stored 1.0 is therefore treated as no change, and the field keeps the old scale.
            If ((CObj(_sales_Incl_GST_INCL) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _sales_Incl_GST_INCL.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_sales_Incl_GST_INCL) IsNot Nothing)) Then
                _sales_Incl_GST_INCL = value
                _items = Nothing
                OnPropertyChanged("Sales_Incl_GST_INCL")

            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sales_Incl_GST_EXCL As Decimal
    Public Overridable Property Sales_Incl_GST_EXCL() As Decimal
        Get
            Return _sales_Incl_GST_EXCL
        End Get
        Set(ByVal value As Decimal)
            If ((CObj(_sales_Incl_GST_EXCL) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _sales_Incl_GST_EXCL.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_sales_Incl_GST_EXCL) IsNot Nothing)) Then
                _sales_Incl_GST_EXCL = value
                _items = Nothing
                OnPropertyChanged("Sales_Incl_GST_EXCL")

            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sales_Excl_GST_INCL As Decimal
    Public Overridable Property Sales_Excl_GST_INCL() As Decimal
        Get
            Return _sales_Excl_GST_INCL
        End Get
        Set(ByVal value As Decimal)
            If ((CObj(_sales_Excl_GST_INCL) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _sales_Excl_GST_INCL.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_sales_Excl_GST_INCL) IsNot Nothing)) Then
                _sales_Excl_GST_INCL = value
                _items = Nothing
                OnPropertyChanged("Sales_Excl_GST_INCL")

            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sales_Excl_GST_EXCL As Decimal
    Public Overridable Property Sales_Excl_GST_EXCL() As Decimal
        Get
            Return _sales_Excl_GST_EXCL
        End Get
        Set(ByVal value As Decimal)
            If ((CObj(_sales_Excl_GST_EXCL) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _sales_Excl_GST_EXCL.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_sales_Excl_GST_EXCL) IsNot Nothing)) Then
                _sales_Excl_GST_EXCL = value
                _items = Nothing
                OnPropertyChanged("Sales_Excl_GST_EXCL")

            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entity As String
    Public Overridable Property Entity() As String
        Get
            Return _entity
        End Get
        Set(ByVal value As String)
            ' The first clause catches the move from Nothing to text before Equals is reached.
            ' Together with the OrElse short-circuit, this means Equals is only ever called on a
            ' field that holds a string. The comparison is ordinal and case-sensitive, so changing
            ' "abc" to "ABC" counts as a change.
            If ((_entity Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso (Not _entity.Equals(value))) OrElse (value Is Nothing AndAlso _entity IsNot Nothing)) Then
                _entity = value
                _items = Nothing
                OnPropertyChanged("Entity")

            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _schemeName As String
    Public Overridable Property SchemeName() As String
        Get
            Return _schemeName
        End Get
        Set(ByVal value As String)
            ' Nothing and String.Empty are different values here. This matters because the reader
            ' constructor leaves text as Nothing by default, while the dictionary constructor and
            ' Empty use String.Empty.
            If ((_schemeName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso (Not _schemeName.Equals(value))) OrElse (value Is Nothing AndAlso _schemeName IsNot Nothing)) Then
                _schemeName = value
                _items = Nothing
                OnPropertyChanged("SchemeName")

            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _rewardsCustomerPointsID As Int64
    Public Overridable Property RewardsCustomerPointsID() As Int64
        Get
            Return _rewardsCustomerPointsID
        End Get
        Set(ByVal value As Int64)
            If ((CObj(_rewardsCustomerPointsID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _rewardsCustomerPointsID.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_rewardsCustomerPointsID) IsNot Nothing)) Then
                _rewardsCustomerPointsID = value
                _items = Nothing
                OnPropertyChanged("RewardsCustomerPointsID")

            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _discount As Decimal
    Public Overridable Property Discount() As Decimal
        Get
            Return _discount
        End Get
        Set(ByVal value As Decimal)
            If ((CObj(_discount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _discount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_discount) IsNot Nothing)) Then
                _discount = value
                _items = Nothing
                OnPropertyChanged("Discount")

            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reason As String
    Public Overridable Property Reason() As String
        Get
            Return _reason
        End Get
        Set(ByVal value As String)
            If ((_reason Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso (Not _reason.Equals(value))) OrElse (value Is Nothing AndAlso _reason IsNot Nothing)) Then
                _reason = value
                _items = Nothing
                OnPropertyChanged("Reason")

            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _clerkIDName As String
    Public Overridable Property ClerkIDName() As String
        Get
            Return _clerkIDName
        End Get
        Set(ByVal value As String)
            If ((_clerkIDName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso (Not _clerkIDName.Equals(value))) OrElse (value Is Nothing AndAlso _clerkIDName IsNot Nothing)) Then
                _clerkIDName = value
                _items = Nothing
                OnPropertyChanged("ClerkIDName")

            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _externalTransactionSummaryID As Nullable(Of Int64)
    Public Overridable Property ExternalTransactionSummaryID() As Nullable(Of Int64)
        Get
            Return _externalTransactionSummaryID ' If a subclass of a class has overridden any property then the subclass must declare that property as overridable. 
        End Get
        Set(ByVal value As Nullable(Of Int64))
            ' Uses the same nullable test as TransactionSummaryID; the reader, dictionary and
            ' Empty paths all set it to Nothing rather than a minimum value.
            If (
                ((Not _externalTransactionSummaryID.HasValue) AndAlso value.HasValue) OrElse
                (_externalTransactionSummaryID.HasValue AndAlso (Not _externalTransactionSummaryID.Value.Equals(value)))
                ) Then
                _externalTransactionSummaryID = value
                _items = Nothing
                OnPropertyChanged("ExternalTransactionSummaryID")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _receiptNumber As String
    Public Overridable Property ReceiptNumber() As String
        Get
            Return _receiptNumber
        End Get
        Set(ByVal value As String)
            If ((_receiptNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso (Not _receiptNumber.Equals(value))) OrElse (value Is Nothing AndAlso _receiptNumber IsNot Nothing)) Then
                _receiptNumber = value
                _items = Nothing
                OnPropertyChanged("ReceiptNumber")

            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _tax As Decimal
    Public Overridable Property Tax() As Decimal
        Get
            Return _tax
        End Get
        Set(ByVal value As Decimal)
            If ((CObj(_tax) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _tax.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_tax) IsNot Nothing)) Then
                _tax = value
                _items = Nothing
                OnPropertyChanged("Tax")

            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _registerNumber As Int32
    Public Overridable Property RegisterNumber() As Int32
        Get
            Return _registerNumber
        End Get
        Set(ByVal value As Int32)
            ' The only Int32 field, so its empty sentinel is Int32.MinValue; a test for the
            ' sentinel has to use Int32.MinValue, because Int64.MinValue never matches an Int32
            ' value.
            If ((CObj(_registerNumber) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _registerNumber.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_registerNumber) IsNot Nothing)) Then
                _registerNumber = value
                _items = Nothing
                OnPropertyChanged("RegisterNumber")

            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerInformationID As Int64
    Public Overridable Property CustomerInformationID() As Int64
        Get
            Return _customerInformationID
        End Get
        Set(ByVal value As Int64)
            If ((CObj(_customerInformationID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _customerInformationID.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_customerInformationID) IsNot Nothing)) Then
                _customerInformationID = value
                _items = Nothing
                OnPropertyChanged("CustomerInformationID")

            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _currencyCode As String
    Public Overridable Property CurrencyCode() As String
        Get
            Return _currencyCode
        End Get
        Set(ByVal value As String)
            If ((_currencyCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso (Not _currencyCode.Equals(value))) OrElse (value Is Nothing AndAlso _currencyCode IsNot Nothing)) Then
                _currencyCode = value
                _items = Nothing
                OnPropertyChanged("CurrencyCode")

            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _businessDay As Date
    ''' <summary>
    ''' Like TransactionDate, it uses DATETIME_NULL as its empty value in the reader, dictionary and
    ''' Empty paths.
    ''' </summary>
    Public Overridable Property BusinessDay() As Date
        Get
            Return _businessDay
        End Get
        Set(ByVal value As Date)
            If ((CObj(_businessDay) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _businessDay.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_businessDay) IsNot Nothing)) Then
                _businessDay = value
                _items = Nothing
                OnPropertyChanged("BusinessDay")

            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Int64
    Public Overridable Property EntityID() As Int64
        Get
            Return _entityID
        End Get
        Set(ByVal value As Int64)
            If ((CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _entityID.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing)) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")

            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _benefitPointsAdded As Double = 0
    Public Overridable Property BenefitPointsAdded() As Double
        Get
            Return _benefitPointsAdded
        End Get
        Set(ByVal value As Double)
            If ((CObj(_benefitPointsAdded) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _benefitPointsAdded.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_benefitPointsAdded) IsNot Nothing)) Then
                _benefitPointsAdded = value
                _items = Nothing
                OnPropertyChanged("BenefitPointsAdded")

            End If
        End Set
    End Property
#End Region
    
#Region "Constructors"
    
    ''' <summary>
    ''' Creates an empty CustomerTransaction entity.
    ''' </summary>
    Public Sub New()
    End Sub
    
    ''' <summary>
    ''' Creates a fully populated CustomerTransaction entity.
    ''' </summary>
    Public Sub New( _
                ByVal transactionSummaryID As Nullable(Of Int64), _
                ByVal newLoyaltySchemebalanceID As Int64, _
                ByVal salesItemCount As Double, _
                ByVal quantity As Double, _
                ByVal monetaryValue As Double, _
                ByVal transactionDate As Date, _
                ByVal sales_Incl_GST_INCL As Decimal, _
                ByVal sales_Incl_GST_EXCL As Decimal, _
                ByVal sales_Excl_GST_INCL As Decimal, _
                ByVal sales_Excl_GST_EXCL As Decimal, _
                ByVal entity As String, _
                ByVal schemeName As String, _
                ByVal rewardsCustomerPointsID As Int64, _
                ByVal discount As Decimal, _
                ByVal reason As String, _
                ByVal clerkIDName As String, _
                ByVal externalTransactionSummaryID As Nullable(Of Int64), _
                ByVal receiptNumber As String, _
                ByVal tax As Decimal, _
                ByVal registerNumber As Int32, _
                ByVal customerInformationID As Int64, _
                ByVal currencyCode As String, _
                ByVal businessDay As Date, _
                ByVal entityID As Int64, _
                ByVal benefitPointsAdded As Double)
        ' Assigns the fields directly rather than through the setters, so building an instance
        ' raises no OnPropertyChanged and leaves the Items cache unbuilt until first read.
        ' Arguments are stored exactly as given, with no sentinel substitution; a Nothing string
        ' stays Nothing.
        MyBase.New()
        Me._transactionSummaryID = transactionSummaryID
        Me._newLoyaltySchemebalanceID = newLoyaltySchemebalanceID
        Me._salesItemCount = salesItemCount
        Me._quantity = quantity
        Me._monetaryValue = monetaryValue
        Me._transactionDate = transactionDate
        Me._sales_Incl_GST_INCL = sales_Incl_GST_INCL
        Me._sales_Incl_GST_EXCL = sales_Incl_GST_EXCL
        Me._sales_Excl_GST_INCL = sales_Excl_GST_INCL
        Me._sales_Excl_GST_EXCL = sales_Excl_GST_EXCL
        Me._entity = entity
        Me._schemeName = schemeName
        Me._rewardsCustomerPointsID = rewardsCustomerPointsID
        Me._discount = discount
        Me._reason = reason
        Me._clerkIDName = clerkIDName
        Me._externalTransactionSummaryID = externalTransactionSummaryID
        Me._receiptNumber = receiptNumber
        Me._tax = tax
        Me._registerNumber = registerNumber
        Me._customerInformationID = customerInformationID
        Me._currencyCode = currencyCode
        Me._businessDay = businessDay
        Me._entityID = entityID
        Me._benefitPointsAdded = benefitPointsAdded
    End Sub
    
    ''' <summary>
    ''' Creates and Populates a CustomerTransaction entity from the supplied IDataReader.
    ''' </summary>
    ''' <param name="reader">IDataReader</param>
    Public Sub New(ByVal reader As IDataReader)
        ' Passes closeAfterRead as True, so the reader is closed after this single row. To build
        ' several entities from one multi-row reader, use the two-argument overload with False.
        Me.New(reader, True)
    End Sub
    
    ''' <summary>
    ''' Creates and Populates a CustomerTransaction entity from the supplied IDataReader.
    ''' Also closes the reader if closeAfterRead = True
    ''' </summary>
    ''' <param name="reader">IDataReader</param>
    ''' <param name="closeAfterRead">Boolean</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        ' No Read call is made here, so the reader must already be positioned on a row. Each
        ' column is named after its property, and the third argument is the fallback handed to
        ' TryGetValueFromReader. The fallbacks are MinValue for numbers, DATETIME_NULL for dates
        ' and Nothing for nullables and text.
        Me._transactionSummaryID = TryGetValueFromReader(Of Nullable(Of Int64))(reader, "TransactionSummaryID", Nothing)
        Me._newLoyaltySchemebalanceID = TryGetValueFromReader(Of Int64)(reader, "NewLoyaltySchemebalanceID", System.Int64.MinValue)
        Me._salesItemCount = TryGetValueFromReader(Of Double)(reader, "SalesItemCount", System.Double.MinValue)
        Me._quantity = TryGetValueFromReader(Of Double)(reader, "Quantity", System.Double.MinValue)
        Me._monetaryValue = TryGetValueFromReader(Of Double)(reader, "MonetaryValue", System.Double.MinValue)
        Me._transactionDate = TryGetValueFromReader(Of Date)(reader, "TransactionDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        Me._sales_Incl_GST_INCL = TryGetValueFromReader(Of Decimal)(reader, "Sales_Incl_GST_INCL", System.Decimal.MinValue)
        Me._sales_Incl_GST_EXCL = TryGetValueFromReader(Of Decimal)(reader, "Sales_Incl_GST_EXCL", System.Decimal.MinValue)
        Me._sales_Excl_GST_INCL = TryGetValueFromReader(Of Decimal)(reader, "Sales_Excl_GST_INCL", System.Decimal.MinValue)
        Me._sales_Excl_GST_EXCL = TryGetValueFromReader(Of Decimal)(reader, "Sales_Excl_GST_EXCL", System.Decimal.MinValue)
        ' Text falls back to Nothing on this path, whereas the dictionary constructor and Empty
        ' use String.Empty, so the two loading paths can give different text defaults.
        Me._entity = TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
        Me._schemeName = TryGetValueFromReader(Of String)(reader, "SchemeName", Nothing)
        Me._rewardsCustomerPointsID = TryGetValueFromReader(Of Int64)(reader, "RewardsCustomerPointsID", System.Int64.MinValue)
        Me._discount = TryGetValueFromReader(Of Decimal)(reader, "Discount", System.Decimal.MinValue)
        Me._reason = TryGetValueFromReader(Of String)(reader, "Reason", Nothing)
        Me._clerkIDName = TryGetValueFromReader(Of String)(reader, "ClerkIDName", Nothing)
        Me._externalTransactionSummaryID = TryGetValueFromReader(Of Nullable(Of Int64))(reader, "ExternalTransactionSummaryID", Nothing)
        Me._receiptNumber = TryGetValueFromReader(Of String)(reader, "ReceiptNumber", Nothing)
        Me._tax = TryGetValueFromReader(Of Decimal)(reader, "Tax", System.Decimal.MinValue)
        Me._registerNumber = TryGetValueFromReader(Of Int32)(reader, "RegisterNumber", System.Int32.MinValue)
        Me._customerInformationID = TryGetValueFromReader(Of Int64)(reader, "CustomerInformationID", System.Int64.MinValue)
        Me._currencyCode = TryGetValueFromReader(Of String)(reader, "CurrencyCode", Nothing)
        Me._businessDay = TryGetValueFromReader(Of Date)(reader, "BusinessDay", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        Me._entityID = TryGetValueFromReader(Of Int64)(reader, "EntityID", System.Int64.MinValue)
        ' Uses 0 rather than Double.MinValue, matching the field initializer and Empty.
        Me._benefitPointsAdded = TryGetValueFromReader(Of Double)(reader, "BenefitPointsAdded", 0)
        ' The reader is closed only after every column has been read. With closeAfterRead False
        ' the caller keeps ownership of the reader and is responsible for closing it.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub
    
    ''' <summary>
    ''' Populates a CustomerTransaction entity from the supplied IDictionary.
    ''' </summary>
    ''' <param name="dictionary">IDictionary</param>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        ' Uses the same keys, order and numeric fallbacks as the reader constructor. The keys
        ' match the ones Items produces, so passing another instance's Items dictionary yields an
        ' instance with the same values. The dictionary is only read, never kept.
        Me._transactionSummaryID = TryGetValueFromDictionary(Of Nullable(Of Int64))(dictionary, "TransactionSummaryID", Nothing)
        Me._newLoyaltySchemebalanceID = TryGetValueFromDictionary(Of Int64)(dictionary, "NewLoyaltySchemebalanceID", System.Int64.MinValue)
        Me._salesItemCount = TryGetValueFromDictionary(Of Double)(dictionary, "SalesItemCount", System.Double.MinValue)
        Me._quantity = TryGetValueFromDictionary(Of Double)(dictionary, "Quantity", System.Double.MinValue)
        Me._monetaryValue = TryGetValueFromDictionary(Of Double)(dictionary, "MonetaryValue", System.Double.MinValue)
        Me._transactionDate = TryGetValueFromDictionary(Of Date)(dictionary, "TransactionDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        Me._sales_Incl_GST_INCL = TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales_Incl_GST_INCL", System.Decimal.MinValue)
        Me._sales_Incl_GST_EXCL = TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales_Incl_GST_EXCL", System.Decimal.MinValue)
        Me._sales_Excl_GST_INCL = TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales_Excl_GST_INCL", System.Decimal.MinValue)
        Me._sales_Excl_GST_EXCL = TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales_Excl_GST_EXCL", System.Decimal.MinValue)
        ' Text falls back to String.Empty here, unlike the reader constructor, which uses Nothing.
        Me._entity = TryGetValueFromDictionary(Of String)(dictionary, "Entity", System.String.Empty)
        Me._schemeName = TryGetValueFromDictionary(Of String)(dictionary, "SchemeName", System.String.Empty)
        Me._rewardsCustomerPointsID = TryGetValueFromDictionary(Of Int64)(dictionary, "RewardsCustomerPointsID", System.Int64.MinValue)
        Me._discount = TryGetValueFromDictionary(Of Decimal)(dictionary, "Discount", System.Decimal.MinValue)
        Me._reason = TryGetValueFromDictionary(Of String)(dictionary, "Reason", System.String.Empty)
        Me._clerkIDName = TryGetValueFromDictionary(Of String)(dictionary, "ClerkIDName", System.String.Empty)
        Me._externalTransactionSummaryID = TryGetValueFromDictionary(Of Nullable(Of Int64))(dictionary, "ExternalTransactionSummaryID", Nothing)
        Me._receiptNumber = TryGetValueFromDictionary(Of String)(dictionary, "ReceiptNumber", System.String.Empty)
        Me._tax = TryGetValueFromDictionary(Of Decimal)(dictionary, "Tax", System.Decimal.MinValue)
        Me._registerNumber = TryGetValueFromDictionary(Of Int32)(dictionary, "RegisterNumber", System.Int32.MinValue)
        Me._customerInformationID = TryGetValueFromDictionary(Of Int64)(dictionary, "CustomerInformationID", System.Int64.MinValue)
        Me._currencyCode = TryGetValueFromDictionary(Of String)(dictionary, "CurrencyCode", System.String.Empty)
        Me._businessDay = TryGetValueFromDictionary(Of Date)(dictionary, "BusinessDay", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        Me._entityID = TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", System.Int64.MinValue)
        Me._benefitPointsAdded = TryGetValueFromDictionary(Of Double)(dictionary, "BenefitPointsAdded", 0)
    End Sub
    
    ''' <summary>
    ''' Populates a CustomerTransaction entity from the supplied CustomerTransaction entity.
    ''' </summary>
    ''' <param name="source">CustomerTransaction</param>
    Public Sub New(ByVal source As CustomerTransaction)
        ' Copies through the property setters, not the fields, so each value that differs from a
        ' fresh instance's default raises OnPropertyChanged and clears _items. For example, a
        ' source Quantity of 3 raises an event, while a Quantity of 0 or a BenefitPointsAdded of 0
        ' is silent. Because the setters are Overridable, a subclass's overrides run during this
        ' constructor. A Nothing source throws NullReferenceException on the first read.
        MyBase.New()
        Me.TransactionSummaryID = source.TransactionSummaryID
        Me.NewLoyaltySchemebalanceID = source.NewLoyaltySchemebalanceID
        Me.SalesItemCount = source.SalesItemCount
        Me.Quantity = source.Quantity
        Me.MonetaryValue = source.MonetaryValue
        Me.TransactionDate = source.TransactionDate
        Me.Sales_Incl_GST_INCL = source.Sales_Incl_GST_INCL
        Me.Sales_Incl_GST_EXCL = source.Sales_Incl_GST_EXCL
        Me.Sales_Excl_GST_INCL = source.Sales_Excl_GST_INCL
        Me.Sales_Excl_GST_EXCL = source.Sales_Excl_GST_EXCL
        Me.Entity = source.Entity
        Me.SchemeName = source.SchemeName
        Me.RewardsCustomerPointsID = source.RewardsCustomerPointsID
        Me.Discount = source.Discount
        Me.Reason = source.Reason
        Me.ClerkIDName = source.ClerkIDName
        Me.ExternalTransactionSummaryID = source.ExternalTransactionSummaryID
        Me.ReceiptNumber = source.ReceiptNumber
        Me.Tax = source.Tax
        Me.RegisterNumber = source.RegisterNumber
        Me.CustomerInformationID = source.CustomerInformationID
        Me.CurrencyCode = source.CurrencyCode
        Me.BusinessDay = source.BusinessDay
        Me.EntityID = source.EntityID
        Me.BenefitPointsAdded = source.BenefitPointsAdded
    End Sub
#End Region
    
#Region "Base Overides"
    
    ''' <summary>
    ''' Cached snapshot of the field values behind Items; Nothing means it has not been built yet or
    ''' was invalidated by a setter.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)
    
    ''' <summary>
    ''' XmlIgnore keeps this derived dictionary out of XML serialization; it can always be rebuilt
    ''' from the fields.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built lazily on the first read after construction or after a setter cleared it. Each
            ' entry boxes the field's value at that moment, so the snapshot is not updated in
            ' place: the setters discard it instead.
            If (Me._items Is Nothing) Then
                Me._items = New System.Collections.Generic.Dictionary(Of String, Object)
                ' Keys equal the property names, in the same order as PropertyInformation. A
                ' nullable field with no value is stored as Nothing, otherwise as a boxed Int64.
                Me._items.Add("TransactionSummaryID", Me._transactionSummaryID)
                Me._items.Add("NewLoyaltySchemebalanceID", Me._newLoyaltySchemebalanceID)
                Me._items.Add("SalesItemCount", Me._salesItemCount)
                Me._items.Add("Quantity", Me._quantity)
                Me._items.Add("MonetaryValue", Me._monetaryValue)
                Me._items.Add("TransactionDate", Me._transactionDate)
                Me._items.Add("Sales_Incl_GST_INCL", Me._sales_Incl_GST_INCL)
                Me._items.Add("Sales_Incl_GST_EXCL", Me._sales_Incl_GST_EXCL)
                Me._items.Add("Sales_Excl_GST_INCL", Me._sales_Excl_GST_INCL)
                Me._items.Add("Sales_Excl_GST_EXCL", Me._sales_Excl_GST_EXCL)
                Me._items.Add("Entity", Me._entity)
                Me._items.Add("SchemeName", Me._schemeName)
                Me._items.Add("RewardsCustomerPointsID", Me._rewardsCustomerPointsID)
                Me._items.Add("Discount", Me._discount)
                Me._items.Add("Reason", Me._reason)
                Me._items.Add("ClerkIDName", Me._clerkIDName)
                Me._items.Add("ExternalTransactionSummaryID", Me._externalTransactionSummaryID)
                Me._items.Add("ReceiptNumber", Me._receiptNumber)
                Me._items.Add("Tax", Me._tax)
                Me._items.Add("RegisterNumber", Me._registerNumber)
                Me._items.Add("CustomerInformationID", Me._customerInformationID)
                Me._items.Add("CurrencyCode", Me._currencyCode)
                Me._items.Add("BusinessDay", Me._businessDay)
                Me._items.Add("EntityID", Me._entityID)
                Me._items.Add("BenefitPointsAdded", Me._benefitPointsAdded)
            End If
            ' Every read returns the same dictionary instance until a setter clears it. A caller
            ' that edits the returned dictionary therefore changes what later readers see, without
            ' touching the fields.
            Return Me._items
        End Get
    End Property
#End Region 'Base Overides
    
#Region "Empty Entity"
    
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As CustomerTransaction
    ''' <summary>
    ''' Provides a empty entity.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As CustomerTransaction
        Get
            ' Created on first access and then reused, so every call returns the same shared
            ' instance. A change made to it through a setter is seen by every later caller of
            ' Empty.
            If (_empty Is Nothing) Then
                Dim newEmpty As New CustomerTransaction
                With newEmpty
                    ' Values are assigned through the setters, so each one that differs from a
                    ' fresh instance's default raises OnPropertyChanged on newEmpty.
                    ' TransactionSummaryID = Nothing and BenefitPointsAdded = 0 equal those
                    ' defaults and raise nothing. The numeric and date values match the fallbacks
                    ' used by the reader and dictionary constructors; text is String.Empty, as in
                    ' the dictionary constructor.
                    .TransactionSummaryID = Nothing
                    .NewLoyaltySchemebalanceID = System.Int64.MinValue
                    .SalesItemCount = System.Double.MinValue
                    .Quantity = System.Double.MinValue
                    .MonetaryValue = System.Double.MinValue
                    .TransactionDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .Sales_Incl_GST_INCL = System.Decimal.MinValue
                    .Sales_Incl_GST_EXCL = System.Decimal.MinValue
                    .Sales_Excl_GST_INCL = System.Decimal.MinValue
                    .Sales_Excl_GST_EXCL = System.Decimal.MinValue
                    .Entity = System.String.Empty
                    .SchemeName = System.String.Empty
                    .RewardsCustomerPointsID = System.Int64.MinValue
                    .Discount = System.Decimal.MinValue
                    .Reason = System.String.Empty
                    .ClerkIDName = System.String.Empty
                    .ExternalTransactionSummaryID = Nothing
                    .ReceiptNumber = System.String.Empty
                    .Tax = System.Decimal.MinValue
                    .RegisterNumber = System.Int32.MinValue
                    .CustomerInformationID = System.Int64.MinValue
                    .CurrencyCode = System.String.Empty
                    .BusinessDay = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .EntityID = System.Int64.MinValue
                    .BenefitPointsAdded = 0
                End With
                ' Assigned to the shared field only after the With block, so _empty never refers
                ' to a partly filled instance.
                _empty = newEmpty
            End If
            Return _empty
        End Get
    End Property
#End Region
    
#Region "Shared Property Info"
    ''' <summary>
    ''' Builds a new collection on each call, holding one PropertyInfo per stored property
    ''' (twenty-five in all) in declaration order; TransactionDateDisplay and Items are left out.
    ''' Properties are looked up by string name, so renaming one without updating this list makes
    ''' GetProperty return Nothing, and that Nothing is added to the collection.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim Properties As New PropertyInfoCollection
        ' Resolved against this class rather than the runtime type of any instance, so properties
        ' added by a subclass never appear here.
        Dim objectType As Type = GetType(CustomerTransaction)
        Properties.Add(objectType.GetProperty("TransactionSummaryID"))
        Properties.Add(objectType.GetProperty("NewLoyaltySchemebalanceID"))
        Properties.Add(objectType.GetProperty("SalesItemCount"))
        Properties.Add(objectType.GetProperty("Quantity"))
        Properties.Add(objectType.GetProperty("MonetaryValue"))
        Properties.Add(objectType.GetProperty("TransactionDate"))
        Properties.Add(objectType.GetProperty("Sales_Incl_GST_INCL"))
        Properties.Add(objectType.GetProperty("Sales_Incl_GST_EXCL"))
        Properties.Add(objectType.GetProperty("Sales_Excl_GST_INCL"))
        Properties.Add(objectType.GetProperty("Sales_Excl_GST_EXCL"))
        Properties.Add(objectType.GetProperty("Entity"))
        Properties.Add(objectType.GetProperty("SchemeName"))
        Properties.Add(objectType.GetProperty("RewardsCustomerPointsID"))
        Properties.Add(objectType.GetProperty("Discount"))
        Properties.Add(objectType.GetProperty("Reason"))
        Properties.Add(objectType.GetProperty("ClerkIDName"))
        Properties.Add(objectType.GetProperty("ExternalTransactionSummaryID"))
        Properties.Add(objectType.GetProperty("ReceiptNumber"))
        Properties.Add(objectType.GetProperty("Tax"))
        Properties.Add(objectType.GetProperty("RegisterNumber"))
        Properties.Add(objectType.GetProperty("CustomerInformationID"))
        Properties.Add(objectType.GetProperty("CurrencyCode"))
        Properties.Add(objectType.GetProperty("BusinessDay"))
        Properties.Add(objectType.GetProperty("EntityID"))
        Properties.Add(objectType.GetProperty("BenefitPointsAdded"))
        Return Properties
    End Function
    
    ''' <summary>
    ''' Returns the same list as PropertyInformation, since the reader constructor reads exactly one
    ''' column per stored property, using those property names.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region
End Class

#End Region
