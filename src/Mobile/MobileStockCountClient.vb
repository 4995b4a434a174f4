' Pairs a stock count location with its list of location details in one serializable business
' object. Unlike the order records, these setters do not compare values or raise change events;
' they store the value and clear the cached Items dictionary, which is rebuilt on the next read.
' An instance can be built from the two values or from an IDictionary, and PropertyInformation
' exposes both properties by reflection.
Imports System.Reflection
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data


Namespace Mobile

	''' <summary>
	''' Represents a object which contains a Location count and its Details
	''' </summary>
	<Serializable()> _
	Public Class MobileStockCountClient
		Inherits MxBusinessObject


#Region "Members"

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _location As TransactionStockCountLocation
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _locationDetail As TransactionStockCountLocationDetailList

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private Shared _empty As MobileStockCountClient
		Private _items As Dictionary(Of String, Object)

#End Region

#Region "Properties"

		Public Overridable Property Location() As TransactionStockCountLocation
			Get
				Return _location
			End Get
			Set(ByVal value As TransactionStockCountLocation)
				' Stores any value, even one equal to the current one, and only invalidates the
				' Items cache; no PropertyChanged notice is sent.
				_location = value
				_items = Nothing
			End Set
		End Property

		Public Overridable Property LocationDetail() As TransactionStockCountLocationDetailList
			Get
				Return _locationDetail
			End Get
			Set(ByVal value As TransactionStockCountLocationDetailList)
				_locationDetail = value
				_items = Nothing
			End Set
		End Property

#End Region


#Region "Constructors"

		''' <summary>
		''' Class constructor.
		''' </summary>
		Public Sub New()
			MyBase.New
		End Sub

		''' <summary>
		''' Class constructor.
		''' </summary>
		Public Sub New(ByVal location As TransactionStockCountLocation, _
		               ByVal locationDetail As TransactionStockCountLocationDetailList)

			' There is no explicit MyBase.New here, but Visual Basic still calls the base class's
			' parameterless constructor implicitly.
			_location = location
			_locationDetail = locationDetail
		End Sub

		Public Sub New(ByVal dictionary As IDictionary)
			' Reads through MxDataUtility rather than DataHelper, with Nothing as the default for
			' both entries.
			_location = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Location", DirectCast(Nothing, TransactionStockCountLocation))
			_locationDetail = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "LocationDetail", DirectCast(Nothing, TransactionStockCountLocationDetailList))
		End Sub

#End Region

#Region "Methods"

		''' <summary>
		''' Gets the <see cref="Dictionary(Of String, Object)"/> containing 
		''' the properties and values of this instance
		''' </summary>
		<Xml.Serialization.XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
			Get
				' The dictionary holds references to the same location and detail list objects, so
				' changes made inside them show through a dictionary that is already cached.
				If (_items Is Nothing) Then
					_items = New Dictionary(Of String, Object)
					_items.Add("Location", _location)
					_items.Add("LocationDetail", _locationDetail)
				End If

				Return _items
			End Get
		End Property

		''' <summary>
		''' Gets an empty <see cref="MobileStockCountClient" />
		''' </summary>
		Public Shared ReadOnly Property Empty() As MobileStockCountClient
			Get
				' Setting Nothing through the properties only clears a cache that is already
				' Nothing, so the shared instance ends up with both values set to Nothing.
				If (_empty Is Nothing) Then
					Dim emptyInstance As New MobileStockCountClient()
					With emptyInstance
						.Location = Nothing
						.LocationDetail = Nothing
					End With
					_empty = emptyInstance
				End If

				Return _empty
			End Get
		End Property

		''' <summary>
		''' Gets the <see cref="PropertyInfoCollection"/> for the MobileStockCountClient
		''' </summary>
		Public Shared Function PropertyInformation() As PropertyInfoCollection
			Dim retValue As New PropertyInfoCollection
			Dim objType As Type = GetType(MobileStockCountClient)

			' These strings must match the property names, because GetProperty returns Nothing for
			' an unknown name.
			retValue.Add(objType.GetProperty("Location"))
			retValue.Add(objType.GetProperty("LocationDetail"))


			Return retValue
		End Function

#End Region

#Region "Data Reader"

		Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
			Return PropertyInformation()
		End Function

#End Region

	End Class

End Namespace
