' Holds one customer's membership in a loyalty scheme: customer and scheme-level identifiers,
' quantity and monetary balances, join, leave and review dates, and an active flag. An instance
' can be filled from positional arguments, a data reader row, a dictionary or another instance.
' The list-object members carry a per-instance Guid, an edit state and insert, update and delete
' delegates for whatever collection holds the item. Every setter that changes a value clears the
' cached Items dictionary, so Items is rebuilt from the current fields on its next read. Absent
' values use sentinels (Long.MinValue, Double.MinValue, the shared null-date constant, False), the
' same ones Empty assigns.
Imports System.Data.SqlClient
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
<Serializable()> _
Public Class LoyaltySchemeCustomerClass
	Inherits Brinofen.Common.Domain.EntityBase
	Implements IListObject

	'this will internally be used for items added to the collection
	'before ever being saved, not saved in the database.
	Private _key As Guid = Guid.NewGuid
	''' <summary>
	''' Starts as Unchanged and changes only when a caller sets State; no constructor here sets it,
	''' including the copy constructor.
	''' </summary>
	Private _state As ListObjectState = ListObjectState.Unchanged
	''' <summary>
	''' The three delegates default to Nothing and are only stored by this class, never invoked by
	''' it; the copy constructor does not carry them over.
	''' </summary>
	Private _insertMethod As ItemInsertMethod = Nothing
	Private _updateMethod As ItemUpdateMethod = Nothing
	Private _deleteMethod As ItemDeleteMethod = Nothing

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _customerInformationID As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _newLoyaltySchemeLevelID As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _newLoyaltySchemeID As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _quantityBalance As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _monetaryValueBalance As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _dateJoined As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _dateLeft As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _active As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _nextReviewDate As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As LoyaltySchemeCustomerClass
	''' <summary>
	''' Snapshot of the field values that Items builds on demand; Nothing means it is stale or not
	''' yet built, and each changing setter resets it to Nothing.
	''' </summary>
	Private _items As Dictionary(Of String, Object)

	''' <summary>
	''' The Guid is fixed for the life of the instance, and a copy made with the copy constructor
	''' gets its own new Guid. Two instances holding equal data therefore still have different
	''' internal keys.
	''' </summary>
	Public ReadOnly Property InternalKey() As System.Guid Implements Brinofen.BusinessObjects.IListObject.InternalKey
		Get
			Return _key
		End Get
	End Property

	Public Property State() As ListObjectState Implements Brinofen.BusinessObjects.IListObject.State
		Get
			Return _state
		End Get
		Set(ByVal value As ListObjectState)
			_state = value
		End Set
	End Property

	Public Property InsertMethod() As ItemInsertMethod Implements Brinofen.BusinessObjects.IListObject.InsertMethod
		Get
			Return _insertMethod
		End Get
		Set(ByVal value As ItemInsertMethod)
			_insertMethod = value
		End Set
	End Property

	Public Property UpdateMethod() As ItemUpdateMethod Implements Brinofen.BusinessObjects.IListObject.UpdateMethod
		Get
			Return _updateMethod
		End Get
		Set(ByVal value As ItemUpdateMethod)
			_updateMethod = value
		End Set
	End Property

	Public Property DeleteMethod() As ItemDeleteMethod Implements Brinofen.BusinessObjects.IListObject.DeleteMethod
		Get
			Return _deleteMethod
		End Get
		Set(ByVal value As ItemDeleteMethod)
			_deleteMethod = value
		End Set
	End Property

#Region " Properties "
	Public Overridable Property CustomerInformationID() As Int64
		Get
			Return _customerInformationID
		End Get
		Set(ByVal value As Int64)
			' CObj on a value type always boxes to a non-Nothing object, so the Nothing tests
			' never match and the condition reduces to Not _customerInformationID.Equals(value).
			' Assigning the current value neither clears the cache nor raises the notification.
			If (CObj(_customerInformationID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _customerInformationID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_customerInformationID) IsNot Nothing) Then
				_customerInformationID = value
				' The cache is cleared before the notification, so a handler that reads Items
				' during the event sees the new value.
				_items = Nothing
				OnPropertyChanged("CustomerInformationID")
			End If
		End Set
	End Property

	Public Overridable Property NewLoyaltySchemeLevelID() As Int64
		Get
			Return _newLoyaltySchemeLevelID
		End Get
		Set(ByVal value As Int64)
			If (CObj(_newLoyaltySchemeLevelID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _newLoyaltySchemeLevelID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_newLoyaltySchemeLevelID) IsNot Nothing) Then
				_newLoyaltySchemeLevelID = value
				_items = Nothing
				OnPropertyChanged("NewLoyaltySchemeLevelID")
			End If
		End Set
	End Property

	Public Overridable Property NewLoyaltySchemeID() As Int64
		Get
			Return _newLoyaltySchemeID
		End Get
		Set(ByVal value As Int64)
			If (CObj(_newLoyaltySchemeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _newLoyaltySchemeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_newLoyaltySchemeID) IsNot Nothing) Then
				_newLoyaltySchemeID = value
				_items = Nothing
				OnPropertyChanged("NewLoyaltySchemeID")
			End If
		End Set
	End Property

	Public Overridable Property QuantityBalance() As Double
		Get
			Return _quantityBalance
		End Get
		Set(ByVal value As Double)
			' Double.Equals treats NaN as equal to NaN, and 0.0 as equal to -0.0, so assigning
			' either of those over its match is ignored and raises nothing.
			If (CObj(_quantityBalance) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _quantityBalance.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_quantityBalance) IsNot Nothing) Then
				_quantityBalance = value
				_items = Nothing
				OnPropertyChanged("QuantityBalance")
			End If
		End Set
	End Property

	Public Overridable Property MonetaryValueBalance() As Double
		Get
			Return _monetaryValueBalance
		End Get
		Set(ByVal value As Double)
			If (CObj(_monetaryValueBalance) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _monetaryValueBalance.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_monetaryValueBalance) IsNot Nothing) Then
				_monetaryValueBalance = value
				_items = Nothing
				OnPropertyChanged("MonetaryValueBalance")
			End If
		End Set
	End Property

	Public Overridable Property DateJoined() As DateTime
		Get
			Return _dateJoined
		End Get
		Set(ByVal value As DateTime)
			' DateTime.Equals compares ticks only, so a value that differs from the current one
			' only in Kind is treated as unchanged and the setter does nothing.
			If (CObj(_dateJoined) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _dateJoined.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_dateJoined) IsNot Nothing) Then
				_dateJoined = value
				_items = Nothing
				OnPropertyChanged("DateJoined")
			End If
		End Set
	End Property

	Public Overridable Property DateLeft() As DateTime
		Get
			Return _dateLeft
		End Get
		Set(ByVal value As DateTime)
			If (CObj(_dateLeft) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _dateLeft.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_dateLeft) IsNot Nothing) Then
				_dateLeft = value
				_items = Nothing
				OnPropertyChanged("DateLeft")
			End If
		End Set
	End Property

	Public Overridable Property Active() As Boolean
		Get
			Return _active
		End Get
		Set(ByVal value As Boolean)
			If (CObj(_active) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _active.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_active) IsNot Nothing) Then
				_active = value
				_items = Nothing
				OnPropertyChanged("Active")
			End If
		End Set
	End Property

	Public Overridable Property NextReviewDate() As DateTime
		Get
			Return _nextReviewDate
		End Get
		Set(ByVal value As DateTime)
			If (CObj(_nextReviewDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _nextReviewDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_nextReviewDate) IsNot Nothing) Then
				_nextReviewDate = value
				_items = Nothing
				OnPropertyChanged("NextReviewDate")
			End If
		End Set
	End Property
#End Region

#Region " Constructors "

	''' <summary>
	''' Initializes the object to default values. 
	''' </summary> 
	Public Sub New()
	End Sub

	''' <summary>
	''' Initializes the object to the values represented by the parameters provided.
	''' </summary> 
	Public Sub New(ByVal customerInformationID As Int64, ByVal newLoyaltySchemeLevelID As Int64, ByVal newLoyaltySchemeID As Int64, ByVal quantityBalance As Double, ByVal monetaryValueBalance As Double, ByVal dateJoined As DateTime, ByVal dateLeft As DateTime, ByVal active As Boolean, ByVal nextReviewDate As DateTime)
		' Fields are assigned directly, bypassing the setters, so no change notification is
		' raised; _items is still Nothing here, so there is no cache to clear.
		_customerInformationID = customerInformationID
		_newLoyaltySchemeLevelID = newLoyaltySchemeLevelID
		_newLoyaltySchemeID = newLoyaltySchemeID
		_quantityBalance = quantityBalance
		_monetaryValueBalance = monetaryValueBalance
		_dateJoined = dateJoined
		_dateLeft = dateLeft
		_active = active
		_nextReviewDate = nextReviewDate
	End Sub
#End Region

#Region " Data Reader "
	''' <summary>
	''' Initializes the object from the values of the provided data reader.
	''' </summary> 
	Public Sub New(ByVal reader As IDataReader)
		' Passes True, so the reader is closed after this one row; use the two-argument form when
		' further rows must be read.
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Initializes the object from the values of the provided data reader.
	''' </summary> 
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		' The third argument supplies the fallback for each column, and these fallbacks match the
		' sentinels Empty assigns.
		_customerInformationID = DataHelper.TryGetValueFromReader(reader, "CustomerInformationID", Long.MinValue)
		_newLoyaltySchemeLevelID = DataHelper.TryGetValueFromReader(reader, "NewLoyaltySchemeLevelID", Long.MinValue)
		_newLoyaltySchemeID = DataHelper.TryGetValueFromReader(reader, "NewLoyaltySchemeID", Long.MinValue)
		_quantityBalance = DataHelper.TryGetValueFromReader(reader, "QuantityBalance", Double.MinValue)
		_monetaryValueBalance = DataHelper.TryGetValueFromReader(reader, "MonetaryValueBalance", Double.MinValue)
		_dateJoined = DataHelper.TryGetValueFromReader(reader, "DateJoined", MxConstants.DATETIME_NULL)
		_dateLeft = DataHelper.TryGetValueFromReader(reader, "DateLeft", MxConstants.DATETIME_NULL)
		_active = DataHelper.TryGetValueFromReader(reader, "Active", False)
		_nextReviewDate = DataHelper.TryGetValueFromReader(reader, "NextReviewDate", MxConstants.DATETIME_NULL)
		' Closing here ends the reader for the caller as well; with False the caller keeps it and
		' must advance and close it.
		If closeAfterRead Then reader.Close()
	End Sub
#End Region

#Region " Dictionary "
	''' <summary>
	''' Initializes the object from the values of the provided dictionary.
	''' </summary> 
	Public Sub New(ByVal dictionary As IDictionary)
		' Uses the same keys and fallback values as the reader constructor, and leaves the
		' dictionary to the caller.
		_customerInformationID = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerInformationID", Long.MinValue)
		_newLoyaltySchemeLevelID = DataHelper.TryGetValueFromDictionary(dictionary, "NewLoyaltySchemeLevelID", Long.MinValue)
		_newLoyaltySchemeID = DataHelper.TryGetValueFromDictionary(dictionary, "NewLoyaltySchemeID", Long.MinValue)
		_quantityBalance = DataHelper.TryGetValueFromDictionary(dictionary, "QuantityBalance", Double.MinValue)
		_monetaryValueBalance = DataHelper.TryGetValueFromDictionary(dictionary, "MonetaryValueBalance", Double.MinValue)
		_dateJoined = DataHelper.TryGetValueFromDictionary(dictionary, "DateJoined", MxConstants.DATETIME_NULL)
		_dateLeft = DataHelper.TryGetValueFromDictionary(dictionary, "DateLeft", MxConstants.DATETIME_NULL)
		_active = DataHelper.TryGetValueFromDictionary(dictionary, "Active", False)
		_nextReviewDate = DataHelper.TryGetValueFromDictionary(dictionary, "NextReviewDate", MxConstants.DATETIME_NULL)
	End Sub
#End Region

#Region " Clone "
	Public Sub New(ByVal source As LoyaltySchemeCustomerClass)
		' Copies through the public setters rather than the fields, so each value that differs
		' from the new instance's default (0, False or the default DateTime) raises a
		' notification. For example, a source QuantityBalance of 0 raises none and 12.5 raises
		' one. Because the properties are Overridable, a derived class's overrides run here.
		Me.CustomerInformationID = source.CustomerInformationID
		Me.NewLoyaltySchemeLevelID = source.NewLoyaltySchemeLevelID
		Me.NewLoyaltySchemeID = source.NewLoyaltySchemeID
		Me.QuantityBalance = source.QuantityBalance
		Me.MonetaryValueBalance = source.MonetaryValueBalance
		Me.DateJoined = source.DateJoined
		Me.DateLeft = source.DateLeft
		Me.Active = source.Active
		Me.NextReviewDate = source.NextReviewDate
	End Sub
#End Region

#Region " ItemArray "
	'''<summary>
	''' Returns a hashtable of the items contained by the object 
	''' </summary> 
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
		Get
			' Built on the first read after construction or after a setter has cleared it.
			' Otherwise the same dictionary object is returned each time, so a caller that edits
			' it changes what later callers see.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("CustomerInformationID", _customerInformationID)
				_items.Add("NewLoyaltySchemeLevelID", _newLoyaltySchemeLevelID)
				_items.Add("NewLoyaltySchemeID", _newLoyaltySchemeID)
				_items.Add("QuantityBalance", _quantityBalance)
				_items.Add("MonetaryValueBalance", _monetaryValueBalance)
				_items.Add("DateJoined", _dateJoined)
				_items.Add("DateLeft", _dateLeft)
				_items.Add("Active", _active)
				_items.Add("NextReviewDate", _nextReviewDate)
			End If
			Return _items
		End Get
	End Property
#End Region

#Region " Empty "
	''' <summary>
	''' Intializes the object to empty values.
	''' </summary> 
	Public Shared ReadOnly Property Empty() As LoyaltySchemeCustomerClass
		Get
			' Created once on first access and kept in the shared field. Every caller receives
			' this same instance, so setting a property on it changes Empty for all later callers.
			If _empty Is Nothing Then
				Dim emptyInstance As New LoyaltySchemeCustomerClass()
				With emptyInstance
					.CustomerInformationID = Long.MinValue
					.NewLoyaltySchemeLevelID = Long.MinValue
					.NewLoyaltySchemeID = Long.MinValue
					.QuantityBalance = Double.MinValue
					.MonetaryValueBalance = Double.MinValue
					.DateJoined = MxConstants.DATETIME_NULL
					.DateLeft = MxConstants.DATETIME_NULL
					' Nothing converts to False for a Boolean, so Active ends up False, matching
					' the reader fallback.
					.Active = Nothing
					.NextReviewDate = MxConstants.DATETIME_NULL
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property
#End Region

#Region " Property Information "
	''' <summary>
	''' The Property Information for the Properties in this object.
	''' </summary> 
	Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		' A new collection is built on each call, in the same order as Items. Type.GetProperty
		' returns Nothing for a name it cannot find, so renaming a property without updating its
		' string here adds Nothing to the list.
		Dim propertyList As New RENVATEC.Utilities.PropertyInfoCollection
		With GetType(LoyaltySchemeCustomerClass)
			propertyList.Add(.GetProperty("CustomerInformationID"))
			propertyList.Add(.GetProperty("NewLoyaltySchemeLevelID"))
			propertyList.Add(.GetProperty("NewLoyaltySchemeID"))
			propertyList.Add(.GetProperty("QuantityBalance"))
			propertyList.Add(.GetProperty("MonetaryValueBalance"))
			propertyList.Add(.GetProperty("DateJoined"))
			propertyList.Add(.GetProperty("DateLeft"))
			propertyList.Add(.GetProperty("Active"))
			propertyList.Add(.GetProperty("NextReviewDate"))
		End With
		Return propertyList
	End Function
	Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		' Returns exactly the PropertyInformation list; reader columns and properties share one
		' set of names.
		Return PropertyInformation()
	End Function
#End Region
#Region " Primary Key "
	''' <summary>
	''' The Primary Key for this object, across multiple columns
	''' </summary> 
	Public Overridable ReadOnly Property Key() As String
		Get
			' Only CustomerInformationID and NewLoyaltySchemeLevelID are joined, each with a
			' leading bar: IDs 42 and 7 give "|42|7". NewLoyaltySchemeID plays no part, so records
			' that differ only in it share a key.
			Dim s As New System.Text.StringBuilder
			s.AppendFormat("|{0}", CustomerInformationID)
			s.AppendFormat("|{0}", NewLoyaltySchemeLevelID)

			Return s.ToString()
		End Get
	End Property
#End Region
End Class
