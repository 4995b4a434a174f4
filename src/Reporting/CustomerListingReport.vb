' Holds one row of a customer listing report as a change-notifying entity with fifteen stored
' values, built from explicit arguments, an IDataReader row or a dictionary. Each setter writes
' its field only when the value differs, drops the cached Items dictionary and raises
' OnPropertyChanged, so the next Items read rebuilds it from current fields. Constructors write
' fields directly, so they raise no notifications and leave the cache empty. Address and
' MailAddress compose display text on every read. PropertyInformation lists the same fifteen
' properties by name, in the same order Items and the constructors use.
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Extensions
Imports System.Xml.Serialization


Namespace Reporting
	''' <summary>
	''' Items is marked XmlIgnore, so XML output carries only the fifteen read-write properties plus
	''' whatever EntityBase exposes.
	''' </summary>
	<Serializable()>
	Public Class CustomerListingReport
		Inherits EntityBase

		''' <summary>
		''' Backing fields for the fifteen stored values; the constructors assign these directly,
		''' bypassing the setters and their change notification.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _customerName As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _customerPhone As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _customerEmail As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _customerFullName As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _customerCell As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _customerMailAddress1 As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _customerMailAddress2 As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _customerMailAddress3 As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _customerMailCity As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _customerMailState As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _customerMailZip As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _customerWorkPhone As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _organizationName As String
		''' <summary>
		''' Integer.MinValue is the fallback both data constructors and Empty use when no status is
		''' supplied.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _customerStatus As Integer
		''' <summary>
		''' MxConstants.DATETIME_NULL is the fallback both data constructors and Empty use when no
		''' date is supplied.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _lastTransactionDate As DateTime
		''' <summary>
		''' One shared instance for the whole type, created on the first read of Empty and then
		''' handed to every caller.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private Shared _empty As CustomerListingReport
		''' <summary>
		''' Lazily built snapshot of the fields for Items; Nothing means it must be rebuilt, and
		''' every setter that changes a value sets it back to Nothing.
		''' </summary>
		Private _items As Dictionary(Of String, Object)


		''' <summary>
		''' Builds "city, state zip" and adds the comma only when the city is non-empty. For
		''' example, Springfield, IL and 62701 give "Springfield, IL 62701"; with no city the result
		''' is " IL 62701", leading space included, since the format's spaces are fixed.
		''' String.Format renders Nothing arguments as empty text.
		''' </summary>
		Public ReadOnly Property Address() As String
			Get
				Return String.Format("{0}{1} {2} {3}", CustomerMailCity, If(String.IsNullOrEmpty(CustomerMailCity), "", ","), CustomerMailState, CustomerMailZip)
			End Get
		End Property

		''' <summary>
		''' Joins only the second and third address lines, never the first, putting ", " between
		''' them only when both are non-empty. "Suite 4" and "Bldg B" give "Suite 4, Bldg B"; with
		''' only "Bldg B" the result is "Bldg B", and with neither it is empty.
		''' </summary>
		Public ReadOnly Property MailAddress() As String
			Get
				Dim delimiter As String = If(String.IsNullOrEmpty(CustomerMailAddress2), "", If(String.IsNullOrEmpty(CustomerMailAddress3), "", ", "))
				Return String.Format("{0}{1}{2}", CustomerMailAddress2, delimiter, CustomerMailAddress3)
			End Get
		End Property

		Public Overridable Property CustomerName() As String
			Get
				Return _customerName
			End Get
			Set(ByVal value As String)
				' The three clauses cover Nothing to value, value to a different value, and value
				' to Nothing. Order matters: when the old value is Nothing and the new one is not,
				' the first clause short-circuits, so Equals is never called on Nothing. String
				' Equals is ordinal and case-sensitive, so "smith" replacing "Smith" counts as a
				' change, while Nothing replacing Nothing, or an equal string, does nothing.
				If (_customerName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerName.Equals(value)) OrElse (value Is Nothing AndAlso _customerName IsNot Nothing) Then
					_customerName = value
					' Clearing the cache here keeps Items from returning the old value after the
					' change.
					_items = Nothing
					' The notification fires only after the field and cache are updated, so
					' handlers reading the property or Items see the new value.
					OnPropertyChanged("CustomerName")
				End If
			End Set
		End Property

		Public Overridable Property CustomerPhone() As String
			Get
				Return _customerPhone
			End Get
			Set(ByVal value As String)
				' Same three-case change test as CustomerName; every string setter below follows
				' this pattern with its own field and property name.
				If (_customerPhone Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerPhone.Equals(value)) OrElse (value Is Nothing AndAlso _customerPhone IsNot Nothing) Then
					_customerPhone = value
					_items = Nothing
					OnPropertyChanged("CustomerPhone")
				End If
			End Set
		End Property

		Public Overridable Property CustomerEmail() As String
			Get
				Return _customerEmail
			End Get
			Set(ByVal value As String)
				If (_customerEmail Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerEmail.Equals(value)) OrElse (value Is Nothing AndAlso _customerEmail IsNot Nothing) Then
					_customerEmail = value
					_items = Nothing
					OnPropertyChanged("CustomerEmail")
				End If
			End Set
		End Property

		Public Overridable Property CustomerFullName() As String
			Get
				Return _customerFullName
			End Get
			Set(ByVal value As String)
				If (_customerFullName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerFullName.Equals(value)) OrElse (value Is Nothing AndAlso _customerFullName IsNot Nothing) Then
					_customerFullName = value
					_items = Nothing
					OnPropertyChanged("CustomerFullName")
				End If
			End Set
		End Property

		Public Overridable Property CustomerCell() As String
			Get
				Return _customerCell
			End Get
			Set(ByVal value As String)
				If (_customerCell Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerCell.Equals(value)) OrElse (value Is Nothing AndAlso _customerCell IsNot Nothing) Then
					_customerCell = value
					_items = Nothing
					OnPropertyChanged("CustomerCell")
				End If
			End Set
		End Property

		Public Overridable Property CustomerMailAddress1() As String
			Get
				Return _customerMailAddress1
			End Get
			Set(ByVal value As String)
				If (_customerMailAddress1 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerMailAddress1.Equals(value)) OrElse (value Is Nothing AndAlso _customerMailAddress1 IsNot Nothing) Then
					_customerMailAddress1 = value
					' The other string setters likewise discard the Items cache before notifying.
					_items = Nothing
					OnPropertyChanged("CustomerMailAddress1")
				End If
			End Set
		End Property

		Public Overridable Property CustomerMailAddress2() As String
			Get
				Return _customerMailAddress2
			End Get
			Set(ByVal value As String)
				If (_customerMailAddress2 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerMailAddress2.Equals(value)) OrElse (value Is Nothing AndAlso _customerMailAddress2 IsNot Nothing) Then
					_customerMailAddress2 = value
					_items = Nothing
					OnPropertyChanged("CustomerMailAddress2")
				End If
			End Set
		End Property

		Public Overridable Property CustomerMailAddress3() As String
			Get
				Return _customerMailAddress3
			End Get
			Set(ByVal value As String)
				If (_customerMailAddress3 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerMailAddress3.Equals(value)) OrElse (value Is Nothing AndAlso _customerMailAddress3 IsNot Nothing) Then
					_customerMailAddress3 = value
					_items = Nothing
					OnPropertyChanged("CustomerMailAddress3")
				End If
			End Set
		End Property

		Public Overridable Property CustomerMailCity() As String
			Get
				Return _customerMailCity
			End Get
			Set(ByVal value As String)
				If (_customerMailCity Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerMailCity.Equals(value)) OrElse (value Is Nothing AndAlso _customerMailCity IsNot Nothing) Then
					_customerMailCity = value
					_items = Nothing
					OnPropertyChanged("CustomerMailCity")
				End If
			End Set
		End Property

		Public Overridable Property CustomerMailState() As String
			Get
				Return _customerMailState
			End Get
			Set(ByVal value As String)
				If (_customerMailState Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerMailState.Equals(value)) OrElse (value Is Nothing AndAlso _customerMailState IsNot Nothing) Then
					_customerMailState = value
					_items = Nothing
					OnPropertyChanged("CustomerMailState")
				End If
			End Set
		End Property

		Public Overridable Property CustomerMailZip() As String
			Get
				Return _customerMailZip
			End Get
			Set(ByVal value As String)
				If (_customerMailZip Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerMailZip.Equals(value)) OrElse (value Is Nothing AndAlso _customerMailZip IsNot Nothing) Then
					_customerMailZip = value
					_items = Nothing
					OnPropertyChanged("CustomerMailZip")
				End If
			End Set
		End Property

		Public Overridable Property CustomerWorkPhone() As String
			Get
				Return _customerWorkPhone
			End Get
			Set(ByVal value As String)
				If (_customerWorkPhone Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerWorkPhone.Equals(value)) OrElse (value Is Nothing AndAlso _customerWorkPhone IsNot Nothing) Then
					_customerWorkPhone = value
					_items = Nothing
					OnPropertyChanged("CustomerWorkPhone")
				End If
			End Set
		End Property

		Public Overridable Property OrganizationName() As String
			Get
				Return _organizationName
			End Get
			Set(ByVal value As String)
				' Organization name follows the same change rule; the dictionary constructor
				' defaults it to empty text, while the reader constructor falls back to Nothing.
				If (_organizationName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _organizationName.Equals(value)) OrElse (value Is Nothing AndAlso _organizationName IsNot Nothing) Then
					_organizationName = value
					_items = Nothing
					OnPropertyChanged("OrganizationName")
				End If
			End Set
		End Property

		Public Overridable Property CustomerStatus() As Integer
			Get
				Return _customerStatus
			End Get
			Set(ByVal value As Integer)
				' CObj boxes the Integer, and a boxed value is never Nothing, so only the middle
				' clause can be true: the setter acts exactly when the new status differs from the
				' stored one.
				If (CObj(_customerStatus) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _customerStatus.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_customerStatus) IsNot Nothing) Then
					_customerStatus = value
					_items = Nothing
					OnPropertyChanged("CustomerStatus")
				End If
			End Set
		End Property

		Public Overridable Property LastTransactionDate() As DateTime
			Get
				Return _lastTransactionDate
			End Get
			Set(ByVal value As DateTime)
				' As with CustomerStatus, boxing a DateTime never yields Nothing, so the test
				' reduces to DateTime.Equals, which compares ticks; a value differing only by a
				' fraction of a second still counts as a change.
				If (CObj(_lastTransactionDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _lastTransactionDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_lastTransactionDate) IsNot Nothing) Then
					_lastTransactionDate = value
					_items = Nothing
					OnPropertyChanged("LastTransactionDate")
				End If
			End Set
		End Property

		''' <summary>
		''' Leaves strings as Nothing, the status as 0 and the date at its default, unlike the
		''' fallbacks the data constructors use.
		''' </summary>
		Public Sub New()
		End Sub

		''' <summary>
		''' Assigns every field directly in declaration order; no change notification is raised, and
		''' Items is built on first read.
		''' </summary>
		Public Sub New(ByVal customerName As String, ByVal customerPhone As String, ByVal customerEmail As String, ByVal customerFullName As String, ByVal customerCell As String, ByVal customerMailAddress1 As String, ByVal customerMailAddress2 As String, ByVal customerMailAddress3 As String, ByVal customerMailCity As String, ByVal customerMailState As String, ByVal customerMailZip As String, ByVal customerWorkPhone As String, ByVal organizationName As String, ByVal customerStatus As Integer, ByVal lastTransactionDate As DateTime)
			_customerName = customerName
			_customerPhone = customerPhone
			_customerEmail = customerEmail
			_customerFullName = customerFullName
			_customerCell = customerCell
			_customerMailAddress1 = customerMailAddress1
			_customerMailAddress2 = customerMailAddress2
			_customerMailAddress3 = customerMailAddress3
			_customerMailCity = customerMailCity
			_customerMailState = customerMailState
			_customerMailZip = customerMailZip
			_customerWorkPhone = customerWorkPhone
			_organizationName = organizationName
			_customerStatus = customerStatus
			_lastTransactionDate = lastTransactionDate
		End Sub

		''' <summary>
		''' Delegates with closeAfterRead set to True, so the reader is closed once this single row
		''' has been taken.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader)
			Me.New(reader, True)
		End Sub

		''' <summary>
		''' The constructor never calls Read on the reader. Each column name matches its property
		''' name, and the third argument is the fallback passed to DataHelper: Nothing for strings,
		''' Integer.MinValue for the status, DATETIME_NULL for the date. Pass False for
		''' closeAfterRead to build several objects from one reader, because a closed reader yields
		''' no further rows.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			_customerName = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerName", Nothing)
			_customerPhone = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerPhone", Nothing)
			_customerEmail = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerEmail", Nothing)
			_customerFullName = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerFullName", Nothing)
			_customerCell = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerCell", Nothing)
			_customerMailAddress1 = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerMailAddress1", Nothing)
			_customerMailAddress2 = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerMailAddress2", Nothing)
			_customerMailAddress3 = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerMailAddress3", Nothing)
			_customerMailCity = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerMailCity", Nothing)
			_customerMailState = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerMailState", Nothing)
			_customerMailZip = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerMailZip", Nothing)
			_customerWorkPhone = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerWorkPhone", Nothing)
			_organizationName = DataHelper.TryGetValueFromReader(Of String)(reader, "OrganizationName", Nothing)
			_customerStatus = DataHelper.TryGetValueFromReader(Of Integer)(reader, "CustomerStatus", Integer.MinValue)
			_lastTransactionDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "LastTransactionDate", MxConstants.DATETIME_NULL)
			' The close happens only after all fifteen values are read, so every column lookup
			' runs against the open reader.
			If closeAfterRead Then
				reader.Close()
			End If
		End Sub

		''' <summary>
		''' Uses the same key names as the reader constructor, but the string fallback is
		''' String.Empty instead of Nothing. That gives a later setter call a different old value to
		''' compare against, though Address and MailAddress treat Nothing and empty alike.
		''' </summary>
		Public Sub New(ByVal dictionary As IDictionary)
			_customerName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CustomerName", String.Empty)
			_customerPhone = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CustomerPhone", String.Empty)
			_customerEmail = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CustomerEmail", String.Empty)
			_customerFullName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CustomerFullName", String.Empty)
			_customerCell = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CustomerCell", String.Empty)
			_customerMailAddress1 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CustomerMailAddress1", String.Empty)
			_customerMailAddress2 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CustomerMailAddress2", String.Empty)
			_customerMailAddress3 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CustomerMailAddress3", String.Empty)
			_customerMailCity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CustomerMailCity", String.Empty)
			_customerMailState = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CustomerMailState", String.Empty)
			_customerMailZip = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CustomerMailZip", String.Empty)
			_customerWorkPhone = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CustomerWorkPhone", String.Empty)
			_organizationName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "OrganizationName", String.Empty)
			_customerStatus = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "CustomerStatus", Integer.MinValue)
			_lastTransactionDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "LastTransactionDate", MxConstants.DATETIME_NULL)
		End Sub

		''' <summary>
		''' Reused on each read until a setter clears it; keys equal the property names, and
		''' CustomerStatus and LastTransactionDate are stored boxed.
		''' </summary>
		<XmlIgnore()>
		Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
			Get
				' The fields are snapshotted only here, so the dictionary reflects field values as
				' of the first read after the last change.
				If _items Is Nothing Then
					_items = New Dictionary(Of String, Object)()
					_items.Add("CustomerName", _customerName)
					_items.Add("CustomerPhone", _customerPhone)
					_items.Add("CustomerEmail", _customerEmail)
					_items.Add("CustomerFullName", _customerFullName)
					_items.Add("CustomerCell", _customerCell)
					_items.Add("CustomerMailAddress1", _customerMailAddress1)
					_items.Add("CustomerMailAddress2", _customerMailAddress2)
					_items.Add("CustomerMailAddress3", _customerMailAddress3)
					_items.Add("CustomerMailCity", _customerMailCity)
					_items.Add("CustomerMailState", _customerMailState)
					_items.Add("CustomerMailZip", _customerMailZip)
					_items.Add("CustomerWorkPhone", _customerWorkPhone)
					_items.Add("OrganizationName", _organizationName)
					_items.Add("CustomerStatus", _customerStatus)
					_items.Add("LastTransactionDate", _lastTransactionDate)
				End If
				' The same dictionary instance is handed to every caller until a setter discards
				' it, so entries a caller adds or edits stay visible to later readers until then.
				Return _items
			End Get
		End Property

		''' <summary>
		''' The shared instance is filled through the setters rather than the fields, so each
		''' assignment runs the change test and may raise OnPropertyChanged. Because one instance is
		''' shared, changing a property on it changes what every later caller of Empty sees.
		''' </summary>
		Public Shared ReadOnly Property Empty() As CustomerListingReport
			Get
				' The instance is built only once; later calls skip straight to the return.
				If _empty Is Nothing Then
					Dim emptyInstance As New CustomerListingReport()
					With emptyInstance
						' Each string setter moves its field from Nothing to String.Empty, so each
						' counts as a change under the setter's test.
						.CustomerName = String.Empty
						.CustomerPhone = String.Empty
						.CustomerEmail = String.Empty
						.CustomerFullName = String.Empty
						.CustomerCell = String.Empty
						.CustomerMailAddress1 = String.Empty
						.CustomerMailAddress2 = String.Empty
						.CustomerMailAddress3 = String.Empty
						.CustomerMailCity = String.Empty
						.CustomerMailState = String.Empty
						.CustomerMailZip = String.Empty
						.CustomerWorkPhone = String.Empty
						.OrganizationName = String.Empty
						' Moves the status from its default of 0 to Integer.MinValue, matching the
						' fallback the data constructors use.
						.CustomerStatus = Integer.MinValue
						.LastTransactionDate = MxConstants.DATETIME_NULL
					End With
					_empty = emptyInstance
				End If
				Return _empty
			End Get
		End Property

		''' <summary>
		''' Builds a new collection on every call, looking each property up by name through
		''' reflection, so renaming a property also means changing its string here. Address,
		''' MailAddress and Items are left out; only the fifteen stored properties appear, in the
		''' same order Items adds them.
		''' </summary>
		Public Shared Function PropertyInformation() As PropertyInfoCollection
			Dim properties As New PropertyInfoCollection()
			Dim reportType As Type = GetType(CustomerListingReport)
			properties.Add(reportType.GetProperty("CustomerName"))
			properties.Add(reportType.GetProperty("CustomerPhone"))
			properties.Add(reportType.GetProperty("CustomerEmail"))
			properties.Add(reportType.GetProperty("CustomerFullName"))
			properties.Add(reportType.GetProperty("CustomerCell"))
			properties.Add(reportType.GetProperty("CustomerMailAddress1"))
			properties.Add(reportType.GetProperty("CustomerMailAddress2"))
			properties.Add(reportType.GetProperty("CustomerMailAddress3"))
			properties.Add(reportType.GetProperty("CustomerMailCity"))
			properties.Add(reportType.GetProperty("CustomerMailState"))
			properties.Add(reportType.GetProperty("CustomerMailZip"))
			properties.Add(reportType.GetProperty("CustomerWorkPhone"))
			properties.Add(reportType.GetProperty("OrganizationName"))
			properties.Add(reportType.GetProperty("CustomerStatus"))
			properties.Add(reportType.GetProperty("LastTransactionDate"))
			Return properties
		End Function

		''' <summary>
		''' Returns the same fifteen properties, so the reader-facing column set matches the general
		''' one exactly.
		''' </summary>
		Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
			Return PropertyInformation()
		End Function

	End Class
End Namespace
