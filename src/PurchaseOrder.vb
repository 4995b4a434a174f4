' Holds a flat record of twenty-four order, vendor, invoice and amount fields as an EntityBase
' subclass, filled from explicit values, a DataRow, an IDataReader, an IDictionary or another
' instance. Each of these paths sets all twenty-four fields under the same key names. Values leave
' through the typed properties, the Items name-to-value dictionary and the reflection list from
' PropertyInformation. Per instance, Items is a lazily built cache that any changing setter drops,
' so the next read rebuilds it from the current fields. Across instances, the only shared state is
' the single instance behind Empty.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports System.Xml.Serialization
''' <summary>
''' Each setter raises a change notification only when the value really differs, and first clears
''' the cached Items dictionary. The constructors write the backing fields directly, so building
''' an instance raises no notifications. Adding a field means updating every constructor, the
''' copy constructor, Items, Empty and PropertyInformation together.
''' </summary>
<Serializable()> _
Public Class PurchaseOrder
	Inherits EntityBase

	''' <summary>
	''' Cache behind Items. It starts as Nothing in every constructor because none of them assign
	''' it. It is rebuilt on demand, so it holds a snapshot of the fields as they were at the last
	''' rebuild.
	''' </summary>
	Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#Region " Constructors "
	''' <summary>
	''' Leaves every field at its type default: strings Nothing, numbers 0, IsParent False and both
	''' dates at the default DateTime, which equals DateTime.MinValue. XmlSerializer needs this
	''' public parameterless constructor to create instances. Empty starts from it.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Stores the arguments as given, with no checks and no sentinel substitution. Variance is the
	''' only Double. The other money fields are Decimal, so the caller converts before passing it.
	''' </summary>
	Public Sub New(ByVal type As String, ByVal [date] As DateTime, ByVal vendorID As Long, ByVal vendorName As String, ByVal entityID As Long, ByVal entityName As String, ByVal orderNumber As Long, ByVal invoiceNumber As String, ByVal consolidatedInvoiceNumber As String, ByVal expectedAmount As Decimal, ByVal invoiceAmount As Decimal, ByVal invoiceTaxAmount As Decimal, ByVal variance As Double, ByVal comment As String, ByVal taxAmount As Decimal, ByVal approvedForPayment As Integer, ByVal isParent As Boolean, ByVal invoiceReconciliationID As Long, ByVal parentInvoiceReconciliationID As Long, ByVal reconInvoiceAmount As Decimal, ByVal reconInvoiceTaxAmount As Decimal, ByVal expectedAmountGross As Decimal, ByVal expectedAmountTax As Decimal, ByVal approvedDate As DateTime)
		_type = type
		_date = [date]
		_vendorID = vendorID
		_vendorName = vendorName
		_entityID = entityID
		_entityName = entityName
		_orderNumber = orderNumber
		_invoiceNumber = invoiceNumber
		_consolidatedInvoiceNumber = consolidatedInvoiceNumber
		_expectedAmount = expectedAmount
		_invoiceAmount = invoiceAmount
		_invoiceTaxAmount = invoiceTaxAmount
		_variance = variance
		_comment = comment
		_taxAmount = taxAmount
		_approvedForPayment = approvedForPayment
		_isParent = isParent
		_invoiceReconciliationID = invoiceReconciliationID
		_parentInvoiceReconciliationID = parentInvoiceReconciliationID
		_reconInvoiceAmount = reconInvoiceAmount
		_reconInvoiceTaxAmount = reconInvoiceTaxAmount
		_expectedAmountGross = expectedAmountGross
		_expectedAmountTax = expectedAmountTax
		_approvedDate = approvedDate
	End Sub

	''' <summary>
	''' Each field takes the value the helper reads from the named column, or the third argument as
	''' its fallback. Strings fall back to Nothing here and in the reader constructor, but to
	''' String.Empty in the dictionary constructor and in Empty. Code that compares against
	''' Empty.VendorName or tests for "" therefore treats a row-loaded record differently from a
	''' dictionary-loaded one.
	''' </summary>
	Public Sub New(ByVal row As DataRow)
		_type = DataHelper.TryGetValueFromRow(Of String)(row, "Type", Nothing)
		' Date falls back to MxConstants.DATETIME_NULL, while ApprovedDate further down falls back
		' to DateTime.MinValue. The two dates need different "no value" checks.
		_date = DataHelper.TryGetValueFromRow(Of DateTime)(row, "Date", MxConstants.DATETIME_NULL)
		_vendorID = DataHelper.TryGetValueFromRow(Of Long)(row, "VendorID", Long.MinValue)
		_vendorName = DataHelper.TryGetValueFromRow(Of String)(row, "VendorName", Nothing)
		_entityID = DataHelper.TryGetValueFromRow(Of Long)(row, "EntityID", Long.MinValue)
		_entityName = DataHelper.TryGetValueFromRow(Of String)(row, "EntityName", Nothing)
		_orderNumber = DataHelper.TryGetValueFromRow(Of Long)(row, "OrderNumber", Long.MinValue)
		_invoiceNumber = DataHelper.TryGetValueFromRow(Of String)(row, "InvoiceNumber", Nothing)
		_consolidatedInvoiceNumber = DataHelper.TryGetValueFromRow(Of String)(row, "ConsolidatedInvoiceNumber", Nothing)
		_expectedAmount = DataHelper.TryGetValueFromRow(Of Decimal)(row, "ExpectedAmount", Decimal.MinValue)
		_invoiceAmount = DataHelper.TryGetValueFromRow(Of Decimal)(row, "InvoiceAmount", Decimal.MinValue)
		_invoiceTaxAmount = DataHelper.TryGetValueFromRow(Of Decimal)(row, "InvoiceTaxAmount", Decimal.MinValue)
		_variance = DataHelper.TryGetValueFromRow(Of Double)(row, "Variance", Double.MinValue)
		_comment = DataHelper.TryGetValueFromRow(Of String)(row, "Comment", Nothing)
		_taxAmount = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TaxAmount", Decimal.MinValue)
		_approvedForPayment = DataHelper.TryGetValueFromRow(Of Integer)(row, "ApprovedForPayment", Integer.MinValue)
		' IsParent has no sentinel: a missing value and a real False look the same.
		_isParent = DataHelper.TryGetValueFromRow(Of Boolean)(row, "IsParent", False)
		_invoiceReconciliationID = DataHelper.TryGetValueFromRow(Of Long)(row, "InvoiceReconciliationID", Long.MinValue)
		_parentInvoiceReconciliationID = DataHelper.TryGetValueFromRow(Of Long)(row, "ParentInvoiceReconciliationID", Long.MinValue)
		_reconInvoiceAmount = DataHelper.TryGetValueFromRow(Of Decimal)(row, "ReconInvoiceAmount", Decimal.MinValue)
		_reconInvoiceTaxAmount = DataHelper.TryGetValueFromRow(Of Decimal)(row, "ReconInvoiceTaxAmount", Decimal.MinValue)
		_expectedAmountGross = DataHelper.TryGetValueFromRow(Of Decimal)(row, "ExpectedAmountGross", Decimal.MinValue)
		_expectedAmountTax = DataHelper.TryGetValueFromRow(Of Decimal)(row, "ExpectedAmountTax", Decimal.MinValue)
		_approvedDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "ApprovedDate", DateTime.MinValue)
	End Sub

	''' <summary>
	''' Delegates with closeAfterRead True, so the reader is closed after this single record is
	''' copied.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' No Read call is made here. The values come from whatever record the reader is already
	''' positioned on, so the caller must have advanced it first. To load several rows from one
	''' reader, pass False; with True, the reader is closed after the first row and cannot reach the
	''' next.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		_type = DataHelper.TryGetValueFromReader(Of String)(reader, "Type", Nothing)
		_date = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "Date", MxConstants.DATETIME_NULL)
		_vendorID = DataHelper.TryGetValueFromReader(Of Long)(reader, "VendorID", Long.MinValue)
		_vendorName = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorName", Nothing)
		_entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
		_entityName = DataHelper.TryGetValueFromReader(Of String)(reader, "EntityName", Nothing)
		_orderNumber = DataHelper.TryGetValueFromReader(Of Long)(reader, "OrderNumber", Long.MinValue)
		_invoiceNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "InvoiceNumber", Nothing)
		_consolidatedInvoiceNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "ConsolidatedInvoiceNumber", Nothing)
		_expectedAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ExpectedAmount", Decimal.MinValue)
		_invoiceAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "InvoiceAmount", Decimal.MinValue)
		_invoiceTaxAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "InvoiceTaxAmount", Decimal.MinValue)
		_variance = DataHelper.TryGetValueFromReader(Of Double)(reader, "Variance", Double.MinValue)
		_comment = DataHelper.TryGetValueFromReader(Of String)(reader, "Comment", Nothing)
		_taxAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TaxAmount", Decimal.MinValue)
		_approvedForPayment = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ApprovedForPayment", Integer.MinValue)
		_isParent = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsParent", False)
		_invoiceReconciliationID = DataHelper.TryGetValueFromReader(Of Long)(reader, "InvoiceReconciliationID", Long.MinValue)
		_parentInvoiceReconciliationID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ParentInvoiceReconciliationID", Long.MinValue)
		_reconInvoiceAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ReconInvoiceAmount", Decimal.MinValue)
		_reconInvoiceTaxAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ReconInvoiceTaxAmount", Decimal.MinValue)
		_expectedAmountGross = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ExpectedAmountGross", Decimal.MinValue)
		_expectedAmountTax = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ExpectedAmountTax", Decimal.MinValue)
		_approvedDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "ApprovedDate", DateTime.MinValue)

		' Closing happens only after every field has been read. If a helper call throws first,
		' this line is skipped and the reader stays open.
		If closeAfterRead Then reader.Close()
	End Sub

	''' <summary>
	''' Same key names and numeric sentinels as the row and reader constructors. Every String field,
	''' however, falls back to String.Empty instead of Nothing.
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)
		' The keys are looked up by their exact text, for example "Type", "VendorID" and
		' "ApprovedDate". These match the keys Items writes, so a dictionary taken from Items can
		' be passed back here to rebuild an equal instance.
		_type = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Type", String.Empty)
		_date = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "Date", MxConstants.DATETIME_NULL)
		_vendorID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "VendorID", Long.MinValue)
		_vendorName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorName", String.Empty)
		_entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
		_entityName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EntityName", String.Empty)
		_orderNumber = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "OrderNumber", Long.MinValue)
		_invoiceNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InvoiceNumber", String.Empty)
		_consolidatedInvoiceNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ConsolidatedInvoiceNumber", String.Empty)
		_expectedAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ExpectedAmount", Decimal.MinValue)
		_invoiceAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "InvoiceAmount", Decimal.MinValue)
		_invoiceTaxAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "InvoiceTaxAmount", Decimal.MinValue)
		_variance = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Variance", Double.MinValue)
		_comment = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Comment", String.Empty)
		_taxAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TaxAmount", Decimal.MinValue)
		_approvedForPayment = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ApprovedForPayment", Integer.MinValue)
		_isParent = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsParent", False)
		_invoiceReconciliationID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "InvoiceReconciliationID", Long.MinValue)
		_parentInvoiceReconciliationID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ParentInvoiceReconciliationID", Long.MinValue)
		_reconInvoiceAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ReconInvoiceAmount", Decimal.MinValue)
		_reconInvoiceTaxAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ReconInvoiceTaxAmount", Decimal.MinValue)
		_expectedAmountGross = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ExpectedAmountGross", Decimal.MinValue)
		_expectedAmountTax = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ExpectedAmountTax", Decimal.MinValue)
		_approvedDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "ApprovedDate", DateTime.MinValue)
	End Sub

	''' <summary>
	''' Unlike the other constructors, this one assigns through the public setters. Any field whose
	''' source value differs from the default of a fresh instance therefore runs the change check
	''' and calls OnPropertyChanged, and each such call clears _items. Fields equal to the default,
	''' such as IsParent False or a zero amount, raise nothing. Passing Nothing as source throws a
	''' NullReferenceException on the first read.
	''' </summary>
	Public Sub New(ByVal source As PurchaseOrder)
		' The order of assignments follows the constructor parameter order. Because each setter
		' compares against the new instance's own default, Type copied as Nothing raises no
		' notification, while Type copied as "" raises one.
		Type = source.Type
		[Date] = source.Date
		VendorID = source.VendorID
		VendorName = source.VendorName
		EntityID = source.EntityID
		EntityName = source.EntityName
		OrderNumber = source.OrderNumber
		InvoiceNumber = source.InvoiceNumber
		ConsolidatedInvoiceNumber = source.ConsolidatedInvoiceNumber
		ExpectedAmount = source.ExpectedAmount
		InvoiceAmount = source.InvoiceAmount
		InvoiceTaxAmount = source.InvoiceTaxAmount
		Variance = source.Variance
		Comment = source.Comment
		TaxAmount = source.TaxAmount
		ApprovedForPayment = source.ApprovedForPayment
		IsParent = source.IsParent
		InvoiceReconciliationID = source.InvoiceReconciliationID
		ParentInvoiceReconciliationID = source.ParentInvoiceReconciliationID
		ReconInvoiceAmount = source.ReconInvoiceAmount
		ReconInvoiceTaxAmount = source.ReconInvoiceTaxAmount
		ExpectedAmountGross = source.ExpectedAmountGross
		ExpectedAmountTax = source.ExpectedAmountTax
		ApprovedDate = source.ApprovedDate
	End Sub

#End Region

#Region " Public Properties "
	''' <summary>
	''' The DebuggerBrowsable attribute hides the backing field from debugger variable windows, so
	''' only the property shows. The same pattern repeats for every field below.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _type As String
	Public Overridable Property Type() As String
		Get
			Return _type
		End Get
		Set(ByVal value As String)
			' Three clauses cover the possible null cases for reference-typed strings. Clause one
			' catches Nothing→text, clause three catches text→Nothing, and clause two compares two
			' non-null strings. When clause two runs with value not Nothing, clause one has
			' already ruled out _type being Nothing, so calling _type.Equals cannot fail.
			' String.Equals is ordinal and case-sensitive: "abc" → "ABC" counts as a change, and
			' "abc" → "abc" does nothing.
			If (_type Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _type.Equals(value)) OrElse (value Is Nothing AndAlso _type IsNot Nothing) Then
				_type = value
				' Clearing the cache before the notification means a handler that reads Items
				' inside the event sees the new value.
				_items = Nothing
				OnPropertyChanged("Type")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _date As DateTime
	Public Overridable Property [Date]() As DateTime
		Get
			Return _date
		End Get
		Set(ByVal value As DateTime)
			' For value types, CObj boxes the value, and a boxed value is never Nothing. Clauses
			' one and three are therefore always False, and only Not _date.Equals(value) decides.
			' DateTime.Equals compares ticks only. Setting a value with the same ticks but a
			' different Kind counts as no change, and the old Kind is kept.
			If (CObj(_date) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _date.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_date) IsNot Nothing) Then
				_date = value
				_items = Nothing
				OnPropertyChanged("Date")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _vendorID As Long
	Public Overridable Property VendorID() As Long
		Get
			Return _vendorID
		End Get
		Set(ByVal value As Long)
			' Trace with VendorID 5 set to 5: CObj(5) is not Nothing, so clauses one and three are
			' False. Clause two is Not 5.Equals(5), which is False, so no assignment, no cache
			' clear and no event. Setting 6 makes clause two True and runs all three steps.
			If (CObj(_vendorID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _vendorID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vendorID) IsNot Nothing) Then
				_vendorID = value
				_items = Nothing
				OnPropertyChanged("VendorID")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _vendorName As String
	Public Overridable Property VendorName() As String
		Get
			Return _vendorName
		End Get
		Set(ByVal value As String)
			' Same null-safe ordinal string comparison as Type. Setting VendorName from Nothing to
			' String.Empty counts as a change, because Nothing and "" are told apart here.
			If (_vendorName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _vendorName.Equals(value)) OrElse (value Is Nothing AndAlso _vendorName IsNot Nothing) Then
				_vendorName = value
				_items = Nothing
				OnPropertyChanged("VendorName")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _entityID As Long
	Public Overridable Property EntityID() As Long
		Get
			Return _entityID
		End Get
		Set(ByVal value As Long)
			If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
				_entityID = value
				_items = Nothing
				OnPropertyChanged("EntityID")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _entityName As String
	Public Overridable Property EntityName() As String
		Get
			Return _entityName
		End Get
		Set(ByVal value As String)
			If (_entityName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _entityName.Equals(value)) OrElse (value Is Nothing AndAlso _entityName IsNot Nothing) Then
				_entityName = value
				_items = Nothing
				OnPropertyChanged("EntityName")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _orderNumber As Long
	Public Overridable Property OrderNumber() As Long
		Get
			Return _orderNumber
		End Get
		Set(ByVal value As Long)
			If (CObj(_orderNumber) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _orderNumber.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_orderNumber) IsNot Nothing) Then
				_orderNumber = value
				_items = Nothing
				OnPropertyChanged("OrderNumber")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _invoiceNumber As String
	Public Overridable Property InvoiceNumber() As String
		Get
			Return _invoiceNumber
		End Get
		Set(ByVal value As String)
			If (_invoiceNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _invoiceNumber.Equals(value)) OrElse (value Is Nothing AndAlso _invoiceNumber IsNot Nothing) Then
				_invoiceNumber = value
				_items = Nothing
				OnPropertyChanged("InvoiceNumber")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _consolidatedInvoiceNumber As String
	Public Overridable Property ConsolidatedInvoiceNumber() As String
		Get
			Return _consolidatedInvoiceNumber
		End Get
		Set(ByVal value As String)
			If (_consolidatedInvoiceNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _consolidatedInvoiceNumber.Equals(value)) OrElse (value Is Nothing AndAlso _consolidatedInvoiceNumber IsNot Nothing) Then
				_consolidatedInvoiceNumber = value
				_items = Nothing
				OnPropertyChanged("ConsolidatedInvoiceNumber")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _expectedAmount As Decimal
	Public Overridable Property ExpectedAmount() As Decimal
		Get
			Return _expectedAmount
		End Get
		Set(ByVal value As Decimal)
			' Decimal.Equals compares numeric value, not scale. Setting 1.00D over a stored 1.0D
			' is treated as unchanged, so the stored value keeps its original scale and its
			' ToString output does not change.
			If (CObj(_expectedAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _expectedAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_expectedAmount) IsNot Nothing) Then
				_expectedAmount = value
				_items = Nothing
				OnPropertyChanged("ExpectedAmount")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _invoiceAmount As Decimal
	Public Overridable Property InvoiceAmount() As Decimal
		Get
			Return _invoiceAmount
		End Get
		Set(ByVal value As Decimal)
			If (CObj(_invoiceAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _invoiceAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_invoiceAmount) IsNot Nothing) Then
				_invoiceAmount = value
				_items = Nothing
				OnPropertyChanged("InvoiceAmount")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _invoiceTaxAmount As Decimal
	Public Overridable Property InvoiceTaxAmount() As Decimal
		Get
			Return _invoiceTaxAmount
		End Get
		Set(ByVal value As Decimal)
			If (CObj(_invoiceTaxAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _invoiceTaxAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_invoiceTaxAmount) IsNot Nothing) Then
				_invoiceTaxAmount = value
				_items = Nothing
				OnPropertyChanged("InvoiceTaxAmount")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _variance As Double
	Public Overridable Property Variance() As Double
		Get
			Return _variance
		End Get
		Set(ByVal value As Double)
			' Double.Equals treats NaN as equal to NaN. Setting NaN twice raises one notification,
			' not two. Setting 0.0 over -0.0 also counts as unchanged, so the stored sign is kept.
			' Double.MinValue is the sentinel written by the loaders and by Empty.
			If (CObj(_variance) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _variance.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_variance) IsNot Nothing) Then
				_variance = value
				_items = Nothing
				OnPropertyChanged("Variance")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _comment As String
	Public Overridable Property Comment() As String
		Get
			Return _comment
		End Get
		Set(ByVal value As String)
			If (_comment Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _comment.Equals(value)) OrElse (value Is Nothing AndAlso _comment IsNot Nothing) Then
				_comment = value
				_items = Nothing
				OnPropertyChanged("Comment")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _taxAmount As Decimal
	Public Overridable Property TaxAmount() As Decimal
		Get
			Return _taxAmount
		End Get
		Set(ByVal value As Decimal)
			If (CObj(_taxAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _taxAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_taxAmount) IsNot Nothing) Then
				_taxAmount = value
				_items = Nothing
				OnPropertyChanged("TaxAmount")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _approvedForPayment As Integer
	Public Overridable Property ApprovedForPayment() As Integer
		Get
			Return _approvedForPayment
		End Get
		Set(ByVal value As Integer)
			' Integer.MinValue is the loaders' and Empty's sentinel, so it cannot also serve as a
			' real approval value.
			If (CObj(_approvedForPayment) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _approvedForPayment.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_approvedForPayment) IsNot Nothing) Then
				_approvedForPayment = value
				_items = Nothing
				OnPropertyChanged("ApprovedForPayment")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _isParent As Boolean
	Public Overridable Property IsParent() As Boolean
		Get
			Return _isParent
		End Get
		Set(ByVal value As Boolean)
			' Only a real flip between True and False passes the check. Setting False on a fresh
			' instance does nothing, because the default is already False.
			If (CObj(_isParent) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _isParent.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_isParent) IsNot Nothing) Then
				_isParent = value
				_items = Nothing
				OnPropertyChanged("IsParent")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _invoiceReconciliationID As Long
	Public Overridable Property InvoiceReconciliationID() As Long
		Get
			Return _invoiceReconciliationID
		End Get
		Set(ByVal value As Long)
			' InvoiceReconciliationID and ParentInvoiceReconciliationID are separate Long fields.
			' Nothing in this class keeps them consistent with each other or with IsParent.
			If (CObj(_invoiceReconciliationID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _invoiceReconciliationID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_invoiceReconciliationID) IsNot Nothing) Then
				_invoiceReconciliationID = value
				_items = Nothing
				OnPropertyChanged("InvoiceReconciliationID")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _parentInvoiceReconciliationID As Long
	Public Overridable Property ParentInvoiceReconciliationID() As Long
		Get
			Return _parentInvoiceReconciliationID
		End Get
		Set(ByVal value As Long)
			If (CObj(_parentInvoiceReconciliationID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _parentInvoiceReconciliationID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_parentInvoiceReconciliationID) IsNot Nothing) Then
				_parentInvoiceReconciliationID = value
				_items = Nothing
				OnPropertyChanged("ParentInvoiceReconciliationID")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _reconInvoiceAmount As Decimal
	Public Overridable Property ReconInvoiceAmount() As Decimal
		Get
			Return _reconInvoiceAmount
		End Get
		Set(ByVal value As Decimal)
			If (CObj(_reconInvoiceAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _reconInvoiceAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_reconInvoiceAmount) IsNot Nothing) Then
				_reconInvoiceAmount = value
				_items = Nothing
				OnPropertyChanged("ReconInvoiceAmount")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _reconInvoiceTaxAmount As Decimal
	Public Overridable Property ReconInvoiceTaxAmount() As Decimal
		Get
			Return _reconInvoiceTaxAmount
		End Get
		Set(ByVal value As Decimal)
			If (CObj(_reconInvoiceTaxAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _reconInvoiceTaxAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_reconInvoiceTaxAmount) IsNot Nothing) Then
				_reconInvoiceTaxAmount = value
				_items = Nothing
				OnPropertyChanged("ReconInvoiceTaxAmount")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _expectedAmountGross As Decimal
	Public Overridable Property ExpectedAmountGross() As Decimal
		Get
			Return _expectedAmountGross
		End Get
		Set(ByVal value As Decimal)
			If (CObj(_expectedAmountGross) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _expectedAmountGross.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_expectedAmountGross) IsNot Nothing) Then
				_expectedAmountGross = value
				_items = Nothing
				OnPropertyChanged("ExpectedAmountGross")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _expectedAmountTax As Decimal
	Public Overridable Property ExpectedAmountTax() As Decimal
		Get
			Return _expectedAmountTax
		End Get
		Set(ByVal value As Decimal)
			If (CObj(_expectedAmountTax) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _expectedAmountTax.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_expectedAmountTax) IsNot Nothing) Then
				_expectedAmountTax = value
				_items = Nothing
				OnPropertyChanged("ExpectedAmountTax")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _approvedDate As DateTime
	Public Overridable Property ApprovedDate() As DateTime
		Get
			Return _approvedDate
		End Get
		Set(ByVal value As DateTime)
			' Same tick-only DateTime comparison as Date. ApprovedDate uses DateTime.MinValue as
			' its sentinel, which is also the default of a fresh instance. Setting
			' DateTime.MinValue on a new object therefore raises no notification.
			If (CObj(_approvedDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _approvedDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_approvedDate) IsNot Nothing) Then
				_approvedDate = value
				_items = Nothing
				OnPropertyChanged("ApprovedDate")
			End If
		End Set
	End Property
	''' <summary>
	''' XmlIgnore keeps XmlSerializer from trying to write this dictionary. The fields reach XML
	''' through their own public properties instead.
	''' </summary>
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
		Get
			' The dictionary is rebuilt only when a setter, or the initial Nothing, has cleared
			' the cache. Repeated reads with no changes in between return the same dictionary
			' object.
			If _items Is Nothing Then
				_items = New System.Collections.Generic.Dictionary(Of String, Object)
				' Values are read from the backing fields, not through the Overridable properties.
				' A subclass that overrides a getter does not change what Items reports.
				' Value-type fields are boxed at this moment, so the dictionary does not follow
				' later changes; a later change instead replaces the whole cache.
				_items.Add("Type", _type)
				_items.Add("Date", _date)
				_items.Add("VendorID", _vendorID)
				_items.Add("VendorName", _vendorName)
				_items.Add("EntityID", _entityID)
				_items.Add("EntityName", _entityName)
				_items.Add("OrderNumber", _orderNumber)
				_items.Add("InvoiceNumber", _invoiceNumber)
				_items.Add("ConsolidatedInvoiceNumber", _consolidatedInvoiceNumber)
				_items.Add("ExpectedAmount", _expectedAmount)
				_items.Add("InvoiceAmount", _invoiceAmount)
				_items.Add("InvoiceTaxAmount", _invoiceTaxAmount)
				_items.Add("Variance", _variance)
				_items.Add("Comment", _comment)
				_items.Add("TaxAmount", _taxAmount)
				_items.Add("ApprovedForPayment", _approvedForPayment)
				_items.Add("IsParent", _isParent)
				_items.Add("InvoiceReconciliationID", _invoiceReconciliationID)
				_items.Add("ParentInvoiceReconciliationID", _parentInvoiceReconciliationID)
				_items.Add("ReconInvoiceAmount", _reconInvoiceAmount)
				_items.Add("ReconInvoiceTaxAmount", _reconInvoiceTaxAmount)
				_items.Add("ExpectedAmountGross", _expectedAmountGross)
				_items.Add("ExpectedAmountTax", _expectedAmountTax)
				_items.Add("ApprovedDate", _approvedDate)
			End If
			' The caller receives the cached, writable dictionary itself. Editing it changes no
			' field, and the edits are lost at the next setter change. Until then, other callers
			' of Items see the edits.
			Return _items
		End Get
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As PurchaseOrder
	''' <summary>
	''' Returns one shared instance to every caller. The properties of that instance are writable,
	''' so writing to Empty.VendorID, for example, changes what every later caller sees. Use the
	''' copy constructor to get a private sentinel object.
	''' </summary>
	Public Shared ReadOnly Property Empty() As PurchaseOrder
		Get
			' The instance is built on first use and then reused. Nothing resets _empty, so the
			' sentinel values are fixed for the life of the AppDomain.
			If _empty Is Nothing Then
				Dim emptyInstance As New PurchaseOrder()
				' Built through the setters, so each value that differs from the fresh default
				' raises OnPropertyChanged on a local object no outside code holds yet. Type going
				' from Nothing to String.Empty is one such change, and VendorID going from 0 to
				' Long.MinValue is another.
				emptyInstance.Type = String.Empty
				emptyInstance.Date = MxConstants.DATETIME_NULL
				emptyInstance.VendorID = Long.MinValue
				emptyInstance.VendorName = String.Empty
				emptyInstance.EntityID = Long.MinValue
				emptyInstance.EntityName = String.Empty
				emptyInstance.OrderNumber = Long.MinValue
				emptyInstance.InvoiceNumber = String.Empty
				emptyInstance.ConsolidatedInvoiceNumber = String.Empty
				emptyInstance.ExpectedAmount = Decimal.MinValue
				emptyInstance.InvoiceAmount = Decimal.MinValue
				emptyInstance.InvoiceTaxAmount = Decimal.MinValue
				emptyInstance.Variance = Double.MinValue
				emptyInstance.Comment = String.Empty
				emptyInstance.TaxAmount = Decimal.MinValue
				emptyInstance.ApprovedForPayment = Integer.MinValue
				' Both of these assignments leave the value unchanged on a fresh instance:
				' IsParent stays False, and ApprovedDate stays at DateTime.MinValue. Neither
				' raises a notification.
				emptyInstance.IsParent = False
				emptyInstance.InvoiceReconciliationID = Long.MinValue
				emptyInstance.ParentInvoiceReconciliationID = Long.MinValue
				emptyInstance.ReconInvoiceAmount = Decimal.MinValue
				emptyInstance.ReconInvoiceTaxAmount = Decimal.MinValue
				emptyInstance.ExpectedAmountGross = Decimal.MinValue
				emptyInstance.ExpectedAmountTax = Decimal.MinValue
				emptyInstance.ApprovedDate = DateTime.MinValue
				' _empty is assigned only after every sentinel is in place. Any other read of
				' _empty made while this block runs still sees Nothing, never a half-filled
				' object.
				_empty = emptyInstance
			End If
			' Empty's strings are String.Empty, unlike the Nothing produced by the row and reader
			' constructors. An equality check against Empty treats those two kinds of instance
			' differently.
			Return _empty
		End Get
	End Property

	''' <summary>
	''' Builds a new collection on every call, listing the twenty-four data properties in
	''' constructor order. Items is left out. A name typed here that matches no public property
	''' makes GetProperty return Nothing, and that Nothing is added to the list.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection


		Dim properties As PropertyInfoCollection = New PropertyInfoCollection()
		' Reflection uses GetType(PurchaseOrder), not the runtime type. A subclass calling this
		' gets the PropertyInfo objects of this class only.
		With GetType(PurchaseOrder)

			' GetProperty throws AmbiguousMatchException if a name matches more than one property.
			' Adding an overload with the same name, such as an indexed Type property, would make
			' this call throw.
			properties.Add(.[GetProperty]("Type"))
			properties.Add(.[GetProperty]("Date"))
			properties.Add(.[GetProperty]("VendorID"))
			properties.Add(.[GetProperty]("VendorName"))
			properties.Add(.[GetProperty]("EntityID"))
			properties.Add(.[GetProperty]("EntityName"))
			properties.Add(.[GetProperty]("OrderNumber"))
			properties.Add(.[GetProperty]("InvoiceNumber"))
			properties.Add(.[GetProperty]("ConsolidatedInvoiceNumber"))
			properties.Add(.[GetProperty]("ExpectedAmount"))
			properties.Add(.[GetProperty]("InvoiceAmount"))
			properties.Add(.[GetProperty]("InvoiceTaxAmount"))
			properties.Add(.[GetProperty]("Variance"))
			properties.Add(.[GetProperty]("Comment"))
			properties.Add(.[GetProperty]("TaxAmount"))
			properties.Add(.[GetProperty]("ApprovedForPayment"))
			properties.Add(.[GetProperty]("IsParent"))
			properties.Add(.[GetProperty]("InvoiceReconciliationID"))
			properties.Add(.[GetProperty]("ParentInvoiceReconciliationID"))
			properties.Add(.[GetProperty]("ReconInvoiceAmount"))
			properties.Add(.[GetProperty]("ReconInvoiceTaxAmount"))
			properties.Add(.[GetProperty]("ExpectedAmountGross"))
			properties.Add(.[GetProperty]("ExpectedAmountTax"))
			properties.Add(.[GetProperty]("ApprovedDate"))
		End With
		' Each call returns a new collection, so a caller may modify it without affecting other
		' callers.
		Return properties
	End Function

	''' <summary>
	''' Returns the same list as PropertyInformation. Reader-based loading and general property
	''' enumeration therefore share one set of names in one order.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()
	End Function
#End Region

End Class
