' Holds one record of a customer loyalty mailing: the send date, the customer's first and last
' name, card number, e-mail address and subject. Each value sits in a property backed by a private
' field. Instances are filled from a data reader row, an IDictionary, another instance or explicit
' arguments. The field-filling constructors write the fields directly, while the copy constructor
' goes through the setters. A setter that changes a value clears the cached Items dictionary and
' calls OnPropertyChanged, so Items is rebuilt from the current fields on its next read.
Imports Brinofen.Common.Data.DataHelper
Imports RENVATEC.Utilities

<Serializable()> Public Class CustomerLoyaltyEDMExportClass
Inherits Brinofen.Common.Domain.EntityBase
#Region "Properties"
	''' <summary>
	''' Created on the first read of Empty and returned by every later read of that property.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As CustomerLoyaltyEDMExportClass
	''' <summary>
	''' Cache of property name to value, built by Items; any setter that changes a value sets it
	''' back to Nothing so the next read rebuilds it.
	''' </summary>
	Private _items As Dictionary (Of String, Object)
	''' <inheritdoc/>
	Public Overridable Property DateSent () As DateTime
		Get
			Return _dateSent
		End Get
		Set (ByVal value As DateTime)
			' CObj boxes the DateTime, so it is never Nothing and only the middle test decides.
			' The field is replaced only when Equals reports a different value, so assigning the
			' same date neither clears the cache nor calls OnPropertyChanged.
			If ((CObj(_dateSent) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _dateSent.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_dateSent) Is Nothing)) Then
				_dateSent = value
				_items = Nothing
				OnPropertyChanged("DateSent")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dateSent As DateTime
	''' <inheritdoc/>
	Public Overridable Property CustomerFirstName () As String
		Get
			Return _customerFirstName
		End Get
		Set (ByVal value As String)
			' The three tests cover Nothing to text, text to different text, and text to Nothing.
			' The first test must stay first, because OrElse then skips the Equals call on a
			' Nothing field. Assigning an equal string, or Nothing over Nothing, changes nothing.
			If ((_customerFirstName Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _customerFirstName.Equals(value)) OrElse (value Is Nothing AndAlso Not _customerFirstName Is Nothing)) Then
				_customerFirstName = value
				_items = Nothing
				OnPropertyChanged("CustomerFirstName")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerFirstName As String
	''' <inheritdoc/>
	Public Overridable Property CustomerLastName () As String
		Get
			Return _customerLastName
		End Get
		Set (ByVal value As String)
			If ((_customerLastName Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _customerLastName.Equals(value)) OrElse (value Is Nothing AndAlso Not _customerLastName Is Nothing)) Then
				_customerLastName = value
				_items = Nothing
				OnPropertyChanged("CustomerLastName")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerLastName As String
	''' <inheritdoc/>
	Public Overridable Property CardNumber () As String
		Get
			Return _cardNumber
		End Get
		Set (ByVal value As String)
			If ((_cardNumber Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _cardNumber.Equals(value)) OrElse (value Is Nothing AndAlso Not _cardNumber Is Nothing)) Then
				_cardNumber = value
				_items = Nothing
				OnPropertyChanged("CardNumber")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cardNumber As String
	''' <inheritdoc/>
	Public Overridable Property CustomerEmail () As String
		Get
			Return _customerEmail
		End Get
		Set (ByVal value As String)
			If ((_customerEmail Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _customerEmail.Equals(value)) OrElse (value Is Nothing AndAlso Not _customerEmail Is Nothing)) Then
				_customerEmail = value
				_items = Nothing
				OnPropertyChanged("CustomerEmail")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerEmail As String
	''' <inheritdoc/>
	Public Overridable Property Subject () As String
		Get
			Return _subject
		End Get
		Set (ByVal value As String)
			If ((_subject Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _subject.Equals(value)) OrElse (value Is Nothing AndAlso Not _subject Is Nothing)) Then
				_subject = value
				_items = Nothing
				OnPropertyChanged("Subject")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _subject As String
#End Region
#Region "Constructors"
	Public Sub New ()
	End Sub
	''' <summary>
	''' Writes the fields directly, so no OnPropertyChanged call is made and the cache stays
	''' Nothing.
	''' </summary>
	Public Sub New (ByVal dateSent As DateTime, ByVal customerFirstName As String, ByVal customerLastName As String, ByVal cardNumber As String, ByVal customerEmail As String, ByVal subject As String)
		_dateSent = dateSent
		_customerFirstName = customerFirstName
		_customerLastName = customerLastName
		_cardNumber = cardNumber
		_customerEmail = customerEmail
		_subject = subject
	End Sub
	''' <inheritdoc/>
	Public Sub New (ByVal reader As IDataReader)
		' Passes True, so the reader is closed as soon as this one record is read; use the
		' two-argument overload when more rows must follow.
		Me.New(reader, True)
	End Sub
	''' <inheritdoc/>
	Public Sub New (ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		' Reads from the reader's current row, so the caller must already be positioned on it.
		' DATETIME_NULL for DateSent and Nothing for the strings are the defaults passed here.
		_dateSent = TryGetValueFromReader(reader, "DateSent", MxConstants.DATETIME_NULL)
		_customerFirstName = TryGetValueFromReader(reader, "CustomerFirstName", CType(Nothing, String))
		_customerLastName = TryGetValueFromReader(reader, "CustomerLastName", CType(Nothing, String))
		_cardNumber = TryGetValueFromReader(reader, "CardNumber", CType(Nothing, String))
		_customerEmail = TryGetValueFromReader(reader, "CustomerEmail", CType(Nothing, String))
		_subject = TryGetValueFromReader(reader, "Subject", CType(Nothing, String))
		If closeAfterRead Then
			reader.Close()
		End If
	End Sub
	''' <inheritdoc/>
	Public Sub New (ByVal dictionary As IDictionary)
		' Looks up each value with the property name as the key and passes the same defaults as
		' the reader constructor.
		_dateSent = TryGetValueFromDictionary(dictionary, "DateSent", MxConstants.DATETIME_NULL)
		_customerFirstName = TryGetValueFromDictionary(dictionary, "CustomerFirstName", CType(Nothing, String))
		_customerLastName = TryGetValueFromDictionary(dictionary, "CustomerLastName", CType(Nothing, String))
		_cardNumber = TryGetValueFromDictionary(dictionary, "CardNumber", CType(Nothing, String))
		_customerEmail = TryGetValueFromDictionary(dictionary, "CustomerEmail", CType(Nothing, String))
		_subject = TryGetValueFromDictionary(dictionary, "Subject", CType(Nothing, String))
	End Sub
	Public Sub New (ByVal source As CustomerLoyaltyEDMExportClass)
		' Assigns through the properties rather than the fields, so each value that differs from a
		' new instance's defaults goes through the change test and OnPropertyChanged. A Nothing
		' string in the source leaves the field at Nothing without a call, and a Nothing source
		' throws on the first read.
		DateSent = source.DateSent
		CustomerFirstName = source.CustomerFirstName
		CustomerLastName = source.CustomerLastName
		CardNumber = source.CardNumber
		CustomerEmail = source.CustomerEmail
		Subject = source.Subject
	End Sub
#End Region
#Region "Methods"
	<System.Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items As Dictionary (Of String, Object)
		Get
			' Built only on the first read after construction or after a change. Keys follow the
			' declaration order, and the DateTime is boxed as a copy taken at that moment.
			If _items Is Nothing Then
				_items = New Dictionary (Of String, Object)
				_items.Add("DateSent", _dateSent)
				_items.Add("CustomerFirstName", _customerFirstName)
				_items.Add("CustomerLastName", _customerLastName)
				_items.Add("CardNumber", _cardNumber)
				_items.Add("CustomerEmail", _customerEmail)
				_items.Add("Subject", _subject)
			End If
			Return _items
		End Get
	End Property
#End Region
#Region "Shared Methods"
	''' <summary>
	''' Gets an instance of <see cref="CustomerLoyaltyEDMExportClass"/>  containing default values.
	''' </summary>
	Public Shared ReadOnly Property Empty() As CustomerLoyaltyEDMExportClass
		Get
			' Every call after the first returns the same instance, so setting a property on it
			' changes what later callers of Empty see. Assigning Nothing to a new instance's
			' strings is no change, so those setters do nothing.
			If _empty Is Nothing Then
				Dim emptyInstance As New CustomerLoyaltyEDMExportClass
				With emptyInstance
					.DateSent = MxConstants.DATETIME_NULL
					.CustomerFirstName = Nothing
					.CustomerLastName = Nothing
					.CardNumber = Nothing
					.CustomerEmail = Nothing
					.Subject = Nothing
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property
	''' <summary>
	''' Gets a collection of the public properties contained in type <see cref="CustomerLoyaltyEDMExportClass"/> .
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim type As Type = GetType (CustomerLoyaltyEDMExportClass)
		Dim props As PropertyInfoCollection = New PropertyInfoCollection
		' GetProperty returns Nothing for a name with no matching public property, so these
		' strings must follow any renamed property.
		props.Add (type.GetProperty("DateSent"))
		props.Add (type.GetProperty("CustomerFirstName"))
		props.Add (type.GetProperty("CustomerLastName"))
		props.Add (type.GetProperty("CardNumber"))
		props.Add (type.GetProperty("CustomerEmail"))
		props.Add (type.GetProperty("Subject"))
		Return props
	End Function
	''' <summary>
	''' Gets a collection of the public properties contained in type <see cref="CustomerLoyaltyEDMExportClass"/>  to be used 
	''' with classes that implement <see cref="IMxBusinessObjectDataReader"/> .
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		' Returns a new collection with the same members in the same order as PropertyInformation.
		Return PropertyInformation()
	End Function
#End Region
End Class
