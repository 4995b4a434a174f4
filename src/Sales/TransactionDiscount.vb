' Holds one discount line of a sales transaction, filled from explicit arguments, the current row
' of a data reader, a dictionary of named values, or the property setters. Each setter stores a
' value only when it differs from the current one, then drops the cached Items dictionary and
' raises a property-changed notification, so Items is rebuilt from the fields on its next read.
' Unset numeric fields use the MinValue of their type, which are the values the shared Empty
' instance holds, while the nullable fields use Nothing. Items, the constructors and
' PropertyInformation all cover the same thirteen properties in the same order.
Imports System.Data
Imports Brinofen.Common.Data.DataHelper
Imports System.Collections.ObjectModel
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Sales
	<Serializable()> _
	Public Class TransactionDiscount
		Inherits EntityBase
		Implements IFinancialDetail

		''' <summary>
		''' Backing fields are hidden from the debugger's variable windows, so inspect the
		''' properties instead; a new instance starts with 0 in numeric fields and Nothing elsewhere
		''' until a constructor or Empty sets them.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _transactionDiscountID As Int64
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _transactionSummaryID As Int64
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _discountTypeID As Int16
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _amount As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _quantity As Double
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _sequenceNo As Integer
		''' <summary>
		''' Nothing means no sales item ID is set; its setter compares through HasValue so that
		''' clearing it counts as a change.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _transactionSalesItemID As Nullable(Of Int64)
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _tax As Nullable(Of Decimal)
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _code As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _description As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _comment As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _authoriserID As Nullable(Of Int32)
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _authoriserName As String
		''' <summary>
		''' Built on first read of Empty and then returned to every caller, so all callers share one
		''' instance.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private Shared _empty As TransactionDiscount

		''' <summary>
		''' Exposes the discount's own ID to code that works through IFinancialDetail, so it can
		''' read discount and payment IDs the same way.
		''' </summary>
		Public ReadOnly Property FinancialRecordID() As Int64 Implements IFinancialDetail.FinancialRecordID
			Get
				Return _transactionDiscountID
			End Get
		End Property

		Public Overridable Property TransactionDiscountID() As Int64
			Get
				Return _transactionDiscountID
			End Get
			Set(ByVal value As Int64)
				' A boxed Int64 is never Nothing, so only the middle Equals test can pass. The
				' field is stored, Items is dropped and the event fires only when the ID really
				' changes, and assigning the same ID again does nothing.
				If (CObj(_transactionDiscountID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
				(CObj(value) IsNot Nothing AndAlso Not _transactionDiscountID.Equals(value)) OrElse _
				(CObj(value) Is Nothing AndAlso CObj(_transactionDiscountID) IsNot Nothing) Then
					_transactionDiscountID = value

					'reset the items collection in case something has changed
					_items = Nothing
					OnPropertyChanged("TransactionDiscountID")
				End If
			End Set
		End Property

		Public Overridable Property TransactionSummaryID() As Int64
			Get
				Return _transactionSummaryID
			End Get
			Set(ByVal value As Int64)
				If (CObj(_transactionSummaryID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
				(CObj(value) IsNot Nothing AndAlso Not _transactionSummaryID.Equals(value)) OrElse _
				(CObj(value) Is Nothing AndAlso CObj(_transactionSummaryID) IsNot Nothing) Then
					_transactionSummaryID = value

					'reset the items collection in case something has changed
					_items = Nothing
					OnPropertyChanged("TransactionSummaryID")
				End If
			End Set
		End Property

		Public Overridable Property DiscountTypeID() As Int16
			Get
				Return _discountTypeID
			End Get
			Set(ByVal value As Int16)
				If (CObj(_discountTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
				(CObj(value) IsNot Nothing AndAlso Not _discountTypeID.Equals(value)) OrElse _
				(CObj(value) Is Nothing AndAlso CObj(_discountTypeID) IsNot Nothing) Then
					_discountTypeID = value

					'reset the items collection in case something has changed
					_items = Nothing
					OnPropertyChanged("DiscountTypeID")
				End If
			End Set
		End Property

		Public Overridable Property Amount() As Decimal
			Get
				Return _amount
			End Get
			Set(ByVal value As Decimal)
				' Decimal.Equals compares numeric value and ignores scale: with 1.0 stored,
				' assigning 1.00 is no change, so 1.0 is kept and no event is raised.
				If (CObj(_amount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
				(CObj(value) IsNot Nothing AndAlso Not _amount.Equals(value)) OrElse _
				(CObj(value) Is Nothing AndAlso CObj(_amount) IsNot Nothing) Then
					_amount = value

					'reset the items collection in case something has changed
					_items = Nothing
					OnPropertyChanged("Amount")
				End If
			End Set
		End Property

		Public Overridable Property Quantity() As Double
			Get
				Return _quantity
			End Get
			Set(ByVal value As Double)
				' Double.Equals treats 0.0 and -0.0 as equal and NaN as equal to NaN, so neither
				' of those reassignments raises an event.
				If (CObj(_quantity) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
				(CObj(value) IsNot Nothing AndAlso Not _quantity.Equals(value)) OrElse _
				(CObj(value) Is Nothing AndAlso CObj(_quantity) IsNot Nothing) Then
					_quantity = value

					'reset the items collection in case something has changed
					_items = Nothing
					OnPropertyChanged("Quantity")
				End If
			End Set
		End Property

		Public Overridable Property SequenceNo() As Integer
			Get
				Return _sequenceNo
			End Get
			Set(ByVal value As Integer)
				If (CObj(_sequenceNo) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
				(CObj(value) IsNot Nothing AndAlso Not _sequenceNo.Equals(value)) OrElse _
				(CObj(value) Is Nothing AndAlso CObj(_sequenceNo) IsNot Nothing) Then
					_sequenceNo = value

					'reset the items collection in case something has changed
					_items = Nothing
					OnPropertyChanged("SequenceNo")
				End If
			End Set
		End Property

		Public Overridable Property TransactionSalesItemID() As Nullable(Of Int64)
			Get
				Return _transactionSalesItemID
			End Get
			Set(ByVal value As Nullable(Of Int64))
				' Trace: with 7 stored, assigning Nothing gives 7.Equals(Nothing) = False, so it
				' is a change; Nothing over Nothing passes neither test and is skipped.
				If (Not _transactionSalesItemID.HasValue AndAlso value.HasValue) OrElse _
					(_transactionSalesItemID.HasValue AndAlso Not _transactionSalesItemID.Value.Equals(CObj(value))) Then
					_transactionSalesItemID = value

					'reset the items collection in case something has changed
					_items = Nothing
					OnPropertyChanged("TransactionSalesItemID")
				End If
			End Set
		End Property

		Public Overridable Property Tax() As Nullable(Of Decimal)
			Get
				Return _tax
			End Get
			Set(ByVal value As Nullable(Of Decimal))
				' Same test as TransactionSalesItemID: with 5.00 stored, assigning Nothing clears
				' Tax and raises the event, and assigning 5.0 does not, because the decimal values
				' are equal.
				If (Not _tax.HasValue AndAlso value.HasValue) OrElse _
					(_tax.HasValue AndAlso Not _tax.Value.Equals(CObj(value))) Then
					_tax = value

					'reset the items collection in case something has changed
					_items = Nothing
					OnPropertyChanged("Tax")
				End If
			End Set
		End Property

		Public Overridable Property Code() As String
			Get
				Return _code
			End Get
			Set(ByVal value As String)
				' String.Equals here is ordinal and case-sensitive, so "abc" to "ABC" is a change,
				' and so is Nothing to String.Empty.
				If (_code Is Nothing AndAlso value IsNot Nothing) OrElse _
				(value IsNot Nothing AndAlso Not _code.Equals(value)) OrElse _
				(value Is Nothing AndAlso _code IsNot Nothing) Then
					_code = value

					'reset the items collection in case something has changed
					_items = Nothing
					OnPropertyChanged("Code")
				End If
			End Set
		End Property

		Public Overridable Property Description() As String
			Get
				Return _description
			End Get
			Set(ByVal value As String)
				If (_description Is Nothing AndAlso value IsNot Nothing) OrElse _
				(value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse _
				(value Is Nothing AndAlso _description IsNot Nothing) Then
					_description = value

					'reset the items collection in case something has changed
					_items = Nothing
					OnPropertyChanged("Description")
				End If
			End Set
		End Property

		Public Overridable Property Comment() As String
			Get
				Return _comment
			End Get
			Set(ByVal value As String)
				If (_comment Is Nothing AndAlso value IsNot Nothing) OrElse _
				(value IsNot Nothing AndAlso Not _comment.Equals(value)) OrElse _
				(value Is Nothing AndAlso _comment IsNot Nothing) Then
					_comment = value

					'reset the items collection in case something has changed
					_items = Nothing
					OnPropertyChanged("Comment")
				End If
			End Set
		End Property

		Public Overridable Property AuthoriserID() As Nullable(Of Int32)
			Get
				Return _authoriserID
			End Get
			Set(ByVal value As Nullable(Of Int32))
				If (Not _authoriserID.HasValue AndAlso value.HasValue) OrElse _
					(_authoriserID.HasValue AndAlso Not _authoriserID.Value.Equals(CObj(value))) Then
					_authoriserID = value

					'reset the items collection in case something has changed
					_items = Nothing
					OnPropertyChanged("AuthoriserID")
				End If
			End Set
		End Property

		Public Overridable Property AuthoriserName() As String
			Get
				Return _authoriserName
			End Get
			Set(ByVal value As String)
				If (_authoriserName Is Nothing AndAlso value IsNot Nothing) OrElse _
				(value IsNot Nothing AndAlso Not _authoriserName.Equals(value)) OrElse _
				(value Is Nothing AndAlso _authoriserName IsNot Nothing) Then
					_authoriserName = value

					'reset the items collection in case something has changed
					_items = Nothing
					OnPropertyChanged("AuthoriserName")
				End If
			End Set
		End Property

		''' <summary>
		''' Leaves the fields at their type defaults (0 and Nothing), not at the MinValue values
		''' that Empty uses.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Assigns fields directly, bypassing the setters, so no PropertyChanged is raised while
		''' the object is built.
		''' </summary>
		Public Sub New(ByVal transactionDiscountID As Int64, ByVal transactionSummaryID As Int64, _
		ByVal discountTypeID As Int16, ByVal amount As Decimal, ByVal quantity As Double, ByVal sequenceNo As Integer, _
		ByVal transactionSalesItemID As Nullable(Of Int64), ByVal tax As Nullable(Of Decimal), _
		ByVal code As String, ByVal description As String, ByVal comment As String, ByVal authoriserID As Nullable(Of Int32), _
		ByVal authoriserName As String)
			MyBase.New()

			_transactionDiscountID = transactionDiscountID
			_transactionSummaryID = transactionSummaryID
			_discountTypeID = discountTypeID
			_amount = amount
			_quantity = quantity
			_sequenceNo = sequenceNo
			_transactionSalesItemID = transactionSalesItemID
			_tax = tax
			_code = code
			_description = description
			_comment = comment
			_authoriserID = authoriserID
			_authoriserName = authoriserName
		End Sub

		''' <summary>
		''' Closes the reader after this single row, so it cannot be used to load several rows from
		''' one reader.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader)
			Me.New(reader, True)
		End Sub

		''' <summary>
		''' The reader must already be positioned on the row to load. Pass False for closeAfterRead
		''' when looping over rows, so the reader stays open for the next Read.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			MyBase.New()
			_transactionDiscountID = TryGetValueFromReader(reader, "TransactionDiscountID", Int64.MinValue)
			_transactionSummaryID = TryGetValueFromReader(reader, "TransactionSummaryID", Int64.MinValue)
			_discountTypeID = TryGetValueFromReader(reader, "DiscountTypeID", Int16.MinValue)
			_amount = TryGetValueFromReader(reader, "Amount", Decimal.MinValue)
			_quantity = TryGetValueFromReader(reader, "Quantity", Double.MinValue)
			_sequenceNo = TryGetValueFromReader(reader, "SequenceNo", Int32.MinValue)
			' The explicit type argument gives the helper its type, because a bare Nothing default
			' carries none; CType(Nothing, String) does the same for the string columns.
			_transactionSalesItemID = TryGetValueFromReader(Of Nullable(Of Int64))(reader, "TransactionSalesItemID", Nothing)
			_tax = TryGetValueFromReader(Of Nullable(Of Decimal))(reader, "Tax", Nothing)
			_code = TryGetValueFromReader(reader, "Code", CType(Nothing, String))
			_description = TryGetValueFromReader(reader, "Description", CType(Nothing, String))
			_comment = TryGetValueFromReader(reader, "Comment", CType(Nothing, String))
			_authoriserID = TryGetValueFromReader(Of Nullable(Of Int32))(reader, "AuthoriserID", Nothing)
			_authoriserName = TryGetValueFromReader(reader, "AuthoriserName", CType(Nothing, String))

			If closeAfterRead Then reader.Close()
		End Sub

		''' <summary>
		''' Same keys and numeric defaults as the reader constructor, but the string fallbacks here
		''' are String.Empty where the reader passes Nothing.
		''' </summary>
		Public Sub New(ByVal dictionary As IDictionary)
			MyBase.New()
			_transactionDiscountID = TryGetValueFromDictionary(dictionary, "TransactionDiscountID", Int64.MinValue)
			_transactionSummaryID = TryGetValueFromDictionary(dictionary, "TransactionSummaryID", Int64.MinValue)
			_discountTypeID = TryGetValueFromDictionary(dictionary, "DiscountTypeID", Int16.MinValue)
			_amount = TryGetValueFromDictionary(dictionary, "Amount", Decimal.MinValue)
			_quantity = TryGetValueFromDictionary(dictionary, "Quantity", Double.MinValue)
			_sequenceNo = TryGetValueFromDictionary(dictionary, "SequenceNo", Int32.MinValue)
			_transactionSalesItemID = TryGetValueFromDictionary(Of Nullable(Of Int64))(dictionary, "TransactionSalesItemID", Nothing)
			_tax = TryGetValueFromDictionary(Of Nullable(Of Decimal))(dictionary, "Tax", Nothing)
			_code = TryGetValueFromDictionary(dictionary, "Code", String.Empty)
			_description = TryGetValueFromDictionary(dictionary, "Description", String.Empty)
			_comment = TryGetValueFromDictionary(dictionary, "Comment", String.Empty)
			_authoriserID = TryGetValueFromDictionary(Of Nullable(Of Int32))(dictionary, "AuthoriserID", Nothing)
			_authoriserName = TryGetValueFromDictionary(dictionary, "AuthoriserName", String.Empty)
		End Sub

		''' <summary>
		''' Cached name-to-value map, rebuilt lazily and cleared by every setter that changes a
		''' value.
		''' </summary>
		Private _items As Dictionary(Of String, Object)
		''' <summary>
		''' Kept out of XML serialization because it only repeats the other properties.
		''' </summary>
		<System.Xml.Serialization.XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
			Get
				' Values are boxed copies taken at build time. A dictionary a caller already holds
				' keeps the old values after a setter runs, because the setter replaces the cache
				' instead of updating it.
				If _items Is Nothing Then
					_items = New System.Collections.Generic.Dictionary(Of String, Object)
					_items.Add("TransactionDiscountID", _transactionDiscountID)
					_items.Add("TransactionSummaryID", _transactionSummaryID)
					_items.Add("DiscountTypeID", _discountTypeID)
					_items.Add("Amount", _amount)
					_items.Add("Quantity", _quantity)
					_items.Add("SequenceNo", _sequenceNo)
					_items.Add("TransactionSalesItemID", _transactionSalesItemID)
					_items.Add("Tax", _tax)
					_items.Add("Code", _code)
					_items.Add("Description", _description)
					_items.Add("Comment", _comment)
					_items.Add("AuthoriserID", _authoriserID)
					_items.Add("AuthoriserName", _authoriserName)
				End If
				Return _items
			End Get
		End Property

		''' <summary>
		''' Uses the setters, so each field that differs from its default on the fresh instance
		''' raises its event; for example, TransactionDiscountID goes from 0 to Int64.MinValue.
		''' Setting the Nothing fields raises nothing, because they are already Nothing.
		''' </summary>
		Public Shared ReadOnly Property Empty() As TransactionDiscount
			Get
				If _empty Is Nothing Then
					Dim emptyInstance As New TransactionDiscount()
					With emptyInstance
						.TransactionDiscountID = Int64.MinValue
						.TransactionSummaryID = Int64.MinValue
						.DiscountTypeID = Int16.MinValue
						.Amount = Decimal.MinValue
						.Quantity = Double.MinValue
						.SequenceNo = Int32.MinValue
						.TransactionSalesItemID = Nothing
						.Tax = Nothing
						.Code = String.Empty
						.Description = String.Empty
						.Comment = String.Empty
						.AuthoriserID = Nothing
						.AuthoriserName = String.Empty
					End With
					_empty = emptyInstance
				End If
				Return _empty
			End Get
		End Property

		''' <summary>
		''' Looks up each property by name, so renaming a property without updating its string here
		''' makes GetProperty return Nothing for that entry. A new collection is built on every
		''' call.
		''' </summary>
		Public Shared Function PropertyInformation() As PropertyInfoCollection
			Dim pic As New PropertyInfoCollection
			With GetType(TransactionDiscount)
				pic.Add(.GetProperty("TransactionDiscountID"))
				pic.Add(.GetProperty("TransactionSummaryID"))
				pic.Add(.GetProperty("DiscountTypeID"))
				pic.Add(.GetProperty("Amount"))
				pic.Add(.GetProperty("Quantity"))
				pic.Add(.GetProperty("SequenceNo"))
				pic.Add(.GetProperty("TransactionSalesItemID"))
				pic.Add(.GetProperty("Tax"))
				pic.Add(.GetProperty("Code"))
				pic.Add(.GetProperty("Description"))
				pic.Add(.GetProperty("Comment"))
				pic.Add(.GetProperty("AuthoriserID"))
				pic.Add(.GetProperty("AuthoriserName"))
			End With
			Return pic
		End Function

		''' <summary>
		''' Returns the same properties as PropertyInformation, because the reader constructor reads
		''' a column for every one of them.
		''' </summary>
		Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
			Return TransactionDiscount.PropertyInformation()
		End Function
	End Class
End Namespace
