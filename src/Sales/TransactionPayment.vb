' Holds one payment line of a sales transaction, filled from explicit arguments, the current row
' of a data reader, a dictionary of named values, or the property setters. A setter that receives
' a different value stores it, clears the cached Items dictionary and raises a property-changed
' notification, and the next read of Items rebuilds it from the fields. Numeric fields fall back
' to their type's MinValue, which is also what the shared Empty instance holds. Items, the
' constructors and PropertyInformation cover the same nine properties in the same order.
Imports System.Data
Imports Brinofen.Common.Data.DataHelper
Imports System.Collections.ObjectModel
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Sales
	<Serializable()> _
	Public Class TransactionPayment
		Inherits EntityBase
		Implements IFinancialDetail

		''' <summary>
		''' Hidden from the debugger's variable windows; the properties show the same values. A new
		''' instance holds 0 and Nothing until a constructor or Empty assigns them.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _transactionPaymentID As Int64
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _transactionSummaryID As Int64
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _paymentTypeID As Int16
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _amount As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _quantity As Double
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _sequenceNo As Integer
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _code As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _description As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _cardNumber As String
		''' <summary>
		''' Created on the first read of Empty and reused for every later caller.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private Shared _empty As TransactionPayment

		''' <summary>
		''' Returns the payment's own ID, so code typed to IFinancialDetail can read it without
		''' knowing the payment type.
		''' </summary>
		Public ReadOnly Property FinancialRecordID() As Int64 Implements IFinancialDetail.FinancialRecordID
			Get
				Return _transactionPaymentID
			End Get
		End Property

		Public Overridable Property TransactionPaymentID() As Int64
			Get
				Return _transactionPaymentID
			End Get
			Set(ByVal value As Int64)
				' Boxing an Int64 never yields Nothing, so the decision rests on Equals. Assigning
				' the same ID leaves Items cached and raises no event.
				If (CObj(_transactionPaymentID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
				(CObj(value) IsNot Nothing AndAlso Not _transactionPaymentID.Equals(value)) OrElse _
				(CObj(value) Is Nothing AndAlso CObj(_transactionPaymentID) IsNot Nothing) Then
					_transactionPaymentID = value

					'reset the items collection in case something has changed
					_items = Nothing
					OnPropertyChanged("TransactionPaymentID")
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

		Public Overridable Property PaymentTypeID() As Int16
			Get
				Return _paymentTypeID
			End Get
			Set(ByVal value As Int16)
				If (CObj(_paymentTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
				(CObj(value) IsNot Nothing AndAlso Not _paymentTypeID.Equals(value)) OrElse _
				(CObj(value) Is Nothing AndAlso CObj(_paymentTypeID) IsNot Nothing) Then
					_paymentTypeID = value

					'reset the items collection in case something has changed
					_items = Nothing
					OnPropertyChanged("PaymentTypeID")
				End If
			End Set
		End Property

		Public Overridable Property Amount() As Decimal
			Get
				Return _amount
			End Get
			Set(ByVal value As Decimal)
				' Decimal equality ignores trailing zeros: with 10.5 stored, assigning 10.50
				' changes nothing and keeps 10.5.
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
				' 0.0 and -0.0 compare equal, as do two NaN values, so those assignments are not
				' treated as changes.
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

		Public Overridable Property Code() As String
			Get
				Return _code
			End Get
			Set(ByVal value As String)
				' Ordinal, case-sensitive comparison: "ab" to "AB" is a change, and so is Nothing
				' to String.Empty, or String.Empty back to Nothing.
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

		Public Overridable Property CardNumber() As String
			Get
				Return _cardNumber
			End Get
			Set(ByVal value As String)
				If (_cardNumber Is Nothing AndAlso value IsNot Nothing) OrElse _
				(value IsNot Nothing AndAlso Not _cardNumber.Equals(value)) OrElse _
				(value Is Nothing AndAlso _cardNumber IsNot Nothing) Then
					_cardNumber = value

					'reset the items collection in case something has changed
					_items = Nothing
					OnPropertyChanged("CardNumber")
				End If
			End Set
		End Property

		''' <summary>
		''' Fields stay at 0 and Nothing, which differ from the MinValue values Empty holds.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Writes fields without going through the setters, so building an instance raises no
		''' events.
		''' </summary>
		Public Sub New(ByVal transactionPaymentID As Int64, ByVal transactionSummaryID As Int64, _
			ByVal paymentTypeID As Int16, ByVal amount As Decimal, ByVal quantity As Double, ByVal sequenceNo As Integer, _
			ByVal code As String, ByVal description As String, ByVal cardNumber As String)
			MyBase.New()

			_transactionPaymentID = transactionPaymentID
			_transactionSummaryID = transactionSummaryID
			_paymentTypeID = paymentTypeID
			_amount = amount
			_quantity = quantity
			_sequenceNo = sequenceNo
			_code = code
			_description = description
			_cardNumber = cardNumber
		End Sub

		''' <summary>
		''' Closes the reader once this row is read, so use the two-argument overload with False to
		''' load more rows from it.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader)
			Me.New(reader, True)
		End Sub

		''' <summary>
		''' Expects the reader to be positioned on the row to load. CType(Nothing, String) gives the
		''' helper a type for its default, where a bare Nothing would give none.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			MyBase.New()
			_transactionPaymentID = TryGetValueFromReader(reader, "TransactionPaymentID", Int64.MinValue)
			_transactionSummaryID = TryGetValueFromReader(reader, "TransactionSummaryID", Int64.MinValue)
			_paymentTypeID = TryGetValueFromReader(reader, "PaymentTypeID", Int16.MinValue)
			_amount = TryGetValueFromReader(reader, "Amount", Decimal.MinValue)
			_quantity = TryGetValueFromReader(reader, "Quantity", Double.MinValue)
			_sequenceNo = TryGetValueFromReader(reader, "SequenceNo", Int32.MinValue)
			_code = TryGetValueFromReader(reader, "Code", CType(Nothing, String))
			_description = TryGetValueFromReader(reader, "Description", CType(Nothing, String))
			_cardNumber = TryGetValueFromReader(reader, "CardNumber", CType(Nothing, String))

			If closeAfterRead Then reader.Close()
		End Sub

		''' <summary>
		''' Uses String.Empty as the fallback for the three string keys, while the reader
		''' constructor uses Nothing for the same columns.
		''' </summary>
		Public Sub New(ByVal dictionary As IDictionary)
			MyBase.New()
			_transactionPaymentID = TryGetValueFromDictionary(dictionary, "TransactionPaymentID", Int64.MinValue)
			_transactionSummaryID = TryGetValueFromDictionary(dictionary, "TransactionSummaryID", Int64.MinValue)
			_paymentTypeID = TryGetValueFromDictionary(dictionary, "PaymentTypeID", Int16.MinValue)
			_amount = TryGetValueFromDictionary(dictionary, "Amount", Decimal.MinValue)
			_quantity = TryGetValueFromDictionary(dictionary, "Quantity", Double.MinValue)
			_sequenceNo = TryGetValueFromDictionary(dictionary, "SequenceNo", Int32.MinValue)
			_code = TryGetValueFromDictionary(dictionary, "Code", String.Empty)
			_description = TryGetValueFromDictionary(dictionary, "Description", String.Empty)
			_cardNumber = TryGetValueFromDictionary(dictionary, "CardNumber", String.Empty)
		End Sub

		''' <summary>
		''' Lazily built name-to-value cache, cleared by any setter that changes a value.
		''' </summary>
		Private _items As Dictionary(Of String, Object)
		''' <summary>
		''' Excluded from XML serialization because it only mirrors the other properties.
		''' </summary>
		<System.Xml.Serialization.XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
			Get
				' Boxed snapshot of the fields: a reference taken before a setter runs keeps the
				' earlier values, because the setter drops the cache rather than editing it.
				If _items Is Nothing Then
					_items = New System.Collections.Generic.Dictionary(Of String, Object)
					_items.Add("TransactionPaymentID", _transactionPaymentID)
					_items.Add("TransactionSummaryID", _transactionSummaryID)
					_items.Add("PaymentTypeID", _paymentTypeID)
					_items.Add("Amount", _amount)
					_items.Add("Quantity", _quantity)
					_items.Add("SequenceNo", _sequenceNo)
					_items.Add("Code", _code)
					_items.Add("Description", _description)
					_items.Add("CardNumber", _cardNumber)
				End If
				Return _items
			End Get
		End Property

		''' <summary>
		''' Assigned through the setters, so each value that differs from the new instance's default
		''' raises its event; for example, PaymentTypeID goes from 0 to Int16.MinValue.
		''' </summary>
		Public Shared ReadOnly Property Empty() As TransactionPayment
			Get
				If _empty Is Nothing Then
					Dim emptyInstance As New TransactionPayment()
					With emptyInstance
						.TransactionPaymentID = Int64.MinValue
						.TransactionSummaryID = Int64.MinValue
						.PaymentTypeID = Int16.MinValue
						.Amount = Decimal.MinValue
						.Quantity = Double.MinValue
						.SequenceNo = Int32.MinValue
						.Code = String.Empty
						.Description = String.Empty
						.CardNumber = String.Empty
					End With
					_empty = emptyInstance
				End If
				Return _empty
			End Get
		End Property

		''' <summary>
		''' Each property is found by its name string, so a renamed property yields Nothing from
		''' GetProperty until this list is updated. Each call returns a new collection.
		''' </summary>
		Public Shared Function PropertyInformation() As PropertyInfoCollection
			Dim pic As New PropertyInfoCollection
			With GetType(TransactionPayment)
				pic.Add(.GetProperty("TransactionPaymentID"))
				pic.Add(.GetProperty("TransactionSummaryID"))
				pic.Add(.GetProperty("PaymentTypeID"))
				pic.Add(.GetProperty("Amount"))
				pic.Add(.GetProperty("Quantity"))
				pic.Add(.GetProperty("SequenceNo"))
				pic.Add(.GetProperty("Code"))
				pic.Add(.GetProperty("Description"))
				pic.Add(.GetProperty("CardNumber"))
			End With
			Return pic
		End Function

		''' <summary>
		''' The reader constructor loads every listed property, so this returns the same set as
		''' PropertyInformation.
		''' </summary>
		Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
			Return TransactionPayment.PropertyInformation()
		End Function
	End Class
End Namespace
