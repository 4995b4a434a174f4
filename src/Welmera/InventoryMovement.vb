' Holds one row of inventory movement figures: text fields for place and item, paired quantity and
' amount doubles for opening stock, purchases, waste, transfers, closing stock, use, several sold
' breakdowns and variance, plus a Long group number. Instances come from a data reader row, from a
' dictionary, from the field-by-field constructor, or as the shared Empty instance. The reader,
' dictionary and Empty paths mark absent numbers with Double.MinValue or Long.MinValue. Every
' setter acts only on a real change: it stores the value, drops the cached Items dictionary and
' calls OnPropertyChanged, so Items is rebuilt lazily from the current fields on its next read.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Data

Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Welmera

#Region "InventoryMovement"

    ''' <summary>
    ''' Derives from EntityBase, whose Items property is overridden below, and keeps all state in
    ''' the private fields at the end of the class. The only derived value, VariancePercentage, is
    ''' computed on each read and appears in neither Items nor PropertyInformation.
    ''' </summary>
    <Serializable()> _
    Public Class InventoryMovement
        Inherits EntityBase

        ''' <summary>
        ''' Calculated property: VarianceAmount / UsedAmount 
        ''' </summary>
        Public ReadOnly Property VariancePercentage As Double
            Get
                ' The result is a plain ratio, not scaled by 100: with VarianceAmount -25 and
                ' UsedAmount 500 it returns -0.05. Each read recomputes it from the two current
                ' property values, so no cache needs clearing when either changes.
                If Me.UsedAmount <> 0 AndAlso Me.UsedAmount <> Double.MinValue AndAlso _
                   Me.VarianceAmount <> Double.MinValue Then
                    ' A zero UsedAmount is guarded, as is the Double.MinValue that the reader,
                    ' dictionary and Empty paths store for absent figures in either operand.
                    Return Me.VarianceAmount / Me.UsedAmount
                End If
                ' Every guarded case yields 0, for example UsedAmount 0 with VarianceAmount 40, or
                ' an Empty instance where both are Double.MinValue. That 0 reads the same as a
                ' true zero variance.
                Return 0
            End Get
        End Property

#Region "Property:  City  (String) "

        '''<Summary> 
        ''' The City
        ''' </Summary> 	
        Public Overridable Property City() As String
            Get
                ' Returns the field as stored. That is Nothing after the parameterless
                ' constructor, and otherwise whatever the loading path supplied, including its
                ' default of Nothing from the reader or String.Empty from the dictionary.
                Return _city
            End Get
            Set(ByVal value As String)
                ' VB's AndAlso binds tighter than OrElse, so this reads as three cases: Nothing to
                ' a value, a value to a different value, or a value to Nothing. The first case
                ' short-circuits, so _city.Equals never runs on a Nothing field. String.Equals is
                ' ordinal and case-sensitive, so "Lyon" to "LYON" counts as a change, while
                ' assigning the same text again does nothing. Nothing and String.Empty count as
                ' different values, so going from "" to Nothing fires.
                If _city Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _city.Equals(value) OrElse _
                   value Is Nothing AndAlso _city IsNot Nothing Then
                    ' Only reached on a real change, so assigning an equal value again neither
                    ' invalidates the cache nor raises a notification.
                    _city = value
                    ' Drops the cached dictionary so the next Items read rebuilds it with the new
                    ' value; without this, Items would keep returning the old city. Clearing
                    ' happens before OnPropertyChanged, so any read of Items made from within that
                    ' call already sees the update.
                    _items = Nothing
                    ' The name passed is the same string used as this property's key in Items and
                    ' in PropertyInformation.
                    OnPropertyChanged("City")
                End If
            End Set
        End Property 'City 

#End Region

#Region "Property:  StoreOwnerShip  (String) "

        '''<Summary> 
        ''' The StoreOwnerShip
        ''' </Summary> 	
        Public Overridable Property StoreOwnerShip() As String
            Get
                Return _storeOwnerShip
            End Get
            Set(ByVal value As String)
                ' Uses the same three-case change test as City. Going from Nothing to String.Empty
                ' counts as a change, which is what happens when Empty initialises this property.
                If _storeOwnerShip Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _storeOwnerShip.Equals(value) OrElse _
                   value Is Nothing AndAlso _storeOwnerShip IsNot Nothing Then
                    _storeOwnerShip = value
                    _items = Nothing
                    OnPropertyChanged("StoreOwnerShip")
                End If
            End Set
        End Property 'StoreOwnerShip 

#End Region

#Region "Property:  Store  (String) "

        '''<Summary> 
        ''' The Store
        ''' </Summary> 	
        Public Overridable Property Store() As String
            Get
                Return _store
            End Get
            Set(ByVal value As String)
                ' As with the other text properties, only a change clears _items. If Items has
                ' been read and Store is then set to its current value, the next Items read
                ' returns the same dictionary instance.
                If _store Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _store.Equals(value) OrElse _
                   value Is Nothing AndAlso _store IsNot Nothing Then
                    _store = value
                    _items = Nothing
                    OnPropertyChanged("Store")
                End If
            End Set
        End Property 'Store 

#End Region

#Region "Property:  ItemSubGroup  (String) "

        '''<Summary> 
        ''' The ItemSubGroup
        ''' </Summary> 	
        Public Overridable Property ItemSubGroup() As String
            Get
                Return _itemSubGroup
            End Get
            Set(ByVal value As String)
                ' A value that differs only by a trailing space, such as "A " against "A", fails
                ' the ordinal Equals and so counts as a change; no trimming is done.
                If _itemSubGroup Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _itemSubGroup.Equals(value) OrElse _
                   value Is Nothing AndAlso _itemSubGroup IsNot Nothing Then
                    _itemSubGroup = value
                    _items = Nothing
                    OnPropertyChanged("ItemSubGroup")
                End If
            End Set
        End Property 'ItemSubGroup 

#End Region

#Region "Property:  ClassCode  (String) "

        '''<Summary> 
        ''' The ClassCode
        ''' </Summary> 	
        Public Overridable Property ClassCode() As String
            Get
                Return _classCode
            End Get
            Set(ByVal value As String)
                ' Setting Nothing while the field already holds Nothing matches none of the three
                ' cases, so nothing is stored or raised.
                If _classCode Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _classCode.Equals(value) OrElse _
                   value Is Nothing AndAlso _classCode IsNot Nothing Then
                    _classCode = value
                    _items = Nothing
                    OnPropertyChanged("ClassCode")
                End If
            End Set
        End Property 'ClassCode 

#End Region

#Region "Property:  ItemCode  (String) "

        '''<Summary> 
        ''' The ItemCode
        ''' </Summary> 	
        Public Overridable Property ItemCode() As String
            Get
                Return _itemCode
            End Get
            Set(ByVal value As String)
                ' The comparison is exact ordinal equality, so two strings that look alike but
                ' differ in code points, such as a precomposed accent against a base letter plus a
                ' combining mark, count as different.
                If _itemCode Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _itemCode.Equals(value) OrElse _
                   value Is Nothing AndAlso _itemCode IsNot Nothing Then
                    _itemCode = value
                    _items = Nothing
                    OnPropertyChanged("ItemCode")
                End If
            End Set
        End Property 'ItemCode 

#End Region

#Region "Property:  Description  (String) "

        '''<Summary> 
        ''' The Description
        ''' </Summary> 	
        Public Overridable Property Description() As String
            Get
                Return _description
            End Get
            Set(ByVal value As String)
                ' A changed Description clears _items just as a change to ItemCode does, since the
                ' cache holds every field and is dropped whole.
                If _description Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _description.Equals(value) OrElse _
                   value Is Nothing AndAlso _description IsNot Nothing Then
                    _description = value
                    _items = Nothing
                    OnPropertyChanged("Description")
                End If
            End Set
        End Property 'Description 

#End Region

#Region "Property:  InventoryUnit  (String) "

        '''<Summary> 
        ''' The InventoryUnit
        ''' </Summary> 	
        Public Overridable Property InventoryUnit() As String
            Get
                Return _inventoryUnit
            End Get
            Set(ByVal value As String)
                ' Only on a change does the setter touch state, and then it runs all three steps
                ' together. A cached _items is therefore never built from an older InventoryUnit
                ' than the field holds.
                If _inventoryUnit Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _inventoryUnit.Equals(value) OrElse _
                   value Is Nothing AndAlso _inventoryUnit IsNot Nothing Then
                    _inventoryUnit = value
                    _items = Nothing
                    OnPropertyChanged("InventoryUnit")
                End If
            End Set
        End Property 'InventoryUnit 

#End Region

#Region "Property:  BeginInventoryAmount  (Double) "

        '''<Summary> 
        ''' The BeginInventoryAmount
        ''' </Summary> 	
        Public Overridable Property BeginInventoryAmount() As Double
            Get
                ' Double.MinValue here marks a figure that the reader, dictionary or Empty path
                ' had no value for, not a real amount. A bare instance from the parameterless
                ' constructor holds 0 instead.
                Return _beginInventoryAmount
            End Get
            Set(ByVal value As Double)
                ' CObj boxes the Double, and a boxed value type is never Nothing, so the first and
                ' third cases cannot hold and the test comes down to Not
                ' _beginInventoryAmount.Equals(value). Double.Equals treats NaN as equal to NaN
                ' and 0.0 as equal to -0.0, so neither repeat fires. Example: 120.5 to 120.5 does
                ' nothing; 120.5 to 121 stores the value, clears _items and raises
                ' "BeginInventoryAmount".
                If CObj(_beginInventoryAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _beginInventoryAmount.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_beginInventoryAmount) IsNot Nothing Then
                    _beginInventoryAmount = value
                    _items = Nothing
                    OnPropertyChanged("BeginInventoryAmount")
                End If
            End Set
        End Property 'BeginInventoryAmount 

#End Region

#Region "Property:  BeginInventoryQty  (Double) "

        '''<Summary> 
        ''' The BeginInventoryQty
        ''' </Summary> 	
        Public Overridable Property BeginInventoryQty() As Double
            Get
                Return _beginInventoryQty
            End Get
            Set(ByVal value As Double)
                ' The same boxed test reduces to a single Equals call. Setting 0 on a fresh
                ' instance, whose field already defaults to 0, raises nothing.
                If CObj(_beginInventoryQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _beginInventoryQty.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_beginInventoryQty) IsNot Nothing Then
                    _beginInventoryQty = value
                    _items = Nothing
                    OnPropertyChanged("BeginInventoryQty")
                End If
            End Set
        End Property 'BeginInventoryQty 

#End Region

#Region "Property:  PurchaseQty  (Double) "

        '''<Summary> 
        ''' The PurchaseQty
        ''' </Summary> 	
        Public Overridable Property PurchaseQty() As Double
            Get
                ' Callers that sum figures should screen out Double.MinValue first, since adding
                ' it to a real quantity gives a huge negative total rather than an error.
                Return _purchaseQty
            End Get
            Set(ByVal value As Double)
                ' Example: a PurchaseQty of 12 set to 12.0 is the same Double and does nothing;
                ' set to 12.5, it stores the value, clears _items and raises "PurchaseQty".
                If CObj(_purchaseQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _purchaseQty.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_purchaseQty) IsNot Nothing Then
                    _purchaseQty = value
                    _items = Nothing
                    OnPropertyChanged("PurchaseQty")
                End If
            End Set
        End Property 'PurchaseQty 

#End Region

#Region "Property:  PurchaseAmount  (Double) "

        '''<Summary> 
        ''' The PurchaseAmount
        ''' </Summary> 	
        Public Overridable Property PurchaseAmount() As Double
            Get
                Return _purchaseAmount
            End Get
            Set(ByVal value As Double)
                ' Quantity and amount are independent fields. Changing PurchaseQty leaves this
                ' value untouched, and no setter derives one from the other.
                If CObj(_purchaseAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _purchaseAmount.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_purchaseAmount) IsNot Nothing Then
                    _purchaseAmount = value
                    _items = Nothing
                    OnPropertyChanged("PurchaseAmount")
                End If
            End Set
        End Property 'PurchaseAmount 

#End Region

#Region "Property:  WasteQty  (Double) "

        '''<Summary> 
        ''' The WasteQty
        ''' </Summary> 	
        Public Overridable Property WasteQty() As Double
            Get
                Return _wasteQty
            End Get
            Set(ByVal value As Double)
                ' Double.MinValue set explicitly is handled like any other number: 3 to
                ' Double.MinValue fires, and Double.MinValue to Double.MinValue does not.
                If CObj(_wasteQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _wasteQty.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_wasteQty) IsNot Nothing Then
                    _wasteQty = value
                    _items = Nothing
                    OnPropertyChanged("WasteQty")
                End If
            End Set
        End Property 'WasteQty 

#End Region

#Region "Property:  WasteAmount  (Double) "

        '''<Summary> 
        ''' The WasteAmount
        ''' </Summary> 	
        Public Overridable Property WasteAmount() As Double
            Get
                Return _wasteAmount
            End Get
            Set(ByVal value As Double)
                ' Equals is exact value equality, so 0.1 + 0.2 stored here against a later 0.3
                ' counts as a change, because the two doubles differ in their last bit.
                If CObj(_wasteAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _wasteAmount.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_wasteAmount) IsNot Nothing Then
                    _wasteAmount = value
                    _items = Nothing
                    OnPropertyChanged("WasteAmount")
                End If
            End Set
        End Property 'WasteAmount 

#End Region

#Region "Property:  TransferInQty  (Double) "

        '''<Summary> 
        ''' The TransferInQty
        ''' </Summary> 	
        Public Overridable Property TransferInQty() As Double
            Get
                Return _transferInQty
            End Get
            Set(ByVal value As Double)
                ' Each change, however small, clears the whole cached dictionary rather than
                ' updating one entry. A run of several assignments therefore costs at most one
                ' rebuild, paid on the next Items read.
                If CObj(_transferInQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _transferInQty.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_transferInQty) IsNot Nothing Then
                    _transferInQty = value
                    _items = Nothing
                    OnPropertyChanged("TransferInQty")
                End If
            End Set
        End Property 'TransferInQty 

#End Region

#Region "Property:  TransferInAmount  (Double) "

        '''<Summary> 
        ''' The TransferInAmount
        ''' </Summary> 	
        Public Overridable Property TransferInAmount() As Double
            Get
                Return _transferInAmount
            End Get
            Set(ByVal value As Double)
                ' The setter accepts any Double, including negative numbers and infinities; no
                ' setter in this class applies a range rule to its figure.
                If CObj(_transferInAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _transferInAmount.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_transferInAmount) IsNot Nothing Then
                    _transferInAmount = value
                    _items = Nothing
                    OnPropertyChanged("TransferInAmount")
                End If
            End Set
        End Property 'TransferInAmount 

#End Region

#Region "Property:  TransferOutQty  (Double) "

        '''<Summary> 
        ''' The TransferOutQty
        ''' </Summary> 	
        Public Overridable Property TransferOutQty() As Double
            Get
                Return _transferOutQty
            End Get
            Set(ByVal value As Double)
                ' Nothing ties this value to TransferInQty; the class keeps no balance rule
                ' between the opening, inbound, outbound and closing figures.
                If CObj(_transferOutQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _transferOutQty.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_transferOutQty) IsNot Nothing Then
                    _transferOutQty = value
                    _items = Nothing
                    OnPropertyChanged("TransferOutQty")
                End If
            End Set
        End Property 'TransferOutQty 

#End Region

#Region "Property:  TransferOutAmount  (Double) "

        '''<Summary> 
        ''' The TransferOutAmount
        ''' </Summary> 	
        Public Overridable Property TransferOutAmount() As Double
            Get
                Return _transferOutAmount
            End Get
            Set(ByVal value As Double)
                ' Assigning -0.0 over a stored 0 does not fire, because Double.Equals treats the
                ' two zeros as equal.
                If CObj(_transferOutAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _transferOutAmount.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_transferOutAmount) IsNot Nothing Then
                    _transferOutAmount = value
                    _items = Nothing
                    OnPropertyChanged("TransferOutAmount")
                End If
            End Set
        End Property 'TransferOutAmount 

#End Region

#Region "Property:  EndInventoryQty  (Double) "

        '''<Summary> 
        ''' The EndInventoryQty
        ''' </Summary> 	
        Public Overridable Property EndInventoryQty() As Double
            Get
                Return _endInventoryQty
            End Get
            Set(ByVal value As Double)
                ' Changing EndInventoryQty does not recompute UsedQty, VarianceQty or any other
                ' figure; each keeps the value last stored.
                If CObj(_endInventoryQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _endInventoryQty.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_endInventoryQty) IsNot Nothing Then
                    _endInventoryQty = value
                    _items = Nothing
                    OnPropertyChanged("EndInventoryQty")
                End If
            End Set
        End Property 'EndInventoryQty 

#End Region

#Region "Property:  EndInventoryAmount  (Double) "

        '''<Summary> 
        ''' The EndInventoryAmount
        ''' </Summary> 	
        Public Overridable Property EndInventoryAmount() As Double
            Get
                Return _endInventoryAmount
            End Get
            Set(ByVal value As Double)
                ' Apart from _items, which this setter clears, nothing in the class holds a copy
                ' of this amount, so a change needs no other upkeep.
                If CObj(_endInventoryAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _endInventoryAmount.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_endInventoryAmount) IsNot Nothing Then
                    _endInventoryAmount = value
                    _items = Nothing
                    OnPropertyChanged("EndInventoryAmount")
                End If
            End Set
        End Property 'EndInventoryAmount 

#End Region

#Region "Property:  UsedQty  (Double) "

        '''<Summary> 
        ''' The UsedQty
        ''' </Summary> 	
        Public Overridable Property UsedQty() As Double
            Get
                Return _usedQty
            End Get
            Set(ByVal value As Double)
                ' VariancePercentage reads UsedAmount, not UsedQty, so this setter has no effect
                ' on that ratio.
                If CObj(_usedQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _usedQty.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_usedQty) IsNot Nothing Then
                    _usedQty = value
                    _items = Nothing
                    OnPropertyChanged("UsedQty")
                End If
            End Set
        End Property 'UsedQty 

#End Region

#Region "Property:  UsedAmount  (Double) "

        '''<Summary> 
        ''' The UsedAmount
        ''' </Summary> 	
        Public Overridable Property UsedAmount() As Double
            Get
                Return _usedAmount
            End Get
            Set(ByVal value As Double)
                ' VariancePercentage reads this value live. After a change from 500 to 400 with
                ' VarianceAmount -20, the ratio moves from -0.04 to -0.05 on its next read, though
                ' no notification is raised under the VariancePercentage name itself.
                If CObj(_usedAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _usedAmount.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_usedAmount) IsNot Nothing Then
                    _usedAmount = value
                    _items = Nothing
                    OnPropertyChanged("UsedAmount")
                End If
            End Set
        End Property 'UsedAmount 

#End Region

#Region "Property:  SoldQty  (Double) "

        '''<Summary> 
        ''' The SoldQty
        ''' </Summary> 	
        Public Overridable Property SoldQty() As Double
            Get
                Return _soldQty
            End Get
            Set(ByVal value As Double)
                ' The class keeps SoldQty separate from the four sold breakdowns below and never
                ' adds them up.
                If CObj(_soldQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _soldQty.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_soldQty) IsNot Nothing Then
                    _soldQty = value
                    _items = Nothing
                    OnPropertyChanged("SoldQty")
                End If
            End Set
        End Property 'SoldQty 

#End Region

#Region "Property:  SoldAmount  (Double) "

        '''<Summary> 
        ''' The SoldAmount
        ''' </Summary> 	
        Public Overridable Property SoldAmount() As Double
            Get
                Return _soldAmount
            End Get
            Set(ByVal value As Double)
                ' Same change test and update order as the other figures; the sold quantity is not
                ' consulted.
                If CObj(_soldAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _soldAmount.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_soldAmount) IsNot Nothing Then
                    _soldAmount = value
                    _items = Nothing
                    OnPropertyChanged("SoldAmount")
                End If
            End Set
        End Property 'SoldAmount 

#End Region

#Region "Property:  SoldQtyRalvefen  (Double) "

        '''<Summary> 
        ''' The SoldQtyRalvefen
        ''' </Summary> 	
        Public Overridable Property SoldQtyRalvefen() As Double
            Get
                Return _soldQtyRalvefen
            End Get
            Set(ByVal value As Double)
                ' This property's name appears as the reader column, the dictionary key, the Items
                ' key and the PropertyInformation lookup. Renaming the property means changing
                ' every one of those strings.
                If CObj(_soldQtyRalvefen) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _soldQtyRalvefen.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_soldQtyRalvefen) IsNot Nothing Then
                    _soldQtyRalvefen = value
                    _items = Nothing
                    OnPropertyChanged("SoldQtyRalvefen")
                End If
            End Set
        End Property 'SoldQtyRalvefen 

#End Region

#Region "Property:  SoldAmountRalvefen  (Double) "

        '''<Summary> 
        ''' The SoldAmountRalvefen
        ''' </Summary> 	
        Public Overridable Property SoldAmountRalvefen() As Double
            Get
                Return _soldAmountRalvefen
            End Get
            Set(ByVal value As Double)
                ' Going from Double.MinValue to a real amount, as after Empty or a row that lacked
                ' this column, is a change and fires.
                If CObj(_soldAmountRalvefen) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _soldAmountRalvefen.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_soldAmountRalvefen) IsNot Nothing Then
                    _soldAmountRalvefen = value
                    _items = Nothing
                    OnPropertyChanged("SoldAmountRalvefen")
                End If
            End Set
        End Property 'SoldAmountRalvefen 

#End Region

#Region "Property:  SoldQtyMarkout  (Double) "

        '''<Summary> 
        ''' The SoldQtyMarkout
        ''' </Summary> 	
        Public Overridable Property SoldQtyMarkout() As Double
            Get
                Return _soldQtyMarkout
            End Get
            Set(ByVal value As Double)
                ' Example: 5 to 5 does nothing, while 5 to 6 stores the value, clears _items and
                ' raises "SoldQtyMarkout".
                If CObj(_soldQtyMarkout) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _soldQtyMarkout.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_soldQtyMarkout) IsNot Nothing Then
                    _soldQtyMarkout = value
                    _items = Nothing
                    OnPropertyChanged("SoldQtyMarkout")
                End If
            End Set
        End Property 'SoldQtyMarkout 

#End Region

#Region "Property:  SoldAmountMarkout  (Double) "

        '''<Summary> 
        ''' The SoldAmountMarkout
        ''' </Summary> 	
        Public Overridable Property SoldAmountMarkout() As Double
            Get
                Return _soldAmountMarkout
            End Get
            Set(ByVal value As Double)
                ' A NaN stored here stays put when NaN is assigned again, since Double.Equals
                ' treats two NaNs as equal.
                If CObj(_soldAmountMarkout) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _soldAmountMarkout.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_soldAmountMarkout) IsNot Nothing Then
                    _soldAmountMarkout = value
                    _items = Nothing
                    OnPropertyChanged("SoldAmountMarkout")
                End If
            End Set
        End Property 'SoldAmountMarkout 

#End Region

#Region "Property:  SoldQtyPartner  (Double) "

        '''<Summary> 
        ''' The SoldQtyPartner
        ''' </Summary> 	
        Public Overridable Property SoldQtyPartner() As Double
            Get
                Return _soldQtyPartner
            End Get
            Set(ByVal value As Double)
                ' Setting 0 onto a field that holds Double.MinValue counts as a change, so loading
                ' zeros into a copy built like Empty fires once per property.
                If CObj(_soldQtyPartner) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _soldQtyPartner.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_soldQtyPartner) IsNot Nothing Then
                    _soldQtyPartner = value
                    _items = Nothing
                    OnPropertyChanged("SoldQtyPartner")
                End If
            End Set
        End Property 'SoldQtyPartner 

#End Region

#Region "Property:  SoldAmountPartner  (Double) "

        '''<Summary> 
        ''' The SoldAmountPartner
        ''' </Summary> 	
        Public Overridable Property SoldAmountPartner() As Double
            Get
                Return _soldAmountPartner
            End Get
            Set(ByVal value As Double)
                ' Independent of SoldQtyPartner; the class keeps no unit price or ratio between
                ' the pair.
                If CObj(_soldAmountPartner) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _soldAmountPartner.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_soldAmountPartner) IsNot Nothing Then
                    _soldAmountPartner = value
                    _items = Nothing
                    OnPropertyChanged("SoldAmountPartner")
                End If
            End Set
        End Property 'SoldAmountPartner 

#End Region

#Region "Property:  SoldQtySampling  (Double) "

        '''<Summary> 
        ''' The SoldQtySampling
        ''' </Summary> 	
        Public Overridable Property SoldQtySampling() As Double
            Get
                Return _soldQtySampling
            End Get
            Set(ByVal value As Double)
                ' Uses the same single Equals test as the other Double figures.
                If CObj(_soldQtySampling) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _soldQtySampling.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_soldQtySampling) IsNot Nothing Then
                    _soldQtySampling = value
                    _items = Nothing
                    OnPropertyChanged("SoldQtySampling")
                End If
            End Set
        End Property 'SoldQtySampling 

#End Region

#Region "Property:  SoldAmountSampling  (Double) "

        '''<Summary> 
        ''' The SoldAmountSampling
        ''' </Summary> 	
        Public Overridable Property SoldAmountSampling() As Double
            Get
                Return _soldAmountSampling
            End Get
            Set(ByVal value As Double)
                ' Like every figure setter, this one changes only its own field and the shared
                ' cache.
                If CObj(_soldAmountSampling) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _soldAmountSampling.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_soldAmountSampling) IsNot Nothing Then
                    _soldAmountSampling = value
                    _items = Nothing
                    OnPropertyChanged("SoldAmountSampling")
                End If
            End Set
        End Property 'SoldAmountSampling 

#End Region

#Region "Property:  VarianceQty  (Double) "

        '''<Summary> 
        ''' The VarianceQty
        ''' </Summary> 	
        Public Overridable Property VarianceQty() As Double
            Get
                Return _varianceQty
            End Get
            Set(ByVal value As Double)
                ' VarianceQty is stored as given and plays no part in VariancePercentage, which
                ' uses the amount pair.
                If CObj(_varianceQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _varianceQty.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_varianceQty) IsNot Nothing Then
                    _varianceQty = value
                    _items = Nothing
                    OnPropertyChanged("VarianceQty")
                End If
            End Set
        End Property 'VarianceQty 

#End Region

#Region "Property:  VarianceAmount  (Double) "

        '''<Summary> 
        ''' The VarianceAmount
        ''' </Summary> 	
        Public Overridable Property VarianceAmount() As Double
            Get
                Return _varianceAmount
            End Get
            Set(ByVal value As Double)
                ' A change here moves VariancePercentage on its next read: VarianceAmount 30 over
                ' UsedAmount 600 gives 0.05, and 60 gives 0.1.
                If CObj(_varianceAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _varianceAmount.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_varianceAmount) IsNot Nothing Then
                    _varianceAmount = value
                    _items = Nothing
                    OnPropertyChanged("VarianceAmount")
                End If
            End Set
        End Property 'VarianceAmount 

#End Region

#Region "Property:  GroupId  (Int64) "

        '''<Summary> 
        ''' The GroupId
        ''' </Summary> 	
        Public Overridable Property GroupId() As Long
            Get
                Return _groupId
            End Get
            Set(ByVal value As Long)
                ' The same boxed test applies to a Long, so it reduces to Long.Equals, an exact
                ' integer comparison. Long.MinValue is the absent marker that the reader,
                ' dictionary and Empty paths use here.
                If CObj(_groupId) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _groupId.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_groupId) IsNot Nothing Then
                    _groupId = value
                    _items = Nothing
                    OnPropertyChanged("GroupId")
                End If
            End Set
        End Property 'GroupId 

#End Region

#Region "Property:  ItemGroup  (String) "

        '''<Summary> 
        ''' The ItemGroup
        ''' </Summary> 	
        Public Overridable Property ItemGroup() As String
            Get
                Return _itemGroup
            End Get
            Set(ByVal value As String)
                ' Same three-case test as City. Note that the dictionary and Empty paths give this
                ' property String.Empty, while the reader path gives Nothing.
                If _itemGroup Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _itemGroup.Equals(value) OrElse _
                   value Is Nothing AndAlso _itemGroup IsNot Nothing Then
                    _itemGroup = value
                    _items = Nothing
                    OnPropertyChanged("ItemGroup")
                End If
            End Set
        End Property 'ItemGroup 

#End Region


#Region "Constructor"

        ''' <summary>
        ''' Leaves every text field Nothing and every number 0, unlike Empty, which uses
        ''' String.Empty and the MinValue markers. Code that tests for Double.MinValue will treat
        ''' these zeros as real figures.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Assigns all 36 fields directly, bypassing the setters, so no change test runs and no
        ''' OnPropertyChanged is raised. _items is still Nothing, so the first Items read builds
        ''' from these values. Arguments are taken as given, Nothing included.
        ''' </summary>
        Public Sub New(ByVal city As String, ByVal storeOwnerShip As String, ByVal store As String, ByVal itemSubGroup As String, ByVal classCode As String, ByVal itemCode As String, ByVal description As String, ByVal inventoryUnit As String, ByVal beginInventoryAmount As Double, ByVal beginInventoryQty As Double, ByVal purchaseQty As Double, ByVal purchaseAmount As Double, ByVal wasteQty As Double, ByVal wasteAmount As Double, ByVal transferInQty As Double, ByVal transferInAmount As Double, ByVal transferOutQty As Double, ByVal transferOutAmount As Double, ByVal endInventoryQty As Double, ByVal endInventoryAmount As Double, ByVal usedQty As Double, ByVal usedAmount As Double, ByVal soldQty As Double, ByVal soldAmount As Double, ByVal soldQtyRalvefen As Double, ByVal soldAmountRalvefen As Double, ByVal soldQtyMarkout As Double, ByVal soldAmountMarkout As Double, ByVal soldQtyPartner As Double, ByVal soldAmountPartner As Double, ByVal soldQtySampling As Double, ByVal soldAmountSampling As Double, ByVal varianceQty As Double, ByVal varianceAmount As Double, ByVal groupId As Long, ByVal itemGroup As String)
            _city = city
            _storeOwnerShip = storeOwnerShip
            _store = store
            _itemSubGroup = itemSubGroup
            _classCode = classCode
            _itemCode = itemCode
            _description = description
            _inventoryUnit = inventoryUnit
            ' The opening pair takes amount then quantity, but every later pair takes quantity
            ' then amount, so positional callers must follow the parameter list exactly.
            _beginInventoryAmount = beginInventoryAmount
            _beginInventoryQty = beginInventoryQty
            _purchaseQty = purchaseQty
            _purchaseAmount = purchaseAmount
            _wasteQty = wasteQty
            _wasteAmount = wasteAmount
            _transferInQty = transferInQty
            _transferInAmount = transferInAmount
            _transferOutQty = transferOutQty
            _transferOutAmount = transferOutAmount
            _endInventoryQty = endInventoryQty
            _endInventoryAmount = endInventoryAmount
            _usedQty = usedQty
            _usedAmount = usedAmount
            _soldQty = soldQty
            _soldAmount = soldAmount
            _soldQtyRalvefen = soldQtyRalvefen
            _soldAmountRalvefen = soldAmountRalvefen
            _soldQtyMarkout = soldQtyMarkout
            _soldAmountMarkout = soldAmountMarkout
            _soldQtyPartner = soldQtyPartner
            _soldAmountPartner = soldAmountPartner
            _soldQtySampling = soldQtySampling
            _soldAmountSampling = soldAmountSampling
            _varianceQty = varianceQty
            _varianceAmount = varianceAmount
            _groupId = groupId
            _itemGroup = itemGroup
        End Sub

        ''' <summary>
        ''' Closes the reader after reading. That suits a caller that needs only this one row; use
        ''' the two-argument overload with False to keep reading further rows.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads the row the reader is already on; nothing here calls Read, so the caller must have
        ''' advanced to a row first. Columns are looked up by the same names as the properties.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' The last argument is the default handed to DataHelper for each text column. It is
            ' Nothing here, unlike the String.Empty the dictionary path uses.
            Me._city = DataHelper.TryGetValueFromReader(reader, "City", DirectCast(Nothing, String))
            Me._storeOwnerShip = DataHelper.TryGetValueFromReader(reader, "StoreOwnerShip", DirectCast(Nothing, String))
            Me._store = DataHelper.TryGetValueFromReader(reader, "Store", DirectCast(Nothing, String))
            Me._itemSubGroup = DataHelper.TryGetValueFromReader(reader, "ItemSubGroup", DirectCast(Nothing, String))
            Me._classCode = DataHelper.TryGetValueFromReader(reader, "ClassCode", DirectCast(Nothing, String))
            Me._itemCode = DataHelper.TryGetValueFromReader(reader, "ItemCode", DirectCast(Nothing, String))
            Me._description = DataHelper.TryGetValueFromReader(reader, "Description", DirectCast(Nothing, String))
            Me._inventoryUnit = DataHelper.TryGetValueFromReader(reader, "InventoryUnit", DirectCast(Nothing, String))
            ' Numeric columns default to Double.MinValue, the marker that VariancePercentage
            ' screens for.
            Me._beginInventoryAmount = DataHelper.TryGetValueFromReader(reader, "BeginInventoryAmount", Double.MinValue)
            Me._beginInventoryQty = DataHelper.TryGetValueFromReader(reader, "BeginInventoryQty", Double.MinValue)
            Me._purchaseQty = DataHelper.TryGetValueFromReader(reader, "PurchaseQty", Double.MinValue)
            Me._purchaseAmount = DataHelper.TryGetValueFromReader(reader, "PurchaseAmount", Double.MinValue)
            Me._wasteQty = DataHelper.TryGetValueFromReader(reader, "WasteQty", Double.MinValue)
            Me._wasteAmount = DataHelper.TryGetValueFromReader(reader, "WasteAmount", Double.MinValue)
            Me._transferInQty = DataHelper.TryGetValueFromReader(reader, "TransferInQty", Double.MinValue)
            Me._transferInAmount = DataHelper.TryGetValueFromReader(reader, "TransferInAmount", Double.MinValue)
            Me._transferOutQty = DataHelper.TryGetValueFromReader(reader, "TransferOutQty", Double.MinValue)
            Me._transferOutAmount = DataHelper.TryGetValueFromReader(reader, "TransferOutAmount", Double.MinValue)
            Me._endInventoryQty = DataHelper.TryGetValueFromReader(reader, "EndInventoryQty", Double.MinValue)
            Me._endInventoryAmount = DataHelper.TryGetValueFromReader(reader, "EndInventoryAmount", Double.MinValue)
            Me._usedQty = DataHelper.TryGetValueFromReader(reader, "UsedQty", Double.MinValue)
            Me._usedAmount = DataHelper.TryGetValueFromReader(reader, "UsedAmount", Double.MinValue)
            Me._soldQty = DataHelper.TryGetValueFromReader(reader, "SoldQty", Double.MinValue)
            Me._soldAmount = DataHelper.TryGetValueFromReader(reader, "SoldAmount", Double.MinValue)
            Me._soldQtyRalvefen = DataHelper.TryGetValueFromReader(reader, "SoldQtyRalvefen", Double.MinValue)
            Me._soldAmountRalvefen = DataHelper.TryGetValueFromReader(reader, "SoldAmountRalvefen", Double.MinValue)
            Me._soldQtyMarkout = DataHelper.TryGetValueFromReader(reader, "SoldQtyMarkout", Double.MinValue)
            Me._soldAmountMarkout = DataHelper.TryGetValueFromReader(reader, "SoldAmountMarkout", Double.MinValue)
            Me._soldQtyPartner = DataHelper.TryGetValueFromReader(reader, "SoldQtyPartner", Double.MinValue)
            Me._soldAmountPartner = DataHelper.TryGetValueFromReader(reader, "SoldAmountPartner", Double.MinValue)
            Me._soldQtySampling = DataHelper.TryGetValueFromReader(reader, "SoldQtySampling", Double.MinValue)
            Me._soldAmountSampling = DataHelper.TryGetValueFromReader(reader, "SoldAmountSampling", Double.MinValue)
            Me._varianceQty = DataHelper.TryGetValueFromReader(reader, "VarianceQty", Double.MinValue)
            Me._varianceAmount = DataHelper.TryGetValueFromReader(reader, "VarianceAmount", Double.MinValue)
            ' GroupId is a Long, so its default is Long.MinValue rather than Double.MinValue.
            Me._groupId = DataHelper.TryGetValueFromReader(reader, "GroupId", Long.MinValue)
            Me._itemGroup = DataHelper.TryGetValueFromReader(reader, "ItemGroup", DirectCast(Nothing, String))
            ' Close runs only after every field is read. If a lookup throws first, this line is
            ' skipped and the reader stays open for the caller to dispose.
            If (closeAfterRead) Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Fills every field through DataHelper's typed dictionary lookup, keyed by the same names
        ''' that Items writes.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            ' Text fields default to String.Empty here, not Nothing as in the reader constructor,
            ' so the same absent value yields different text depending on the source.
            _city = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "City", String.Empty)
            _storeOwnerShip = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreOwnerShip", String.Empty)
            _store = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Store", String.Empty)
            _itemSubGroup = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemSubGroup", String.Empty)
            _classCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ClassCode", String.Empty)
            _itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
            _description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
            _inventoryUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", String.Empty)
            ' Number defaults match the reader path: Double.MinValue for figures and Long.MinValue
            ' for GroupId.
            _beginInventoryAmount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "BeginInventoryAmount", Double.MinValue)
            _beginInventoryQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "BeginInventoryQty", Double.MinValue)
            _purchaseQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "PurchaseQty", Double.MinValue)
            _purchaseAmount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "PurchaseAmount", Double.MinValue)
            _wasteQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "WasteQty", Double.MinValue)
            _wasteAmount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "WasteAmount", Double.MinValue)
            _transferInQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TransferInQty", Double.MinValue)
            _transferInAmount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TransferInAmount", Double.MinValue)
            _transferOutQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TransferOutQty", Double.MinValue)
            _transferOutAmount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TransferOutAmount", Double.MinValue)
            _endInventoryQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "EndInventoryQty", Double.MinValue)
            _endInventoryAmount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "EndInventoryAmount", Double.MinValue)
            _usedQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "UsedQty", Double.MinValue)
            _usedAmount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "UsedAmount", Double.MinValue)
            _soldQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SoldQty", Double.MinValue)
            _soldAmount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SoldAmount", Double.MinValue)
            _soldQtyRalvefen = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SoldQtyRalvefen", Double.MinValue)
            _soldAmountRalvefen = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SoldAmountRalvefen", Double.MinValue)
            _soldQtyMarkout = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SoldQtyMarkout", Double.MinValue)
            _soldAmountMarkout = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SoldAmountMarkout", Double.MinValue)
            _soldQtyPartner = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SoldQtyPartner", Double.MinValue)
            _soldAmountPartner = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SoldAmountPartner", Double.MinValue)
            _soldQtySampling = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SoldQtySampling", Double.MinValue)
            _soldAmountSampling = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SoldAmountSampling", Double.MinValue)
            _varianceQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "VarianceQty", Double.MinValue)
            _varianceAmount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "VarianceAmount", Double.MinValue)
            _groupId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "GroupId", Long.MinValue)
            _itemGroup = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemGroup", String.Empty)
        End Sub

#End Region

        ''' <summary>
        ''' XmlIgnore keeps this dictionary out of XML serialization, where the individual
        ''' properties already carry the same data.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Built lazily on first read and kept until a setter sets _items back to Nothing.
                ' Every constructor leaves it Nothing, so each instance builds it on first use.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)

                    ' Keys follow PropertyInformation's order and spelling. A new property needs
                    ' an entry here too, or Items will lack it without any error.
                    _items.Add("City", _city)
                    _items.Add("StoreOwnerShip", _storeOwnerShip)
                    _items.Add("Store", _store)
                    _items.Add("ItemSubGroup", _itemSubGroup)
                    _items.Add("ClassCode", _classCode)
                    _items.Add("ItemCode", _itemCode)
                    _items.Add("Description", _description)
                    _items.Add("InventoryUnit", _inventoryUnit)
                    ' Numbers are boxed on Add, so the dictionary holds copies taken at build
                    ' time. A later field change reaches Items only through the setter's cache
                    ' reset.
                    _items.Add("BeginInventoryAmount", _beginInventoryAmount)
                    _items.Add("BeginInventoryQty", _beginInventoryQty)
                    _items.Add("PurchaseQty", _purchaseQty)
                    _items.Add("PurchaseAmount", _purchaseAmount)
                    _items.Add("WasteQty", _wasteQty)
                    _items.Add("WasteAmount", _wasteAmount)
                    _items.Add("TransferInQty", _transferInQty)
                    _items.Add("TransferInAmount", _transferInAmount)
                    _items.Add("TransferOutQty", _transferOutQty)
                    _items.Add("TransferOutAmount", _transferOutAmount)
                    _items.Add("EndInventoryQty", _endInventoryQty)
                    _items.Add("EndInventoryAmount", _endInventoryAmount)
                    _items.Add("UsedQty", _usedQty)
                    _items.Add("UsedAmount", _usedAmount)
                    _items.Add("SoldQty", _soldQty)
                    _items.Add("SoldAmount", _soldAmount)
                    _items.Add("SoldQtyRalvefen", _soldQtyRalvefen)
                    _items.Add("SoldAmountRalvefen", _soldAmountRalvefen)
                    _items.Add("SoldQtyMarkout", _soldQtyMarkout)
                    _items.Add("SoldAmountMarkout", _soldAmountMarkout)
                    _items.Add("SoldQtyPartner", _soldQtyPartner)
                    _items.Add("SoldAmountPartner", _soldAmountPartner)
                    _items.Add("SoldQtySampling", _soldQtySampling)
                    _items.Add("SoldAmountSampling", _soldAmountSampling)
                    _items.Add("VarianceQty", _varianceQty)
                    _items.Add("VarianceAmount", _varianceAmount)
                    _items.Add("GroupId", _groupId)
                    _items.Add("ItemGroup", _itemGroup)

                End If

                ' The cached instance itself is returned, not a copy. A caller that edits it
                ' changes what later readers see until the next property change forces a rebuild.
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Shared by all callers: the instance is created once and then returned every time, so a
        ''' caller that sets properties on Empty changes it for every later caller.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As InventoryMovement
            Get
                If _empty Is Nothing Then
                    ' Starts from the parameterless constructor and then sets each value through
                    ' its property, so the change tests run. Each assignment fires
                    ' OnPropertyChanged and resets _items on this new instance.
                    _empty = New InventoryMovement()

                    With _empty
                        ' Text goes from the constructor's Nothing to String.Empty, which is a
                        ' change under the setter rules.
                        .City = String.Empty
                        .StoreOwnerShip = String.Empty
                        .Store = String.Empty
                        .ItemSubGroup = String.Empty
                        .ClassCode = String.Empty
                        .ItemCode = String.Empty
                        .Description = String.Empty
                        .InventoryUnit = String.Empty
                        ' Figures are set to Double.MinValue, the absent marker that
                        ' VariancePercentage guards against, so Empty.VariancePercentage is 0.
                        .BeginInventoryAmount = System.Double.MinValue
                        .BeginInventoryQty = System.Double.MinValue
                        .PurchaseQty = System.Double.MinValue
                        .PurchaseAmount = System.Double.MinValue
                        .WasteQty = System.Double.MinValue
                        .WasteAmount = System.Double.MinValue
                        .TransferInQty = System.Double.MinValue
                        .TransferInAmount = System.Double.MinValue
                        .TransferOutQty = System.Double.MinValue
                        .TransferOutAmount = System.Double.MinValue
                        .EndInventoryQty = System.Double.MinValue
                        .EndInventoryAmount = System.Double.MinValue
                        .UsedQty = System.Double.MinValue
                        .UsedAmount = System.Double.MinValue
                        .SoldQty = System.Double.MinValue
                        .SoldAmount = System.Double.MinValue
                        .SoldQtyRalvefen = System.Double.MinValue
                        .SoldAmountRalvefen = System.Double.MinValue
                        .SoldQtyMarkout = System.Double.MinValue
                        .SoldAmountMarkout = System.Double.MinValue
                        .SoldQtyPartner = System.Double.MinValue
                        .SoldAmountPartner = System.Double.MinValue
                        .SoldQtySampling = System.Double.MinValue
                        .SoldAmountSampling = System.Double.MinValue
                        .VarianceQty = System.Double.MinValue
                        .VarianceAmount = System.Double.MinValue
                        ' GroupId uses Long.MinValue, matching the reader and dictionary defaults.
                        .GroupId = System.Int64.MinValue
                        .ItemGroup = String.Empty
                    End With

                End If

                Return _empty
            End Get
        End Property


#Region "Property Information Collection"

        ''' <summary>
        ''' Builds a fresh collection on each call by looking up the 36 stored properties by name
        ''' through reflection, in declaration order. VariancePercentage is left out.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim propertyInfoCollection As New PropertyInfoCollection()

            Dim objType As Type = GetType(InventoryMovement)

            ' Type.GetProperty returns Nothing for a name with no matching public property, so
            ' these strings must stay in step with the property names.
            propertyInfoCollection.Add(objType.GetProperty("City"))
            propertyInfoCollection.Add(objType.GetProperty("StoreOwnerShip"))
            propertyInfoCollection.Add(objType.GetProperty("Store"))
            propertyInfoCollection.Add(objType.GetProperty("ItemSubGroup"))
            propertyInfoCollection.Add(objType.GetProperty("ClassCode"))
            propertyInfoCollection.Add(objType.GetProperty("ItemCode"))
            propertyInfoCollection.Add(objType.GetProperty("Description"))
            propertyInfoCollection.Add(objType.GetProperty("InventoryUnit"))
            propertyInfoCollection.Add(objType.GetProperty("BeginInventoryAmount"))
            propertyInfoCollection.Add(objType.GetProperty("BeginInventoryQty"))
            propertyInfoCollection.Add(objType.GetProperty("PurchaseQty"))
            propertyInfoCollection.Add(objType.GetProperty("PurchaseAmount"))
            propertyInfoCollection.Add(objType.GetProperty("WasteQty"))
            propertyInfoCollection.Add(objType.GetProperty("WasteAmount"))
            propertyInfoCollection.Add(objType.GetProperty("TransferInQty"))
            propertyInfoCollection.Add(objType.GetProperty("TransferInAmount"))
            propertyInfoCollection.Add(objType.GetProperty("TransferOutQty"))
            propertyInfoCollection.Add(objType.GetProperty("TransferOutAmount"))
            propertyInfoCollection.Add(objType.GetProperty("EndInventoryQty"))
            propertyInfoCollection.Add(objType.GetProperty("EndInventoryAmount"))
            propertyInfoCollection.Add(objType.GetProperty("UsedQty"))
            propertyInfoCollection.Add(objType.GetProperty("UsedAmount"))
            propertyInfoCollection.Add(objType.GetProperty("SoldQty"))
            propertyInfoCollection.Add(objType.GetProperty("SoldAmount"))
            propertyInfoCollection.Add(objType.GetProperty("SoldQtyRalvefen"))
            propertyInfoCollection.Add(objType.GetProperty("SoldAmountRalvefen"))
            propertyInfoCollection.Add(objType.GetProperty("SoldQtyMarkout"))
            propertyInfoCollection.Add(objType.GetProperty("SoldAmountMarkout"))
            propertyInfoCollection.Add(objType.GetProperty("SoldQtyPartner"))
            propertyInfoCollection.Add(objType.GetProperty("SoldAmountPartner"))
            propertyInfoCollection.Add(objType.GetProperty("SoldQtySampling"))
            propertyInfoCollection.Add(objType.GetProperty("SoldAmountSampling"))
            propertyInfoCollection.Add(objType.GetProperty("VarianceQty"))
            propertyInfoCollection.Add(objType.GetProperty("VarianceAmount"))
            propertyInfoCollection.Add(objType.GetProperty("GroupId"))
            propertyInfoCollection.Add(objType.GetProperty("ItemGroup"))


            Return propertyInfoCollection
        End Function

        ''' <summary>
        ''' Returns exactly what PropertyInformation returns, a new collection on each call, so
        ''' reader columns are described by the same 36 properties.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return InventoryMovement.PropertyInformation()
        End Function
        
#End Region

#Region "Member Variables"

        ''' <summary>
        ''' Every backing field is marked DebuggerBrowsable Never, which hides it from debugger
        ''' variable windows; the values show through the public properties instead.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _city As String
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _storeOwnerShip As String
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _store As String
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _itemSubGroup As String
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _classCode As String
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _itemCode As String
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _description As String
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _inventoryUnit As String
        ''' <summary>
        ''' Number fields start at 0 on a bare instance. The reader, dictionary and Empty paths put
        ''' Double.MinValue here when they have no value.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _beginInventoryAmount As Double
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _beginInventoryQty As Double
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _purchaseQty As Double
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _purchaseAmount As Double
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _wasteQty As Double
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _wasteAmount As Double
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _transferInQty As Double
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _transferInAmount As Double
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _transferOutQty As Double
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _transferOutAmount As Double
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _endInventoryQty As Double
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _endInventoryAmount As Double
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _usedQty As Double
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _usedAmount As Double
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _soldQty As Double
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _soldAmount As Double
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _soldQtyRalvefen As Double
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _soldAmountRalvefen As Double
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _soldQtyMarkout As Double
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _soldAmountMarkout As Double
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _soldQtyPartner As Double
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _soldAmountPartner As Double
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _soldQtySampling As Double
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _soldAmountSampling As Double
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _varianceQty As Double
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _varianceAmount As Double
        ''' <summary>
        ''' The only number field that is not a Double; its absent marker is Long.MinValue.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _groupId As Long
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private _itemGroup As String

        ''' <summary>
        ''' Holds the single shared Empty instance and stays Nothing until Empty is first read.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> _
        Private Shared _empty As InventoryMovement

        ''' <summary>
        ''' Cache for Items, where Nothing means stale or not yet built. Unlike the other fields it
        ''' has no DebuggerBrowsable attribute, so it does show in the debugger.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

#End Region
    End Class
#End Region

End Namespace
