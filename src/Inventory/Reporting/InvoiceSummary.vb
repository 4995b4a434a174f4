' Carries one row of an invoice summary report as ten typed values, filled from the current row of
' a data reader, from a dictionary or from arguments, or set one at a time through properties.
' Each setter stores only a real change, then drops the cached Items dictionary and raises a
' change notification, so Items is rebuilt from the current values when next read. Empty supplies
' one shared placeholder instance. PropertyInformation lists the ten properties by reflection in
' the same order as Items, and the list class uses that set to expose rows as a data reader.
Imports Brinofen.Configuration
Imports RENVATEC.Utilities
Namespace Inventory.Reporting


	<Serializable()>
	Public Class InvoiceSummary
		Inherits Common.Domain.EntityBase

		''' <summary>
		''' Hidden from the debugger's variable view; the matching public properties show the same
		''' values.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _itemGroup As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _description As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _appliedDeliveryDate As DateTime
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _invoiceNumber As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _status As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _vendorNumber As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _vendorName As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _price As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _entity As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _entityiD As Long
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private Shared _empty As InvoiceSummary

		''' <summary>
		''' Cached name-to-value map behind Items; Nothing means it must be rebuilt, and each setter
		''' resets it to Nothing whenever it changes a value.
		''' </summary>
		Private _items As System.Collections.Generic.Dictionary(Of String, Object)

		Public Overridable Property ItemGroup() As String
			Get
				Return _itemGroup
			End Get
			Set(ByVal value As String)
				' AndAlso binds tighter than OrElse, so the test reads: was Nothing and now isn't,
				' or both set and unequal, or now Nothing and wasn't. String.Equals is ordinal and
				' case-sensitive, so "abc" to "ABC" counts as a change, while setting the same
				' text again raises nothing.
				If _itemGroup Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _itemGroup.Equals(value) OrElse value Is Nothing AndAlso _itemGroup IsNot Nothing) Then
					_itemGroup = value
					_items = Nothing
					OnPropertyChanged("ItemGroup")
				End If
			End Set
		End Property

		Public Overridable Property Description() As String
			Get
				Return _description
			End Get
			Set(ByVal value As String)
				If _description Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _description.Equals(value) OrElse value Is Nothing AndAlso _description IsNot Nothing) Then
					_description = value
					_items = Nothing
					OnPropertyChanged("Description")
				End If
			End Set
		End Property

		Public Overridable Property AppliedDeliveryDate() As DateTime
			Get
				Return _appliedDeliveryDate
			End Get
			Set(ByVal value As DateTime)
				' A boxed DateTime is never Nothing, so here only the Equals test decides whether
				' the value changed and the notification fires.
				If CObj(_appliedDeliveryDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _appliedDeliveryDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_appliedDeliveryDate) IsNot Nothing) Then
					_appliedDeliveryDate = value
					_items = Nothing
					OnPropertyChanged("AppliedDeliveryDate")
				End If
			End Set
		End Property

		Public Overridable Property InvoiceNumber() As String
			Get
				Return _invoiceNumber
			End Get
			Set(ByVal value As String)
				If _invoiceNumber Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _invoiceNumber.Equals(value) OrElse value Is Nothing AndAlso _invoiceNumber IsNot Nothing) Then
					_invoiceNumber = value
					_items = Nothing
					OnPropertyChanged("InvoiceNumber")
				End If
			End Set
		End Property

		Public Overridable Property Status() As String
			Get
				Return _status
			End Get
			Set(ByVal value As String)
				If _status Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _status.Equals(value) OrElse value Is Nothing AndAlso _status IsNot Nothing) Then
					_status = value
					_items = Nothing
					OnPropertyChanged("Status")
				End If
			End Set
		End Property

		Public Overridable Property VendorNumber() As String
			Get
				Return _vendorNumber
			End Get
			Set(ByVal value As String)
				If _vendorNumber Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _vendorNumber.Equals(value) OrElse value Is Nothing AndAlso _vendorNumber IsNot Nothing) Then
					_vendorNumber = value
					_items = Nothing
					OnPropertyChanged("VendorNumber")
				End If
			End Set
		End Property

		Public Overridable Property VendorName() As String
			Get
				Return _vendorName
			End Get
			Set(ByVal value As String)
				If _vendorName Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _vendorName.Equals(value) OrElse value Is Nothing AndAlso _vendorName IsNot Nothing) Then
					_vendorName = value
					_items = Nothing
					OnPropertyChanged("VendorName")
				End If
			End Set
		End Property

		Public Overridable Property Price() As Decimal
			Get
				Return _price
			End Get
			Set(ByVal value As Decimal)
				If CObj(_price) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _price.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_price) IsNot Nothing) Then
					_price = value
					_items = Nothing
					OnPropertyChanged("Price")
				End If
			End Set
		End Property

		Public Overridable Property Entity() As String
			Get
				Return _entity
			End Get
			Set(ByVal value As String)
				If _entity Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _entity.Equals(value) OrElse value Is Nothing AndAlso _entity IsNot Nothing) Then
					_entity = value
					_items = Nothing
					OnPropertyChanged("Entity")
				End If
			End Set
		End Property

		Public Overridable Property EntityiD() As Long
			Get
				Return _entityiD
			End Get
			Set(ByVal value As Long)
				' As with the other value-type setters, only Equals decides: 5 to 5 does nothing,
				' while 5 to 6 clears the cache and notifies.
				If CObj(_entityiD) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _entityiD.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_entityiD) IsNot Nothing) Then
					_entityiD = value
					_items = Nothing
					OnPropertyChanged("EntityiD")
				End If
			End Set
		End Property

		Public Sub New()
		End Sub

		''' <summary>
		''' Assigns fields directly and bypasses the setters, so no change notification is raised
		''' during construction.
		''' </summary>
		Public Sub New(ByVal itemGroup As String, ByVal description As String, ByVal appliedDeliveryDate As DateTime, ByVal invoiceNumber As String, ByVal status As String, ByVal vendorNumber As String, ByVal vendorName As String, ByVal price As Decimal, ByVal entity As String, ByVal entityiD As Long)
			_itemGroup = itemGroup
			_description = description
			_appliedDeliveryDate = appliedDeliveryDate
			_invoiceNumber = invoiceNumber
			_status = status
			_vendorNumber = vendorNumber
			_vendorName = vendorName
			_price = price
			_entity = entity
			_entityiD = entityiD
		End Sub

		Public Sub New(ByVal reader As System.Data.IDataReader)
			Me.New(reader, True)
		End Sub

		''' <summary>
		''' Reads only the row the reader is already on and never calls Read, so the caller must
		''' position the reader first.
		''' </summary>
		Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
			_itemGroup = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ItemGroup", Nothing)
			_description = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
			' Each read passes its own fallback as the third argument: Nothing for text,
			' MxConstants.DATETIME_NULL for the date, Decimal.MinValue for the price and 0 for the
			' id.
			_appliedDeliveryDate = Common.Data.DataHelper.TryGetValueFromReader(Of DateTime)(reader, "AppliedDeliveryDate", MxConstants.DATETIME_NULL)
			_invoiceNumber = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "InvoiceNumber", Nothing)
			_status = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Status", Nothing)
			_vendorNumber = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "VendorNumber", Nothing)
			_vendorName = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "VendorName", Nothing)
			_price = Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Price", Decimal.MinValue)
			_entity = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
			_entityiD = Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityiD", 0L)
			' Closes the reader after this single row when asked; the one-argument constructor
			' asks, which suits a lone row but not a loop over many.
			If closeAfterRead Then
				reader.Close()
			End If
		End Sub

		Public Sub New(ByVal dictionary As System.Collections.IDictionary)
			' Text fallbacks here are String.Empty, unlike Nothing in the reader constructor, so
			' the same missing value ends up as "" from a dictionary but Nothing from a reader.
			_itemGroup = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemGroup", String.Empty)
			_description = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
			_appliedDeliveryDate = Common.Data.DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "AppliedDeliveryDate", MxConstants.DATETIME_NULL)
			_invoiceNumber = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InvoiceNumber", String.Empty)
			_status = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Status", String.Empty)
			_vendorNumber = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorNumber", String.Empty)
			_vendorName = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorName", String.Empty)
			_price = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Price", Decimal.MinValue)
			_entity = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
			_entityiD = Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityiD", 0L)
		End Sub

		''' <summary>
		''' XmlIgnore keeps this computed map out of XML serialization; the individual properties
		''' carry the data.
		''' </summary>
		<System.Xml.Serialization.XmlIgnore()>
		Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
			Get
				' Built lazily from the fields in a fixed key order; value-type fields are boxed
				' into the map, so it is a snapshot until a setter clears it.
				If _items Is Nothing Then
					_items = New System.Collections.Generic.Dictionary(Of String, Object)
					_items.Add("ItemGroup", _itemGroup)
					_items.Add("Description", _description)
					_items.Add("AppliedDeliveryDate", _appliedDeliveryDate)
					_items.Add("InvoiceNumber", _invoiceNumber)
					_items.Add("Status", _status)
					_items.Add("VendorNumber", _vendorNumber)
					_items.Add("VendorName", _vendorName)
					_items.Add("Price", _price)
					_items.Add("Entity", _entity)
					_items.Add("EntityiD", _entityiD)
				End If
				Return _items
			End Get
		End Property


        Public Shared ReadOnly Property Empty() As InvoiceSummary
            Get
                ' The first call builds and stores the instance, and later calls return that same
                ' object.
                If _empty Is Nothing Then
                    Dim emptyInstance As New InvoiceSummary
                    ' Set through the properties, so each assignment runs the change check:
                    ' ItemGroup goes from Nothing to String.Empty and notifies, while EntityiD = 0
                    ' matches the default 0 and does nothing.
                    emptyInstance.ItemGroup = String.Empty
                    emptyInstance.Description = String.Empty
                    emptyInstance.AppliedDeliveryDate = MxConstants.DATETIME_NULL
                    emptyInstance.InvoiceNumber = String.Empty
                    emptyInstance.Status = String.Empty
                    emptyInstance.VendorNumber = String.Empty
                    emptyInstance.VendorName = String.Empty
                    ' Price uses Decimal.MinValue as its empty value, the same fallback the reader
                    ' and dictionary constructors use for a missing price.
                    emptyInstance.Price = Decimal.MinValue
                    emptyInstance.Entity = String.Empty
                    emptyInstance.EntityiD = 0
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
        
        ''' <summary>
        ''' Builds a fresh collection on each call; GetProperty returns Nothing for a name that
        ''' matches no public property, so these strings must follow any rename of the properties
        ''' above.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim retVal As New PropertyInfoCollection
            Dim thisType As Type = GetType(InvoiceSummary)
            retVal.Add(thisType.GetProperty("ItemGroup"))
            retVal.Add(thisType.GetProperty("Description"))
            retVal.Add(thisType.GetProperty("AppliedDeliveryDate"))
            retVal.Add(thisType.GetProperty("InvoiceNumber"))
            retVal.Add(thisType.GetProperty("Status"))
            retVal.Add(thisType.GetProperty("VendorNumber"))
            retVal.Add(thisType.GetProperty("VendorName"))
            retVal.Add(thisType.GetProperty("Price"))
            retVal.Add(thisType.GetProperty("Entity"))
            retVal.Add(thisType.GetProperty("EntityiD"))
            Return retVal
        End Function


        ''' <summary>
        ''' Returns the same ten properties as PropertyInformation; InvoiceSummaryList.CreateReader
        ''' uses this set for its reader's columns.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

    End Class
End Namespace
