' Maps each row of a BomTreeView result onto an entity that notifies on change, and groups such
' rows in a list type. BomTreeView can be filled from the current row of a data reader, from a
' dictionary, from explicit values or from another instance. Each property setter compares the old
' and new value, stores the new one, drops the cached Items dictionary and passes the property
' name to the base class's OnPropertyChanged. Items, PropertyInformation and
' ReaderPropertyInformation name the same nineteen properties in one order for generic data code.
' BomTreeViewList reads every row of a reader into entities, can copy itself element by element,
' and can wrap itself back into a data reader.
Imports System
Imports System.Data
Imports System.Collections.Generic
Imports Brinofen.Common.Data

Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Xml.Serialization


''' <summary>
''' In the reader constructor, the dictionary constructor and Empty, each numeric field falls back
''' to the minimum value of its type, except Cost and Price, which fall back to 0.
''' </summary>
<Serializable()> _
Public Class BomTreeView
    Inherits EntityBase

#Region "Fields"

    ''' <summary>
    ''' The backing fields are written directly only by constructors. Every other change goes
    ''' through a setter, which is what keeps the Items cache current. DebuggerBrowsable Never hides
    ''' the fields so the debugger shows the properties instead.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _uniqueID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _uniqueParentID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemDesc As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemParentID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemBg As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesQuantity As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemLevel As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _serviceTypeID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _classification As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cost As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _price As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _zoneID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _zone As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _yieldUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _yieldQty As Double
    ''' <summary>
    ''' Lazily created instance returned by Empty and shared by every caller.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As BomTreeView

#End Region

#Region "Properties"

    Public Overridable Property UniqueID() As Integer
        Get
            Return _uniqueID
        End Get
        Set(ByVal value As Integer)
            ' A boxed Integer is never Nothing, so only the Equals test decides here. Setting 5
            ' over 5 does nothing; setting 6 over 5 stores the value, clears the cache and
            ' notifies.
            If (CObj(_uniqueID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _uniqueID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_uniqueID) IsNot Nothing) Then
                _uniqueID = value
                ' Forces the next read of Items to rebuild from the current fields; without this,
                ' Items would keep returning the old value.
                _items = Nothing
                ' Called only after the field is updated, so a listener that reads the property
                ' sees the new value.
                OnPropertyChanged("UniqueID")
            End If
        End Set
    End Property

    Public Overridable Property UniqueParentID() As Integer
        Get
            Return _uniqueParentID
        End Get
        Set(ByVal value As Integer)
            If (CObj(_uniqueParentID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _uniqueParentID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_uniqueParentID) IsNot Nothing) Then
                _uniqueParentID = value
                _items = Nothing
                OnPropertyChanged("UniqueParentID")
            End If
        End Set
    End Property

    Public Overridable Property ItemID() As Long
        Get
            Return _itemID
        End Get
        Set(ByVal value As Long)
            If (CObj(_itemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _itemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_itemID) IsNot Nothing) Then
                _itemID = value
                _items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property

    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            ' The clause order matters. When _itemCode is Nothing and value is not, the first
            ' clause is true and OrElse stops before _itemCode.Equals could be called on Nothing.
            ' Nothing over Nothing, and equal strings (ordinal, case-sensitive comparison), leave
            ' the field alone and raise nothing.
            If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                _itemCode = value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    Public Overridable Property ItemDesc() As String
        Get
            Return _itemDesc
        End Get
        Set(ByVal value As String)
            If (_itemDesc Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemDesc.Equals(value)) OrElse (value Is Nothing AndAlso _itemDesc IsNot Nothing) Then
                _itemDesc = value
                _items = Nothing
                OnPropertyChanged("ItemDesc")
            End If
        End Set
    End Property

    Public Overridable Property ItemType() As String
        Get
            Return _itemType
        End Get
        Set(ByVal value As String)
            If (_itemType Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemType.Equals(value)) OrElse (value Is Nothing AndAlso _itemType IsNot Nothing) Then
                _itemType = value
                _items = Nothing
                OnPropertyChanged("ItemType")
            End If
        End Set
    End Property

    Public Overridable Property ItemParentID() As Integer
        Get
            Return _itemParentID
        End Get
        Set(ByVal value As Integer)
            If (CObj(_itemParentID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _itemParentID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_itemParentID) IsNot Nothing) Then
                _itemParentID = value
                _items = Nothing
                OnPropertyChanged("ItemParentID")
            End If
        End Set
    End Property

    Public Overridable Property ItemBg() As Integer
        Get
            Return _itemBg
        End Get
        Set(ByVal value As Integer)
            If (CObj(_itemBg) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _itemBg.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_itemBg) IsNot Nothing) Then
                _itemBg = value
                _items = Nothing
                OnPropertyChanged("ItemBg")
            End If
        End Set
    End Property

    Public Overridable Property SalesUnit() As String
        Get
            Return _salesUnit
        End Get
        Set(ByVal value As String)
            If (_salesUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _salesUnit.Equals(value)) OrElse (value Is Nothing AndAlso _salesUnit IsNot Nothing) Then
                _salesUnit = value
                _items = Nothing
                OnPropertyChanged("SalesUnit")
            End If
        End Set
    End Property

    Public Overridable Property SalesQuantity() As Double
        Get
            Return _salesQuantity
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats two NaN values as equal, so assigning NaN over NaN raises no
            ' notification. Assigning 0.1 + 0.2 over 0.3 does raise one, because the two doubles
            ' differ in their last bit.
            If (CObj(_salesQuantity) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _salesQuantity.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesQuantity) IsNot Nothing) Then
                _salesQuantity = value
                _items = Nothing
                OnPropertyChanged("SalesQuantity")
            End If
        End Set
    End Property

    Public Overridable Property ItemLevel() As Integer
        Get
            Return _itemLevel
        End Get
        Set(ByVal value As Integer)
            If (CObj(_itemLevel) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _itemLevel.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_itemLevel) IsNot Nothing) Then
                _itemLevel = value
                _items = Nothing
                OnPropertyChanged("ItemLevel")
            End If
        End Set
    End Property

    Public Overridable Property ServiceTypeID() As Integer
        Get
            Return _serviceTypeID
        End Get
        Set(ByVal value As Integer)
            If (CObj(_serviceTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _serviceTypeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_serviceTypeID) IsNot Nothing) Then
                _serviceTypeID = value
                _items = Nothing
                OnPropertyChanged("ServiceTypeID")
            End If
        End Set
    End Property

    Public Overridable Property Classification() As String
        Get
            Return _classification
        End Get
        Set(ByVal value As String)
            If (_classification Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _classification.Equals(value)) OrElse (value Is Nothing AndAlso _classification IsNot Nothing) Then
                _classification = value
                _items = Nothing
                OnPropertyChanged("Classification")
            End If
        End Set
    End Property

    Public Overridable Property Cost() As Double
        Get
            Return _cost
        End Get
        Set(ByVal value As Double)
            If (CObj(_cost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _cost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_cost) IsNot Nothing) Then
                _cost = value
                _items = Nothing
                OnPropertyChanged("Cost")
            End If
        End Set
    End Property

    Public Overridable Property Price() As Double
        Get
            Return _price
        End Get
        Set(ByVal value As Double)
            If (CObj(_price) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _price.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_price) IsNot Nothing) Then
                _price = value
                _items = Nothing
                OnPropertyChanged("Price")
            End If
        End Set
    End Property

    Public Overridable Property ZoneID() As Integer
        Get
            Return _zoneID
        End Get
        Set(ByVal value As Integer)
            If (CObj(_zoneID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _zoneID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_zoneID) IsNot Nothing) Then
                _zoneID = value
                _items = Nothing
                OnPropertyChanged("ZoneID")
            End If
        End Set
    End Property

    Public Overridable Property Zone() As String
        Get
            Return _zone
        End Get
        Set(ByVal value As String)
            If (_zone Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _zone.Equals(value)) OrElse (value Is Nothing AndAlso _zone IsNot Nothing) Then
                _zone = value
                _items = Nothing
                OnPropertyChanged("Zone")
            End If
        End Set
    End Property

    Public Overridable Property YieldUnit() As String
        Get
            Return _yieldUnit
        End Get
        Set(ByVal value As String)
            If (_yieldUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _yieldUnit.Equals(value)) OrElse (value Is Nothing AndAlso _yieldUnit IsNot Nothing) Then
                _yieldUnit = value
                _items = Nothing
                OnPropertyChanged("YieldUnit")
            End If
        End Set
    End Property

    Public Overridable Property YieldQty() As Double
        Get
            Return _yieldQty
        End Get
        Set(ByVal value As Double)
            If (CObj(_yieldQty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _yieldQty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_yieldQty) IsNot Nothing) Then
                _yieldQty = value
                _items = Nothing
                OnPropertyChanged("YieldQty")
            End If
        End Set
    End Property

#End Region

#Region "Constructors"

Public Sub New()
End Sub

''' <summary>
''' Assigns fields directly, bypassing the setters, so no notification is raised while the object is
''' built. _items is still Nothing, so Items is built from these values on first read.
''' </summary>
Public Sub New(ByVal uniqueID As Integer, ByVal uniqueParentID As Integer, ByVal itemID As Long, ByVal itemCode As String, ByVal itemDesc As String, ByVal itemType As String, ByVal itemParentID As Integer, ByVal itemBg As Integer, ByVal salesUnit As String, ByVal salesQuantity As Double, ByVal itemLevel As Integer, ByVal serviceTypeID As Integer, ByVal classification As String, ByVal cost As Double, ByVal price As Double, ByVal zoneID As Integer, ByVal zone As String, ByVal yieldUnit As String, ByVal yieldQty As Double)

_uniqueID = uniqueID
_uniqueParentID = uniqueParentID
_itemID = itemID
_itemCode = itemCode
_itemDesc = itemDesc
_itemType = itemType
_itemParentID = itemParentID
_itemBg = itemBg
_salesUnit = salesUnit
_salesQuantity = salesQuantity
_itemLevel = itemLevel
_serviceTypeID = serviceTypeID
_classification = classification
_cost = cost
_price = price
_zoneID = zoneID
_zone = zone
_yieldUnit = yieldUnit
_yieldQty = yieldQty
End Sub

''' <summary>
''' Closes the reader after taking one row, which suits a single-row result. The caller must already
''' have called Read so the reader is positioned on that row.
''' </summary>
Public Sub New(ByVal reader As IDataReader)
Me.New(reader, True)
End Sub

''' <summary>
''' Reads only the current row and never calls Read itself. The last argument of each call is the
''' fallback handed to DataHelper for that column.
''' </summary>
Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

_uniqueID = DataHelper.TryGetValueFromReader(reader, "UniqueID", Integer.MinValue)
_uniqueParentID = DataHelper.TryGetValueFromReader(reader, "UniqueParentID", Integer.MinValue)
_itemID = DataHelper.TryGetValueFromReader(reader, "ItemID", Long.MinValue)
' Text read from a reader falls back to Nothing, while the dictionary constructor and Empty use
' String.Empty. Code checking for an absent text value must therefore accept both.
_itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
_itemDesc = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemDesc", Nothing)
_itemType = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemType", Nothing)
_itemParentID = DataHelper.TryGetValueFromReader(reader, "ItemParentID", Integer.MinValue)
_itemBg = DataHelper.TryGetValueFromReader(reader, "ItemBg", Integer.MinValue)
_salesUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "SalesUnit", Nothing)
_salesQuantity = DataHelper.TryGetValueFromReader(reader, "SalesQuantity", Double.MinValue)
_itemLevel = DataHelper.TryGetValueFromReader(reader, "ItemLevel", Integer.MinValue)
_serviceTypeID = DataHelper.TryGetValueFromReader(reader, "ServiceTypeID", Integer.MinValue)
_classification = DataHelper.TryGetValueFromReader(Of String)(reader, "Classification", Nothing)
' Cost and Price fall back to 0, unlike the other Double fields, which use Double.MinValue; this
' matches Empty.
_cost = DataHelper.TryGetValueFromReader(reader, "Cost", 0R)
_price = DataHelper.TryGetValueFromReader(reader, "Price", 0R)
_zoneID = DataHelper.TryGetValueFromReader(reader, "ZoneID", Integer.MinValue)
_zone = DataHelper.TryGetValueFromReader(Of String)(reader, "Zone", Nothing)
_yieldUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "YieldUnit", Nothing)
_yieldQty = DataHelper.TryGetValueFromReader(reader, "YieldQty", Double.MinValue)

' BomTreeViewList passes False here, so the reader stays open for its next Read.
If closeAfterRead Then
   reader.Close()
End If
End Sub


	''' <summary>
	''' Fills fields from keys named after the properties. It uses the same numeric fallbacks as the
	''' reader constructor but String.Empty for text, and writes fields directly, so no notification
	''' is raised.
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)
        _uniqueID = DataHelper.TryGetValueFromDictionary(dictionary, "UniqueID", Integer.MinValue)
        _uniqueParentID = DataHelper.TryGetValueFromDictionary(dictionary, "UniqueParentID", Integer.MinValue)
        _itemID = DataHelper.TryGetValueFromDictionary(dictionary, "ItemID", Long.MinValue)
        _itemCode = DataHelper.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
        _itemDesc = DataHelper.TryGetValueFromDictionary(dictionary, "ItemDesc", String.Empty)
        _itemType = DataHelper.TryGetValueFromDictionary(dictionary, "ItemType", String.Empty)
        _itemParentID = DataHelper.TryGetValueFromDictionary(dictionary, "ItemParentID", Integer.MinValue)
        _itemBg = DataHelper.TryGetValueFromDictionary(dictionary, "ItemBg", Integer.MinValue)
        _salesUnit = DataHelper.TryGetValueFromDictionary(dictionary, "SalesUnit", String.Empty)
        _salesQuantity = DataHelper.TryGetValueFromDictionary(dictionary, "SalesQuantity", Double.MinValue)
        _itemLevel = DataHelper.TryGetValueFromDictionary(dictionary, "ItemLevel", Integer.MinValue)
        _serviceTypeID = DataHelper.TryGetValueFromDictionary(dictionary, "ServiceTypeID", Integer.MinValue)
        _classification = DataHelper.TryGetValueFromDictionary(dictionary, "Classification", String.Empty)
        _cost = DataHelper.TryGetValueFromDictionary(dictionary, "Cost", 0R)
        _price = DataHelper.TryGetValueFromDictionary(dictionary, "Price", 0R)
        _zoneID = DataHelper.TryGetValueFromDictionary(dictionary, "ZoneID", Integer.MinValue)
        _zone = DataHelper.TryGetValueFromDictionary(dictionary, "Zone", String.Empty)
        _yieldUnit = DataHelper.TryGetValueFromDictionary(dictionary, "YieldUnit", String.Empty)
        _yieldQty = DataHelper.TryGetValueFromDictionary(dictionary, "YieldQty", Double.MinValue)

	End Sub

#End Region

	''' <summary>
	''' Copies through the setters rather than the fields, so each value that differs from a fresh
	''' instance's default (0 or Nothing) calls OnPropertyChanged. A source UniqueID of 0 raises
	''' nothing for that property; 7 raises one. The result is a separate object whose String
	''' references are shared, and String instances cannot be changed.
	''' </summary>
	Public Sub New(ByVal source As BomTreeView)
		Me.UniqueID = source.UniqueID
		Me.UniqueParentID = source.UniqueParentID
		Me.ItemID = source.ItemID
		Me.ItemCode = source.ItemCode
		Me.ItemDesc = source.ItemDesc
		Me.ItemType = source.ItemType
		Me.ItemParentID = source.ItemParentID
		Me.ItemBg = source.ItemBg
		Me.SalesUnit = source.SalesUnit
		Me.SalesQuantity = source.SalesQuantity
		Me.ItemLevel = source.ItemLevel
		Me.ServiceTypeID = source.ServiceTypeID
		Me.Classification = source.Classification
		Me.Cost = source.Cost
		Me.Price = source.Price
		Me.ZoneID = source.ZoneID
		Me.Zone = source.Zone
		Me.YieldUnit = source.YieldUnit
		Me.YieldQty = source.YieldQty
	End Sub
	
    ''' <summary>
    ''' Cache behind Items. Nothing means not yet built or outdated, and every setter that stores a
    ''' value resets it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

''' <summary>
''' XmlIgnore keeps this derived dictionary out of XML serialization.
''' </summary>
<XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built on the first read after construction or after a setter changed a value. The
            ' values are boxed copies, so editing the returned dictionary does not change the
            ' entity, and the next setter change discards such edits.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
				' Keys match the property names and the order of PropertyInformation.
				' Dictionary.Add throws on a duplicate key, so each name must appear once.
				_items.Add("UniqueID", _uniqueID)
				_items.Add("UniqueParentID", _uniqueParentID)
				_items.Add("ItemID", _itemID)
				_items.Add("ItemCode", _itemCode)
				_items.Add("ItemDesc", _itemDesc)
				_items.Add("ItemType", _itemType)
				_items.Add("ItemParentID", _itemParentID)
				_items.Add("ItemBg", _itemBg)
				_items.Add("SalesUnit", _salesUnit)
				_items.Add("SalesQuantity", _salesQuantity)
				_items.Add("ItemLevel", _itemLevel)
				_items.Add("ServiceTypeID", _serviceTypeID)
				_items.Add("Classification", _classification)
				_items.Add("Cost", _cost)
				_items.Add("Price", _price)
				_items.Add("ZoneID", _zoneID)
				_items.Add("Zone", _zone)
				_items.Add("YieldUnit", _yieldUnit)
				_items.Add("YieldQty", _yieldQty)

            End If
            Return _items
        End Get
    End Property


	Public Shared ReadOnly Property Empty() As BomTreeView
		Get
			' Built on first access and then reused. Every call returns the same mutable instance,
			' so setting a property on it changes what all later callers of Empty see.
			If _empty Is Nothing Then
				Dim emptyInstance As New BomTreeView()
						With emptyInstance
            ' Set through the setters on a fresh instance. UniqueID moves from 0 to
            ' Integer.MinValue and notifies, while Cost and Price are set to 0, equal to their
            ' default, and raise nothing.
            .UniqueID = Integer.MinValue
            .UniqueParentID = Integer.MinValue
            .ItemID = Long.MinValue
            .ItemCode = String.Empty
            .ItemDesc = String.Empty
            .ItemType = String.Empty
            .ItemParentID = Integer.MinValue
            .ItemBg = Integer.MinValue
            .SalesUnit = String.Empty
            .SalesQuantity = Double.MinValue
            .ItemLevel = Integer.MinValue
            .ServiceTypeID = Integer.MinValue
            .Classification = String.Empty
            .Cost = 0R
            .Price = 0R
            .ZoneID = Integer.MinValue
            .Zone = String.Empty
            .YieldUnit = String.Empty
            .YieldQty = Double.MinValue
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property	
	''' <summary>
	''' Builds a new collection on each call, listing PropertyInfo objects in the same order as
	''' Items. GetProperty returns Nothing for a name with no matching public property, so renaming
	''' a property also requires renaming its string here.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
	   Dim info As PropertyInfoCollection = New PropertyInfoCollection()
		   Dim t As System.Type = GetType(BomTreeView)
       info.Add(t.GetProperty("UniqueID"))
       info.Add(t.GetProperty("UniqueParentID"))
       info.Add(t.GetProperty("ItemID"))
       info.Add(t.GetProperty("ItemCode"))
       info.Add(t.GetProperty("ItemDesc"))
       info.Add(t.GetProperty("ItemType"))
       info.Add(t.GetProperty("ItemParentID"))
       info.Add(t.GetProperty("ItemBg"))
       info.Add(t.GetProperty("SalesUnit"))
       info.Add(t.GetProperty("SalesQuantity"))
       info.Add(t.GetProperty("ItemLevel"))
       info.Add(t.GetProperty("ServiceTypeID"))
       info.Add(t.GetProperty("Classification"))
       info.Add(t.GetProperty("Cost"))
       info.Add(t.GetProperty("Price"))
       info.Add(t.GetProperty("ZoneID"))
       info.Add(t.GetProperty("Zone"))
       info.Add(t.GetProperty("YieldUnit"))
       info.Add(t.GetProperty("YieldQty"))

       Return info
	End Function
	
	''' <summary>
	''' Returns exactly the PropertyInformation list. BomTreeViewList.CreateReader obtains its
	''' metadata through this method.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()
	End Function
	
End Class

''' <summary>
''' List of BomTreeView entities that can be filled from a multi-row reader, copied element by
''' element, or exposed again as a data reader.
''' </summary>
<Serializable()> _
Public Class BomTreeViewList
Inherits System.Collections.Generic.List(Of BomTreeView)

	Public Sub New()
		MyBase.New
	End Sub

	''' <summary>
	''' Takes the references from collection, so the entities are shared with it, unlike in Copy.
	''' </summary>
	Public Sub New(ByVal collection As IEnumerable(Of BomTreeView))
		MyBase.New(collection)
	End Sub

	Public Sub New(ByVal reader As IDataReader)
	   Me.New(reader, True)
	End Sub

	''' <summary>
	''' Calls Read for each row and builds one entity per row with closeAfterRead False, since
	''' closing inside the loop would stop after the first row. An empty result gives an empty list.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		   Try
			   Do While reader.Read()
				   Me.Add(New BomTreeView(reader, False))
			   Loop
		   Finally
			   ' The Finally block runs even when building an entity throws, so with
			   ' closeAfterRead True the reader is closed on failure too. The IsClosed test skips
			   ' a reader that is already closed.
			   If reader.IsClosed = False Then
				   If closeAfterRead Then reader.Close()
			   End If
		   End Try
	End Sub

    ''' <summary>
    ''' Copies the current elements into a new List(Of EntityBase) for code typed against the base
    ''' class. The entities are the same objects, but adding to or removing from one list does not
    ''' affect the other.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

	''' <summary>
	''' Passes this list and the reader property metadata to MxBusinessObjectDataReader so the
	''' entities can be consumed as rows.
	''' </summary>
	Public Function CreateReader() As MxBusinessObjectDataReader(Of BomTreeView)
		Return New MxBusinessObjectDataReader(Of BomTreeView)(Me, BomTreeView.ReaderPropertyInformation)
	End Function
	
	''' <summary>
	''' Unlike the IEnumerable constructor, each element is a new BomTreeView made by the copy
	''' constructor, so changing an entity in the copy leaves the original untouched.
	''' </summary>
	Public Function Copy() As BomTreeViewList
		Dim list As New BomTreeViewList()
		For Each bo As BomTreeView In Me
			list.Add(New BomTreeView(bo))
		Next
		Return list
	End Function

End Class
