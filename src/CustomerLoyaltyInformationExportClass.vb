' Defines a flat record of sixteen export values (card, customer, transaction, store, sales,
' points and voucher fields) and a list type that loads many of them from a data reader.
' Constructors fill the fields directly. Property setters act only on a real change: they store
' the value, drop the cached Items dictionary and raise OnPropertyChanged. Items rebuilds that
' dictionary from the fields on its next read. The property names, reader column names, dictionary
' keys and PropertyInformation entries all use the same sixteen strings, so renaming a property
' means changing each of them together.
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data.DataHelper


''' <summary>
''' Inherits EntityBase, which supplies OnPropertyChanged and the overridable Items property used
''' below.
''' </summary>
<Serializable()> _
Public Class CustomerLoyaltyInformationExportClass
	Inherits EntityBase

   #Region " Fields "
       ''' <summary>
       ''' Lazily built name-to-value snapshot returned by Items. Every setter resets it to Nothing
       ''' on a real change, so the next Items read rebuilds it from the fields.
       ''' </summary>
       Private _items As Dictionary(Of String, Object)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _cardNumber As String 
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _customerStatus As String 
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _customerName As String 
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _dateJoined As String 
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _gender As String 
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _customerEmail As String 
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _customerZip As String 
	''' <summary>
	''' With New() these start at DateTime's default and 0. The reader, dictionary and Empty paths
	''' use DATETIME_NULL and Long.MinValue instead, so what an unset value looks like depends on
	''' how the object was made.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _transactionDate As DateTime 
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _transactionNumber As Long 
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _storeName As String 
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _sales_Incl_GST_EXCL As Decimal 
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _pointsEarned As Double 
	''' <summary>
	''' The = 0 initializers equal Double's default, so these three start the same way as
	''' PointsEarned.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _voucherRedeemed As Double  = 0
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _vouchersOutstanding As Double  = 0
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _vouchersExpired As Double  = 0
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _obletia_ID As Long 
   #End Region


   #Region " Public Properties "
	Public Overridable Property CardNumber As String
		Get
			Return _cardNumber 
		End Get
		Set(ByVal value As String)
               ' The three clauses fire on Nothing to a value, on a value to a different value,
               ' and on a value to Nothing; Nothing to Nothing and equal strings do nothing.
               ' _cardNumber.Equals is never reached with _cardNumber Nothing, because that case
               ' already short-circuits the first OrElse. String.Equals is ordinal and
               ' case-sensitive, so changing "abc" to "ABC" counts as a change.
               If _cardNumber Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _cardNumber.Equals(value) OrElse _
                   value Is Nothing AndAlso _cardNumber IsNot Nothing Then
                   _cardNumber = value
                   ' The cache is cleared before OnPropertyChanged runs, so a handler that
                   ' reads Items during the event gets the new value.
                   _items = Nothing
                   OnPropertyChanged("CardNumber")
               End If
		End Set
	End Property

	Public Overridable Property CustomerStatus As String
		Get
			Return _customerStatus 
		End Get
		Set(ByVal value As String)
               ' Same change test as CardNumber. The string passed to OnPropertyChanged is a
               ' literal, so nothing keeps it in step with the property name after a rename.
               If _customerStatus Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _customerStatus.Equals(value) OrElse _
                   value Is Nothing AndAlso _customerStatus IsNot Nothing Then
                   _customerStatus = value
                   _items = Nothing
                   OnPropertyChanged("CustomerStatus")
               End If
		End Set
	End Property

	Public Overridable Property CustomerName As String
		Get
			Return _customerName 
		End Get
		Set(ByVal value As String)
               If _customerName Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _customerName.Equals(value) OrElse _
                   value Is Nothing AndAlso _customerName IsNot Nothing Then
                   _customerName = value
                   _items = Nothing
                   OnPropertyChanged("CustomerName")
               End If
		End Set
	End Property

	''' <summary>
	''' DateJoined is held as text, unlike TransactionDate, so no date parsing or DATETIME_NULL
	''' value applies here; an absent value is Nothing.
	''' </summary>
	Public Overridable Property DateJoined As String
		Get
			Return _dateJoined 
		End Get
		Set(ByVal value As String)
               If _dateJoined Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _dateJoined.Equals(value) OrElse _
                   value Is Nothing AndAlso _dateJoined IsNot Nothing Then
                   _dateJoined = value
                   _items = Nothing
                   OnPropertyChanged("DateJoined")
               End If
		End Set
	End Property

	Public Overridable Property Gender As String
		Get
			Return _gender 
		End Get
		Set(ByVal value As String)
               If _gender Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _gender.Equals(value) OrElse _
                   value Is Nothing AndAlso _gender IsNot Nothing Then
                   _gender = value
                   _items = Nothing
                   OnPropertyChanged("Gender")
               End If
		End Set
	End Property

	Public Overridable Property CustomerEmail As String
		Get
			Return _customerEmail 
		End Get
		Set(ByVal value As String)
               If _customerEmail Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _customerEmail.Equals(value) OrElse _
                   value Is Nothing AndAlso _customerEmail IsNot Nothing Then
                   _customerEmail = value
                   _items = Nothing
                   OnPropertyChanged("CustomerEmail")
               End If
		End Set
	End Property

	Public Overridable Property CustomerZip As String
		Get
			Return _customerZip 
		End Get
		Set(ByVal value As String)
               If _customerZip Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _customerZip.Equals(value) OrElse _
                   value Is Nothing AndAlso _customerZip IsNot Nothing Then
                   _customerZip = value
                   _items = Nothing
                   OnPropertyChanged("CustomerZip")
               End If
		End Set
	End Property

	Public Overridable Property TransactionDate As DateTime
		Get
			Return _transactionDate 
		End Get
		Set(ByVal value As DateTime)
               ' CObj boxes the DateTime, and a boxed value is never Nothing, so the first and
               ' third clauses are always False and only Not Equals decides. DateTime.Equals
               ' compares ticks and ignores Kind, so assigning the same instant with a different
               ' Kind raises no event and keeps the old Kind.
               If CObj(_transactionDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _transactionDate.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_transactionDate) IsNot Nothing Then
                   _transactionDate = value
                   _items = Nothing
                   OnPropertyChanged("TransactionDate")
               End If
		End Set
	End Property

	Public Overridable Property TransactionNumber As Long
		Get
			Return _transactionNumber 
		End Get
		Set(ByVal value As Long)
               ' Only Not Equals decides here too. For example, with the field at Long.MinValue,
               ' setting 1001 stores it, clears _items and raises the event, while setting 1001
               ' again does nothing.
               If CObj(_transactionNumber) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _transactionNumber.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_transactionNumber) IsNot Nothing Then
                   _transactionNumber = value
                   _items = Nothing
                   OnPropertyChanged("TransactionNumber")
               End If
		End Set
	End Property

	Public Overridable Property StoreName As String
		Get
			Return _storeName 
		End Get
		Set(ByVal value As String)
               If _storeName Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _storeName.Equals(value) OrElse _
                   value Is Nothing AndAlso _storeName IsNot Nothing Then
                   _storeName = value
                   _items = Nothing
                   OnPropertyChanged("StoreName")
               End If
		End Set
	End Property

	Public Overridable Property Sales_Incl_GST_EXCL As Decimal
		Get
			Return _sales_Incl_GST_EXCL 
		End Get
		Set(ByVal value As Decimal)
               ' Decimal.Equals compares value, not scale. With the field at 12.5D, assigning
               ' 12.50D counts as no change, so the stored value keeps one decimal place and no
               ' event fires.
               If CObj(_sales_Incl_GST_EXCL) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _sales_Incl_GST_EXCL.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_sales_Incl_GST_EXCL) IsNot Nothing Then
                   _sales_Incl_GST_EXCL = value
                   _items = Nothing
                   OnPropertyChanged("Sales_Incl_GST_EXCL")
               End If
		End Set
	End Property

	Public Overridable Property PointsEarned As Double
		Get
			Return _pointsEarned 
		End Get
		Set(ByVal value As Double)
               ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so neither
               ' pair counts as a change.
               If CObj(_pointsEarned) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _pointsEarned.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_pointsEarned) IsNot Nothing Then
                   _pointsEarned = value
                   _items = Nothing
                   OnPropertyChanged("PointsEarned")
               End If
		End Set
	End Property

	Public Overridable Property VoucherRedeemed As Double 
		Get
			Return _voucherRedeemed 
		End Get
		Set(ByVal value As Double )
               If CObj(_voucherRedeemed) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _voucherRedeemed.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_voucherRedeemed) IsNot Nothing Then
                   _voucherRedeemed = value
                   _items = Nothing
                   OnPropertyChanged("VoucherRedeemed")
               End If
		End Set
	End Property

	Public Overridable Property VouchersOutstanding As Double 
		Get
			Return _vouchersOutstanding 
		End Get
		Set(ByVal value As Double )
               If CObj(_vouchersOutstanding) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _vouchersOutstanding.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_vouchersOutstanding) IsNot Nothing Then
                   _vouchersOutstanding = value
                   _items = Nothing
                   OnPropertyChanged("VouchersOutstanding")
               End If
		End Set
	End Property

	Public Overridable Property VouchersExpired As Double 
		Get
			Return _vouchersExpired 
		End Get
		Set(ByVal value As Double )
               If CObj(_vouchersExpired) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _vouchersExpired.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_vouchersExpired) IsNot Nothing Then
                   _vouchersExpired = value
                   _items = Nothing
                   OnPropertyChanged("VouchersExpired")
               End If
		End Set
	End Property

	Public Overridable Property Obletia_ID As Long
		Get
			Return _obletia_ID 
		End Get
		Set(ByVal value As Long)
               If CObj(_obletia_ID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _obletia_ID.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_obletia_ID) IsNot Nothing Then
                   _obletia_ID = value
                   _items = Nothing
                   OnPropertyChanged("Obletia_ID")
               End If
		End Set
	End Property

   #End Region

   #Region " Constructors"
	''' <summary>
	''' Leaves every field at its type default and _items at Nothing. No setter runs, so no change
	''' event is raised.
	''' </summary>
	Public Sub New()
           MyBase.New()
	End Sub


	''' <summary>
	''' Assigns the fields directly, bypassing the setters, so no OnPropertyChanged is raised and no
	''' argument is checked; Nothing strings are stored as given. The parameter order matches the
	''' order used by Items and PropertyInformation.
	''' </summary>
	Public Sub New( _
                     ByVal cardNumber As String ,  _
                     ByVal customerStatus As String ,  _
                     ByVal customerName As String ,  _
                     ByVal dateJoined As String ,  _
                     ByVal gender As String ,  _
                     ByVal customerEmail As String ,  _
                     ByVal customerZip As String ,  _
                     ByVal transactionDate As DateTime ,  _
                     ByVal transactionNumber As Long ,  _
                     ByVal storeName As String ,  _
                     ByVal sales_Incl_GST_EXCL As Decimal ,  _
                     ByVal pointsEarned As Double ,  _
                     ByVal voucherRedeemed As Double ,  _
                     ByVal vouchersOutstanding As Double ,  _
                     ByVal vouchersExpired As Double ,  _
                     ByVal obletia_ID As Long  _
                     )
           MyBase.New()
           Me._cardNumber = cardNumber
           Me._customerStatus = customerStatus
           Me._customerName = customerName
           Me._dateJoined = dateJoined
           Me._gender = gender
           Me._customerEmail = customerEmail
           Me._customerZip = customerZip
           Me._transactionDate = transactionDate
           Me._transactionNumber = transactionNumber
           Me._storeName = storeName
           Me._sales_Incl_GST_EXCL = sales_Incl_GST_EXCL
           Me._pointsEarned = pointsEarned
           Me._voucherRedeemed = voucherRedeemed
           Me._vouchersOutstanding = vouchersOutstanding
           Me._vouchersExpired = vouchersExpired
           Me._obletia_ID = obletia_ID
	End Sub


	''' <summary>
	''' Closes the reader after reading a single row, so it fits only when no further rows are
	''' needed.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Takes values from the row the reader is already on and never calls Read, so the caller must
	''' have advanced the reader. Each CType argument fixes the result type of TryGetValueFromReader
	''' and is the default passed for that column.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
           MyBase.New()
           Me._cardNumber = TryGetValueFromReader(reader, "CardNumber", CType(Nothing, String))
           Me._customerStatus = TryGetValueFromReader(reader, "CustomerStatus", CType(Nothing, String))
           Me._customerName = TryGetValueFromReader(reader, "CustomerName", CType(Nothing, String))
           Me._dateJoined = TryGetValueFromReader(reader, "DateJoined", CType(Nothing, String))
           Me._gender = TryGetValueFromReader(reader, "Gender", CType(Nothing, String))
           Me._customerEmail = TryGetValueFromReader(reader, "CustomerEmail", CType(Nothing, String))
           Me._customerZip = TryGetValueFromReader(reader, "CustomerZip", CType(Nothing, String))
           Me._transactionDate = TryGetValueFromReader(reader, "TransactionDate", CType(RENVATEC.Utilities.MxConstants.DATETIME_NULL, DateTime))
           ' TransactionNumber passes Long.MinValue while Obletia_ID passes 0. Code looking for
           ' an absent transaction number has to test Long.MinValue, not 0.
           Me._transactionNumber = TryGetValueFromReader(reader, "TransactionNumber", CType(Long.MinValue, Long))
           Me._storeName = TryGetValueFromReader(reader, "StoreName", CType(Nothing, String))
           Me._sales_Incl_GST_EXCL = TryGetValueFromReader(reader, "Sales_Incl_GST_EXCL", CType(0, Decimal))
           Me._pointsEarned = TryGetValueFromReader(reader, "PointsEarned", CType(0, Double))
           Me._voucherRedeemed = TryGetValueFromReader(reader, "VoucherRedeemed", CType(0, Double))
           Me._vouchersOutstanding = TryGetValueFromReader(reader, "VouchersOutstanding", CType(0, Double))
           Me._vouchersExpired = TryGetValueFromReader(reader, "VouchersExpired", CType(0, Double))
           Me._obletia_ID = TryGetValueFromReader(reader, "Obletia_ID", CType(0, Long))
           ' The list constructor passes False here so the reader stays open for its next Read.
           If closeAfterRead Then reader.Close()
	End Sub

	''' <summary>
	''' Uses the same keys and defaults as the reader constructor, read from a non-generic
	''' IDictionary. There is nothing to close.
	''' </summary>
	Public Sub New(ByVal dictionary As System.Collections.IDictionary)
           MyBase.New()
           Me._cardNumber = TryGetValueFromDictionary(dictionary, "CardNumber", CType(Nothing, String))
           Me._customerStatus = TryGetValueFromDictionary(dictionary, "CustomerStatus", CType(Nothing, String))
           Me._customerName = TryGetValueFromDictionary(dictionary, "CustomerName", CType(Nothing, String))
           Me._dateJoined = TryGetValueFromDictionary(dictionary, "DateJoined", CType(Nothing, String))
           Me._gender = TryGetValueFromDictionary(dictionary, "Gender", CType(Nothing, String))
           Me._customerEmail = TryGetValueFromDictionary(dictionary, "CustomerEmail", CType(Nothing, String))
           Me._customerZip = TryGetValueFromDictionary(dictionary, "CustomerZip", CType(Nothing, String))
           Me._transactionDate = TryGetValueFromDictionary(dictionary, "TransactionDate", CType(RENVATEC.Utilities.MxConstants.DATETIME_NULL, DateTime))
           Me._transactionNumber = TryGetValueFromDictionary(dictionary, "TransactionNumber", CType(Long.MinValue, Long))
           Me._storeName = TryGetValueFromDictionary(dictionary, "StoreName", CType(Nothing, String))
           Me._sales_Incl_GST_EXCL = TryGetValueFromDictionary(dictionary, "Sales_Incl_GST_EXCL", CType(0, Decimal))
           Me._pointsEarned = TryGetValueFromDictionary(dictionary, "PointsEarned", CType(0, Double))
           Me._voucherRedeemed = TryGetValueFromDictionary(dictionary, "VoucherRedeemed", CType(0, Double))
           Me._vouchersOutstanding = TryGetValueFromDictionary(dictionary, "VouchersOutstanding", CType(0, Double))
           Me._vouchersExpired = TryGetValueFromDictionary(dictionary, "VouchersExpired", CType(0, Double))
           Me._obletia_ID = TryGetValueFromDictionary(dictionary, "Obletia_ID", CType(0, Long))
	End Sub

       ''' <summary>
       ''' Copies through the setters rather than the fields, so each property whose source value
       ''' differs from the new object's type default raises OnPropertyChanged. For example, a
       ''' source TransactionNumber of Long.MinValue differs from the starting 0, so it fires.
       ''' Strings are immutable and the rest are value types, so the copy shares no mutable state
       ''' with source. A Nothing source throws NullReferenceException on the first read.
       ''' </summary>
       Public Sub New(ByVal source As CustomerLoyaltyInformationExportClass)
           MyBase.New()
           Me.CardNumber = source.CardNumber
           Me.CustomerStatus = source.CustomerStatus
           Me.CustomerName = source.CustomerName
           Me.DateJoined = source.DateJoined
           Me.Gender = source.Gender
           Me.CustomerEmail = source.CustomerEmail
           Me.CustomerZip = source.CustomerZip
           Me.TransactionDate = source.TransactionDate
           Me.TransactionNumber = source.TransactionNumber
           Me.StoreName = source.StoreName
           Me.Sales_Incl_GST_EXCL = source.Sales_Incl_GST_EXCL
           Me.PointsEarned = source.PointsEarned
           Me.VoucherRedeemed = source.VoucherRedeemed
           Me.VouchersOutstanding = source.VouchersOutstanding
           Me.VouchersExpired = source.VouchersExpired
           Me.Obletia_ID = source.Obletia_ID
       End Sub
#End Region

#Region " Public Overrides "

''' <summary>
''' Built once and then returned as the same instance until a setter clears it. Values are boxed
''' copies taken at build time, so editing the returned dictionary does not write back to the
''' fields. Add throws ArgumentException on a repeated key, so a new property needs its own distinct
''' key here. XmlIgnore keeps the dictionary out of XML serialization.
''' </summary>
<System.Xml.Serialization.XmlIgnore()> _
Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
	Get
           If _items Is Nothing Then
               _items = New Dictionary(Of String, Object)
               _items.Add("CardNumber", _cardNumber)
               _items.Add("CustomerStatus", _customerStatus)
               _items.Add("CustomerName", _customerName)
               _items.Add("DateJoined", _dateJoined)
               _items.Add("Gender", _gender)
               _items.Add("CustomerEmail", _customerEmail)
               _items.Add("CustomerZip", _customerZip)
               _items.Add("TransactionDate", _transactionDate)
               _items.Add("TransactionNumber", _transactionNumber)
               _items.Add("StoreName", _storeName)
               _items.Add("Sales_Incl_GST_EXCL", _sales_Incl_GST_EXCL)
               _items.Add("PointsEarned", _pointsEarned)
               _items.Add("VoucherRedeemed", _voucherRedeemed)
               _items.Add("VouchersOutstanding", _vouchersOutstanding)
               _items.Add("VouchersExpired", _vouchersExpired)
               _items.Add("Obletia_ID", _obletia_ID)
           End If
           Return _items
	End Get
   End Property

#End Region

#Region " Public Shared Empty "
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private Shared _empty As CustomerLoyaltyInformationExportClass
       ''' <summary>
       ''' Built on first access and kept in _empty. Every later call returns that same instance, so
       ''' a change made through its setters is seen by all later callers.
       ''' </summary>
       Public Shared ReadOnly Property Empty() As CustomerLoyaltyInformationExportClass
           Get
               If _empty Is Nothing Then
                   Dim emptyInstance As New CustomerLoyaltyInformationExportClass()
                   ' Values go through the setters, so only those differing from the new object's
                   ' defaults change anything. The Nothing strings and zero numbers are no-ops,
                   ' TransactionNumber moves from 0 to Long.MinValue, and TransactionDate is set
                   ' to DATETIME_NULL.
                   With emptyInstance
                       .CardNumber  = Nothing
                       .CustomerStatus  = Nothing
                       .CustomerName  = Nothing
                       .DateJoined  = Nothing
                       .Gender  = Nothing
                       .CustomerEmail  = Nothing
                       .CustomerZip  = Nothing
                       .TransactionDate  = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                       .TransactionNumber  = Long.MinValue
                       .StoreName  = Nothing
                       .Sales_Incl_GST_EXCL  = 0
                       .PointsEarned  = 0
                       .VoucherRedeemed  = 0
                       .VouchersOutstanding  = 0
                       .VouchersExpired  = 0
                       .Obletia_ID  = 0
                   End With
                   _empty = emptyInstance
               End If
               Return _empty
           End Get
   End Property
#End Region


#Region " Public Shared PropertyInformation "
   ''' <summary>
   ''' Builds a fresh collection by reflection on every call, in the same order as Items.
   ''' Type.GetProperty returns Nothing for a name with no public property, so a renamed property
   ''' whose string is not updated here adds Nothing rather than failing.
   ''' </summary>
   Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
       Dim pic As New RENVATEC.Utilities.PropertyInfoCollection()
       With GetType(CustomerLoyaltyInformationExportClass)
           pic.Add(.GetProperty("CardNumber"))
           pic.Add(.GetProperty("CustomerStatus"))
           pic.Add(.GetProperty("CustomerName"))
           pic.Add(.GetProperty("DateJoined"))
           pic.Add(.GetProperty("Gender"))
           pic.Add(.GetProperty("CustomerEmail"))
           pic.Add(.GetProperty("CustomerZip"))
           pic.Add(.GetProperty("TransactionDate"))
           pic.Add(.GetProperty("TransactionNumber"))
           pic.Add(.GetProperty("StoreName"))
           pic.Add(.GetProperty("Sales_Incl_GST_EXCL"))
           pic.Add(.GetProperty("PointsEarned"))
           pic.Add(.GetProperty("VoucherRedeemed"))
           pic.Add(.GetProperty("VouchersOutstanding"))
           pic.Add(.GetProperty("VouchersExpired"))
           pic.Add(.GetProperty("Obletia_ID"))
       End With
       Return pic
   End Function

   ''' <summary>
   ''' Returns the full property set. The list's CreateReader passes it, with the list, to
   ''' MxBusinessObjectDataReader.
   ''' </summary>
   Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
       Return PropertyInformation()
   End Function
#End Region

End Class

''' <summary>
''' Offers the same loading, base-list, reader and copy members as
''' CustomerLoyaltyAllInformationExportClassList, but for this record type.
''' </summary>
<Serializable()> _
Public Class CustomerLoyaltyInformationExportClassList
	Inherits List(Of CustomerLoyaltyInformationExportClass)

	Public Sub New()
           MyBase.New()
	End Sub  

	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
           MyBase.New()
           Try
               ' Each row is loaded with closeAfterRead False, because True would make the element
               ' constructor close the reader after the first row. The Finally closes the reader
               ' only if it is still open and the caller asked, including when an element throws.
               While reader.Read
                   Me.Add(New CustomerLoyaltyInformationExportClass(reader, False))
               End While
           Finally
               If Not reader.IsClosed AndAlso closeAfterRead Then reader.Close()
           End Try
	End Sub

       Public Function ToBaseList() As List(Of EntityBase)
           ' ToArray copies references only, so the returned list shares these entity instances.
           Return New List(Of EntityBase)(Me.ToArray)
       End Function

       Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of CustomerLoyaltyInformationExportClass)
           Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of CustomerLoyaltyInformationExportClass)(Me, CustomerLoyaltyInformationExportClass.ReaderPropertyInformation)
       End Function

       Public Function Copy() As CustomerLoyaltyInformationExportClassList
           Dim result As New CustomerLoyaltyInformationExportClassList
           ' Each element goes through the copy constructor, so the result holds new objects whose
           ' setter calls do not affect this list. A Nothing element would throw in that
           ' constructor.
           For Each item As CustomerLoyaltyInformationExportClass In Me
               result.Add(New CustomerLoyaltyInformationExportClass(item))
           Next
           Return result
       End Function

End Class
