' Carries one price-template export record: an entity ID, a store number, a delivery channel name,
' start and end date-times, and a list of PriceTemplateExportDetail lines. Constructors fill the
' fields from explicit values, the current reader row, a dictionary or another instance. Setters
' store only changed values, clear the cached Items snapshot and raise a change notification.
' Empty is a shared blank instance, and PropertyInformation lists the six properties that
' PriceTemplateExportList.CreateReader exposes. The Brinofen.XsltExports.BusinessObjects namespace
' is imported only when the MXWEBAPP compilation symbol is not defined.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Security
Imports System.Web.HttpUtility
#If Not MXWEBAPP Then
Imports Brinofen.XsltExports.BusinessObjects
#End If
Namespace Sales
''' ----------------------------------------------------------------------------
''' <summary>
''' Export Price Template
''' </summary>
''' -----------------------------------------------------------------------------
<Serializable()> _
Public Class PriceTemplateExport
	Inherits EntityBase

#Region "Constructors"

	Public Sub New()

	End Sub

	''' <summary>
	''' Stores the supplied list reference as is, so later changes the caller makes to that list
	''' show through SalesItemPrices.
	''' </summary>
	Public Sub New(entityID As Long, _
                  storeNumber As String, _
                  deliveryChannel As String, _
                  startDateTime As DateTime, _
                  endDateTime As DateTime, _
                  salesItemPrices As List(Of PriceTemplateExportDetail))
		Me._entityID = entityID
		Me._storeNumber = storeNumber
		Me._deliveryChannel = deliveryChannel
		Me._startDateTime = startDateTime
		Me._endDateTime = endDateTime
		Me._salesItemPrices = salesItemPrices
	End Sub

	Public Sub New(reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Reads only the current row without calling Read. SalesItemPrices is requested as a whole
	''' List(Of PriceTemplateExportDetail) from a single column, with Nothing as its fallback. The
	''' dates fall back to MxConstants.DATETIME_NULL and the ID to Long.MinValue.
	''' </summary>
	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
		Me._entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
		Me._storeNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
		Me._deliveryChannel = MxDataUtility.TryGetValueFromReader(Of String)(reader, "DeliveryChannel", Nothing)
		Me._startDateTime = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "StartDateTime", MxConstants.DATETIME_NULL)
		Me._endDateTime = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "EndDateTime", MxConstants.DATETIME_NULL)
		Me._salesItemPrices = MxDataUtility.TryGetValueFromReader(Of List(Of PriceTemplateExportDetail))(reader, "SalesItemPrices", Nothing)

		If closeAfterRead Then reader.Close()
	End Sub

	''' <summary>
	''' Uses the same keys and fallbacks as the reader constructor, except that the two strings fall
	''' back to String.Empty instead of Nothing.
	''' </summary>
	Public Sub New(dictionary As IDictionary)
		Me._entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
		Me._storeNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
		Me._deliveryChannel = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "DeliveryChannel", String.Empty)
		Me._startDateTime = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "StartDateTime", MxConstants.DATETIME_NULL)
		Me._endDateTime = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "EndDateTime", MxConstants.DATETIME_NULL)
		Me._salesItemPrices = MxDataUtility.TryGetValueFromDictionary(Of List(Of PriceTemplateExportDetail))(dictionary, "SalesItemPrices", Nothing)
	End Sub

	''' <summary>
	''' Goes through the setters, so notifications fire for values that differ from the defaults.
	''' SalesItemPrices is assigned by reference, so the copy and the source share one detail list.
	''' </summary>
	Public Sub New(source As PriceTemplateExport)
		Me.EntityID = source.EntityID
		Me.StoreNumber = source.StoreNumber
		Me.DeliveryChannel = source.DeliveryChannel
		Me.StartDateTime = source.StartDateTime
		Me.EndDateTime = source.EndDateTime
		Me.SalesItemPrices = source.SalesItemPrices
	End Sub

#End Region

#Region "Data Property"

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _entityID As Long
	Public Overridable Property EntityID() As Long
		Get
			Return _entityID
		End Get
		Set(value As Long)
			' Boxing a Long never yields Nothing, so only the Equals test decides whether the new
			' value is stored.
			If CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
				_entityID = value
				_items = Nothing
				OnPropertyChanged("EntityID")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _storeNumber As String
	Public Overridable Property StoreNumber() As String
		Get
			Return _storeNumber
		End Get
		Set(value As String)
			' The comparison is ordinal and case-sensitive, and it does not normalise text: "0012"
			' replacing "12" counts as a change.
			If _storeNumber Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _storeNumber.Equals(value)) OrElse (value Is Nothing AndAlso _storeNumber IsNot Nothing) Then
				_storeNumber = value
				_items = Nothing
				OnPropertyChanged("StoreNumber")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _deliveryChannel As String
	Public Overridable Property DeliveryChannel() As String
		Get
			Return _deliveryChannel
		End Get
		Set(value As String)
			If _deliveryChannel Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _deliveryChannel.Equals(value)) OrElse (value Is Nothing AndAlso _deliveryChannel IsNot Nothing) Then
				_deliveryChannel = value
				_items = Nothing
				OnPropertyChanged("DeliveryChannel")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _startDateTime As DateTime
	Public Overridable Property StartDateTime() As DateTime
		Get
			Return _startDateTime
		End Get
		Set(value As DateTime)
			' DateTime.Equals compares ticks only, so a value with the same ticks but a different
			' Kind is treated as unchanged and is not stored.
			If CObj(_startDateTime) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _startDateTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_startDateTime) IsNot Nothing) Then
				_startDateTime = value
				_items = Nothing
				OnPropertyChanged("StartDateTime")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _endDateTime As DateTime
	Public Overridable Property EndDateTime() As DateTime
		Get
			Return _endDateTime
		End Get
		Set(value As DateTime)
			If CObj(_endDateTime) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _endDateTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_endDateTime) IsNot Nothing) Then
				_endDateTime = value
				_items = Nothing
				OnPropertyChanged("EndDateTime")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _salesItemPrices As List(Of PriceTemplateExportDetail)
	Public Overridable Property SalesItemPrices() As List(Of PriceTemplateExportDetail)
		Get
			Return _salesItemPrices
		End Get
		Set(value As List(Of PriceTemplateExportDetail))
			' List equality here is by reference. Assigning a different list with identical
			' contents counts as a change, while adding to the current list neither clears Items
			' nor raises a notification.
			If _salesItemPrices Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _salesItemPrices.Equals(value)) OrElse (value Is Nothing AndAlso _salesItemPrices IsNot Nothing) Then
				_salesItemPrices = value
				_items = Nothing
				OnPropertyChanged("SalesItemPrices")
			End If
		End Set
	End Property

#End Region

#Region "Custom Property"


#End Region

#Region "Dictionary"

	Private _items As Dictionary(Of String, Object)
	<System.Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' The snapshot holds the detail list reference itself, so edits made to that list are
			' visible through Items without a rebuild.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)()

				_items.Add("EntityID", Me._entityID)
				_items.Add("StoreNumber", Me._storeNumber)
				_items.Add("DeliveryChannel", Me._deliveryChannel)
				_items.Add("StartDateTime", Me._startDateTime)
				_items.Add("EndDateTime", Me._endDateTime)
				_items.Add("SalesItemPrices", Me._salesItemPrices)
			End If
			Return _items
		End Get
	End Property

#End Region

#Region "Empty Property"

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As PriceTemplateExport
	Public Shared ReadOnly Property Empty() As PriceTemplateExport
		Get
			' Shared by all callers once created. SalesItemPrices is set to Nothing, which already
			' equals the field's default, so that setter stores nothing and raises no
			' notification.
			If _empty Is Nothing Then
				Dim emptyInstance As New PriceTemplateExport

				With emptyInstance
					.EntityID = Long.MinValue
					.StoreNumber = String.Empty
					.DeliveryChannel = String.Empty
					.StartDateTime = MxConstants.DATETIME_NULL
					.EndDateTime = MxConstants.DATETIME_NULL
					.SalesItemPrices = Nothing
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

#End Region

#Region "PropertyInformation"

	''' <summary>
	''' The order of these calls sets the order of properties in the returned collection. Each call
	''' builds a new collection by reflection, and a misspelt name yields a Nothing entry.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim propColl As New PropertyInfoCollection()

		Dim classType As Type = GetType(PriceTemplateExport)

		propColl.Add(classType.GetProperty("EntityID"))
		propColl.Add(classType.GetProperty("StoreNumber"))
		propColl.Add(classType.GetProperty("DeliveryChannel"))
		propColl.Add(classType.GetProperty("StartDateTime"))
		propColl.Add(classType.GetProperty("EndDateTime"))
		propColl.Add(classType.GetProperty("SalesItemPrices"))
		Return propColl
	End Function

	''' <summary>
	''' Shadows the base member and returns the same six properties as PropertyInformation.
	''' </summary>
	Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PriceTemplateExport.PropertyInformation()
	End Function

#End Region
End Class
End Namespace
