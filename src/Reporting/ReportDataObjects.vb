' Defines report data objects for back-office cashier settlement and for the cashier adjustment
' summary and customer listing reports, plus list types that fill themselves from data readers. A
' CashierSettlement is built from a reader row, a dictionary or explicit values, and its fields
' are read back through typed properties, a cached name/value dictionary (Items) or a reflected
' property list. Each property setter raises a change notification and clears the cached
' dictionary, so Items is rebuilt from current fields on its next read. Each list class reads
' every row from a reader into items, closes the reader if asked, and can hand itself to
' MxBusinessObjectDataReader with the item type's reader property list.
Option Strict On
Option Compare Binary
Option Explicit On
Option Infer Off

Imports System.Collections.Generic
Imports System.Data
Imports System.ComponentModel
Imports System.Linq
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Reflection

Namespace Reporting

#Region "Operations\Back Office"
	''' <summary>
	''' Represents a cashiers deposit settlement details
	''' </summary>
	''' <remarks></remarks>
	<Serializable()> _
	Public Class CashierSettlement
		Inherits EntityBase

#Region "Properties"
		''' <summary>
		''' Backing fields for the public properties; the constructors write them directly, so
		''' filling an instance from a reader or dictionary raises no change notifications and
		''' leaves the Items cache unbuilt.
		''' </summary>
		Private _orderBy As Int32
		Private _entity As String
		Private _teamMember As String
		Private _teamMemberID As Int64
		Private _teamMemberFirstName As String
		Private _teamMemberLastName As String
		Private _cashDepositDate As DateTime
		Private _manager As String
		Private _managerID As Int64
		Private _managerFirstName As String
		Private _managerLastName As String
		Private _explainVariance As String
		Private _registerNumber As Int32
		Private _normalBalance As String
		Private _totalDescription As String
		Private _originalDesc As String
		Private _amount As Decimal
		Private _amountToCalculate As Decimal
		Private _cultureCode As String
		Private _openTime As DateTime
		Private _closeTime As DateTime
		Private _netSales As Decimal
		Private _tax As Decimal

		''' <summary>
		''' Every property follows the same pattern: on a real change, store the value, drop the
		''' cached Items dictionary and raise OnPropertyChanged with the property's name, so a
		''' rename must also update that string.
		''' </summary>
		Public Overridable Property OrderBy() As Int32
			Get
				Return _orderBy
			End Get
			Set(ByVal value As Int32)
				' For value types both tests agree; the comparer clause matters for the String
				' properties, where the VB <> operator treats Nothing and "" as equal but the
				' comparer does not.
				If _orderBy <> value OrElse _
				  (Not EqualityComparer(Of Int32).Default.Equals(_orderBy, value)) Then
					_orderBy = value
					' Clearing the cache makes the next Items read rebuild from the fields;
					' without it Items would keep returning values from before this change.
					_items = Nothing
					OnPropertyChanged("OrderBy")
				End If
			End Set
		End Property
		''' <summary>
		''' Changing Entity from Nothing to "" still counts as a change through the comparer clause,
		''' so the notification fires and the cache is cleared.
		''' </summary>
		Public Overridable Property Entity() As String
			Get
				Return _entity
			End Get
			Set(ByVal value As String)
				If _entity <> value OrElse _
				  (Not EqualityComparer(Of String).Default.Equals(_entity, value)) Then
					_entity = value
					_items = Nothing
					OnPropertyChanged("Entity")
				End If
			End Set
		End Property
		Public Overridable Property TeamMember() As String
			Get
				Return _teamMember
			End Get
			Set(ByVal value As String)
				If _teamMember <> value OrElse _
				  (Not EqualityComparer(Of String).Default.Equals(_teamMember, value)) Then
					_teamMember = value
					_items = Nothing
					OnPropertyChanged("TeamMember")
				End If
			End Set
		End Property
		''' <summary>
		''' IDs use Int64.MinValue as the "not set" value in the reader, dictionary and Empty paths,
		''' so 0 is an ordinary value here.
		''' </summary>
		Public Overridable Property TeamMemberID() As Int64
			Get
				Return _teamMemberID
			End Get
			Set(ByVal value As Int64)
				If _teamMemberID <> value OrElse _
				  (Not EqualityComparer(Of Int64).Default.Equals(_teamMemberID, value)) Then
					_teamMemberID = value
					_items = Nothing
					OnPropertyChanged("TeamMemberID")
				End If
			End Set
		End Property
		Public Overridable Property TeamMemberFirstName() As String
			Get
				Return _teamMemberFirstName
			End Get
			Set(ByVal value As String)
				If _teamMemberFirstName <> value OrElse _
				  (Not EqualityComparer(Of String).Default.Equals(_teamMemberFirstName, value)) Then
					_teamMemberFirstName = value
					_items = Nothing
					OnPropertyChanged("TeamMemberFirstName")
				End If
			End Set
		End Property
		Public Overridable Property TeamMemberLastName() As String
			Get
				Return _teamMemberLastName
			End Get
			Set(ByVal value As String)
				If _teamMemberLastName <> value OrElse _
				  (Not EqualityComparer(Of String).Default.Equals(_teamMemberLastName, value)) Then
					_teamMemberLastName = value
					_items = Nothing
					OnPropertyChanged("TeamMemberLastName")
				End If
			End Set
		End Property
		''' <summary>
		''' DateTime equality compares ticks only, so assigning the same instant with a different
		''' DateTimeKind is not seen as a change and the stored Kind stays as before.
		''' </summary>
		Public Overridable Property CashDepositDate() As DateTime
			Get
				Return _cashDepositDate
			End Get
			Set(ByVal value As DateTime)
				If _cashDepositDate <> value OrElse _
				  (Not EqualityComparer(Of DateTime).Default.Equals(_cashDepositDate, value)) Then
					_cashDepositDate = value
					_items = Nothing
					OnPropertyChanged("CashDepositDate")
				End If
			End Set
		End Property
		Public Overridable Property Manager() As String
			Get
				Return _manager
			End Get
			Set(ByVal value As String)
				If _manager <> value OrElse _
				  (Not EqualityComparer(Of String).Default.Equals(_manager, value)) Then
					_manager = value
					_items = Nothing
					OnPropertyChanged("Manager")
				End If
			End Set
		End Property
		Public Overridable Property ManagerID() As Int64
			Get
				Return _managerID
			End Get
			Set(ByVal value As Int64)
				If _managerID <> value OrElse _
				  (Not EqualityComparer(Of Int64).Default.Equals(_managerID, value)) Then
					_managerID = value
					_items = Nothing
					OnPropertyChanged("ManagerID")
				End If
			End Set
		End Property
		Public Overridable Property ManagerFirstName() As String
			Get
				Return _managerFirstName
			End Get
			Set(ByVal value As String)
				If _managerFirstName <> value OrElse _
				  (Not EqualityComparer(Of String).Default.Equals(_managerFirstName, value)) Then
					_managerFirstName = value
					_items = Nothing
					OnPropertyChanged("ManagerFirstName")
				End If
			End Set
		End Property
		Public Overridable Property ManagerLastName() As String
			Get
				Return _managerLastName
			End Get
			Set(ByVal value As String)
				If _managerLastName <> value OrElse _
				  (Not EqualityComparer(Of String).Default.Equals(_managerLastName, value)) Then
					_managerLastName = value
					_items = Nothing
					OnPropertyChanged("ManagerLastName")
				End If
			End Set
		End Property
		Public Overridable Property ExplainVariance() As String
			Get
				Return _explainVariance
			End Get
			Set(ByVal value As String)
				If _explainVariance <> value OrElse _
				  (Not EqualityComparer(Of String).Default.Equals(_explainVariance, value)) Then
					_explainVariance = value
					_items = Nothing
					OnPropertyChanged("ExplainVariance")
				End If
			End Set
		End Property
		Public Overridable Property RegisterNumber() As Int32
			Get
				Return _registerNumber
			End Get
			Set(ByVal value As Int32)
				If _registerNumber <> value OrElse _
				  (Not EqualityComparer(Of Int32).Default.Equals(_registerNumber, value)) Then
					_registerNumber = value
					_items = Nothing
					OnPropertyChanged("RegisterNumber")
				End If
			End Set
		End Property
		Public Overridable Property NormalBalance() As String
			Get
				Return _normalBalance
			End Get
			Set(ByVal value As String)
				If _normalBalance <> value OrElse _
				  (Not EqualityComparer(Of String).Default.Equals(_normalBalance, value)) Then
					_normalBalance = value
					_items = Nothing
					OnPropertyChanged("NormalBalance")
				End If
			End Set
		End Property
		Public Overridable Property TotalDescription() As String
			Get
				Return _totalDescription
			End Get
			Set(ByVal value As String)
				If _totalDescription <> value OrElse _
				  (Not EqualityComparer(Of String).Default.Equals(_totalDescription, value)) Then
					_totalDescription = value
					_items = Nothing
					OnPropertyChanged("TotalDescription")
				End If
			End Set
		End Property
		Public Overridable Property OriginalDesc() As String
			Get
				Return _originalDesc
			End Get
			Set(ByVal value As String)
				If _originalDesc <> value OrElse _
				  (Not EqualityComparer(Of String).Default.Equals(_originalDesc, value)) Then
					_originalDesc = value
					_items = Nothing
					OnPropertyChanged("OriginalDesc")
				End If
			End Set
		End Property
		''' <summary>
		''' Decimal equality ignores scale: with Amount holding 1.0, assigning 1.00 is equal, raises
		''' no notification and keeps the stored 1.0.
		''' </summary>
		Public Overridable Property Amount() As Decimal
			Get
				Return _amount
			End Get
			Set(ByVal value As Decimal)
				If _amount <> value OrElse _
				  (Not EqualityComparer(Of Decimal).Default.Equals(_amount, value)) Then
					_amount = value
					_items = Nothing
					OnPropertyChanged("Amount")
				End If
			End Set
		End Property
		Public Overridable Property AmountToCalculate() As Decimal
			Get
				Return _amountToCalculate
			End Get
			Set(ByVal value As Decimal)
				If _amountToCalculate <> value OrElse _
				  (Not EqualityComparer(Of Decimal).Default.Equals(_amountToCalculate, value)) Then
					_amountToCalculate = value
					_items = Nothing
					OnPropertyChanged("AmountToCalculate")
				End If
			End Set
		End Property
		''' <summary>
		''' CultureCode is carried as a plain string; nothing in this class parses or validates it.
		''' </summary>
		Public Overridable Property CultureCode() As String
			Get
				Return _cultureCode
			End Get
			Set(ByVal value As String)
				If _cultureCode <> value OrElse _
				  (Not EqualityComparer(Of String).Default.Equals(_cultureCode, value)) Then
					_cultureCode = value
					_items = Nothing
					OnPropertyChanged("CultureCode")
				End If
			End Set
		End Property
		Public Overridable Property OpenTime() As DateTime
			Get
				Return _openTime
			End Get
			Set(ByVal value As DateTime)
				If _openTime <> value OrElse _
				  (Not EqualityComparer(Of DateTime).Default.Equals(_openTime, value)) Then
					_openTime = value
					_items = Nothing
					OnPropertyChanged("OpenTime")
				End If
			End Set
		End Property
		Public Overridable Property CloseTime() As DateTime
			Get
				Return _closeTime
			End Get
			Set(ByVal value As DateTime)
				If _closeTime <> value OrElse _
				  (Not EqualityComparer(Of DateTime).Default.Equals(_closeTime, value)) Then
					_closeTime = value
					_items = Nothing
					OnPropertyChanged("CloseTime")
				End If
			End Set
		End Property
		Public Overridable Property NetSales() As Decimal
			Get
				Return _netSales
			End Get
			Set(ByVal value As Decimal)
				If _netSales <> value OrElse _
				  (Not EqualityComparer(Of Decimal).Default.Equals(_netSales, value)) Then
					_netSales = value
					_items = Nothing
					OnPropertyChanged("NetSales")
				End If
			End Set
		End Property
		Public Overridable Property Tax() As Decimal
			Get
				Return _tax
			End Get
			Set(ByVal value As Decimal)
				If _tax <> value OrElse _
				  (Not EqualityComparer(Of Decimal).Default.Equals(_tax, value)) Then
					_tax = value
					_items = Nothing
					OnPropertyChanged("Tax")
				End If
			End Set
		End Property

#End Region

#Region "Constructor"

		''' <summary>
		''' Default constructor
		''' </summary>
		''' <remarks></remarks>
		Public Sub New()
		End Sub

		''' <summary>
		''' Initialization constructor
		''' </summary>
		''' <remarks></remarks>
		Public Sub New(ByVal orderBy As Int32, ByVal entity As String, ByVal teamMember As String, ByVal teamMemberID As Int64, ByVal teamMemberFirstName As String, ByVal teamMemberLastName As String, ByVal cashDepositDate As DateTime, ByVal manager As String, ByVal managerID As Int64, ByVal managerFirstName As String, ByVal managerLastName As String, ByVal explainVariance As String, ByVal registerNumber As Int32, ByVal normalBalance As String, ByVal totalDescription As String, ByVal originalDesc As String, ByVal amount As Decimal, ByVal amountToCalculate As Decimal, ByVal cultureCode As String, ByVal openTime As DateTime, ByVal closeTime As DateTime, ByVal netSales As Decimal, ByVal tax As Decimal)
			' Assigns every field straight from the arguments, in declaration order, without going
			' through the setters, so no notifications are raised.
			_orderBy = orderBy : _entity = entity : _teamMember = teamMember : _teamMemberID = teamMemberID : _teamMemberFirstName = teamMemberFirstName : _teamMemberLastName = teamMemberLastName : _cashDepositDate = cashDepositDate : _manager = manager : _managerID = managerID : _managerFirstName = managerFirstName : _managerLastName = managerLastName : _explainVariance = explainVariance : _registerNumber = registerNumber : _normalBalance = normalBalance : _totalDescription = totalDescription : _originalDesc = originalDesc : _amount = amount : _amountToCalculate = amountToCalculate : _cultureCode = cultureCode : _openTime = openTime : _closeTime = closeTime : _netSales = netSales : _tax = tax
		End Sub

		''' <summary>
		''' Initializes a new instance of the <see cref="CashierSettlement"/> class using the specified record 
		''' <paramref name="reader" /> and calls Close on it after reading the record
		''' </summary>
		''' <param name="reader">The reader.</param>
		''' <remarks></remarks>
		Public Sub New(ByVal reader As IDataReader)
			' The one-argument reader form always closes the reader after reading one row, so it
			' suits a single-record result; use the two-argument form to read further rows.
			Me.New(reader, True)
		End Sub

		''' <summary>
		''' Initializes a new instance of the <see cref="CashierSettlement"/> class with the specified record
		''' <paramref name="reader" />
		''' </summary>
		''' <param name="reader">The reader.</param>
		''' <param name="closeAfterRead">if set to <c>true</c>, calls <paramref name="reader" /> Close after reading.</param>
		''' <remarks></remarks>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			' The reader must already be positioned on a row. Each column is looked up by the
			' property's name with a type-specific "not set" value supplied: MinValue for numbers,
			' MxConstants.DATETIME_NULL for dates and Nothing for strings. The reader is closed
			' only when closeAfterRead is True.
			_orderBy = DataHelper.TryGetValueFromReader(Of Int32)(reader, "OrderBy", Int32.MinValue) : _entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing) : _teamMember = DataHelper.TryGetValueFromReader(Of String)(reader, "TeamMember", Nothing) : _teamMemberID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "TeamMemberID", Int64.MinValue) : _teamMemberFirstName = DataHelper.TryGetValueFromReader(Of String)(reader, "TeamMemberFirstName", Nothing) : _teamMemberLastName = DataHelper.TryGetValueFromReader(Of String)(reader, "TeamMemberLastName", Nothing) : _cashDepositDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "CashDepositDate", _
			MxConstants.DATETIME_NULL) : _manager = DataHelper.TryGetValueFromReader(Of String)(reader, "Manager", Nothing) : _managerID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "ManagerID", Int64.MinValue) : _managerFirstName = DataHelper.TryGetValueFromReader(Of String)(reader, "ManagerFirstName", Nothing) : _managerLastName = DataHelper.TryGetValueFromReader(Of String)(reader, "ManagerLastName", Nothing) : _explainVariance = DataHelper.TryGetValueFromReader(Of String)(reader, "ExplainVariance", Nothing) : _registerNumber = DataHelper.TryGetValueFromReader(Of Int32)(reader, "RegisterNumber", Int32.MinValue) : _normalBalance = DataHelper.TryGetValueFromReader(Of String)(reader, "NormalBalance", Nothing) : _totalDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "TotalDescription", Nothing) : _originalDesc = DataHelper.TryGetValueFromReader(Of String)(reader, "OriginalDesc", Nothing) : _amount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Amount", _
			Decimal.MinValue) : _amountToCalculate = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "AmountToCalculate", Decimal.MinValue) : _cultureCode = DataHelper.TryGetValueFromReader(Of String)(reader, "CultureCode", Nothing) : _openTime = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "OpenTime", MxConstants.DATETIME_NULL) : _closeTime = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "CloseTime", MxConstants.DATETIME_NULL) : _netSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "NetSales", Decimal.MinValue) : _tax = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Tax", Decimal.MinValue) : If closeAfterRead Then reader.Close()
		End Sub


		''' <summary>
		''' Initializes a new instance of the <see cref="CashierSettlement"/> class from a dictionary of values
		''' </summary>
		''' <param name="dictionary">Dictionary of values to initialize this instance with.</param>
		''' <remarks></remarks>
		Public Sub New(ByVal dictionary As IDictionary)
			' Same mapping as the reader constructor, but string fields fall back to String.Empty
			' instead of Nothing, so code testing for a missing string must handle both forms
			' depending on how the instance was built.
			_orderBy = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "OrderBy", Int32.MinValue) : _entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty) : _teamMember = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TeamMember", String.Empty) : _teamMemberID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "TeamMemberID", Int64.MinValue) : _teamMemberFirstName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TeamMemberFirstName", String.Empty) : _teamMemberLastName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TeamMemberLastName", String.Empty) : _cashDepositDate = _
			DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "CashDepositDate", MxConstants.DATETIME_NULL) : _manager = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Manager", String.Empty) : _managerID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ManagerID", Int64.MinValue) : _managerFirstName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ManagerFirstName", String.Empty) : _managerLastName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ManagerLastName", String.Empty) : _explainVariance = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ExplainVariance", String.Empty) : _registerNumber = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "RegisterNumber", Int32.MinValue) : _normalBalance = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "NormalBalance", String.Empty) : _totalDescription = _
			DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TotalDescription", String.Empty) : _originalDesc = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "OriginalDesc", String.Empty) : _amount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Amount", Decimal.MinValue) : _amountToCalculate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "AmountToCalculate", Decimal.MinValue) : _cultureCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CultureCode", String.Empty) : _openTime = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "OpenTime", MxConstants.DATETIME_NULL) : _closeTime = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "CloseTime", MxConstants.DATETIME_NULL) : _netSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSales", Decimal.MinValue) : _tax = _
			DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Tax", Decimal.MinValue)
		End Sub

#End Region

#Region "Methods/Functions"
		''' <summary>
		''' Lazily built snapshot of the field values keyed by property name; setters reset it to
		''' Nothing.
		''' </summary>
		Private _items As Dictionary(Of String, Object)
		''' <summary>
		''' Kept out of XML serialization so the dictionary is not written alongside the properties
		''' it duplicates.
		''' </summary>
		<XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
			Get
				' Built on first read after construction or after any setter has cleared it; later
				' reads return the same dictionary instance until the next change.
				If _items Is Nothing Then
					_items = New Dictionary(Of String, Object)
					' Keys match the property names and are all distinct, so Add cannot hit a
					' duplicate key; adding a property means adding its key here too.
					_items.Add("OrderBy", _orderBy)
					_items.Add("Entity", _entity)
					_items.Add("TeamMember", _teamMember)
					_items.Add("TeamMemberID", _teamMemberID)
					_items.Add("TeamMemberFirstName", _teamMemberFirstName)
					_items.Add("TeamMemberLastName", _teamMemberLastName)
					_items.Add("CashDepositDate", _cashDepositDate)
					_items.Add("Manager", _manager)
					_items.Add("ManagerID", _managerID)
					_items.Add("ManagerFirstName", _managerFirstName)
					_items.Add("ManagerLastName", _managerLastName)
					_items.Add("ExplainVariance", _explainVariance)
					_items.Add("RegisterNumber", _registerNumber)
					_items.Add("NormalBalance", _normalBalance)
					_items.Add("TotalDescription", _totalDescription)
					_items.Add("OriginalDesc", _originalDesc)
					_items.Add("Amount", _amount)
					_items.Add("AmountToCalculate", _amountToCalculate)
					_items.Add("CultureCode", _cultureCode)
					_items.Add("OpenTime", _openTime)
					_items.Add("CloseTime", _closeTime)
					_items.Add("NetSales", _netSales)
					_items.Add("Tax", _tax)
				End If
				Return _items
			End Get
		End Property

		''' <summary>
		''' Retrieves an empty instance of <see cref="CashierSettlement"/> with all
		''' <see cref="EntityBase"/> and property values set to their uninitialized
		''' constants.
		''' </summary>
		''' <value>An uninitialized instance of <see cref="CashierSettlement"/></value>
		Public Shared ReadOnly Property Empty() As CashierSettlement
			Get
				' The shared instance is created once and then returned on every call.
				If _empty Is Nothing Then
					' Values go through the setters, so each one compares against the fresh
					' instance's defaults; for example OrderBy moves from 0 to Int32.MinValue and
					' Entity from Nothing to "", which is a change only through the comparer
					' clause.
					Dim emptyInstance As New CashierSettlement() : With emptyInstance : .OrderBy = Int32.MinValue : .Entity = String.Empty : .TeamMember = String.Empty : .TeamMemberID = Int64.MinValue : .TeamMemberFirstName = String.Empty : .TeamMemberLastName = String.Empty : .CashDepositDate = MxConstants.DATETIME_NULL : .Manager = String.Empty : .ManagerID = Int64.MinValue : .ManagerFirstName = String.Empty : .ManagerLastName = String.Empty : .ExplainVariance = String.Empty : .RegisterNumber = Int32.MinValue : .NormalBalance = String.Empty : .TotalDescription = String.Empty : .OriginalDesc = _
					String.Empty : .Amount = Decimal.MinValue : .AmountToCalculate = Decimal.MinValue : .CultureCode = String.Empty : .OpenTime = MxConstants.DATETIME_NULL : .CloseTime = MxConstants.DATETIME_NULL : .NetSales = Decimal.MinValue : .Tax = Decimal.MinValue : End With
					_empty = emptyInstance
				End If
				Return _empty
			End Get
		End Property

		''' <summary>
		''' Holds the single shared Empty instance, created on first access.
		''' </summary>
		Private Shared _empty As CashierSettlement
		''' <summary>
		''' Shadows hides the base class member of the same name; the collection lists the 23
		''' properties in declaration order. Type.GetProperty returns Nothing for a name it cannot
		''' find, so a renamed property must be renamed here as well.
		''' </summary>
		Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
			Dim properties As New PropertyInfoCollection : Dim type As Type = GetType(CashierSettlement)
			properties.Add(type.GetProperty("OrderBy"))
			properties.Add(type.GetProperty("Entity"))
			properties.Add(type.GetProperty("TeamMember"))
			properties.Add(type.GetProperty("TeamMemberID"))
			properties.Add(type.GetProperty("TeamMemberFirstName"))
			properties.Add(type.GetProperty("TeamMemberLastName"))
			properties.Add(type.GetProperty("CashDepositDate"))
			properties.Add(type.GetProperty("Manager"))
			properties.Add(type.GetProperty("ManagerID"))
			properties.Add(type.GetProperty("ManagerFirstName"))
			properties.Add(type.GetProperty("ManagerLastName"))
			properties.Add(type.GetProperty("ExplainVariance"))
			properties.Add(type.GetProperty("RegisterNumber"))
			properties.Add(type.GetProperty("NormalBalance"))
			properties.Add(type.GetProperty("TotalDescription"))
			properties.Add(type.GetProperty("OriginalDesc"))
			properties.Add(type.GetProperty("Amount"))
			properties.Add(type.GetProperty("AmountToCalculate"))
			properties.Add(type.GetProperty("CultureCode"))
			properties.Add(type.GetProperty("OpenTime"))
			properties.Add(type.GetProperty("CloseTime"))
			properties.Add(type.GetProperty("NetSales"))
			properties.Add(type.GetProperty("Tax"))
			Return properties
		End Function

		''' <summary>
		''' Readers over this type expose the same property set as PropertyInformation.
		''' </summary>
		Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
			Return PropertyInformation()
		End Function
#End Region

	End Class

	''' <summary>
	''' List of settlement rows that can be filled straight from a data reader.
	''' </summary>
	<Serializable()> _
	Public Class CashierSettlementList
		Inherits List(Of CashierSettlement)

		Public Sub New()
		End Sub

		''' <summary>
		''' Copies the given sequence's items into the new list; the items themselves are shared,
		''' not cloned.
		''' </summary>
		Public Sub New(ByVal collection As IEnumerable(Of CashierSettlement))
			MyBase.New(collection)
		End Sub

		''' <summary>
		''' Closes the reader once all rows have been read.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader)
			Me.New(reader, True)
		End Sub

		''' <summary>
		''' Reads every remaining row of the current result set into a new item.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			Try
				While reader.Read()
					' Passing False keeps each item constructor from closing the reader while rows
					' remain.
					Me.Add(New CashierSettlement(reader, False))
				End While
			Finally
				' Runs even when building an item throws, so the reader is still closed on failure
				' when closeAfterRead is True; the IsClosed check skips a reader that is already
				' closed.
				If Not reader.IsClosed AndAlso closeAfterRead Then
					reader.Close()
				End If
			End Try
		End Sub

		''' <summary>
		''' Returns a new list holding the same item references typed as EntityBase, so adding to or
		''' removing from it does not change this list.
		''' </summary>
		Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
			' ToArray gives a CashierSettlement array, which array covariance lets the List(Of
			' EntityBase) constructor accept as its source sequence.
			Return New List(Of EntityBase)(Me.ToArray())
		End Function

		''' <summary>
		''' Wraps this list and the settlement reader property list in a MxBusinessObjectDataReader
		''' so the rows can be consumed through a data reader interface.
		''' </summary>
		Public Function CreateReader() As MxBusinessObjectDataReader(Of CashierSettlement)
			Return New MxBusinessObjectDataReader(Of CashierSettlement)(Me, CashierSettlement.ReaderPropertyInformation())
		End Function
	End Class
#End Region

#Region "Operations\Back Office (Cashier Adjustment Summary)"
	''' <summary>
	''' Represents a cashiers Adjustment Summary details
	''' </summary>
	''' <remarks></remarks>
	<Serializable()> _
	Public Class CashierAdjustmentSummaryReportList
		Inherits List(Of CashierAdjustmentSummaryReport)

		''' <summary>
		''' Same reader-filling list pattern as CashierSettlementList, applied to adjustment summary
		''' rows.
		''' </summary>
		Public Sub New()
		End Sub

		Public Sub New(ByVal collection As IEnumerable(Of CashierAdjustmentSummaryReport))
			MyBase.New(collection)
		End Sub

		Public Sub New(ByVal reader As IDataReader)
			Me.New(reader, True)
		End Sub

		''' <summary>
		''' Relies on CashierAdjustmentSummaryReport having a constructor taking a reader and a
		''' close flag that reads the current row.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			Try
				While reader.Read()
					' False leaves the reader open so the loop can advance to the next row.
					Me.Add(New CashierAdjustmentSummaryReport(reader, False))
				End While
			Finally
				' Closes the reader even if a row fails to load, but only when the caller asked
				' for it.
				If Not reader.IsClosed AndAlso closeAfterRead Then
					reader.Close()
				End If
			End Try
		End Sub

		''' <summary>
		''' Shallow copy into an EntityBase-typed list; the items are the same objects.
		''' </summary>
		Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
			Return New List(Of EntityBase)(Me.ToArray())
		End Function

		''' <summary>
		''' Uses the item type's shared ReaderPropertyInformation to choose which properties the
		''' reader exposes.
		''' </summary>
		Public Function CreateReader() As MxBusinessObjectDataReader(Of CashierAdjustmentSummaryReport)
			Return New MxBusinessObjectDataReader(Of CashierAdjustmentSummaryReport)(Me, CashierAdjustmentSummaryReport.ReaderPropertyInformation())
		End Function
	End Class
#End Region

#Region "Reports - Customers Listing"
	''' <summary>
	''' Represents a List of customers that adhere to a specific condition.
	''' This is a report data transfer object that is used in 
	''' the Customer Listing Report
	''' </summary>
	<Serializable()> _
	Public Class CustomerListingReportList
		Inherits List(Of CustomerListingReport)

		''' <summary>
		''' Same reader-filling list pattern, for customer listing rows.
		''' </summary>
		Public Sub New()
		End Sub

		Public Sub New(ByVal collection As IEnumerable(Of CustomerListingReport))
			MyBase.New(collection)
		End Sub

		Public Sub New(ByVal reader As IDataReader)
			Me.New(reader, True)
		End Sub

		''' <summary>
		''' Loads all remaining rows; the reader is closed afterwards only when closeAfterRead is
		''' True.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			Try
				While reader.Read()
					' Each row is read by the CustomerListingReport reader constructor without
					' closing the reader.
					Me.Add(New CustomerListingReport(reader, False))
				End While
			Finally
				' The Finally block closes the reader even when a row throws, unless it is already
				' closed.
				If Not reader.IsClosed AndAlso closeAfterRead Then
					reader.Close()
				End If
			End Try
		End Sub

		Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
			' New list over the same item references, typed as EntityBase.
			Return New List(Of EntityBase)(Me.ToArray())
		End Function

		Public Function CreateReader() As MxBusinessObjectDataReader(Of CustomerListingReport)
			' Pairs this list with CustomerListingReport's reader property list to build a data
			' reader over its rows.
			Return New MxBusinessObjectDataReader(Of CustomerListingReport)(Me, CustomerListingReport.ReaderPropertyInformation())
		End Function
	End Class
#End Region

End Namespace
