' Holds one flat voucher line of nineteen scalar fields and fills it from a DataRow, an
' IDataReader, an IDictionary or positional arguments. Each property setter stores a value only
' when it differs from the current one, then drops the cached Items dictionary and calls
' OnPropertyChanged with the property name. Items rebuilds that dictionary from the fields on its
' next read, so after any setter change it reflects the new values. The constructors write fields
' directly and make no change calls, while the shared Empty instance is built through the setters.
' PropertyInformation lists the same nineteen properties by reflection, in field order.
Option Strict On
Option Explicit On

Imports RENVATEC.Utilities
Imports System.ComponentModel
Imports System.Xml.Serialization


Namespace Welmera
    
	''' <summary>
	''' Marked Serializable, so runtime serialization covers private fields including the _items
	''' cache; XmlIgnore on Items affects XML serialization only.
	''' </summary>
	<Serializable()> _
	Public Class VoucherItem
		Inherits Brinofen.Common.Domain.EntityBase
        
        ''' <summary>
        ''' Every backing field here except _items is hidden from debugger variable windows, so
        ''' inspect values through the public properties while debugging.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _fiscalPeriod As String
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _storeNumber As String
        
        ''' <summary>
        ''' The row, reader and dictionary constructors and Empty use Integer.MinValue for this
        ''' field, while New() with no arguments leaves it 0.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityId As Integer
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _city As String
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _categoryID As Integer
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _accountCode As String
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _accountName As String
        
        ''' <summary>
        ''' Decimal.MinValue plays the same role here as Integer.MinValue does for the Integer
        ''' fields.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _quantity As Decimal
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _amount As Decimal
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _netAmount As Decimal
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _globalStoreNumber As String
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _vendorAccountName As String
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _vendorAccountNumber As String
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _vendorAccountNameAdditional As String
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _vendorAccountNumberAdditional As String
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _accountingType As Integer
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _taxAmount As Decimal
        
        ''' <summary>
        ''' Nothing assigned to a Byte is 0, which is also Byte.MinValue, so 0 is this field's value
        ''' in the data-reading constructor defaults and in Empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _recordType As Byte
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _storeCode As String
        
        ''' <summary>
        ''' Cached name-to-value snapshot of all nineteen fields; Nothing means not yet built or
        ''' invalidated by a setter, and Items rebuilds it on demand.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        
		Public Overridable Property FiscalPeriod() As String
			Get
				Return Me._fiscalPeriod
			End Get
			Set
				' The three OrElse branches catch Nothing to a string, a string to a different
				' string, and a string to Nothing; the middle branch is reached only with value
				' not Nothing after the first failed, so the field is not Nothing there and Equals
				' cannot throw. Nothing over Nothing yields no change.
				If ((Me._fiscalPeriod Is Nothing)  _
							AndAlso (Not (value) Is Nothing)) OrElse ((Not (value) Is Nothing)  _
							AndAlso Not Me._fiscalPeriod.Equals(value)) OrElse ((value Is Nothing) AndAlso (Not Me._fiscalPeriod Is Nothing)) Then
					Me._fiscalPeriod = value
					' Dropping the cache is what makes Items rebuild; without it Items would keep
					' returning the old FiscalPeriod.
					Me._items = Nothing
					' Called last, after the field and cache are updated, so anything run from
					' OnPropertyChanged that reads this property or Items sees the new value.
					Me.OnPropertyChanged("FiscalPeriod")
				End If
			End Set
		End Property
        
		Public Overridable Property StoreNumber() As String
			Get
				Return Me._storeNumber
			End Get
			Set
				' String.Equals compares ordinally and case-sensitively, so changing 0012 to 12,
				' or abc to ABC, counts as a change, while assigning the same text again does
				' nothing.
				If ((Me._storeNumber Is Nothing)  _
							AndAlso (Not (value) Is Nothing)) OrElse ((Not (value) Is Nothing)  _
							AndAlso Not Me._storeNumber.Equals(value)) OrElse ((value Is Nothing) AndAlso (Not Me._storeNumber Is Nothing)) Then
					Me._storeNumber = value
					Me._items = Nothing
					Me.OnPropertyChanged("StoreNumber")
				End If
			End Set
		End Property
        
		''' <summary>
		''' Overridable, so a subclass may replace the getter or setter; the constructors and Items
		''' read _entityId directly and would not see such an override.
		''' </summary>
		Public Overridable Property EntityId() As Integer
			Get
				Return Me._entityId
			End Get
			Set
				' CObj boxes a value type, which is never Nothing, so for this Integer only the
				' Not Equals branch decides: 5 over 5 does nothing, 6 over 5 stores, clears the
				' cache and notifies.
				If ((CObj(Me._entityId) Is Nothing)  _
							AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing)  _
							AndAlso Not Me._entityId.Equals(value)) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._entityId) Is Nothing)) Then
					Me._entityId = value
					Me._items = Nothing
					Me.OnPropertyChanged("EntityId")
				End If
			End Set
		End Property
        
		Public Overridable Property City() As String
			Get
				Return Me._city
			End Get
			Set
				If ((Me._city Is Nothing)  _
							AndAlso (Not (value) Is Nothing)) OrElse ((Not (value) Is Nothing)  _
							AndAlso Not Me._city.Equals(value)) OrElse ((value Is Nothing) AndAlso (Not Me._city Is Nothing)) Then
					Me._city = value
					Me._items = Nothing
					Me.OnPropertyChanged("City")
				End If
			End Set
		End Property
        
		Public Overridable Property CategoryID() As Integer
			Get
				Return Me._categoryID
			End Get
			Set
				' Assigning Integer.MinValue is an ordinary change here; no setter treats that
				' marker specially.
				If ((CObj(Me._categoryID) Is Nothing)  _
							AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing)  _
							AndAlso Not Me._categoryID.Equals(value)) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._categoryID) Is Nothing)) Then
					Me._categoryID = value
					Me._items = Nothing
					Me.OnPropertyChanged("CategoryID")
				End If
			End Set
		End Property
        
		Public Overridable Property AccountCode() As String
			Get
				Return Me._accountCode
			End Get
			Set
				' Nothing and String.Empty differ for this check: moving from Nothing to an empty
				' string passes the first branch and notifies, which Empty relies on.
				If ((Me._accountCode Is Nothing)  _
							AndAlso (Not (value) Is Nothing)) OrElse ((Not (value) Is Nothing)  _
							AndAlso Not Me._accountCode.Equals(value)) OrElse ((value Is Nothing) AndAlso (Not Me._accountCode Is Nothing)) Then
					Me._accountCode = value
					Me._items = Nothing
					Me.OnPropertyChanged("AccountCode")
				End If
			End Set
		End Property
        
		Public Overridable Property AccountName() As String
			Get
				Return Me._accountName
			End Get
			Set
				If ((Me._accountName Is Nothing)  _
							AndAlso (Not (value) Is Nothing)) OrElse ((Not (value) Is Nothing)  _
							AndAlso Not Me._accountName.Equals(value)) OrElse ((value Is Nothing) AndAlso (Not Me._accountName Is Nothing)) Then
					Me._accountName = value
					Me._items = Nothing
					Me.OnPropertyChanged("AccountName")
				End If
			End Set
		End Property
        
		Public Overridable Property Quantity() As Decimal
			Get
				Return Me._quantity
			End Get
			Set
				' Decimal.Equals compares numeric value, not scale, so assigning 1.00 over 1.0 is
				' not a change and the field keeps 1.0, which still prints with one decimal place.
				If ((CObj(Me._quantity) Is Nothing)  _
							AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing)  _
							AndAlso Not Me._quantity.Equals(value)) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._quantity) Is Nothing)) Then
					Me._quantity = value
					Me._items = Nothing
					Me.OnPropertyChanged("Quantity")
				End If
			End Set
		End Property
        
		Public Overridable Property Amount() As Decimal
			Get
				Return Me._amount
			End Get
			Set
				' Amount accepts any Decimal, negatives included, with no rounding before the
				' comparison or the store.
				If ((CObj(Me._amount) Is Nothing)  _
							AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing)  _
							AndAlso Not Me._amount.Equals(value)) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._amount) Is Nothing)) Then
					Me._amount = value
					Me._items = Nothing
					Me.OnPropertyChanged("Amount")
				End If
			End Set
		End Property
        
		Public Overridable Property NetAmount() As Decimal
			Get
				Return Me._netAmount
			End Get
			Set
				If ((CObj(Me._netAmount) Is Nothing)  _
							AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing)  _
							AndAlso Not Me._netAmount.Equals(value)) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._netAmount) Is Nothing)) Then
					Me._netAmount = value
					Me._items = Nothing
					Me.OnPropertyChanged("NetAmount")
				End If
			End Set
		End Property
        
		Public Overridable Property GlobalStoreNumber() As String
			Get
				Return Me._globalStoreNumber
			End Get
			Set
				If ((Me._globalStoreNumber Is Nothing)  _
							AndAlso (Not (value) Is Nothing)) OrElse ((Not (value) Is Nothing)  _
							AndAlso Not Me._globalStoreNumber.Equals(value)) OrElse ((value Is Nothing) AndAlso (Not Me._globalStoreNumber Is Nothing)) Then
					Me._globalStoreNumber = value
					Me._items = Nothing
					Me.OnPropertyChanged("GlobalStoreNumber")
				End If
			End Set
		End Property
        
		Public Overridable Property VendorAccountName() As String
			Get
				Return Me._vendorAccountName
			End Get
			Set
				' The Additional name and number properties are separate fields with their own
				' checks; setting one leaves the others and their notifications untouched.
				If ((Me._vendorAccountName Is Nothing)  _
							AndAlso (Not (value) Is Nothing)) OrElse ((Not (value) Is Nothing)  _
							AndAlso Not Me._vendorAccountName.Equals(value)) OrElse ((value Is Nothing) AndAlso (Not Me._vendorAccountName Is Nothing)) Then
					Me._vendorAccountName = value
					Me._items = Nothing
					Me.OnPropertyChanged("VendorAccountName")
				End If
			End Set
		End Property
        
		Public Overridable Property VendorAccountNumber() As String
			Get
				Return Me._vendorAccountNumber
			End Get
			Set
				If ((Me._vendorAccountNumber Is Nothing)  _
							AndAlso (Not (value) Is Nothing)) OrElse ((Not (value) Is Nothing)  _
							AndAlso Not Me._vendorAccountNumber.Equals(value)) OrElse ((value Is Nothing) AndAlso (Not Me._vendorAccountNumber Is Nothing)) Then
					Me._vendorAccountNumber = value
					Me._items = Nothing
					Me.OnPropertyChanged("VendorAccountNumber")
				End If
			End Set
		End Property
        
		Public Overridable Property VendorAccountNameAdditional() As String
			Get
				Return Me._vendorAccountNameAdditional
			End Get
			Set
				If ((Me._vendorAccountNameAdditional Is Nothing)  _
							AndAlso (Not (value) Is Nothing)) OrElse ((Not (value) Is Nothing)  _
							AndAlso Not Me._vendorAccountNameAdditional.Equals(value)) OrElse ((value Is Nothing) AndAlso (Not Me._vendorAccountNameAdditional Is Nothing)) Then
					Me._vendorAccountNameAdditional = value
					Me._items = Nothing
					Me.OnPropertyChanged("VendorAccountNameAdditional")
				End If
			End Set
		End Property
        
		Public Overridable Property VendorAccountNumberAdditional() As String
			Get
				Return Me._vendorAccountNumberAdditional
			End Get
			Set
				If ((Me._vendorAccountNumberAdditional Is Nothing)  _
							AndAlso (Not (value) Is Nothing)) OrElse ((Not (value) Is Nothing)  _
							AndAlso Not Me._vendorAccountNumberAdditional.Equals(value)) OrElse ((value Is Nothing) AndAlso (Not Me._vendorAccountNumberAdditional Is Nothing)) Then
					Me._vendorAccountNumberAdditional = value
					Me._items = Nothing
					Me.OnPropertyChanged("VendorAccountNumberAdditional")
				End If
			End Set
		End Property
        
		Public Overridable Property AccountingType() As Integer
			Get
				Return Me._accountingType
			End Get
			Set
				' No range is checked; any Integer, including negative ones, is stored as given.
				If ((CObj(Me._accountingType) Is Nothing)  _
							AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing)  _
							AndAlso Not Me._accountingType.Equals(value)) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._accountingType) Is Nothing)) Then
					Me._accountingType = value
					Me._items = Nothing
					Me.OnPropertyChanged("AccountingType")
				End If
			End Set
		End Property
        
		Public Overridable Property TaxAmount() As Decimal
			Get
				Return Me._taxAmount
			End Get
			Set
				' No setter derives one amount from another, so changing TaxAmount leaves Amount
				' and NetAmount unchanged.
				If ((CObj(Me._taxAmount) Is Nothing)  _
							AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing)  _
							AndAlso Not Me._taxAmount.Equals(value)) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._taxAmount) Is Nothing)) Then
					Me._taxAmount = value
					Me._items = Nothing
					Me.OnPropertyChanged("TaxAmount")
				End If
			End Set
		End Property
        
		Public Overridable Property RecordType() As Byte
			Get
				Return Me._recordType
			End Get
			Set
				' Under Option Strict an Integer must be narrowed explicitly before it reaches
				' this Byte setter, so values outside 0 to 255 fail at that conversion rather than
				' here.
				If ((CObj(Me._recordType) Is Nothing)  _
							AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing)  _
							AndAlso Not Me._recordType.Equals(value)) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._recordType) Is Nothing)) Then
					Me._recordType = value
					Me._items = Nothing
					Me.OnPropertyChanged("RecordType")
				End If
			End Set
		End Property
        
		Public Overridable Property StoreCode() As String
			Get
				Return Me._storeCode
			End Get
			Set
				' StoreCode is independent of StoreNumber and GlobalStoreNumber; none of the three
				' setters touches the others.
				If ((Me._storeCode Is Nothing)  _
							AndAlso (Not (value) Is Nothing)) OrElse ((Not (value) Is Nothing)  _
							AndAlso Not Me._storeCode.Equals(value)) OrElse ((value Is Nothing) AndAlso (Not Me._storeCode Is Nothing)) Then
					Me._storeCode = value
					Me._items = Nothing
					Me.OnPropertyChanged("StoreCode")
				End If
			End Set
		End Property
        
#Region "Constructors"

        ''' <summary>
        ''' Leaves strings Nothing and numbers 0, not the MinValue markers the data-reading
        ''' constructors and Empty use.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Arguments go straight into the fields, skipping the setters, so no equality check or
        ''' OnPropertyChanged call happens. Many neighbouring parameters share a type, so swapping
        ''' amount and netAmount, for example, still compiles.
        ''' </summary>
        Public Sub New(ByVal fiscalPeriod As String, _
                                      ByVal storeNumber As String, _
                                      ByVal entityId As Integer, _
                                      ByVal city As String, _
                                      ByVal categoryID As Integer, _
                                      ByVal accountCode As String, _
                                      ByVal accountName As String, _
                                      ByVal quantity As Decimal, _
                                      ByVal amount As Decimal, _
                                      ByVal netAmount As Decimal, _
                                      ByVal globalStoreNumber As String, _
                                      ByVal vendorAccountName As String, _
                                      ByVal vendorAccountNumber As String, _
                                      ByVal vendorAccountNameAdditional As String, _
                                      ByVal vendorAccountNumberAdditional As String, _
                                      ByVal accountingType As Integer, _
                                      ByVal taxAmount As Decimal, _
                                      ByVal recordType As Byte, _
                                      ByVal storeCode As String)
            MyBase.New()
            ' Strings are stored as given, Nothing included; no argument is checked.
            _fiscalPeriod = fiscalPeriod
            _storeNumber = storeNumber
            _entityId = entityId
            _city = city
            _categoryID = categoryID
            _accountCode = accountCode
            _accountName = accountName
            _quantity = quantity
            _amount = amount
            _netAmount = netAmount
            _globalStoreNumber = globalStoreNumber
            _vendorAccountName = vendorAccountName
            _vendorAccountNumber = vendorAccountNumber
            _vendorAccountNameAdditional = vendorAccountNameAdditional
            _vendorAccountNumberAdditional = vendorAccountNumberAdditional
            _accountingType = accountingType
            _taxAmount = taxAmount
            _recordType = recordType
            _storeCode = storeCode
        End Sub

        ''' <summary>
        ''' Reads each column named after its property through DataHelper.TryGetValueFromRow,
        ''' passing Nothing for strings and Integer.MinValue or Decimal.MinValue for numbers as the
        ''' third argument; the column names are the literal strings below.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            MyBase.New()
            _fiscalPeriod = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "FiscalPeriod", Nothing)
            _storeNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "StoreNumber", Nothing)
            ' This Integer.MinValue matches what Empty assigns, so a row-built object and Empty
            ' agree on numeric defaults but not on strings, which get Nothing here and
            ' String.Empty in Empty.
            _entityId = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Integer)(row, "EntityId", Integer.MinValue)
            _city = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "City", Nothing)
            _categoryID = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Integer)(row, "CategoryID", Integer.MinValue)
            _accountCode = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "AccountCode", Nothing)
            _accountName = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "AccountName", Nothing)
            _quantity = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "Quantity", Decimal.MinValue)
            _amount = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "Amount", Decimal.MinValue)
            _netAmount = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "NetAmount", Decimal.MinValue)
            _globalStoreNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "GlobalStoreNumber", Nothing)
            _vendorAccountName = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "VendorAccountName", Nothing)
            _vendorAccountNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "VendorAccountNumber", Nothing)
            _vendorAccountNameAdditional = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "VendorAccountNameAdditional", Nothing)
            _vendorAccountNumberAdditional = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "VendorAccountNumberAdditional", Nothing)
            _accountingType = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Integer)(row, "AccountingType", Integer.MinValue)
            _taxAmount = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "TaxAmount", Decimal.MinValue)
            _recordType = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Byte)(row, "RecordType", Nothing)
            _storeCode = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "StoreCode", Nothing)
        End Sub

        ''' <summary>
        ''' Closes the reader after taking one record; use the two-argument form with False when
        ''' reading many records in a loop over the same reader.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()
            ' Read is never called here, so values come from the record the reader already stands
            ' on, and the caller positions it beforehand. Names and numeric defaults match the row
            ' constructor.
            _fiscalPeriod = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "FiscalPeriod", Nothing)
            _storeNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
            _entityId = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "EntityId", Integer.MinValue)
            _city = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "City", Nothing)
            _categoryID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "CategoryID", Integer.MinValue)
            _accountCode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "AccountCode", Nothing)
            _accountName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "AccountName", Nothing)
            _quantity = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Quantity", Decimal.MinValue)
            _amount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Amount", Decimal.MinValue)
            _netAmount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "NetAmount", Decimal.MinValue)
            _globalStoreNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "GlobalStoreNumber", Nothing)
            _vendorAccountName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "VendorAccountName", Nothing)
            _vendorAccountNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "VendorAccountNumber", Nothing)
            _vendorAccountNameAdditional = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "VendorAccountNameAdditional", Nothing)
            _vendorAccountNumberAdditional = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "VendorAccountNumberAdditional", Nothing)
            _accountingType = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "AccountingType", Integer.MinValue)
            _taxAmount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TaxAmount", Decimal.MinValue)
            _recordType = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Byte)(reader, "RecordType", Nothing)
            _storeCode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "StoreCode", Nothing)

            ' With closeAfterRead True the reader is closed here, so the caller cannot read
            ' further records from it.
            If closeAfterRead Then
                reader.Close()
            End If

        End Sub

        ''' <summary>
        ''' Same names, but strings default to String.Empty where the row and reader constructors
        ''' pass Nothing, so the default a string field receives depends on which constructor built
        ''' the object.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            MyBase.New()
            _fiscalPeriod = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FiscalPeriod", String.Empty)
            _storeNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
            _entityId = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "EntityId", Integer.MinValue)
            _city = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "City", String.Empty)
            _categoryID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "CategoryID", Integer.MinValue)
            _accountCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AccountCode", String.Empty)
            _accountName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AccountName", String.Empty)
            _quantity = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Quantity", Decimal.MinValue)
            _amount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Amount", Decimal.MinValue)
            _netAmount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetAmount", Decimal.MinValue)
            _globalStoreNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "GlobalStoreNumber", String.Empty)
            _vendorAccountName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorAccountName", String.Empty)
            _vendorAccountNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorAccountNumber", String.Empty)
            _vendorAccountNameAdditional = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorAccountNameAdditional", String.Empty)
            _vendorAccountNumberAdditional = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorAccountNumberAdditional", String.Empty)
            _accountingType = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "AccountingType", Integer.MinValue)
            _taxAmount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TaxAmount", Decimal.MinValue)
            _recordType = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "RecordType", Nothing)
            _storeCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreCode", String.Empty)
        End Sub

        ''' <summary>
        ''' XmlIgnore keeps this computed dictionary out of XML output; it has no setter and is
        ''' filled only from the fields.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Rebuilt only on first read or after a setter has cleared the cache, so repeated
                ' reads without changes return the same instance.
                If _items Is Nothing Then
                    ' Dictionary.Add throws ArgumentException on a repeated key, so a new entry
                    ' must use a key not already listed here.
                    _items = New Dictionary(Of String, Object)()
                    _items.Add("FiscalPeriod", _fiscalPeriod)
                    _items.Add("StoreNumber", _storeNumber)
                    ' Value types are boxed as they are added, so each entry is a snapshot: the
                    ' EntityId entry holds a boxed Integer, such as 42 as Object, that later field
                    ' changes do not alter in place.
                    _items.Add("EntityId", _entityId)
                    _items.Add("City", _city)
                    _items.Add("CategoryID", _categoryID)
                    _items.Add("AccountCode", _accountCode)
                    _items.Add("AccountName", _accountName)
                    _items.Add("Quantity", _quantity)
                    _items.Add("Amount", _amount)
                    _items.Add("NetAmount", _netAmount)
                    _items.Add("GlobalStoreNumber", _globalStoreNumber)
                    _items.Add("VendorAccountName", _vendorAccountName)
                    _items.Add("VendorAccountNumber", _vendorAccountNumber)
                    _items.Add("VendorAccountNameAdditional", _vendorAccountNameAdditional)
                    _items.Add("VendorAccountNumberAdditional", _vendorAccountNumberAdditional)
                    _items.Add("AccountingType", _accountingType)
                    _items.Add("TaxAmount", _taxAmount)
                    _items.Add("RecordType", _recordType)
                    _items.Add("StoreCode", _storeCode)
                End If
                ' Callers get the cached instance itself; anything they add or edit in it is
                ' thrown away when the next setter change clears the cache.
                Return _items
            End Get
        End Property

#End Region

        ''' <summary>
        ''' One instance shared by every caller of Empty across all VoucherItem users.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As VoucherItem

        ''' <summary>
        ''' Built on first read and then returned as the same object each time, so a property set on
        ''' it by one caller is seen by all later callers of Empty.
        ''' </summary>
        Public Shared ReadOnly Property Empty As VoucherItem
            Get
                If _empty Is Nothing Then
                    ' Filled through the setters, not the fields, so each assignment passes the
                    ' equality check: strings go from Nothing to String.Empty and numbers from 0
                    ' to MinValue, each counting as a change and calling OnPropertyChanged.
                    Dim emptyInstance As New VoucherItem()
                    With emptyInstance
                        .FiscalPeriod = String.Empty
                        .StoreNumber = String.Empty
                        .EntityId = Integer.MinValue
                        .City = String.Empty
                        .CategoryID = Integer.MinValue
                        .AccountCode = String.Empty
                        .AccountName = String.Empty
                        .Quantity = Decimal.MinValue
                        .Amount = Decimal.MinValue
                        .NetAmount = Decimal.MinValue
                        .GlobalStoreNumber = String.Empty
                        .VendorAccountName = String.Empty
                        .VendorAccountNumber = String.Empty
                        .VendorAccountNameAdditional = String.Empty
                        .VendorAccountNumberAdditional = String.Empty
                        .AccountingType = Integer.MinValue
                        .TaxAmount = Decimal.MinValue
                        ' Nothing is 0 for a Byte and the new field is already 0, so this setter
                        ' finds no change and makes no call.
                        .RecordType = Nothing
                        .StoreCode = String.Empty
                    End With
                    ' The shared field is set only after every value is assigned, so a later read
                    ' on the same thread never sees a partly filled instance.
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Builds a new collection on every call, looking each property up by name with reflection
        ''' in the same order as the fields and Items keys. Type.GetProperty returns Nothing for an
        ''' unknown name, so renaming a property without changing its string here adds Nothing
        ''' rather than failing.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim propColl As PropertyInfoCollection = New PropertyInfoCollection()
            ' GetType(VoucherItem) is fixed, so a subclass calling this still gets the properties
            ' as looked up on VoucherItem.
            With GetType(VoucherItem)
                propColl.Add(.GetProperty("FiscalPeriod"))
                propColl.Add(.GetProperty("StoreNumber"))
                propColl.Add(.GetProperty("EntityId"))
                propColl.Add(.GetProperty("City"))
                propColl.Add(.GetProperty("CategoryID"))
                propColl.Add(.GetProperty("AccountCode"))
                propColl.Add(.GetProperty("AccountName"))
                propColl.Add(.GetProperty("Quantity"))
                propColl.Add(.GetProperty("Amount"))
                propColl.Add(.GetProperty("NetAmount"))
                propColl.Add(.GetProperty("GlobalStoreNumber"))
                propColl.Add(.GetProperty("VendorAccountName"))
                propColl.Add(.GetProperty("VendorAccountNumber"))
                propColl.Add(.GetProperty("VendorAccountNameAdditional"))
                propColl.Add(.GetProperty("VendorAccountNumberAdditional"))
                propColl.Add(.GetProperty("AccountingType"))
                propColl.Add(.GetProperty("TaxAmount"))
                propColl.Add(.GetProperty("RecordType"))
                propColl.Add(.GetProperty("StoreCode"))
            End With
            Return propColl
        End Function

        ''' <summary>
        ''' Returns PropertyInformation unchanged, so any property added or reordered there also
        ''' changes what reader-based code sees; InventoryIMReportList.CreateReader calls a method
        ''' of this name on its own element type.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

    End Class
End Namespace
