' Holds one vendor pricing import record (error type, count and message, plus vendor, item, zone,
' store, unit, record number, import date and file name) and a list type for many such records. A
' record is filled from explicit values, the current row of a data reader, a dictionary, or
' another record. Setters skip unchanged values; otherwise they store the value, drop the cached
' Items dictionary and call OnPropertyChanged. The list reads every reader row into records, can
' expose itself as a reader through MxBusinessObjectDataReader using PropertyInformation, and
' copies itself record by record through the copy constructor.
Imports System.Xml.Serialization

Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

''' <summary>
''' A vendor pricing import entity
''' </summary>
<Serializable()>
Public Class VendorPricingImportDetails
	Inherits EntityBase

#Region "Private Fields"
	''' <summary>
	''' Backing fields for the public properties. Every constructor except the copy constructor
	''' writes these directly, so no change notification is raised while an object is being
	''' populated.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _errorType As Short
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _errorCount As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _errorMessage As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _vendorCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _itemCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _logDescription As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _vendorItemCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _zone As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _store As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _unitOfMeasure As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _recordNumber As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _importDate As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _importFileName As String
	''' <summary>
	''' Shared cache behind the Empty property, created on first access and then reused for the rest
	''' of the process.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private Shared _empty As VendorPricingImportDetails
	''' <summary>
	''' Lazily built snapshot of the field values keyed by property name. Every setter that changes
	''' a value resets it to Nothing, so the next Items read rebuilds it from the current fields.
	''' </summary>
	Private _items As Dictionary(Of String, Object)
#End Region

#Region "Public Properties"
	Public Overridable Property ErrorType() As Short
		Get
			Return _errorType
		End Get
		Set(value As Short)
			' CObj boxes a Short, and a boxed value is never Nothing, so the test reduces to Not
			' _errorType.Equals(value). Setting 3 when the field already holds 3 does nothing: no
			' notification, and the cached Items survive.
			If (CObj(_errorType) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _errorType.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_errorType) IsNot Nothing)) Then
				_errorType = value
				' Clearing the cache must happen with the assignment, or Items would keep
				' reporting the old value.
				_items = Nothing
				OnPropertyChanged("ErrorType")
			End If
		End Set
	End Property

	Public Overridable Property ErrorCount() As Integer
		Get
			Return _errorCount
		End Get
		Set(value As Integer)
			' Same boxed-value test as ErrorType, so only a different Integer counts as a change.
			If (CObj(_errorCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _errorCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_errorCount) IsNot Nothing)) Then
				_errorCount = value
				_items = Nothing
				OnPropertyChanged("ErrorCount")
			End If
		End Set
	End Property

	Public Overridable Property ErrorMessage() As String
		Get
			Return _errorMessage
		End Get
		Set(value As String)
			' Null-safe string comparison: Nothing to "x" is a change through the first clause,
			' Nothing to Nothing is not. Equals is reached only when both sides are non-null, and
			' it compares ordinally and case-sensitively, so "abc" to "ABC" counts as a change.
			If (_errorMessage Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _errorMessage.Equals(value)) OrElse (value Is Nothing AndAlso _errorMessage IsNot Nothing)) Then
				_errorMessage = value
				_items = Nothing
				OnPropertyChanged("ErrorMessage")
			End If
		End Set
	End Property

	Public Overridable Property VendorCode() As String
		Get
			Return _vendorCode
		End Get
		Set(value As String)
			If (_vendorCode Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _vendorCode.Equals(value)) OrElse (value Is Nothing AndAlso _vendorCode IsNot Nothing)) Then
				_vendorCode = value
				_items = Nothing
				OnPropertyChanged("VendorCode")
			End If
		End Set
	End Property

	Public Overridable Property ItemCode() As String
		Get
			Return _itemCode
		End Get
		Set(value As String)
			If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing)) Then
				_itemCode = value
				_items = Nothing
				OnPropertyChanged("ItemCode")
			End If
		End Set
	End Property

	Public Overridable Property LogDescription() As String
		Get
			Return _logDescription
		End Get
		Set(value As String)
			If (_logDescription Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _logDescription.Equals(value)) OrElse (value Is Nothing AndAlso _logDescription IsNot Nothing)) Then
				_logDescription = value
				_items = Nothing
				OnPropertyChanged("LogDescription")
			End If
		End Set
	End Property

	Public Overridable Property VendorItemCode() As String
		Get
			Return _vendorItemCode
		End Get
		Set(value As String)
			If (_vendorItemCode Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _vendorItemCode.Equals(value)) OrElse (value Is Nothing AndAlso _vendorItemCode IsNot Nothing)) Then
				_vendorItemCode = value
				_items = Nothing
				OnPropertyChanged("VendorItemCode")
			End If
		End Set
	End Property

	Public Overridable Property Zone() As String
		Get
			Return _zone
		End Get
		Set(value As String)
			If (_zone Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _zone.Equals(value)) OrElse (value Is Nothing AndAlso _zone IsNot Nothing)) Then
				_zone = value
				_items = Nothing
				OnPropertyChanged("Zone")
			End If
		End Set
	End Property

	Public Overridable Property Store() As String
		Get
			Return _store
		End Get
		Set(value As String)
			If (_store Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _store.Equals(value)) OrElse (value Is Nothing AndAlso _store IsNot Nothing)) Then
				_store = value
				_items = Nothing
				OnPropertyChanged("Store")
			End If
		End Set
	End Property

	Public Overridable Property UnitOfMeasure() As String
		Get
			Return _unitOfMeasure
		End Get
		Set(value As String)
			If (_unitOfMeasure Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _unitOfMeasure.Equals(value)) OrElse (value Is Nothing AndAlso _unitOfMeasure IsNot Nothing)) Then
				_unitOfMeasure = value
				_items = Nothing
				OnPropertyChanged("UnitOfMeasure")
			End If
		End Set
	End Property

	Public Overridable Property RecordNumber() As String
		Get
			Return _recordNumber
		End Get
		Set(value As String)
			If (_recordNumber Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _recordNumber.Equals(value)) OrElse (value Is Nothing AndAlso _recordNumber IsNot Nothing)) Then
				_recordNumber = value
				_items = Nothing
				OnPropertyChanged("RecordNumber")
			End If
		End Set
	End Property

	Public Overridable Property ImportDate() As DateTime
		Get
			Return _importDate
		End Get
		Set(value As DateTime)
			' DateTime is a value type, so this is a plain Equals test. Values that differ only in
			' ticks still count as a change.
			If (CObj(_importDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _importDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_importDate) IsNot Nothing)) Then
				_importDate = value
				_items = Nothing
				OnPropertyChanged("ImportDate")
			End If
		End Set
	End Property

	Public Overridable Property ImportFileName() As String
		Get
			Return _importFileName
		End Get
		Set(value As String)
			If (_importFileName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _importFileName.Equals(value)) OrElse (value Is Nothing AndAlso _importFileName IsNot Nothing)) Then
				_importFileName = value
				_items = Nothing
				OnPropertyChanged("ImportFileName")
			End If
		End Set
	End Property
#End Region

#Region "Constructors"
	''' <summary>
	''' Constructor
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Constructor that populates the object from the given values
	''' </summary>
	Public Sub New(errorType As Short, errorCount As Integer, errorMessage As String, vendorCode As String, itemCode As String, logDescription As String, vendorItemCode As String, zone As String, store As String, unitOfMeasure As String, recordNumber As String, importDate As DateTime, importFileName As String)
		' Assigns fields directly, so no notification fires and _items stays Nothing until Items
		' is first read.
		_errorType = errorType
		_errorCount = errorCount
		_errorMessage = errorMessage
		_vendorCode = vendorCode
		_itemCode = itemCode
		_logDescription = logDescription
		_vendorItemCode = vendorItemCode
		_zone = zone
		_store = store
		_unitOfMeasure = unitOfMeasure
		_recordNumber = recordNumber
		_importDate = importDate
		_importFileName = importFileName
	End Sub

	''' <summary>
	''' Constructor that populates the object from a reader and closes it
	''' </summary>
	''' <param name="reader">Reader to use for populating the object</param>
	Public Sub New(reader As IDataReader)
		' Passes True, so a reader used with this overload is closed once the single record is
		' read.
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Constructor that populates the object from a reader
	''' </summary>
	''' <param name="reader">Reader to use for populating the object</param>
	''' <param name="closeAfterRead">Should the reader be closed after reading</param>
	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
		' Reads columns from the row the reader is already positioned on; the caller must have
		' called Read. The last argument is the fallback given to DataHelper. Short.MinValue and
		' Integer.MinValue match the values Empty uses for the numeric fields.
		_errorType = DataHelper.TryGetValueFromReader(Of Short)(reader, "ErrorType", Short.MinValue) 'NOTE: Modifies property
		_errorCount = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ErrorCount", Integer.MinValue) 'NOTE: Modifies property
		' Strings fall back to Nothing here, but the dictionary constructor falls back to
		' String.Empty. A missing value therefore gives a different record depending on the
		' source.
		_errorMessage = DataHelper.TryGetValueFromReader(Of String)(reader, "ErrorMessage", DirectCast(Nothing, String)) 'NOTE: Modifies property
		_vendorCode = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorCode", DirectCast(Nothing, String)) 'NOTE: Modifies property
		_itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", DirectCast(Nothing, String)) 'NOTE: Modifies property
		_logDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "LogDescription", DirectCast(Nothing, String)) 'NOTE: Modifies property
		_vendorItemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorItemCode", DirectCast(Nothing, String)) 'NOTE: Modifies property
		_zone = DataHelper.TryGetValueFromReader(Of String)(reader, "Zone", DirectCast(Nothing, String)) 'NOTE: Modifies property
		_store = DataHelper.TryGetValueFromReader(Of String)(reader, "Store", DirectCast(Nothing, String)) 'NOTE: Modifies property
		_unitOfMeasure = DataHelper.TryGetValueFromReader(Of String)(reader, "UnitOfMeasure", DirectCast(Nothing, String)) 'NOTE: Modifies property
		_recordNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "RecordNumber", DirectCast(Nothing, String)) 'NOTE: Modifies property
		' DATETIME_NULL is the same date value that Empty assigns to ImportDate.
		_importDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "ImportDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL) 'NOTE: Modifies property
		_importFileName = DataHelper.TryGetValueFromReader(Of String)(reader, "ImportFileName", DirectCast(Nothing, String)) 'NOTE: Modifies property
		' The list constructor passes False here. Closing at this point would end its Read loop
		' after the first row.
		If closeAfterRead Then
			reader.Close()
		End If
	End Sub

	''' <summary>
	''' Constructor that populates the object from a dictionary
	''' </summary>
	''' <param name="dictionary">Dictionary to use for populating the object</param>
	Public Sub New(dictionary As IDictionary)
		' Same key names as the reader constructor, and the same numeric and date fallbacks.
		_errorType = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "ErrorType", Short.MinValue) 'NOTE: Modifies property
		_errorCount = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ErrorCount", Integer.MinValue) 'NOTE: Modifies property
		' Missing string keys become String.Empty here rather than Nothing.
		_errorMessage = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ErrorMessage", [String].Empty) 'NOTE: Modifies property
		_vendorCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorCode", [String].Empty) 'NOTE: Modifies property
		_itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", [String].Empty) 'NOTE: Modifies property
		_logDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LogDescription", [String].Empty) 'NOTE: Modifies property
		_vendorItemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorItemCode", [String].Empty) 'NOTE: Modifies property
		_zone = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Zone", [String].Empty) 'NOTE: Modifies property
		_store = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Store", [String].Empty) 'NOTE: Modifies property
		_unitOfMeasure = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "UnitOfMeasure", [String].Empty) 'NOTE: Modifies property
		_recordNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "RecordNumber", [String].Empty) 'NOTE: Modifies property
		_importDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "ImportDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL) 'NOTE: Modifies property
		_importFileName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ImportFileName", [String].Empty) 'NOTE: Modifies property
	End Sub

	''' <summary>
	''' Copy constructor
	''' </summary>
	''' <param name="source">Source object to copy</param>
	Public Sub New(source As VendorPricingImportDetails)
		' Goes through the setters, so each value that differs from a fresh field's default raises
		' OnPropertyChanged. For example, ErrorType 0 or a Nothing string raises nothing. source
		' must not be Nothing.
		ErrorType = source.ErrorType
		ErrorCount = source.ErrorCount
		ErrorMessage = source.ErrorMessage
		VendorCode = source.VendorCode
		ItemCode = source.ItemCode
		LogDescription = source.LogDescription
		VendorItemCode = source.VendorItemCode
		Zone = source.Zone
		Store = source.Store
		' The Me qualifier makes no difference; this behaves like the neighbouring assignments.
		Me.UnitOfMeasure = source.UnitOfMeasure
		RecordNumber = source.RecordNumber
		ImportDate = source.ImportDate
		ImportFileName = source.ImportFileName
	End Sub
#End Region

#Region "Public Overridden Properties"
	''' <summary>
	''' Returns the property values of this entity keyed by property name
	''' </summary>
	<XmlIgnore()>
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Built on the first read after construction or after any change. A dictionary a
			' caller already holds is not updated later, because setters replace the cache rather
			' than editing it. A new property must be added here, in PropertyInformation and in
			' every constructor.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)()
				_items.Add("ErrorType", _errorType)
				_items.Add("ErrorCount", _errorCount)
				_items.Add("ErrorMessage", _errorMessage)
				_items.Add("VendorCode", _vendorCode)
				_items.Add("ItemCode", _itemCode)
				_items.Add("LogDescription", _logDescription)
				_items.Add("VendorItemCode", _vendorItemCode)
				_items.Add("Zone", _zone)
				_items.Add("Store", _store)
				_items.Add("UnitOfMeasure", _unitOfMeasure)
				_items.Add("RecordNumber", _recordNumber)
				_items.Add("ImportDate", _importDate)
				_items.Add("ImportFileName", _importFileName)
			End If
			Return _items
		End Get
	End Property
#End Region

#Region "Public Static Properties"
	Public Shared ReadOnly Property Empty() As VendorPricingImportDetails
		Get
			' The same instance is returned on every call. A change made through its setters is
			' therefore seen by every later caller of Empty.
			If _empty Is Nothing Then
				Dim emptyInstance As New VendorPricingImportDetails()
				With emptyInstance
					' The properties are set before the instance is published, so the
					' OnPropertyChanged calls happen on an object no one else holds yet.
					.ErrorType = Short.MinValue
					.ErrorCount = Integer.MinValue
					.ErrorMessage = String.Empty
					.VendorCode = String.Empty
					.ItemCode = String.Empty
					.LogDescription = String.Empty
					.VendorItemCode = String.Empty
					.Zone = String.Empty
					.Store = String.Empty
					.UnitOfMeasure = String.Empty
					.RecordNumber = String.Empty
					.ImportDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
					.ImportFileName = String.Empty
				End With
				' Stored only after every property is set, so later calls never see a partly
				' filled Empty.
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property
#End Region

#Region "Public Static Methods"
	''' <summary>
	''' Returns a static property information collection that tells the name,
	'''  data type, and other metadata about each property of this entity.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		' Builds a new collection on every call. Type.GetProperty returns Nothing for an unknown
		' name, so renaming a property without updating its string here adds Nothing instead of
		' failing.
		Dim info As PropertyInfoCollection = New PropertyInfoCollection()
		Dim type As Type = GetType(VendorPricingImportDetails)
		info.Add(type.GetProperty("ErrorType"))
		info.Add(type.GetProperty("ErrorCount"))
		info.Add(type.GetProperty("ErrorMessage"))
		info.Add(type.GetProperty("VendorCode"))
		info.Add(type.GetProperty("ItemCode"))
		info.Add(type.GetProperty("LogDescription"))
		info.Add(type.GetProperty("VendorItemCode"))
		info.Add(type.GetProperty("Zone"))
		info.Add(type.GetProperty("Store"))
		info.Add(type.GetProperty("UnitOfMeasure"))
		info.Add(type.GetProperty("RecordNumber"))
		info.Add(type.GetProperty("ImportDate"))
		info.Add(type.GetProperty("ImportFileName"))
		Return info
	End Function

	''' <summary>
	''' Returns a static property information collection that tells the name,
	'''  data type, and reader field mapping for each property of this entity.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		' Reader columns are exactly the entity's properties, in the same order. CreateReader
		' depends on this for its field layout.
		Return PropertyInformation()
	End Function
#End Region

End Class

''' <summary>
''' A list of vendor pricing import objects
''' </summary>
<Serializable()>
Public Class VendorPricingImportDetailsList
	Inherits List(Of VendorPricingImportDetails)
	#Region "Constructors"
	''' <summary>
	''' Constructor
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Constructor that takes in an enumeration of items
	''' </summary>
	''' <param name="collection">Collection to use for populating the list</param>
	Public Sub New(collection As IEnumerable(Of VendorPricingImportDetails))
		' The List(Of T) base constructor copies the element references, so both collections share
		' the same record objects. A Nothing collection throws ArgumentNullException.
		MyBase.New(collection)
	End Sub

	''' <summary>
	''' Constructor that takes in a DataReader and closes it after reading
	''' </summary>
	''' <param name="reader">Reader to use for populating the list</param>
	Public Sub New(reader As IDataReader)
		' Closes the reader after all rows are read, unless it is already closed.
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Constructor that takes in a DataReader
	''' </summary>
	''' <param name="reader">Reader to use for populating the list</param>
	''' <param name="closeAfterRead">Should the reader be closed after reading</param>
	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
		' The Finally block still applies closeAfterRead if a record constructor throws partway
		' through the rows.
		Try
			Do While reader.Read()
				' False stops each record from closing the shared reader, so Read can move on to
				' the next row.
				Add(New VendorPricingImportDetails(reader, False))
			Loop
		Finally
			' The IsClosed check avoids closing twice. With closeAfterRead False the reader stays
			' open and remains the caller's to close.
			If Not reader.IsClosed Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub
	#End Region

	#Region "Public Methods"
	''' <summary>
	''' ToArray snapshots the element references, and the new list upcasts them to EntityBase. The
	''' records themselves are shared, not copied, and later adds or removes on this list do not
	''' affect the result.
	''' </summary>
	Public Function ToBaseList() As List(Of EntityBase)
		Return New List(Of EntityBase)(ToArray())
	End Function

	''' <summary>
	''' Presents this list as a data reader whose columns come from ReaderPropertyInformation.
	''' </summary>
	Public Function CreateReader() As MxBusinessObjectDataReader(Of VendorPricingImportDetails)
		Return New MxBusinessObjectDataReader(Of VendorPricingImportDetails)(CType(Me, IList(Of VendorPricingImportDetails)), VendorPricingImportDetails.ReaderPropertyInformation())
	End Function

	''' <summary>
	''' Unlike ToBaseList, this makes a new record for each element, so editing a copy leaves the
	''' original records unchanged.
	''' </summary>
	Public Function Copy() As VendorPricingImportDetailsList
		Dim copyList As VendorPricingImportDetailsList = New VendorPricingImportDetailsList()
		For Each item As VendorPricingImportDetails In Me
			' The copy constructor runs the setters. Each copy therefore starts with an empty
			' Items cache, and no handlers are attached yet to receive its notifications.
			copyList.Add(New VendorPricingImportDetails(item))
		Next
		Return copyList
	End Function

	#End Region

End Class
