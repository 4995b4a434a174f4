' Holds one stock count detail record as a serializable entity, with typed properties for the
' item, stock levels and units, clerk, location, dates, IDs and the Apply, ReadyToApply and
' ReadyToChange integers. The constructors fill the backing fields directly from explicit
' arguments, a DataRow, an IDataReader or an IDictionary, passing DataHelper a default of the
' field's type for each column. Every property setter stores a value only when it differs from the
' current one, then clears the cached Items dictionary and calls OnPropertyChanged. Items rebuilds
' that dictionary lazily from the fields, Empty returns one shared instance filled with sentinel
' values, and PropertyInformation lists the properties by reflection.
Option Strict On
Option Explicit On

Imports System
Imports Brinofen.Common.Domain
Imports System.Data
Imports Brinofen.Common.Data
Imports System.Reflection
Imports RENVATEC.Utilities


''' <summary>
''' Serializable applies to every instance field, so the _items cache is serialized along with the
''' data. Items overrides a member of EntityBase, and that is how this class exposes its values by
''' name.
''' </summary>
<Serializable()>
Public Class TransactionStockCountLocationDetail
	Inherits EntityBase

#Region " Constructors "

	''' <summary>
	''' Leaves every field at its language default: 0 for numbers, Nothing for strings and
	''' nullables, and the default Date. These differ from the MinValue and DATETIME_NULL sentinels
	''' that Empty and the loading constructors use, so a caller that starts here should set every
	''' property it relies on.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Writes straight to the backing fields rather than through the setters, so no
	''' OnPropertyChanged call is made and no change comparison runs. _items is still Nothing on a
	''' new instance, so the first Items read reflects these arguments.
	''' </summary>
	Public Sub New( _
		 itemID As Long _
		,stockCount As Double _
		,stockOnHand1 As Double _
		,stockOnHand2 As Double _
		,stockOnHand3 As Double _
		,stockOnHand4 As Double _
		,stockUnit1 As String _
		,stockUnit2 As String _
		,stockUnit3 As String _
		,stockUnit4 As String _
		,entityID As Long _
		,applyDate As Date _
		,clerkID As Long _
		,clerkName As String _
		,locationID As Long _
		,apply As Integer _
		,readyToApply As Integer _
		,readyToChange As Integer _
		,createDate As Date _
		,transactionStockCountLocationID As Long _
		,transactionStockCountLocationDetailID As Long _
		,countTime As Nullable(Of Date) _
		,vendorEntityItemID As Nullable(Of Long) _
	)
		_itemID = itemID
		_stockCount = stockCount
		_stockOnHand1 = stockOnHand1
		_stockOnHand2 = stockOnHand2
		_stockOnHand3 = stockOnHand3
		_stockOnHand4 = stockOnHand4
		_stockUnit1 = stockUnit1
		_stockUnit2 = stockUnit2
		_stockUnit3 = stockUnit3
		_stockUnit4 = stockUnit4
		_entityID = entityID
		_applyDate = applyDate
		_clerkID = clerkID
		_clerkName = clerkName
		_locationID = locationID
		_apply = apply
		_readyToApply = readyToApply
		_readyToChange = readyToChange
		_createDate = createDate
		_transactionStockCountLocationID = transactionStockCountLocationID
		_transactionStockCountLocationDetailID = transactionStockCountLocationDetailID
		_countTime = countTime
		_vendorEntityItemID = vendorEntityItemID
	End Sub

	''' <summary>
	''' Loads one row by column name. The default passed for each column matches the field's type:
	''' Long.MinValue, Double.MinValue, Int32.MinValue, Nothing for strings and nullables, or
	''' MxConstants.DATETIME_NULL for the two non-nullable dates.
	''' </summary>
	Public Sub New(row As DataRow)
		_itemID = DataHelper.TryGetValueFromRow(row, "ItemID", Long.MinValue)
		_stockCount = DataHelper.TryGetValueFromRow(row, "StockCount", Double.MinValue)
		_stockOnHand1 = DataHelper.TryGetValueFromRow(row, "StockOnHand1", Double.MinValue)
		_stockOnHand2 = DataHelper.TryGetValueFromRow(row, "StockOnHand2", Double.MinValue)
		_stockOnHand3 = DataHelper.TryGetValueFromRow(row, "StockOnHand3", Double.MinValue)
		_stockOnHand4 = DataHelper.TryGetValueFromRow(row, "StockOnHand4", Double.MinValue)
		' String defaults here are Nothing, while the dictionary constructor and Empty use
		' String.Empty. Code that tests for an unset unit or clerk name must handle both values.
		_stockUnit1 = DataHelper.TryGetValueFromRow(row, "StockUnit1", TryCast(Nothing, String))
		_stockUnit2 = DataHelper.TryGetValueFromRow(row, "StockUnit2", TryCast(Nothing, String))
		_stockUnit3 = DataHelper.TryGetValueFromRow(row, "StockUnit3", TryCast(Nothing, String))
		_stockUnit4 = DataHelper.TryGetValueFromRow(row, "StockUnit4", TryCast(Nothing, String))
		_entityID = DataHelper.TryGetValueFromRow(row, "EntityID", Long.MinValue)
		_applyDate = DataHelper.TryGetValueFromRow(row, "ApplyDate", MxConstants.DATETIME_NULL)
		_clerkID = DataHelper.TryGetValueFromRow(row, "ClerkID", Long.MinValue)
		_clerkName = DataHelper.TryGetValueFromRow(row, "ClerkName", TryCast(Nothing, String))
		_locationID = DataHelper.TryGetValueFromRow(row, "LocationID", Long.MinValue)
		_apply = DataHelper.TryGetValueFromRow(row, "Apply", Int32.MinValue)
		_readyToApply = DataHelper.TryGetValueFromRow(row, "ReadyToApply", Int32.MinValue)
		_readyToChange = DataHelper.TryGetValueFromRow(row, "ReadyToChange", Int32.MinValue)
		_createDate = DataHelper.TryGetValueFromRow(row, "CreateDate", MxConstants.DATETIME_NULL)
		_transactionStockCountLocationID = DataHelper.TryGetValueFromRow(row, "TransactionStockCountLocationID", Long.MinValue)
		_transactionStockCountLocationDetailID = DataHelper.TryGetValueFromRow(row, "TransactionStockCountLocationDetailID", Long.MinValue)
		' The two nullable fields take a Nullable with no value as their default rather than a
		' sentinel, so HasValue is the test for an unset CountTime or VendorEntityItemID.
		_countTime = DataHelper.TryGetValueFromRow(row, "CountTime", CType(Nothing, Nullable(Of Date)))
		_vendorEntityItemID = DataHelper.TryGetValueFromRow(row, "VendorEntityItemID", CType(Nothing, Nullable(Of Long)))
	End Sub

	''' <summary>
	''' Delegates with closeAfterRead set to True, so the reader is closed after a single record. To
	''' build several entities from one reader, call the two-argument form with False instead.
	''' </summary>
	Public Sub New(reader As IDataReader)
		MyClass.New(reader, True)
	End Sub

	''' <summary>
	''' Nothing here calls Read, so the caller must already have the reader on the record to load.
	''' The per-column defaults are the same as in the DataRow constructor.
	''' </summary>
	Public Sub New(reader As IDataReader, closeAfterRead As Boolean )
		_itemID = DataHelper.TryGetValueFromReader(reader, "ItemID", Long.MinValue)
		_stockCount = DataHelper.TryGetValueFromReader(reader, "StockCount", Double.MinValue)
		_stockOnHand1 = DataHelper.TryGetValueFromReader(reader, "StockOnHand1", Double.MinValue)
		_stockOnHand2 = DataHelper.TryGetValueFromReader(reader, "StockOnHand2", Double.MinValue)
		_stockOnHand3 = DataHelper.TryGetValueFromReader(reader, "StockOnHand3", Double.MinValue)
		_stockOnHand4 = DataHelper.TryGetValueFromReader(reader, "StockOnHand4", Double.MinValue)
		_stockUnit1 = DataHelper.TryGetValueFromReader(reader, "StockUnit1", TryCast(Nothing, String))
		_stockUnit2 = DataHelper.TryGetValueFromReader(reader, "StockUnit2", TryCast(Nothing, String))
		_stockUnit3 = DataHelper.TryGetValueFromReader(reader, "StockUnit3", TryCast(Nothing, String))
		_stockUnit4 = DataHelper.TryGetValueFromReader(reader, "StockUnit4", TryCast(Nothing, String))
		_entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
		_applyDate = DataHelper.TryGetValueFromReader(reader, "ApplyDate", MxConstants.DATETIME_NULL)
		_clerkID = DataHelper.TryGetValueFromReader(reader, "ClerkID", Long.MinValue)
		_clerkName = DataHelper.TryGetValueFromReader(reader, "ClerkName", TryCast(Nothing, String))
		_locationID = DataHelper.TryGetValueFromReader(reader, "LocationID", Long.MinValue)
		_apply = DataHelper.TryGetValueFromReader(reader, "Apply", Int32.MinValue)
		_readyToApply = DataHelper.TryGetValueFromReader(reader, "ReadyToApply", Int32.MinValue)
		_readyToChange = DataHelper.TryGetValueFromReader(reader, "ReadyToChange", Int32.MinValue)
		_createDate = DataHelper.TryGetValueFromReader(reader, "CreateDate", MxConstants.DATETIME_NULL)
		_transactionStockCountLocationID = DataHelper.TryGetValueFromReader(reader, "TransactionStockCountLocationID", Long.MinValue)
		_transactionStockCountLocationDetailID = DataHelper.TryGetValueFromReader(reader, "TransactionStockCountLocationDetailID", Long.MinValue)
		_countTime = DataHelper.TryGetValueFromReader(reader, "CountTime", CType(Nothing, Nullable(Of Date)))
		_vendorEntityItemID = DataHelper.TryGetValueFromReader(reader, "VendorEntityItemID", CType(Nothing, Nullable(Of Long)))

		' Closing comes only after all 23 fields are read, because a closed reader cannot supply
		' values. When closeAfterRead is False, the caller still owns the reader and must close
		' it.
		If closeAfterRead Then reader.Close()
	End Sub

	''' <summary>
	''' Uses the same keys as the other loaders, but strings default to String.Empty rather than
	''' Nothing, matching Empty. The keys are the same names that Items writes, so a dictionary
	''' taken from Items can be passed back in here.
	''' </summary>
	Public Sub New(dictionary As System.Collections.IDictionary)
		_itemID = DataHelper.TryGetValueFromDictionary(dictionary, "ItemID", Long.MinValue)
		_stockCount = DataHelper.TryGetValueFromDictionary(dictionary, "StockCount", Double.MinValue)
		_stockOnHand1 = DataHelper.TryGetValueFromDictionary(dictionary, "StockOnHand1", Double.MinValue)
		_stockOnHand2 = DataHelper.TryGetValueFromDictionary(dictionary, "StockOnHand2", Double.MinValue)
		_stockOnHand3 = DataHelper.TryGetValueFromDictionary(dictionary, "StockOnHand3", Double.MinValue)
		_stockOnHand4 = DataHelper.TryGetValueFromDictionary(dictionary, "StockOnHand4", Double.MinValue)
		_stockUnit1 = DataHelper.TryGetValueFromDictionary(dictionary, "StockUnit1", String.Empty)
		_stockUnit2 = DataHelper.TryGetValueFromDictionary(dictionary, "StockUnit2", String.Empty)
		_stockUnit3 = DataHelper.TryGetValueFromDictionary(dictionary, "StockUnit3", String.Empty)
		_stockUnit4 = DataHelper.TryGetValueFromDictionary(dictionary, "StockUnit4", String.Empty)
		_entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
		_applyDate = DataHelper.TryGetValueFromDictionary(dictionary, "ApplyDate", MxConstants.DATETIME_NULL)
		_clerkID = DataHelper.TryGetValueFromDictionary(dictionary, "ClerkID", Long.MinValue)
		_clerkName = DataHelper.TryGetValueFromDictionary(dictionary, "ClerkName", String.Empty)
		_locationID = DataHelper.TryGetValueFromDictionary(dictionary, "LocationID", Long.MinValue)
		_apply = DataHelper.TryGetValueFromDictionary(dictionary, "Apply", Int32.MinValue)
		_readyToApply = DataHelper.TryGetValueFromDictionary(dictionary, "ReadyToApply", Int32.MinValue)
		_readyToChange = DataHelper.TryGetValueFromDictionary(dictionary, "ReadyToChange", Int32.MinValue)
		_createDate = DataHelper.TryGetValueFromDictionary(dictionary, "CreateDate", MxConstants.DATETIME_NULL)
		_transactionStockCountLocationID = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionStockCountLocationID", Long.MinValue)
		_transactionStockCountLocationDetailID = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionStockCountLocationDetailID", Long.MinValue)
		_countTime = DataHelper.TryGetValueFromDictionary(dictionary, "CountTime", CType(Nothing, Nullable(Of Date)))
		_vendorEntityItemID = DataHelper.TryGetValueFromDictionary(dictionary, "VendorEntityItemID", CType(Nothing, Nullable(Of Long)))
	End Sub

#End Region

#Region " Shared/Static Methods "

	''' <summary>
	''' Lazily created backing store for Empty. It is shared by every caller in the process.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private Shared _empty As TransactionStockCountLocationDetail
	''' <summary>
	''' Builds the sentinel instance on first access and returns the same object afterwards. Any
	''' caller that sets a property on the result changes it for everyone else who reads Empty.
	''' </summary>
	Public Shared ReadOnly Property Empty() As TransactionStockCountLocationDetail
		Get
			If _empty Is Nothing Then
				' Values are assigned through the property setters, so each one that differs from
				' the new instance's defaults passes the change test and raises OnPropertyChanged.
				' For example, StockUnit1 goes from Nothing to String.Empty. CountTime and
				' VendorEntityItemID stay without a value, so their setters raise nothing.
				_empty = New TransactionStockCountLocationDetail
				With _empty
					.ItemID = Long.MinValue
					.StockCount = Double.MinValue
					.StockOnHand1 = Double.MinValue
					.StockOnHand2 = Double.MinValue
					.StockOnHand3 = Double.MinValue
					.StockOnHand4 = Double.MinValue
					.StockUnit1 = String.Empty
					.StockUnit2 = String.Empty
					.StockUnit3 = String.Empty
					.StockUnit4 = String.Empty
					.EntityID = Long.MinValue
					.ApplyDate = MxConstants.DATETIME_NULL
					.ClerkID = Long.MinValue
					.ClerkName = String.Empty
					.LocationID = Long.MinValue
					.Apply = Int32.MinValue
					.ReadyToApply = Int32.MinValue
					.ReadyToChange = Int32.MinValue
					.CreateDate = MxConstants.DATETIME_NULL
					.TransactionStockCountLocationID = Long.MinValue
					.TransactionStockCountLocationDetailID = Long.MinValue
					.CountTime = CType(Nothing, Nullable(Of Date))
					.VendorEntityItemID = CType(Nothing, Nullable(Of Long))
				End With
			End If
			Return _empty
		End Get
	End Property

	''' <summary>
	''' Builds a new collection on every call, using reflection on this type. Properties are added
	''' in declaration order, so any consumer that maps columns by position relies on this list
	''' matching the field order.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim pic As New PropertyInfoCollection
        With GetType(TransactionStockCountLocationDetail)
            ' Type.GetProperty returns Nothing when no public property has the given name. If a
            ' property is renamed and the string here is not updated, a Nothing entry is added to
            ' the collection.
            pic.Add(.GetProperty("ItemID"))
            pic.Add(.GetProperty("StockCount"))
            pic.Add(.GetProperty("StockOnHand1"))
            pic.Add(.GetProperty("StockOnHand2"))
            pic.Add(.GetProperty("StockOnHand3"))
            pic.Add(.GetProperty("StockOnHand4"))
            pic.Add(.GetProperty("StockUnit1"))
            pic.Add(.GetProperty("StockUnit2"))
            pic.Add(.GetProperty("StockUnit3"))
            pic.Add(.GetProperty("StockUnit4"))
            pic.Add(.GetProperty("EntityID"))
            pic.Add(.GetProperty("ApplyDate"))
            pic.Add(.GetProperty("ClerkID"))
            pic.Add(.GetProperty("ClerkName"))
            pic.Add(.GetProperty("LocationID"))
            pic.Add(.GetProperty("Apply"))
            pic.Add(.GetProperty("ReadyToApply"))
            pic.Add(.GetProperty("ReadyToChange"))
            pic.Add(.GetProperty("CreateDate"))
            pic.Add(.GetProperty("TransactionStockCountLocationID"))
            pic.Add(.GetProperty("TransactionStockCountLocationDetailID"))
            pic.Add(.GetProperty("CountTime"))
            pic.Add(.GetProperty("VendorEntityItemID"))
        End With
        Return pic
	End Function

	''' <summary>
	''' Returns the same list as PropertyInformation, so reader-based mapping and other mapping see
	''' identical properties in the same order.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
	End Function

#End Region

#Region " Properties "

	''' <summary>
	''' Hidden from the debugger's variable view so only the public property shows. The same
	''' attribute is applied to each backing field below.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _itemID As Long
	Public Overridable Property ItemID() As Long
		Get
			Return _itemID
		End Get
		Set(Value As Long)
			' For a Long, Nothing means 0. If the old value is 5 and Value is 5, the second clause
			' fails because Equals is True, and the third fails because Value is not 0, so no
			' event fires. If the old value is 5 and Value is 0, the second clause holds and the
			' change is stored. In effect, the setter fires exactly when the new value differs,
			' zero included.
			If _itemID = Nothing AndAlso Value <> Nothing OrElse _
					_itemID <> Nothing AndAlso Not _itemID.Equals(Value) OrElse _
					Value = Nothing AndAlso _itemID <> Nothing Then
				_itemID = Value
				' Clears the Items snapshot, which would otherwise keep returning the old value.
				' The next read of Items rebuilds it from the fields.
				_items = Nothing
				OnPropertyChanged("ItemID")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _stockCount As Double
	Public Overridable Property StockCount() As Double
		Get
			Return _stockCount
		End Get
		Set(Value As Double)
			' Same test as ItemID. Double.Equals treats NaN as equal to NaN, so assigning NaN over
			' a stored NaN fails all three clauses and raises nothing, while a plain = comparison
			' would call the two values unequal.
			If _stockCount = Nothing AndAlso Value <> Nothing OrElse _
					_stockCount <> Nothing AndAlso Not _stockCount.Equals(Value) OrElse _
					Value = Nothing AndAlso _stockCount <> Nothing Then
				_stockCount = Value
				_items = Nothing
				OnPropertyChanged("StockCount")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _stockOnHand1 As Double
	''' <summary>
	''' StockOnHand1 to StockOnHand4 and StockUnit1 to StockUnit4 are independent slots. Nothing in
	''' this class ties a quantity to the unit with the same number or checks their values.
	''' </summary>
	Public Overridable Property StockOnHand1() As Double
		Get
			Return _stockOnHand1
		End Get
		Set(Value As Double)
			If _stockOnHand1 = Nothing AndAlso Value <> Nothing OrElse _
					_stockOnHand1 <> Nothing AndAlso Not _stockOnHand1.Equals(Value) OrElse _
					Value = Nothing AndAlso _stockOnHand1 <> Nothing Then
				_stockOnHand1 = Value
				_items = Nothing
				OnPropertyChanged("StockOnHand1")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _stockOnHand2 As Double
	Public Overridable Property StockOnHand2() As Double
		Get
			Return _stockOnHand2
		End Get
		Set(Value As Double)
			If _stockOnHand2 = Nothing AndAlso Value <> Nothing OrElse _
					_stockOnHand2 <> Nothing AndAlso Not _stockOnHand2.Equals(Value) OrElse _
					Value = Nothing AndAlso _stockOnHand2 <> Nothing Then
				_stockOnHand2 = Value
				_items = Nothing
				OnPropertyChanged("StockOnHand2")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _stockOnHand3 As Double
	Public Overridable Property StockOnHand3() As Double
		Get
			Return _stockOnHand3
		End Get
		Set(Value As Double)
			If _stockOnHand3 = Nothing AndAlso Value <> Nothing OrElse _
					_stockOnHand3 <> Nothing AndAlso Not _stockOnHand3.Equals(Value) OrElse _
					Value = Nothing AndAlso _stockOnHand3 <> Nothing Then
				_stockOnHand3 = Value
				_items = Nothing
				OnPropertyChanged("StockOnHand3")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _stockOnHand4 As Double
	Public Overridable Property StockOnHand4() As Double
		Get
			Return _stockOnHand4
		End Get
		Set(Value As Double)
			If _stockOnHand4 = Nothing AndAlso Value <> Nothing OrElse _
					_stockOnHand4 <> Nothing AndAlso Not _stockOnHand4.Equals(Value) OrElse _
					Value = Nothing AndAlso _stockOnHand4 <> Nothing Then
				_stockOnHand4 = Value
				_items = Nothing
				OnPropertyChanged("StockOnHand4")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _stockUnit1 As String
	Public Overridable Property StockUnit1() As String
		Get
			Return _stockUnit1
		End Get
		Set(Value As String)
			' The clause order keeps Equals from ever being called on a Nothing field. When
			' _stockUnit1 is Nothing, either the first clause succeeds and OrElse stops, or Value
			' is also Nothing and the second clause stops at Value IsNot Nothing. String.Equals is
			' ordinal and case-sensitive, so changing "ea" to "EA" counts as a change.
			If _stockUnit1 Is Nothing AndAlso Value IsNot Nothing OrElse _
					Value IsNot Nothing AndAlso Not _stockUnit1.Equals(Value) OrElse _
					Value Is Nothing AndAlso _stockUnit1 IsNot Nothing Then
				_stockUnit1 = Value
				_items = Nothing
				OnPropertyChanged("StockUnit1")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _stockUnit2 As String
	Public Overridable Property StockUnit2() As String
		Get
			Return _stockUnit2
		End Get
		Set(Value As String)
			If _stockUnit2 Is Nothing AndAlso Value IsNot Nothing OrElse _
					Value IsNot Nothing AndAlso Not _stockUnit2.Equals(Value) OrElse _
					Value Is Nothing AndAlso _stockUnit2 IsNot Nothing Then
				_stockUnit2 = Value
				_items = Nothing
				OnPropertyChanged("StockUnit2")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _stockUnit3 As String
	Public Overridable Property StockUnit3() As String
		Get
			Return _stockUnit3
		End Get
		Set(Value As String)
			If _stockUnit3 Is Nothing AndAlso Value IsNot Nothing OrElse _
					Value IsNot Nothing AndAlso Not _stockUnit3.Equals(Value) OrElse _
					Value Is Nothing AndAlso _stockUnit3 IsNot Nothing Then
				_stockUnit3 = Value
				_items = Nothing
				OnPropertyChanged("StockUnit3")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _stockUnit4 As String
	Public Overridable Property StockUnit4() As String
		Get
			Return _stockUnit4
		End Get
		Set(Value As String)
			If _stockUnit4 Is Nothing AndAlso Value IsNot Nothing OrElse _
					Value IsNot Nothing AndAlso Not _stockUnit4.Equals(Value) OrElse _
					Value Is Nothing AndAlso _stockUnit4 IsNot Nothing Then
				_stockUnit4 = Value
				_items = Nothing
				OnPropertyChanged("StockUnit4")
			End If
		End Set
	End Property

    ''' <summary>
    ''' Follows the same Long change test as ItemID. Loaders and Empty use Long.MinValue as this
    ''' field's unset value, and 0 is an ordinary value as far as the setter is concerned.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _entityID As Long
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(Value As Long)
            If _entityID = Nothing AndAlso Value <> Nothing OrElse _
                    _entityID <> Nothing AndAlso Not _entityID.Equals(Value) OrElse _
                    Value = Nothing AndAlso _entityID <> Nothing Then
                _entityID = Value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _applyDate As Date
	Public Overridable Property ApplyDate() As Date
		Get
			Return _applyDate
		End Get
		Set(Value As Date)
			' For Date, Nothing is the default Date value, not MxConstants.DATETIME_NULL.
			' Assigning DATETIME_NULL over a real date is therefore stored and raises a change,
			' like any other differing date.
			If _applyDate = Nothing AndAlso Value <> Nothing OrElse _
					_applyDate <> Nothing AndAlso Not _applyDate.Equals(Value) OrElse _
					Value = Nothing AndAlso _applyDate <> Nothing Then
				_applyDate = Value
				_items = Nothing
				OnPropertyChanged("ApplyDate")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _clerkID As Long
	Public Overridable Property ClerkID() As Long
		Get
			Return _clerkID
		End Get
		Set(Value As Long)
			If _clerkID = Nothing AndAlso Value <> Nothing OrElse _
					_clerkID <> Nothing AndAlso Not _clerkID.Equals(Value) OrElse _
					Value = Nothing AndAlso _clerkID <> Nothing Then
				_clerkID = Value
				_items = Nothing
				OnPropertyChanged("ClerkID")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _clerkName As String
	Public Overridable Property ClerkName() As String
		Get
			Return _clerkName
		End Get
		Set(Value As String)
			' Uses the same null-safe, case-sensitive string comparison as StockUnit1. Setting
			' Nothing over String.Empty, or String.Empty over Nothing, counts as a change.
			If _clerkName Is Nothing AndAlso Value IsNot Nothing OrElse _
					Value IsNot Nothing AndAlso Not _clerkName.Equals(Value) OrElse _
					Value Is Nothing AndAlso _clerkName IsNot Nothing Then
				_clerkName = Value
				_items = Nothing
				OnPropertyChanged("ClerkName")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _locationID As Long
	Public Overridable Property LocationID() As Long
		Get
			Return _locationID
		End Get
		Set(Value As Long)
			If _locationID = Nothing AndAlso Value <> Nothing OrElse _
					_locationID <> Nothing AndAlso Not _locationID.Equals(Value) OrElse _
					Value = Nothing AndAlso _locationID <> Nothing Then
				_locationID = Value
				_items = Nothing
				OnPropertyChanged("LocationID")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _apply As Integer
	Public Overridable Property Apply() As Integer
		Get
			Return _apply
		End Get
		Set(Value As Integer)
			' Apply, ReadyToApply and ReadyToChange are Integers, and the setters accept any value
			' without range checks. Int32.MinValue is the unset value produced by the loaders and
			' Empty.
			If _apply = Nothing AndAlso Value <> Nothing OrElse _
					_apply <> Nothing AndAlso Not _apply.Equals(Value) OrElse _
					Value = Nothing AndAlso _apply <> Nothing Then
				_apply = Value
				_items = Nothing
				OnPropertyChanged("Apply")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _readyToApply As Integer
	Public Overridable Property ReadyToApply() As Integer
		Get
			Return _readyToApply
		End Get
		Set(Value As Integer)
			If _readyToApply = Nothing AndAlso Value <> Nothing OrElse _
					_readyToApply <> Nothing AndAlso Not _readyToApply.Equals(Value) OrElse _
					Value = Nothing AndAlso _readyToApply <> Nothing Then
				_readyToApply = Value
				_items = Nothing
				OnPropertyChanged("ReadyToApply")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _readyToChange As Integer
	Public Overridable Property ReadyToChange() As Integer
		Get
			Return _readyToChange
		End Get
		Set(Value As Integer)
			If _readyToChange = Nothing AndAlso Value <> Nothing OrElse _
					_readyToChange <> Nothing AndAlso Not _readyToChange.Equals(Value) OrElse _
					Value = Nothing AndAlso _readyToChange <> Nothing Then
				_readyToChange = Value
				_items = Nothing
				OnPropertyChanged("ReadyToChange")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _createDate As Date
	Public Overridable Property CreateDate() As Date
		Get
			Return _createDate
		End Get
		Set(Value As Date)
			If _createDate = Nothing AndAlso Value <> Nothing OrElse _
					_createDate <> Nothing AndAlso Not _createDate.Equals(Value) OrElse _
					Value = Nothing AndAlso _createDate <> Nothing Then
				_createDate = Value
				_items = Nothing
				OnPropertyChanged("CreateDate")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _transactionStockCountLocationID As Long
	''' <summary>
	''' Loaded and compared like the other Long IDs. The setter does not check it against
	''' TransactionStockCountLocationDetailID or any other field.
	''' </summary>
	Public Overridable Property TransactionStockCountLocationID() As Long
		Get
			Return _transactionStockCountLocationID
		End Get
		Set(Value As Long)
			If _transactionStockCountLocationID = Nothing AndAlso Value <> Nothing OrElse _
					_transactionStockCountLocationID <> Nothing AndAlso Not _transactionStockCountLocationID.Equals(Value) OrElse _
					Value = Nothing AndAlso _transactionStockCountLocationID <> Nothing Then
				_transactionStockCountLocationID = Value
				_items = Nothing
				OnPropertyChanged("TransactionStockCountLocationID")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _transactionStockCountLocationDetailID As Long
	Public Overridable Property TransactionStockCountLocationDetailID() As Long
		Get
			Return _transactionStockCountLocationDetailID
		End Get
		Set(Value As Long)
			If _transactionStockCountLocationDetailID = Nothing AndAlso Value <> Nothing OrElse _
					_transactionStockCountLocationDetailID <> Nothing AndAlso Not _transactionStockCountLocationDetailID.Equals(Value) OrElse _
					Value = Nothing AndAlso _transactionStockCountLocationDetailID <> Nothing Then
				_transactionStockCountLocationDetailID = Value
				_items = Nothing
				OnPropertyChanged("TransactionStockCountLocationDetailID")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _countTime As Nullable(Of Date)
	Public Overridable Property CountTime() As Nullable(Of Date)
		Get
			Return _countTime
		End Get
		Set(Value As Nullable(Of Date))
			' CObj boxes a Nullable that has a value as a plain Date, so Date.Equals compares the
			' dates. A Nullable with no value boxes to Nothing, and Date.Equals(Nothing) is False,
			' so clearing a set time is stored and raises an event. When both old and new values
			' are empty, neither clause holds and nothing happens.
			If Not _countTime.HasValue AndAlso Value.HasValue OrElse _
					_countTime.HasValue AndAlso Not _countTime.Value.Equals(CObj(Value)) Then
				_countTime = Value
				_items = Nothing
				OnPropertyChanged("CountTime")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _vendorEntityItemID As Nullable(Of Long)
	Public Overridable Property VendorEntityItemID() As Nullable(Of Long)
		Get
			Return _vendorEntityItemID
		End Get
		Set(Value As Nullable(Of Long))
			' Follows the same nullable logic as CountTime, with Long in place of Date. For
			' example, a stored 7 and a new 7 box to equal Longs, so nothing changes, while a
			' stored 7 and a new empty Nullable trigger a change.
			If Not _vendorEntityItemID.HasValue AndAlso Value.HasValue OrElse _
					_vendorEntityItemID.HasValue AndAlso Not _vendorEntityItemID.Value.Equals(CObj(Value)) Then
				_vendorEntityItemID = Value
				_items = Nothing
				OnPropertyChanged("VendorEntityItemID")
			End If
		End Set
	End Property

#End Region

#Region " Methods "

	''' <summary>
	''' Caches the name-to-value snapshot built by Items. Every setter resets it to Nothing whenever
	''' it stores a new value.
	''' </summary>
	Private _items As Dictionary(Of String, Object)
	''' <summary>
	''' XmlIgnore keeps this computed dictionary out of XML serialization, which could not write a
	''' generic Dictionary in any case.
	''' </summary>
	<System.Xml.Serialization.XmlIgnore()>
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' The dictionary is rebuilt only when a setter or construction has left the cache
			' empty. Reads made between changes share the same dictionary instance.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				' The values are copied from the fields, with value types boxed, at build time.
				' Editing an entry in the returned dictionary does not update the property, and a
				' later setter call discards the whole dictionary.
				_items.Add("ItemID", _itemID)
				_items.Add("StockCount", _stockCount)
				_items.Add("StockOnHand1", _stockOnHand1)
				_items.Add("StockOnHand2", _stockOnHand2)
				_items.Add("StockOnHand3", _stockOnHand3)
				_items.Add("StockOnHand4", _stockOnHand4)
				_items.Add("StockUnit1", _stockUnit1)
				_items.Add("StockUnit2", _stockUnit2)
				_items.Add("StockUnit3", _stockUnit3)
				_items.Add("StockUnit4", _stockUnit4)
				_items.Add("EntityID", _entityID)
				_items.Add("ApplyDate", _applyDate)
				_items.Add("ClerkID", _clerkID)
				_items.Add("ClerkName", _clerkName)
				_items.Add("LocationID", _locationID)
				_items.Add("Apply", _apply)
				_items.Add("ReadyToApply", _readyToApply)
				_items.Add("ReadyToChange", _readyToChange)
				_items.Add("CreateDate", _createDate)
				_items.Add("TransactionStockCountLocationID", _transactionStockCountLocationID)
				_items.Add("TransactionStockCountLocationDetailID", _transactionStockCountLocationDetailID)
				' A Nullable with no value boxes to Nothing, so an unset CountTime or
				' VendorEntityItemID appears as a Nothing entry rather than as a sentinel.
				_items.Add("CountTime", _countTime)
				_items.Add("VendorEntityItemID", _vendorEntityItemID)
			End If
			' Callers receive the cached instance itself. Adding or removing keys on it changes
			' what other callers see until the next setter clears the cache.
			Return _items
		End Get
	End Property

#End Region

End Class
