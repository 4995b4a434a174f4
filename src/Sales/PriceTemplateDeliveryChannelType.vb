' Holds one delivery-channel lookup row: a 16-bit ID, a name and a description. It can be filled
' from the current row of a data reader, from a dictionary, from explicit values or from another
' instance. Each property setter stores a value only when it differs from the current one, then
' discards the cached Items dictionary and raises a change notification, so Items is rebuilt from
' the fields the next time it is read. Empty supplies one shared blank instance.
' PropertyInformation names the three properties that
' PriceTemplateDeliveryChannelTypeList.CreateReader exposes as reader columns.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Security
Imports System.Web.HttpUtility

Namespace Sales
''' ----------------------------------------------------------------------------
''' <summary>
''' Contains Lookup data for delivery channels
''' </summary>
''' -----------------------------------------------------------------------------
<Serializable()> _
Public Class PriceTemplateDeliveryChannelType
	Inherits EntityBase

#Region "Constructors"

	Public Sub New()

	End Sub

	''' <summary>
	''' Assigns the fields directly rather than through the setters, so construction raises no
	''' change notification.
	''' </summary>
	Public Sub New(deliveryChannelTypeID As Int16, _
                  name As String, _
                  description As String)
		Me._deliveryChannelTypeID = deliveryChannelTypeID
		Me._name = name
		Me._description = description
	End Sub

	Public Sub New(reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Reads only the reader's current row and never calls Read, so the caller must position the
	''' reader first. The list class passes False here so that its loop can keep reading. The
	''' fallbacks passed are Int16.MinValue for the ID and Nothing for both strings.
	''' </summary>
	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
		Me._deliveryChannelTypeID = MxDataUtility.TryGetValueFromReader(Of Int16)(reader, "DeliveryChannelTypeID", Int16.MinValue)
		Me._name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
		Me._description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)

		If closeAfterRead Then reader.Close()
	End Sub

	''' <summary>
	''' The string fallbacks here are String.Empty, not Nothing as in the reader constructor, so the
	''' two paths can give different values for an absent name or description.
	''' </summary>
	Public Sub New(dictionary As IDictionary)
		Me._deliveryChannelTypeID = MxDataUtility.TryGetValueFromDictionary(Of Int16)(dictionary, "DeliveryChannelTypeID", Int16.MinValue)
		Me._name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
		Me._description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
	End Sub

	''' <summary>
	''' Copies through the public setters, so a notification fires for each property whose source
	''' value differs from the new object's defaults of 0 and Nothing.
	''' </summary>
	Public Sub New(source As PriceTemplateDeliveryChannelType)
		Me.DeliveryChannelTypeID = source.DeliveryChannelTypeID
		Me.Name = source.Name
		Me.Description = source.Description
	End Sub

#End Region

#Region "Data Property"

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _deliveryChannelTypeID As Int16
	Public Overridable Property DeliveryChannelTypeID() As Int16
		Get
			Return _deliveryChannelTypeID
		End Get
		Set(value As Int16)
			' CObj boxes the Int16, so the Nothing tests are never true and only the Equals test
			' decides. Setting 5 when 5 is already stored changes nothing and raises nothing.
			If CObj(_deliveryChannelTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _deliveryChannelTypeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_deliveryChannelTypeID) IsNot Nothing) Then
				_deliveryChannelTypeID = value
				_items = Nothing
				OnPropertyChanged("DeliveryChannelTypeID")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _name As String
	Public Overridable Property Name() As String
		Get
			Return _name
		End Get
		Set(value As String)
			' String.Equals is ordinal and case-sensitive, so replacing "abc" with "ABC" counts as
			' a change, while assigning the same text again is ignored.
			If _name Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _name.Equals(value)) OrElse (value Is Nothing AndAlso _name IsNot Nothing) Then
				_name = value
				_items = Nothing
				OnPropertyChanged("Name")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _description As String
	Public Overridable Property Description() As String
		Get
			Return _description
		End Get
		Set(value As String)
			If _description Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing) Then
				_description = value
				_items = Nothing
				OnPropertyChanged("Description")
			End If
		End Set
	End Property

#End Region

#Region "Custom Property"


#End Region

#Region "Dictionary"

	''' <summary>
	''' Cached name-to-value snapshot of the fields; Nothing means it must be rebuilt on the next
	''' read of Items.
	''' </summary>
	Private _items As Dictionary(Of String, Object)
	<System.Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Built lazily from the current fields. Every setter resets _items to Nothing, so a
			' stale snapshot is never returned after a change.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)()

				_items.Add("DeliveryChannelTypeID", Me._deliveryChannelTypeID)
				_items.Add("Name", Me._name)
				_items.Add("Description", Me._description)
			End If
			Return _items
		End Get
	End Property

#End Region

#Region "Empty Property"

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As PriceTemplateDeliveryChannelType
	Public Shared ReadOnly Property Empty() As PriceTemplateDeliveryChannelType
		Get
			' Created on first access and cached in a shared field, so every caller gets the same
			' instance, and a change made through its setters is seen by all later callers.
			If _empty Is Nothing Then
				Dim emptyInstance As New PriceTemplateDeliveryChannelType

				With emptyInstance
					.DeliveryChannelTypeID = Int16.MinValue
					.Name = String.Empty
					.Description = String.Empty
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

#End Region

#Region "PropertyInformation"

	''' <summary>
	''' Builds a new collection on each call, in this fixed order. GetProperty looks properties up
	''' by string, so renaming a property without updating its string here adds Nothing to the
	''' collection.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim propColl As New PropertyInfoCollection()

		Dim classType As Type = GetType(PriceTemplateDeliveryChannelType)

		propColl.Add(classType.GetProperty("DeliveryChannelTypeID"))
		propColl.Add(classType.GetProperty("Name"))
		propColl.Add(classType.GetProperty("Description"))
		Return propColl
	End Function

	''' <summary>
	''' Shadows the base member of the same name and returns the same three properties as
	''' PropertyInformation.
	''' </summary>
	Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PriceTemplateDeliveryChannelType.PropertyInformation()
	End Function

#End Region
End Class
End Namespace
