Imports System.Reflection
Imports System.Text
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Formatting
Imports Brinofen.Common.Validation
Imports RENVATEC.Utilities
Imports System.Runtime.CompilerServices

<Serializable()> _
Partial Public Class EntityItemImport 
  Inherits EntityBase
  Implements IDatabaseRecordAction
  Implements IImportable

  ''' <summary>
  ''' Starts True, and nothing in this class sets it to False.
  ''' </summary>
  Private _fieldCountCorrect As Boolean = True
  Private _recordImported As Boolean = False

  Private _recordNumber As Integer
  ''' <summary>
  ''' Holds the messages from Validate and any external validator. Only PropertyChangedHandler
  ''' clears it.
  ''' </summary>
  Private _validationErrors As New MxEventList
  Private _validator As IValidator
  Private _isValid As Boolean
  ''' <summary>
  ''' Read by IsValid. False forces a full Validate on the next read.
  ''' </summary>
  Private _hasBeenValidated As Boolean = False
  ''' <summary>
  ''' Starts as Unknown, and this class never changes it apart from the property setter.
  ''' </summary>
  Private _databaseRecordAction As DatabaseActionResultType = DatabaseActionResultType.Unknown


  ''' <summary>
  ''' Runs the built-in rules in the order they are written, so their messages appear in
  ''' ValidationErrors in that order. It reads properties only. The only state it writes is
  ''' _isValid, _validationErrors and _hasBeenValidated, and it never changes a field of the record.
  ''' The ID properties have to be filled by a lookup before IsValid is read. A non-empty code whose
  ''' ID is still missing is reported as not existing.
  ''' </summary>
  Private Sub Validate()
    ' Starts valid, and each failing check only switches it off. This way every problem in the
    ' row is collected in one pass instead of stopping at the first. _validationErrors is not
    ' cleared here; PropertyChangedHandler clears it together with the cached flag.
    _isValid = True

    ' At least one of Zone and StoreNumber must be present. When both are given, each is
    ' looked up on its own, and either one can fail.
    If (String.IsNullOrEmpty(Zone) And String.IsNullOrEmpty(StoreNumber)) Then
      ' With neither value given there is nothing to look up, so the EntityID and ZoneID checks in
      ' the Else branch are skipped and only this one message is added. For example, Zone "" and
      ' StoreNumber Nothing both count as empty, and together they give "Missing Zone or Store
      ' Number".
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                        String.Format("Import Record <{0}>: Missing Zone or Store Number", Me.RecordIdentifier)))
    Else
      ' StoreNumber alone, Zone alone, or both can reach this branch. For example, StoreNumber
      ' "12" with EntityID Nothing and Zone "N1" with ZoneID 4 gives only the store message. The
      ' zone check below still runs on its own either way.
      If (Not String.IsNullOrEmpty(StoreNumber)) Then
        ' An EntityID of 0 counts as not found, just like no EntityID at all. A lookup that
        ' leaves 0 for an unknown store is therefore still reported.
        If (Not Me.EntityID.HasValue OrElse Me.EntityID.Value = 0) Then
          _isValid = False
          ' The message quotes the StoreNumber text rather than the looked-up ID, so the report
          ' shows the value exactly as the import supplied it.
          _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                            String.Format("Import Record <{0}>: Store Number '{1}' does not exist in MX", Me.RecordIdentifier, Me.StoreNumber)))
        End If
      End If
      ' This runs whether or not the store check above failed. A row with both an unknown store
      ' and an unknown zone therefore collects two separate messages.
      If (Not String.IsNullOrEmpty(Zone)) Then
        ' A ZoneID of 0 counts as not found, just like no ZoneID at all.
        If (Not Me.ZoneID.HasValue OrElse Me.ZoneID.Value = 0) Then
          _isValid = False
          _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                            String.Format("Import Record <{0}>: Zone '{1}' does not exist in MX", Me.RecordIdentifier, Me.Zone)))
        End If
      End If
    End If

    'Validate ItemCode is provided & exists in MX
    If (String.IsNullOrEmpty(Me.ItemCode)) Then
      ' An empty ItemCode stops here, and the ItemID test in the ElseIf is skipped. An empty code
      ' therefore never also produces a "does not exist" message.
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                        String.Format("Import Record <{0}>: Missing ItemCode", Me.RecordIdentifier)))
    ElseIf Not Me.ItemID.HasValue Then
      ' Unlike the store and zone checks, an ItemID of 0 passes here, because only a missing value
      ' fails. For example, ItemCode "A100" with ItemID 0 adds no message.
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                        String.Format("Import Record <{0}>: ItemCode '{1}' does not exist", Me.RecordIdentifier, Me.ItemCode)))
    End If

    'Validate Status is A, 1, Active, I, 0, Inactive
    If (Not String.IsNullOrEmpty(Me.Status)) Then
      ' The match is exact and case-sensitive, so "active", "ACTIVE" and " A" are all
      ' rejected. An empty or Nothing Status skips this check entirely.
      If Not {"A", "1", "Active", "I", "0", "Inactive"}.Contains(Me.Status) Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                          String.Format("Import Record <{0}>: Invalid Status", Me.RecordIdentifier)))
      End If
    End If

    'Validate YieldCorrectionFactor
    If (Me.YieldCorrectionFactor <> Double.MinValue And Me.YieldCorrectionFactor < 0) Then
      ' Double.MinValue is itself negative, so the first test is what keeps an unsupplied factor
      ' from being reported. For example, a row with no factor holds Double.MinValue and passes,
      ' -0.5 fails, and 0 passes. NaN compares False with < 0, so a NaN factor also passes.
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                        String.Format("Import Record <{0}>: Invalid YieldCorrectionFactor", Me.RecordIdentifier)))
    End If

    'Validate DefaultCost
    If (Me.DefaultCost < 0) Then
      ' Decimal has no not-supplied marker here. A missing cost falls back to 0 in the reader and
      ' dictionary constructors and in the field initialiser, and 0 passes. Only a strictly
      ' negative value fails, so -0.01 is reported.
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                        String.Format("Import Record <{0}>: Invalid DefaultCost", Me.RecordIdentifier)))
    End If

    'Validate OrderCategory exists in MX
    If (Not String.IsNullOrEmpty(Me.OrderCategory)) Then
      ' The category is optional, and an empty one skips the lookup test. When a category is
      ' given, only a missing OrderCategoryID fails. Unlike the store and zone checks, an ID of 0
      ' passes.
      If Not Me.OrderCategoryID.HasValue Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                          String.Format("Import Record <{0}>: OrderCategory '{1}' does not exist", Me.RecordIdentifier, Me.OrderCategory)))
      End If
    End If

    'Validate Transferable is provided and is Y or N
    If (String.IsNullOrEmpty(Me.Transferable)) Then
      ' Empty text and Nothing give "Missing". Any other text goes to IsYesNo, so the two messages
      ' never appear together for one flag. For example, "Yes" gives "Invalid Transferable" and ""
      ' gives "Missing Transferable".
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                        String.Format("Import Record <{0}>: Missing Transferable", Me.RecordIdentifier)))
    ElseIf Not IsYesNo(Me.Transferable) Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                        String.Format("Import Record <{0}>: Invalid Transferable", Me.RecordIdentifier)))
    End If

    'Validate Waste is provided and is Y or N
    If (String.IsNullOrEmpty(Me.Waste)) Then
      ' Waste follows the same two-step rule as Transferable. Each required flag is judged on its
      ' own, so one row can collect up to four flag messages, one per flag.
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                        String.Format("Import Record <{0}>: Missing Waste", Me.RecordIdentifier)))
    ElseIf Not IsYesNo(Me.Waste) Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                        String.Format("Import Record <{0}>: Invalid Waste", Me.RecordIdentifier)))
    End If

    'Validate EasyOrderItem is provided and is Y or N
    If (String.IsNullOrEmpty(Me.EasyOrderItem)) Then
      ' This is the only required flag whose fallback is "N". A lowercase "n" read from a file
      ' still fails IsYesNo and is reported as invalid.
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                        String.Format("Import Record <{0}>: Missing EasyOrderItem", Me.RecordIdentifier)))
    ElseIf Not IsYesNo(Me.EasyOrderItem) Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                        String.Format("Import Record <{0}>: Invalid EasyOrderItem", Me.RecordIdentifier)))
    End If

    'Validate PerformStockCount is provided and is Y or N
    If (String.IsNullOrEmpty(Me.PerformStockCount)) Then
      ' Validate checks no CountFrequency or UseDefaultCountFrequency field, whatever
      ' PerformStockCount holds. Those values are carried through without any check.
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                        String.Format("Import Record <{0}>: Missing PerformStockCount", Me.RecordIdentifier)))
    ElseIf Not IsYesNo(Me.PerformStockCount) Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                        String.Format("Import Record <{0}>: Invalid PerformStockCount", Me.RecordIdentifier)))
    End If

    'Validate StockTakeOuter exists in MX
    If (Not String.IsNullOrEmpty(Me.StockTakeOuter)) Then
      ' The three stock-take units and the reporting unit follow one pattern: the text is
      ' optional, and a Nothing ID means the unit was not found. A Short? ID of 0 passes.
      ' ReceiveUnit and InventoryUnit have no such check, so a receive unit with no ReceiveUnitID
      ' is not reported.
      If Not Me.StockTakeOuterID.HasValue Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                          String.Format("Import Record <{0}>: StockTakeOuter '{1}' does not exist", Me.RecordIdentifier, Me.StockTakeOuter)))
      End If
    End If

    'Validate StockTakeInner exists in MX
    If (Not String.IsNullOrEmpty(Me.StockTakeInner)) Then
      ' This check is independent of StockTakeOuter. A row with several unknown units collects one
      ' message per unit instead of stopping at the first.
      If Not Me.StockTakeInnerID.HasValue Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                          String.Format("Import Record <{0}>: StockTakeInner '{1}' does not exist", Me.RecordIdentifier, Me.StockTakeInner)))
      End If
    End If

    'Validate StockTakeUnit4 exists in MX
    If (Not String.IsNullOrEmpty(Me.StockTakeUnit4)) Then
      If Not Me.StockTakeUnit4ID.HasValue Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                          String.Format("Import Record <{0}>: StockTakeUnit4 '{1}' does not exist", Me.RecordIdentifier, Me.StockTakeUnit4)))
      End If
    End If

    'Validate ReportingUnit exists in MX
    If (Not String.IsNullOrEmpty(Me.ReportingUnit)) Then
      If Not Me.ReportingUnitID.HasValue Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                          String.Format("Import Record <{0}>: ReportingUnit '{1}' does not exist", Me.RecordIdentifier, Me.ReportingUnit)))
      End If
    End If

    'Validate MinLevel
    If (Me.MinLevel < 0) Then
      ' The three level checks are independent, and no rule compares one level with another, so
      ' MinLevel 10 with MaxLevel 5 passes. Each level fails only below 0, and the Decimal default
      ' of 0 passes.
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                        String.Format("Import Record <{0}>: Invalid MinLevel", Me.RecordIdentifier)))
    End If

    'Validate MaxLevel
    If (Me.MaxLevel < 0) Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                        String.Format("Import Record <{0}>: Invalid MaxLevel", Me.RecordIdentifier)))
    End If

    'Validate ReorderLevel
    If (Me.ReorderLevel < 0) Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                        String.Format("Import Record <{0}>: Invalid ReorderLevel", Me.RecordIdentifier)))
    End If

    'Validate ForecastSimilarToItem exists in MX
    If (Not String.IsNullOrEmpty(Me.ForecastSimilarToItemCode)) Then
      ' A found item is then checked for being active. The ElseIf means a row gets at most one of
      ' the two forecast messages: "does not exist" when the ID is missing, otherwise "is
      ' inactive" when the flag is False.
      If Not Me.ForecastSimilarToItemID.HasValue Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                          String.Format("Import Record <{0}>: ForecastSimilarToItemCode '{1}' does not exist", Me.RecordIdentifier, Me.ForecastSimilarToItemCode)))
      ElseIf Not Me.ForecastSimilarToItemCodeActive Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                          String.Format("Import Record <{0}>: ForecastSimilarToItemCode '{1}' is inactive", Me.RecordIdentifier, Me.ForecastSimilarToItemCode)))
      End If
    End If

    'Validate DefaultVendorCode exists in MX
    If (Not String.IsNullOrEmpty(Me.DefaultVendorCode)) Then
      ' Only a missing DefaultVendorID fails. An ID of 0 passes, unlike the store and zone rule.
      If Not Me.DefaultVendorID.HasValue Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                          String.Format("Import Record <{0}>: DefaultVendorCode '{1}' does not exist", Me.RecordIdentifier, Me.DefaultVendorCode)))
      End If
    End If

    'Validate Sampling is Y or N
    If (Not String.IsNullOrEmpty(Me.Sampling)) Then
      ' Sampling is optional: unlike the four required flags, an empty value passes. Any non-empty
      ' value must still be exactly Y or N.
      If Not IsYesNo(Me.Sampling) Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                          String.Format("Import Record <{0}>: Invalid Sampling", Me.RecordIdentifier)))
      End If
    End If

    'Validate SafetyStockValue is not Negative
    If (Me.SafetyStockValue <> Double.MinValue AndAlso Me.SafetyStockValue < 0) Then
      ' This uses the same marker rule as YieldCorrectionFactor. For example, -1 gives "Invalid
      ' SafetyStockValue" here. If SafetyStockType is also empty, the pairing check further down
      ' adds "Missing SafetyStockType", so one bad value can produce two messages.
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                        String.Format("Import Record <{0}>: Invalid SafetyStockValue", Me.RecordIdentifier)))
    End If

    'Validate SafetyStockType is Days, Percentage, or InventoryUnits
    If (Not String.IsNullOrEmpty(Me.SafetyStockType)) Then
      ' The names are exact and case-sensitive, so "days" or "Inventory Units" are rejected.
      ' An empty type skips this check, but the pairing check below can still fail.
      If Not {"Days", "Percentage", "InventoryUnits"}.Contains(Me.SafetyStockType) Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                          String.Format("Import Record <{0}>: Invalid SafetyStockType", Me.RecordIdentifier)))
      End If
    End If

    'Validate SafetyStockValue & Type are provided together
    If (Not String.IsNullOrEmpty(Me.SafetyStockType)) Then
      ' This catches a type given without a value. For example, SafetyStockType "Days" with
      ' SafetyStockValue Double.MinValue gives "Missing SafetyStockValue". An unknown type such as
      ' "Weeks" with no value gives both "Invalid SafetyStockType" and this message.
      If Me.SafetyStockValue = Double.MinValue Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                          String.Format("Import Record <{0}>: Missing SafetyStockValue", Me.RecordIdentifier)))
      End If
    End If
    ' Double.MinValue is the marker for "no safety stock value supplied". Any other value
    ' counts as supplied and then needs a SafetyStockType, and that includes 0. For example,
    ' SafetyStockValue 0 with an empty SafetyStockType gives "Missing SafetyStockType".
    If Me.SafetyStockValue <> Double.MinValue Then
      If String.IsNullOrEmpty(Me.SafetyStockType) Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                          String.Format("Import Record <{0}>: Missing SafetyStockType", Me.RecordIdentifier)))
      End If
    End If

    'Validate UptQuantity is not Negative
    If (Me.UptQuantity <> Double.MinValue AndAlso Me.UptQuantity < 0) Then
      ' UptQuantity is checked on its own, and AutoDepleteByUPT is never consulted. A negative
      ' quantity fails even when auto depletion is off, and a missing quantity passes even when it
      ' is on.
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                                        String.Format("Import Record <{0}>: Invalid UptQuantity", Me.RecordIdentifier)))
    End If

    'Call the external validator, if it exists
    If (_isValid AndAlso _validator IsNot Nothing) Then
      ' This is reached only when every built-in check passed, so the validator's Boolean answer
      ' alone decides the outcome. Validate adds no message of its own when that answer is False.
      ' Any explanation for that case has to come from the validator itself.
      _isValid = _validator.Validate(Me)
    End If

    ' Marks the result as cached. IsValid will not call Validate again until
    ' PropertyChangedHandler clears this flag.
    _hasBeenValidated = True
  End Sub

  ''' <summary>
  ''' This is used for the four required flags and for Sampling. Each caller tests IsNullOrEmpty
  ''' first, so only non-empty text arrives here.
  ''' </summary>
  Private Function IsYesNo(ByVal value As String) As Boolean
    ' The comparison is case-sensitive and untrimmed, so "y", "Yes" and "Y " all return False.
    If value = "Y" OrElse value = "N" Then
      Return True
    Else
      Return False
    End If
  End Function

  ''' <summary>
  ''' Reading this property is what fills ValidationErrors. Code that reads ValidationErrors on a
  ''' fresh record before IsValid sees an empty list.
  ''' </summary>
  Public ReadOnly Property IsValid() As Boolean Implements IValidatable.IsValid
    Get
      ' Validation is lazy and cached. The first read runs every check. Later reads return the
      ' stored result until PropertyChangedHandler resets the flag, even if fields or
      ' ExternalValidator changed in between.
      If Not _hasBeenValidated Then Validate()
      ' After Validate this holds either the built-in result or, when that was True and a
      ' validator is set, the validator's answer.
      Return _isValid
    End Get
  End Property

  ''' <summary>
  ''' Replacing the validator after IsValid has been read has no effect until the cached result
  ''' is reset.
  ''' </summary>
  Public Property ExternalValidator() As IValidator Implements IValidatable.ExternalValidator
    Get
      Return _validator
    End Get
    Set(ByVal value As IValidator)
      _validator = value
    End Set
  End Property

  ''' <summary>
  ''' Returns the live list, not a copy. Callers that add or clear entries change what this
  ''' record reports.
  ''' </summary>
  Public ReadOnly Property ValidationErrors() As MxEventList Implements IValidatable.ValidationErrors
    Get
      Return _validationErrors
    End Get
  End Property

  ''' <summary>
  ''' Resets the cached result and the collected messages together. The next IsValid read then
  ''' rebuilds the list from scratch instead of appending to the old messages.
  ''' </summary>
  Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PropertyChanged
    ' Both steps must stay together. Resetting only the flag would make the next Validate append a
    ' second copy of every message. Clearing only the list would leave IsValid returning a cached
    ' result whose messages are gone.
    _hasBeenValidated = False
    _validationErrors.Clear()
  End Sub

  ''' <summary>
  ''' Validate never reads this flag, so a record with FieldCountCorrect False can still report
  ''' IsValid True.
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
  ''' Always returns Nothing for this import type, so callers cannot read an entity key from it.
  ''' </summary>
  Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
    Return (Nothing)
  End Function

  ''' <summary>
  ''' Used as the prefix of every validation message. For example, Zone "N1", StoreNumber
  ''' Nothing and ItemCode "A100" give "Zone: N1 | Store Number:  | Item Code: A100".
  ''' String.Format prints Nothing as empty text, so a missing part still keeps its label.
  ''' </summary>
  Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
    Get
      ' The identifier is rebuilt on each read from the current Zone, StoreNumber and ItemCode.
      ' Messages already in ValidationErrors keep the text they were built with, while a later
      ' Validate uses the new values.
      Dim sb As New StringBuilder
      sb.Append(String.Format("Zone: {0} | ", Me.Zone))
      sb.Append(String.Format("Store Number: {0} | ", Me.StoreNumber))
      sb.Append(String.Format("Item Code: {0}", Me.ItemCode))

      Return sb.ToString
    End Get
  End Property

  Public Property RecordImported() As Boolean Implements IImportable.RecordImported
    Get
      Return _recordImported
    End Get
    Set(ByVal value As Boolean)
      _recordImported = value
    End Set
  End Property

  ''' <summary>
  ''' Each read returns a new empty dictionary, and assigned values are dropped. Entries added
  ''' to the returned dictionary are lost on the next read. XmlIgnore keeps the property out of
  ''' XML output.
  ''' </summary>
  <XmlIgnore()> _
  Public Property Translations() As Dictionary(Of String, String) Implements IImportable.Translations
    Get
      Return New Dictionary(Of String, String)
    End Get
    Set(ByVal value As Dictionary(Of String, String))

    End Set
  End Property

  Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
    Get
      Return _recordNumber
    End Get
    Set(ByVal value As Integer)
      _recordNumber = value
    End Set
  End Property

  ''' <summary>
  ''' Nothing in this class reads the value. It plays no part in validation and is not included in
  ''' Items or PropertyInformation.
  ''' </summary>
  Public Property DatabaseRecordAction() As DatabaseActionResultType Implements IDatabaseRecordAction.DatabaseRecordAction
    Get
      Return _databaseRecordAction
    End Get
    Set(ByVal value As DatabaseActionResultType)
      _databaseRecordAction = value
    End Set
  End Property

End Class


'EntityItemImport
Partial Public Class EntityItemImport 


#Region "Private"
    ''' <summary>
    ''' The text fields hold values as imported, and the ID fields further down hold lookup results.
    ''' The setters never clear an ID when its matching text changes, so the two can disagree until
    ''' a lookup writes the ID again.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _zone As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _storeNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _status As String
    ''' <summary>
    ''' Starts at 0 with the parameterless constructor. The reader and dictionary constructors
    ''' use Double.MinValue here to mean "not supplied", and Validate skips its negative check
    ''' for that value.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _yieldCorrectionFactor As Double
    ''' <summary>
    ''' This is a Decimal, unlike the Double fields, so it has no not-supplied marker. A value of 0
    ''' stands for both a zero cost and a missing one.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _defaultCost As Decimal = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _orderCategory As String
    ''' <summary>
    ''' These four defaults match the constructor defaults, so the required flags are satisfied
    ''' unless they are explicitly blanked.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _transferable As String = "Y"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _waste As String = "Y"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _easyOrderItem As String = "N"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _performStockCount As String = "Y"
    ''' <summary>
    ''' The five count-frequency fields and the five UseDefault fields below are carried through the
    ''' constructors, Items and PropertyInformation, but Validate never checks them.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _countFrequencySpot As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _countFrequencyDaily As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _countFrequencyWeekly As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _countFrequencyPeriod As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _countFrequencyMonthly As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _stockTakeOuter As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _stockTakeInner As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _stockTakeUnit4 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _reportingUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _minLevel As Decimal = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _maxLevel As Decimal = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _reorderLevel As Decimal = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _forecastSimilarToItemCode As String
    ''' <summary>
    ''' The reader and dictionary constructors store MxConstants.DATETIME_NULL when no date is
    ''' given. The parameterless constructor leaves the default DateTime value instead.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _introductionDate As DateTime
    ''' <summary>
    ''' No rule relates this date to IntroductionDate, so a discontinue date earlier than the
    ''' introduction date still passes Validate.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _discontinueDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _defaultVendorCode As String
    ''' <summary>
    ''' This has a matching _receiveUnitID but, unlike the other unit fields, no existence check in
    ''' Validate.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _receiveUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _useDefaultCountFrequencySpot As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _useDefaultCountFrequencyDaily As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _useDefaultCountFrequencyWeekly As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _useDefaultCountFrequencyPeriod As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _useDefaultCountFrequencyMonthly As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _sampling As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _safetyStockType As String
    ''' <summary>
    ''' The reader and dictionary constructors default this to Double.MinValue. A record made
    ''' with the parameterless constructor starts at 0 instead. Validate treats 0 as a supplied
    ''' safety stock value, so such a record needs a SafetyStockType unless this is set to
    ''' Double.MinValue.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _safetyStockValue As Double
    ''' <summary>
    ''' This is a plain Boolean behind a Boolean? property, so both the field and its Items entry
    ''' always hold True or False.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _isSuggestedItem As Boolean = False
    ''' <summary>
    ''' Starts as False, not Nothing.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _autoDepleteByUPT As Boolean? = False
    ''' <summary>
    ''' A record from the parameterless constructor starts at 0 here, and the reader and dictionary
    ''' constructors fall back to Double.MinValue. Validate accepts both: 0 is not negative, and the
    ''' marker is skipped.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _uptQuantity As Double
    ''' <summary>
    ''' Nothing means no lookup result. Validate treats an EntityID or ZoneID of 0 like Nothing, but
    ''' for ItemID and the remaining IDs only Nothing counts as missing.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _entityID As Long?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _zoneID As Integer?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _itemID As Long?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _orderCategoryID As Integer?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _forecastSimilarToItemID As Long?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _defaultVendorID As Long?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _stockTakeOuterID As Short?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _stockTakeInnerID As Short?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _reportingUnitID As Short?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _receiveUnitID As Short?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _stockTakeUnit4ID As Short?
    ''' <summary>
    ''' The cost is optional, and Nothing means none is given. Validate does not check its sign,
    ''' unlike DefaultCost.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _inventoryUnitCost As Decimal?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _inventoryUnit As String
    ''' <summary>
    ''' Validate reads this flag only when ForecastSimilarToItemCode is non-empty and
    ''' ForecastSimilarToItemID has a value. Every constructor that falls back to a default gives
    ''' False, so a lookup has to set it True or the row fails with "is inactive".
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _forecastSimilarToItemCodeActive As Boolean
    ''' <summary>
    ''' Lazily built cache behind Items. Nothing means the next read of Items rebuilds it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region

#Region "Properties"

    Public Overridable Property Zone() As String
        Get
            Return _zone
        End Get
        Set(ByVal value As String)
            ' The three clauses handle Nothing on either side. The first catches Nothing to a
            ' value, so the second only calls _zone.Equals once _zone is known to be set. The
            ' third catches a value to Nothing. Only a real change raises PropertyChanged and
            ' drops the cached Items dictionary. String.Equals is ordinal and case-sensitive,
            ' so "north" to "North" counts as a change.
            If (_zone Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _zone.Equals(value)) OrElse (value Is Nothing AndAlso _zone IsNot Nothing) Then
                _zone = value
                ' _items is dropped before OnPropertyChanged, so a handler that reads Items during
                ' the event gets a dictionary rebuilt with the new value instead of the old one.
                _items = Nothing
                OnPropertyChanged("Zone")
            End If
        End Set
    End Property

    Public Overridable Property StoreNumber() As String
        Get
            Return _storeNumber
        End Get
        Set(ByVal value As String)
            ' Changing the store number does not clear EntityID. Validate reads EntityID for the
            ' store, so after a change the old ID still satisfies the check until EntityID is set
            ' again.
            If (_storeNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _storeNumber.Equals(value)) OrElse (value Is Nothing AndAlso _storeNumber IsNot Nothing) Then
                _storeNumber = value
                _items = Nothing
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property

    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            ' ItemID is not cleared here. An ItemID found for the previous code therefore keeps
            ' the "does not exist" check passing for the new code.
            If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                _itemCode = value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    Public Overridable Property Status() As String
        Get
            Return _status
        End Get
        Set(ByVal value As String)
            If (_status Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _status.Equals(value)) OrElse (value Is Nothing AndAlso _status IsNot Nothing) Then
                _status = value
                _items = Nothing
                OnPropertyChanged("Status")
            End If
        End Set
    End Property

    Public Overridable Property YieldCorrectionFactor() As Double
        Get
            Return _yieldCorrectionFactor
        End Get
        Set(ByVal value As Double)
            ' For a Double, CObj never yields Nothing, so the first and third clauses are
            ' always False and the test reduces to Equals. Double.Equals treats NaN as equal
            ' to NaN, so assigning NaN twice raises only one event.
            If (CObj(_yieldCorrectionFactor) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _yieldCorrectionFactor.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_yieldCorrectionFactor) IsNot Nothing) Then
                _yieldCorrectionFactor = value
                _items = Nothing
                OnPropertyChanged("YieldCorrectionFactor")
            End If
        End Set
    End Property

    Public Overridable Property DefaultCost() As Decimal
        Get
            Return _defaultCost
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value, not scale. Setting 1.00 after 1.0 raises
            ' no event and keeps the stored scale of 1.0.
            If (CObj(_defaultCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _defaultCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_defaultCost) IsNot Nothing) Then
                _defaultCost = value
                _items = Nothing
                OnPropertyChanged("DefaultCost")
            End If
        End Set
    End Property

    Public Overridable Property OrderCategory() As String
        Get
            Return _orderCategory
        End Get
        Set(ByVal value As String)
            If (_orderCategory Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _orderCategory.Equals(value)) OrElse (value Is Nothing AndAlso _orderCategory IsNot Nothing) Then
                _orderCategory = value
                _items = Nothing
                OnPropertyChanged("OrderCategory")
            End If
        End Set
    End Property

    Public Overridable Property Transferable() As String
        Get
            Return _transferable
        End Get
        Set(ByVal value As String)
            ' Nothing and String.Empty are different values to this test, so switching between
            ' them raises PropertyChanged even though Validate treats both as "Missing
            ' Transferable". The setter accepts any text and leaves all checking to Validate.
            If (_transferable Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _transferable.Equals(value)) OrElse (value Is Nothing AndAlso _transferable IsNot Nothing) Then
                _transferable = value
                _items = Nothing
                OnPropertyChanged("Transferable")
            End If
        End Set
    End Property

    Public Overridable Property Waste() As String
        Get
            Return _waste
        End Get
        Set(ByVal value As String)
            If (_waste Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _waste.Equals(value)) OrElse (value Is Nothing AndAlso _waste IsNot Nothing) Then
                _waste = value
                _items = Nothing
                OnPropertyChanged("Waste")
            End If
        End Set
    End Property

    Public Overridable Property EasyOrderItem() As String
        Get
            Return _easyOrderItem
        End Get
        Set(ByVal value As String)
            If (_easyOrderItem Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _easyOrderItem.Equals(value)) OrElse (value Is Nothing AndAlso _easyOrderItem IsNot Nothing) Then
                _easyOrderItem = value
                _items = Nothing
                OnPropertyChanged("EasyOrderItem")
            End If
        End Set
    End Property

    Public Overridable Property PerformStockCount() As String
        Get
            Return _performStockCount
        End Get
        Set(ByVal value As String)
            If (_performStockCount Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _performStockCount.Equals(value)) OrElse (value Is Nothing AndAlso _performStockCount IsNot Nothing) Then
                _performStockCount = value
                _items = Nothing
                OnPropertyChanged("PerformStockCount")
            End If
        End Set
    End Property

    Public Overridable Property CountFrequencySpot() As String
        Get
            Return _countFrequencySpot
        End Get
        Set(ByVal value As String)
            If (_countFrequencySpot Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _countFrequencySpot.Equals(value)) OrElse (value Is Nothing AndAlso _countFrequencySpot IsNot Nothing) Then
                _countFrequencySpot = value
                _items = Nothing
                OnPropertyChanged("CountFrequencySpot")
            End If
        End Set
    End Property

    Public Overridable Property CountFrequencyDaily() As String
        Get
            Return _countFrequencyDaily
        End Get
        Set(ByVal value As String)
            If (_countFrequencyDaily Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _countFrequencyDaily.Equals(value)) OrElse (value Is Nothing AndAlso _countFrequencyDaily IsNot Nothing) Then
                _countFrequencyDaily = value
                _items = Nothing
                OnPropertyChanged("CountFrequencyDaily")
            End If
        End Set
    End Property

    Public Overridable Property CountFrequencyWeekly() As String
        Get
            Return _countFrequencyWeekly
        End Get
        Set(ByVal value As String)
            If (_countFrequencyWeekly Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _countFrequencyWeekly.Equals(value)) OrElse (value Is Nothing AndAlso _countFrequencyWeekly IsNot Nothing) Then
                _countFrequencyWeekly = value
                _items = Nothing
                OnPropertyChanged("CountFrequencyWeekly")
            End If
        End Set
    End Property

    Public Overridable Property CountFrequencyPeriod() As String
        Get
            Return _countFrequencyPeriod
        End Get
        Set(ByVal value As String)
            If (_countFrequencyPeriod Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _countFrequencyPeriod.Equals(value)) OrElse (value Is Nothing AndAlso _countFrequencyPeriod IsNot Nothing) Then
                _countFrequencyPeriod = value
                _items = Nothing
                OnPropertyChanged("CountFrequencyPeriod")
            End If
        End Set
    End Property

    Public Overridable Property CountFrequencyMonthly() As String
        Get
            Return _countFrequencyMonthly
        End Get
        Set(ByVal value As String)
            If (_countFrequencyMonthly Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _countFrequencyMonthly.Equals(value)) OrElse (value Is Nothing AndAlso _countFrequencyMonthly IsNot Nothing) Then
                _countFrequencyMonthly = value
                _items = Nothing
                OnPropertyChanged("CountFrequencyMonthly")
            End If
        End Set
    End Property

    Public Overridable Property StockTakeOuter() As String
        Get
            Return _stockTakeOuter
        End Get
        Set(ByVal value As String)
            If (_stockTakeOuter Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _stockTakeOuter.Equals(value)) OrElse (value Is Nothing AndAlso _stockTakeOuter IsNot Nothing) Then
                _stockTakeOuter = value
                _items = Nothing
                OnPropertyChanged("StockTakeOuter")
            End If
        End Set
    End Property

    Public Overridable Property StockTakeInner() As String
        Get
            Return _stockTakeInner
        End Get
        Set(ByVal value As String)
            If (_stockTakeInner Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _stockTakeInner.Equals(value)) OrElse (value Is Nothing AndAlso _stockTakeInner IsNot Nothing) Then
                _stockTakeInner = value
                _items = Nothing
                OnPropertyChanged("StockTakeInner")
            End If
        End Set
    End Property

    Public Overridable Property StockTakeUnit4() As String
        Get
            Return _stockTakeUnit4
        End Get
        Set(ByVal value As String)
            If (_stockTakeUnit4 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _stockTakeUnit4.Equals(value)) OrElse (value Is Nothing AndAlso _stockTakeUnit4 IsNot Nothing) Then
                _stockTakeUnit4 = value
                _items = Nothing
                OnPropertyChanged("StockTakeUnit4")
            End If
        End Set
    End Property

    Public Overridable Property ReportingUnit() As String
        Get
            Return _reportingUnit
        End Get
        Set(ByVal value As String)
            If (_reportingUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _reportingUnit.Equals(value)) OrElse (value Is Nothing AndAlso _reportingUnit IsNot Nothing) Then
                _reportingUnit = value
                _items = Nothing
                OnPropertyChanged("ReportingUnit")
            End If
        End Set
    End Property

    Public Overridable Property MinLevel() As Decimal
        Get
            Return _minLevel
        End Get
        Set(ByVal value As Decimal)
            ' Negative levels are accepted and stored here. They are reported only when IsValid is
            ' next read.
            If (CObj(_minLevel) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _minLevel.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_minLevel) IsNot Nothing) Then
                _minLevel = value
                _items = Nothing
                OnPropertyChanged("MinLevel")
            End If
        End Set
    End Property

    Public Overridable Property MaxLevel() As Decimal
        Get
            Return _maxLevel
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_maxLevel) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _maxLevel.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_maxLevel) IsNot Nothing) Then
                _maxLevel = value
                _items = Nothing
                OnPropertyChanged("MaxLevel")
            End If
        End Set
    End Property

    Public Overridable Property ReorderLevel() As Decimal
        Get
            Return _reorderLevel
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_reorderLevel) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _reorderLevel.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_reorderLevel) IsNot Nothing) Then
                _reorderLevel = value
                _items = Nothing
                OnPropertyChanged("ReorderLevel")
            End If
        End Set
    End Property

    Public Overridable Property ForecastSimilarToItemCode() As String
        Get
            Return _forecastSimilarToItemCode
        End Get
        Set(ByVal value As String)
            ' Neither ForecastSimilarToItemID nor ForecastSimilarToItemCodeActive is reset here.
            ' Both the existence check and the active check keep using the values found for the
            ' previous code until a lookup replaces them.
            If (_forecastSimilarToItemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _forecastSimilarToItemCode.Equals(value)) OrElse (value Is Nothing AndAlso _forecastSimilarToItemCode IsNot Nothing) Then
                _forecastSimilarToItemCode = value
                _items = Nothing
                OnPropertyChanged("ForecastSimilarToItemCode")
            End If
        End Set
    End Property

    Public Overridable Property IntroductionDate() As DateTime
        Get
            Return _introductionDate
        End Get
        Set(ByVal value As DateTime)
            ' DateTime.Equals compares ticks only and ignores Kind. A date that differs only
            ' in Kind is not treated as a change.
            If (CObj(_introductionDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _introductionDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_introductionDate) IsNot Nothing) Then
                _introductionDate = value
                _items = Nothing
                OnPropertyChanged("IntroductionDate")
            End If
        End Set
    End Property

    Public Overridable Property DiscontinueDate() As DateTime
        Get
            Return _discontinueDate
        End Get
        Set(ByVal value As DateTime)
            If (CObj(_discontinueDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _discontinueDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_discontinueDate) IsNot Nothing) Then
                _discontinueDate = value
                _items = Nothing
                OnPropertyChanged("DiscontinueDate")
            End If
        End Set
    End Property

    Public Overridable Property DefaultVendorCode() As String
        Get
            Return _defaultVendorCode
        End Get
        Set(ByVal value As String)
            If (_defaultVendorCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _defaultVendorCode.Equals(value)) OrElse (value Is Nothing AndAlso _defaultVendorCode IsNot Nothing) Then
                _defaultVendorCode = value
                _items = Nothing
                OnPropertyChanged("DefaultVendorCode")
            End If
        End Set
    End Property

    Public Overridable Property ReceiveUnit() As String
        Get
            Return _receiveUnit
        End Get
        Set(ByVal value As String)
            If (_receiveUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _receiveUnit.Equals(value)) OrElse (value Is Nothing AndAlso _receiveUnit IsNot Nothing) Then
                _receiveUnit = value
                _items = Nothing
                OnPropertyChanged("ReceiveUnit")
            End If
        End Set
    End Property

    Public Overridable Property UseDefaultCountFrequencySpot() As String
        Get
            Return _useDefaultCountFrequencySpot
        End Get
        Set(ByVal value As String)
            If (_useDefaultCountFrequencySpot Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _useDefaultCountFrequencySpot.Equals(value)) OrElse (value Is Nothing AndAlso _useDefaultCountFrequencySpot IsNot Nothing) Then
                _useDefaultCountFrequencySpot = value
                _items = Nothing
                OnPropertyChanged("UseDefaultCountFrequencySpot")
            End If
        End Set
    End Property

    Public Overridable Property UseDefaultCountFrequencyDaily() As String
        Get
            Return _useDefaultCountFrequencyDaily
        End Get
        Set(ByVal value As String)
            If (_useDefaultCountFrequencyDaily Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _useDefaultCountFrequencyDaily.Equals(value)) OrElse (value Is Nothing AndAlso _useDefaultCountFrequencyDaily IsNot Nothing) Then
                _useDefaultCountFrequencyDaily = value
                _items = Nothing
                OnPropertyChanged("UseDefaultCountFrequencyDaily")
            End If
        End Set
    End Property

    Public Overridable Property UseDefaultCountFrequencyWeekly() As String
        Get
            Return _useDefaultCountFrequencyWeekly
        End Get
        Set(ByVal value As String)
            If (_useDefaultCountFrequencyWeekly Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _useDefaultCountFrequencyWeekly.Equals(value)) OrElse (value Is Nothing AndAlso _useDefaultCountFrequencyWeekly IsNot Nothing) Then
                _useDefaultCountFrequencyWeekly = value
                _items = Nothing
                OnPropertyChanged("UseDefaultCountFrequencyWeekly")
            End If
        End Set
    End Property

    Public Overridable Property UseDefaultCountFrequencyPeriod() As String
        Get
            Return _useDefaultCountFrequencyPeriod
        End Get
        Set(ByVal value As String)
            If (_useDefaultCountFrequencyPeriod Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _useDefaultCountFrequencyPeriod.Equals(value)) OrElse (value Is Nothing AndAlso _useDefaultCountFrequencyPeriod IsNot Nothing) Then
                _useDefaultCountFrequencyPeriod = value
                _items = Nothing
                OnPropertyChanged("UseDefaultCountFrequencyPeriod")
            End If
        End Set
    End Property

    Public Overridable Property UseDefaultCountFrequencyMonthly() As String
        Get
            Return _useDefaultCountFrequencyMonthly
        End Get
        Set(ByVal value As String)
            If (_useDefaultCountFrequencyMonthly Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _useDefaultCountFrequencyMonthly.Equals(value)) OrElse (value Is Nothing AndAlso _useDefaultCountFrequencyMonthly IsNot Nothing) Then
                _useDefaultCountFrequencyMonthly = value
                _items = Nothing
                OnPropertyChanged("UseDefaultCountFrequencyMonthly")
            End If
        End Set
    End Property

    Public Overridable Property Sampling() As String
        Get
            Return _sampling
        End Get
        Set(ByVal value As String)
            If (_sampling Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _sampling.Equals(value)) OrElse (value Is Nothing AndAlso _sampling IsNot Nothing) Then
                _sampling = value
                _items = Nothing
                OnPropertyChanged("Sampling")
            End If
        End Set
    End Property

    Public Overridable Property SafetyStockType() As String
        Get
            Return _safetyStockType
        End Get
        Set(ByVal value As String)
            ' A type without a value, or a value without a type, is not refused here, and the
            ' pairing rule in Validate reports it. Each assignment resets validation, so the type
            ' and the value may be set in either order before IsValid is read.
            If (_safetyStockType Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _safetyStockType.Equals(value)) OrElse (value Is Nothing AndAlso _safetyStockType IsNot Nothing) Then
                _safetyStockType = value
                _items = Nothing
                OnPropertyChanged("SafetyStockType")
            End If
        End Set
    End Property

    Public Overridable Property SafetyStockValue() As Double
        Get
            Return _safetyStockValue
        End Get
        Set(ByVal value As Double)
            ' Assigning Double.MinValue here marks the value as not supplied, while any other
            ' number, 0 included, counts as supplied. Double.Equals sees 0 and Double.MinValue as
            ' different, so switching between them raises PropertyChanged.
            If (CObj(_safetyStockValue) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _safetyStockValue.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_safetyStockValue) IsNot Nothing) Then
                _safetyStockValue = value
                _items = Nothing
                OnPropertyChanged("SafetyStockValue")
            End If
        End Set
    End Property

    Public Overridable Property IsSuggestedItem() As Boolean?
        Get
            ' The Boolean field widens to Boolean? on the way out, so the result always has a
            ' value.
            Return _isSuggestedItem
        End Get
        Set(ByVal value As Boolean?)
            ' Nothing is stored as False, so the getter never returns Nothing even though the
            ' type is Boolean?. PropertyChanged fires on every assignment, whether the value
            ' changed or not.
            If value.HasValue Then
                _isSuggestedItem = value.Value
            Else
                _isSuggestedItem = False
            End If
            ' Items is also dropped on every assignment. Even an unchanged value forces the next
            ' Items read to rebuild the whole dictionary.
            _items = Nothing
            OnPropertyChanged("IsSuggestedItem")
        End Set
    End Property

    Public Overridable Property AutoDepleteByUPT() As Boolean?
        Get
            Return _autoDepleteByUPT
        End Get
        Set(ByVal value As Boolean?)
            ' Unlike IsSuggestedItem, Nothing is kept as its own state. Every constructor that
            ' falls back to a default gives False, not Nothing.
            If (Not _autoDepleteByUPT.HasValue AndAlso value.HasValue) OrElse (_autoDepleteByUPT.HasValue AndAlso Not _autoDepleteByUPT.Value.Equals(value)) Then
                _autoDepleteByUPT = value
                _items = Nothing
                OnPropertyChanged("AutoDepleteByUPT")
            End If
        End Set
    End Property

    Public Overridable Property UptQuantity() As Double
        Get
            Return _uptQuantity
        End Get
        Set(ByVal value As Double)
            If (CObj(_uptQuantity) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _uptQuantity.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_uptQuantity) IsNot Nothing) Then
                _uptQuantity = value
                _items = Nothing
                OnPropertyChanged("UptQuantity")
            End If
        End Set
    End Property

    Public Overridable Property EntityID() As Long?
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long?)
            ' For the nullable IDs, Nothing to a value takes the first clause. From a value,
            ' Long.Equals against the boxed new value is False both for Nothing and for a
            ' different number, so clearing and changing both raise PropertyChanged. Nothing
            ' to Nothing and equal numbers raise nothing.
            If (Not _entityID.HasValue AndAlso value.HasValue) OrElse (_entityID.HasValue AndAlso Not _entityID.Value.Equals(value)) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property ZoneID() As Integer?
        Get
            Return _zoneID
        End Get
        Set(ByVal value As Integer?)
            ' Validate treats a ZoneID of 0 as not found. Setting 0 is a real change here, but the
            ' zone check still fails afterwards when Zone is non-empty.
            If (Not _zoneID.HasValue AndAlso value.HasValue) OrElse (_zoneID.HasValue AndAlso Not _zoneID.Value.Equals(value)) Then
                _zoneID = value
                _items = Nothing
                OnPropertyChanged("ZoneID")
            End If
        End Set
    End Property

    Public Overridable Property ItemID() As Long?
        Get
            Return _itemID
        End Get
        Set(ByVal value As Long?)
            ' Setting 0 is accepted and passes the item check in Validate, because only a missing
            ' ItemID is reported there.
            If (Not _itemID.HasValue AndAlso value.HasValue) OrElse (_itemID.HasValue AndAlso Not _itemID.Value.Equals(value)) Then
                _itemID = value
                _items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property

    Public Overridable Property OrderCategoryID() As Integer?
        Get
            Return _orderCategoryID
        End Get
        Set(ByVal value As Integer?)
            If (Not _orderCategoryID.HasValue AndAlso value.HasValue) OrElse (_orderCategoryID.HasValue AndAlso Not _orderCategoryID.Value.Equals(value)) Then
                _orderCategoryID = value
                _items = Nothing
                OnPropertyChanged("OrderCategoryID")
            End If
        End Set
    End Property

    Public Overridable Property ForecastSimilarToItemID() As Long?
        Get
            Return _forecastSimilarToItemID
        End Get
        Set(ByVal value As Long?)
            If (Not _forecastSimilarToItemID.HasValue AndAlso value.HasValue) OrElse (_forecastSimilarToItemID.HasValue AndAlso Not _forecastSimilarToItemID.Value.Equals(value)) Then
                _forecastSimilarToItemID = value
                _items = Nothing
                OnPropertyChanged("ForecastSimilarToItemID")
            End If
        End Set
    End Property

    Public Overridable Property DefaultVendorID() As Long?
        Get
            Return _defaultVendorID
        End Get
        Set(ByVal value As Long?)
            If (Not _defaultVendorID.HasValue AndAlso value.HasValue) OrElse (_defaultVendorID.HasValue AndAlso Not _defaultVendorID.Value.Equals(value)) Then
                _defaultVendorID = value
                _items = Nothing
                OnPropertyChanged("DefaultVendorID")
            End If
        End Set
    End Property

    Public Overridable Property StockTakeOuterID() As Short?
        Get
            Return _stockTakeOuterID
        End Get
        Set(ByVal value As Short?)
            ' Short.Equals(Object) returns True only for a boxed Short. A Short? that has a value
            ' boxes as a plain Short, so equal numbers are recognised and raise no event.
            If (Not _stockTakeOuterID.HasValue AndAlso value.HasValue) OrElse (_stockTakeOuterID.HasValue AndAlso Not _stockTakeOuterID.Value.Equals(value)) Then
                _stockTakeOuterID = value
                _items = Nothing
                OnPropertyChanged("StockTakeOuterID")
            End If
        End Set
    End Property

    Public Overridable Property StockTakeInnerID() As Short?
        Get
            Return _stockTakeInnerID
        End Get
        Set(ByVal value As Short?)
            If (Not _stockTakeInnerID.HasValue AndAlso value.HasValue) OrElse (_stockTakeInnerID.HasValue AndAlso Not _stockTakeInnerID.Value.Equals(value)) Then
                _stockTakeInnerID = value
                _items = Nothing
                OnPropertyChanged("StockTakeInnerID")
            End If
        End Set
    End Property

    Public Overridable Property ReportingUnitID() As Short?
        Get
            Return _reportingUnitID
        End Get
        Set(ByVal value As Short?)
            If (Not _reportingUnitID.HasValue AndAlso value.HasValue) OrElse (_reportingUnitID.HasValue AndAlso Not _reportingUnitID.Value.Equals(value)) Then
                _reportingUnitID = value
                _items = Nothing
                OnPropertyChanged("ReportingUnitID")
            End If
        End Set
    End Property

    Public Overridable Property ReceiveUnitID() As Short?
        Get
            Return _receiveUnitID
        End Get
        Set(ByVal value As Short?)
            ' The ID is stored and exposed through Items, but Validate never reads it.
            If (Not _receiveUnitID.HasValue AndAlso value.HasValue) OrElse (_receiveUnitID.HasValue AndAlso Not _receiveUnitID.Value.Equals(value)) Then
                _receiveUnitID = value
                _items = Nothing
                OnPropertyChanged("ReceiveUnitID")
            End If
        End Set
    End Property

    Public Overridable Property StockTakeUnit4ID() As Short?
        Get
            Return _stockTakeUnit4ID
        End Get
        Set(ByVal value As Short?)
            If (Not _stockTakeUnit4ID.HasValue AndAlso value.HasValue) OrElse (_stockTakeUnit4ID.HasValue AndAlso Not _stockTakeUnit4ID.Value.Equals(value)) Then
                _stockTakeUnit4ID = value
                _items = Nothing
                OnPropertyChanged("StockTakeUnit4ID")
            End If
        End Set
    End Property

    Public Overridable Property InventoryUnitCost() As Decimal?
        Get
            Return _inventoryUnitCost
        End Get
        Set(ByVal value As Decimal?)
            If (Not _inventoryUnitCost.HasValue AndAlso value.HasValue) OrElse (_inventoryUnitCost.HasValue AndAlso Not _inventoryUnitCost.Value.Equals(value)) Then
                _inventoryUnitCost = value
                _items = Nothing
                OnPropertyChanged("InventoryUnitCost")
            End If
        End Set
    End Property

    Public Overridable Property InventoryUnit() As String
        Get
            Return _inventoryUnit
        End Get
        Set(ByVal value As String)
            If (_inventoryUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _inventoryUnit.Equals(value)) OrElse (value Is Nothing AndAlso _inventoryUnit IsNot Nothing) Then
                _inventoryUnit = value
                _items = Nothing
                OnPropertyChanged("InventoryUnit")
            End If
        End Set
    End Property

    Public Overridable Property ForecastSimilarToItemCodeActive() As Boolean
        Get
            Return _forecastSimilarToItemCodeActive
        End Get
        Set(ByVal value As Boolean)
            ' Changing this flag resets validation like any other field. A lookup that marks the
            ' forecast item active after IsValid was read makes the next read run the check again.
            If (CObj(_forecastSimilarToItemCodeActive) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _forecastSimilarToItemCodeActive.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_forecastSimilarToItemCodeActive) IsNot Nothing) Then
                _forecastSimilarToItemCodeActive = value
                _items = Nothing
                OnPropertyChanged("ForecastSimilarToItemCodeActive")
            End If
        End Set
    End Property

#End Region

#Region "Default Constructor"
    ''' <summary>
    ''' Leaves the field initialisers in force: Transferable "Y", Waste "Y", EasyOrderItem "N",
    ''' PerformStockCount "Y", and 0 for the Double and Decimal fields.
    ''' </summary>
    Public Sub New()

    End Sub
#End Region

#Region "Full Constructor"
    ''' <summary>
    ''' Assigns the backing fields directly, so no PropertyChanged is raised and the Items cache
    ''' stays unbuilt. A Nothing isSuggestedItem is stored as False, as the property setter
    ''' does. Many parameters share a type, so swapping two of them still compiles; the argument
    ''' order must follow this list exactly.
    ''' </summary>
    Public Sub New(ByVal zone As String,
        ByVal storeNumber As String,
        ByVal itemCode As String,
        ByVal status As String,
        ByVal yieldCorrectionFactor As Double,
        ByVal defaultCost As Decimal,
        ByVal orderCategory As String,
        ByVal transferable As String,
        ByVal waste As String,
        ByVal easyOrderItem As String,
        ByVal performStockCount As String,
        ByVal countFrequencySpot As String,
        ByVal countFrequencyDaily As String,
        ByVal countFrequencyWeekly As String,
        ByVal countFrequencyPeriod As String,
        ByVal countFrequencyMonthly As String,
        ByVal stockTakeOuter As String,
        ByVal stockTakeInner As String,
        ByVal stockTakeUnit4 As String,
        ByVal reportingUnit As String,
        ByVal minLevel As Decimal,
        ByVal maxLevel As Decimal,
        ByVal reorderLevel As Decimal,
        ByVal forecastSimilarToItemCode As String,
        ByVal introductionDate As DateTime,
        ByVal discontinueDate As DateTime,
        ByVal defaultVendorCode As String,
        ByVal receiveUnit As String,
        ByVal useDefaultCountFrequencySpot As String,
        ByVal useDefaultCountFrequencyDaily As String,
        ByVal useDefaultCountFrequencyWeekly As String,
        ByVal useDefaultCountFrequencyPeriod As String,
        ByVal useDefaultCountFrequencyMonthly As String,
        ByVal sampling As String,
        ByVal safetyStockType As String,
        ByVal safetyStockValue As Double,
        ByVal isSuggestedItem As Boolean?,
        ByVal autoDepleteByUPT As Boolean?,
        ByVal uptQuantity As Double,
        ByVal entityID As Long?,
        ByVal zoneID As Integer?,
        ByVal itemID As Long?,
        ByVal orderCategoryID As Integer?,
        ByVal forecastSimilarToItemID As Long?,
        ByVal defaultVendorID As Long?,
        ByVal stockTakeOuterID As Short?,
        ByVal stockTakeInnerID As Short?,
        ByVal reportingUnitID As Short?,
        ByVal receiveUnitID As Short?,
        ByVal stockTakeUnit4ID As Short?,
        ByVal inventoryUnitCost As Decimal?,
        ByVal inventoryUnit As String,
        ByVal forecastSimilarToItemCodeActive As Boolean
        )

        ' Strings are stored exactly as passed, Nothing included. Unlike the reader and dictionary
        ' constructors, there is no fallback to "Y" or "N" for the required flags, so passing
        ' Nothing for transferable gives "Missing Transferable" when IsValid is read.
        _zone = zone
        _storeNumber = storeNumber
        _itemCode = itemCode
        _status = status
        ' No Double.MinValue substitution happens here. Callers that mean "not supplied" for this
        ' factor, SafetyStockValue or UptQuantity must pass Double.MinValue themselves, or
        ' Validate treats the value they pass as given.
        _yieldCorrectionFactor = yieldCorrectionFactor
        _defaultCost = defaultCost
        _orderCategory = orderCategory
        _transferable = transferable
        _waste = waste
        _easyOrderItem = easyOrderItem
        _performStockCount = performStockCount
        _countFrequencySpot = countFrequencySpot
        _countFrequencyDaily = countFrequencyDaily
        _countFrequencyWeekly = countFrequencyWeekly
        _countFrequencyPeriod = countFrequencyPeriod
        _countFrequencyMonthly = countFrequencyMonthly
        _stockTakeOuter = stockTakeOuter
        _stockTakeInner = stockTakeInner
        _stockTakeUnit4 = stockTakeUnit4
        _reportingUnit = reportingUnit
        _minLevel = minLevel
        _maxLevel = maxLevel
        _reorderLevel = reorderLevel
        _forecastSimilarToItemCode = forecastSimilarToItemCode
        ' Dates are taken as passed. The reader and dictionary constructors use
        ' MxConstants.DATETIME_NULL for a missing date, so a caller matching that convention
        ' passes the same constant here.
        _introductionDate = introductionDate
        _discontinueDate = discontinueDate
        _defaultVendorCode = defaultVendorCode
        _receiveUnit = receiveUnit
        _useDefaultCountFrequencySpot = useDefaultCountFrequencySpot
        _useDefaultCountFrequencyDaily = useDefaultCountFrequencyDaily
        _useDefaultCountFrequencyWeekly = useDefaultCountFrequencyWeekly
        _useDefaultCountFrequencyPeriod = useDefaultCountFrequencyPeriod
        _useDefaultCountFrequencyMonthly = useDefaultCountFrequencyMonthly
        _sampling = sampling
        _safetyStockType = safetyStockType
        _safetyStockValue = safetyStockValue
        ' A Nothing isSuggestedItem becomes False, the same rule the IsSuggestedItem setter
        ' applies.
        _isSuggestedItem = If(isSuggestedItem.HasValue, isSuggestedItem.Value, False)
        ' Nothing is kept as Nothing here, unlike isSuggestedItem on the line before.
        _autoDepleteByUPT = autoDepleteByUPT
        _uptQuantity = uptQuantity
        _entityID = entityID
        _zoneID = zoneID
        _itemID = itemID
        _orderCategoryID = orderCategoryID
        _forecastSimilarToItemID = forecastSimilarToItemID
        _defaultVendorID = defaultVendorID
        _stockTakeOuterID = stockTakeOuterID
        _stockTakeInnerID = stockTakeInnerID
        _reportingUnitID = reportingUnitID
        _receiveUnitID = receiveUnitID
        _stockTakeUnit4ID = stockTakeUnit4ID
        _inventoryUnitCost = inventoryUnitCost
        _inventoryUnit = inventoryUnit
        _forecastSimilarToItemCodeActive = forecastSimilarToItemCodeActive
    End Sub
#End Region

#Region "IDataReader Constructors"

    Public Sub New(ByVal reader As IDataReader)
        ' The one-argument form closes the reader after this row. Use it only for a single-row
        ' read; pass False to the two-argument form when looping over a result set.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the row the reader currently points at, so the caller must already have advanced
    ''' it with Read. Missing fields get the defaults shown: Nothing for text, Double.MinValue
    ''' for the optional Double fields, 0 for levels and cost, and "Y" or "N" for the required
    ''' flags.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        ' Each field is fetched by column name, one call per field, so the result set may list its
        ' columns in any order. A column that cannot be read falls back to the last argument
        ' rather than stopping the constructor, as the defaults listed above describe.
        _zone = DataHelper.TryGetValueFromReader(Of String)(reader, "Zone", Nothing)
        _storeNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
        _itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _status = DataHelper.TryGetValueFromReader(Of String)(reader, "Status", Nothing)
        _yieldCorrectionFactor = DataHelper.TryGetValueFromReader(Of Double)(reader, "YieldCorrectionFactor", Double.MinValue)
        _defaultCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "DefaultCost", 0)
        _orderCategory = DataHelper.TryGetValueFromReader(Of String)(reader, "OrderCategory", Nothing)
        ' The required flags fall back to a valid letter, so a result set without these columns
        ' still passes the four flag checks in Validate.
        _transferable = DataHelper.TryGetValueFromReader(Of String)(reader, "Transferable", "Y")
        _waste = DataHelper.TryGetValueFromReader(Of String)(reader, "Waste", "Y")
        _easyOrderItem = DataHelper.TryGetValueFromReader(Of String)(reader, "EasyOrderItem", "N")
        _performStockCount = DataHelper.TryGetValueFromReader(Of String)(reader, "PerformStockCount", "Y")
        _countFrequencySpot = DataHelper.TryGetValueFromReader(Of String)(reader, "CountFrequencySpot", Nothing)
        _countFrequencyDaily = DataHelper.TryGetValueFromReader(Of String)(reader, "CountFrequencyDaily", Nothing)
        _countFrequencyWeekly = DataHelper.TryGetValueFromReader(Of String)(reader, "CountFrequencyWeekly", Nothing)
        _countFrequencyPeriod = DataHelper.TryGetValueFromReader(Of String)(reader, "CountFrequencyPeriod", Nothing)
        _countFrequencyMonthly = DataHelper.TryGetValueFromReader(Of String)(reader, "CountFrequencyMonthly", Nothing)
        _stockTakeOuter = DataHelper.TryGetValueFromReader(Of String)(reader, "StockTakeOuter", Nothing)
        _stockTakeInner = DataHelper.TryGetValueFromReader(Of String)(reader, "StockTakeInner", Nothing)
        _stockTakeUnit4 = DataHelper.TryGetValueFromReader(Of String)(reader, "StockTakeUnit4", Nothing)
        _reportingUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "ReportingUnit", Nothing)
        _minLevel = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "MinLevel", 0)
        _maxLevel = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "MaxLevel", 0)
        _reorderLevel = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ReorderLevel", 0)
        _forecastSimilarToItemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ForecastSimilarToItemCode", Nothing)
        _introductionDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "IntroductionDate", MxConstants.DATETIME_NULL)
        _discontinueDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "DiscontinueDate", MxConstants.DATETIME_NULL)
        _defaultVendorCode = DataHelper.TryGetValueFromReader(Of String)(reader, "DefaultVendorCode", Nothing)
        _receiveUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "ReceiveUnit", Nothing)
        _useDefaultCountFrequencySpot = DataHelper.TryGetValueFromReader(Of String)(reader, "UseDefaultCountFrequencySpot", Nothing)
        _useDefaultCountFrequencyDaily = DataHelper.TryGetValueFromReader(Of String)(reader, "UseDefaultCountFrequencyDaily", Nothing)
        _useDefaultCountFrequencyWeekly = DataHelper.TryGetValueFromReader(Of String)(reader, "UseDefaultCountFrequencyWeekly", Nothing)
        _useDefaultCountFrequencyPeriod = DataHelper.TryGetValueFromReader(Of String)(reader, "UseDefaultCountFrequencyPeriod", Nothing)
        _useDefaultCountFrequencyMonthly = DataHelper.TryGetValueFromReader(Of String)(reader, "UseDefaultCountFrequencyMonthly", Nothing)
        _sampling = DataHelper.TryGetValueFromReader(Of String)(reader, "Sampling", Nothing)
        _safetyStockType = DataHelper.TryGetValueFromReader(Of String)(reader, "SafetyStockType", Nothing)
        ' The Double.MinValue fallback matters more here than for the other Doubles. A fallback of
        ' 0 would count as a supplied value and make every row without safety stock fail with
        ' "Missing SafetyStockType".
        _safetyStockValue = DataHelper.TryGetValueFromReader(Of Double)(reader, "SafetyStockValue", Double.MinValue)
        _isSuggestedItem = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsSuggestedItem", False)
        ' Read as Boolean? so that a stored Nothing can come through as Nothing. The False
        ' default applies only when the field cannot be read.
        _autoDepleteByUPT = DataHelper.TryGetValueFromReader(Of Boolean?)(reader, "AutoDepleteByUPT", False)
        _uptQuantity = DataHelper.TryGetValueFromReader(Of Double)(reader, "UptQuantity", Double.MinValue)
        ' IDs are read as nullable types with a Nothing fallback, so a missing lookup result stays
        ' Nothing. Validate then reports the matching code as not existing whenever that code is
        ' non-empty.
        _entityID = DataHelper.TryGetValueFromReader(Of Long?)(reader, "EntityID", Nothing)
        _zoneID = DataHelper.TryGetValueFromReader(Of Integer?)(reader, "ZoneID", Nothing)
        _itemID = DataHelper.TryGetValueFromReader(Of Long?)(reader, "ItemID", Nothing)
        _orderCategoryID = DataHelper.TryGetValueFromReader(Of Integer?)(reader, "OrderCategoryID", Nothing)
        _forecastSimilarToItemID = DataHelper.TryGetValueFromReader(Of Long?)(reader, "ForecastSimilarToItemID", Nothing)
        _defaultVendorID = DataHelper.TryGetValueFromReader(Of Long?)(reader, "DefaultVendorID", Nothing)
        _stockTakeOuterID = DataHelper.TryGetValueFromReader(Of Short?)(reader, "StockTakeOuterID", Nothing)
        _stockTakeInnerID = DataHelper.TryGetValueFromReader(Of Short?)(reader, "StockTakeInnerID", Nothing)
        _reportingUnitID = DataHelper.TryGetValueFromReader(Of Short?)(reader, "ReportingUnitID", Nothing)
        _receiveUnitID = DataHelper.TryGetValueFromReader(Of Short?)(reader, "ReceiveUnitID", Nothing)
        _stockTakeUnit4ID = DataHelper.TryGetValueFromReader(Of Short?)(reader, "StockTakeUnit4ID", Nothing)
        _inventoryUnitCost = DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "InventoryUnitCost", Nothing)
        _inventoryUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryUnit", Nothing)
        ' With the False fallback, a row with no active flag but a found ForecastSimilarToItemID
        ' fails with "is inactive".
        _forecastSimilarToItemCodeActive = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ForecastSimilarToItemCodeActive", False)

        ' Closing here ends the whole result set, not just this row. Later rows on the same
        ' reader can no longer be read.
        If closeAfterRead Then reader.Close()
    End Sub
#End Region

#Region "IDictionary Constructors"

  ''' <summary>
  ''' Fills the same fields as the reader constructor, but text fields default to String.Empty
  ''' instead of Nothing. Validate treats both alike through IsNullOrEmpty, but code that
  ''' compares with Nothing directly will see a difference.
  ''' </summary>
  Public Sub New(ByVal dictionary As IDictionary)

        ' The key names here are the same strings Items uses as its keys and the reader form uses
        ' as column names, so one set of names serves all three.
        _zone = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Zone", String.Empty)
        _storeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
        _itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        _status = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Status", String.Empty)
        _yieldCorrectionFactor = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "YieldCorrectionFactor", Double.MinValue)
        _defaultCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "DefaultCost", 0)
        _orderCategory = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "OrderCategory", String.Empty)
        _transferable = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Transferable", "Y")
        _waste = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Waste", "Y")
        _easyOrderItem = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EasyOrderItem", "N")
        _performStockCount = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PerformStockCount", "Y")
        _countFrequencySpot = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CountFrequencySpot", String.Empty)
        _countFrequencyDaily = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CountFrequencyDaily", String.Empty)
        _countFrequencyWeekly = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CountFrequencyWeekly", String.Empty)
        _countFrequencyPeriod = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CountFrequencyPeriod", String.Empty)
        _countFrequencyMonthly = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CountFrequencyMonthly", String.Empty)
        _stockTakeOuter = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StockTakeOuter", String.Empty)
        _stockTakeInner = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StockTakeInner", String.Empty)
        _stockTakeUnit4 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StockTakeUnit4", String.Empty)
        _reportingUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReportingUnit", String.Empty)
        _minLevel = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "MinLevel", 0)
        _maxLevel = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "MaxLevel", 0)
        _reorderLevel = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ReorderLevel", 0)
        _forecastSimilarToItemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ForecastSimilarToItemCode", String.Empty)
        _introductionDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "IntroductionDate", MxConstants.DATETIME_NULL)
        _discontinueDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "DiscontinueDate", MxConstants.DATETIME_NULL)
        _defaultVendorCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DefaultVendorCode", String.Empty)
        _receiveUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReceiveUnit", String.Empty)
        _useDefaultCountFrequencySpot = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "UseDefaultCountFrequencySpot", String.Empty)
        _useDefaultCountFrequencyDaily = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "UseDefaultCountFrequencyDaily", String.Empty)
        _useDefaultCountFrequencyWeekly = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "UseDefaultCountFrequencyWeekly", String.Empty)
        _useDefaultCountFrequencyPeriod = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "UseDefaultCountFrequencyPeriod", String.Empty)
        _useDefaultCountFrequencyMonthly = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "UseDefaultCountFrequencyMonthly", String.Empty)
        _sampling = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Sampling", String.Empty)
        _safetyStockType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SafetyStockType", String.Empty)
        _safetyStockValue = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SafetyStockValue", Double.MinValue)
        _isSuggestedItem = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsSuggestedItem", False)
        _autoDepleteByUPT = DataHelper.TryGetValueFromDictionary(Of Boolean?)(dictionary, "AutoDepleteByUPT", False)
        _uptQuantity = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "UptQuantity", Double.MinValue)
        _entityID = DataHelper.TryGetValueFromDictionary(Of Long?)(dictionary, "EntityID", Nothing)
        _zoneID = DataHelper.TryGetValueFromDictionary(Of Integer?)(dictionary, "ZoneID", Nothing)
        _itemID = DataHelper.TryGetValueFromDictionary(Of Long?)(dictionary, "ItemID", Nothing)
        _orderCategoryID = DataHelper.TryGetValueFromDictionary(Of Integer?)(dictionary, "OrderCategoryID", Nothing)
        _forecastSimilarToItemID = DataHelper.TryGetValueFromDictionary(Of Long?)(dictionary, "ForecastSimilarToItemID", Nothing)
        _defaultVendorID = DataHelper.TryGetValueFromDictionary(Of Long?)(dictionary, "DefaultVendorID", Nothing)
        _stockTakeOuterID = DataHelper.TryGetValueFromDictionary(Of Short?)(dictionary, "StockTakeOuterID", Nothing)
        _stockTakeInnerID = DataHelper.TryGetValueFromDictionary(Of Short?)(dictionary, "StockTakeInnerID", Nothing)
        _reportingUnitID = DataHelper.TryGetValueFromDictionary(Of Short?)(dictionary, "ReportingUnitID", Nothing)
        _receiveUnitID = DataHelper.TryGetValueFromDictionary(Of Short?)(dictionary, "ReceiveUnitID", Nothing)
        _stockTakeUnit4ID = DataHelper.TryGetValueFromDictionary(Of Short?)(dictionary, "StockTakeUnit4ID", Nothing)
        _inventoryUnitCost = DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "InventoryUnitCost", Nothing)
        _inventoryUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", String.Empty)
        _forecastSimilarToItemCodeActive = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ForecastSimilarToItemCodeActive", False)

  End Sub
#End Region

#Region "Copy Constructor"

  ''' <summary>
  ''' Copies through the property setters, so each value that differs from the field defaults
  ''' raises PropertyChanged on the new object. The field initialisers run first, and then these
  ''' assignments overwrite them. RecordNumber, RecordImported, FieldCountCorrect,
  ''' ExternalValidator and the validation state are not copied and start from their own
  ''' defaults.
  ''' </summary>
  Public Sub New(ByVal source As EntityItemImport)

    ' Every assignment goes through a setter that drops _items and, through PropertyChanged,
    ' resets validation. The copy therefore ends with no cached Items dictionary and no cached
    ' IsValid result, whatever the source had.
    Zone = source.Zone
    StoreNumber = source.StoreNumber
    ItemCode = source.ItemCode
    Status = source.Status
    YieldCorrectionFactor = source.YieldCorrectionFactor
    DefaultCost = source.DefaultCost
    OrderCategory = source.OrderCategory
    ' Assigning "Y" over the field default "Y" is no change, so no event is raised. A source
    ' holding Nothing here does raise one.
    Transferable = source.Transferable
    Waste = source.Waste
    EasyOrderItem = source.EasyOrderItem
    PerformStockCount = source.PerformStockCount
    CountFrequencySpot = source.CountFrequencySpot
    CountFrequencyDaily = source.CountFrequencyDaily
    CountFrequencyWeekly = source.CountFrequencyWeekly
    CountFrequencyPeriod = source.CountFrequencyPeriod
    CountFrequencyMonthly = source.CountFrequencyMonthly
    StockTakeOuter = source.StockTakeOuter
    StockTakeInner = source.StockTakeInner
    StockTakeUnit4 = source.StockTakeUnit4
    ReportingUnit = source.ReportingUnit
    MinLevel = source.MinLevel
    MaxLevel = source.MaxLevel
    ReorderLevel = source.ReorderLevel
    ForecastSimilarToItemCode = source.ForecastSimilarToItemCode
    IntroductionDate = source.IntroductionDate
    DiscontinueDate = source.DiscontinueDate
    DefaultVendorCode = source.DefaultVendorCode
    ReceiveUnit = source.ReceiveUnit
    UseDefaultCountFrequencySpot = source.UseDefaultCountFrequencySpot
    UseDefaultCountFrequencyDaily = source.UseDefaultCountFrequencyDaily
    UseDefaultCountFrequencyWeekly = source.UseDefaultCountFrequencyWeekly
    UseDefaultCountFrequencyPeriod = source.UseDefaultCountFrequencyPeriod
    UseDefaultCountFrequencyMonthly = source.UseDefaultCountFrequencyMonthly
    Sampling = source.Sampling
    SafetyStockType = source.SafetyStockType
    SafetyStockValue = source.SafetyStockValue
    ' This raises PropertyChanged on every copy, even when the source holds the default False,
    ' because the IsSuggestedItem setter has no change test.
    IsSuggestedItem = source.IsSuggestedItem
    ' AutoDepleteByUPT starts False, so copying False raises nothing, while copying Nothing raises
    ' an event and stores Nothing.
    AutoDepleteByUPT = source.AutoDepleteByUPT
    UptQuantity = source.UptQuantity
    ' The lookup IDs are copied together with their codes, so each code and ID pair in the copy
    ' matches the source, including any 0 or Nothing.
    EntityID = source.EntityID
    ZoneID = source.ZoneID
    ItemID = source.ItemID
    OrderCategoryID = source.OrderCategoryID
    ForecastSimilarToItemID = source.ForecastSimilarToItemID
    DefaultVendorID = source.DefaultVendorID
    StockTakeOuterID = source.StockTakeOuterID
    StockTakeInnerID = source.StockTakeInnerID
    ReportingUnitID = source.ReportingUnitID
    ReceiveUnitID = source.ReceiveUnitID
    StockTakeUnit4ID = source.StockTakeUnit4ID
    InventoryUnitCost = source.InventoryUnitCost
    InventoryUnit = source.InventoryUnit
    ForecastSimilarToItemCodeActive = source.ForecastSimilarToItemCodeActive

  End Sub
#End Region

#Region "IDictionary Items Property"

  ''' <summary>
  ''' Built on first read from the backing fields and kept until a setter that resets _items
  ''' runs. Keys are the property names. Value-type fields are boxed when the dictionary is
  ''' built, so entries hold copies, not links to the fields. XmlIgnore keeps the dictionary out
  ''' of XML output.
  ''' </summary>
  <XmlIgnore()> _
     Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
    Get
      ' Callers receive the cached Dictionary itself. An entry they change or add stays in the
      ' cache and is returned to later callers until a setter drops it, and the backing fields are
      ' never updated from it.
      If (_items Is Nothing) Then
                _items = New Dictionary(Of String, Object)
                    ' Dictionary.Add throws on a duplicate key, so each name may appear only
                    ' once in this list.
                    _items.Add("Zone", _zone)
                    _items.Add("StoreNumber", _storeNumber)
                    _items.Add("ItemCode", _itemCode)
                    _items.Add("Status", _status)
                    ' Double.MinValue markers are stored as they are, so consumers of Items see
                    ' the marker itself rather than an empty value for an unsupplied number.
                    _items.Add("YieldCorrectionFactor", _yieldCorrectionFactor)
                    _items.Add("DefaultCost", _defaultCost)
                    _items.Add("OrderCategory", _orderCategory)
                    _items.Add("Transferable", _transferable)
                    _items.Add("Waste", _waste)
                    _items.Add("EasyOrderItem", _easyOrderItem)
                    _items.Add("PerformStockCount", _performStockCount)
                    _items.Add("CountFrequencySpot", _countFrequencySpot)
                    _items.Add("CountFrequencyDaily", _countFrequencyDaily)
                    _items.Add("CountFrequencyWeekly", _countFrequencyWeekly)
                    _items.Add("CountFrequencyPeriod", _countFrequencyPeriod)
                    _items.Add("CountFrequencyMonthly", _countFrequencyMonthly)
                    _items.Add("StockTakeOuter", _stockTakeOuter)
                    _items.Add("StockTakeInner", _stockTakeInner)
                    _items.Add("StockTakeUnit4", _stockTakeUnit4)
                    _items.Add("ReportingUnit", _reportingUnit)
                    _items.Add("MinLevel", _minLevel)
                    _items.Add("MaxLevel", _maxLevel)
                    _items.Add("ReorderLevel", _reorderLevel)
                    _items.Add("ForecastSimilarToItemCode", _forecastSimilarToItemCode)
                    _items.Add("IntroductionDate", _introductionDate)
                    _items.Add("DiscontinueDate", _discontinueDate)
                    _items.Add("DefaultVendorCode", _defaultVendorCode)
                    _items.Add("ReceiveUnit", _receiveUnit)
                    _items.Add("UseDefaultCountFrequencySpot", _useDefaultCountFrequencySpot)
                    _items.Add("UseDefaultCountFrequencyDaily", _useDefaultCountFrequencyDaily)
                    _items.Add("UseDefaultCountFrequencyWeekly", _useDefaultCountFrequencyWeekly)
                    _items.Add("UseDefaultCountFrequencyPeriod", _useDefaultCountFrequencyPeriod)
                    _items.Add("UseDefaultCountFrequencyMonthly", _useDefaultCountFrequencyMonthly)
                    _items.Add("Sampling", _sampling)
                    _items.Add("SafetyStockType", _safetyStockType)
                    _items.Add("SafetyStockValue", _safetyStockValue)
                    ' _isSuggestedItem is boxed as a plain Boolean. AutoDepleteByUPT below is
                    ' boxed from a Boolean?, which gives Nothing when it has no value.
                    _items.Add("IsSuggestedItem", _isSuggestedItem)
                    _items.Add("AutoDepleteByUPT", _autoDepleteByUPT)
                    _items.Add("UptQuantity", _uptQuantity)
                    ' The nullable IDs box to Nothing when empty, or to a plain Long, Integer or
                    ' Short when set, so consumers see either Nothing or an ordinary number.
                    _items.Add("EntityID", _entityID)
                    _items.Add("ZoneID", _zoneID)
                    _items.Add("ItemID", _itemID)
                    _items.Add("OrderCategoryID", _orderCategoryID)
                    _items.Add("ForecastSimilarToItemID", _forecastSimilarToItemID)
                    _items.Add("DefaultVendorID", _defaultVendorID)
                    _items.Add("StockTakeOuterID", _stockTakeOuterID)
                    _items.Add("StockTakeInnerID", _stockTakeInnerID)
                    _items.Add("ReportingUnitID", _reportingUnitID)
                    _items.Add("ReceiveUnitID", _receiveUnitID)
                    _items.Add("StockTakeUnit4ID", _stockTakeUnit4ID)
                    _items.Add("InventoryUnitCost", _inventoryUnitCost)
                    _items.Add("InventoryUnit", _inventoryUnit)
                    _items.Add("ForecastSimilarToItemCodeActive", _forecastSimilarToItemCodeActive)
      End If
      Return _items
    End Get

  End Property

#End Region

#Region "Empty Property"

  ''' <summary>
  ''' This stays Nothing until Empty is first read, and nothing in this class resets it afterwards.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private Shared _empty As EntityItemImport

  ''' <summary>
  ''' One shared instance is built on first use and returned to every caller, so changing a
  ''' property on it changes it for all of them. Setting values through the properties here
  ''' raises PropertyChanged while the instance is being filled.
  ''' </summary>
  Public Shared ReadOnly Property Empty() As EntityItemImport
    Get
      ' The Nothing test and the assignment are not locked. Concurrent first reads can each
      ' build an instance, and the last assignment wins.
      If (_empty Is Nothing) Then

        ' The instance is built with the parameterless constructor first, so the field
        ' initialisers run before the property assignments below. Several of those assignments
        ' therefore write a value the field already holds.
        _empty = New EntityItemImport
        With _empty
                        ' Text fields are set to String.Empty, matching the dictionary constructor
                        ' rather than the reader one, which uses Nothing.
                        .Zone = String.Empty
                        .StoreNumber = String.Empty
                        .ItemCode = String.Empty
                        .Status = String.Empty
                        ' Double.MinValue marks this field as not supplied, matching the
                        ' reader defaults and the checks in Validate.
                        .YieldCorrectionFactor = Double.MinValue
                        .DefaultCost = 0
                        .OrderCategory = String.Empty
                        ' These four flags already hold these values from the field initialisers.
                        ' Their setters see no change and raise no event.
                        .Transferable = "Y"
                        .Waste = "Y"
                        .EasyOrderItem = "N"
                        .PerformStockCount = "Y"
                        .CountFrequencySpot = String.Empty
                        .CountFrequencyDaily = String.Empty
                        .CountFrequencyWeekly = String.Empty
                        .CountFrequencyPeriod = String.Empty
                        .CountFrequencyMonthly = String.Empty
                        .StockTakeOuter = String.Empty
                        .StockTakeInner = String.Empty
                        .StockTakeUnit4 = String.Empty
                        .ReportingUnit = String.Empty
                        ' The three levels, like DefaultCost above, already hold 0, so these
                        ' assignments change nothing and raise no event.
                        .MinLevel = 0
                        .MaxLevel = 0
                        .ReorderLevel = 0
                        .ForecastSimilarToItemCode = String.Empty
                        .IntroductionDate = MxConstants.DATETIME_NULL
                        .DiscontinueDate = MxConstants.DATETIME_NULL
                        .DefaultVendorCode = String.Empty
                        .ReceiveUnit = String.Empty
                        .UseDefaultCountFrequencySpot = String.Empty
                        .UseDefaultCountFrequencyDaily = String.Empty
                        .UseDefaultCountFrequencyWeekly = String.Empty
                        .UseDefaultCountFrequencyPeriod = String.Empty
                        .UseDefaultCountFrequencyMonthly = String.Empty
                        .Sampling = String.Empty
                        .SafetyStockType = String.Empty
                        ' The marker keeps the pairing check quiet for this instance, since
                        ' SafetyStockType is also empty.
                        .SafetyStockValue = Double.MinValue
                        ' This raises an event even though the field is already False, because the
                        ' IsSuggestedItem setter has no change test. The AutoDepleteByUPT
                        ' assignment that follows raises nothing, since that field already holds
                        ' False.
                        .IsSuggestedItem = False
                        .AutoDepleteByUPT = False
                        ' The IDs start as Nothing, so assigning Nothing is no change under each
                        ' setter's test and raises no event.
                        .EntityID = Nothing
                        .ZoneID = Nothing
                        .ItemID = Nothing
                        .OrderCategoryID = Nothing
                        .ForecastSimilarToItemID = Nothing
                        .DefaultVendorID = Nothing
                        .StockTakeOuterID = Nothing
                        .StockTakeInnerID = Nothing
                        .ReportingUnitID = Nothing
                        .ReceiveUnitID = Nothing
                        .StockTakeUnit4ID = Nothing
                        .InventoryUnitCost = Nothing
                        .InventoryUnit = String.Empty
                        .ForecastSimilarToItemCodeActive = False
            End With
      End If
      ' As built here, reading IsValid on this instance gives False with two messages, "Missing
      ' Zone or Store Number" and "Missing ItemCode". Every other field holds an accepted value:
      ' UptQuantity is not assigned here and stays at 0, which passes.
      Return _empty
    End Get
  End Property

#End Region

    ''' <summary>
    ''' Builds a new collection on every call. Type.GetProperty returns Nothing for a name with
    ''' no matching public property, so a renamed property leaves a Nothing entry here instead
    ''' of a compile error.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        ' Entries are added in the same order as the fields, the Items keys and the full
        ' constructor's parameters, so these lists line up by position.
        Dim props As New PropertyInfoCollection 
        ' The type is fixed to EntityItemImport, so calling this on behalf of a derived type still
        ' lists only these properties.
        Dim selfType As Type = GetType(EntityItemImport)
                    props.Add(selfType.GetProperty("Zone"))
                    props.Add(selfType.GetProperty("StoreNumber"))
                    props.Add(selfType.GetProperty("ItemCode"))
                    props.Add(selfType.GetProperty("Status"))
                    props.Add(selfType.GetProperty("YieldCorrectionFactor"))
                    props.Add(selfType.GetProperty("DefaultCost"))
                    props.Add(selfType.GetProperty("OrderCategory"))
                    props.Add(selfType.GetProperty("Transferable"))
                    props.Add(selfType.GetProperty("Waste"))
                    props.Add(selfType.GetProperty("EasyOrderItem"))
                    props.Add(selfType.GetProperty("PerformStockCount"))
                    props.Add(selfType.GetProperty("CountFrequencySpot"))
                    props.Add(selfType.GetProperty("CountFrequencyDaily"))
                    props.Add(selfType.GetProperty("CountFrequencyWeekly"))
                    props.Add(selfType.GetProperty("CountFrequencyPeriod"))
                    props.Add(selfType.GetProperty("CountFrequencyMonthly"))
                    props.Add(selfType.GetProperty("StockTakeOuter"))
                    props.Add(selfType.GetProperty("StockTakeInner"))
                    props.Add(selfType.GetProperty("StockTakeUnit4"))
                    props.Add(selfType.GetProperty("ReportingUnit"))
                    props.Add(selfType.GetProperty("MinLevel"))
                    props.Add(selfType.GetProperty("MaxLevel"))
                    props.Add(selfType.GetProperty("ReorderLevel"))
                    props.Add(selfType.GetProperty("ForecastSimilarToItemCode"))
                    props.Add(selfType.GetProperty("IntroductionDate"))
                    props.Add(selfType.GetProperty("DiscontinueDate"))
                    props.Add(selfType.GetProperty("DefaultVendorCode"))
                    props.Add(selfType.GetProperty("ReceiveUnit"))
                    props.Add(selfType.GetProperty("UseDefaultCountFrequencySpot"))
                    props.Add(selfType.GetProperty("UseDefaultCountFrequencyDaily"))
                    props.Add(selfType.GetProperty("UseDefaultCountFrequencyWeekly"))
                    props.Add(selfType.GetProperty("UseDefaultCountFrequencyPeriod"))
                    props.Add(selfType.GetProperty("UseDefaultCountFrequencyMonthly"))
                    props.Add(selfType.GetProperty("Sampling"))
                    props.Add(selfType.GetProperty("SafetyStockType"))
                    props.Add(selfType.GetProperty("SafetyStockValue"))
                    props.Add(selfType.GetProperty("IsSuggestedItem"))
                    props.Add(selfType.GetProperty("AutoDepleteByUPT"))
                    props.Add(selfType.GetProperty("UptQuantity"))
                    props.Add(selfType.GetProperty("EntityID"))
                    props.Add(selfType.GetProperty("ZoneID"))
                    props.Add(selfType.GetProperty("ItemID"))
                    props.Add(selfType.GetProperty("OrderCategoryID"))
                    props.Add(selfType.GetProperty("ForecastSimilarToItemID"))
                    props.Add(selfType.GetProperty("DefaultVendorID"))
                    props.Add(selfType.GetProperty("StockTakeOuterID"))
                    props.Add(selfType.GetProperty("StockTakeInnerID"))
                    props.Add(selfType.GetProperty("ReportingUnitID"))
                    props.Add(selfType.GetProperty("ReceiveUnitID"))
                    props.Add(selfType.GetProperty("StockTakeUnit4ID"))
                    props.Add(selfType.GetProperty("InventoryUnitCost"))
                    props.Add(selfType.GetProperty("InventoryUnit"))
                    props.Add(selfType.GetProperty("ForecastSimilarToItemCodeActive"))

        Return props

    End Function

    ''' <summary>
    ''' Because this calls PropertyInformation, each call also returns a new collection, built by
    ''' the same lookups.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection 

        ' Reader-based mapping uses exactly the same property list.
        Return PropertyInformation()

    End Function

    End Class
