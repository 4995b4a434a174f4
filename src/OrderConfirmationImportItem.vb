' Defines an entity for one line of an order-confirmation import, derived from EntityBase. Seven
' core values (vendor item code, message code, message, new vendor item code, item ID, quantity
' and price) can be loaded from a DataRow, an IDataReader, an IDictionary or another instance.
' Their setters raise OnPropertyChanged only on a real change and drop the cached Items
' dictionary, which Items rebuilds lazily. The order-comparison flags and quantities are separate
' plain properties outside that cache. Every constructor sets all five flags to True before
' loading data, and Empty and PropertyInformation expose a shared sentinel instance and the seven
' core properties for reflection-based callers.
Option Strict On

Imports Brinofen.Common
Imports RENVATEC.Utilities
Imports System.Xml.Serialization
Imports System.Data

''' <summary>
''' Marked Serializable so the whole object graph, including the flags and the cache field, can go
''' through binary or similar runtime serialization.
''' </summary>
<Serializable()> _
Public Class OrderConfirmationImportItem
	Inherits Brinofen.Common.Domain.EntityBase

	''' <summary>
	''' DebuggerBrowsable Never hides these backing fields in debugger views, so only the public
	''' properties show up when inspecting an instance.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _vendorItemCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _messageCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _message As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _newVendorItemCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _itemID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _quantity As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _itemPrice As Decimal
	''' <summary>
	''' The single shared instance handed out by Empty, created on first access and kept for the
	''' life of the process.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As OrderConfirmationImportItem
	''' <summary>
	''' Lazily built name-to-value snapshot of the seven core fields; every core setter sets it to
	''' Nothing so the next Items read rebuilds it from current values.
	''' </summary>
	Private _items As Generic.Dictionary(Of String, Object)

    ''' <summary>
    ''' The flag and quantity properties from here on are plain get/set pairs: changing them raises
    ''' no OnPropertyChanged, does not clear the Items cache, and they are not part of Items or
    ''' PropertyInformation.
    ''' </summary>
    Private _IsInImport As Boolean
    Public Property IsInImport() As Boolean
        Get
            Return Me._IsInImport
        End Get
        Set(ByVal value As Boolean)
            Me._IsInImport = value
        End Set
    End Property

    Private _IsInSalesOrder As Boolean
    Public Property IsInSalesOrder() As Boolean
        Get
            Return Me._IsInSalesOrder
        End Get
        Set(ByVal value As Boolean)
            Me._IsInSalesOrder = value
        End Set
    End Property

    Private _SalesOrderQuantity As Decimal
    Public Property SalesOrderQuantity() As Decimal
        Get
            Return Me._SalesOrderQuantity
        End Get
        Set(ByVal value As Decimal)
            Me._SalesOrderQuantity = value
        End Set
    End Property

    Private _IsInPurchaseOrder As Boolean
    Public Property IsInPurchaseOrder() As Boolean
        Get
            Return Me._IsInPurchaseOrder
        End Get
        Set(ByVal value As Boolean)
            Me._IsInPurchaseOrder = value
        End Set
    End Property

    Private _PurchaseOrderQuantity As Decimal
    Public Property PurchaseOrderQuantity() As Decimal
        Get
            Return Me._PurchaseOrderQuantity
        End Get
        Set(ByVal value As Decimal)
            Me._PurchaseOrderQuantity = value
        End Set
    End Property

    Private _VendorItemDescription As String
    Public Property VendorItemDescription() As String
        Get
            Return Me._VendorItemDescription
        End Get
        Set(ByVal value As String)
            Me._VendorItemDescription = value
        End Set
    End Property

    Private _PurchaseUnit As String
    Public Property PurchaseUnit() As String
        Get
            Return Me._PurchaseUnit
        End Get
        Set(ByVal value As String)
            Me._PurchaseUnit = value
        End Set
    End Property

    Private _PurchasePrice As Decimal
    Public Property PurchasePrice() As Decimal
        Get
            Return Me._PurchasePrice
        End Get
        Set(ByVal value As Decimal)
            Me._PurchasePrice = value
        End Set
    End Property

    Private _ConversionRate As Double
    Public Property ConversionRate() As Double
        Get
            Return Me._ConversionRate
        End Get
        Set(ByVal value As Double)
            Me._ConversionRate = value
        End Set
    End Property

    Private _VendorentityItemID As Nullable(Of Long)
    Public Property VendorentityItemID() As Nullable(Of Long)
        Get
            Return Me._VendorentityItemID
        End Get
        Set(ByVal value As Nullable(Of Long))
            Me._VendorentityItemID = value
        End Set
    End Property

    Private _IsMatchSalesOrder As Boolean
    Public Property IsMatchSalesOrder() As Boolean
        Get
            Return Me._IsMatchSalesOrder
        End Get
        Set(ByVal value As Boolean)
            Me._IsMatchSalesOrder = value
        End Set
    End Property

    Private _IsMatchPurchaseOrder As Boolean
    Public Property IsMatchPurchaseOrder() As Boolean
        Get
            Return Me._IsMatchPurchaseOrder
        End Get
        Set(ByVal value As Boolean)
            Me._IsMatchPurchaseOrder = value
        End Set
    End Property


	Public Overridable Property VendorItemCode() As String
		Get
			Return Me._vendorItemCode
		End Get
		Set(ByVal value As String)
			' The change test covers three cases: Nothing to a value, a value to a different
			' value, and a value to Nothing. For example, "AB" to "ab" fires because String.Equals
			' is ordinal and case-sensitive, while "AB" to "AB" or Nothing to Nothing leaves the
			' field, the cache and the notification untouched.
			If Me._vendorItemCode Is Nothing AndAlso value IsNot Nothing OrElse _
			(value IsNot Nothing AndAlso Not Me._vendorItemCode.Equals(value)) OrElse _
			(value Is Nothing AndAlso Me._vendorItemCode IsNot Nothing) Then

				Me._vendorItemCode = value
				Me._items = Nothing
				OnPropertyChanged("VendorItemCode")
			End If
		End Set
	End Property

	Public Overridable Property MessageCode() As String
		Get
			Return Me._messageCode
		End Get
		Set(ByVal value As String)
			If Me._messageCode Is Nothing AndAlso value IsNot Nothing OrElse _
			(value IsNot Nothing AndAlso Not Me._messageCode.Equals(value)) OrElse _
			(value Is Nothing AndAlso Me._messageCode IsNot Nothing) Then

				Me._messageCode = value
				Me._items = Nothing
				OnPropertyChanged("MessageCode")
			End If
		End Set
	End Property

	Public Overridable Property Message() As String
		Get
			Return Me._message
		End Get
		Set(ByVal value As String)
			If Me._message Is Nothing AndAlso value IsNot Nothing OrElse _
			(value IsNot Nothing AndAlso Not Me._message.Equals(value)) OrElse _
			(value Is Nothing AndAlso Me._message IsNot Nothing) Then

				Me._message = value
				Me._items = Nothing
				OnPropertyChanged("Message")
			End If
		End Set
	End Property

	Public Overridable Property NewVendorItemCode() As String
		Get
			Return Me._newVendorItemCode
		End Get
		Set(ByVal value As String)
			If Me._newVendorItemCode Is Nothing AndAlso value IsNot Nothing OrElse _
			(value IsNot Nothing AndAlso Not Me._newVendorItemCode.Equals(value)) OrElse _
			(value Is Nothing AndAlso Me._newVendorItemCode IsNot Nothing) Then

				Me._newVendorItemCode = value
				Me._items = Nothing
				OnPropertyChanged("NewVendorItemCode")
			End If
		End Set
	End Property

	Public Overridable Property ItemID() As Long
		Get
			Return Me._itemID
		End Get
		Set(ByVal value As Long)
			' Boxing a Long with CObj never yields Nothing, so both Nothing branches are always
			' False and only the Equals comparison decides. Setting 5 when the field holds 5 does
			' nothing, while setting 6 stores it, clears the cache and notifies.
			If CObj(Me._itemID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
			(CObj(value) IsNot Nothing AndAlso Not Me._itemID.Equals(value)) OrElse _
			(CObj(value) Is Nothing AndAlso CObj(Me._itemID) IsNot Nothing) Then

				Me._itemID = value
				Me._items = Nothing
				OnPropertyChanged("ItemID")
			End If
		End Set
	End Property

	Public Overridable Property Quantity() As Decimal
		Get
			Return Me._quantity
		End Get
		Set(ByVal value As Decimal)
			If CObj(Me._quantity) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
			(CObj(value) IsNot Nothing AndAlso Not Me._quantity.Equals(value)) OrElse _
			(CObj(value) Is Nothing AndAlso CObj(Me._quantity) IsNot Nothing) Then

				Me._quantity = value
				Me._items = Nothing
				OnPropertyChanged("Quantity")
			End If
		End Set
	End Property

	Public Overridable Property ItemPrice() As Decimal
		Get
			Return Me._itemPrice
		End Get
		Set(ByVal value As Decimal)
			If CObj(Me._itemPrice) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
			(CObj(value) IsNot Nothing AndAlso Not Me._itemPrice.Equals(value)) OrElse _
			(CObj(value) Is Nothing AndAlso CObj(Me._itemPrice) IsNot Nothing) Then

				Me._itemPrice = value
				Me._items = Nothing
				OnPropertyChanged("ItemPrice")
			End If
		End Set
	End Property

	#Region "Constructors"

    ''' <summary>
    ''' All five comparison flags start as True here and in every other constructor, so callers must
    ''' clear them explicitly to record a mismatch or absence.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        IsInImport = True
        IsInSalesOrder = True
        IsInPurchaseOrder = True
        IsMatchSalesOrder = True
        IsMatchPurchaseOrder = True
    End Sub


	Public Sub New(ByVal vendorItemCode As String, ByVal messageCode As String, ByVal message As String, ByVal newVendorItemCode As String, ByVal itemID As Long, ByVal quantity As Decimal, ByVal itemPrice As Decimal)
		MyBase.New()
        IsInImport = True
        IsInSalesOrder = True
        IsInPurchaseOrder = True
        IsMatchSalesOrder = True
        IsMatchPurchaseOrder = True

        ' The fields are written directly rather than through the setters, so construction raises
        ' no OnPropertyChanged and leaves _items as Nothing until Items is first read.
        Me._vendorItemCode = vendorItemCode
		Me._messageCode = messageCode
		Me._message = message
		Me._newVendorItemCode = newVendorItemCode
		Me._itemID = itemID
		Me._quantity = quantity
		Me._itemPrice = itemPrice
	End Sub


    Public Sub New(ByVal row As DataRow)
        MyBase.New()
        IsInImport = True
        IsInSalesOrder = True
        IsInPurchaseOrder = True
        IsMatchSalesOrder = True
        IsMatchPurchaseOrder = True

        ' Initialize properties
		Me._vendorItemCode = MxDataUtility.TryGetValueFromRow(Of String)(row, "VendorItemCode", Nothing)
		Me._messageCode = MxDataUtility.TryGetValueFromRow(Of String)(row, "MessageCode", Nothing)
		Me._message = MxDataUtility.TryGetValueFromRow(Of String)(row, "Message", Nothing)
		Me._newVendorItemCode = MxDataUtility.TryGetValueFromRow(Of String)(row, "NewVendorItemCode", Nothing)
		' Missing or unreadable numeric columns fall back to MinValue sentinels rather than zero.
		' A loaded quantity of Decimal.MinValue therefore means the column supplied no value, and
		' a real 0 stays distinguishable.
		Me._itemID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "ItemID", Long.MinValue)
		Me._quantity = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "Quantity", Decimal.MinValue)
		Me._itemPrice = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "ItemPrice", Decimal.MinValue)
    End Sub


    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub


    ''' <summary>
    ''' Fields are taken from the reader through MxDataUtility with the same fallbacks as the
    ''' DataRow path. Passing closeAfterRead as False keeps the reader open for further records; the
    ''' one-argument overload passes True and closes it after this single item.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        IsInImport = True
        IsInSalesOrder = True
        IsInPurchaseOrder = True
        IsMatchSalesOrder = True
        IsMatchPurchaseOrder = True

        'Initialize properties
		Me._vendorItemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "VendorItemCode", Nothing)
		Me._messageCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "MessageCode", Nothing)
		Me._message = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Message", Nothing)
		Me._newVendorItemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "NewVendorItemCode", Nothing)
		Me._itemID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
		Me._quantity = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Quantity", Decimal.MinValue)
		Me._itemPrice = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "ItemPrice", Decimal.MinValue)

        ' Close reader
        If (closeAfterRead) Then reader.Close()
    End Sub

    ''' <summary>
    ''' Unlike the DataRow and reader paths, missing string keys here fall back to String.Empty
    ''' instead of Nothing. Code that tests these strings for Nothing will therefore behave
    ''' differently depending on which constructor built the item.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        IsInImport = True
        IsInSalesOrder = True
        IsInPurchaseOrder = True
        IsMatchSalesOrder = True
        IsMatchPurchaseOrder = True

        ' Initialize properties
		Me._vendorItemCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "VendorItemCode", String.Empty)
		Me._messageCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "MessageCode", String.Empty)
		Me._message = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Message", String.Empty)
		Me._newVendorItemCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "NewVendorItemCode", String.Empty)
		Me._itemID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
		Me._quantity = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Quantity", Decimal.MinValue)
		Me._itemPrice = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "ItemPrice", Decimal.MinValue)
    End Sub


    ''' <summary>
    ''' Copies go through the public setters, not the fields, so each value that differs from the
    ''' new instance's default fires OnPropertyChanged. For example, a source ItemID of 0 matches
    ''' the default 0 and raises nothing, while 42 raises "ItemID". Flag and order-quantity
    ''' properties are not copied and stay at their defaults.
    ''' </summary>
    Public Sub New(ByVal source As OrderConfirmationImportItem)
        MyBase.New()
        IsInImport = True
        IsInSalesOrder = True
        IsInPurchaseOrder = True
        IsMatchSalesOrder = True
        IsMatchPurchaseOrder = True

        Me.VendorItemCode = source.VendorItemCode
        Me.MessageCode = source.MessageCode
        Me.Message = source.Message
        Me.NewVendorItemCode = source.NewVendorItemCode
        Me.ItemID = source.ItemID
        Me.Quantity = source.Quantity
        Me.ItemPrice = source.ItemPrice

    End Sub
	
	#End Region
	
	''' <summary>
	''' XmlIgnore keeps this derived map out of XML serialization. The same dictionary instance is
	''' returned on repeated reads until a core setter clears it, so a caller holding an old
	''' reference keeps the stale snapshot. Numeric values are stored boxed as Long and Decimal.
	''' </summary>
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
		Get
			If Me._items Is Nothing Then
				Me._items = New Generic.Dictionary(Of String, Object)
                Me._items.Add("VendorItemCode", Me._vendorItemCode)
                Me._items.Add("MessageCode", Me._messageCode)
                Me._items.Add("Message", Me._message)
                Me._items.Add("NewVendorItemCode", Me._newVendorItemCode)
                Me._items.Add("ItemID", Me._itemID)
                Me._items.Add("Quantity", Me._quantity)
                Me._items.Add("ItemPrice", Me._itemPrice)
			End If
			Return Me._items
		End Get
	End Property
	
    ''' <summary>
    ''' Built on first access with the parameterless constructor, then filled through the setters
    ''' with String.Empty and MinValue sentinels. The one instance is shared by every caller and is
    ''' mutable, so changing a property on it changes what Empty returns everywhere.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As Brinofen.BusinessObjects.OrderConfirmationImportItem
        Get
            If _empty Is Nothing Then
                _empty = New OrderConfirmationImportItem
				With _empty
					.VendorItemCode = String.Empty
					.MessageCode = String.Empty
					.Message = String.Empty
					.NewVendorItemCode = String.Empty
					.ItemID = Long.MinValue
					.Quantity = Decimal.MinValue
					.ItemPrice = Decimal.MinValue
				End With
            End If
            Return _empty
        End Get
    End Property
	
    ''' <summary>
    ''' Returns a new collection on each call, holding the seven core properties in a fixed order
    ''' looked up by name via reflection. Renaming one of those properties without updating its
    ''' string here makes GetProperty return Nothing for that entry.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim _infos As New PropertyInfoCollection()
        With GetType(OrderConfirmationImportItem)
			_infos.Add(.GetProperty("VendorItemCode"))
			_infos.Add(.GetProperty("MessageCode"))
			_infos.Add(.GetProperty("Message"))
			_infos.Add(.GetProperty("NewVendorItemCode"))
			_infos.Add(.GetProperty("ItemID"))
			_infos.Add(.GetProperty("Quantity"))
			_infos.Add(.GetProperty("ItemPrice"))
        End With
        Return _infos
    End Function

    ''' <summary>
    ''' Reader-based loading uses exactly the same property list as PropertyInformation, so this
    ''' simply delegates to it.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return OrderConfirmationImportItem.PropertyInformation()
	End Function
	
End Class
