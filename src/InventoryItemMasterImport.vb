Imports System.Data
Imports System.Reflection
Imports System.Text
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

' <summary>
' This class is a generated business object.  It is used for the InventoryItemMasterImport table.
' </summary>

<Serializable()> _
Public Class InventoryItemMasterImport
  Inherits EntityBase
  Implements IImportable

#Region " Private Fields "
  ''' <summary>
  ''' Validate does not read this flag. It only stores what callers set.
  ''' </summary>
  Private _fieldCountCorrect As Boolean = True
  Private _recordImported As Boolean = False
  ''' <summary>
  ''' Starts at 0, so any message built before RecordNumber is assigned reads "Import Record #0".
  ''' Assign the row's number straight after construction, before anything reads IsValid, because
  ''' the number is copied into each message text at the moment the message is created.
  ''' </summary>
  Private _recordNumber As Integer
  ''' <summary>
  ''' Created once per instance and never replaced. ValidationErrors hands out this same list, and
  ''' Validate only appends to it.
  ''' </summary>
  Private _validationErrors As New MxEventList
  ''' <summary>
  ''' Consulted only after all built-in checks pass. Nothing means built-in checks alone decide
  ''' validity.
  ''' </summary>
  Private _validator As IValidator
  ''' <summary>
  ''' Meaningful only while _hasBeenValidated is True. IsValid runs Validate before returning it.
  ''' </summary>
  Private _isValid As Boolean
  ''' <summary>
  ''' Reset by PropertyChangedHandler when a property changes. Until then, IsValid returns the cached
  ''' result.
  ''' </summary>
  Private _hasBeenValidated As Boolean = False

#Region "InventoryItemMasterImport fields"
  ''' <summary>
  ''' The parameterless constructor leaves this Nothing, while the dictionary constructor and Empty
  ''' give it String.Empty. Each of these fails the ItemCode check until a code is assigned. The
  ''' code also fills the Item Code '{1}' slot in every later message and feeds RecordIdentifier.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemType As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _bomType As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _group As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _subGroup As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemClass As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _accountClass As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderClass As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderCategory As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesCategory As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _royaltyGroup As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockTakeGroup As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _barCode As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _multiOrderItem As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _status As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferable As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _waste As String
  ''' <summary>
  ''' The "N" default passes the Y/N check. The reader and dictionary constructors and Empty use
  ''' the same default, so a change here must be made in all four places.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _easyOrderItem As String = "N"
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnit As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseUnit As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockTakeOuter As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockTakeInner As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockTakeUnit4 As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reportingUnit As String
  ''' <summary>
  ''' Starts at 0 here, but the reader, dictionary and Empty paths use Decimal.MinValue ("not
  ''' supplied"). Validate accepts both, since MinValue is skipped and 0 is not negative.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _defaultCost As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taxable As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _performStockCount As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _countFrequencySpot As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _countFrequencyDaily As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _countFrequencyWeekly As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _countFrequencyPeriod As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _countFrequencyMonthly As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _performForecast As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorCode As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _brandMake As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _flavour As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _size As String
  ''' <summary>
  ''' Starts at 0 here, while the reader, dictionary and Empty paths use Integer.MinValue ("not
  ''' supplied"). Both pass the not-negative check.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _expiryTimeDays As Integer
  ''' <summary>
  ''' Uses the same convention as ExpiryTimeDays. It starts at 0 here and at Integer.MinValue when
  ''' loaded from a reader, a dictionary or Empty. Validate checks hours apart from days and sets no
  ''' upper limit, so 30 hours passes just as 3 does.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _expiryTimeHours As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _brand As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _outerBarcode As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _disableInventoryUnitCount As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _disableInnerUnitCount As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _disableOuterUnitCount As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _disableUnit4Count As String
  ''' <summary>
  ''' Starts at 1 because Validate requires BOMQty &gt; 0 and has no "not supplied" value for it.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _bOMQty As Double = 1
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _productCostClassificationDescription As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sampling As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _uPTAutoCalc As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _safetyStockAutoCalc As String
  ''' <summary>
  ''' The "N" default keeps the required Y/N check passing when the source omits the field. The
  ''' same default is repeated in the constructors and in Empty.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _autoDepleteByUPT As String = "N"
  ''' <summary>
  ''' Defaults to "N" like AutoDepleteByUPT, but Validate treats this one as optional. A caller that
  ''' sets it to String.Empty therefore still passes, while the same change on AutoDepleteByUPT
  ''' fails the row.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _isSuggestedItem As String = "N"
  ''' <summary>
  ''' These IDs are the resolved forms of the matching name fields. Validate treats a name without
  ''' an ID as unknown.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _groupID As Nullable(Of Long)
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _subGroupID As Nullable(Of Long)
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemClassID As Nullable(Of Long)
  ''' <summary>
  ''' OrderClassID, OrderCategoryID and BrandID are Integer-wide, ReportingUnitID is Short-wide and
  ''' the other IDs are Long-wide. Each property, constructor parameter, loader fallback and Items
  ''' entry keeps the same width, so changing one width means changing it in all of those places
  ''' together.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderClassID As Nullable(Of Integer)
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderCategoryID As Nullable(Of Integer)
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesCategoryID As Nullable(Of Long)
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _royaltyGroupID As Nullable(Of Long)
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockTakeGroupID As Nullable(Of Long)
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorID As Nullable(Of Long)
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reportingUnitID As Nullable(Of Short)
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _brandID As Nullable(Of Integer)
  ''' <summary>
  ''' True means "no conflict". Only a False value from the source produces the "are the same"
  ''' error.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockTakeOuterDiffenentToInventoryUnit As Boolean = True
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockTakeUnit4DiffenentToInventoryUnit As Boolean = True
  ''' <summary>
  ''' False unless the source says otherwise, so a non-empty unit name whose flag was never set
  ''' True fails validation.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnitExist As Boolean
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseUnitExist As Boolean
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockTakeOuterExist As Boolean
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockTakeInnerExist As Boolean
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockTakeUnit4Exist As Boolean
  ''' <summary>
  ''' Validate never reads this, and neither does GetEntityID. It is loaded by the constructors,
  ''' carried over by the copy constructor and exposed through Items, so any use of the resolved
  ''' item lies outside this class.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Nullable(Of Long)
  ''' <summary>
  ''' Read by Validate together with Status.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _linkedToSalesItem As Boolean = False
  ''' <summary>
  ''' True means the unit matches. Only an explicit False produces the data-update error.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnitSame As Boolean = True
  ''' <summary>
  ''' Decimal.MinValue marks "not supplied" for both variance bounds when loaded from a reader, a
  ''' dictionary or Empty.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lowVariance As Decimal
  ''' <summary>
  ''' Uses the same MinValue convention as LowVariance and, like it, starts at 0 when the
  ''' parameterless constructor is used. Validate checks each bound against -100 to 100 on its own
  ''' and never compares the two bounds with each other.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _highVariance As Decimal
  ''' <summary>
  ''' This flag and the update and insert flags after it start False, and Validate never reads any
  ''' of them. Setting one still goes through its setter, which raises the change event and so
  ''' discards the cached validation result and messages.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateEntityItemStatus As Boolean = False
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateEntityItemWaste As Boolean = False
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateEntityItemPerformStockTake As Boolean = False
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateEntityItemPerformStockTakeExcludeCountType As Boolean = False
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateMissingReportingUnitToInventoryUnit As Boolean = False
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateEntityItemDisableInventoryUnitCount As Boolean = False
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateEntityItemDisableInnerUnitCount As Boolean = False
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateEntityItemDisableOuterUnitCount As Boolean = False
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateEntityItemDisableUnit4Count As Boolean = False
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateEntityItemStocktakeUnit4ID As Boolean = False
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _insertMissingProductCostClassifications As Boolean = False

#End Region

#End Region

#Region " Validation "

  ''' <summary>
  ''' Checks every field rule in turn and records one message per failure instead of stopping at
  ''' the first, so a single call reports everything wrong with the row. Resolved IDs, the Exist
  ''' flags and the Diffenent/Same flags must already be filled in, because nothing here looks
  ''' names up. BarCode, BrandMake, Flavour, Size, OuterBarcode, the Disable*Count fields,
  ''' ProductCostClassificationDescription, UPTAutoCalc and SafetyStockAutoCalc are not checked.
  ''' </summary>
  Private Sub Validate()
    ' Starts from True on every run. Any failed check below sets it to False, and no check sets
    ' it back.
    _isValid = True

#Region "InventoryItemMasterImport Validations"

    ' This message leaves out the item code because the code is what is missing. All later
    ' messages include it.
    If String.IsNullOrEmpty(Me.ItemCode) Then
      ' A failure never returns early. The flag goes False and a message is added, and then the
      ' next check still runs, so one bad row can collect a dozen messages in a single pass.
      _isValid = False
      ' String.Format places RecordNumber into {0}. Validate never clears the list itself. It
      ' relies on PropertyChangedHandler emptying the list each time it drops the cached result,
      ' so every run after a change starts from an empty list.
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}': Missing ItemCode", Me.RecordNumber)))
    End If

    If String.IsNullOrEmpty(Me.Description) Then
      _isValid = False
      ' Example: record 7 with ItemCode "ABC1" and no Description adds "Import Record #7, Item
      ' Code 'ABC1': Missing Description". When ItemCode is Nothing, String.Format writes it as an
      ' empty string between the quotes, so both messages for that row still read cleanly.
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Missing Description", Me.RecordNumber, Me.ItemCode)))
    End If

    ' Uses VB's <> operator, which treats Nothing as an empty string, so a missing ItemType
    ' fails here. The project's Option Compare setting decides whether "bom" would match "BOM".
    If Me.ItemType <> "Regular" AndAlso Me.ItemType <> "BOM" Then
      ' Example: "Regular" and "BOM" pass, while "Kit", an empty string and Nothing all add
      ' "Invalid ItemType". Only the two exact words are accepted, with no trimming, so "BOM "
      ' with a trailing space fails.
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Invalid ItemType", Me.RecordNumber, Me.ItemCode)))
    End If

    ' BomType is only checked for BOM items. A Regular item passes whatever BomType it carries,
    ' including none.
    If Me.ItemType = "BOM" AndAlso Me.BomType <> "Sales" AndAlso Me.BomType <> "Production" Then
      ' Example: ItemType "BOM" with BomType "Sales" passes, while "BOM" with "Kit" or with no
      ' BomType fails. An ItemType of "Kit" fails the check above but skips this one, because it
      ' is not "BOM", so it gets only one message.
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Invalid BomType", Me.RecordNumber, Me.ItemCode)))
    End If

    ' Group is the one lookup that is required. The other lookups below are optional and are
    ' only checked when a name is given.
    If String.IsNullOrEmpty(Me.Group) Then
      ' Because the GroupID test sits in the Else branch, an empty Group yields exactly one
      ' message, "Missing Group". The "does not exist" message is never added on top of it.
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Missing Group", Me.RecordNumber, Me.ItemCode)))
    Else
      ' The name must already have been resolved to GroupID. A Group name with no GroupID counts
      ' as a group that does not exist.
      If Me.GroupID.HasValue = False Then
        ' GroupID is only consulted when a name is present. A row that carries a GroupID but has
        ' an empty Group still fails as "Missing Group", because the resolved ID alone does not
        ' satisfy the required name.
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Group '{2}' does not exist", Me.RecordNumber, Me.ItemCode, Me.Group)))
      End If
    End If

    ' Same pattern for all optional lookups. An empty name skips the check. A name with no
    ' resolved ID fails.
    If Not String.IsNullOrEmpty(Me.SubGroup) Then
      ' SubGroup is not tied to Group here. Any resolved SubGroupID passes, whatever group it came
      ' from, because no check relates the two IDs.
      If Me.SubGroupID.HasValue = False Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': SubGroup '{2}' does not exist", Me.RecordNumber, Me.ItemCode, Me.SubGroup)))
      End If
    End If

    If Not String.IsNullOrEmpty(Me.ItemClass) Then
      ' Example: an empty ItemClass passes whatever ItemClassID holds. ItemClass "X" with no
      ' ItemClassID fails, and its message quotes the name, as in "ItemClass 'X' does not exist".
      If Me.ItemClassID.HasValue = False Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': ItemClass '{2}' does not exist", Me.RecordNumber, Me.ItemCode, Me.ItemClass)))
      End If
    End If

    ' Required. An empty or missing AccountClass matches neither "IV" nor "EX", so it fails with
    ' "Invalid" rather than "Missing".
    If Me.AccountClass <> "IV" AndAlso Me.AccountClass <> "EX" Then
      ' Example: "IV" and "EX" pass, and "Expense" fails. Whether "iv" passes depends on the
      ' Option Compare setting, as with the other string comparisons in Validate.
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Invalid AccountClass", Me.RecordNumber, Me.ItemCode)))
    End If

    If Not String.IsNullOrEmpty(Me.OrderClass) Then
      ' OrderClassID is Nullable(Of Integer) rather than Long, but HasValue behaves the same. A
      ' name with no resolved ID fails whatever the ID's width.
      If Me.OrderClassID.HasValue = False Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': OrderClass '{2}' does not exist", Me.RecordNumber, Me.ItemCode, Me.OrderClass)))
      End If
    End If

    If Not String.IsNullOrEmpty(Me.OrderCategory) Then
      If Me.OrderCategoryID.HasValue = False Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': OrderCategory '{2}' does not exist", Me.RecordNumber, Me.ItemCode, Me.OrderCategory)))
      End If
    End If

    If Not String.IsNullOrEmpty(Me.SalesCategory) Then
      If Me.SalesCategoryID.HasValue = False Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': SalesCategory '{2}' does not exist", Me.RecordNumber, Me.ItemCode, Me.SalesCategory)))
      End If
    End If

    If Not String.IsNullOrEmpty(Me.RoyaltyGroup) Then
      If Me.RoyaltyGroupID.HasValue = False Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': RoyaltyGroup '{2}' does not exist", Me.RecordNumber, Me.ItemCode, Me.RoyaltyGroup)))
      End If
    End If

    If Not String.IsNullOrEmpty(Me.StockTakeGroup) Then
      ' This is the last of the group-style lookups. VendorCode, ReportingUnit and Brand further
      ' down follow the same name-then-ID test against their own resolved IDs.
      If Me.StockTakeGroupID.HasValue = False Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': StockTakeGroup '{2}' does not exist", Me.RecordNumber, Me.ItemCode, Me.StockTakeGroup)))
      End If
    End If

    ' This field and the other IsYesNo checks without an IsNullOrEmpty guard are required. An
    ' empty value fails with "Invalid".
    If IsYesNo(MultiOrderItem) = False Then
      ' Because IsYesNo rejects everything except the exact letters, Nothing, "" and "Yes" all
      ' produce the same "Invalid MultiOrderItem" message. There is no separate "Missing" message
      ' for required Y/N fields.
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Invalid MultiOrderItem", Me.RecordNumber, Me.ItemCode)))
    End If
    ' An empty Status gets only the "Missing" message. The ElseIf keeps it from also getting
    ' "Invalid Status".
    If String.IsNullOrEmpty(Me.Status) Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Missing Status", Me.RecordNumber, Me.ItemCode)))
    ElseIf Me.Status <> "A" AndAlso Me.Status <> "1" AndAlso Me.Status <> "Active" AndAlso Me.Status <> "I" AndAlso Me.Status <> "0" AndAlso Me.Status <> "Inactive" Then
      ' Example: "Active" and "0" pass, while "X" adds "Invalid Status". The inactive forms I, 0
      ' and Inactive are tested again near the end, together with LinkedToSalesItem.
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Invalid Status", Me.RecordNumber, Me.ItemCode)))
    End If


    If IsYesNo(Me.Transferable) = False Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Invalid Transferable", Me.RecordNumber, Me.ItemCode)))
    End If

    If IsYesNo(Me.Waste) = False Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Invalid Waste", Me.RecordNumber, Me.ItemCode)))
    End If

    ' The initializer, reader, dictionary and Empty all supply "N", so this check only fails when
    ' the source gives some other text, or when a caller later sets the property to Nothing, "" or
    ' a word such as "No".
    If IsYesNo(Me.EasyOrderItem) = False Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Invalid EasyOrderItem", Me.RecordNumber, Me.ItemCode)))
    End If

    ' InventoryUnit is required and must have InventoryUnitExist set True. The name itself is
    ' never looked up here.
    If String.IsNullOrEmpty(Me.InventoryUnit) Then
      ' Empty means Nothing or "". The reader gives Nothing and the dictionary gives "" for a unit
      ' that is not supplied, and both land in this branch with "Missing InventoryUnit".
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Missing InventoryUnit", Me.RecordNumber, Me.ItemCode)))
    Else
      ' Reached only with a non-empty name, so InventoryUnitExist is ignored when the name is
      ' missing. Example: InventoryUnit "EA" with the flag False fails with "InventoryUnit 'EA'
      ' does not exist".
      If Me.InventoryUnitExist = False Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': InventoryUnit '{2}' does not exist", Me.RecordNumber, Me.ItemCode, Me.InventoryUnit)))
      End If
    End If

    ' The purchase and stock-take units are optional. Each one is only checked against its Exist
    ' flag when a name is present.
    If Not String.IsNullOrEmpty(Me.PurchaseUnit) AndAlso Me.PurchaseUnitExist = False Then
      ' Example: PurchaseUnit "CASE" with PurchaseUnitExist False fails. An empty PurchaseUnit
      ' passes whatever the flag holds, because AndAlso never reads the flag when the name test is
      ' already False.
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': PurchaseUnit '{2}' does not exist", Me.RecordNumber, Me.ItemCode, Me.PurchaseUnit)))
    End If

    If Not String.IsNullOrEmpty(Me.StockTakeOuter) AndAlso Me.StockTakeOuterExist = False Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': StockTakeOuter '{2}' does not exist", Me.RecordNumber, Me.ItemCode, Me.StockTakeOuter)))
    End If

    ' StockTakeInner has an Exist check but no Diffenent flag, unlike StockTakeOuter and
    ' StockTakeUnit4, so Validate never reports it as clashing with InventoryUnit.
    If Not String.IsNullOrEmpty(Me.StockTakeInner) AndAlso Me.StockTakeInnerExist = False Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': StockTakeInner '{2}' does not exist", Me.RecordNumber, Me.ItemCode, Me.StockTakeInner)))
    End If

    If Not String.IsNullOrEmpty(Me.StockTakeUnit4) AndAlso Me.StockTakeUnit4Exist = False Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': StockTakeUnit4 '{2}' does not exist", Me.RecordNumber, Me.ItemCode, Me.StockTakeUnit4)))
    End If


    ' The reporting unit is checked through ReportingUnitID, not through an Exist flag like the
    ' other units.
    If Not String.IsNullOrEmpty(Me.ReportingUnit) Then
      If Me.ReportingUnitID.HasValue = False Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': ReportingUnit '{2}' does not exist", Me.RecordNumber, Me.ItemCode, Me.ReportingUnit)))
      End If
    End If

    ' The unit names are not compared here. Only the flag is read, and it defaults to True, so
    ' the error appears only when something sets it False.
    If Me.StockTakeOuterDiffenentToInventoryUnit = False Then
      ' Because only the flag is read, the error fires even when StockTakeOuter is empty, and the
      ' message then shows empty quotes for the outer unit. Whoever sets the flag decides when a
      ' clash exists.
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': StockTakeOuter '{2}' and  InventoryUnit '{3}' are the same", Me.RecordNumber, Me.ItemCode, Me.StockTakeOuter, Me.InventoryUnit)))
    End If

    If Me.StockTakeUnit4DiffenentToInventoryUnit = False Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': StockTakeUnit4 '{2}' and  InventoryUnit '{3}' are the same", Me.RecordNumber, Me.ItemCode, Me.StockTakeUnit4, Me.InventoryUnit)))
    End If

    ' Decimal.MinValue means "no cost supplied" and skips the check. Example: 0 passes and -0.01
    ' fails.
    If Me.DefaultCost <> Decimal.MinValue AndAlso Me.DefaultCost < 0 Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': DefaultCost is less then zero", Me.RecordNumber, Me.ItemCode)))
    End If

    ' Taxable has no default in any source, so a row that leaves it out gets Nothing from the
    ' reader or "" from the dictionary, and both fail here.
    If IsYesNo(Me.Taxable) = False Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Invalid Taxable", Me.RecordNumber, Me.ItemCode)))
    End If

    ' A failure here does not open or close the frequency block below. Only the exact "Y" opens
    ' it, so a row with PerformStockCount "X" gets this one message and no frequency messages at
    ' all.
    If IsYesNo(Me.PerformStockCount) = False Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Invalid PerformStockCount", Me.RecordNumber, Me.ItemCode)))
    End If

    ' The five frequency flags are only checked when PerformStockCount is exactly "Y". With "N",
    ' a blank CountFrequencyDaily passes; with "Y", the same blank fails.
    If Me.PerformStockCount = "Y" Then

      ' Example with PerformStockCount "Y": Spot "Y", Daily "N", Weekly "", Period "N" and Monthly
      ' "N" add one message, for Weekly. With PerformStockCount "N" the same values add none.
      If IsYesNo(Me.CountFrequencySpot) = False Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Invalid CountFrequencySpot", Me.RecordNumber, Me.ItemCode)))
      End If

      If IsYesNo(Me.CountFrequencyDaily) = False Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Invalid CountFrequencyDaily", Me.RecordNumber, Me.ItemCode)))
      End If

      If IsYesNo(Me.CountFrequencyWeekly) = False Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Invalid CountFrequencyWeekly", Me.RecordNumber, Me.ItemCode)))
      End If

      If IsYesNo(Me.CountFrequencyPeriod) = False Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Invalid CountFrequencyPeriod", Me.RecordNumber, Me.ItemCode)))
      End If

      If IsYesNo(Me.CountFrequencyMonthly) = False Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Invalid CountFrequencyMonthly", Me.RecordNumber, Me.ItemCode)))
      End If

    End If


    ' PerformForecast is required and has no default in any source, so a row that leaves it out
    ' fails here.
    If IsYesNo(Me.PerformForecast) = False Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Invalid PerformForecast", Me.RecordNumber, Me.ItemCode)))
    End If


    If Not String.IsNullOrEmpty(Me.VendorCode) Then
      ' VendorID is the only proof that the vendor exists. The code is quoted in the message but
      ' is never compared with anything in Validate.
      If Me.VendorID.HasValue = False Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': VendorCode '{2}' does not exist", Me.RecordNumber, Me.ItemCode, Me.VendorCode)))
      End If
    End If

    ' Integer.MinValue means "not supplied" and skips the check. Zero days passes; -1 fails.
    ' Hours follow the same rule below.
    If Me.ExpiryTimeDays <> Integer.MinValue AndAlso Me.ExpiryTimeDays < 0 Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': ExpiryTimeDays is less then zero", Me.RecordNumber, Me.ItemCode)))
    End If

    If Me.ExpiryTimeHours <> Integer.MinValue AndAlso Me.ExpiryTimeHours < 0 Then
      ' Days and hours are checked independently, and hours have no upper limit. Example: 0 days
      ' and 30 hours passes both checks.
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': ExpiryTimeHours is less then zero", Me.RecordNumber, Me.ItemCode)))
    End If

    If Not String.IsNullOrEmpty(Me.Brand) Then
      ' BrandID is Nullable(Of Integer). A non-empty Brand without it fails in the same way as the
      ' other optional lookups.
      If Me.BrandID.HasValue = False Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Brand '{2}' Brand", Me.RecordNumber, Me.ItemCode, Me.Brand)))
      End If
    End If

    If Me.LinkedToSalesItem AndAlso (Me.Status = "I" OrElse Me.Status = "0" OrElse Me.Status = "Inactive") Then
      ' Example: LinkedToSalesItem True with Status "Inactive" fails, and with Status "A" it
      ' passes. When LinkedToSalesItem is False this check never fails, whatever the status. An
      ' empty Status has already failed as missing and matches none of the three values.
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Can not set the item's status to Inactiv. It's linked to other salesitem, bom or recipe.", Me.RecordNumber, Me.ItemCode, Me.Brand)))
    End If

    ' Driven only by the flag. Validate does not compare the old and new unit itself.
    If Me.InventoryUnitSame = False Then
      ' InventoryUnitSame starts True in the initializer and in every loader, so this message
      ' appears only when a source explicitly reports False.
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': The inventory unit cannot be different in a data update.", Me.RecordNumber, Me.ItemCode)))
    End If

    ' Decimal.MinValue means "not supplied". The range is inclusive: -100 and 100 pass, while
    ' 100.01 and -100.5 fail.
    If Me.LowVariance <> Decimal.MinValue Then
      If Me.LowVariance > 100 OrElse Me.LowVariance < -100 Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Low Variance must be between -100 and 100", Me.RecordNumber, Me.ItemCode)))
      End If
    End If

    If Me.HighVariance <> Decimal.MinValue Then
      ' Checked apart from LowVariance. Low 50 with High -50 passes both checks, because nothing
      ' requires the low bound to stay at or below the high one.
      If Me.HighVariance > 100 OrElse Me.HighVariance < -100 Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': High Variance must be between -100 and 100", Me.RecordNumber, Me.ItemCode)))
      End If
    End If

    ' BOMQty has no "not supplied" sentinel, which is why every source defaults it to 1.
    ' Example: 0 fails and 0.5 passes.
    If Me.BOMQty <= 0 Then
      ' Applies to Regular items as well as BOM items, so a Regular row with BOMQty 0 fails too.
      ' Example: -1 and 0 fail, while 0.001 passes.
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': BOM Quantity must be greater than 0.", Me.RecordNumber, Me.ItemCode)))
    End If

    ' Optional. An empty Sampling passes, but any text other than Y or N fails.
    If Not String.IsNullOrEmpty(Me.Sampling) AndAlso IsYesNo(Me.Sampling) = False Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Invalid Sampling", Me.RecordNumber, Me.ItemCode)))
    End If

    ' Required, unlike IsSuggestedItem below. An empty value fails, which is why every source
    ' defaults it to "N".
    If IsYesNo(Me.AutoDepleteByUPT) = False Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Auto Deplete By UPT must be Y or N", Me.RecordNumber, Me.ItemCode)))
    End If

    ' Optional. Empty passes; otherwise only Y or N is accepted.
    If Not String.IsNullOrEmpty(Me.IsSuggestedItem) AndAlso IsYesNo(Me.IsSuggestedItem) = False Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Item Code '{1}': Is Suggested Item must be Y or N", Me.RecordNumber, Me.ItemCode)))
    End If

#End Region

    ' The external validator runs only when every built-in check passed, and its result replaces
    ' _isValid. A row that already failed is never handed to it.
    If _isValid AndAlso _validator IsNot Nothing Then _isValid = _validator.Validate(Me)

    ' Set last, so if Validate throws (for example inside the external validator) the record
    ' stays marked as not validated and the next IsValid read runs Validate again.
    _hasBeenValidated = True
  End Sub

  ''' <summary>
  ''' Accepts exactly "Y" or "N". Nothing, "" and "Yes" all return False. Whether "y" matches
  ''' depends on the Option Compare setting.
  ''' </summary>
  Private Function IsYesNo(ByVal value As String) As Boolean
    ' VB's = operator treats Nothing as "", so Nothing falls through to False without a separate
    ' null test and without throwing.
    If value = "Y" OrElse value = "N" Then
      Return True
    Else
      Return False
    End If
  End Function

#End Region

#Region " Public Properties "

  ''' <summary>
  ''' Runs Validate only on the first read, or again after PropertyChangedHandler has reset the
  ''' flag. Otherwise the cached result is returned.
  ''' </summary>
  Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
    Get
      ' Validate writes _isValid and sets _hasBeenValidated, so the value returned right after it
      ' is the result of this run, including any override from the external validator.
      If Not _hasBeenValidated Then Validate()
      Return _isValid
    End Get
  End Property

  ''' <summary>
  ''' Assigning a validator does not reset the cached result. A validator set after IsValid has
  ''' been read is used only once the flag is reset.
  ''' </summary>
  Public Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
    Get
      Return _validator
    End Get
    Set(ByVal value As IValidator)
      _validator = value
    End Set
  End Property

  ''' <summary>
  ''' Returns the live list, which Validate fills. It is empty until IsValid has been read, and
  ''' PropertyChangedHandler empties it.
  ''' </summary>
  Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
    Get
      ' Callers share this reference. A caller that keeps the list across a property change sees
      ' it emptied in place, not a snapshot of the earlier messages.
      Return _validationErrors
    End Get
  End Property

#Region "InventoryItemMasterImport Properties"

  ''' <summary>
  ''' This is the only code in this class that resets the cached validation result or empties the
  ''' error list.
  ''' </summary>
  Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PropertyChanged

    'Set the HasBeenValidated flag to false so the isValid function will know to validate the fields again.
    _hasBeenValidated = False

    'Clear the validation messages because something has changed.
    'If the message has to be repeated, it will be added again.
    _validationErrors.Clear()

  End Sub

  ''' <summary>
  ''' The reader and dictionary constructors leave this at its True initializer, and nothing else in
  ''' the class writes it, so only callers change its value.
  ''' </summary>
  Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
    Get
      Return _fieldCountCorrect
    End Get
    Set(ByVal value As Boolean)
      _fieldCountCorrect = value
    End Set
  End Property

  ''' <summary>
  ''' Always returns a Nullable with no value.
  ''' </summary>
  Public Function GetEntityID() As Nullable(Of Long) Implements IImportable.GetEntityID
    ' ItemID is not consulted, so even a row with a resolved ItemID returns a Nullable whose
    ' HasValue is False.
    Return New Nullable(Of Long)
  End Function

  ''' <summary>
  ''' Example: ItemCode "ABC1" gives "Item Code: ABC1". With no ItemCode the result is "Item Code:
  ''' ".
  ''' </summary>
  Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
    Get
      ' The builder receives a single formatted piece, so the result equals the String.Format
      ' output on its own.
      Dim ident As New StringBuilder()
      ident.Append(String.Format("Item Code: {0}", Me.ItemCode))
      Return ident.ToString()
    End Get
  End Property

  ''' <summary>
  ''' Nothing else in this class sets or reads this flag.
  ''' </summary>
  Public Property RecordImported() As Boolean Implements IImportable.RecordImported
    Get
      Return _recordImported
    End Get
    Set(ByVal value As Boolean)
      _recordImported = value
    End Set
  End Property
  ''' <summary>
  ''' XmlSerializer cannot serialize Dictionary types, so both dictionary properties are excluded
  ''' from XML output.
  ''' </summary>
  <Xml.Serialization.XmlIgnore()> _
  Public Property Translations() As Generic.Dictionary(Of String, String) Implements IImportable.Translations
    Get
      ' A new, empty dictionary is returned on every read, so entries added to it are lost. The
      ' setter ignores its value.
      Return New Generic.Dictionary(Of String, String)
    End Get
    Set(ByVal value As Generic.Dictionary(Of String, String))
    End Set
  End Property

  ''' <summary>
  ''' Every validation message embeds this number when it is built. The setter raises no change
  ''' event, so messages already created keep the old number; set it before reading IsValid.
  ''' </summary>
  Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
    Get
      Return _recordNumber
    End Get
    Set(ByVal value As Integer)
      _recordNumber = value
    End Set
  End Property

  ''' <summary>
  ''' All string properties follow this pattern. A change event is raised only when the value
  ''' really differs.
  ''' </summary>
  Public Overridable Property ItemCode() As String
    Get
      Return _itemCode
    End Get
    Set(ByVal Value As String)
      ' Nothing replacing Nothing is no change. String.Equals is ordinal and case-sensitive, so
      ' "y" replacing "Y" counts as a change, and Nothing and String.Empty count as different
      ' values.
      If _itemCode Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _itemCode Is Nothing) AndAlso _itemCode.Equals(Value) = True Then
        'do nothing
      Else
        _itemCode = Value
        ' Clearing the Items snapshot makes its next read rebuild from the current fields.
        ' Because the cache is cleared first, a handler that reads Items during the event gets
        ' the new value.
        _items = Nothing
        ' The event is raised after the field and cache are updated, so by the time
        ' PropertyChangedHandler drops the cached result, the next IsValid read validates against
        ' the new value.
        OnPropertyChanged("ItemCode")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Required. An empty Description adds "Missing Description". No other check reads it.
  ''' </summary>
  Public Overridable Property Description() As String
    Get
      Return _description
    End Get
    Set(ByVal Value As String)
      If _description Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _description Is Nothing) AndAlso _description.Equals(Value) = True Then
        'do nothing
      Else
        _description = Value
        _items = Nothing
        OnPropertyChanged("Description")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Accepts only "Regular" or "BOM". Setting "BOM" brings BomType under check, and "Regular"
  ''' leaves BomType unchecked.
  ''' </summary>
  Public Overridable Property ItemType() As String
    Get
      Return _itemType
    End Get
    Set(ByVal Value As String)
      If _itemType Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _itemType Is Nothing) AndAlso _itemType.Equals(Value) = True Then
        'do nothing
      Else
        _itemType = Value
        _items = Nothing
        OnPropertyChanged("ItemType")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Stored for every item, but Validate reads it only when ItemType is "BOM", and then it must be
  ''' "Sales" or "Production".
  ''' </summary>
  Public Overridable Property BomType() As String
    Get
      Return _bomType
    End Get
    Set(ByVal Value As String)
      If _bomType Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _bomType Is Nothing) AndAlso _bomType.Equals(Value) = True Then
        'do nothing
      Else
        _bomType = Value
        _items = Nothing
        OnPropertyChanged("BomType")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Required name. Setting it leaves GroupID as it was, so the loader has to assign both before
  ''' the row can pass, and a renamed Group keeps the old ID until GroupID is set again.
  ''' </summary>
  Public Overridable Property Group() As String
    Get
      Return _group
    End Get
    Set(ByVal Value As String)
      If _group Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _group Is Nothing) AndAlso _group.Equals(Value) = True Then
        'do nothing
      Else
        _group = Value
        _items = Nothing
        OnPropertyChanged("Group")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Optional. Changing the name leaves SubGroupID unchanged, because the name and the ID are
  ''' independent properties with independent change events.
  ''' </summary>
  Public Overridable Property SubGroup() As String
    Get
      Return _subGroup
    End Get
    Set(ByVal Value As String)
      If _subGroup Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _subGroup Is Nothing) AndAlso _subGroup.Equals(Value) = True Then
        'do nothing
      Else
        _subGroup = Value
        _items = Nothing
        OnPropertyChanged("SubGroup")
      End If
    End Set
  End Property
  Public Overridable Property ItemClass() As String
    Get
      Return _itemClass
    End Get
    Set(ByVal Value As String)
      If _itemClass Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _itemClass Is Nothing) AndAlso _itemClass.Equals(Value) = True Then
        'do nothing
      Else
        _itemClass = Value
        _items = Nothing
        OnPropertyChanged("ItemClass")
      End If
    End Set
  End Property
  Public Overridable Property AccountClass() As String
    Get
      Return _accountClass
    End Get
    Set(ByVal Value As String)
      If _accountClass Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _accountClass Is Nothing) AndAlso _accountClass.Equals(Value) = True Then
        'do nothing
      Else
        _accountClass = Value
        _items = Nothing
        OnPropertyChanged("AccountClass")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Paired with OrderClassID, which is Nullable(Of Integer) rather than Long. A non-empty value
  ''' needs that ID to pass.
  ''' </summary>
  Public Overridable Property OrderClass() As String
    Get
      Return _orderClass
    End Get
    Set(ByVal Value As String)
      If _orderClass Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _orderClass Is Nothing) AndAlso _orderClass.Equals(Value) = True Then
        'do nothing
      Else
        _orderClass = Value
        _items = Nothing
        OnPropertyChanged("OrderClass")
      End If
    End Set
  End Property
  Public Overridable Property OrderCategory() As String
    Get
      Return _orderCategory
    End Get
    Set(ByVal Value As String)
      If _orderCategory Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _orderCategory Is Nothing) AndAlso _orderCategory.Equals(Value) = True Then
        'do nothing
      Else
        _orderCategory = Value
        _items = Nothing
        OnPropertyChanged("OrderCategory")
      End If
    End Set
  End Property
  Public Overridable Property SalesCategory() As String
    Get
      Return _salesCategory
    End Get
    Set(ByVal Value As String)
      If _salesCategory Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _salesCategory Is Nothing) AndAlso _salesCategory.Equals(Value) = True Then
        'do nothing
      Else
        _salesCategory = Value
        _items = Nothing
        OnPropertyChanged("SalesCategory")
      End If
    End Set
  End Property
  Public Overridable Property RoyaltyGroup() As String
    Get
      Return _royaltyGroup
    End Get
    Set(ByVal Value As String)
      If _royaltyGroup Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _royaltyGroup Is Nothing) AndAlso _royaltyGroup.Equals(Value) = True Then
        'do nothing
      Else
        _royaltyGroup = Value
        _items = Nothing
        OnPropertyChanged("RoyaltyGroup")
      End If
    End Set
  End Property
  Public Overridable Property StockTakeGroup() As String
    Get
      Return _stockTakeGroup
    End Get
    Set(ByVal Value As String)
      If _stockTakeGroup Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _stockTakeGroup Is Nothing) AndAlso _stockTakeGroup.Equals(Value) = True Then
        'do nothing
      Else
        _stockTakeGroup = Value
        _items = Nothing
        OnPropertyChanged("StockTakeGroup")
      End If
    End Set
  End Property
  Public Overridable Property BarCode() As String
    Get
      Return _barCode
    End Get
    Set(ByVal Value As String)
      If _barCode Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _barCode Is Nothing) AndAlso _barCode.Equals(Value) = True Then
        'do nothing
      Else
        _barCode = Value
        _items = Nothing
        OnPropertyChanged("BarCode")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Required Y/N with no default in any source, so a row that leaves it out fails with "Invalid
  ''' MultiOrderItem".
  ''' </summary>
  Public Overridable Property MultiOrderItem() As String
    Get
      Return _multiOrderItem
    End Get
    Set(ByVal Value As String)
      If _multiOrderItem Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _multiOrderItem Is Nothing) AndAlso _multiOrderItem.Equals(Value) = True Then
        'do nothing
      Else
        _multiOrderItem = Value
        _items = Nothing
        OnPropertyChanged("MultiOrderItem")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Six values are accepted: A, 1, Active, I, 0 and Inactive. The last three fail the row when
  ''' LinkedToSalesItem is True.
  ''' </summary>
  Public Overridable Property Status() As String
    Get
      Return _status
    End Get
    Set(ByVal Value As String)
      If _status Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _status Is Nothing) AndAlso _status.Equals(Value) = True Then
        'do nothing
      Else
        _status = Value
        _items = Nothing
        OnPropertyChanged("Status")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Required Y/N. The reader gives Nothing and the dictionary "" when the value is not supplied,
  ''' and both fail.
  ''' </summary>
  Public Overridable Property Transferable() As String
    Get
      Return _transferable
    End Get
    Set(ByVal Value As String)
      If _transferable Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _transferable Is Nothing) AndAlso _transferable.Equals(Value) = True Then
        'do nothing
      Else
        _transferable = Value
        _items = Nothing
        OnPropertyChanged("Transferable")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Required Y/N with no default, handled exactly like Transferable.
  ''' </summary>
  Public Overridable Property Waste() As String
    Get
      Return _waste
    End Get
    Set(ByVal Value As String)
      If _waste Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _waste Is Nothing) AndAlso _waste.Equals(Value) = True Then
        'do nothing
      Else
        _waste = Value
        _items = Nothing
        OnPropertyChanged("Waste")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Starts as "N", so assigning "N" on a fresh instance takes the equal-value branch and raises
  ''' nothing, while assigning "Y" raises the change.
  ''' </summary>
  Public Overridable Property EasyOrderItem() As String
    Get
      Return _easyOrderItem
    End Get
    Set(ByVal Value As String)
      If _easyOrderItem Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _easyOrderItem Is Nothing) AndAlso _easyOrderItem.Equals(Value) = True Then
        'do nothing
      Else
        _easyOrderItem = Value
        _items = Nothing
        OnPropertyChanged("EasyOrderItem")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Required. Changing the name does not reset InventoryUnitExist, InventoryUnitSame or the two
  ''' Diffenent flags, so those flags keep describing the old name until they are set again.
  ''' </summary>
  Public Overridable Property InventoryUnit() As String
    Get
      Return _inventoryUnit
    End Get
    Set(ByVal Value As String)
      If _inventoryUnit Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _inventoryUnit Is Nothing) AndAlso _inventoryUnit.Equals(Value) = True Then
        'do nothing
      Else
        _inventoryUnit = Value
        _items = Nothing
        OnPropertyChanged("InventoryUnit")
      End If
    End Set
  End Property
  Public Overridable Property PurchaseUnit() As String
    Get
      Return _purchaseUnit
    End Get
    Set(ByVal Value As String)
      If _purchaseUnit Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _purchaseUnit Is Nothing) AndAlso _purchaseUnit.Equals(Value) = True Then
        'do nothing
      Else
        _purchaseUnit = Value
        _items = Nothing
        OnPropertyChanged("PurchaseUnit")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Optional unit. Existence is judged through StockTakeOuterExist and a clash with InventoryUnit
  ''' through StockTakeOuterDiffenentToInventoryUnit, and neither flag changes when this name
  ''' changes.
  ''' </summary>
  Public Overridable Property StockTakeOuter() As String
    Get
      Return _stockTakeOuter
    End Get
    Set(ByVal Value As String)
      If _stockTakeOuter Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _stockTakeOuter Is Nothing) AndAlso _stockTakeOuter.Equals(Value) = True Then
        'do nothing
      Else
        _stockTakeOuter = Value
        _items = Nothing
        OnPropertyChanged("StockTakeOuter")
      End If
    End Set
  End Property
  Public Overridable Property StockTakeInner() As String
    Get
      Return _stockTakeInner
    End Get
    Set(ByVal Value As String)
      If _stockTakeInner Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _stockTakeInner Is Nothing) AndAlso _stockTakeInner.Equals(Value) = True Then
        'do nothing
      Else
        _stockTakeInner = Value
        _items = Nothing
        OnPropertyChanged("StockTakeInner")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Paired with StockTakeUnit4Exist and StockTakeUnit4DiffenentToInventoryUnit, in the same way
  ''' that StockTakeOuter is paired with its two flags.
  ''' </summary>
  Public Overridable Property StockTakeUnit4() As String
    Get
      Return _stockTakeUnit4
    End Get
    Set(ByVal Value As String)
      If _stockTakeUnit4 Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _stockTakeUnit4 Is Nothing) AndAlso _stockTakeUnit4.Equals(Value) = True Then
        'do nothing
      Else
        _stockTakeUnit4 = Value
        _items = Nothing
        OnPropertyChanged("StockTakeUnit4")
      End If
    End Set
  End Property
  Public Overridable Property ReportingUnit() As String
    Get
      Return _reportingUnit
    End Get
    Set(ByVal Value As String)
      If _reportingUnit Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _reportingUnit Is Nothing) AndAlso _reportingUnit.Equals(Value) = True Then
        'do nothing
      Else
        _reportingUnit = Value
        _items = Nothing
        OnPropertyChanged("ReportingUnit")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Value-type properties use this pattern, with Nothing meaning the type's default (0 or
  ''' False). Example: 0 to 0 and 5 to 5 raise nothing, while 0 to 5 and 5 to 0 raise the event.
  ''' </summary>
  Public Overridable Property DefaultCost() As Decimal
    Get
      Return _defaultCost
    End Get
    Set(ByVal Value As Decimal)
      ' Decimal.MinValue is an ordinary value to this setter. On a fresh instance, 0 to MinValue
      ' fails both tests and reaches the assignment, so loading the not-supplied marker through
      ' the property raises a change.
      If _defaultCost = Nothing AndAlso Value = Nothing Then
        'do nothing
      ElseIf Not _defaultCost = Nothing AndAlso Value = _defaultCost Then
        'do nothing
      Else
        _defaultCost = Value
        _items = Nothing
        OnPropertyChanged("DefaultCost")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Required Y/N with no default in any source.
  ''' </summary>
  Public Overridable Property Taxable() As String
    Get
      Return _taxable
    End Get
    Set(ByVal Value As String)
      If _taxable Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _taxable Is Nothing) AndAlso _taxable.Equals(Value) = True Then
        'do nothing
      Else
        _taxable = Value
        _items = Nothing
        OnPropertyChanged("Taxable")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Required Y/N. Only the exact "Y" makes the five CountFrequency values mandatory, and "N"
  ''' leaves them unchecked.
  ''' </summary>
  Public Overridable Property PerformStockCount() As String
    Get
      Return _performStockCount
    End Get
    Set(ByVal Value As String)
      If _performStockCount Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _performStockCount Is Nothing) AndAlso _performStockCount.Equals(Value) = True Then
        'do nothing
      Else
        _performStockCount = Value
        _items = Nothing
        OnPropertyChanged("PerformStockCount")
      End If
    End Set
  End Property
  ''' <summary>
  ''' One of five frequency flags. Each must be Y or N when PerformStockCount is "Y" and is ignored
  ''' otherwise.
  ''' </summary>
  Public Overridable Property CountFrequencySpot() As String
    Get
      Return _countFrequencySpot
    End Get
    Set(ByVal Value As String)
      If _countFrequencySpot Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _countFrequencySpot Is Nothing) AndAlso _countFrequencySpot.Equals(Value) = True Then
        'do nothing
      Else
        _countFrequencySpot = Value
        _items = Nothing
        OnPropertyChanged("CountFrequencySpot")
      End If
    End Set
  End Property
  Public Overridable Property CountFrequencyDaily() As String
    Get
      Return _countFrequencyDaily
    End Get
    Set(ByVal Value As String)
      If _countFrequencyDaily Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _countFrequencyDaily Is Nothing) AndAlso _countFrequencyDaily.Equals(Value) = True Then
        'do nothing
      Else
        _countFrequencyDaily = Value
        _items = Nothing
        OnPropertyChanged("CountFrequencyDaily")
      End If
    End Set
  End Property
  Public Overridable Property CountFrequencyWeekly() As String
    Get
      Return _countFrequencyWeekly
    End Get
    Set(ByVal Value As String)
      If _countFrequencyWeekly Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _countFrequencyWeekly Is Nothing) AndAlso _countFrequencyWeekly.Equals(Value) = True Then
        'do nothing
      Else
        _countFrequencyWeekly = Value
        _items = Nothing
        OnPropertyChanged("CountFrequencyWeekly")
      End If
    End Set
  End Property
  Public Overridable Property CountFrequencyPeriod() As String
    Get
      Return _countFrequencyPeriod
    End Get
    Set(ByVal Value As String)
      If _countFrequencyPeriod Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _countFrequencyPeriod Is Nothing) AndAlso _countFrequencyPeriod.Equals(Value) = True Then
        'do nothing
      Else
        _countFrequencyPeriod = Value
        _items = Nothing
        OnPropertyChanged("CountFrequencyPeriod")
      End If
    End Set
  End Property
  Public Overridable Property CountFrequencyMonthly() As String
    Get
      Return _countFrequencyMonthly
    End Get
    Set(ByVal Value As String)
      If _countFrequencyMonthly Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _countFrequencyMonthly Is Nothing) AndAlso _countFrequencyMonthly.Equals(Value) = True Then
        'do nothing
      Else
        _countFrequencyMonthly = Value
        _items = Nothing
        OnPropertyChanged("CountFrequencyMonthly")
      End If
    End Set
  End Property
  Public Overridable Property PerformForecast() As String
    Get
      Return _performForecast
    End Get
    Set(ByVal Value As String)
      If _performForecast Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _performForecast Is Nothing) AndAlso _performForecast.Equals(Value) = True Then
        'do nothing
      Else
        _performForecast = Value
        _items = Nothing
        OnPropertyChanged("PerformForecast")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Optional. A non-empty code needs VendorID, which is set through its own property.
  ''' </summary>
  Public Overridable Property VendorCode() As String
    Get
      Return _vendorCode
    End Get
    Set(ByVal Value As String)
      If _vendorCode Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _vendorCode Is Nothing) AndAlso _vendorCode.Equals(Value) = True Then
        'do nothing
      Else
        _vendorCode = Value
        _items = Nothing
        OnPropertyChanged("VendorCode")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Separate from Brand. Only Brand is checked, through BrandID, and this value is accepted as
  ''' given.
  ''' </summary>
  Public Overridable Property BrandMake() As String
    Get
      Return _brandMake
    End Get
    Set(ByVal Value As String)
      If _brandMake Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _brandMake Is Nothing) AndAlso _brandMake.Equals(Value) = True Then
        'do nothing
      Else
        _brandMake = Value
        _items = Nothing
        OnPropertyChanged("BrandMake")
      End If
    End Set
  End Property
  Public Overridable Property Flavour() As String
    Get
      Return _flavour
    End Get
    Set(ByVal Value As String)
      If _flavour Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _flavour Is Nothing) AndAlso _flavour.Equals(Value) = True Then
        'do nothing
      Else
        _flavour = Value
        _items = Nothing
        OnPropertyChanged("Flavour")
      End If
    End Set
  End Property
  Public Overridable Property Size() As String
    Get
      Return _size
    End Get
    Set(ByVal Value As String)
      If _size Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _size Is Nothing) AndAlso _size.Equals(Value) = True Then
        'do nothing
      Else
        _size = Value
        _items = Nothing
        OnPropertyChanged("Size")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Validate skips Integer.MinValue and rejects any other negative. Assigning MinValue on a fresh
  ''' instance differs from the 0 start, so it raises a change.
  ''' </summary>
  Public Overridable Property ExpiryTimeDays() As Integer
    Get
      Return _expiryTimeDays
    End Get
    Set(ByVal Value As Integer)
      If _expiryTimeDays = Nothing AndAlso Value = Nothing Then
        'do nothing
      ElseIf Not _expiryTimeDays = Nothing AndAlso Value = _expiryTimeDays Then
        'do nothing
      Else
        _expiryTimeDays = Value
        _items = Nothing
        OnPropertyChanged("ExpiryTimeDays")
      End If
    End Set
  End Property
  Public Overridable Property ExpiryTimeHours() As Integer
    Get
      Return _expiryTimeHours
    End Get
    Set(ByVal Value As Integer)
      If _expiryTimeHours = Nothing AndAlso Value = Nothing Then
        'do nothing
      ElseIf Not _expiryTimeHours = Nothing AndAlso Value = _expiryTimeHours Then
        'do nothing
      Else
        _expiryTimeHours = Value
        _items = Nothing
        OnPropertyChanged("ExpiryTimeHours")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Optional. A non-empty Brand needs BrandID.
  ''' </summary>
  Public Overridable Property Brand() As String
    Get
      Return _brand
    End Get
    Set(ByVal Value As String)
      If _brand Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _brand Is Nothing) AndAlso _brand.Equals(Value) = True Then
        'do nothing
      Else
        _brand = Value
        _items = Nothing
        OnPropertyChanged("Brand")
      End If
    End Set
  End Property
  Public Overridable Property OuterBarcode() As String
    Get
      Return _outerBarcode
    End Get
    Set(ByVal Value As String)
      If _outerBarcode Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _outerBarcode Is Nothing) AndAlso _outerBarcode.Equals(Value) = True Then
        'do nothing
      Else
        _outerBarcode = Value
        _items = Nothing
        OnPropertyChanged("OuterBarcode")
      End If
    End Set
  End Property
  ''' <summary>
  ''' This string is separate from the Boolean UpdateEntityItemDisableInventoryUnitCount flag.
  ''' Changing one never touches the other, and Validate reads neither.
  ''' </summary>
  Public Overridable Property DisableInventoryUnitCount() As String
    Get
      Return _disableInventoryUnitCount
    End Get
    Set(ByVal Value As String)
      If _disableInventoryUnitCount Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _disableInventoryUnitCount Is Nothing) AndAlso _disableInventoryUnitCount.Equals(Value) = True Then
        'do nothing
      Else
        _disableInventoryUnitCount = Value
        _items = Nothing
        OnPropertyChanged("DisableInventoryUnitCount")
      End If
    End Set
  End Property
  Public Overridable Property DisableInnerUnitCount() As String
    Get
      Return _disableInnerUnitCount
    End Get
    Set(ByVal Value As String)
      If _disableInnerUnitCount Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _disableInnerUnitCount Is Nothing) AndAlso _disableInnerUnitCount.Equals(Value) = True Then
        'do nothing
      Else
        _disableInnerUnitCount = Value
        _items = Nothing
        OnPropertyChanged("DisableInnerUnitCount")
      End If
    End Set
  End Property
  Public Overridable Property DisableOuterUnitCount() As String
    Get
      Return _disableOuterUnitCount
    End Get
    Set(ByVal Value As String)
      If _disableOuterUnitCount Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _disableOuterUnitCount Is Nothing) AndAlso _disableOuterUnitCount.Equals(Value) = True Then
        'do nothing
      Else
        _disableOuterUnitCount = Value
        _items = Nothing
        OnPropertyChanged("DisableOuterUnitCount")
      End If
    End Set
  End Property
  Public Overridable Property DisableUnit4Count() As String
    Get
      Return _disableUnit4Count
    End Get
    Set(ByVal Value As String)
      If _disableUnit4Count Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _disableUnit4Count Is Nothing) AndAlso _disableUnit4Count.Equals(Value) = True Then
        'do nothing
      Else
        _disableUnit4Count = Value
        _items = Nothing
        OnPropertyChanged("DisableUnit4Count")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Starts at 1, so assigning 1 on a fresh instance raises nothing. Assigning 0 raises a change
  ''' and then fails the BOMQty check.
  ''' </summary>
  Public Overridable Property BOMQty() As Double
    Get
      Return _bOMQty
    End Get
    Set(ByVal Value As Double)
      If _bOMQty = Nothing AndAlso Value = Nothing Then
        'do nothing
      ElseIf Not _bOMQty = Nothing AndAlso Value = _bOMQty Then
        'do nothing
      Else
        _bOMQty = Value
        _items = Nothing
        OnPropertyChanged("BOMQty")
      End If
    End Set
  End Property
  Public Overridable Property ProductCostClassificationDescription() As String
    Get
      Return _productCostClassificationDescription
    End Get
    Set(ByVal Value As String)
      If _productCostClassificationDescription Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _productCostClassificationDescription Is Nothing) AndAlso _productCostClassificationDescription.Equals(Value) = True Then
        'do nothing
      Else
        _productCostClassificationDescription = Value
        _items = Nothing
        OnPropertyChanged("ProductCostClassificationDescription")
      End If
    End Set
  End Property
  Public Overridable Property Sampling() As String
    Get
      Return _sampling
    End Get
    Set(ByVal Value As String)
      If _sampling Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _sampling Is Nothing) AndAlso _sampling.Equals(Value) = True Then
        'do nothing
      Else
        _sampling = Value
        _items = Nothing
        OnPropertyChanged("Sampling")
      End If
    End Set
  End Property
  Public Overridable Property UPTAutoCalc() As String
    Get
      Return _uPTAutoCalc
    End Get
    Set(ByVal Value As String)
      If _uPTAutoCalc Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _uPTAutoCalc Is Nothing) AndAlso _uPTAutoCalc.Equals(Value) = True Then
        'do nothing
      Else
        _uPTAutoCalc = Value
        _items = Nothing
        OnPropertyChanged("UPTAutoCalc")
      End If
    End Set
  End Property
  Public Overridable Property SafetyStockAutoCalc() As String
    Get
      Return _safetyStockAutoCalc
    End Get
    Set(ByVal Value As String)
      If _safetyStockAutoCalc Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _safetyStockAutoCalc Is Nothing) AndAlso _safetyStockAutoCalc.Equals(Value) = True Then
        'do nothing
      Else
        _safetyStockAutoCalc = Value
        _items = Nothing
        OnPropertyChanged("SafetyStockAutoCalc")
      End If
    End Set
  End Property
  Public Overridable Property AutoDepleteByUPT() As String
    Get
      Return _autoDepleteByUPT
    End Get
    Set(ByVal Value As String)
      If _autoDepleteByUPT Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _autoDepleteByUPT Is Nothing) AndAlso _autoDepleteByUPT.Equals(Value) = True Then
        'do nothing
      Else
        _autoDepleteByUPT = Value
        _items = Nothing
        OnPropertyChanged("AutoDepleteByUPT")
      End If
    End Set
  End Property
  Public Overridable Property IsSuggestedItem() As String
    Get
      Return _isSuggestedItem
    End Get
    Set(ByVal Value As String)
      If _isSuggestedItem Is Nothing AndAlso Value Is Nothing Then
        'do nothing
      ElseIf (Not Value Is Nothing) AndAlso (Not _isSuggestedItem Is Nothing) AndAlso _isSuggestedItem.Equals(Value) = True Then
        'do nothing
      Else
        _isSuggestedItem = Value
        _items = Nothing
        OnPropertyChanged("IsSuggestedItem")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Nullable ID properties use this pattern. Long.Equals boxes Value, so equal IDs raise
  ''' nothing, and Nothing replacing an ID counts as a change.
  ''' </summary>
  Public Overridable Property GroupID() As Nullable(Of Long)
    Get
      Return _groupID
    End Get
    Set(ByVal Value As Nullable(Of Long))
      ' The first test covers the case where both sides are empty. The second is reached only when
      ' at least one side has a value, and it also needs the old side to have one, so an ID
      ' replacing no ID always goes to the assignment.
      If _groupID.HasValue = False AndAlso Value.HasValue = False Then
        'do nothing
      ElseIf _groupID.HasValue AndAlso _groupID.Value.Equals(Value) Then
        'do nothing
      Else
        _groupID = Value
        _items = Nothing
        OnPropertyChanged("GroupID")
      End If
    End Set
  End Property
  Public Overridable Property SubGroupID() As Nullable(Of Long)
    Get
      Return _subGroupID
    End Get
    Set(ByVal Value As Nullable(Of Long))
      If _subGroupID.HasValue = False AndAlso Value.HasValue = False Then
        'do nothing
      ElseIf _subGroupID.HasValue AndAlso _subGroupID.Value.Equals(Value) Then
        'do nothing
      Else
        _subGroupID = Value
        _items = Nothing
        OnPropertyChanged("SubGroupID")
      End If
    End Set
  End Property
  Public Overridable Property ItemClassID() As Nullable(Of Long)
    Get
      Return _itemClassID
    End Get
    Set(ByVal Value As Nullable(Of Long))
      If _itemClassID.HasValue = False AndAlso Value.HasValue = False Then
        'do nothing
      ElseIf _itemClassID.HasValue AndAlso _itemClassID.Value.Equals(Value) Then
        'do nothing
      Else
        _itemClassID = Value
        _items = Nothing
        OnPropertyChanged("ItemClassID")
      End If
    End Set
  End Property
  Public Overridable Property OrderClassID() As Nullable(Of Integer)
    Get
      Return _orderClassID
    End Get
    Set(ByVal Value As Nullable(Of Integer))
      If _orderClassID.HasValue = False AndAlso Value.HasValue = False Then
        'do nothing
      ElseIf _orderClassID.HasValue AndAlso _orderClassID.Value.Equals(Value) Then
        'do nothing
      Else
        _orderClassID = Value
        _items = Nothing
        OnPropertyChanged("OrderClassID")
      End If
    End Set
  End Property
  Public Overridable Property OrderCategoryID() As Nullable(Of Integer)
    Get
      Return _orderCategoryID
    End Get
    Set(ByVal Value As Nullable(Of Integer))
      If _orderCategoryID.HasValue = False AndAlso Value.HasValue = False Then
        'do nothing
      ElseIf _orderCategoryID.HasValue AndAlso _orderCategoryID.Value.Equals(Value) Then
        'do nothing
      Else
        _orderCategoryID = Value
        _items = Nothing
        OnPropertyChanged("OrderCategoryID")
      End If
    End Set
  End Property
  Public Overridable Property SalesCategoryID() As Nullable(Of Long)
    Get
      Return _salesCategoryID
    End Get
    Set(ByVal Value As Nullable(Of Long))
      If _salesCategoryID.HasValue = False AndAlso Value.HasValue = False Then
        'do nothing
      ElseIf _salesCategoryID.HasValue AndAlso _salesCategoryID.Value.Equals(Value) Then
        'do nothing
      Else
        _salesCategoryID = Value
        _items = Nothing
        OnPropertyChanged("SalesCategoryID")
      End If
    End Set
  End Property
  Public Overridable Property RoyaltyGroupID() As Nullable(Of Long)
    Get
      Return _royaltyGroupID
    End Get
    Set(ByVal Value As Nullable(Of Long))
      If _royaltyGroupID.HasValue = False AndAlso Value.HasValue = False Then
        'do nothing
      ElseIf _royaltyGroupID.HasValue AndAlso _royaltyGroupID.Value.Equals(Value) Then
        'do nothing
      Else
        _royaltyGroupID = Value
        _items = Nothing
        OnPropertyChanged("RoyaltyGroupID")
      End If
    End Set
  End Property
  Public Overridable Property StockTakeGroupID() As Nullable(Of Long)
    Get
      Return _stockTakeGroupID
    End Get
    Set(ByVal Value As Nullable(Of Long))
      If _stockTakeGroupID.HasValue = False AndAlso Value.HasValue = False Then
        'do nothing
      ElseIf _stockTakeGroupID.HasValue AndAlso _stockTakeGroupID.Value.Equals(Value) Then
        'do nothing
      Else
        _stockTakeGroupID = Value
        _items = Nothing
        OnPropertyChanged("StockTakeGroupID")
      End If
    End Set
  End Property
  Public Overridable Property VendorID() As Nullable(Of Long)
    Get
      Return _vendorID
    End Get
    Set(ByVal Value As Nullable(Of Long))
      If _vendorID.HasValue = False AndAlso Value.HasValue = False Then
        'do nothing
      ElseIf _vendorID.HasValue AndAlso _vendorID.Value.Equals(Value) Then
        'do nothing
      Else
        _vendorID = Value
        _items = Nothing
        OnPropertyChanged("VendorID")
      End If
    End Set
  End Property
  Public Overridable Property ReportingUnitID() As Nullable(Of Short)
    Get
      Return _reportingUnitID
    End Get
    Set(ByVal Value As Nullable(Of Short))
      If _reportingUnitID.HasValue = False AndAlso Value.HasValue = False Then
        'do nothing
      ElseIf _reportingUnitID.HasValue AndAlso _reportingUnitID.Value.Equals(Value) Then
        'do nothing
      Else
        _reportingUnitID = Value
        _items = Nothing
        OnPropertyChanged("ReportingUnitID")
      End If
    End Set
  End Property
  Public Overridable Property BrandID() As Nullable(Of Integer)
    Get
      Return _brandID
    End Get
    Set(ByVal Value As Nullable(Of Integer))
      If _brandID.HasValue = False AndAlso Value.HasValue = False Then
        'do nothing
      ElseIf _brandID.HasValue AndAlso _brandID.Value.Equals(Value) Then
        'do nothing
      Else
        _brandID = Value
        _items = Nothing
        OnPropertyChanged("BrandID")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Boolean properties use the value-type pattern. False to False and True to True raise
  ''' nothing; any flip raises the event.
  ''' </summary>
  Public Overridable Property StockTakeOuterDiffenentToInventoryUnit() As Boolean
    Get
      Return _stockTakeOuterDiffenentToInventoryUnit
    End Get
    Set(ByVal Value As Boolean)
      If _stockTakeOuterDiffenentToInventoryUnit = Nothing AndAlso Value = Nothing Then
        'do nothing
      ElseIf Not _stockTakeOuterDiffenentToInventoryUnit = Nothing AndAlso Value = _stockTakeOuterDiffenentToInventoryUnit Then
        'do nothing
      Else
        _stockTakeOuterDiffenentToInventoryUnit = Value
        _items = Nothing
        OnPropertyChanged("StockTakeOuterDiffenentToInventoryUnit")
      End If
    End Set
  End Property
  Public Overridable Property StockTakeUnit4DiffenentToInventoryUnit() As Boolean
    Get
      Return _stockTakeUnit4DiffenentToInventoryUnit
    End Get
    Set(ByVal Value As Boolean)
      If _stockTakeUnit4DiffenentToInventoryUnit = Nothing AndAlso Value = Nothing Then
        'do nothing
      ElseIf Not _stockTakeUnit4DiffenentToInventoryUnit = Nothing AndAlso Value = _stockTakeUnit4DiffenentToInventoryUnit Then
        'do nothing
      Else
        _stockTakeUnit4DiffenentToInventoryUnit = Value
        _items = Nothing
        OnPropertyChanged("StockTakeUnit4DiffenentToInventoryUnit")
      End If
    End Set
  End Property
  Public Overridable Property InventoryUnitExist() As Boolean
    Get
      Return _inventoryUnitExist
    End Get
    Set(ByVal Value As Boolean)
      If _inventoryUnitExist = Nothing AndAlso Value = Nothing Then
        'do nothing
      ElseIf Not _inventoryUnitExist = Nothing AndAlso Value = _inventoryUnitExist Then
        'do nothing
      Else
        _inventoryUnitExist = Value
        _items = Nothing
        OnPropertyChanged("InventoryUnitExist")
      End If
    End Set
  End Property
  Public Overridable Property PurchaseUnitExist() As Boolean
    Get
      Return _purchaseUnitExist
    End Get
    Set(ByVal Value As Boolean)
      If _purchaseUnitExist = Nothing AndAlso Value = Nothing Then
        'do nothing
      ElseIf Not _purchaseUnitExist = Nothing AndAlso Value = _purchaseUnitExist Then
        'do nothing
      Else
        _purchaseUnitExist = Value
        _items = Nothing
        OnPropertyChanged("PurchaseUnitExist")
      End If
    End Set
  End Property
  Public Overridable Property StockTakeOuterExist() As Boolean
    Get
      Return _stockTakeOuterExist
    End Get
    Set(ByVal Value As Boolean)
      If _stockTakeOuterExist = Nothing AndAlso Value = Nothing Then
        'do nothing
      ElseIf Not _stockTakeOuterExist = Nothing AndAlso Value = _stockTakeOuterExist Then
        'do nothing
      Else
        _stockTakeOuterExist = Value
        _items = Nothing
        OnPropertyChanged("StockTakeOuterExist")
      End If
    End Set
  End Property
  Public Overridable Property StockTakeInnerExist() As Boolean
    Get
      Return _stockTakeInnerExist
    End Get
    Set(ByVal Value As Boolean)
      If _stockTakeInnerExist = Nothing AndAlso Value = Nothing Then
        'do nothing
      ElseIf Not _stockTakeInnerExist = Nothing AndAlso Value = _stockTakeInnerExist Then
        'do nothing
      Else
        _stockTakeInnerExist = Value
        _items = Nothing
        OnPropertyChanged("StockTakeInnerExist")
      End If
    End Set
  End Property
  Public Overridable Property StockTakeUnit4Exist() As Boolean
    Get
      Return _stockTakeUnit4Exist
    End Get
    Set(ByVal Value As Boolean)
      If _stockTakeUnit4Exist = Nothing AndAlso Value = Nothing Then
        'do nothing
      ElseIf Not _stockTakeUnit4Exist = Nothing AndAlso Value = _stockTakeUnit4Exist Then
        'do nothing
      Else
        _stockTakeUnit4Exist = Value
        _items = Nothing
        OnPropertyChanged("StockTakeUnit4Exist")
      End If
    End Set
  End Property
  Public Overridable Property ItemID() As Nullable(Of Long)
    Get
      Return _itemID
    End Get
    Set(ByVal Value As Nullable(Of Long))
      If _itemID.HasValue = False AndAlso Value.HasValue = False Then
        'do nothing
      ElseIf _itemID.HasValue AndAlso _itemID.Value.Equals(Value) Then
        'do nothing
      Else
        _itemID = Value
        _items = Nothing
        OnPropertyChanged("ItemID")
      End If
    End Set
  End Property
  Public Overridable Property LinkedToSalesItem() As Boolean
    Get
      Return _linkedToSalesItem
    End Get
    Set(ByVal Value As Boolean)
      If _linkedToSalesItem = Nothing AndAlso Value = Nothing Then
        'do nothing
      ElseIf Not _linkedToSalesItem = Nothing AndAlso Value = _linkedToSalesItem Then
        'do nothing
      Else
        _linkedToSalesItem = Value
        _items = Nothing
        OnPropertyChanged("LinkedToSalesItem")
      End If
    End Set
  End Property
  Public Overridable Property InventoryUnitSame() As Boolean
    Get
      Return _inventoryUnitSame
    End Get
    Set(ByVal Value As Boolean)
      If _inventoryUnitSame = Nothing AndAlso Value = Nothing Then
        'do nothing
      ElseIf Not _inventoryUnitSame = Nothing AndAlso Value = _inventoryUnitSame Then
        'do nothing
      Else
        _inventoryUnitSame = Value
        _items = Nothing
        OnPropertyChanged("InventoryUnitSame")
      End If
    End Set
  End Property
  Public Overridable Property LowVariance() As Decimal
    Get
      Return _lowVariance
    End Get
    Set(ByVal Value As Decimal)
      If _lowVariance = Nothing AndAlso Value = Nothing Then
        'do nothing
      ElseIf Not _lowVariance = Nothing AndAlso Value = _lowVariance Then
        'do nothing
      Else
        _lowVariance = Value
        _items = Nothing
        OnPropertyChanged("LowVariance")
      End If
    End Set
  End Property
  Public Overridable Property HighVariance() As Decimal
    Get
      Return _highVariance
    End Get
    Set(ByVal Value As Decimal)
      If _highVariance = Nothing AndAlso Value = Nothing Then
        'do nothing
      ElseIf Not _highVariance = Nothing AndAlso Value = _highVariance Then
        'do nothing
      Else
        _highVariance = Value
        _items = Nothing
        OnPropertyChanged("HighVariance")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Like the other update flags, setting it raises the change and so clears the cached validation
  ''' and messages, even though Validate never reads it.
  ''' </summary>
  Public Overridable Property UpdateEntityItemStatus() As Boolean
    Get
      Return _updateEntityItemStatus
    End Get
    Set(ByVal Value As Boolean)
      If _updateEntityItemStatus = Nothing AndAlso Value = Nothing Then
        'do nothing
      ElseIf Not _updateEntityItemStatus = Nothing AndAlso Value = _updateEntityItemStatus Then
        'do nothing
      Else
        _updateEntityItemStatus = Value
        _items = Nothing
        OnPropertyChanged("UpdateEntityItemStatus")
      End If
    End Set
  End Property
  Public Overridable Property UpdateEntityItemWaste() As Boolean
    Get
      Return _updateEntityItemWaste
    End Get
    Set(ByVal Value As Boolean)
      If _updateEntityItemWaste = Nothing AndAlso Value = Nothing Then
        'do nothing
      ElseIf Not _updateEntityItemWaste = Nothing AndAlso Value = _updateEntityItemWaste Then
        'do nothing
      Else
        _updateEntityItemWaste = Value
        _items = Nothing
        OnPropertyChanged("UpdateEntityItemWaste")
      End If
    End Set
  End Property
  Public Overridable Property UpdateEntityItemPerformStockTake() As Boolean
    Get
      Return _updateEntityItemPerformStockTake
    End Get
    Set(ByVal Value As Boolean)
      If _updateEntityItemPerformStockTake = Nothing AndAlso Value = Nothing Then
        'do nothing
      ElseIf Not _updateEntityItemPerformStockTake = Nothing AndAlso Value = _updateEntityItemPerformStockTake Then
        'do nothing
      Else
        _updateEntityItemPerformStockTake = Value
        _items = Nothing
        OnPropertyChanged("UpdateEntityItemPerformStockTake")
      End If
    End Set
  End Property
  Public Overridable Property UpdateEntityItemPerformStockTakeExcludeCountType() As Boolean
    Get
      Return _updateEntityItemPerformStockTakeExcludeCountType
    End Get
    Set(ByVal Value As Boolean)
      If _updateEntityItemPerformStockTakeExcludeCountType = Nothing AndAlso Value = Nothing Then
        'do nothing
      ElseIf Not _updateEntityItemPerformStockTakeExcludeCountType = Nothing AndAlso Value = _updateEntityItemPerformStockTakeExcludeCountType Then
        'do nothing
      Else
        _updateEntityItemPerformStockTakeExcludeCountType = Value
        _items = Nothing
        OnPropertyChanged("UpdateEntityItemPerformStockTakeExcludeCountType")
      End If
    End Set
  End Property
  Public Overridable Property UpdateMissingReportingUnitToInventoryUnit() As Boolean
    Get
      Return _updateMissingReportingUnitToInventoryUnit
    End Get
    Set(ByVal Value As Boolean)
      If _updateMissingReportingUnitToInventoryUnit = Nothing AndAlso Value = Nothing Then
        'do nothing
      ElseIf Not _updateMissingReportingUnitToInventoryUnit = Nothing AndAlso Value = _updateMissingReportingUnitToInventoryUnit Then
        'do nothing
      Else
        _updateMissingReportingUnitToInventoryUnit = Value
        _items = Nothing
        OnPropertyChanged("UpdateMissingReportingUnitToInventoryUnit")
      End If
    End Set
  End Property
  Public Overridable Property UpdateEntityItemDisableInventoryUnitCount() As Boolean
    Get
      Return _updateEntityItemDisableInventoryUnitCount
    End Get
    Set(ByVal Value As Boolean)
      If _updateEntityItemDisableInventoryUnitCount = Nothing AndAlso Value = Nothing Then
        'do nothing
      ElseIf Not _updateEntityItemDisableInventoryUnitCount = Nothing AndAlso Value = _updateEntityItemDisableInventoryUnitCount Then
        'do nothing
      Else
        _updateEntityItemDisableInventoryUnitCount = Value
        _items = Nothing
        OnPropertyChanged("UpdateEntityItemDisableInventoryUnitCount")
      End If
    End Set
  End Property
  Public Overridable Property UpdateEntityItemDisableInnerUnitCount() As Boolean
    Get
      Return _updateEntityItemDisableInnerUnitCount
    End Get
    Set(ByVal Value As Boolean)
      If _updateEntityItemDisableInnerUnitCount = Nothing AndAlso Value = Nothing Then
        'do nothing
      ElseIf Not _updateEntityItemDisableInnerUnitCount = Nothing AndAlso Value = _updateEntityItemDisableInnerUnitCount Then
        'do nothing
      Else
        _updateEntityItemDisableInnerUnitCount = Value
        _items = Nothing
        OnPropertyChanged("UpdateEntityItemDisableInnerUnitCount")
      End If
    End Set
  End Property
  Public Overridable Property UpdateEntityItemDisableOuterUnitCount() As Boolean
    Get
      Return _updateEntityItemDisableOuterUnitCount
    End Get
    Set(ByVal Value As Boolean)
      If _updateEntityItemDisableOuterUnitCount = Nothing AndAlso Value = Nothing Then
        'do nothing
      ElseIf Not _updateEntityItemDisableOuterUnitCount = Nothing AndAlso Value = _updateEntityItemDisableOuterUnitCount Then
        'do nothing
      Else
        _updateEntityItemDisableOuterUnitCount = Value
        _items = Nothing
        OnPropertyChanged("UpdateEntityItemDisableOuterUnitCount")
      End If
    End Set
  End Property
  Public Overridable Property UpdateEntityItemDisableUnit4Count() As Boolean
    Get
      Return _updateEntityItemDisableUnit4Count
    End Get
    Set(ByVal Value As Boolean)
      If _updateEntityItemDisableUnit4Count = Nothing AndAlso Value = Nothing Then
        'do nothing
      ElseIf Not _updateEntityItemDisableUnit4Count = Nothing AndAlso Value = _updateEntityItemDisableUnit4Count Then
        'do nothing
      Else
        _updateEntityItemDisableUnit4Count = Value
        _items = Nothing
        OnPropertyChanged("UpdateEntityItemDisableUnit4Count")
      End If
    End Set
  End Property
  Public Overridable Property UpdateEntityItemStocktakeUnit4ID() As Boolean
    Get
      Return _updateEntityItemStocktakeUnit4ID
    End Get
    Set(ByVal Value As Boolean)
      If _updateEntityItemStocktakeUnit4ID = Nothing AndAlso Value = Nothing Then
        'do nothing
      ElseIf Not _updateEntityItemStocktakeUnit4ID = Nothing AndAlso Value = _updateEntityItemStocktakeUnit4ID Then
        'do nothing
      Else
        _updateEntityItemStocktakeUnit4ID = Value
        _items = Nothing
        OnPropertyChanged("UpdateEntityItemStocktakeUnit4ID")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Last of the flags. It closes the field order that the reader and dictionary constructors,
  ''' Items and PropertyInformation all follow.
  ''' </summary>
  Public Overridable Property InsertMissingProductCostClassifications() As Boolean
    Get
      Return _insertMissingProductCostClassifications
    End Get
    Set(ByVal Value As Boolean)
      If _insertMissingProductCostClassifications = Nothing AndAlso Value = Nothing Then
        'do nothing
      ElseIf Not _insertMissingProductCostClassifications = Nothing AndAlso Value = _insertMissingProductCostClassifications Then
        'do nothing
      Else
        _insertMissingProductCostClassifications = Value
        _items = Nothing
        OnPropertyChanged("InsertMissingProductCostClassifications")
      End If
    End Set
  End Property

#End Region

#End Region

#Region " Constructors "

  ''' <summary>
  ''' Leaves every field at its initializer. DefaultCost, ExpiryTimeDays/Hours and the variances
  ''' start at 0, not at the MinValue "not supplied" values used by the other sources.
  ''' </summary>
  Public Sub New()
    ' In VB, field initializers run right after MyBase.New, so the "N" defaults, BOMQty 1 and the
    ' True flags are in place when this constructor returns.
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Assigns fields directly, so no change events are raised. Items has not been built yet, so no
  ''' snapshot needs clearing. All String parameters are positional, so their order must match
  ''' this list exactly.
  ''' </summary>
  Public Sub New( _
    ByVal itemCode As String, _
    ByVal description As String, _
    ByVal itemType As String, _
    ByVal bomType As String, _
    ByVal group As String, _
    ByVal subGroup As String, _
    ByVal itemClass As String, _
    ByVal accountClass As String, _
    ByVal orderClass As String, _
    ByVal orderCategory As String, _
    ByVal salesCategory As String, _
    ByVal royaltyGroup As String, _
    ByVal stockTakeGroup As String, _
    ByVal barCode As String, _
    ByVal multiOrderItem As String, _
    ByVal status As String, _
    ByVal transferable As String, _
    ByVal waste As String, _
    ByVal easyOrderItem As String, _
    ByVal inventoryUnit As String, _
    ByVal purchaseUnit As String, _
    ByVal stockTakeOuter As String, _
    ByVal stockTakeInner As String, _
    ByVal stockTakeUnit4 As String, _
    ByVal reportingUnit As String, _
    ByVal defaultCost As Decimal, _
    ByVal taxable As String, _
    ByVal performStockCount As String, _
    ByVal countFrequencySpot As String, _
    ByVal countFrequencyDaily As String, _
    ByVal countFrequencyWeekly As String, _
    ByVal countFrequencyPeriod As String, _
    ByVal countFrequencyMonthly As String, _
    ByVal performForecast As String, _
    ByVal vendorCode As String, _
    ByVal brandMake As String, _
    ByVal flavour As String, _
    ByVal size As String, _
    ByVal expiryTimeDays As Integer, _
    ByVal expiryTimeHours As Integer, _
    ByVal brand As String, _
    ByVal outerBarcode As String, _
    ByVal disableInventoryUnitCount As String, _
    ByVal disableInnerUnitCount As String, _
    ByVal disableOuterUnitCount As String, _
    ByVal disableUnit4Count As String, _
    ByVal bOMQty As Double, _
    ByVal productCostClassificationDescription As String, _
    ByVal sampling As String, _
    ByVal uPTAutoCalc As String, _
    ByVal safetyStockAutoCalc As String, _
    ByVal autoDepleteByUPT As String, _
    ByVal isSuggestedItem As String, _
    ByVal groupID As Nullable(Of Long), _
    ByVal subGroupID As Nullable(Of Long), _
    ByVal itemClassID As Nullable(Of Long), _
    ByVal orderClassID As Nullable(Of Integer), _
    ByVal orderCategoryID As Nullable(Of Integer), _
    ByVal salesCategoryID As Nullable(Of Long), _
    ByVal royaltyGroupID As Nullable(Of Long), _
    ByVal stockTakeGroupID As Nullable(Of Long), _
    ByVal vendorID As Nullable(Of Long), _
    ByVal reportingUnitID As Nullable(Of Short), _
    ByVal brandID As Nullable(Of Integer), _
    ByVal stockTakeOuterDiffenentToInventoryUnit As Boolean, _
    ByVal stockTakeUnit4DiffenentToInventoryUnit As Boolean, _
    ByVal inventoryUnitExist As Boolean, _
    ByVal purchaseUnitExist As Boolean, _
    ByVal stockTakeOuterExist As Boolean, _
    ByVal stockTakeInnerExist As Boolean, _
    ByVal stockTakeUnit4Exist As Boolean, _
    ByVal itemID As Nullable(Of Long), _
    ByVal linkedToSalesItem As Boolean, _
    ByVal inventoryUnitSame As Boolean, _
    ByVal lowVariance As Decimal, _
    ByVal highVariance As Decimal, _
    ByVal updateEntityItemStatus As Boolean, _
    ByVal updateEntityItemPerformStockTake As Boolean, _
    ByVal updateEntityItemPerformStockTakeExcludeCountType As Boolean, _
    ByVal updateMissingReportingUnitToInventoryUnit As Boolean, _
    ByVal updateEntityItemDisableInventoryUnitCount As Boolean, _
    ByVal updateEntityItemDisableInnerUnitCount As Boolean, _
    ByVal updateEntityItemDisableOuterUnitCount As Boolean, _
    ByVal updateEntityItemDisableUnit4Count As Boolean, _
    ByVal updateEntityItemStocktakeUnit4ID As Boolean, _
    ByVal insertMissingProductCostClassifications As Boolean _
  )
    ' Field initializers run after this call and before the assignments below, so each field named
    ' in the parameter list ends with its argument, not its initializer.
    MyBase.New()

    _itemCode = itemCode
    _description = description
    _itemType = itemType
    _bomType = bomType
    _group = group
    _subGroup = subGroup
    _itemClass = itemClass
    _accountClass = accountClass
    _orderClass = orderClass
    _orderCategory = orderCategory
    _salesCategory = salesCategory
    _royaltyGroup = royaltyGroup
    _stockTakeGroup = stockTakeGroup
    _barCode = barCode
    _multiOrderItem = multiOrderItem
    _status = status
    _transferable = transferable
    _waste = waste
    ' The initializer's "N" is overwritten here too. Passing Nothing gives an EasyOrderItem that
    ' fails the Y/N check.
    _easyOrderItem = easyOrderItem
    _inventoryUnit = inventoryUnit
    _purchaseUnit = purchaseUnit
    _stockTakeOuter = stockTakeOuter
    _stockTakeInner = stockTakeInner
    _stockTakeUnit4 = stockTakeUnit4
    _reportingUnit = reportingUnit
    ' Pass Decimal.MinValue to mean no cost. A 0 is kept as a real cost of zero, and both pass
    ' validation.
    _defaultCost = defaultCost
    _taxable = taxable
    _performStockCount = performStockCount
    _countFrequencySpot = countFrequencySpot
    _countFrequencyDaily = countFrequencyDaily
    _countFrequencyWeekly = countFrequencyWeekly
    _countFrequencyPeriod = countFrequencyPeriod
    _countFrequencyMonthly = countFrequencyMonthly
    _performForecast = performForecast
    _vendorCode = vendorCode
    _brandMake = brandMake
    _flavour = flavour
    _size = size
    _expiryTimeDays = expiryTimeDays
    _expiryTimeHours = expiryTimeHours
    _brand = brand
    _outerBarcode = outerBarcode
    _disableInventoryUnitCount = disableInventoryUnitCount
    _disableInnerUnitCount = disableInnerUnitCount
    _disableOuterUnitCount = disableOuterUnitCount
    _disableUnit4Count = disableUnit4Count
    ' This path has no fallback, so pass a value above 0. A 0 here fails the BOMQty check.
    _bOMQty = bOMQty
    _productCostClassificationDescription = productCostClassificationDescription
    _sampling = sampling
    _uPTAutoCalc = uPTAutoCalc
    _safetyStockAutoCalc = safetyStockAutoCalc
    _autoDepleteByUPT = autoDepleteByUPT
    _isSuggestedItem = isSuggestedItem
    _groupID = groupID
    _subGroupID = subGroupID
    _itemClassID = itemClassID
    _orderClassID = orderClassID
    _orderCategoryID = orderCategoryID
    _salesCategoryID = salesCategoryID
    _royaltyGroupID = royaltyGroupID
    _stockTakeGroupID = stockTakeGroupID
    _vendorID = vendorID
    _reportingUnitID = reportingUnitID
    _brandID = brandID
    ' Pass True for no clash. False produces the "are the same" error whatever the unit names
    ' hold.
    _stockTakeOuterDiffenentToInventoryUnit = stockTakeOuterDiffenentToInventoryUnit
    _stockTakeUnit4DiffenentToInventoryUnit = stockTakeUnit4DiffenentToInventoryUnit
    ' The Exist flags are taken as given, and nothing here compares them with the unit names they
    ' describe.
    _inventoryUnitExist = inventoryUnitExist
    _purchaseUnitExist = purchaseUnitExist
    _stockTakeOuterExist = stockTakeOuterExist
    _stockTakeInnerExist = stockTakeInnerExist
    _stockTakeUnit4Exist = stockTakeUnit4Exist
    _itemID = itemID
    _linkedToSalesItem = linkedToSalesItem
    _inventoryUnitSame = inventoryUnitSame
    ' Pass Decimal.MinValue for a bound that is not supplied, or a value from -100 to 100
    ' inclusive.
    _lowVariance = lowVariance
    _highVariance = highVariance
    _updateEntityItemStatus = updateEntityItemStatus
    _updateEntityItemPerformStockTake = updateEntityItemPerformStockTake
    _updateEntityItemPerformStockTakeExcludeCountType = updateEntityItemPerformStockTakeExcludeCountType
    _updateMissingReportingUnitToInventoryUnit = updateMissingReportingUnitToInventoryUnit
    _updateEntityItemDisableInventoryUnitCount = updateEntityItemDisableInventoryUnitCount
    _updateEntityItemDisableInnerUnitCount = updateEntityItemDisableInnerUnitCount
    _updateEntityItemDisableOuterUnitCount = updateEntityItemDisableOuterUnitCount
    _updateEntityItemDisableUnit4Count = updateEntityItemDisableUnit4Count
    _updateEntityItemStocktakeUnit4ID = updateEntityItemStocktakeUnit4ID
    _insertMissingProductCostClassifications = insertMissingProductCostClassifications
  End Sub

#Region " Read Constructors "

  ''' <summary>
  ''' Closes the reader after loading. Use the two-argument form with False to keep reading
  ''' further rows.
  ''' </summary>
  Public Sub New( _
    ByVal reader As IDataReader)

    Me.New(reader, True)
  End Sub

  'This constructor uses an IDataReader to set the private variables with the values from
  'the database.
  Public Sub New( _
   ByVal reader As IDataReader, _
   ByVal closeAfterRead As Boolean)
    ' Reads the row the reader is currently on, so the caller must have advanced it with Read
    ' first.
    MyBase.New()

    ' Nothing here and String.Empty in the dictionary constructor behave the same in Validate,
    ' because IsNullOrEmpty and VB's string = and <> treat Nothing as an empty string.
    _itemCode = DataHelper.TryGetValueFromReader(reader, "ItemCode", CType(Nothing, String))
    _description = DataHelper.TryGetValueFromReader(reader, "Description", CType(Nothing, String))
    _itemType = DataHelper.TryGetValueFromReader(reader, "ItemType", CType(Nothing, String))
    _bomType = DataHelper.TryGetValueFromReader(reader, "BomType", CType(Nothing, String))
    _group = DataHelper.TryGetValueFromReader(reader, "Group", CType(Nothing, String))
    _subGroup = DataHelper.TryGetValueFromReader(reader, "SubGroup", CType(Nothing, String))
    _itemClass = DataHelper.TryGetValueFromReader(reader, "ItemClass", CType(Nothing, String))
    _accountClass = DataHelper.TryGetValueFromReader(reader, "AccountClass", CType(Nothing, String))
    _orderClass = DataHelper.TryGetValueFromReader(reader, "OrderClass", CType(Nothing, String))
    _orderCategory = DataHelper.TryGetValueFromReader(reader, "OrderCategory", CType(Nothing, String))
    _salesCategory = DataHelper.TryGetValueFromReader(reader, "SalesCategory", CType(Nothing, String))
    _royaltyGroup = DataHelper.TryGetValueFromReader(reader, "RoyaltyGroup", CType(Nothing, String))
    _stockTakeGroup = DataHelper.TryGetValueFromReader(reader, "StockTakeGroup", CType(Nothing, String))
    _barCode = DataHelper.TryGetValueFromReader(reader, "BarCode", CType(Nothing, String))
    _multiOrderItem = DataHelper.TryGetValueFromReader(reader, "MultiOrderItem", CType(Nothing, String))
    _status = DataHelper.TryGetValueFromReader(reader, "Status", CType(Nothing, String))
    _transferable = DataHelper.TryGetValueFromReader(reader, "Transferable", CType(Nothing, String))
    _waste = DataHelper.TryGetValueFromReader(reader, "Waste", CType(Nothing, String))
    ' "N" matches the field initializer so the required Y/N check passes when the column is
    ' absent. AutoDepleteByUPT and IsSuggestedItem use the same default below.
    _easyOrderItem = DataHelper.TryGetValueFromReader(reader, "EasyOrderItem", "N")
    _inventoryUnit = DataHelper.TryGetValueFromReader(reader, "InventoryUnit", CType(Nothing, String))
    _purchaseUnit = DataHelper.TryGetValueFromReader(reader, "PurchaseUnit", CType(Nothing, String))
    _stockTakeOuter = DataHelper.TryGetValueFromReader(reader, "StockTakeOuter", CType(Nothing, String))
    _stockTakeInner = DataHelper.TryGetValueFromReader(reader, "StockTakeInner", CType(Nothing, String))
    _stockTakeUnit4 = DataHelper.TryGetValueFromReader(reader, "StockTakeUnit4", CType(Nothing, String))
    _reportingUnit = DataHelper.TryGetValueFromReader(reader, "ReportingUnit", CType(Nothing, String))
    ' Decimal.MinValue is the value Validate skips as "not supplied". DefaultCost, LowVariance
    ' and HighVariance share this convention, and the expiry fields use Integer.MinValue.
    _defaultCost = DataHelper.TryGetValueFromReader(reader, "DefaultCost", Decimal.MinValue)
    _taxable = DataHelper.TryGetValueFromReader(reader, "Taxable", CType(Nothing, String))
    _performStockCount = DataHelper.TryGetValueFromReader(reader, "PerformStockCount", CType(Nothing, String))
    _countFrequencySpot = DataHelper.TryGetValueFromReader(reader, "CountFrequencySpot", CType(Nothing, String))
    _countFrequencyDaily = DataHelper.TryGetValueFromReader(reader, "CountFrequencyDaily", CType(Nothing, String))
    _countFrequencyWeekly = DataHelper.TryGetValueFromReader(reader, "CountFrequencyWeekly", CType(Nothing, String))
    _countFrequencyPeriod = DataHelper.TryGetValueFromReader(reader, "CountFrequencyPeriod", CType(Nothing, String))
    _countFrequencyMonthly = DataHelper.TryGetValueFromReader(reader, "CountFrequencyMonthly", CType(Nothing, String))
    _performForecast = DataHelper.TryGetValueFromReader(reader, "PerformForecast", CType(Nothing, String))
    _vendorCode = DataHelper.TryGetValueFromReader(reader, "VendorCode", CType(Nothing, String))
    _brandMake = DataHelper.TryGetValueFromReader(reader, "BrandMake", CType(Nothing, String))
    _flavour = DataHelper.TryGetValueFromReader(reader, "Flavour", CType(Nothing, String))
    _size = DataHelper.TryGetValueFromReader(reader, "Size", CType(Nothing, String))
    ' Integer.MinValue is the fallback Validate skips. A 0 fallback would instead pass as a real
    ' expiry of zero.
    _expiryTimeDays = DataHelper.TryGetValueFromReader(reader, "ExpiryTimeDays", Integer.MinValue)
    _expiryTimeHours = DataHelper.TryGetValueFromReader(reader, "ExpiryTimeHours", Integer.MinValue)
    _brand = DataHelper.TryGetValueFromReader(reader, "Brand", CType(Nothing, String))
    _outerBarcode = DataHelper.TryGetValueFromReader(reader, "OuterBarcode", CType(Nothing, String))
    _disableInventoryUnitCount = DataHelper.TryGetValueFromReader(reader, "DisableInventoryUnitCount", CType(Nothing, String))
    _disableInnerUnitCount = DataHelper.TryGetValueFromReader(reader, "DisableInnerUnitCount", CType(Nothing, String))
    _disableOuterUnitCount = DataHelper.TryGetValueFromReader(reader, "DisableOuterUnitCount", CType(Nothing, String))
    _disableUnit4Count = DataHelper.TryGetValueFromReader(reader, "DisableUnit4Count", CType(Nothing, String))
    ' 1.0 keeps BOMQty above the zero that Validate rejects.
    _bOMQty = DataHelper.TryGetValueFromReader(reader, "BOMQty", 1.0)
    _productCostClassificationDescription = DataHelper.TryGetValueFromReader(reader, "ProductCostClassificationDescription", CType(Nothing, String))
    _sampling = DataHelper.TryGetValueFromReader(reader, "Sampling", CType(Nothing, String))
    _uPTAutoCalc = DataHelper.TryGetValueFromReader(reader, "UPTAutoCalc", CType(Nothing, String))
    _safetyStockAutoCalc = DataHelper.TryGetValueFromReader(reader, "SafetyStockAutoCalc", CType(Nothing, String))
    _autoDepleteByUPT = DataHelper.TryGetValueFromReader(reader, "AutoDepleteByUPT", "N")
    _isSuggestedItem = DataHelper.TryGetValueFromReader(reader, "IsSuggestedItem", "N")
    ' ID fallbacks are Nullables with no value, which Validate reads as an unresolved name
    ' whenever the matching name is non-empty.
    _groupID = DataHelper.TryGetValueFromReader(reader, "GroupID", New Nullable(Of Long))
    _subGroupID = DataHelper.TryGetValueFromReader(reader, "SubGroupID", New Nullable(Of Long))
    _itemClassID = DataHelper.TryGetValueFromReader(reader, "ItemClassID", New Nullable(Of Long))
    _orderClassID = DataHelper.TryGetValueFromReader(reader, "OrderClassID", New Nullable(Of Integer))
    _orderCategoryID = DataHelper.TryGetValueFromReader(reader, "OrderCategoryID", New Nullable(Of Integer))
    _salesCategoryID = DataHelper.TryGetValueFromReader(reader, "SalesCategoryID", New Nullable(Of Long))
    _royaltyGroupID = DataHelper.TryGetValueFromReader(reader, "RoyaltyGroupID", New Nullable(Of Long))
    _stockTakeGroupID = DataHelper.TryGetValueFromReader(reader, "StockTakeGroupID", New Nullable(Of Long))
    _vendorID = DataHelper.TryGetValueFromReader(reader, "VendorID", New Nullable(Of Long))
    ' Read as Nullable(Of Short), the width the property and field use.
    _reportingUnitID = DataHelper.TryGetValueFromReader(reader, "ReportingUnitID", New Nullable(Of Short))
    _brandID = DataHelper.TryGetValueFromReader(reader, "BrandID", New Nullable(Of Integer))
    ' True defaults mean "no conflict", so only a source value of False raises the "are the
    ' same" errors.
    _stockTakeOuterDiffenentToInventoryUnit = DataHelper.TryGetValueFromReader(reader, "StockTakeOuterDiffenentToInventoryUnit", True)
    ' The column name keeps the Diffenent spelling of the property, so a source column needs
    ' exactly that spelling to be read.
    _stockTakeUnit4DiffenentToInventoryUnit = DataHelper.TryGetValueFromReader(reader, "StockTakeUnit4DiffenentToInventoryUnit", True)
    ' False defaults make any non-empty unit name fail validation unless the source sets its
    ' Exist flag.
    _inventoryUnitExist = DataHelper.TryGetValueFromReader(reader, "InventoryUnitExist", False)
    _purchaseUnitExist = DataHelper.TryGetValueFromReader(reader, "PurchaseUnitExist", False)
    _stockTakeOuterExist = DataHelper.TryGetValueFromReader(reader, "StockTakeOuterExist", False)
    _stockTakeInnerExist = DataHelper.TryGetValueFromReader(reader, "StockTakeInnerExist", False)
    _stockTakeUnit4Exist = DataHelper.TryGetValueFromReader(reader, "StockTakeUnit4Exist", False)
    ' Falls back to no value. Validate does not use it either way.
    _itemID = DataHelper.TryGetValueFromReader(reader, "ItemID", New Nullable(Of Long))
    ' A False fallback treats the item as unlinked, so an inactive Status passes unless the source
    ' reports a link.
    _linkedToSalesItem = DataHelper.TryGetValueFromReader(reader, "LinkedToSalesItem", False)
    ' A True fallback treats the inventory unit as unchanged.
    _inventoryUnitSame = DataHelper.TryGetValueFromReader(reader, "InventoryUnitSame", True)
    ' Both variance bounds fall back to Decimal.MinValue, the value Validate skips.
    _lowVariance = DataHelper.TryGetValueFromReader(reader, "LowVariance", Decimal.MinValue)
    _highVariance = DataHelper.TryGetValueFromReader(reader, "HighVariance", Decimal.MinValue)
    ' The update and insert flags fall back to False, and none of them affects Validate.
    _updateEntityItemStatus = DataHelper.TryGetValueFromReader(reader, "UpdateEntityItemStatus", False)
    _updateEntityItemPerformStockTake = DataHelper.TryGetValueFromReader(reader, "UpdateEntityItemPerformStockTake", False)
    _updateEntityItemPerformStockTakeExcludeCountType = DataHelper.TryGetValueFromReader(reader, "UpdateEntityItemPerformStockTakeExcludeCountType", False)
    _updateMissingReportingUnitToInventoryUnit = DataHelper.TryGetValueFromReader(reader, "UpdateMissingReportingUnitToInventoryUnit", False)
    _updateEntityItemDisableInventoryUnitCount = DataHelper.TryGetValueFromReader(reader, "UpdateEntityItemDisableInventoryUnitCount", False)
    _updateEntityItemDisableInnerUnitCount = DataHelper.TryGetValueFromReader(reader, "UpdateEntityItemDisableInnerUnitCount", False)
    _updateEntityItemDisableOuterUnitCount = DataHelper.TryGetValueFromReader(reader, "UpdateEntityItemDisableOuterUnitCount", False)
    _updateEntityItemDisableUnit4Count = DataHelper.TryGetValueFromReader(reader, "UpdateEntityItemDisableUnit4Count", False)
    _updateEntityItemStocktakeUnit4ID = DataHelper.TryGetValueFromReader(reader, "UpdateEntityItemStocktakeUnit4ID", False)
    _insertMissingProductCostClassifications = DataHelper.TryGetValueFromReader(reader, "InsertMissingProductCostClassifications", False)

    ' Closing here ends the reader for every later row, which is why the one-argument
    ' constructor suits single-row reads only.
    If closeAfterRead Then reader.Close()
  End Sub

#End Region
  ''' <summary>
  ''' Dictionary keys are the property names. Strings default to String.Empty here, where the
  ''' reader constructor uses Nothing.
  ''' </summary>
  Public Sub New( _
    ByVal dictionary As IDictionary)
    MyBase.New()

    ' Example: a row with no "Sampling" key gets "" and passes, because Sampling is optional. A
    ' row with no "Taxable" key gets "" and fails "Invalid Taxable".
    _itemCode = DataHelper.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
    ' Empty-string fallbacks fail the required checks just as Nothing does from the reader.
    ' Example: a missing Description key gives "Missing Description".
    _description = DataHelper.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
    _itemType = DataHelper.TryGetValueFromDictionary(dictionary, "ItemType", String.Empty)
    _bomType = DataHelper.TryGetValueFromDictionary(dictionary, "BomType", String.Empty)
    _group = DataHelper.TryGetValueFromDictionary(dictionary, "Group", String.Empty)
    _subGroup = DataHelper.TryGetValueFromDictionary(dictionary, "SubGroup", String.Empty)
    _itemClass = DataHelper.TryGetValueFromDictionary(dictionary, "ItemClass", String.Empty)
    _accountClass = DataHelper.TryGetValueFromDictionary(dictionary, "AccountClass", String.Empty)
    _orderClass = DataHelper.TryGetValueFromDictionary(dictionary, "OrderClass", String.Empty)
    _orderCategory = DataHelper.TryGetValueFromDictionary(dictionary, "OrderCategory", String.Empty)
    _salesCategory = DataHelper.TryGetValueFromDictionary(dictionary, "SalesCategory", String.Empty)
    _royaltyGroup = DataHelper.TryGetValueFromDictionary(dictionary, "RoyaltyGroup", String.Empty)
    _stockTakeGroup = DataHelper.TryGetValueFromDictionary(dictionary, "StockTakeGroup", String.Empty)
    _barCode = DataHelper.TryGetValueFromDictionary(dictionary, "BarCode", String.Empty)
    _multiOrderItem = DataHelper.TryGetValueFromDictionary(dictionary, "MultiOrderItem", String.Empty)
    _status = DataHelper.TryGetValueFromDictionary(dictionary, "Status", String.Empty)
    _transferable = DataHelper.TryGetValueFromDictionary(dictionary, "Transferable", String.Empty)
    _waste = DataHelper.TryGetValueFromDictionary(dictionary, "Waste", String.Empty)
    ' EasyOrderItem, AutoDepleteByUPT and IsSuggestedItem are the only strings here whose fallback
    ' is not String.Empty.
    _easyOrderItem = DataHelper.TryGetValueFromDictionary(dictionary, "EasyOrderItem", "N")
    _inventoryUnit = DataHelper.TryGetValueFromDictionary(dictionary, "InventoryUnit", String.Empty)
    _purchaseUnit = DataHelper.TryGetValueFromDictionary(dictionary, "PurchaseUnit", String.Empty)
    _stockTakeOuter = DataHelper.TryGetValueFromDictionary(dictionary, "StockTakeOuter", String.Empty)
    _stockTakeInner = DataHelper.TryGetValueFromDictionary(dictionary, "StockTakeInner", String.Empty)
    _stockTakeUnit4 = DataHelper.TryGetValueFromDictionary(dictionary, "StockTakeUnit4", String.Empty)
    _reportingUnit = DataHelper.TryGetValueFromDictionary(dictionary, "ReportingUnit", String.Empty)
    ' A missing DefaultCost key is skipped by Validate rather than read as a cost of zero.
    _defaultCost = DataHelper.TryGetValueFromDictionary(dictionary, "DefaultCost", Decimal.MinValue)
    _taxable = DataHelper.TryGetValueFromDictionary(dictionary, "Taxable", String.Empty)
    _performStockCount = DataHelper.TryGetValueFromDictionary(dictionary, "PerformStockCount", String.Empty)
    _countFrequencySpot = DataHelper.TryGetValueFromDictionary(dictionary, "CountFrequencySpot", String.Empty)
    _countFrequencyDaily = DataHelper.TryGetValueFromDictionary(dictionary, "CountFrequencyDaily", String.Empty)
    _countFrequencyWeekly = DataHelper.TryGetValueFromDictionary(dictionary, "CountFrequencyWeekly", String.Empty)
    _countFrequencyPeriod = DataHelper.TryGetValueFromDictionary(dictionary, "CountFrequencyPeriod", String.Empty)
    _countFrequencyMonthly = DataHelper.TryGetValueFromDictionary(dictionary, "CountFrequencyMonthly", String.Empty)
    _performForecast = DataHelper.TryGetValueFromDictionary(dictionary, "PerformForecast", String.Empty)
    _vendorCode = DataHelper.TryGetValueFromDictionary(dictionary, "VendorCode", String.Empty)
    _brandMake = DataHelper.TryGetValueFromDictionary(dictionary, "BrandMake", String.Empty)
    _flavour = DataHelper.TryGetValueFromDictionary(dictionary, "Flavour", String.Empty)
    _size = DataHelper.TryGetValueFromDictionary(dictionary, "Size", String.Empty)
    ' Integer.MinValue fallbacks for both expiry values, matching the reader constructor.
    _expiryTimeDays = DataHelper.TryGetValueFromDictionary(dictionary, "ExpiryTimeDays", Integer.MinValue)
    _expiryTimeHours = DataHelper.TryGetValueFromDictionary(dictionary, "ExpiryTimeHours", Integer.MinValue)
    _brand = DataHelper.TryGetValueFromDictionary(dictionary, "Brand", String.Empty)
    _outerBarcode = DataHelper.TryGetValueFromDictionary(dictionary, "OuterBarcode", String.Empty)
    _disableInventoryUnitCount = DataHelper.TryGetValueFromDictionary(dictionary, "DisableInventoryUnitCount", String.Empty)
    _disableInnerUnitCount = DataHelper.TryGetValueFromDictionary(dictionary, "DisableInnerUnitCount", String.Empty)
    _disableOuterUnitCount = DataHelper.TryGetValueFromDictionary(dictionary, "DisableOuterUnitCount", String.Empty)
    _disableUnit4Count = DataHelper.TryGetValueFromDictionary(dictionary, "DisableUnit4Count", String.Empty)
    ' The 1.0 fallback lets a missing BOMQty key pass the greater-than-zero check.
    _bOMQty = DataHelper.TryGetValueFromDictionary(dictionary, "BOMQty", 1.0)
    _productCostClassificationDescription = DataHelper.TryGetValueFromDictionary(dictionary, "ProductCostClassificationDescription", String.Empty)
    _sampling = DataHelper.TryGetValueFromDictionary(dictionary, "Sampling", String.Empty)
    _uPTAutoCalc = DataHelper.TryGetValueFromDictionary(dictionary, "UPTAutoCalc", String.Empty)
    _safetyStockAutoCalc = DataHelper.TryGetValueFromDictionary(dictionary, "SafetyStockAutoCalc", String.Empty)
    _autoDepleteByUPT = DataHelper.TryGetValueFromDictionary(dictionary, "AutoDepleteByUPT", "N")
    _isSuggestedItem = DataHelper.TryGetValueFromDictionary(dictionary, "IsSuggestedItem", "N")
    ' A missing ID key leaves the ID empty. Example: Group "Dairy" with no GroupID key fails
    ' "Group 'Dairy' does not exist".
    _groupID = DataHelper.TryGetValueFromDictionary(dictionary, "GroupID", New Nullable(Of Long))
    _subGroupID = DataHelper.TryGetValueFromDictionary(dictionary, "SubGroupID", New Nullable(Of Long))
    _itemClassID = DataHelper.TryGetValueFromDictionary(dictionary, "ItemClassID", New Nullable(Of Long))
    _orderClassID = DataHelper.TryGetValueFromDictionary(dictionary, "OrderClassID", New Nullable(Of Integer))
    _orderCategoryID = DataHelper.TryGetValueFromDictionary(dictionary, "OrderCategoryID", New Nullable(Of Integer))
    _salesCategoryID = DataHelper.TryGetValueFromDictionary(dictionary, "SalesCategoryID", New Nullable(Of Long))
    _royaltyGroupID = DataHelper.TryGetValueFromDictionary(dictionary, "RoyaltyGroupID", New Nullable(Of Long))
    _stockTakeGroupID = DataHelper.TryGetValueFromDictionary(dictionary, "StockTakeGroupID", New Nullable(Of Long))
    _vendorID = DataHelper.TryGetValueFromDictionary(dictionary, "VendorID", New Nullable(Of Long))
    _reportingUnitID = DataHelper.TryGetValueFromDictionary(dictionary, "ReportingUnitID", New Nullable(Of Short))
    _brandID = DataHelper.TryGetValueFromDictionary(dictionary, "BrandID", New Nullable(Of Integer))
    ' True fallbacks, as in the reader constructor: a missing key means no clash.
    _stockTakeOuterDiffenentToInventoryUnit = DataHelper.TryGetValueFromDictionary(dictionary, "StockTakeOuterDiffenentToInventoryUnit", True)
    _stockTakeUnit4DiffenentToInventoryUnit = DataHelper.TryGetValueFromDictionary(dictionary, "StockTakeUnit4DiffenentToInventoryUnit", True)
    ' False fallbacks. Example: a non-empty InventoryUnit with no InventoryUnitExist key fails.
    _inventoryUnitExist = DataHelper.TryGetValueFromDictionary(dictionary, "InventoryUnitExist", False)
    _purchaseUnitExist = DataHelper.TryGetValueFromDictionary(dictionary, "PurchaseUnitExist", False)
    _stockTakeOuterExist = DataHelper.TryGetValueFromDictionary(dictionary, "StockTakeOuterExist", False)
    _stockTakeInnerExist = DataHelper.TryGetValueFromDictionary(dictionary, "StockTakeInnerExist", False)
    _stockTakeUnit4Exist = DataHelper.TryGetValueFromDictionary(dictionary, "StockTakeUnit4Exist", False)
    _itemID = DataHelper.TryGetValueFromDictionary(dictionary, "ItemID", New Nullable(Of Long))
    _linkedToSalesItem = DataHelper.TryGetValueFromDictionary(dictionary, "LinkedToSalesItem", False)
    ' A True fallback means a missing key leaves the inventory unit treated as unchanged.
    _inventoryUnitSame = DataHelper.TryGetValueFromDictionary(dictionary, "InventoryUnitSame", True)
    ' MinValue fallbacks skip both variance checks when the keys are absent.
    _lowVariance = DataHelper.TryGetValueFromDictionary(dictionary, "LowVariance", Decimal.MinValue)
    _highVariance = DataHelper.TryGetValueFromDictionary(dictionary, "HighVariance", Decimal.MinValue)
    ' The update and insert flags fall back to False.
    _updateEntityItemStatus = DataHelper.TryGetValueFromDictionary(dictionary, "UpdateEntityItemStatus", False)
    _updateEntityItemPerformStockTake = DataHelper.TryGetValueFromDictionary(dictionary, "UpdateEntityItemPerformStockTake", False)
    _updateEntityItemPerformStockTakeExcludeCountType = DataHelper.TryGetValueFromDictionary(dictionary, "UpdateEntityItemPerformStockTakeExcludeCountType", False)
    _updateMissingReportingUnitToInventoryUnit = DataHelper.TryGetValueFromDictionary(dictionary, "UpdateMissingReportingUnitToInventoryUnit", False)
    _updateEntityItemDisableInventoryUnitCount = DataHelper.TryGetValueFromDictionary(dictionary, "UpdateEntityItemDisableInventoryUnitCount", False)
    _updateEntityItemDisableInnerUnitCount = DataHelper.TryGetValueFromDictionary(dictionary, "UpdateEntityItemDisableInnerUnitCount", False)
    _updateEntityItemDisableOuterUnitCount = DataHelper.TryGetValueFromDictionary(dictionary, "UpdateEntityItemDisableOuterUnitCount", False)
    _updateEntityItemDisableUnit4Count = DataHelper.TryGetValueFromDictionary(dictionary, "UpdateEntityItemDisableUnit4Count", False)
    _updateEntityItemStocktakeUnit4ID = DataHelper.TryGetValueFromDictionary(dictionary, "UpdateEntityItemStocktakeUnit4ID", False)
    _insertMissingProductCostClassifications = DataHelper.TryGetValueFromDictionary(dictionary, "InsertMissingProductCostClassifications", False)

  End Sub

  ' Performs a deep Copy of the object.
  Public Sub New(ByVal source As InventoryItemMasterImport)
    ' Copies through the property setters, so a change event is raised for each value that
    ' differs from this new instance's initial state. RecordNumber, FieldCountCorrect,
    ' RecordImported, ExternalValidator and the validation state are not copied.
    MyBase.New()
    ' These setters are Overridable, so in a subclass the overrides run here before the subclass's
    ' own constructor body. Each value that differs from this instance's starting state also
    ' clears Items and the validation state.
    Me.ItemCode = source.ItemCode
    Me.Description = source.Description
    Me.ItemType = source.ItemType
    Me.BomType = source.BomType
    Me.Group = source.Group
    Me.SubGroup = source.SubGroup
    Me.ItemClass = source.ItemClass
    Me.AccountClass = source.AccountClass
    Me.OrderClass = source.OrderClass
    Me.OrderCategory = source.OrderCategory
    Me.SalesCategory = source.SalesCategory
    Me.RoyaltyGroup = source.RoyaltyGroup
    Me.StockTakeGroup = source.StockTakeGroup
    Me.BarCode = source.BarCode
    Me.MultiOrderItem = source.MultiOrderItem
    Me.Status = source.Status
    Me.Transferable = source.Transferable
    Me.Waste = source.Waste
    ' "N" equals the initializer, so copying it raises nothing, while a source "Y" raises a
    ' change.
    Me.EasyOrderItem = source.EasyOrderItem
    Me.InventoryUnit = source.InventoryUnit
    Me.PurchaseUnit = source.PurchaseUnit
    Me.StockTakeOuter = source.StockTakeOuter
    Me.StockTakeInner = source.StockTakeInner
    Me.StockTakeUnit4 = source.StockTakeUnit4
    Me.ReportingUnit = source.ReportingUnit
    ' A source DefaultCost of Decimal.MinValue differs from the 0 initializer, so it raises a
    ' change and copies the not-supplied marker as it stands.
    Me.DefaultCost = source.DefaultCost
    Me.Taxable = source.Taxable
    Me.PerformStockCount = source.PerformStockCount
    Me.CountFrequencySpot = source.CountFrequencySpot
    Me.CountFrequencyDaily = source.CountFrequencyDaily
    Me.CountFrequencyWeekly = source.CountFrequencyWeekly
    Me.CountFrequencyPeriod = source.CountFrequencyPeriod
    Me.CountFrequencyMonthly = source.CountFrequencyMonthly
    Me.PerformForecast = source.PerformForecast
    Me.VendorCode = source.VendorCode
    Me.BrandMake = source.BrandMake
    Me.Flavour = source.Flavour
    Me.Size = source.Size
    Me.ExpiryTimeDays = source.ExpiryTimeDays
    Me.ExpiryTimeHours = source.ExpiryTimeHours
    Me.Brand = source.Brand
    Me.OuterBarcode = source.OuterBarcode
    Me.DisableInventoryUnitCount = source.DisableInventoryUnitCount
    Me.DisableInnerUnitCount = source.DisableInnerUnitCount
    Me.DisableOuterUnitCount = source.DisableOuterUnitCount
    Me.DisableUnit4Count = source.DisableUnit4Count
    ' A source BOMQty of 1 matches the initializer and raises nothing.
    Me.BOMQty = source.BOMQty
    Me.ProductCostClassificationDescription = source.ProductCostClassificationDescription
    Me.Sampling = source.Sampling
    Me.UPTAutoCalc = source.UPTAutoCalc
    Me.SafetyStockAutoCalc = source.SafetyStockAutoCalc
    Me.AutoDepleteByUPT = source.AutoDepleteByUPT
    Me.IsSuggestedItem = source.IsSuggestedItem
    ' A source ID with no value meets an empty field and raises nothing, while a source ID with a
    ' value is assigned and raises a change.
    Me.GroupID = source.GroupID
    Me.SubGroupID = source.SubGroupID
    Me.ItemClassID = source.ItemClassID
    Me.OrderClassID = source.OrderClassID
    Me.OrderCategoryID = source.OrderCategoryID
    Me.SalesCategoryID = source.SalesCategoryID
    Me.RoyaltyGroupID = source.RoyaltyGroupID
    Me.StockTakeGroupID = source.StockTakeGroupID
    Me.VendorID = source.VendorID
    Me.ReportingUnitID = source.ReportingUnitID
    Me.BrandID = source.BrandID
    ' True matches the initializer, so only a source False raises a change here.
    Me.StockTakeOuterDiffenentToInventoryUnit = source.StockTakeOuterDiffenentToInventoryUnit
    Me.StockTakeUnit4DiffenentToInventoryUnit = source.StockTakeUnit4DiffenentToInventoryUnit
    Me.InventoryUnitExist = source.InventoryUnitExist
    Me.PurchaseUnitExist = source.PurchaseUnitExist
    Me.StockTakeOuterExist = source.StockTakeOuterExist
    Me.StockTakeInnerExist = source.StockTakeInnerExist
    Me.StockTakeUnit4Exist = source.StockTakeUnit4Exist
    Me.ItemID = source.ItemID
    Me.LinkedToSalesItem = source.LinkedToSalesItem
    Me.InventoryUnitSame = source.InventoryUnitSame
    Me.LowVariance = source.LowVariance
    Me.HighVariance = source.HighVariance
    Me.UpdateEntityItemStatus = source.UpdateEntityItemStatus
    Me.UpdateEntityItemWaste = source.UpdateEntityItemWaste
    Me.UpdateEntityItemPerformStockTake = source.UpdateEntityItemPerformStockTake
    Me.UpdateEntityItemPerformStockTakeExcludeCountType = source.UpdateEntityItemPerformStockTakeExcludeCountType
    Me.UpdateMissingReportingUnitToInventoryUnit = source.UpdateMissingReportingUnitToInventoryUnit
    Me.UpdateEntityItemDisableInventoryUnitCount = source.UpdateEntityItemDisableInventoryUnitCount
    Me.UpdateEntityItemDisableInnerUnitCount = source.UpdateEntityItemDisableInnerUnitCount
    Me.UpdateEntityItemDisableOuterUnitCount = source.UpdateEntityItemDisableOuterUnitCount
    Me.UpdateEntityItemDisableUnit4Count = source.UpdateEntityItemDisableUnit4Count
    Me.UpdateEntityItemStocktakeUnit4ID = source.UpdateEntityItemStocktakeUnit4ID
    Me.InsertMissingProductCostClassifications = source.InsertMissingProductCostClassifications
  End Sub

  ''' <summary>
  ''' Cached snapshot of the field values for Items. Setters that assign Nothing to it force a
  ''' rebuild on the next read.
  ''' </summary>
  Private _items As Generic.Dictionary(Of String, Object)
  ''' <summary>
  ''' XmlSerializer cannot handle the dictionary, so this attribute keeps Items out of XML output.
  ''' Items overrides the base member, so code that reads Items through EntityBase gets this
  ''' snapshot.
  ''' </summary>
  <Xml.Serialization.XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)

    Get
      ' Values are boxed when the snapshot is built. Dictionary.Add throws on a repeated key, so
      ' each name must appear only once.
      If _items Is Nothing Then
        ' The snapshot reads the private fields, not the properties, so an overriding property in
        ' a subclass does not change what appears here.
        _items = New Generic.Dictionary(Of String, Object)
        ' Values are captured at build time. A later setter clears the snapshot rather than
        ' updating it, so a dictionary a caller already holds keeps the old values.
        _items.Add("ItemCode", _itemCode)
        _items.Add("Description", _description)
        _items.Add("ItemType", _itemType)
        _items.Add("BomType", _bomType)
        _items.Add("Group", _group)
        _items.Add("SubGroup", _subGroup)
        _items.Add("ItemClass", _itemClass)
        _items.Add("AccountClass", _accountClass)
        _items.Add("OrderClass", _orderClass)
        _items.Add("OrderCategory", _orderCategory)
        _items.Add("SalesCategory", _salesCategory)
        _items.Add("RoyaltyGroup", _royaltyGroup)
        _items.Add("StockTakeGroup", _stockTakeGroup)
        _items.Add("BarCode", _barCode)
        _items.Add("MultiOrderItem", _multiOrderItem)
        _items.Add("Status", _status)
        _items.Add("Transferable", _transferable)
        _items.Add("Waste", _waste)
        _items.Add("EasyOrderItem", _easyOrderItem)
        _items.Add("InventoryUnit", _inventoryUnit)
        _items.Add("PurchaseUnit", _purchaseUnit)
        _items.Add("StockTakeOuter", _stockTakeOuter)
        _items.Add("StockTakeInner", _stockTakeInner)
        _items.Add("StockTakeUnit4", _stockTakeUnit4)
        _items.Add("ReportingUnit", _reportingUnit)
        ' Boxed Decimal. A DefaultCost that was not supplied appears as Decimal.MinValue, not as
        ' Nothing.
        _items.Add("DefaultCost", _defaultCost)
        _items.Add("Taxable", _taxable)
        _items.Add("PerformStockCount", _performStockCount)
        _items.Add("CountFrequencySpot", _countFrequencySpot)
        _items.Add("CountFrequencyDaily", _countFrequencyDaily)
        _items.Add("CountFrequencyWeekly", _countFrequencyWeekly)
        _items.Add("CountFrequencyPeriod", _countFrequencyPeriod)
        _items.Add("CountFrequencyMonthly", _countFrequencyMonthly)
        _items.Add("PerformForecast", _performForecast)
        _items.Add("VendorCode", _vendorCode)
        _items.Add("BrandMake", _brandMake)
        _items.Add("Flavour", _flavour)
        _items.Add("Size", _size)
        _items.Add("ExpiryTimeDays", _expiryTimeDays)
        _items.Add("ExpiryTimeHours", _expiryTimeHours)
        _items.Add("Brand", _brand)
        _items.Add("OuterBarcode", _outerBarcode)
        _items.Add("DisableInventoryUnitCount", _disableInventoryUnitCount)
        _items.Add("DisableInnerUnitCount", _disableInnerUnitCount)
        _items.Add("DisableOuterUnitCount", _disableOuterUnitCount)
        _items.Add("DisableUnit4Count", _disableUnit4Count)
        ' Boxed as Double, matching the field.
        _items.Add("BOMQty", _bOMQty)
        _items.Add("ProductCostClassificationDescription", _productCostClassificationDescription)
        _items.Add("Sampling", _sampling)
        _items.Add("UPTAutoCalc", _uPTAutoCalc)
        _items.Add("SafetyStockAutoCalc", _safetyStockAutoCalc)
        _items.Add("AutoDepleteByUPT", _autoDepleteByUPT)
        _items.Add("IsSuggestedItem", _isSuggestedItem)
        ' Boxing a Nullable with no value gives Nothing, and one with a value gives a boxed Long,
        ' so this entry is Nothing or a Long, never a boxed Nullable.
        _items.Add("GroupID", _groupID)
        _items.Add("SubGroupID", _subGroupID)
        _items.Add("ItemClassID", _itemClassID)
        _items.Add("OrderClassID", _orderClassID)
        _items.Add("OrderCategoryID", _orderCategoryID)
        _items.Add("SalesCategoryID", _salesCategoryID)
        _items.Add("RoyaltyGroupID", _royaltyGroupID)
        _items.Add("StockTakeGroupID", _stockTakeGroupID)
        _items.Add("VendorID", _vendorID)
        ' Boxed as Short when present, and Nothing otherwise.
        _items.Add("ReportingUnitID", _reportingUnitID)
        _items.Add("BrandID", _brandID)
        _items.Add("StockTakeOuterDiffenentToInventoryUnit", _stockTakeOuterDiffenentToInventoryUnit)
        _items.Add("StockTakeUnit4DiffenentToInventoryUnit", _stockTakeUnit4DiffenentToInventoryUnit)
        _items.Add("InventoryUnitExist", _inventoryUnitExist)
        _items.Add("PurchaseUnitExist", _purchaseUnitExist)
        _items.Add("StockTakeOuterExist", _stockTakeOuterExist)
        _items.Add("StockTakeInnerExist", _stockTakeInnerExist)
        _items.Add("StockTakeUnit4Exist", _stockTakeUnit4Exist)
        _items.Add("ItemID", _itemID)
        _items.Add("LinkedToSalesItem", _linkedToSalesItem)
        _items.Add("InventoryUnitSame", _inventoryUnitSame)
        _items.Add("LowVariance", _lowVariance)
        _items.Add("HighVariance", _highVariance)
        _items.Add("UpdateEntityItemStatus", _updateEntityItemStatus)
        _items.Add("UpdateEntityItemPerformStockTake", _updateEntityItemPerformStockTake)
        _items.Add("UpdateEntityItemPerformStockTakeExcludeCountType", _updateEntityItemPerformStockTakeExcludeCountType)
        _items.Add("UpdateMissingReportingUnitToInventoryUnit", _updateMissingReportingUnitToInventoryUnit)
        _items.Add("UpdateEntityItemDisableInventoryUnitCount", _updateEntityItemDisableInventoryUnitCount)
        _items.Add("UpdateEntityItemDisableInnerUnitCount", _updateEntityItemDisableInnerUnitCount)
        _items.Add("UpdateEntityItemDisableOuterUnitCount", _updateEntityItemDisableOuterUnitCount)
        _items.Add("UpdateEntityItemDisableUnit4Count", _updateEntityItemDisableUnit4Count)
        _items.Add("UpdateEntityItemStocktakeUnit4ID", _updateEntityItemStocktakeUnit4ID)
        _items.Add("InsertMissingProductCostClassifications", _insertMissingProductCostClassifications)
      End If
      ' Callers get the cached dictionary itself. Entries they change stay changed until a setter
      ' clears the cache, and those changes never reach the fields.
      Return _items
    End Get
  End Property


#End Region

#Region " Static Properties "
  ''' <summary>
  ''' Built on first use and then shared by every caller.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As InventoryItemMasterImport
  ''' <summary>
  ''' Every caller receives the same instance, so changing its properties, or reading IsValid on
  ''' it, affects all callers. It fails validation because ItemCode is empty.
  ''' </summary>
  Public Shared ReadOnly Property Empty() As InventoryItemMasterImport
    Get
      ' Built and filled only on the first read. Later reads go straight to the return, so the
      ' assignments below run once.
      If _empty Is Nothing Then
        _empty = New InventoryItemMasterImport
        ' Assignments go through the setters, so each value that differs from the initializer
        ' raises a change event on the shared instance.
        With _empty

          ' Nothing to "" counts as a change for the string setters, so each of these lines raises
          ' the event and clears Items on the shared instance.
          .ItemCode = String.Empty
          .Description = String.Empty
          .ItemType = String.Empty
          .BomType = String.Empty
          .Group = String.Empty
          .SubGroup = String.Empty
          .ItemClass = String.Empty
          .AccountClass = String.Empty
          .OrderClass = String.Empty
          .OrderCategory = String.Empty
          .SalesCategory = String.Empty
          .RoyaltyGroup = String.Empty
          .StockTakeGroup = String.Empty
          .BarCode = String.Empty
          .MultiOrderItem = String.Empty
          .Status = String.Empty
          .Transferable = String.Empty
          .Waste = String.Empty
          ' Matches the initializer, so this line raises nothing.
          .EasyOrderItem = "N"
          .InventoryUnit = String.Empty
          .PurchaseUnit = String.Empty
          .StockTakeOuter = String.Empty
          .StockTakeInner = String.Empty
          .StockTakeUnit4 = String.Empty
          .ReportingUnit = String.Empty
          ' MinValue marks "not supplied", matching the reader and dictionary defaults rather
          ' than the 0 initializer.
          .DefaultCost = Decimal.MinValue
          .Taxable = String.Empty
          .PerformStockCount = String.Empty
          .CountFrequencySpot = String.Empty
          .CountFrequencyDaily = String.Empty
          .CountFrequencyWeekly = String.Empty
          .CountFrequencyPeriod = String.Empty
          .CountFrequencyMonthly = String.Empty
          .PerformForecast = String.Empty
          .VendorCode = String.Empty
          .BrandMake = String.Empty
          .Flavour = String.Empty
          .Size = String.Empty
          .ExpiryTimeDays = Integer.MinValue
          .ExpiryTimeHours = Integer.MinValue
          .Brand = String.Empty
          .OuterBarcode = String.Empty
          .DisableInventoryUnitCount = String.Empty
          .DisableInnerUnitCount = String.Empty
          .DisableOuterUnitCount = String.Empty
          .DisableUnit4Count = String.Empty
          ' Kept at 1 because Validate rejects a BOMQty of 0 or less.
          .BOMQty = 1
          .ProductCostClassificationDescription = String.Empty
          .Sampling = String.Empty
          .UPTAutoCalc = String.Empty
          .SafetyStockAutoCalc = String.Empty
          .AutoDepleteByUPT = "N"
          .IsSuggestedItem = "N"
          ' Assigning an empty Nullable over an empty field takes the first branch and raises
          ' nothing.
          .GroupID = New Nullable(Of Long)
          .SubGroupID = New Nullable(Of Long)
          .ItemClassID = New Nullable(Of Long)
          .OrderClassID = New Nullable(Of Integer)
          .OrderCategoryID = New Nullable(Of Integer)
          .SalesCategoryID = New Nullable(Of Long)
          .RoyaltyGroupID = New Nullable(Of Long)
          .StockTakeGroupID = New Nullable(Of Long)
          .VendorID = New Nullable(Of Long)
          .ReportingUnitID = New Nullable(Of Short)
          .BrandID = New Nullable(Of Integer)
          ' True matches the initializer, so no event is raised. The Exist and update flags below
          ' likewise match their False initializers.
          .StockTakeOuterDiffenentToInventoryUnit = True
          .StockTakeUnit4DiffenentToInventoryUnit = True
          .InventoryUnitExist = False
          .PurchaseUnitExist = False
          .StockTakeOuterExist = False
          .StockTakeInnerExist = False
          .StockTakeUnit4Exist = False
          .ItemID = New Nullable(Of Long)
          .LinkedToSalesItem = False
          .InventoryUnitSame = True
          ' Both bounds differ from the 0 initializer, so each raises a change and ends at the
          ' not-supplied marker.
          .LowVariance = Decimal.MinValue
          .HighVariance = Decimal.MinValue
          .UpdateEntityItemStatus = False
          .UpdateEntityItemPerformStockTake = False
          .UpdateEntityItemPerformStockTakeExcludeCountType = False
          .UpdateMissingReportingUnitToInventoryUnit = False
          .UpdateEntityItemDisableInventoryUnitCount = False
          .UpdateEntityItemDisableInnerUnitCount = False
          .UpdateEntityItemDisableOuterUnitCount = False
          .UpdateEntityItemDisableUnit4Count = False
          .UpdateEntityItemStocktakeUnit4ID = False
          .InsertMissingProductCostClassifications = False
        End With
      End If
      Return _empty
    End Get
  End Property
#End Region

#Region " Property Information "

  ''' <summary>
  ''' Builds a new collection on every call, in field order. Type.GetProperty returns Nothing when
  ''' no public property has the given name, so a renamed property must also be renamed here.
  ''' </summary>
  Public Shared Function PropertyInformation() As PropertyInfoCollection
    ' Filled in the same order as the fields, the reader columns and the Items keys.
    Dim infoList As New PropertyInfoCollection
    ' Names this class explicitly, so even when called for a subclass the list describes this
    ' class's properties.
    Dim thisType As Type = GetType(InventoryItemMasterImport)
    ' GetProperty matches names case-sensitively and finds public instance properties only, so
    ' each name here must match the declaration exactly.
    infoList.Add(thisType.GetProperty("ItemCode"))
    infoList.Add(thisType.GetProperty("Description"))
    infoList.Add(thisType.GetProperty("ItemType"))
    infoList.Add(thisType.GetProperty("BomType"))
    infoList.Add(thisType.GetProperty("Group"))
    infoList.Add(thisType.GetProperty("SubGroup"))
    infoList.Add(thisType.GetProperty("ItemClass"))
    infoList.Add(thisType.GetProperty("AccountClass"))
    infoList.Add(thisType.GetProperty("OrderClass"))
    infoList.Add(thisType.GetProperty("OrderCategory"))
    infoList.Add(thisType.GetProperty("SalesCategory"))
    infoList.Add(thisType.GetProperty("RoyaltyGroup"))
    infoList.Add(thisType.GetProperty("StockTakeGroup"))
    infoList.Add(thisType.GetProperty("BarCode"))
    infoList.Add(thisType.GetProperty("MultiOrderItem"))
    infoList.Add(thisType.GetProperty("Status"))
    infoList.Add(thisType.GetProperty("Transferable"))
    infoList.Add(thisType.GetProperty("Waste"))
    infoList.Add(thisType.GetProperty("EasyOrderItem"))
    infoList.Add(thisType.GetProperty("InventoryUnit"))
    infoList.Add(thisType.GetProperty("PurchaseUnit"))
    infoList.Add(thisType.GetProperty("StockTakeOuter"))
    infoList.Add(thisType.GetProperty("StockTakeInner"))
    infoList.Add(thisType.GetProperty("StockTakeUnit4"))
    infoList.Add(thisType.GetProperty("ReportingUnit"))
    infoList.Add(thisType.GetProperty("DefaultCost"))
    infoList.Add(thisType.GetProperty("Taxable"))
    infoList.Add(thisType.GetProperty("PerformStockCount"))
    infoList.Add(thisType.GetProperty("CountFrequencySpot"))
    infoList.Add(thisType.GetProperty("CountFrequencyDaily"))
    infoList.Add(thisType.GetProperty("CountFrequencyWeekly"))
    infoList.Add(thisType.GetProperty("CountFrequencyPeriod"))
    infoList.Add(thisType.GetProperty("CountFrequencyMonthly"))
    infoList.Add(thisType.GetProperty("PerformForecast"))
    infoList.Add(thisType.GetProperty("VendorCode"))
    infoList.Add(thisType.GetProperty("BrandMake"))
    infoList.Add(thisType.GetProperty("Flavour"))
    infoList.Add(thisType.GetProperty("Size"))
    infoList.Add(thisType.GetProperty("ExpiryTimeDays"))
    infoList.Add(thisType.GetProperty("ExpiryTimeHours"))
    infoList.Add(thisType.GetProperty("Brand"))
    infoList.Add(thisType.GetProperty("OuterBarcode"))
    infoList.Add(thisType.GetProperty("DisableInventoryUnitCount"))
    infoList.Add(thisType.GetProperty("DisableInnerUnitCount"))
    infoList.Add(thisType.GetProperty("DisableOuterUnitCount"))
    infoList.Add(thisType.GetProperty("DisableUnit4Count"))
    infoList.Add(thisType.GetProperty("BOMQty"))
    infoList.Add(thisType.GetProperty("ProductCostClassificationDescription"))
    infoList.Add(thisType.GetProperty("Sampling"))
    infoList.Add(thisType.GetProperty("UPTAutoCalc"))
    infoList.Add(thisType.GetProperty("SafetyStockAutoCalc"))
    infoList.Add(thisType.GetProperty("AutoDepleteByUPT"))
    infoList.Add(thisType.GetProperty("IsSuggestedItem"))
    infoList.Add(thisType.GetProperty("GroupID"))
    infoList.Add(thisType.GetProperty("SubGroupID"))
    infoList.Add(thisType.GetProperty("ItemClassID"))
    infoList.Add(thisType.GetProperty("OrderClassID"))
    infoList.Add(thisType.GetProperty("OrderCategoryID"))
    infoList.Add(thisType.GetProperty("SalesCategoryID"))
    infoList.Add(thisType.GetProperty("RoyaltyGroupID"))
    infoList.Add(thisType.GetProperty("StockTakeGroupID"))
    infoList.Add(thisType.GetProperty("VendorID"))
    infoList.Add(thisType.GetProperty("ReportingUnitID"))
    infoList.Add(thisType.GetProperty("BrandID"))
    ' Uses the Diffenent spelling. Any other spelling would make GetProperty return Nothing.
    infoList.Add(thisType.GetProperty("StockTakeOuterDiffenentToInventoryUnit"))
    infoList.Add(thisType.GetProperty("StockTakeUnit4DiffenentToInventoryUnit"))
    infoList.Add(thisType.GetProperty("InventoryUnitExist"))
    infoList.Add(thisType.GetProperty("PurchaseUnitExist"))
    infoList.Add(thisType.GetProperty("StockTakeOuterExist"))
    infoList.Add(thisType.GetProperty("StockTakeInnerExist"))
    infoList.Add(thisType.GetProperty("StockTakeUnit4Exist"))
    infoList.Add(thisType.GetProperty("ItemID"))
    infoList.Add(thisType.GetProperty("LinkedToSalesItem"))
    infoList.Add(thisType.GetProperty("InventoryUnitSame"))
    infoList.Add(thisType.GetProperty("LowVariance"))
    infoList.Add(thisType.GetProperty("HighVariance"))
    infoList.Add(thisType.GetProperty("UpdateEntityItemStatus"))
    infoList.Add(thisType.GetProperty("UpdateEntityItemPerformStockTake"))
    infoList.Add(thisType.GetProperty("UpdateEntityItemPerformStockTakeExcludeCountType"))
    infoList.Add(thisType.GetProperty("UpdateMissingReportingUnitToInventoryUnit"))
    infoList.Add(thisType.GetProperty("UpdateEntityItemDisableInventoryUnitCount"))
    infoList.Add(thisType.GetProperty("UpdateEntityItemDisableInnerUnitCount"))
    infoList.Add(thisType.GetProperty("UpdateEntityItemDisableOuterUnitCount"))
    infoList.Add(thisType.GetProperty("UpdateEntityItemDisableUnit4Count"))
    infoList.Add(thisType.GetProperty("UpdateEntityItemStocktakeUnit4ID"))
    infoList.Add(thisType.GetProperty("InsertMissingProductCostClassifications"))

    ' Because the collection is new on each call, one caller's changes to it are not seen by
    ' another.
    Return infoList
  End Function

#Region "Reader Property Information"
  ''' <summary>
  ''' Returns the same list as PropertyInformation, so reader columns are expected to use the
  ''' property names.
  ''' </summary>
  Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    ' Delegates to PropertyInformation, so it also builds a fresh collection each time.
    Return PropertyInformation()
  End Function
#End Region

#End Region

End Class
