' Holds one row of promotion performance figures, a row heading, a promotion title and two decimal
' values, filled from a DataRow, an IDictionary or direct arguments. Every property setter clears
' the cached Items map, so the next read of Items rebuilds it from the current fields.
' PropertyInformation lists the four properties by reflection, and ReaderPropertyInformation
' returns that same list for PromotionPerformanceList to hand to MxBusinessObjectDataReader.
Imports System.Data
Imports System.Collections.Generic
Imports System.Reflection
Imports RENVATEC.Utilities

Namespace Sales

	<Serializable()> _
	Public Class PromotionPerformance
		Inherits MxBusinessObject

#Region " Class Member Declarations "
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _rowHeading As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _promotionTitle As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _uSDPromo As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _uPTPromo As Decimal

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Shared _empty As PromotionPerformance

#End Region

#Region " Public Properties "
		Public Overridable Property RowHeading() As String
			Get
				Return _rowHeading
			End Get
			Set(ByVal Value As String)
				_rowHeading = Value
                ' Dropping the cached map keeps Items from returning the old heading after a
                ' change; the other three setters do the same for their fields.
                _items = Nothing
            End Set
		End Property
		Public Overridable Property PromotionTitle() As String
			Get
				Return _promotionTitle
			End Get
			Set(ByVal Value As String)
				_promotionTitle = Value
                _items = Nothing
            End Set
		End Property
		Public Overridable Property USDPromo() As Decimal
			Get
				Return _uSDPromo
			End Get
			Set(ByVal Value As Decimal)
				_uSDPromo = Value
                _items = Nothing
            End Set
		End Property
		Public Overridable Property UPTPromo() As Decimal
			Get
				Return _uPTPromo
			End Get
			Set(ByVal Value As Decimal)
				_uPTPromo = Value
                _items = Nothing
            End Set
		End Property
#End Region

#Region " Constructors "
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal rowHeading As String, ByVal promotionTitle As String, ByVal uSDPromo As Decimal, ByVal uPTPromo As Decimal)
			Me._rowHeading = rowHeading
			Me._promotionTitle = promotionTitle
			Me._uSDPromo = uSDPromo
			Me._uPTPromo = uPTPromo
		End Sub

		''' <summary>
		''' Typed Business Object from a database datarow
		''' </summary>
		''' <param name="row">
		''' The datarow containing information about a single promotion performance.
		''' </param>
		Public Sub New(ByVal row As DataRow)
            ' Row-sourced strings fall back to Nothing, while the IDictionary constructor passes
            ' String.Empty, so the same missing value can arrive in two forms.
            Me._rowHeading = MxDataUtility.TryGetValueFromRow(Of String)(row, "RowHeading", Nothing)
            Me._promotionTitle = MxDataUtility.TryGetValueFromRow(Of String)(row, "PromotionTitle", Nothing)
            ' Decimal.MinValue is the fallback argument for both decimals, the same value Empty
            ' stores in USDPromo and UPTPromo.
            Me._uSDPromo = MxDataUtility.TryGetValueFromRow(row, "USDPromo", Decimal.MinValue)
            Me._uPTPromo = MxDataUtility.TryGetValueFromRow(row, "UPTPromo", Decimal.MinValue)
        End Sub

		''' <summary>
		''' Typed Business Object from a IDictionary
		''' </summary>
		''' <param name="dictionary">
		''' The IDictionary containing information about a single promotion performance.
		''' </param>
		Public Sub New(ByVal dictionary As IDictionary)
			Me._rowHeading = MxDataUtility.TryGetValueFromDictionary(dictionary, "RowHeading", String.Empty)
			Me._promotionTitle = MxDataUtility.TryGetValueFromDictionary(dictionary, "PromotionTitle", String.Empty)
			Me._uSDPromo = MxDataUtility.TryGetValueFromDictionary(dictionary, "USDPromo", Decimal.MinValue)
			Me._uPTPromo = MxDataUtility.TryGetValueFromDictionary(dictionary, "UPTPromo", Decimal.MinValue)

		End Sub
#End Region

#Region " Class Methods "
		''' <summary>
		''' Cache behind Items; Shadows hides any base member of the same name, so only this class's
		''' setters and Items getter touch this field.
		''' </summary>
		Private Shadows _items As Dictionary(Of String, Object)

		<System.Xml.Serialization.XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
			Get
				' Built on the first read after construction or after any setter has reset it; the
				' keys are the property names, so renaming a property means changing both places.
				If Me._items Is Nothing Then
					Me._items = New Dictionary(Of String, Object)
					Me._items.Add("RowHeading", Me._rowHeading)
					Me._items.Add("PromotionTitle", Me._promotionTitle)
					Me._items.Add("USDPromo", Me._uSDPromo)
					Me._items.Add("UPTPromo", Me._uPTPromo)
				End If
				Return Me._items
			End Get
		End Property

		Public Shared ReadOnly Property Empty() As PromotionPerformance
			Get
				' Created once and kept in the shared field; because it is filled through the
				' setters, its _items stays Nothing until Items is first read.
				If _empty Is Nothing Then
					Dim emptyInstance As New PromotionPerformance()
					With emptyInstance
						.RowHeading = String.Empty
						.PromotionTitle = String.Empty
						.USDPromo = Decimal.MinValue
						.UPTPromo = Decimal.MinValue
					End With
					_empty = emptyInstance
				End If
				Return _empty
			End Get
		End Property

		''' <summary>
		''' Returns PropertyInformation for PromotionPerformance Class
		''' </summary>
		''' <returns>
		''' PropertyInfoCollection for PromotionPerformance Class.
		''' </returns>
		Public Shared Function PropertyInformation() As PropertyInfoCollection
			Dim retVal As PropertyInfoCollection = New PropertyInfoCollection

			' The order of these Add calls sets the order of the returned collection, and
			' GetProperty returns Nothing for a name that no longer matches a public property, so
			' renames must be mirrored here.
			With GetType(PromotionPerformance)
				retVal.Add(.GetProperty("RowHeading"))
				retVal.Add(.GetProperty("PromotionTitle"))
				retVal.Add(.GetProperty("USDPromo"))
				retVal.Add(.GetProperty("UPTPromo"))
            End With

            Return retVal

		End Function

		''' <summary>
		''' Used by PromotionPerformanceList.CreateReader; each call returns a new collection, since
		''' PropertyInformation builds one every time.
		''' </summary>
		Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
			Return PropertyInformation()
		End Function

#End Region
	End Class

End Namespace
