Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities.MxDataUtility
Imports RENVATEC.Utilities

Namespace Sales
	''' <summary>Entity to represent records in the PriceTemplateOrderChannelType table.</summary>
	<Serializable()> _
	Public Class PriceTemplateOrderChannelType
		Inherits EntityBase

#Region " Fields "
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _orderChannelTypeID As Short
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _name As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _description As String
#End Region

#Region " Properties "
		Public Overridable Property OrderChannelTypeID() As Short
			Get
				Return _orderChannelTypeID
			End Get
			Set(ByVal value As Short)
				' A boxed Short is never Nothing, so this fires only when Equals sees a different
				' value. Clearing _items forces Items to rebuild from the fields.
				If (CObj(_orderChannelTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _orderChannelTypeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_orderChannelTypeID) IsNot Nothing) Then
					_orderChannelTypeID = value
					_items = Nothing
					OnPropertyChanged("OrderChannelTypeID")
				End If
			End Set
		End Property

		Public Overridable Property Name() As String
			Get
				Return _name
			End Get
			Set(ByVal value As String)
				' The Nothing tests keep Equals off a Nothing _name. Switching between Nothing and
				' String.Empty raises PropertyChanged.
				If (_name Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _name.Equals(value)) OrElse (value Is Nothing AndAlso _name IsNot Nothing) Then
					_name = value
					_items = Nothing
					OnPropertyChanged("Name")
				End If
			End Set
		End Property

		Public Overridable Property Description() As String
			Get
				Return _description
			End Get
			Set(ByVal value As String)
				If (_description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing) Then
					_description = value
					_items = Nothing
					OnPropertyChanged("Description")
				End If
			End Set
		End Property
#End Region

		Public Sub New()
		End Sub

		Public Sub New( _
		 ByVal orderChannelTypeID As Short, _
		 ByVal name As String, _
		 ByVal description As String)

			' Fields are written directly, so no PropertyChanged is raised.
			_orderChannelTypeID = orderChannelTypeID
			_name = name
			_description = description

		End Sub

		''' <summary>Initializes a new instance of the PriceTemplateOrderChannelType class, based on the values in an IDataReader object.</summary>
		Public Sub New(ByVal reader As IDataReader)
			Me.New(reader, True)
		End Sub

		''' <summary>Initializes a new instance of the PriceTemplateOrderChannelType class, based on the values in an IDataReader object, and provides the option to explicitly close the reader after the values have been read.</summary>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

			' The fallback Int16.MinValue (-32768) matches Empty. Name and Description fall back
			' to Nothing here, but to String.Empty in the dictionary constructor and in Empty.
			_orderChannelTypeID = TryGetValueFromReader(Of Short)(reader, "OrderChannelTypeID", Int16.MinValue)
			_name = TryGetValueFromReader(Of String)(reader, "Name", Nothing)
			_description = TryGetValueFromReader(Of String)(reader, "Description", Nothing)

			' The list constructor passes False, so the reader stays open for the next row.
			If closeAfterRead Then reader.Close()

		End Sub

		''' <summary>Initializes a new instance of the PriceTemplateOrderChannelType class, based on the values in an IDictionary implementation, such as System.Collections.Generic.Dictionary.</summary>
		Public Sub New(ByVal dictionary As IDictionary)
			_orderChannelTypeID = TryGetValueFromDictionary(Of Short)(dictionary, "OrderChannelTypeID", Int16.MinValue)
			_name = TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
			_description = TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)

		End Sub

		''' <summary>Initializes a new instance of the PriceTemplateOrderChannelType class, based on an existing PriceTemplateOrderChannelType object.</summary>
		Public Sub New(ByVal source As PriceTemplateOrderChannelType)

			' Copying through the setters raises PropertyChanged only for values that differ from
			' the field defaults. A Nothing source throws NullReferenceException.
			OrderChannelTypeID = source.OrderChannelTypeID
			Name = source.Name
			Description = source.Description

		End Sub

		Private _items As Dictionary(Of String, Object)

		<Xml.Serialization.XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
			Get
				' The dictionary is cached until a setter clears it. The keys must equal the
				' property names.
				If (_items Is Nothing) Then

					_items = New Dictionary(Of String, Object)()

					_items.Add("OrderChannelTypeID", _orderChannelTypeID)
					_items.Add("Name", _name)
					_items.Add("Description", _description)

				End If

				Return _items
			End Get
		End Property

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private Shared _empty As PriceTemplateOrderChannelType

		Public Shared ReadOnly Property Empty() As PriceTemplateOrderChannelType
			Get
				' Created once and shared by every caller.
				If (_empty Is Nothing) Then
					Dim emptyInstance As New PriceTemplateOrderChannelType()
					With emptyInstance
						.OrderChannelTypeID = Int16.MinValue
						.Name = String.Empty
						.Description = String.Empty
					End With
					_empty = emptyInstance

				End If
				Return _empty
			End Get
		End Property

		''' <summary>Returns a collection of PropertyInfo objects, linked to the properties of this object type.</summary>
		Public Shared Function PropertyInformation() As PropertyInfoCollection

			Dim PropertyInfos As New PropertyInfoCollection
			With GetType(PriceTemplateOrderChannelType)
				' GetProperty returns Nothing for an unmatched name, so these strings must track
				' renames.
				PropertyInfos.Add(.GetProperty("OrderChannelTypeID"))
				PropertyInfos.Add(.GetProperty("Name"))
				PropertyInfos.Add(.GetProperty("Description"))
			End With
			Return PropertyInfos

		End Function

		''' <summary>Returns a collection of PropertyInfo objects for properties that are read by the business object's reader method.  This is used by the MxBusinessObjectDataReader to figure out what properties to expose.</summary>
		Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
			Return PropertyInformation()
		End Function

	End Class

	''' <summary>Collection that holds individual PriceTemplateOrderChannelType objects.</summary>
	<Serializable()> _
	Public Class PriceTemplateOrderChannelTypeList
		Inherits List(Of PriceTemplateOrderChannelType)

		''' <summary>Initializes a new instance of the PriceTemplateOrderChannelTypeList class.</summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>Initializes a new instance of the PriceTemplateOrderChannelTypeList class, based on a data stream represented by an object that supports the IDataReader interface.</summary>
		Public Sub New(ByVal reader As IDataReader)
			Me.New(reader, True)
		End Sub

		''' <summary>Initializes a new instance of the PriceTemplateOrderChannelTypeList class, based on a data stream represented by an object that supports the IDataReader interface, and provides the option to explicitly close the reader after the values have been read.</summary>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

			' An empty result set yields an empty list. Each row is read with closeAfterRead
			' False, so the loop can continue.
			Try
				While reader.Read
					MyBase.Add(New PriceTemplateOrderChannelType(reader, False))
				End While
			Finally
				If Not reader.IsClosed Then
					If closeAfterRead Then reader.Close()
				End If
			End Try

		End Sub

		''' <summary>Returns this list in a generic form that can be consumed by method calls that use only the base Brinofen class (EntityBase).</summary>
		Public Function ToBaseList() As List(Of EntityBase)
			' The returned list is a separate snapshot that holds the same item objects.
			Return New List(Of EntityBase)(Me.ToArray())
		End Function

		''' <summary>Returns an array of objects that can be read using a class generated from the IDataReader interface.</summary>
		Public Function CreateReader() As MxBusinessObjectDataReader(Of PriceTemplateOrderChannelType)
			Return New MxBusinessObjectDataReader(Of PriceTemplateOrderChannelType)(Me, PriceTemplateOrderChannelType.ReaderPropertyInformation)
		End Function

		Public Function Copy() As PriceTemplateOrderChannelTypeList

			Dim result As New PriceTemplateOrderChannelTypeList

			' Copies are independent instances, and a Nothing entry throws here.
			For Each item As PriceTemplateOrderChannelType In Me
				result.Add(New PriceTemplateOrderChannelType(item))
			Next

			Return result

		End Function


	End Class

End Namespace
