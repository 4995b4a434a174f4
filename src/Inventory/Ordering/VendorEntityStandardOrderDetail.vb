' Holds one detail line of a vendor standard order as an EntityBase: the linking ids, the ordered
' quantity, a sort position and the item's code, description and purchase unit. It can be filled
' from constructor arguments, from the current row of an IDataReader, or from a dictionary.
' Missing numeric values become the MinValue of their type. Every setter raises PropertyChanged
' only on a real change and clears the cached Items dictionary, so Items always reflects the
' latest field values when it is next read. PropertyInformation lists the ten stored properties.
' The list type uses them to expose these objects again as a data reader.
#Region "Using directives"
Imports System
Imports System.Data
Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Collections
Imports System.Collections.Generic
Imports Brinofen.Configuration
Imports Brinofen.Common.Configuration
Imports RENVATEC.Utilities
Imports System.Reflection
Imports System.Xml.Serialization

#End Region

Namespace Inventory.Ordering

    <Serializable()> _
    Public Class VendorEntityStandardOrderDetail
        Inherits EntityBase

#Region "Private Fields"

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _vendorEntityStandardOrderDetailID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _vendorEntityStandardOrderID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _vendorID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _standardOrderQty As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _sortOrder As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemCode As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _description As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _purchaseUnit As String

#End Region

#Region "Properties"

        Public Overridable Property VendorEntityStandardOrderDetailID() As Long
            Get
                Return _vendorEntityStandardOrderDetailID
            End Get
            Set(ByVal value As Long)
                ' Boxing a Long never gives Nothing, so the only clause that counts is the Equals
                ' check. Setting the same id again raises no event and keeps the cache. The other
                ' numeric setters in this class work the same way.
                If (CObj(_vendorEntityStandardOrderDetailID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _vendorEntityStandardOrderDetailID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vendorEntityStandardOrderDetailID) IsNot Nothing) Then
                    _vendorEntityStandardOrderDetailID = value
                    _items = Nothing
                    OnPropertyChanged("VendorEntityStandardOrderDetailID")
                End If
            End Set
        End Property

        Public Overridable Property VendorEntityStandardOrderID() As Long
            Get
                Return _vendorEntityStandardOrderID
            End Get
            Set(ByVal value As Long)
                If (CObj(_vendorEntityStandardOrderID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _vendorEntityStandardOrderID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vendorEntityStandardOrderID) IsNot Nothing) Then
                    _vendorEntityStandardOrderID = value
                    _items = Nothing
                    OnPropertyChanged("VendorEntityStandardOrderID")
                End If
            End Set
        End Property

        Public Overridable Property VendorID() As Long
            Get
                Return _vendorID
            End Get
            Set(ByVal value As Long)
                If (CObj(_vendorID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _vendorID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vendorID) IsNot Nothing) Then
                    _vendorID = value
                    _items = Nothing
                    OnPropertyChanged("VendorID")
                End If
            End Set
        End Property

        Public Overridable Property EntityID() As Long
            Get
                Return _entityID
            End Get
            Set(ByVal value As Long)
                If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                    _entityID = value
                    _items = Nothing
                    OnPropertyChanged("EntityID")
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

        Public Overridable Property StandardOrderQty() As Double
            Get
                Return _standardOrderQty
            End Get
            Set(ByVal value As Double)
                ' Double.Equals treats NaN as equal to NaN, so assigning NaN twice raises only one
                ' change. Positive and negative zero compare equal, so switching between them
                ' changes neither the field nor the cache.
                If (CObj(_standardOrderQty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _standardOrderQty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_standardOrderQty) IsNot Nothing) Then
                    _standardOrderQty = value
                    _items = Nothing
                    OnPropertyChanged("StandardOrderQty")
                End If
            End Set
        End Property

        Public Overridable Property SortOrder() As Integer
            Get
                Return _sortOrder
            End Get
            Set(ByVal value As Integer)
                If (CObj(_sortOrder) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _sortOrder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sortOrder) IsNot Nothing) Then
                    _sortOrder = value
                    _items = Nothing
                    OnPropertyChanged("SortOrder")
                End If
            End Set
        End Property

        Public Overridable Property ItemCode() As String
            Get
                Return _itemCode
            End Get
            Set(ByVal value As String)
                ' The first clause handles a Nothing field before the second one calls
                ' _itemCode.Equals. Because OrElse short-circuits, a Nothing field cannot throw
                ' here. The comparison is ordinal and case-sensitive, so "abc" replacing "ABC"
                ' counts as a change. Description and PurchaseUnit follow the same rule.
                If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                    _itemCode = value
                    _items = Nothing
                    OnPropertyChanged("ItemCode")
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

        Public Overridable Property PurchaseUnit() As String
            Get
                Return _purchaseUnit
            End Get
            Set(ByVal value As String)
                If (_purchaseUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _purchaseUnit.Equals(value)) OrElse (value Is Nothing AndAlso _purchaseUnit IsNot Nothing) Then
                    _purchaseUnit = value
                    _items = Nothing
                    OnPropertyChanged("PurchaseUnit")
                End If
            End Set
        End Property

#End Region

#Region "Constructors"

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Fields are written directly, skipping the setters. Building through this constructor
        ''' raises no events.
        ''' </summary>
        Public Sub New(ByVal vendorEntityStandardOrderDetailID As Long, ByVal vendorEntityStandardOrderID As Long, ByVal vendorID As Long, ByVal entityID As Long, ByVal itemID As Long, ByVal standardOrderQty As Double, ByVal sortOrder As Integer, ByVal itemCode As String, ByVal description As String, ByVal purchaseUnit As String)
            _vendorEntityStandardOrderDetailID = vendorEntityStandardOrderDetailID
            _vendorEntityStandardOrderID = vendorEntityStandardOrderID
            _vendorID = vendorID
            _entityID = entityID
            _itemID = itemID
            _standardOrderQty = standardOrderQty
            _sortOrder = sortOrder
            _itemCode = itemCode
            _description = description
            _purchaseUnit = purchaseUnit
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Each field gets the value the helper returns for its column name, with a default for
        ''' when it gets nothing back. That default is MinValue for the numeric columns and Nothing
        ''' for the three strings. The list constructor passes False so that one open reader can
        ''' feed many objects.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            _vendorEntityStandardOrderDetailID = Common.Data.DataHelper.TryGetValueFromReader(reader, "VendorEntityStandardOrderDetailID", Long.MinValue)
            _vendorEntityStandardOrderID = Common.Data.DataHelper.TryGetValueFromReader(reader, "VendorEntityStandardOrderID", Long.MinValue)
            _vendorID = Common.Data.DataHelper.TryGetValueFromReader(reader, "VendorID", Long.MinValue)
            _entityID = Common.Data.DataHelper.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
            _itemID = Common.Data.DataHelper.TryGetValueFromReader(reader, "ItemID", Long.MinValue)
            ' The sentinel for a missing quantity is Double.MinValue, so code that sums quantities
            ' has to exclude it first.
            _standardOrderQty = Common.Data.DataHelper.TryGetValueFromReader(reader, "StandardOrderQty", Double.MinValue)
            _sortOrder = Common.Data.DataHelper.TryGetValueFromReader(reader, "SortOrder", Integer.MinValue)
            ' The reader path defaults missing text to Nothing. The dictionary constructor and
            ' Empty use String.Empty instead, so callers checking for a missing value must handle
            ' both.
            _itemCode = Common.Data.DataHelper.TryGetValueFromReader(reader, "ItemCode", CType(Nothing, String))
            _description = Common.Data.DataHelper.TryGetValueFromReader(reader, "Description", CType(Nothing, String))
            _purchaseUnit = Common.Data.DataHelper.TryGetValueFromReader(reader, "PurchaseUnit", CType(Nothing, String))

            ' With True the reader is closed after this single row is read. Any rows left in it
            ' are no longer reachable.
            If (closeAfterRead) Then
                reader.Close()
            End If

        End Sub

        ''' <summary>
        ''' Uses the same column names as the reader constructor, so a dictionary keyed like a data
        ''' row gives the same numeric values.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)

            _vendorEntityStandardOrderDetailID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "VendorEntityStandardOrderDetailID", Long.MinValue)
            _vendorEntityStandardOrderID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "VendorEntityStandardOrderID", Long.MinValue)
            _vendorID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "VendorID", Long.MinValue)
            _entityID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
            _itemID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ItemID", Long.MinValue)
            _standardOrderQty = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "StandardOrderQty", Double.MinValue)
            _sortOrder = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "SortOrder", Integer.MinValue)
            ' In this path a missing text value becomes String.Empty, not Nothing as in the reader
            ' path.
            _itemCode = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
            _description = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
            _purchaseUnit = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PurchaseUnit", String.Empty)

        End Sub

#End Region

#Region "Items"

        ''' <summary>
        ''' This field is Nothing until Items is first read, and every setter resets it to Nothing.
        ''' The constructors leave it untouched.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' The dictionary is built on first access with one entry per stored field, keyed
                ' by property name. Later reads return the same instance until a setter resets it.
                ' Entries are boxed copies of the field values, so changing a field afterwards
                ' does not update a dictionary that has already been handed out.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("VendorEntityStandardOrderDetailID", _vendorEntityStandardOrderDetailID)
                    _items.Add("VendorEntityStandardOrderID", _vendorEntityStandardOrderID)
                    _items.Add("VendorID", _vendorID)
                    _items.Add("EntityID", _entityID)
                    _items.Add("ItemID", _itemID)
                    _items.Add("StandardOrderQty", _standardOrderQty)
                    _items.Add("SortOrder", _sortOrder)
                    _items.Add("ItemCode", _itemCode)
                    _items.Add("Description", _description)
                    _items.Add("PurchaseUnit", _purchaseUnit)
                End If
                Return _items
            End Get
        End Property

#End Region

#Region "Empty"

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As VendorEntityStandardOrderDetail
        Public Shared ReadOnly Property Empty() As VendorEntityStandardOrderDetail
            Get
                ' The instance is built in a local and filled through the setters. Each call
                ' raises PropertyChanged on that new object, since the defaults are 0 and Nothing.
                If _empty Is Nothing Then
                    Dim emptyInstance As New VendorEntityStandardOrderDetail
                    With emptyInstance
                        .VendorEntityStandardOrderDetailID = Long.MinValue
                        .VendorEntityStandardOrderID = Long.MinValue
                        .VendorID = Long.MinValue
                        .EntityID = Long.MinValue
                        .ItemID = Long.MinValue
                        .StandardOrderQty = Double.MinValue
                        .SortOrder = Integer.MinValue
                        .ItemCode = String.Empty
                        .Description = String.Empty
                        .PurchaseUnit = String.Empty
                    End With
                    ' The shared field is set only after all ten properties have been filled, so
                    ' this code never leaves a partly filled Empty in it.
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

#End Region

#Region "PropertyInformations"

        ''' <summary>
        ''' A new collection is built on each call, in a fixed order of ten properties that matches
        ''' the keys in Items. Lookup is by string name, so a renamed property that is not updated
        ''' here adds Nothing to the collection.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim result As PropertyInfoCollection = New PropertyInfoCollection()
            Dim type As Type = GetType(VendorEntityStandardOrderDetail)
            result.Add((type.GetProperty("VendorEntityStandardOrderDetailID")))
            result.Add((type.GetProperty("VendorEntityStandardOrderID")))
            result.Add((type.GetProperty("VendorID")))
            result.Add((type.GetProperty("EntityID")))
            result.Add((type.GetProperty("ItemID")))
            result.Add((type.GetProperty("StandardOrderQty")))
            result.Add((type.GetProperty("SortOrder")))
            result.Add((type.GetProperty("ItemCode")))
            result.Add((type.GetProperty("Description")))
            result.Add((type.GetProperty("PurchaseUnit")))
            Return result
        End Function

        ''' <summary>
        ''' Readers expose the same ten properties as PropertyInformation, in the same order.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function


#End Region

    End Class

End Namespace
