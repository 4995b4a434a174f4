' Holds one vendor-to-item record as a change-tracked entity. Each of its 44 data properties
' compares the incoming value with its backing field and, only on a real change, stores it,
' discards the cached Items dictionary and calls the base OnPropertyChanged with the property's
' name. Instances come from a positional constructor, a data reader row, or an IDictionary keyed
' by property names: the reader path fills 26 fields and the dictionary path fills all 44. Items
' lazily rebuilds a name-to-value map from the fields, the two PropertyInformation functions
' return matching reflection lists, and Empty hands out one shared sentinel instance. The
' property-name strings repeated across these members have to be kept in step by hand.
Imports System
Imports System.Collections
Imports System.Collections.Generic

Imports System.Data

Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.Linq

''' <summary>
''' Marked Serializable, so runtime serialization writes every instance field, including the cached
''' _items dictionary and _currentUser. The Items override and the OnPropertyChanged calls tie the
''' class to the EntityBase contract.
''' </summary>
<Serializable()> _
Public Class VendorItem
   Inherits EntityBase

#Region " Fields "

   Private _isActive As Boolean
   ''' <summary>
   ''' DebuggerBrowsable Never hides these backing fields from debugger variable windows, so the
   ''' public properties are what a developer sees when inspecting an instance.
   ''' </summary>
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorItemID As Int64
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorID As Int64
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorName As String
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Int64
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorPrice As Decimal
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorCode As String
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorBin As String
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorDescription As String
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseUnitID As Int16
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _localVendor As Boolean
   ''' <summary>
   ''' The reader constructor never assigns this field, so an instance built from a data reader
   ''' always keeps this False initializer.
   ''' </summary>
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateStores As Boolean = False
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemGroupID As Int64
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemGroup As String
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _minOrderQty As Double
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _maxOrderQty As Double
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _restrictedOrder As Boolean = False
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _introductionDate As Nullable(Of DateTime)
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _discontinueDate As Nullable(Of DateTime)
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _billingVendorID As Nullable(Of Int64)
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateEntityPrice As Boolean = False
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateEntityUnit As Boolean = False
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _innerUnitID As Int16
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _innerUnit4ID As Int16
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseUnitTranslation As String
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _newVendorItemComment As String
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityDiscontinueDateOverrideEnabled As Boolean
   ''' <summary>
   ''' Held as an Int16 rather than a Boolean. It is 0 here, 0 when the reader or dictionary has no
   ''' value for it, and 0 on the Empty instance, so 0 is the "not overridden" starting state
   ''' everywhere in this class.
   ''' </summary>
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityDiscontinueDateOverridden As Int16 = 0
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _setCostToLastPurchasePrice As Boolean
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _performStockCount As Boolean
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _replacedVendorItemCode As String
   ''' <summary>
   ''' From here down, the flag fields start False. Only the 44-argument constructor, the dictionary
   ''' constructor and their own setters change them. The reader constructor and
   ''' ReaderPropertyInformation leave them out entirely.
   ''' </summary>
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _insertVendorEntityItem_VendorItemCode As Boolean = False
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateVendorEntityItem_PurchaseUnit As Boolean = False
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _defaultToReportingUnit_PurchaseUnit As Boolean = False
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateFromItem_PurchaseUnit As Boolean = False
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _addUOMMapping_PurchaseUnit As Boolean = False
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateVendorEntityItem_DiscontinueDate As Boolean = False
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateVendorEntityItem_PerformStockCount As Boolean = False
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateVendorEntityItem_StockTakeInner As Boolean = False
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateVendorEntityItem_StockTakeInner4 As Boolean = False
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateVendorEntityItem_SetCostToLastPurchasePrice As Boolean = False
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateVendorEntityItem_ReplacedVendorItemCode As Boolean = False
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateEntityItem_PurchaseUnit As Boolean = False
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateEntityItem_StockTakeInner As Boolean = False

#End Region

#Region " Properties "

   ''' <summary>
   ''' Not one of the tracked data properties. Setting it does not clear _items or raise a change,
   ''' and it is absent from Items, PropertyInformation and both data-loading constructors, so it
   ''' must be assigned separately after construction.
   ''' </summary>
   Private _currentUser As BusinessUser
   ''' <summary>
   ''' Gets or sets the current user for permissions checking 
   ''' </summary>
   ''' <value>The current user to check for permissions.</value>
   Public Property CurrentUser() As BusinessUser
      Get
         Return _currentUser
      End Get
      Set(ByVal value As BusinessUser)
         _currentUser = value
      End Set
   End Property

   ''' <summary>
   ''' The getter returns the stored list itself, not a copy, so adding or removing ids through the
   ''' returned reference changes this instance's list. Like CurrentUser, it is outside change
   ''' tracking and the Items snapshot.
   ''' </summary>
   Private _entityIds As List(Of Int64)
   ''' <summary>
   ''' Gets or sets the entity ids if this entity is acted on by other entities.
   ''' </summary>
   ''' <value>The list of entityIds related to the entity.</value>
   Public Property EntityIds() As List(Of Int64)
      Get
         Return _entityIds
      End Get
      Set(ByVal value As List(Of Int64))
         _entityIds = value
      End Set
   End Property

   ''' <summary>
   ''' Computed on every read from DateTime.Now, so the result can change between two reads with no
   ''' setter being called. IntroductionDate must hold a value, because reading Value on an empty
   ''' Nullable throws InvalidOperationException. For example, an item introduced yesterday with no
   ''' discontinue date returns True. The same item discontinued tomorrow also returns True. If it
   ''' was discontinued an hour ago, the result is False. An item introduced tomorrow returns False
   ''' whatever DiscontinueDate holds.
   ''' </summary>
   Public ReadOnly Property IsActive() As Boolean
      Get
         ' Is this vendorItem active?
         If IntroductionDate.Value <= DateTime.Now Then
            'Does this vendorItem have a DiscontinueDate?
            If DiscontinueDate.HasValue Then
               'Discontinued date has passed or is today, so vendorItem is no longer active.
               Return DiscontinueDate.Value > DateTime.Now
            End If

            'No discontinue date means it is still active.
            Return True
         End If

         'Current date has not arrived at IntroductionDate, so vendorItem is inactive
         Return False

      End Get

   End Property

   ''' <summary>
   ''' All value-typed setters follow this pattern. Boxing an Int64 with CObj never yields Nothing,
   ''' so the first and third clauses are always False and the test reduces to Not
   ''' _vendorItemID.Equals(value). For example, setting 5 when 5 is stored does nothing, while
   ''' setting 6 stores it and notifies.
   ''' </summary>
   Public Overridable Property VendorItemID() As Int64
      Get
         Return _vendorItemID
      End Get
      Set(ByVal value As Int64)
         If (CObj(_vendorItemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _vendorItemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vendorItemID) IsNot Nothing) Then
            _vendorItemID = value
            ' Clearing the cache makes the next read of Items rebuild it from the fields. Without
            ' this step, Items would keep returning the value captured before the change.
            _items = Nothing
            ' The notification comes after both the field write and the cache reset, so a handler
            ' that reads this property or Items inside the callback already sees the new value.
            OnPropertyChanged("VendorItemID")
         End If
      End Set
   End Property

   ''' <summary>
   ''' The reader and dictionary constructors fall back to Int64.MinValue when VendorID is absent,
   ''' and Empty uses the same value. Code that checks for an unset vendor must therefore compare
   ''' with Int64.MinValue, not 0.
   ''' </summary>
   Public Overridable Property VendorID() As Int64
      Get
         Return _vendorID
      End Get
      Set(ByVal value As Int64)
         If (CObj(_vendorID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _vendorID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vendorID) IsNot Nothing) Then
            _vendorID = value
            _items = Nothing
            OnPropertyChanged("VendorID")
         End If
      End Set
   End Property

   ''' <summary>
   ''' The fallback for a missing name differs by source: the reader constructor leaves Nothing,
   ''' while the dictionary constructor and Empty use String.Empty. Callers that test for "no name"
   ''' need to handle both.
   ''' </summary>
   Public Overridable Property VendorName() As String
      Get
         Return _vendorName
      End Get
      Set(ByVal value As String)
         ' The OrElse order keeps Equals from being called on a Nothing field. If _vendorName is
         ' Nothing and value is "A", the first clause is already True, so evaluation stops before
         ' _vendorName.Equals. If both are Nothing, no clause is True and nothing happens.
         If (_vendorName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _vendorName.Equals(value)) OrElse (value Is Nothing AndAlso _vendorName IsNot Nothing) Then
            _vendorName = value
            _items = Nothing
            OnPropertyChanged("VendorName")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Uses the same Int64 sentinel rules as VendorID. A fresh instance from the parameterless
   ''' constructor starts at 0, not Int64.MinValue, so 0 and MinValue can both mean "not set"
   ''' depending on how the object was built.
   ''' </summary>
   Public Overridable Property ItemID() As Int64
      Get
         Return _itemID
      End Get
      Set(ByVal value As Int64)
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
         ' String.Equals here is an ordinal, case-sensitive comparison. Changing "ab12" to "AB12"
         ' counts as a change, clears _items and notifies, even though the two codes differ only
         ' in case.
         If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
            _itemCode = value
            _items = Nothing
            OnPropertyChanged("ItemCode")
         End If
      End Set
   End Property

   Public Overridable Property VendorPrice() As Decimal
      Get
         Return _vendorPrice
      End Get
      Set(ByVal value As Decimal)
         ' Decimal.Equals compares numeric value, not scale. If 1.0 is stored and 1.00 is
         ' assigned, Equals returns True, so the field keeps 1.0 and no notification is raised.
         ' Missing prices fall back to Decimal.MinValue in the reader, dictionary and Empty paths.
         If (CObj(_vendorPrice) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _vendorPrice.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vendorPrice) IsNot Nothing) Then
            _vendorPrice = value
            _items = Nothing
            OnPropertyChanged("VendorPrice")
         End If
      End Set
   End Property

   Public Overridable Property VendorCode() As String
      Get
         Return _vendorCode
      End Get
      Set(ByVal value As String)
         ' A string property that is compared ordinally, like ItemCode. The reader fallback for it
         ' is Nothing, and the dictionary and Empty fallback is String.Empty.
         If (_vendorCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _vendorCode.Equals(value)) OrElse (value Is Nothing AndAlso _vendorCode IsNot Nothing) Then
            _vendorCode = value
            _items = Nothing
            OnPropertyChanged("VendorCode")
         End If
      End Set
   End Property

   Public Overridable Property VendorBin() As String
      Get
         Return _vendorBin
      End Get
      Set(ByVal value As String)
         ' Setting Nothing over a non-null value is caught by the third clause. For example, "A1"
         ' becoming Nothing stores Nothing and notifies. The second clause is skipped because
         ' value is Nothing.
         If (_vendorBin Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _vendorBin.Equals(value)) OrElse (value Is Nothing AndAlso _vendorBin IsNot Nothing) Then
            _vendorBin = value
            _items = Nothing
            OnPropertyChanged("VendorBin")
         End If
      End Set
   End Property

   Public Overridable Property VendorDescription() As String
      Get
         Return _vendorDescription
      End Get
      Set(ByVal value As String)
         ' Any replacement text, including an empty string over Nothing, counts as a change
         ' because of the first clause. For example, Nothing becoming "" stores "" and notifies.
         If (_vendorDescription Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _vendorDescription.Equals(value)) OrElse (value Is Nothing AndAlso _vendorDescription IsNot Nothing) Then
            _vendorDescription = value
            _items = Nothing
            OnPropertyChanged("VendorDescription")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Int16 unit identifier. A missing column or key falls back to Int16.MinValue, which is also
   ''' Empty's value, while a parameterless-constructed instance starts at 0.
   ''' </summary>
   Public Overridable Property PurchaseUnitID() As Int16
      Get
         Return _purchaseUnitID
      End Get
      Set(ByVal value As Int16)
         If (CObj(_purchaseUnitID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _purchaseUnitID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_purchaseUnitID) IsNot Nothing) Then
            _purchaseUnitID = value
            _items = Nothing
            OnPropertyChanged("PurchaseUnitID")
         End If
      End Set
   End Property

   ''' <summary>
   ''' A Boolean whose missing value is False in every source. Because of that, a False read from
   ''' storage cannot be told apart from an absent column.
   ''' </summary>
   Public Overridable Property LocalVendor() As Boolean
      Get
         Return _localVendor
      End Get
      Set(ByVal value As Boolean)
         If (CObj(_localVendor) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _localVendor.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_localVendor) IsNot Nothing) Then
            _localVendor = value
            _items = Nothing
            OnPropertyChanged("LocalVendor")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Not read by the reader constructor and not in ReaderPropertyInformation. It is supplied only
   ''' through the positional constructors, the dictionary key "UpdateStores", or this setter.
   ''' </summary>
   Public Overridable Property UpdateStores() As Boolean
      Get
         Return _updateStores
      End Get
      Set(ByVal value As Boolean)
         If (CObj(_updateStores) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _updateStores.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateStores) IsNot Nothing) Then
            _updateStores = value
            _items = Nothing
            OnPropertyChanged("UpdateStores")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Uses the same Int64.MinValue fallback as the other identifiers when it is loaded from a
   ''' reader or a dictionary.
   ''' </summary>
   Public Overridable Property ItemGroupID() As Int64
      Get
         Return _itemGroupID
      End Get
      Set(ByVal value As Int64)
         If (CObj(_itemGroupID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _itemGroupID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_itemGroupID) IsNot Nothing) Then
            _itemGroupID = value
            _items = Nothing
            OnPropertyChanged("ItemGroupID")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Follows the same split as VendorName: the reader fallback is Nothing, and the dictionary and
   ''' Empty fallback is String.Empty.
   ''' </summary>
   Public Overridable Property ItemGroup() As String
      Get
         Return _itemGroup
      End Get
      Set(ByVal value As String)
         If (_itemGroup Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemGroup.Equals(value)) OrElse (value Is Nothing AndAlso _itemGroup IsNot Nothing) Then
            _itemGroup = value
            _items = Nothing
            OnPropertyChanged("ItemGroup")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Missing values fall back to Double.MinValue, a very large negative number. Code that treats a
   ''' missing quantity specially must test for that sentinel rather than for zero or a negative
   ''' range.
   ''' </summary>
   Public Overridable Property MinOrderQty() As Double
      Get
         Return _minOrderQty
      End Get
      Set(ByVal value As Double)
         If (CObj(_minOrderQty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _minOrderQty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_minOrderQty) IsNot Nothing) Then
            _minOrderQty = value
            _items = Nothing
            OnPropertyChanged("MinOrderQty")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Uses the same Double.MinValue sentinel as MinOrderQty in the reader, dictionary and Empty
   ''' paths.
   ''' </summary>
   Public Overridable Property MaxOrderQty() As Double
      Get
         Return _maxOrderQty
      End Get
      Set(ByVal value As Double)
         If (CObj(_maxOrderQty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _maxOrderQty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_maxOrderQty) IsNot Nothing) Then
            _maxOrderQty = value
            _items = Nothing
            OnPropertyChanged("MaxOrderQty")
         End If
      End Set
   End Property

   ''' <summary>
   ''' A Boolean that defaults to False by its field initializer and by every loading path's
   ''' fallback.
   ''' </summary>
   Public Overridable Property RestrictedOrder() As Boolean
      Get
         Return _restrictedOrder
      End Get
      Set(ByVal value As Boolean)
         If (CObj(_restrictedOrder) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _restrictedOrder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_restrictedOrder) IsNot Nothing) Then
            _restrictedOrder = value
            _items = Nothing
            OnPropertyChanged("RestrictedOrder")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Nullable setters use their own test. Boxing an empty Nullable gives Nothing, and
   ''' DateTime.Equals(Nothing) is False, so clearing a set date counts as a change. Setting the
   ''' same date returns True from Equals, so nothing happens. Both sides empty also does nothing.
   ''' DateTime.Equals compares ticks only, so the same instant with a different Kind is not treated
   ''' as a change.
   ''' </summary>
   Public Overridable Property IntroductionDate() As Nullable(Of DateTime)
      Get
         Return _introductionDate
      End Get
      Set(ByVal value As Nullable(Of DateTime))
         If (Not _introductionDate.HasValue AndAlso value.HasValue) OrElse (_introductionDate.HasValue AndAlso Not _introductionDate.Value.Equals(CObj(value))) Then
            _introductionDate = value
            _items = Nothing
            OnPropertyChanged("IntroductionDate")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Read by IsActive, where a value that is not later than DateTime.Now makes the item inactive.
   ''' Nothing means the item has no end date.
   ''' </summary>
   Public Overridable Property DiscontinueDate() As Nullable(Of DateTime)
      Get
         Return _discontinueDate
      End Get
      Set(ByVal value As Nullable(Of DateTime))
         If (Not _discontinueDate.HasValue AndAlso value.HasValue) OrElse (_discontinueDate.HasValue AndAlso Not _discontinueDate.Value.Equals(CObj(value))) Then
            _discontinueDate = value
            _items = Nothing
            OnPropertyChanged("DiscontinueDate")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Uses the same nullable comparison as the date properties. For example, stored 42 with Nothing
   ''' assigned gives Equals(Nothing) False, so the value is cleared and a change is raised. Stored
   ''' Nothing with Nothing assigned does nothing. All loading paths fall back to Nothing.
   ''' </summary>
   Public Overridable Property BillingVendorID() As Nullable(Of Int64)
      Get
         Return _billingVendorID
      End Get
      Set(ByVal value As Nullable(Of Int64))
         If (Not _billingVendorID.HasValue AndAlso value.HasValue) OrElse (_billingVendorID.HasValue AndAlso Not _billingVendorID.Value.Equals(CObj(value))) Then
            _billingVendorID = value
            _items = Nothing
            OnPropertyChanged("BillingVendorID")
         End If
      End Set
   End Property

   ''' <summary>
   ''' A write-side flag with no reader column. It is supplied only by the positional constructors,
   ''' the dictionary key "UpdateEntityPrice", or this setter.
   ''' </summary>
   Public Overridable Property UpdateEntityPrice() As Boolean
      Get
         Return _updateEntityPrice
      End Get
      Set(ByVal value As Boolean)
         If (CObj(_updateEntityPrice) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _updateEntityPrice.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateEntityPrice) IsNot Nothing) Then
            _updateEntityPrice = value
            _items = Nothing
            OnPropertyChanged("UpdateEntityPrice")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Shares the rules of UpdateEntityPrice: it is absent from the reader path and its fallback is
   ''' False everywhere.
   ''' </summary>
   Public Overridable Property UpdateEntityUnit() As Boolean
      Get
         Return _updateEntityUnit
      End Get
      Set(ByVal value As Boolean)
         If (CObj(_updateEntityUnit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _updateEntityUnit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateEntityUnit) IsNot Nothing) Then
            _updateEntityUnit = value
            _items = Nothing
            OnPropertyChanged("UpdateEntityUnit")
         End If
      End Set
   End Property

   ''' <summary>
   ''' An Int16 unit identifier that falls back to Int16.MinValue when missing from the reader or
   ''' dictionary.
   ''' </summary>
   Public Overridable Property InnerUnitID() As Int16
      Get
         Return _innerUnitID
      End Get
      Set(ByVal value As Int16)
         If (CObj(_innerUnitID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _innerUnitID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_innerUnitID) IsNot Nothing) Then
            _innerUnitID = value
            _items = Nothing
            OnPropertyChanged("InnerUnitID")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Read from the "InnerUnit4ID" column or key, with the same Int16.MinValue fallback as
   ''' InnerUnitID.
   ''' </summary>
   Public Overridable Property InnerUnit4ID() As Int16
      Get
         Return _innerUnit4ID
      End Get
      Set(ByVal value As Int16)
         If (CObj(_innerUnit4ID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _innerUnit4ID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_innerUnit4ID) IsNot Nothing) Then
            _innerUnit4ID = value
            _items = Nothing
            OnPropertyChanged("InnerUnit4ID")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Its reader fallback is Nothing, while the dictionary and Empty use String.Empty.
   ''' </summary>
   Public Overridable Property PurchaseUnitTranslation() As String
      Get
         Return _purchaseUnitTranslation
      End Get
      Set(ByVal value As String)
         If (_purchaseUnitTranslation Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _purchaseUnitTranslation.Equals(value)) OrElse (value Is Nothing AndAlso _purchaseUnitTranslation IsNot Nothing) Then
            _purchaseUnitTranslation = value
            _items = Nothing
            OnPropertyChanged("PurchaseUnitTranslation")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Read from storage by both the reader and dictionary paths, with the usual Nothing and
   ''' String.Empty fallbacks.
   ''' </summary>
   Public Overridable Property NewVendorItemComment() As String
      Get
         Return _newVendorItemComment
      End Get
      Set(ByVal value As String)
         If (_newVendorItemComment Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _newVendorItemComment.Equals(value)) OrElse (value Is Nothing AndAlso _newVendorItemComment IsNot Nothing) Then
            _newVendorItemComment = value
            _items = Nothing
            OnPropertyChanged("NewVendorItemComment")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Paired with EntityDiscontinueDateOverridden. Both are loaded together by the reader and
   ''' dictionary constructors and default to False and 0 respectively.
   ''' </summary>
   Public Overridable Property EntityDiscontinueDateOverrideEnabled() As Boolean
      Get
         Return _entityDiscontinueDateOverrideEnabled
      End Get
      Set(ByVal value As Boolean)
         If (CObj(_entityDiscontinueDateOverrideEnabled) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityDiscontinueDateOverrideEnabled.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityDiscontinueDateOverrideEnabled) IsNot Nothing) Then
            _entityDiscontinueDateOverrideEnabled = value
            _items = Nothing
            OnPropertyChanged("EntityDiscontinueDateOverrideEnabled")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Stored as Int16, so the setter compares Int16 values. Assigning 1 over 0 notifies, and
   ''' assigning 0 over 0 does nothing.
   ''' </summary>
   Public Overridable Property EntityDiscontinueDateOverridden() As Int16
      Get
         Return _entityDiscontinueDateOverridden
      End Get
      Set(ByVal value As Int16)
         If (CObj(_entityDiscontinueDateOverridden) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityDiscontinueDateOverridden.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityDiscontinueDateOverridden) IsNot Nothing) Then
            _entityDiscontinueDateOverridden = value
            _items = Nothing
            OnPropertyChanged("EntityDiscontinueDateOverridden")
         End If
      End Set
   End Property

   ''' <summary>
   ''' This is the last field the reader constructor loads. Every property after it is filled only
   ''' by the dictionary or positional paths.
   ''' </summary>
   Public Overridable Property SetCostToLastPurchasePrice() As Boolean
      Get
         Return _setCostToLastPurchasePrice
      End Get
      Set(ByVal value As Boolean)
         If (CObj(_setCostToLastPurchasePrice) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _setCostToLastPurchasePrice.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_setCostToLastPurchasePrice) IsNot Nothing) Then
            _setCostToLastPurchasePrice = value
            _items = Nothing
            OnPropertyChanged("SetCostToLastPurchasePrice")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Not in the reader path. Its values come from the dictionary key "PerformStockCount", the
   ''' positional constructors, or this setter.
   ''' </summary>
   Public Overridable Property PerformStockCount() As Boolean
      Get
         Return _performStockCount
      End Get
      Set(ByVal value As Boolean)
         If (CObj(_performStockCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _performStockCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_performStockCount) IsNot Nothing) Then
            _performStockCount = value
            _items = Nothing
            OnPropertyChanged("PerformStockCount")
         End If
      End Set
   End Property

   ''' <summary>
   ''' A string that is absent from the reader path. The dictionary constructor and Empty give
   ''' String.Empty when it is not supplied.
   ''' </summary>
   Public Overridable Property ReplacedVendorItemCode() As String
      Get
         Return _replacedVendorItemCode
      End Get
      Set(ByVal value As String)
         If (_replacedVendorItemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _replacedVendorItemCode.Equals(value)) OrElse (value Is Nothing AndAlso _replacedVendorItemCode IsNot Nothing) Then
            _replacedVendorItemCode = value
            _items = Nothing
            OnPropertyChanged("ReplacedVendorItemCode")
         End If
      End Set
   End Property

   ''' <summary>
   ''' The remaining 13 Boolean flags are never read from a data reader and are skipped by the
   ''' 31-argument constructor. They hold True only if passed to the 44-argument constructor, found
   ''' in a dictionary, or set here.
   ''' </summary>
   Public Overridable Property InsertVendorEntityItem_VendorItemCode() As Boolean
      Get
         Return _insertVendorEntityItem_VendorItemCode
      End Get
      Set(ByVal value As Boolean)
         If (CObj(_insertVendorEntityItem_VendorItemCode) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _insertVendorEntityItem_VendorItemCode.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_insertVendorEntityItem_VendorItemCode) IsNot Nothing) Then
            _insertVendorEntityItem_VendorItemCode = value
            _items = Nothing
            OnPropertyChanged("InsertVendorEntityItem_VendorItemCode")
         End If
      End Set
   End Property

   ''' <summary>
   ''' A flag that follows the same change test as every other Boolean. Only a real flip from False
   ''' to True, or back, clears the cache and notifies.
   ''' </summary>
   Public Overridable Property UpdateVendorEntityItem_PurchaseUnit() As Boolean
      Get
         Return _updateVendorEntityItem_PurchaseUnit
      End Get
      Set(ByVal value As Boolean)
         If (CObj(_updateVendorEntityItem_PurchaseUnit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _updateVendorEntityItem_PurchaseUnit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateVendorEntityItem_PurchaseUnit) IsNot Nothing) Then
            _updateVendorEntityItem_PurchaseUnit = value
            _items = Nothing
            OnPropertyChanged("UpdateVendorEntityItem_PurchaseUnit")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Like the other flags, it is included in Items and PropertyInformation but left out of
   ''' ReaderPropertyInformation.
   ''' </summary>
   Public Overridable Property DefaultToReportingUnit_PurchaseUnit() As Boolean
      Get
         Return _defaultToReportingUnit_PurchaseUnit
      End Get
      Set(ByVal value As Boolean)
         If (CObj(_defaultToReportingUnit_PurchaseUnit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _defaultToReportingUnit_PurchaseUnit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_defaultToReportingUnit_PurchaseUnit) IsNot Nothing) Then
            _defaultToReportingUnit_PurchaseUnit = value
            _items = Nothing
            OnPropertyChanged("DefaultToReportingUnit_PurchaseUnit")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Its key in both Items and the dictionary constructor is exactly
   ''' "UpdateFromItem_PurchaseUnit". Renaming the property means updating those strings too.
   ''' </summary>
   Public Overridable Property UpdateFromItem_PurchaseUnit() As Boolean
      Get
         Return _updateFromItem_PurchaseUnit
      End Get
      Set(ByVal value As Boolean)
         If (CObj(_updateFromItem_PurchaseUnit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _updateFromItem_PurchaseUnit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateFromItem_PurchaseUnit) IsNot Nothing) Then
            _updateFromItem_PurchaseUnit = value
            _items = Nothing
            OnPropertyChanged("UpdateFromItem_PurchaseUnit")
         End If
      End Set
   End Property

   ''' <summary>
   ''' A flag that defaults to False in every construction path that touches it.
   ''' </summary>
   Public Overridable Property AddUOMMapping_PurchaseUnit() As Boolean
      Get
         Return _addUOMMapping_PurchaseUnit
      End Get
      Set(ByVal value As Boolean)
         If (CObj(_addUOMMapping_PurchaseUnit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _addUOMMapping_PurchaseUnit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_addUOMMapping_PurchaseUnit) IsNot Nothing) Then
            _addUOMMapping_PurchaseUnit = value
            _items = Nothing
            OnPropertyChanged("AddUOMMapping_PurchaseUnit")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Set through this setter, a change raises "UpdateVendorEntityItem_DiscontinueDate" as the
   ''' changed property name.
   ''' </summary>
   Public Overridable Property UpdateVendorEntityItem_DiscontinueDate() As Boolean
      Get
         Return _updateVendorEntityItem_DiscontinueDate
      End Get
      Set(ByVal value As Boolean)
         If (CObj(_updateVendorEntityItem_DiscontinueDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _updateVendorEntityItem_DiscontinueDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateVendorEntityItem_DiscontinueDate) IsNot Nothing) Then
            _updateVendorEntityItem_DiscontinueDate = value
            _items = Nothing
            OnPropertyChanged("UpdateVendorEntityItem_DiscontinueDate")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Pairs by name with PerformStockCount but is stored independently. Setting one does not change
   ''' the other.
   ''' </summary>
   Public Overridable Property UpdateVendorEntityItem_PerformStockCount() As Boolean
      Get
         Return _updateVendorEntityItem_PerformStockCount
      End Get
      Set(ByVal value As Boolean)
         If (CObj(_updateVendorEntityItem_PerformStockCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _updateVendorEntityItem_PerformStockCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateVendorEntityItem_PerformStockCount) IsNot Nothing) Then
            _updateVendorEntityItem_PerformStockCount = value
            _items = Nothing
            OnPropertyChanged("UpdateVendorEntityItem_PerformStockCount")
         End If
      End Set
   End Property

   ''' <summary>
   ''' An independent flag next to UpdateVendorEntityItem_StockTakeInner4. Each has its own field
   ''' and notification.
   ''' </summary>
   Public Overridable Property UpdateVendorEntityItem_StockTakeInner() As Boolean
      Get
         Return _updateVendorEntityItem_StockTakeInner
      End Get
      Set(ByVal value As Boolean)
         If (CObj(_updateVendorEntityItem_StockTakeInner) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _updateVendorEntityItem_StockTakeInner.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateVendorEntityItem_StockTakeInner) IsNot Nothing) Then
            _updateVendorEntityItem_StockTakeInner = value
            _items = Nothing
            OnPropertyChanged("UpdateVendorEntityItem_StockTakeInner")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Loaded only from the dictionary key "UpdateVendorEntityItem_StockTakeInner4" or the
   ''' 44-argument constructor.
   ''' </summary>
   Public Overridable Property UpdateVendorEntityItem_StockTakeInner4() As Boolean
      Get
         Return _updateVendorEntityItem_StockTakeInner4
      End Get
      Set(ByVal value As Boolean)
         If (CObj(_updateVendorEntityItem_StockTakeInner4) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _updateVendorEntityItem_StockTakeInner4.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateVendorEntityItem_StockTakeInner4) IsNot Nothing) Then
            _updateVendorEntityItem_StockTakeInner4 = value
            _items = Nothing
            OnPropertyChanged("UpdateVendorEntityItem_StockTakeInner4")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Stored separately from SetCostToLastPurchasePrice, so a reader-built instance can have that
   ''' value True while this flag stays False.
   ''' </summary>
   Public Overridable Property UpdateVendorEntityItem_SetCostToLastPurchasePrice() As Boolean
      Get
         Return _updateVendorEntityItem_SetCostToLastPurchasePrice
      End Get
      Set(ByVal value As Boolean)
         If (CObj(_updateVendorEntityItem_SetCostToLastPurchasePrice) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _updateVendorEntityItem_SetCostToLastPurchasePrice.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateVendorEntityItem_SetCostToLastPurchasePrice) IsNot Nothing) Then
            _updateVendorEntityItem_SetCostToLastPurchasePrice = value
            _items = Nothing
            OnPropertyChanged("UpdateVendorEntityItem_SetCostToLastPurchasePrice")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Stored independently of the ReplacedVendorItemCode string. Setting the code does not touch
   ''' this flag.
   ''' </summary>
   Public Overridable Property UpdateVendorEntityItem_ReplacedVendorItemCode() As Boolean
      Get
         Return _updateVendorEntityItem_ReplacedVendorItemCode
      End Get
      Set(ByVal value As Boolean)
         If (CObj(_updateVendorEntityItem_ReplacedVendorItemCode) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _updateVendorEntityItem_ReplacedVendorItemCode.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateVendorEntityItem_ReplacedVendorItemCode) IsNot Nothing) Then
            _updateVendorEntityItem_ReplacedVendorItemCode = value
            _items = Nothing
            OnPropertyChanged("UpdateVendorEntityItem_ReplacedVendorItemCode")
         End If
      End Set
   End Property

   ''' <summary>
   ''' The flags from here on are prefixed UpdateEntityItem rather than UpdateVendorEntityItem, and
   ''' each is a separate field with its own key.
   ''' </summary>
   Public Overridable Property UpdateEntityItem_PurchaseUnit() As Boolean
      Get
         Return _updateEntityItem_PurchaseUnit
      End Get
      Set(ByVal value As Boolean)
         If (CObj(_updateEntityItem_PurchaseUnit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _updateEntityItem_PurchaseUnit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateEntityItem_PurchaseUnit) IsNot Nothing) Then
            _updateEntityItem_PurchaseUnit = value
            _items = Nothing
            OnPropertyChanged("UpdateEntityItem_PurchaseUnit")
         End If
      End Set
   End Property

   ''' <summary>
   ''' This is the last tracked property. It is also the last entry in Items and in
   ''' PropertyInformation, so new properties are appended after it in each list.
   ''' </summary>
   Public Overridable Property UpdateEntityItem_StockTakeInner() As Boolean
      Get
         Return _updateEntityItem_StockTakeInner
      End Get
      Set(ByVal value As Boolean)
         If (CObj(_updateEntityItem_StockTakeInner) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _updateEntityItem_StockTakeInner.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateEntityItem_StockTakeInner) IsNot Nothing) Then
            _updateEntityItem_StockTakeInner = value
            _items = Nothing
            OnPropertyChanged("UpdateEntityItem_StockTakeInner")
         End If
      End Set
   End Property

   ''' <summary>
   ''' A lazily built snapshot for Items. It is Nothing until first read, and every tracked setter
   ''' resets it to Nothing so the next read rebuilds it.
   ''' </summary>
   Private _items As Dictionary(Of String, Object)

#End Region

#Region " Constructors "

   ''' <summary>
   ''' Empty constructor
   ''' </summary>
   Public Sub New()

   End Sub


   ''' <summary>
   ''' Used to initialize a new instance with values set.
   ''' </summary>
   ''' <remarks>Used for testing purposes this constructor when used in a concrete instatiation
   ''' should contain the same number of parameters as overridden properties in the class.</remarks>

   Public Sub New(ByVal vendorItemID As Int64, _
   ByVal vendorID As Int64, _
   ByVal vendorName As String, _
   ByVal itemID As Int64, _
   ByVal itemCode As String, _
   ByVal vendorPrice As Decimal, _
   ByVal vendorCode As String, _
   ByVal vendorBin As String, _
   ByVal vendorDescription As String, _
   ByVal purchaseUnitID As Int16, _
   ByVal localVendor As Boolean, _
   ByVal updateStores As Boolean, _
   ByVal itemGroupID As Int64, _
   ByVal itemGroup As String, _
   ByVal minOrderQty As Double, _
   ByVal maxOrderQty As Double, _
   ByVal restrictedOrder As Boolean, _
   ByVal introductionDate As Nullable(Of DateTime), _
   ByVal discontinueDate As Nullable(Of DateTime), _
   ByVal billingVendorID As Nullable(Of Int64), _
   ByVal updateEntityPrice As Boolean, _
   ByVal updateEntityUnit As Boolean, _
   ByVal innerUnitID As Int16, _
   ByVal innerUnit4ID As Int16, _
   ByVal purchaseUnitTranslation As String, _
   ByVal newVendorItemComment As String, _
   ByVal entityDiscontinueDateOverrideEnabled As Boolean, _
   ByVal entityDiscontinueDateOverridden As Int16, _
   ByVal setCostToLastPurchasePrice As Boolean, _
   ByVal performStockCount As Boolean, _
   ByVal replacedVendorItemCode As String)

      ' Set values.
      Me.VendorItemID = vendorItemID
      ' Goes through the property setters, so each assignment runs the change test, clears _items
      ' and calls OnPropertyChanged. On a fresh instance, arguments equal to the defaults (0,
      ' False, Nothing) produce no notification. Only 31 values are taken, so the 13 update flags
      ' stay False.
      Me.VendorID = vendorID
      Me.VendorName = vendorName
      Me.ItemID = itemID
      Me.ItemCode = itemCode
      Me.VendorPrice = vendorPrice
      Me.VendorCode = vendorCode
      Me.VendorBin = vendorBin
      Me.VendorDescription = vendorDescription
      Me.PurchaseUnitID = purchaseUnitID
      Me.LocalVendor = localVendor
      Me.UpdateStores = updateStores
      Me.ItemGroupID = itemGroupID
      Me.ItemGroup = itemGroup
      Me.MinOrderQty = minOrderQty
      Me.MaxOrderQty = maxOrderQty
      Me.RestrictedOrder = restrictedOrder
      Me.IntroductionDate = introductionDate
      Me.DiscontinueDate = discontinueDate
      Me.BillingVendorID = billingVendorID
      Me.UpdateEntityPrice = updateEntityPrice
      Me.UpdateEntityUnit = updateEntityUnit
      Me.InnerUnitID = innerUnitID
      Me.InnerUnit4ID = innerUnit4ID
      Me.PurchaseUnitTranslation = purchaseUnitTranslation
      Me.NewVendorItemComment = newVendorItemComment
      Me.EntityDiscontinueDateOverrideEnabled = entityDiscontinueDateOverrideEnabled
      Me.EntityDiscontinueDateOverridden = entityDiscontinueDateOverridden
      Me.SetCostToLastPurchasePrice = setCostToLastPurchasePrice
      Me.PerformStockCount = performStockCount
      Me.ReplacedVendorItemCode = replacedVendorItemCode

   End Sub
   ''' <summary>
   ''' Writes the backing fields directly instead of using the setters, so none of its 44
   ''' assignments raises a change notification. This does not leave a stale cache, because _items
   ''' is still Nothing on a new instance.
   ''' </summary>
   Public Sub New(ByVal vendorItemID As Int64, _
   ByVal vendorID As Int64, _
   ByVal vendorName As String, _
   ByVal itemID As Int64, _
   ByVal itemCode As String, _
   ByVal vendorPrice As Decimal, _
   ByVal vendorCode As String, _
   ByVal vendorBin As String, _
   ByVal vendorDescription As String, _
   ByVal purchaseUnitID As Int16, _
   ByVal localVendor As Boolean, _
   ByVal updateStores As Boolean, _
   ByVal itemGroupID As Int64, _
   ByVal itemGroup As String, _
   ByVal minOrderQty As Double, _
   ByVal maxOrderQty As Double, _
   ByVal restrictedOrder As Boolean, _
   ByVal introductionDate As Nullable(Of DateTime), _
   ByVal discontinueDate As Nullable(Of DateTime), _
   ByVal billingVendorID As Nullable(Of Int64), _
   ByVal updateEntityPrice As Boolean, _
   ByVal updateEntityUnit As Boolean, _
   ByVal innerUnitID As Int16, _
   ByVal innerUnit4ID As Int16, _
   ByVal purchaseUnitTranslation As String, _
   ByVal newVendorItemComment As String, _
   ByVal entityDiscontinueDateOverrideEnabled As Boolean, _
   ByVal entityDiscontinueDateOverridden As Int16, _
   ByVal setCostToLastPurchasePrice As Boolean, _
   ByVal performStockCount As Boolean, _
   ByVal replacedVendorItemCode As String, _
   ByVal insertVendorEntityItem_VendorItemCode As Boolean, _
   ByVal updateVendorEntityItem_PurchaseUnit As Boolean, _
   ByVal defaultToReportingUnit_PurchaseUnit As Boolean, _
   ByVal updateFromItem_PurchaseUnit As Boolean, _
   ByVal addUOMMapping_PurchaseUnit As Boolean, _
   ByVal updateVendorEntityItem_DiscontinueDate As Boolean, _
   ByVal updateVendorEntityItem_PerformStockCount As Boolean, _
   ByVal updateVendorEntityItem_StockTakeInner As Boolean, _
   ByVal updateVendorEntityItem_StockTakeInner4 As Boolean, _
   ByVal updateVendorEntityItem_SetCostToLastPurchasePrice As Boolean, _
   ByVal updateVendorEntityItem_ReplacedVendorItemCode As Boolean, _
   ByVal updateEntityItem_PurchaseUnit As Boolean, _
   ByVal updateEntityItem_StockTakeInner As Boolean)

      ' Set values.

      Me._vendorItemID = vendorItemID
      Me._vendorID = vendorID
      Me._vendorName = vendorName
      Me._itemID = itemID
      Me._itemCode = itemCode
      Me._vendorPrice = vendorPrice
      Me._vendorCode = vendorCode
      Me._vendorBin = vendorBin
      Me._vendorDescription = vendorDescription
      Me._purchaseUnitID = purchaseUnitID
      Me._localVendor = localVendor
      Me._updateStores = updateStores
      Me._itemGroupID = itemGroupID
      Me._itemGroup = itemGroup
      Me._minOrderQty = minOrderQty
      Me._maxOrderQty = maxOrderQty
      Me._restrictedOrder = restrictedOrder
      Me._introductionDate = introductionDate
      Me._discontinueDate = discontinueDate
      Me._billingVendorID = billingVendorID
      Me._updateEntityPrice = updateEntityPrice
      Me._updateEntityUnit = updateEntityUnit
      Me._innerUnitID = innerUnitID
      Me._innerUnit4ID = innerUnit4ID
      Me._purchaseUnitTranslation = purchaseUnitTranslation
      Me._newVendorItemComment = newVendorItemComment
      Me._entityDiscontinueDateOverrideEnabled = entityDiscontinueDateOverrideEnabled
      Me._entityDiscontinueDateOverridden = entityDiscontinueDateOverridden
      Me._setCostToLastPurchasePrice = setCostToLastPurchasePrice
      Me._performStockCount = performStockCount
      Me._replacedVendorItemCode = replacedVendorItemCode
      Me._insertVendorEntityItem_VendorItemCode = insertVendorEntityItem_VendorItemCode
      Me._updateVendorEntityItem_PurchaseUnit = updateVendorEntityItem_PurchaseUnit
      Me._defaultToReportingUnit_PurchaseUnit = defaultToReportingUnit_PurchaseUnit
      Me._updateFromItem_PurchaseUnit = updateFromItem_PurchaseUnit
      Me._addUOMMapping_PurchaseUnit = addUOMMapping_PurchaseUnit
      Me._updateVendorEntityItem_DiscontinueDate = updateVendorEntityItem_DiscontinueDate
      Me._updateVendorEntityItem_PerformStockCount = updateVendorEntityItem_PerformStockCount
      Me._updateVendorEntityItem_StockTakeInner = updateVendorEntityItem_StockTakeInner
      Me._updateVendorEntityItem_StockTakeInner4 = updateVendorEntityItem_StockTakeInner4
      Me._updateVendorEntityItem_SetCostToLastPurchasePrice = updateVendorEntityItem_SetCostToLastPurchasePrice
      Me._updateVendorEntityItem_ReplacedVendorItemCode = updateVendorEntityItem_ReplacedVendorItemCode
      Me._updateEntityItem_PurchaseUnit = updateEntityItem_PurchaseUnit
      Me._updateEntityItem_StockTakeInner = updateEntityItem_StockTakeInner


   End Sub
#End Region

#Region " Initialization "

   ''' <summary>
   ''' Delegates with closeAfterRead True, so the reader is closed once this single row has been
   ''' copied. A caller looping over several rows needs the two-argument form with False.
   ''' </summary>
   Public Sub New(ByVal reader As IDataReader)
      Me.New(reader, True)
   End Sub

   ''' <summary>
   ''' Creates a new instance of VendorItem based upon values from the datareader.
   ''' </summary>
   Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

      ' Takes 26 values from the current row, with a fallback passed for each name. This
      ' constructor does not advance the reader itself. The field list and its order match
      ' ReaderPropertyInformation, so the two must change together.
      _vendorItemID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "VendorItemID", Int64.MinValue)
      _vendorID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "VendorID", Int64.MinValue)
      _vendorName = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorName", Nothing)
      _itemID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "ItemID", Int64.MinValue)
      _itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
      _vendorPrice = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "VendorPrice", Decimal.MinValue)
      _vendorCode = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorCode", Nothing)
      _vendorBin = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorBin", Nothing)
      _vendorDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorDescription", Nothing)
      _purchaseUnitID = DataHelper.TryGetValueFromReader(Of Int16)(reader, "PurchaseUnitID", Int16.MinValue)
      _localVendor = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "LocalVendor", False)
      _itemGroupID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "ItemGroupID", Int64.MinValue)
      _itemGroup = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemGroup", Nothing)
      _minOrderQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "MinOrderQty", Double.MinValue)
      _maxOrderQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "MaxOrderQty", Double.MinValue)
      _restrictedOrder = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "RestrictedOrder", False)
      _introductionDate = DataHelper.TryGetValueFromReader(Of Nullable(Of DateTime))(reader, "IntroductionDate", Nothing)
      _discontinueDate = DataHelper.TryGetValueFromReader(Of Nullable(Of DateTime))(reader, "DiscontinueDate", Nothing)
      _billingVendorID = DataHelper.TryGetValueFromReader(Of Nullable(Of Int64))(reader, "BillingVendorID", Nothing)
      _innerUnitID = DataHelper.TryGetValueFromReader(Of Int16)(reader, "InnerUnitID", Int16.MinValue)
      _innerUnit4ID = DataHelper.TryGetValueFromReader(Of Int16)(reader, "InnerUnit4ID", Int16.MinValue)
      _purchaseUnitTranslation = DataHelper.TryGetValueFromReader(Of String)(reader, "PurchaseUnitTranslation", Nothing)
      _newVendorItemComment = DataHelper.TryGetValueFromReader(Of String)(reader, "NewVendorItemComment", Nothing)
      _entityDiscontinueDateOverrideEnabled = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "EntityDiscontinueDateOverrideEnabled", False)
      _entityDiscontinueDateOverridden = DataHelper.TryGetValueFromReader(Of Int16)(reader, "EntityDiscontinueDateOverridden", 0)
      _setCostToLastPurchasePrice = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "SetCostToLastPurchasePrice", False)


      ' Closes only when asked. With False, the caller keeps ownership of the reader and must
      ' close it after the last row.
      If closeAfterRead Then
         reader.Close()
      End If

   End Sub

   ''' <summary>
   ''' Creates a new instance of VendorItem based upon values from the Dictionary.
   ''' </summary>


   Public Sub New(ByVal dictionary As IDictionary)

      ' Loads all 44 fields by exact property-name keys, which are the same keys Items produces,
      ' so a dictionary taken from Items can be passed back here. Unlike the reader path, missing
      ' strings become String.Empty rather than Nothing.
      _vendorItemID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "VendorItemID", Int64.MinValue)
      _vendorID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "VendorID", Int64.MinValue)
      _vendorName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorName", String.Empty)
      _itemID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ItemID", Int64.MinValue)
      _itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
      _vendorPrice = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "VendorPrice", Decimal.MinValue)
      _vendorCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorCode", String.Empty)
      _vendorBin = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorBin", String.Empty)
      _vendorDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorDescription", String.Empty)
      _purchaseUnitID = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "PurchaseUnitID", Int16.MinValue)
      _localVendor = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "LocalVendor", False)
      _updateStores = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateStores", False)
      _itemGroupID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ItemGroupID", Int64.MinValue)
      _itemGroup = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemGroup", String.Empty)
      _minOrderQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MinOrderQty", Double.MinValue)
      _maxOrderQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MaxOrderQty", Double.MinValue)
      _restrictedOrder = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "RestrictedOrder", False)
      _introductionDate = DataHelper.TryGetValueFromDictionary(Of Nullable(Of DateTime))(dictionary, "IntroductionDate", Nothing)
      _discontinueDate = DataHelper.TryGetValueFromDictionary(Of Nullable(Of DateTime))(dictionary, "DiscontinueDate", Nothing)
      _billingVendorID = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Int64))(dictionary, "BillingVendorID", Nothing)
      _updateEntityPrice = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateEntityPrice", False)
      _updateEntityUnit = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateEntityUnit", False)
      _innerUnitID = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "InnerUnitID", Int16.MinValue)
      _innerUnit4ID = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "InnerUnit4ID", Int16.MinValue)
      _purchaseUnitTranslation = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PurchaseUnitTranslation", String.Empty)
      _newVendorItemComment = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "NewVendorItemComment", String.Empty)
      _entityDiscontinueDateOverrideEnabled = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "EntityDiscontinueDateOverrideEnabled", False)
      _entityDiscontinueDateOverridden = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "EntityDiscontinueDateOverridden", 0)
      _setCostToLastPurchasePrice = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "SetCostToLastPurchasePrice", False)
      _performStockCount = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "PerformStockCount", False)
      _replacedVendorItemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReplacedVendorItemCode", String.Empty)
      _insertVendorEntityItem_VendorItemCode = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "InsertVendorEntityItem_VendorItemCode", False)
      _updateVendorEntityItem_PurchaseUnit = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateVendorEntityItem_PurchaseUnit", False)
      _defaultToReportingUnit_PurchaseUnit = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "DefaultToReportingUnit_PurchaseUnit", False)
      _updateFromItem_PurchaseUnit = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateFromItem_PurchaseUnit", False)
      _addUOMMapping_PurchaseUnit = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "AddUOMMapping_PurchaseUnit", False)
      _updateVendorEntityItem_DiscontinueDate = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateVendorEntityItem_DiscontinueDate", False)
      _updateVendorEntityItem_PerformStockCount = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateVendorEntityItem_PerformStockCount", False)
      _updateVendorEntityItem_StockTakeInner = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateVendorEntityItem_StockTakeInner", False)
      _updateVendorEntityItem_StockTakeInner4 = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateVendorEntityItem_StockTakeInner4", False)
      _updateVendorEntityItem_SetCostToLastPurchasePrice = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateVendorEntityItem_SetCostToLastPurchasePrice", False)
      _updateVendorEntityItem_ReplacedVendorItemCode = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateVendorEntityItem_ReplacedVendorItemCode", False)
      _updateEntityItem_PurchaseUnit = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateEntityItem_PurchaseUnit", False)
      _updateEntityItem_StockTakeInner = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateEntityItem_StockTakeInner", False)

   End Sub

#End Region

#Region " Serialization "

   ''' <summary>
   ''' XmlIgnore keeps XmlSerializer from trying to emit this dictionary. On first read it is built
   ''' from the current fields and then cached, and later reads return the same object until a
   ''' tracked setter clears it.
   ''' </summary>
   <XmlIgnore()> _
   Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
      Get
         If _items Is Nothing Then
            _items = New Dictionary(Of String, Object)

            ' Dictionary.Add throws ArgumentException on a repeated key, so each property name may
            ' appear only once. Value-typed fields are boxed, which captures their value at build
            ' time.
            _items.Add("VendorItemID", _vendorItemID)
            _items.Add("VendorID", _vendorID)
            _items.Add("VendorName", _vendorName)
            _items.Add("ItemID", _itemID)
            _items.Add("ItemCode", _itemCode)
            _items.Add("VendorPrice", _vendorPrice)
            _items.Add("VendorCode", _vendorCode)
            _items.Add("VendorBin", _vendorBin)
            _items.Add("VendorDescription", _vendorDescription)
            _items.Add("PurchaseUnitID", _purchaseUnitID)
            _items.Add("LocalVendor", _localVendor)
            _items.Add("UpdateStores", _updateStores)
            _items.Add("ItemGroupID", _itemGroupID)
            _items.Add("ItemGroup", _itemGroup)
            _items.Add("MinOrderQty", _minOrderQty)
            _items.Add("MaxOrderQty", _maxOrderQty)
            _items.Add("RestrictedOrder", _restrictedOrder)
            ' An empty Nullable boxes to Nothing, so a missing date or billing vendor appears in
            ' the map as a Nothing value rather than as a missing key.
            _items.Add("IntroductionDate", _introductionDate)
            _items.Add("DiscontinueDate", _discontinueDate)
            _items.Add("BillingVendorID", _billingVendorID)
            _items.Add("UpdateEntityPrice", _updateEntityPrice)
            _items.Add("UpdateEntityUnit", _updateEntityUnit)
            _items.Add("InnerUnitID", _innerUnitID)
            _items.Add("InnerUnit4ID", _innerUnit4ID)
            _items.Add("PurchaseUnitTranslation", _purchaseUnitTranslation)
            _items.Add("NewVendorItemComment", _newVendorItemComment)
            _items.Add("EntityDiscontinueDateOverrideEnabled", _entityDiscontinueDateOverrideEnabled)
            _items.Add("EntityDiscontinueDateOverridden", _entityDiscontinueDateOverridden)
            _items.Add("SetCostToLastPurchasePrice", _setCostToLastPurchasePrice)
            _items.Add("PerformStockCount", _performStockCount)
            _items.Add("ReplacedVendorItemCode", _replacedVendorItemCode)
            _items.Add("InsertVendorEntityItem_VendorItemCode", _insertVendorEntityItem_VendorItemCode)
            _items.Add("UpdateVendorEntityItem_PurchaseUnit", _updateVendorEntityItem_PurchaseUnit)
            _items.Add("DefaultToReportingUnit_PurchaseUnit", _defaultToReportingUnit_PurchaseUnit)
            _items.Add("UpdateFromItem_PurchaseUnit", _updateFromItem_PurchaseUnit)
            _items.Add("AddUOMMapping_PurchaseUnit", _addUOMMapping_PurchaseUnit)
            _items.Add("UpdateVendorEntityItem_DiscontinueDate", _updateVendorEntityItem_DiscontinueDate)
            _items.Add("UpdateVendorEntityItem_PerformStockCount", _updateVendorEntityItem_PerformStockCount)
            _items.Add("UpdateVendorEntityItem_StockTakeInner", _updateVendorEntityItem_StockTakeInner)
            _items.Add("UpdateVendorEntityItem_StockTakeInner4", _updateVendorEntityItem_StockTakeInner4)
            _items.Add("UpdateVendorEntityItem_SetCostToLastPurchasePrice", _updateVendorEntityItem_SetCostToLastPurchasePrice)
            _items.Add("UpdateVendorEntityItem_ReplacedVendorItemCode", _updateVendorEntityItem_ReplacedVendorItemCode)
            _items.Add("UpdateEntityItem_PurchaseUnit", _updateEntityItem_PurchaseUnit)
            _items.Add("UpdateEntityItem_StockTakeInner", _updateEntityItem_StockTakeInner)


         End If
         ' Returns the cached dictionary by reference. Entries a caller edits in it stay until the
         ' next tracked setter discards the cache, and they never write back to the fields.
         Return _items
      End Get
   End Property

#End Region

   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As VendorItem
   ''' <summary>
   ''' Builds one shared instance on first access and returns that same object afterwards. Because
   ''' every caller shares it, a change made through one reference is seen by all of them.
   ''' </summary>
   Public Shared ReadOnly Property Empty() As VendorItem
      Get
         If _empty Is Nothing Then
            Dim emptyInstance As New VendorItem
            With emptyInstance

               ' Uses the setters, so sentinel values that differ from the fresh defaults are
               ' applied with notifications. Setting Int64.MinValue over 0 counts as a change,
               ' while setting False over False does nothing. Identifiers and quantities become
               ' MinValue and strings become String.Empty.
               .VendorItemID = Int64.MinValue
               .VendorID = Int64.MinValue
               .VendorName = String.Empty
               .ItemID = Int64.MinValue
               .ItemCode = String.Empty
               .VendorPrice = Decimal.MinValue
               .VendorCode = String.Empty
               .VendorBin = String.Empty
               .VendorDescription = String.Empty
               .PurchaseUnitID = Int16.MinValue
               .LocalVendor = False
               .UpdateStores = False
               .ItemGroupID = Int64.MinValue
               .ItemGroup = String.Empty
               .MinOrderQty = Double.MinValue
               .MaxOrderQty = Double.MinValue
               .RestrictedOrder = False
               .IntroductionDate = Nothing
               .DiscontinueDate = Nothing
               .BillingVendorID = Nothing
               .UpdateEntityPrice = False
               .UpdateEntityUnit = False
               .InnerUnitID = Int16.MinValue
               .InnerUnit4ID = Int16.MinValue
               .PurchaseUnitTranslation = String.Empty
               .NewVendorItemComment = String.Empty
               .EntityDiscontinueDateOverrideEnabled = False
               .EntityDiscontinueDateOverridden = 0
               .SetCostToLastPurchasePrice = False
               .PerformStockCount = False
               .ReplacedVendorItemCode = String.Empty
               .InsertVendorEntityItem_VendorItemCode = False
               .UpdateVendorEntityItem_PurchaseUnit = False
               .DefaultToReportingUnit_PurchaseUnit = False
               .UpdateFromItem_PurchaseUnit = False
               .AddUOMMapping_PurchaseUnit = False
               .UpdateVendorEntityItem_DiscontinueDate = False
               .UpdateVendorEntityItem_PerformStockCount = False
               .UpdateVendorEntityItem_StockTakeInner = False
               .UpdateVendorEntityItem_StockTakeInner4 = False
               .UpdateVendorEntityItem_SetCostToLastPurchasePrice = False
               .UpdateVendorEntityItem_ReplacedVendorItemCode = False
               .UpdateEntityItem_PurchaseUnit = False
               .UpdateEntityItem_StockTakeInner = False
            End With
            ' The shared field is assigned only after the With block has filled every property, so
            ' a completed read never sees a half-populated instance.
            _empty = emptyInstance
         End If

         Return _empty
      End Get
   End Property
#Region " Property Helper"
   ''' <summary>
   ''' Returns a new collection of reflection entries on each call, in the same order as the Items
   ''' keys. Type.GetProperty returns Nothing for a name with no matching public property, so a
   ''' renamed property with a stale string here adds Nothing to the list.
   ''' </summary>
   Public Shared Function PropertyInformation() As PropertyInfoCollection
      Dim information As New PropertyInfoCollection
      Dim type As Type = GetType(VendorItem)

      information.Add(type.GetProperty("VendorItemID"))
      information.Add(type.GetProperty("VendorID"))
      information.Add(type.GetProperty("VendorName"))
      information.Add(type.GetProperty("ItemID"))
      information.Add(type.GetProperty("ItemCode"))
      information.Add(type.GetProperty("VendorPrice"))
      information.Add(type.GetProperty("VendorCode"))
      information.Add(type.GetProperty("VendorBin"))
      information.Add(type.GetProperty("VendorDescription"))
      information.Add(type.GetProperty("PurchaseUnitID"))
      information.Add(type.GetProperty("LocalVendor"))
      information.Add(type.GetProperty("UpdateStores"))
      information.Add(type.GetProperty("ItemGroupID"))
      information.Add(type.GetProperty("ItemGroup"))
      information.Add(type.GetProperty("MinOrderQty"))
      information.Add(type.GetProperty("MaxOrderQty"))
      information.Add(type.GetProperty("RestrictedOrder"))
      information.Add(type.GetProperty("IntroductionDate"))
      information.Add(type.GetProperty("DiscontinueDate"))
      information.Add(type.GetProperty("BillingVendorID"))
      information.Add(type.GetProperty("UpdateEntityPrice"))
      information.Add(type.GetProperty("UpdateEntityUnit"))
      information.Add(type.GetProperty("InnerUnitID"))
      information.Add(type.GetProperty("InnerUnit4ID"))
      information.Add(type.GetProperty("PurchaseUnitTranslation"))
      information.Add(type.GetProperty("NewVendorItemComment"))
      information.Add(type.GetProperty("EntityDiscontinueDateOverrideEnabled"))
      information.Add(type.GetProperty("EntityDiscontinueDateOverridden"))
      information.Add(type.GetProperty("SetCostToLastPurchasePrice"))
      information.Add(type.GetProperty("PerformStockCount"))
      information.Add(type.GetProperty("ReplacedVendorItemCode"))
      information.Add(type.GetProperty("InsertVendorEntityItem_VendorItemCode"))
      information.Add(type.GetProperty("UpdateVendorEntityItem_PurchaseUnit"))
      information.Add(type.GetProperty("DefaultToReportingUnit_PurchaseUnit"))
      information.Add(type.GetProperty("UpdateFromItem_PurchaseUnit"))
      information.Add(type.GetProperty("AddUOMMapping_PurchaseUnit"))
      information.Add(type.GetProperty("UpdateVendorEntityItem_DiscontinueDate"))
      information.Add(type.GetProperty("UpdateVendorEntityItem_PerformStockCount"))
      information.Add(type.GetProperty("UpdateVendorEntityItem_StockTakeInner"))
      information.Add(type.GetProperty("UpdateVendorEntityItem_StockTakeInner4"))
      information.Add(type.GetProperty("UpdateVendorEntityItem_SetCostToLastPurchasePrice"))
      information.Add(type.GetProperty("UpdateVendorEntityItem_ReplacedVendorItemCode"))
      information.Add(type.GetProperty("UpdateEntityItem_PurchaseUnit"))
      information.Add(type.GetProperty("UpdateEntityItem_StockTakeInner"))


      Return information


   End Function

   ''' <summary>
   ''' Lists the same 26 properties, in the same order, that the reader constructor loads. It leaves
   ''' out UpdateStores, UpdateEntityPrice, UpdateEntityUnit, PerformStockCount,
   ''' ReplacedVendorItemCode and the 13 update flags.
   ''' </summary>
   Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
      Dim information As New PropertyInfoCollection


      Dim type As Type = GetType(VendorItem)
      ' The order here follows the reader constructor field by field. Adding a column to one
      ' without the other makes the two lists disagree.
      information.Add(type.GetProperty("VendorItemID"))
      information.Add(type.GetProperty("VendorID"))
      information.Add(type.GetProperty("VendorName"))
      information.Add(type.GetProperty("ItemID"))
      information.Add(type.GetProperty("ItemCode"))
      information.Add(type.GetProperty("VendorPrice"))
      information.Add(type.GetProperty("VendorCode"))
      information.Add(type.GetProperty("VendorBin"))
      information.Add(type.GetProperty("VendorDescription"))
      information.Add(type.GetProperty("PurchaseUnitID"))
      information.Add(type.GetProperty("LocalVendor"))
      information.Add(type.GetProperty("ItemGroupID"))
      information.Add(type.GetProperty("ItemGroup"))
      information.Add(type.GetProperty("MinOrderQty"))
      information.Add(type.GetProperty("MaxOrderQty"))
      information.Add(type.GetProperty("RestrictedOrder"))
      information.Add(type.GetProperty("IntroductionDate"))
      information.Add(type.GetProperty("DiscontinueDate"))
      information.Add(type.GetProperty("BillingVendorID"))
      information.Add(type.GetProperty("InnerUnitID"))
      information.Add(type.GetProperty("InnerUnit4ID"))
      information.Add(type.GetProperty("PurchaseUnitTranslation"))
      information.Add(type.GetProperty("NewVendorItemComment"))
      information.Add(type.GetProperty("EntityDiscontinueDateOverrideEnabled"))
      information.Add(type.GetProperty("EntityDiscontinueDateOverridden"))
      information.Add(type.GetProperty("SetCostToLastPurchasePrice"))


      Return information


   End Function

#End Region
End Class
