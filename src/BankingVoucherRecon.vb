' Holds one banking voucher reconciliation record: its IDs, batch number, voucher type, collected
' flag, four decimal amounts, transaction date, confirming user and entity. A record can be built
' from a data reader row, a dictionary, explicit values, or another record. Property setters raise
' change notifications and discard the cached Items dictionary, which is rebuilt from the fields
' on its next read. The list type fills itself from a reader by building each record without
' closing the reader, can expose itself again as a reader through ReaderPropertyInformation, and
' copies itself item by item through the copy constructor.
Imports System
Imports System.Data
Imports System.Collections
Imports System.Collections.ObjectModel
Imports System.Collections.Generic
Imports System.Configuration
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
'**********************************************************************************
' Class Name:	BankingVoucherRecon
'**********************************************************************************


<Serializable()> _
Public Class BankingVoucherRecon
       Inherits EntityBase
'Private members
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _bankingVoucherReconID As Long
''' <summary>
''' The reader, dictionary and Empty paths all use MinValue as the no-value default for numeric
''' fields, so a missing Long or Decimal column loads as MinValue rather than zero.
''' </summary>
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _bankingCloseID As Long
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _batchNo As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _voucherType As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _collected As Boolean
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _amountCollected As Decimal
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _variance As Decimal
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _amount As Decimal
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _amountExpected As Decimal
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionDate As DateTime
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _hOConfirmedByUserID As Long
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long


	'Default constructor
	Public Sub New()
	End Sub
	
	'Constructor to set all properties
	Public Sub New(ByVal bankingVoucherReconID As Long, ByVal bankingCloseID As Long, ByVal batchNo As String, ByVal voucherType As String, ByVal collected As Boolean, ByVal amountCollected As Decimal, ByVal variance As Decimal, ByVal amount As Decimal, ByVal amountExpected As Decimal, ByVal transactionDate As DateTime, ByVal hOConfirmedByUserID As Long, ByVal entityID As Long)
		' Assigns the fields directly rather than through the setters, so no change notification
		' is raised and the Items cache is never touched while building.
		_bankingVoucherReconID = bankingVoucherReconID
		_bankingCloseID = bankingCloseID
		_batchNo = batchNo
		_voucherType = voucherType
		_collected = collected
		_amountCollected = amountCollected
		_variance = variance
		_amount = amount
		_amountExpected = amountExpected
		_transactionDate = transactionDate
		_hOConfirmedByUserID = hOConfirmedByUserID
		_entityID = entityID
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		' Reads only the row the reader is already positioned on, so the caller must have called
		' Read first; this overload then closes the reader.
		Me.New(reader, True)
	End Sub

	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

		' Each field is read by column name with its own default. String fields default to Nothing
		' here but to String.Empty in the dictionary constructor and in Empty, so BatchNo and
		' VoucherType may be null after a reader load.
		_bankingVoucherReconID = DataHelper.TryGetValueFromReader(Of Long)(reader, "BankingVoucherReconID", Long.MinValue)
		_bankingCloseID = DataHelper.TryGetValueFromReader(Of Long)(reader, "BankingCloseID", Long.MinValue)
		_batchNo = DataHelper.TryGetValueFromReader(Of String)(reader, "BatchNo", Nothing)
		_voucherType = DataHelper.TryGetValueFromReader(Of String)(reader, "VoucherType", Nothing)
		_collected = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Collected", False)
		_amountCollected = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "AmountCollected", Decimal.MinValue)
		_variance = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Variance", Decimal.MinValue)
		_amount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Amount", Decimal.MinValue)
		_amountExpected = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "AmountExpected", Decimal.MinValue)
		_transactionDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "TransactionDate", MxConstants.DATETIME_NULL)
		_hOConfirmedByUserID = DataHelper.TryGetValueFromReader(Of Long)(reader, "HOConfirmedByUserID", Long.MinValue)
		_entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)

		' The list constructor passes False so the shared reader stays open while it advances to
		' later rows.
		If closeAfterRead Then
			reader.Close()
		End If
	End Sub

	Public Sub New(ByVal dictionary As IDictionary)

		' The keys match the column names used by the reader constructor and the keys Items adds,
		' so a dictionary taken from Items rebuilds a record with the same values.
		_bankingVoucherReconID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary,  "BankingVoucherReconID",  Long.MinValue)
		_bankingCloseID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary,  "BankingCloseID",  Long.MinValue)
		_batchNo = DataHelper.TryGetValueFromDictionary(Of String)(dictionary,  "BatchNo",  String.Empty)
		_voucherType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary,  "VoucherType",  String.Empty)
		_collected = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary,  "Collected",  False)
		_amountCollected = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary,  "AmountCollected",  Decimal.MinValue)
		_variance = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary,  "Variance",  Decimal.MinValue)
		_amount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary,  "Amount",  Decimal.MinValue)
		_amountExpected = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary,  "AmountExpected",  Decimal.MinValue)
		_transactionDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary,  "TransactionDate",  MxConstants.DATETIME_NULL)
		_hOConfirmedByUserID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary,  "HOConfirmedByUserID",  Long.MinValue)
		_entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary,  "EntityID",  Long.MinValue)
	End Sub

	'******************************************************************************
	'Class Copy Constructor: Copy
	'Purpose:  Properly creates a copy of this object.
	'Expects:  The object to copy
	'
	'  NOTE TO DEVELOPER: If any of the properties is an object and NOT one of the types
	'						handled by Clone(), be sure to implement a copy constructor for that type 
	'						and invoke it here.
	'******************************************************************************
	Public Sub New(ByVal source As BankingVoucherRecon)
		' Copies through the property setters, so each value that differs from the new object's
		' default raises OnPropertyChanged. Every field is a value type or a string, so the copy
		' has no state it shares with the source.
		BankingVoucherReconID = source.BankingVoucherReconID
		BankingCloseID = source.BankingCloseID
		BatchNo = source.BatchNo
		VoucherType = source.VoucherType
		Collected = source.Collected
		AmountCollected = source.AmountCollected
		Variance = source.Variance
		Amount = source.Amount
		AmountExpected = source.AmountExpected
		TransactionDate = source.TransactionDate
		HOConfirmedByUserID = source.HOConfirmedByUserID
		EntityID = source.EntityID
	End Sub
		
	
	Public Overridable Property BankingVoucherReconID() As Long
		Get
			Return _bankingVoucherReconID
		End Get
		Set(ByVal Value As Long)
			' For a Long, IsNothing on the boxed value is always False, so the test reduces to Not
			' _bankingVoucherReconID.Equals(Value): setting 5 over 5 does nothing, while setting 6
			' stores it, clears Items and notifies.
			If IsNothing(_bankingVoucherReconID) AndAlso Not IsNothing(Value) OrElse (Not IsNothing(Value) AndAlso Not _bankingVoucherReconID.Equals(Value)) OrElse (IsNothing(Value) AndAlso Not IsNothing(_bankingVoucherReconID)) Then
				_bankingVoucherReconID = Value
				' Dropping the cache makes the next Items read rebuild it with the new value.
				_items = Nothing
				OnPropertyChanged("BankingVoucherReconID")
			End If
		End Set
	End Property
	
	Public Overridable Property BankingCloseID() As Long
		Get
			Return _bankingCloseID
		End Get
		Set(ByVal Value As Long)
			If IsNothing(_bankingCloseID) AndAlso Not IsNothing(Value) OrElse (Not IsNothing(Value) AndAlso Not _bankingCloseID.Equals(Value)) OrElse (IsNothing(Value) AndAlso Not IsNothing(_bankingCloseID)) Then
				_bankingCloseID = Value
				_items = Nothing
				OnPropertyChanged("BankingCloseID")
			End If
		End Set
	End Property
	
	Public Overridable Property BatchNo() As String
		Get
			Return _batchNo
		End Get
		Set(ByVal Value As String)
			' Handles Nothing on either side: Nothing to "A" and "A" to Nothing both count as
			' changes, while Nothing to Nothing and "A" to "A" do not. String.Equals is ordinal,
			' so "a" to "A" is a change.
			If IsNothing(_batchNo) AndAlso Not IsNothing(Value) OrElse (Not IsNothing(Value) AndAlso Not _batchNo.Equals(Value)) OrElse (IsNothing(Value) AndAlso Not IsNothing(_batchNo)) Then
				_batchNo = Value
				_items = Nothing
				OnPropertyChanged("BatchNo")
			End If
		End Set
	End Property
	
	Public Overridable Property VoucherType() As String
		Get
			Return _voucherType
		End Get
		Set(ByVal Value As String)
			If IsNothing(_voucherType) AndAlso Not IsNothing(Value) OrElse (Not IsNothing(Value) AndAlso Not _voucherType.Equals(Value)) OrElse (IsNothing(Value) AndAlso Not IsNothing(_voucherType)) Then
				_voucherType = Value
				_items = Nothing
				OnPropertyChanged("VoucherType")
			End If
		End Set
	End Property
	
	Public Overridable Property Collected() As Boolean
		Get
			Return _collected
		End Get
		Set(ByVal Value As Boolean)
			' Same guard as the Long properties: only a real flip between True and False stores
			' the value and raises the notification.
			If IsNothing(_collected) AndAlso Not IsNothing(Value) OrElse (Not IsNothing(Value) AndAlso Not _collected.Equals(Value)) OrElse (IsNothing(Value) AndAlso Not IsNothing(_collected)) Then
				_collected = Value
				_items = Nothing
				OnPropertyChanged("Collected")
			End If
		End Set
	End Property
	
	Public Overridable Property AmountCollected() As Decimal
		Get
			Return _amountCollected
		End Get
		Set(ByVal Value As Decimal)
			' Decimal.Equals compares numeric value and ignores scale, so setting 1.00 over a
			' stored 1.0 is treated as no change and keeps the old scale.
			If IsNothing(_amountCollected) AndAlso Not IsNothing(Value) OrElse (Not IsNothing(Value) AndAlso Not _amountCollected.Equals(Value)) OrElse (IsNothing(Value) AndAlso Not IsNothing(_amountCollected)) Then
				_amountCollected = Value
				_items = Nothing
				OnPropertyChanged("AmountCollected")
			End If
		End Set
	End Property
	
	Public Overridable Property Variance() As Decimal
		Get
			Return _variance
		End Get
		Set(ByVal Value As Decimal)
			If IsNothing(_variance) AndAlso Not IsNothing(Value) OrElse (Not IsNothing(Value) AndAlso Not _variance.Equals(Value)) OrElse (IsNothing(Value) AndAlso Not IsNothing(_variance)) Then
				_variance = Value
				_items = Nothing
				OnPropertyChanged("Variance")
			End If
		End Set
	End Property
	
	Public Overridable Property Amount() As Decimal
		Get
			Return _amount
		End Get
		Set(ByVal Value As Decimal)
			If IsNothing(_amount) AndAlso Not IsNothing(Value) OrElse (Not IsNothing(Value) AndAlso Not _amount.Equals(Value)) OrElse (IsNothing(Value) AndAlso Not IsNothing(_amount)) Then
				_amount = Value
				_items = Nothing
				OnPropertyChanged("Amount")
			End If
		End Set
	End Property
	
	Public Overridable Property AmountExpected() As Decimal
		Get
			Return _amountExpected
		End Get
		Set(ByVal Value As Decimal)
			If IsNothing(_amountExpected) AndAlso Not IsNothing(Value) OrElse (Not IsNothing(Value) AndAlso Not _amountExpected.Equals(Value)) OrElse (IsNothing(Value) AndAlso Not IsNothing(_amountExpected)) Then
				_amountExpected = Value
				_items = Nothing
				OnPropertyChanged("AmountExpected")
			End If
		End Set
	End Property
	
	Public Overridable Property TransactionDate() As DateTime
		Get
			Return _transactionDate
		End Get
		Set(ByVal Value As DateTime)
			' DateTime.Equals compares ticks only, so a value that differs only in Kind is not
			' stored and raises no notification.
			If IsNothing(_transactionDate) AndAlso Not IsNothing(Value) OrElse (Not IsNothing(Value) AndAlso Not _transactionDate.Equals(Value)) OrElse (IsNothing(Value) AndAlso Not IsNothing(_transactionDate)) Then
				_transactionDate = Value
				_items = Nothing
				OnPropertyChanged("TransactionDate")
			End If
		End Set
	End Property
	
	Public Overridable Property HOConfirmedByUserID() As Long
		Get
			Return _hOConfirmedByUserID
		End Get
		Set(ByVal Value As Long)
			' Uses the same change-only guard, which clears the cache and notifies when the
			' confirming user ID actually changes.
			If IsNothing(_hOConfirmedByUserID) AndAlso Not IsNothing(Value) OrElse (Not IsNothing(Value) AndAlso Not _hOConfirmedByUserID.Equals(Value)) OrElse (IsNothing(Value) AndAlso Not IsNothing(_hOConfirmedByUserID)) Then
				_hOConfirmedByUserID = Value
				_items = Nothing
				OnPropertyChanged("HOConfirmedByUserID")
			End If
		End Set
	End Property
	
	Public Overridable Property EntityID() As Long
		Get
			Return _entityID
		End Get
		Set(ByVal Value As Long)
			If IsNothing(_entityID) AndAlso Not IsNothing(Value) OrElse (Not IsNothing(Value) AndAlso Not _entityID.Equals(Value)) OrElse (IsNothing(Value) AndAlso Not IsNothing(_entityID)) Then
				_entityID = Value
				_items = Nothing
				OnPropertyChanged("EntityID")
			End If
		End Set
	End Property
	
Private _items As Dictionary(Of String, Object)
''' <summary>
''' Kept out of XML serialization because Items is derived entirely from the fields.
''' </summary>
<XmlIgnore()> _
Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
	Get
		' Lazy initialization; this supports updating the items if any property values change
		If _items Is Nothing Then
			' Built from the backing fields, so it is a snapshot of the current values. Any setter
			' that changes a value resets it, and a caller that edits the returned dictionary
			' changes this cache until the next property change.
			_items = New Dictionary(Of String, Object)
			_items.Add("BankingVoucherReconID", _bankingVoucherReconID)
			_items.Add("BankingCloseID", _bankingCloseID)
			_items.Add("BatchNo", _batchNo)
			_items.Add("VoucherType", _voucherType)
			_items.Add("Collected", _collected)
			_items.Add("AmountCollected", _amountCollected)
			_items.Add("Variance", _variance)
			_items.Add("Amount", _amount)
			_items.Add("AmountExpected", _amountExpected)
			_items.Add("TransactionDate", _transactionDate)
			_items.Add("HOConfirmedByUserID", _hOConfirmedByUserID)
			_items.Add("EntityID", _entityID)
		End If
		Return _items
	End Get
End Property

#Region " Empty "
#Region " Empty Constructor"

''' <summary>
''' Lazily created and shared by every caller, so a change made to Empty through its setters is seen
''' by all later users.
''' </summary>
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As BankingVoucherRecon
Public Shared ReadOnly Property [Empty]() As BankingVoucherRecon
	Get
		' Built only on first access; later calls return the same instance.
		If _empty Is Nothing Then
			Dim emptyInstance As New BankingVoucherRecon()
			With emptyInstance

				' Assigned through the setters, so each field that moves away from its type
				' default (for example 0 to Long.MinValue) raises a change notification on the new
				' instance; Collected stays False and raises none.
				.BankingVoucherReconID = Long.MinValue
				.BankingCloseID = Long.MinValue
				.BatchNo = String.Empty
				.VoucherType = String.Empty
				.Collected = False
				.AmountCollected = Decimal.MinValue
				.Variance = Decimal.MinValue
				.Amount = Decimal.MinValue
				.AmountExpected = Decimal.MinValue
				.TransactionDate = MxConstants.DATETIME_NULL
				.HOConfirmedByUserID = Long.MinValue
				.EntityID = Long.MinValue

			End With
			_empty = emptyInstance
		End If
		Return _empty
	End Get
End Property
#End Region
#End Region

Public Shared Function PropertyInformation() As PropertyInfoCollection
	' Describes the record's public properties, for example for the list's CreateReader.
	Dim results As New PropertyInfoCollection

	Dim reflectedType As Type = GetType(BankingVoucherRecon)


	' Added in the same order as the Items keys. GetProperty returns Nothing for a name with no
	' matching public property, so each string must match a property name exactly.
	results.Add( _
		reflectedType.GetProperty("BankingVoucherReconID") _
		)
	results.Add( _
		reflectedType.GetProperty("BankingCloseID") _
		)
	results.Add( _
		reflectedType.GetProperty("BatchNo") _
		)
	results.Add( _
		reflectedType.GetProperty("VoucherType") _
		)
	results.Add( _
		reflectedType.GetProperty("Collected") _
		)
	results.Add( _
		reflectedType.GetProperty("AmountCollected") _
		)
	results.Add( _
		reflectedType.GetProperty("Variance") _
		)
	results.Add( _
		reflectedType.GetProperty("Amount") _
		)
	results.Add( _
		reflectedType.GetProperty("AmountExpected") _
		)
	results.Add( _
		reflectedType.GetProperty("TransactionDate") _
		)
	results.Add( _
		reflectedType.GetProperty("HOConfirmedByUserID") _
		)
	results.Add( _
		reflectedType.GetProperty("EntityID") _
		)

	Return results
End Function

Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
	' The reader exposes exactly the same properties, in the same order, as PropertyInformation.
	Return BankingVoucherRecon.PropertyInformation()
End Function

End Class


'**********************************************************************************
' Class Name:	BankingVoucherReconList
'
' Purpose:   Encapsulates a collection of banking voucher recon objects
'**********************************************************************************
<Serializable()> _
Public Class BankingVoucherReconList
   Inherits List(Of BankingVoucherRecon)
#Region " Constructors and Methods "

   ''' -----------------------------------------------------------------------------
   ''' <summary>
   ''' Default constructor
   ''' </summary>
   ''' -----------------------------------------------------------------------------
   Public Sub New()
       ' Creates an empty list.
       MyBase.New()
   End Sub

   Public Sub New(ByVal collection As IEnumerable(Of BankingVoucherRecon))
       ' Copies the references from the sequence, so the list holds the same record objects as the
       ' source.
       MyBase.New(collection)
   End Sub

   Public Sub New(ByVal reader As IDataReader)
       ' This overload reads every remaining row and then closes the reader.
       Me.New(reader, True)
   End Sub
   Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

       Try
           ' Each row is built with closeAfterRead False so the record constructor leaves the
           ' reader open for the next Read.
           While reader.Read
               Me.Add(New BankingVoucherRecon(reader, False))
           End While
       Finally
           ' The Finally block also runs when a row fails to convert, so the reader is still
           ' closed when the caller asked for it, but the exception still propagates out of the
           ' constructor.
           If Not reader.IsClosed Then
               If closeAfterRead Then
                   reader.Close()
               End If
           End If
       End Try
   End Sub

   Public Function ToBaseList() As List(Of EntityBase)
       ' Returns a new list of the same record objects typed as EntityBase; later changes to the
       ' records show in both lists, but adding to or removing from one list does not affect the
       ' other.
       Return New List(Of EntityBase)(Me.ToArray)
   End Function

   Public Function CreateReader() As MxBusinessObjectDataReader(Of BankingVoucherRecon)
       ' Wraps this list in a reader whose columns come from ReaderPropertyInformation, so the
       ' list can feed code that consumes IDataReader.
       Return New MxBusinessObjectDataReader(Of BankingVoucherRecon)(Me, BankingVoucherRecon.ReaderPropertyInformation)
   End Function

   Public Function Copy() As BankingVoucherReconList
       Dim results As New BankingVoucherReconList
       Dim item As BankingVoucherRecon

       For Each item In Me
		' Uses the copy constructor, so each record in the result is a new object and editing it
		' leaves this list's records unchanged.
		results.Add(New BankingVoucherRecon(item))
	Next item

       Return results
   End Function

#End Region

End Class
