' Holds one record with a nullable TransactionNonSalesID and six non-null values, loadable from a
' DataRow, an IDataReader, a dictionary or direct arguments. The loading constructors default the
' ID to Nothing and the others to their type's MinValue, matching the shared Empty instance.
' Setters write only on a real change, clear the lazily built Items dictionary, then raise a
' change notification. PropertyInformation names the same seven properties for the data reader
' used by TransactionNonSalesList.
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

<System.Serializable()> _
Public Class TransactionNonSales
	Inherits Common.Domain.EntityBase

#Region "Fields"
	Private _transactionNonSalesID As System.Nullable(Of Long)
	Private _transactionSummaryID As Long
	Private _transactionSalesItemID As Long
	Private _salesItemID As Long
	Private _amount As Decimal
	Private _quantity As Double
	Private _sequenceNo As Integer
	Private Shared _empty As TransactionNonSales
	Private _items As Dictionary(Of String, Object)
#End Region

#Region "Constructors"
	Public Sub New()
		MyBase.New()
	End Sub
	''' <summary>
	''' Sets fields without notifications; Items is built on first read.
	''' </summary>
	Public Sub New(ByVal transactionNonSalesID As System.Nullable(Of Long), ByVal transactionSummaryID As Long, ByVal transactionSalesItemID As Long, ByVal salesItemID As Long, ByVal amount As Decimal, ByVal quantity As Double, ByVal sequenceNo As Integer)
		_transactionNonSalesID = transactionNonSalesID
		_transactionSummaryID = transactionSummaryID
		_transactionSalesItemID = transactionSalesItemID
		_salesItemID = salesItemID
		_amount = amount
		_quantity = quantity
		_sequenceNo = sequenceNo
	End Sub
	''' <summary>
	''' Takes values by column name from the row, with Nothing for the ID and MinValue for every
	''' other field as the defaults handed to the helper.
	''' </summary>
	Public Sub New(ByVal row As System.Data.DataRow)
		_transactionNonSalesID = DataHelper.TryGetValueFromRow(Of Nullable(Of Long))(row, "TransactionNonSalesID", Nothing)
		_transactionSummaryID = DataHelper.TryGetValueFromRow(row, "TransactionSummaryID", Long.MinValue)
		_transactionSalesItemID = DataHelper.TryGetValueFromRow(row, "TransactionSalesItemID", Long.MinValue)
		_salesItemID = DataHelper.TryGetValueFromRow(row, "SalesItemID", Long.MinValue)
		_amount = DataHelper.TryGetValueFromRow(row, "Amount", [Decimal].MinValue)
		_quantity = DataHelper.TryGetValueFromRow(row, "Quantity", [Double].MinValue)
		_sequenceNo = DataHelper.TryGetValueFromRow(row, "SequenceNo", [Int32].MinValue)
	End Sub
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub
	''' <summary>
	''' Reads the current row only, without calling Read; pass False when the reader holds more
	''' rows, since True closes it after this one.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		_transactionNonSalesID = DataHelper.TryGetValueFromReader(Of Nullable(Of Long))(reader, "TransactionNonSalesID", Nothing)
		_transactionSummaryID = DataHelper.TryGetValueFromReader(reader, "TransactionSummaryID", Long.MinValue)
		_transactionSalesItemID = DataHelper.TryGetValueFromReader(reader, "TransactionSalesItemID", Long.MinValue)
		_salesItemID = DataHelper.TryGetValueFromReader(reader, "SalesItemID", Long.MinValue)
		_amount = DataHelper.TryGetValueFromReader(reader, "Amount", [Decimal].MinValue)
		_quantity = DataHelper.TryGetValueFromReader(reader, "Quantity", [Double].MinValue)
		_sequenceNo = DataHelper.TryGetValueFromReader(reader, "SequenceNo", [Int32].MinValue)
		If closeAfterRead Then
			reader.Close()
		End If
	End Sub
	''' <summary>
	''' Keys are the same as the column names used by the DataRow and reader constructors.
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)
		_transactionNonSalesID = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "TransactionNonSalesID", Nothing)
		_transactionSummaryID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionSummaryID", Long.MinValue)
		_transactionSalesItemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionSalesItemID", Long.MinValue)
		_salesItemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemID", Long.MinValue)
		_amount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Amount", [Decimal].MinValue)
		_quantity = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Quantity", [Double].MinValue)
		_sequenceNo = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "SequenceNo", [Int32].MinValue)
	End Sub
#End Region

#Region "Properties"
	''' <summary>
	''' Rebuilt from the fields only after a setter has cleared it; the nullable ID is stored as
	''' Nothing when it has no value, otherwise as a boxed Long.
	''' </summary>
	<System.Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)()
				_items.Add("TransactionNonSalesID", _transactionNonSalesID)
				_items.Add("TransactionSummaryID", _transactionSummaryID)
				_items.Add("TransactionSalesItemID", _transactionSalesItemID)
				_items.Add("SalesItemID", _salesItemID)
				_items.Add("Amount", _amount)
				_items.Add("Quantity", _quantity)
				_items.Add("SequenceNo", _sequenceNo)
			End If
			Return _items
		End Get
	End Property
	''' <summary>
	''' Created on first access and shared by every caller afterwards. It is assigned to _empty
	''' before its properties are set, and those setters run on it: TransactionNonSalesID stays
	''' Nothing without a notification because the field already is Nothing, while the others change
	''' from zero to MinValue and notify.
	''' </summary>
	Public Shared ReadOnly Property [Empty]() As TransactionNonSales
		Get
			If _empty Is Nothing Then
				_empty = New TransactionNonSales()
				With _empty
					.TransactionNonSalesID = Nothing
					.TransactionSummaryID = Long.MinValue
					.TransactionSalesItemID = Long.MinValue
					.SalesItemID = Long.MinValue
					.Amount = [Decimal].MinValue
					.Quantity = [Double].MinValue
					.SequenceNo = [Int32].MinValue
				End With
			End If
			Return _empty
		End Get
	End Property
	Public Overridable Property TransactionNonSalesID() As System.Nullable(Of Long)
		Get
			Return _transactionNonSalesID
		End Get
		Set(ByVal value As System.Nullable(Of Long))
			' CObj of an empty nullable is Nothing and Long.Equals(Nothing) is False, so Nothing
			' to 5 and 5 to Nothing both count as changes, while 5 to 5 and Nothing to Nothing do
			' not.
			If _transactionNonSalesID Is Nothing AndAlso value IsNot Nothing OrElse (_transactionNonSalesID IsNot Nothing AndAlso Not _transactionNonSalesID.Value.Equals(CObj(value))) Then
				_transactionNonSalesID = value
				_items = Nothing
				OnPropertyChanged("TransactionNonSalesID")
			End If
		End Set
	End Property
	Public Overridable Property TransactionSummaryID() As Long
		Get
			Return _transactionSummaryID
		End Get
		Set(ByVal value As Long)
			' For a Long, CObj never yields Nothing, so only Not
			' _transactionSummaryID.Equals(value) decides; assigning the current value does
			' nothing.
			If CObj(_transactionSummaryID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionSummaryID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionSummaryID) IsNot Nothing) Then
				_transactionSummaryID = value
				' Cleared before OnPropertyChanged so handlers reading Items see the new value.
				_items = Nothing
				OnPropertyChanged("TransactionSummaryID")
			End If
		End Set
	End Property
	Public Overridable Property TransactionSalesItemID() As Long
		Get
			Return _transactionSalesItemID
		End Get
		Set(ByVal value As Long)
			If CObj(_transactionSalesItemID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionSalesItemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionSalesItemID) IsNot Nothing) Then
				_transactionSalesItemID = value
				_items = Nothing
				OnPropertyChanged("TransactionSalesItemID")
			End If
		End Set
	End Property
	Public Overridable Property SalesItemID() As Long
		Get
			Return _salesItemID
		End Get
		Set(ByVal value As Long)
			If CObj(_salesItemID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _salesItemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesItemID) IsNot Nothing) Then
				_salesItemID = value
				_items = Nothing
				OnPropertyChanged("SalesItemID")
			End If
		End Set
	End Property
	Public Overridable Property Amount() As Decimal
		Get
			Return _amount
		End Get
		Set(ByVal value As Decimal)
			' Decimal.Equals ignores trailing zeros, so 2.50 assigned over 2.5 is no change and
			' the stored 2.5 keeps its scale.
			If CObj(_amount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _amount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_amount) IsNot Nothing) Then
				_amount = value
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
			' Double.Equals counts NaN as equal to itself, so repeated NaN assignments notify
			' once.
			If CObj(_quantity) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _quantity.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_quantity) IsNot Nothing) Then
				_quantity = value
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
			If CObj(_sequenceNo) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _sequenceNo.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sequenceNo) IsNot Nothing) Then
				_sequenceNo = value
				_items = Nothing
				OnPropertyChanged("SequenceNo")
			End If
		End Set
	End Property
#End Region

#Region "Methods"
	''' <summary>
	''' Looks up each property by its string name on every call; a renamed property must be renamed
	''' here as well, since GetProperty returns Nothing for an unknown name.
	''' </summary>
	Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		Dim type As Type = GetType(TransactionNonSales)
		Dim coll As New RENVATEC.Utilities.PropertyInfoCollection()
		coll.Add(type.GetProperty("TransactionNonSalesID"))
		coll.Add(type.GetProperty("TransactionSummaryID"))
		coll.Add(type.GetProperty("TransactionSalesItemID"))
		coll.Add(type.GetProperty("SalesItemID"))
		coll.Add(type.GetProperty("Amount"))
		coll.Add(type.GetProperty("Quantity"))
		coll.Add(type.GetProperty("SequenceNo"))
		Return coll
	End Function
	''' <summary>
	''' The data reader created by TransactionNonSalesList.CreateReader exposes exactly these seven
	''' properties in this order.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		Return PropertyInformation()
	End Function
#End Region

End Class
