Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities.MxDataUtility
Imports RENVATEC.Utilities

Namespace Sales
	''' <summary>Entity to represent records in the PriceTemplateExportDetail table.</summary>
	<Serializable()> _
	Public Class PriceTemplateExportDetail
		Inherits EntityBase

#Region " Fields "
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _salesItemID As Long
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _posKey As Integer
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _price As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _isPromotion As Boolean
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _promotionNumber As Integer
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _footNote As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _isDeal As Boolean
#End Region

#Region " Properties "
		Public Overridable Property SalesItemID() As Long
			Get
				Return _salesItemID
			End Get
			Set(ByVal value As Long)
				' Boxing a Long never gives Nothing, so this condition is true only when Equals
				' finds a different value. Assigning an equal value raises no PropertyChanged.
				' Clearing _items makes the next Items read rebuild the dictionary from the
				' current fields.
				If (CObj(_salesItemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _salesItemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesItemID) IsNot Nothing) Then
					_salesItemID = value
					_items = Nothing
					OnPropertyChanged("SalesItemID")
				End If
			End Set
		End Property

		Public Overridable Property PosKey() As Integer
			Get
				Return _posKey
			End Get
			Set(ByVal value As Integer)
				If (CObj(_posKey) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _posKey.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_posKey) IsNot Nothing) Then
					_posKey = value
					_items = Nothing
					OnPropertyChanged("PosKey")
				End If
			End Set
		End Property

		Public Overridable Property Price() As Decimal
			Get
				Return _price
			End Get
			Set(ByVal value As Decimal)
				If (CObj(_price) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _price.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_price) IsNot Nothing) Then
					_price = value
					_items = Nothing
					OnPropertyChanged("Price")
				End If
			End Set
		End Property

		Public Overridable Property IsPromotion() As Boolean
			Get
				Return _isPromotion
			End Get
			Set(ByVal value As Boolean)
				If (CObj(_isPromotion) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _isPromotion.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_isPromotion) IsNot Nothing) Then
					_isPromotion = value
					_items = Nothing
					OnPropertyChanged("IsPromotion")
				End If
			End Set
		End Property

		Public Overridable Property PromotionNumber() As Integer
			Get
				Return _promotionNumber
			End Get
			Set(ByVal value As Integer)
				If (CObj(_promotionNumber) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _promotionNumber.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_promotionNumber) IsNot Nothing) Then
					_promotionNumber = value
					_items = Nothing
					OnPropertyChanged("PromotionNumber")
				End If
			End Set
		End Property

		Public Overridable Property FootNote() As String
			Get
				Return _footNote
			End Get
			Set(ByVal value As String)
				' The Nothing tests come before Equals, so Equals is never called on a Nothing
				' _footNote. Nothing and String.Empty count as different values, so switching
				' between them raises PropertyChanged.
				If (_footNote Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _footNote.Equals(value)) OrElse (value Is Nothing AndAlso _footNote IsNot Nothing) Then
					_footNote = value
					_items = Nothing
					OnPropertyChanged("FootNote")
				End If
			End Set
		End Property

		Public Overridable Property IsDeal() As Boolean
			Get
				Return _isDeal
			End Get
			Set(ByVal value As Boolean)
				If (CObj(_isDeal) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _isDeal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_isDeal) IsNot Nothing) Then
					_isDeal = value
					_items = Nothing
					OnPropertyChanged("IsDeal")
				End If
			End Set
		End Property
#End Region

		Public Sub New()
		End Sub

		Public Sub New( _
		 ByVal salesItemID As Long, _
		 ByVal posKey As Integer, _
		 ByVal price As Decimal, _
		 ByVal isPromotion As Boolean, _
		 ByVal promotionNumber As Integer, _
		 ByVal footNote As String, _
		 ByVal isDeal As Boolean)

			' Fields are written directly, so no PropertyChanged is raised for the values given
			' here.
			_salesItemID = salesItemID
			_posKey = posKey
			_price = price
			_isPromotion = isPromotion
			_promotionNumber = promotionNumber
			_footNote = footNote
			_isDeal = isDeal

		End Sub

		''' <summary>Initializes a new instance of the PriceTemplateExportDetail class, based on the values in an IDataReader object.</summary>
		Public Sub New(ByVal reader As IDataReader)
			' This overload always closes the reader after reading one row. Use the two-argument
			' form when more rows must be read.
			Me.New(reader, True)
		End Sub

		''' <summary>Initializes a new instance of the PriceTemplateExportDetail class, based on the values in an IDataReader object, and provides the option to explicitly close the reader after the values have been read.</summary>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

			' Decimals can't be null, so set invalid placeholder if value is DBNull
			_salesItemID = TryGetValueFromReader(Of Long)(reader, "SalesItemID", Long.MinValue)
			' The third argument is the fallback value. The MinValue fallbacks, such as
			' -2147483648 for PosKey and PromotionNumber, are the same values Empty holds, so test
			' against those rather than zero.
			_posKey = TryGetValueFromReader(Of Integer)(reader, "PosKey", Integer.MinValue)
			_price = TryGetValueFromReader(Of Decimal)(reader, "Price", Decimal.MinValue)
			_isPromotion = TryGetValueFromReader(Of Boolean)(reader, "IsPromotion", False)
			_promotionNumber = TryGetValueFromReader(Of Integer)(reader, "PromotionNumber", Integer.MinValue)
			' FootNote falls back to Nothing here, but to String.Empty in the dictionary
			' constructor and in Empty. Check it with String.IsNullOrEmpty.
			_footNote = TryGetValueFromReader(Of String)(reader, "FootNote", Nothing)
			_isDeal = TryGetValueFromReader(Of Boolean)(reader, "IsDeal", False)

			' The list constructor passes False here, so its loop can keep reading later rows.
			If closeAfterRead Then reader.Close()

		End Sub

		''' <summary>Initializes a new instance of the PriceTemplateExportDetail class, based on the values in an IDictionary implementation, such as System.Collections.Generic.Dictionary.</summary>
		Public Sub New(ByVal dictionary As IDictionary)
			' Decimals can't be null, so set invalid placeholder if value is DBNull
			_salesItemID = TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemID", Long.MinValue)
			_posKey = TryGetValueFromDictionary(Of Integer)(dictionary, "PosKey", Integer.MinValue)
			_price = TryGetValueFromDictionary(Of Decimal)(dictionary, "Price", Decimal.MinValue)
			_isPromotion = TryGetValueFromDictionary(Of Boolean)(dictionary, "IsPromotion", False)
			_promotionNumber = TryGetValueFromDictionary(Of Integer)(dictionary, "PromotionNumber", Integer.MinValue)
			_footNote = TryGetValueFromDictionary(Of String)(dictionary, "FootNote", String.Empty)
			_isDeal = TryGetValueFromDictionary(Of Boolean)(dictionary, "IsDeal", False)

		End Sub

		''' <summary>Initializes a new instance of the PriceTemplateExportDetail class, based on an existing PriceTemplateExportDetail object.</summary>
		Public Sub New(ByVal source As PriceTemplateExportDetail)

			' Copying goes through the setters. This raises PropertyChanged for each value that
			' differs from the field default, such as a nonzero Price, and stays silent for the
			' rest. A Nothing source throws NullReferenceException.
			SalesItemID = source.SalesItemID
			PosKey = source.PosKey
			Price = source.Price
			IsPromotion = source.IsPromotion
			PromotionNumber = source.PromotionNumber
			FootNote = source.FootNote
			IsDeal = source.IsDeal

		End Sub

		Private _items As Dictionary(Of String, Object)

		<Xml.Serialization.XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
			Get
				' The dictionary is built lazily and cached. Every setter clears it, so the boxed
				' values always match the fields. The keys must stay equal to the property names.
				If (_items Is Nothing) Then

					_items = New Dictionary(Of String, Object)()

					_items.Add("SalesItemID", _salesItemID)
					_items.Add("PosKey", _posKey)
					_items.Add("Price", _price)
					_items.Add("IsPromotion", _isPromotion)
					_items.Add("PromotionNumber", _promotionNumber)
					_items.Add("FootNote", _footNote)
					_items.Add("IsDeal", _isDeal)

				End If

				Return _items
			End Get
		End Property

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private Shared _empty As PriceTemplateExportDetail

		Public Shared ReadOnly Property Empty() As PriceTemplateExportDetail
			Get
				' Built on first use and then shared by all callers. Its values match the
				' fallbacks of the dictionary constructor.
				If (_empty Is Nothing) Then
					Dim emptyInstance As New PriceTemplateExportDetail()
					With emptyInstance
						.SalesItemID = Long.MinValue
						.PosKey = Integer.MinValue
						.Price = Decimal.MinValue
						.IsPromotion = False
						.PromotionNumber = Integer.MinValue
						.FootNote = String.Empty
						.IsDeal = False
					End With
					_empty = emptyInstance

				End If
				Return _empty
			End Get
		End Property

		''' <summary>Returns a collection of PropertyInfo objects, linked to the properties of this object type.</summary>
		Public Shared Function PropertyInformation() As PropertyInfoCollection

			' GetProperty returns Nothing for a name with no matching public property, so these
			' strings must follow any property rename.
			Dim PropertyInfos As New PropertyInfoCollection
			With GetType(PriceTemplateExportDetail)
				PropertyInfos.Add(.GetProperty("SalesItemID"))
				PropertyInfos.Add(.GetProperty("PosKey"))
				PropertyInfos.Add(.GetProperty("Price"))
				PropertyInfos.Add(.GetProperty("IsPromotion"))
				PropertyInfos.Add(.GetProperty("PromotionNumber"))
				PropertyInfos.Add(.GetProperty("FootNote"))
				PropertyInfos.Add(.GetProperty("IsDeal"))
			End With
			Return PropertyInfos

		End Function

		''' <summary>Returns a collection of PropertyInfo objects for properties that are read by the business object's reader method.  This is used by the MxBusinessObjectDataReader to figure out what properties to expose.</summary>
		Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
			' The reader exposes exactly the properties listed by PropertyInformation.
			Return PropertyInformation()
		End Function

	End Class

	''' <summary>Collection that holds individual PriceTemplateExportDetail objects.</summary>
	<Serializable()> _
	Public Class PriceTemplateExportDetailList
		Inherits List(Of PriceTemplateExportDetail)

		''' <summary>Initializes a new instance of the PriceTemplateExportDetailList class.</summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>Initializes a new instance of the PriceTemplateExportDetailList class, based on a data stream represented by an object that supports the IDataReader interface.</summary>
		Public Sub New(ByVal reader As IDataReader)
			Me.New(reader, True)
		End Sub

		''' <summary>Initializes a new instance of the PriceTemplateExportDetailList class, based on a data stream represented by an object that supports the IDataReader interface, and provides the option to explicitly close the reader after the values have been read.</summary>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

			' An empty result set gives an empty list. Each row is built with closeAfterRead
			' False, so the reader stays open past the first row.
			Try
				While reader.Read
					MyBase.Add(New PriceTemplateExportDetail(reader, False))
				End While
			Finally
				' Close is called only on a reader that is still open.
				If Not reader.IsClosed Then
					If closeAfterRead Then reader.Close()
				End If
			End Try

		End Sub

		''' <summary>Returns this list in a generic form that can be consumed by method calls that use only the base Brinofen class (EntityBase).</summary>
		Public Function ToBaseList() As List(Of EntityBase)
			' ToArray takes a snapshot. The new list is separate from this one, but its elements
			' are the same objects.
			Return New List(Of EntityBase)(Me.ToArray())
		End Function

		''' <summary>Returns an array of objects that can be read using a class generated from the IDataReader interface.</summary>
		Public Function CreateReader() As MxBusinessObjectDataReader(Of PriceTemplateExportDetail)
			Return New MxBusinessObjectDataReader(Of PriceTemplateExportDetail)(Me, PriceTemplateExportDetail.ReaderPropertyInformation)
		End Function

		Public Function Copy() As PriceTemplateExportDetailList

			Dim result As New PriceTemplateExportDetailList

			' Each item is rebuilt through the copy constructor, so editing a copy leaves the
			' original unchanged. A Nothing entry throws NullReferenceException here.
			For Each item As PriceTemplateExportDetail In Me
				result.Add(New PriceTemplateExportDetail(item))
			Next

			Return result

		End Function


	End Class

End Namespace
