Imports Brinofen.Common.Domain

Namespace ProductManager
    Partial Public Class MasterProduct
        Inherits EntityBase

        ''' <summary>
        ''' Every setter in this class stores and announces a value only when it differs from the
        ''' one already stored, so assigning the current value again raises no event and leaves
        ''' _items alone. The field is written before OnPropertyChanged, so a handler that reads the
        ''' property back sees the new value. Every setter, the nullable-typed ones included,
        ''' clears _items before the event.
        ''' </summary>
        Public Overridable Property NI_Fat() As Double?
            Get
                ' The getter returns the field exactly as the setter left it. A value that was
                ' never assigned reads back as Nothing, not 0, so callers doing arithmetic on
                ' NI_Fat must handle the Nothing case themselves.
                Return _nI_Fat
            End Get
            Set(ByVal value As Double?)
                ' The two clauses cover every transition. Going from Nothing to 2.5 passes the
                ' first clause. Going from 2.5 to 3.0, or from 2.5 to Nothing, passes the second:
                ' value goes to Equals(Object), a Double? without a value boxes to Nothing, and
                ' Equals with Nothing is False. Nothing to Nothing and 2.5 to 2.5 fail both
                ' clauses, so no event fires. Double.Equals counts NaN as equal to NaN, unlike the
                ' = operator, so NaN set over NaN is not a change.
                If (Not _nI_Fat.HasValue AndAlso value.HasValue) OrElse (_nI_Fat.HasValue AndAlso Not _nI_Fat.Value.Equals(value)) Then
                    ' The store comes before the _items reset and the OnPropertyChanged call. If
                    ' that call throws, the new value and the cleared _items both remain, because
                    ' no step in this setter undoes them.
                    _nI_Fat = value
                    _items = Nothing
                    ' Code run from OnPropertyChanged may assign NI_Fat the value it just
                    ' received. The setter then runs again, finds the field already equal, and
                    ' returns without a second call, so echoing the value back cannot recurse
                    ' without end.
                    OnPropertyChanged("NI_Fat")
                End If
            End Set
        End Property

        ''' <summary>
        ''' NI_SaturatedFat through NI_Cholesterol repeat NI_Fat's change test word for word. An
        ''' edit to one test has to be made in all six to keep them alike.
        ''' </summary>
        Public Overridable Property NI_SaturatedFat() As Double?
            Get
                Return _nI_SaturatedFat
            End Get
            Set(ByVal value As Double?)
                ' Nothing and 0.0 are separate states here. With Nothing stored, assigning 0.0
                ' passes the first clause because HasValue differs, so the zero is stored, _items
                ' is cleared and the change is announced as if a real amount had arrived.
                If (Not _nI_SaturatedFat.HasValue AndAlso value.HasValue) OrElse (_nI_SaturatedFat.HasValue AndAlso Not _nI_SaturatedFat.Value.Equals(value)) Then
                    _nI_SaturatedFat = value
                    _items = Nothing
                    OnPropertyChanged("NI_SaturatedFat")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Like the other NI_ properties, this accepts any Double, including negatives and
        ''' infinities. The setter only checks whether the value differs from the stored one and
        ''' never checks its range.
        ''' </summary>
        Public Overridable Property NI_DietryFibre() As Double?
            Get
                Return _nI_DietryFibre
            End Get
            Set(ByVal value As Double?)
                ' Double.Equals compares exact values with no tolerance. With 0.3 stored,
                ' assigning 0.1 + 0.2 counts as a change, because that sum is 0.30000000000000004.
                ' The new value is stored, _items is cleared and NI_DietryFibre is announced.
                If (Not _nI_DietryFibre.HasValue AndAlso value.HasValue) OrElse (_nI_DietryFibre.HasValue AndAlso Not _nI_DietryFibre.Value.Equals(value)) Then
                    _nI_DietryFibre = value
                    _items = Nothing
                    OnPropertyChanged("NI_DietryFibre")
                End If
            End Set
        End Property

        ''' <summary>
        ''' NI_Sodium holds its own field. Setting it never touches the other NI_ values, and each
        ''' of the six clears _items on its own when it changes, so changing two of them clears
        ''' _items twice.
        ''' </summary>
        Public Overridable Property NI_Sodium() As Double?
            Get
                Return _nI_Sodium
            End Get
            Set(ByVal value As Double?)
                If (Not _nI_Sodium.HasValue AndAlso value.HasValue) OrElse (_nI_Sodium.HasValue AndAlso Not _nI_Sodium.Value.Equals(value)) Then
                    _nI_Sodium = value
                    ' The _items reset runs for every accepted change, including a change to
                    ' Nothing. Removing this value therefore discards _items just as replacing it
                    ' with a number does.
                    _items = Nothing
                    OnPropertyChanged("NI_Sodium")
                End If
            End Set
        End Property

        Public Overridable Property NI_Sugar() As Double?
            Get
                Return _nI_Sugar
            End Get
            Set(ByVal value As Double?)
                ' There are only two outcomes: the whole block runs, or nothing happens. No path
                ' stores the value without also clearing _items and calling OnPropertyChanged, and
                ' no path does those two without storing.
                If (Not _nI_Sugar.HasValue AndAlso value.HasValue) OrElse (_nI_Sugar.HasValue AndAlso Not _nI_Sugar.Value.Equals(value)) Then
                    _nI_Sugar = value
                    _items = Nothing
                    OnPropertyChanged("NI_Sugar")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Because the property is Overridable, a derived class can replace this setter. An
        ''' override that does not call MyBase skips the change test, the _items reset and the
        ''' OnPropertyChanged call together, so those steps have to be carried over as one unit.
        ''' </summary>
        Public Overridable Property NI_Cholesterol() As Double?
            Get
                Return _nI_Cholesterol
            End Get
            Set(ByVal value As Double?)
                If (Not _nI_Cholesterol.HasValue AndAlso value.HasValue) OrElse (_nI_Cholesterol.HasValue AndAlso Not _nI_Cholesterol.Value.Equals(value)) Then
                    _nI_Cholesterol = value
                    _items = Nothing
                    ' The name passed is a string literal, not taken from the property itself.
                    ' Renaming the property without editing this string would leave the call
                    ' announcing a name that no longer exists on the class.
                    OnPropertyChanged("NI_Cholesterol")
                End If
            End Set
        End Property

        ''' <summary>
        ''' From here on, the non-nullable properties share one shape: change test, store, _items
        ''' reset, then event. With 0 stored, setting 0 does nothing, and setting 1 does all four
        ''' steps.
        ''' </summary>
        Public Overridable Property Web_ListItem() As Int32
            Get
                Return _web_ListItem
            End Get
            Set(ByVal value As Int32)
                ' CObj on an Int32 always returns a boxed object, so the test reduces to Not
                ' _web_ListItem.Equals(value). AndAlso binds tighter than OrElse, so the inner
                ' part reads (B AndAlso C) OrElse (D AndAlso E).
                If ((CObj(_web_ListItem) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _web_ListItem.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_web_ListItem) IsNot Nothing)) Then
                    _web_ListItem = value
                    ' This runs after the store so handlers see the new number. The string must
                    ' match the property name exactly, or listeners that match on the name miss
                    ' the change.
                    ' The cache is cleared before OnPropertyChanged, so a handler run from that call
                    ' sees the new value in Items.
                    _items = Nothing
                    OnPropertyChanged("Web_ListItem")
                End If
            End Set
        End Property

        Public Overridable Property Web_DisplayImage() As Int32
            Get
                Return _web_DisplayImage
            End Get
            Set(ByVal value As Int32)
                ' With _web_DisplayImage at 0, assigning 0 leaves _items alone and calls nothing.
                ' Assigning 3 and then 0 makes two OnPropertyChanged calls and clears _items
                ' twice, once for each real change.
                If ((CObj(_web_DisplayImage) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _web_DisplayImage.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_web_DisplayImage) IsNot Nothing)) Then
                    _web_DisplayImage = value
                    _items = Nothing
                    OnPropertyChanged("Web_DisplayImage")
                End If
            End Set
        End Property

        Public Overridable Property Web_NutritionalInfo() As Int32
            Get
                Return _web_NutritionalInfo
            End Get
            Set(ByVal value As Int32)
                ' Int32.Equals compares whole numbers exactly, so any difference passes the test.
                ' Going from 1 to -1, or from 0 to Int32.MinValue, counts as a change and runs all
                ' three steps.
                If ((CObj(_web_NutritionalInfo) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _web_NutritionalInfo.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_web_NutritionalInfo) IsNot Nothing)) Then
                    _web_NutritionalInfo = value
                    _items = Nothing
                    OnPropertyChanged("Web_NutritionalInfo")
                End If
            End Set
        End Property

        Public Overridable Property Type() As String
            Get
                ' The getter can return Nothing as well as "". The setter keeps the two apart, so
                ' a Type that was never set and a Type set to an empty string read back
                ' differently.
                Return _type
            End Get
            Set(ByVal value As String)
                ' The Nothing checks come first, so _type.Equals is reached only when both sides
                ' are set. Calling it while _type is Nothing would throw. String.Equals is ordinal
                ' and case-sensitive, so "abc" to "ABC" counts as a change. Nothing and an empty
                ' string also count as different values here, unlike with VB's = operator on
                ' strings.
                If (_type Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _type.Equals(value) OrElse value Is Nothing AndAlso _type IsNot Nothing) Then
                    ' The string is stored as given, with no trimming or case folding. " abc" and
                    ' "abc" are therefore different values, and assigning one after the other
                    ' stores and announces each.
                    _type = value
                    _items = Nothing
                    OnPropertyChanged("Type")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This is set on its own. Assigning InventoryLink never touches InventoryLinkID, and the
        ''' reverse is also true.
        ''' </summary>
        Public Overridable Property InventoryLink() As String
            Get
                Return _inventoryLink
            End Get
            Set(ByVal value As String)
                ' Trace with "" stored and Nothing assigned. The first clause fails, the middle
                ' group fails on value IsNot Nothing, and the last group passes, so clearing an
                ' empty link is stored and announced.
                If (_inventoryLink Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _inventoryLink.Equals(value) OrElse value Is Nothing AndAlso _inventoryLink IsNot Nothing) Then
                    _inventoryLink = value
                    _items = Nothing
                    OnPropertyChanged("InventoryLink")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This Int64 has no Nothing state, so the setter cannot tell a missing link from the value
        ''' 0. Both are stored and compared as ordinary numbers by Int64.Equals.
        ''' </summary>
        Public Overridable Property InventoryLinkID() As Int64
            Get
                Return _inventoryLinkID
            End Get
            Set(ByVal value As Int64)
                ' For Int64 the CObj checks never see Nothing, so Int64.Equals alone decides. With
                ' 7 stored, assigning 7 does nothing, while assigning 8 stores it, clears _items
                ' and announces InventoryLinkID.
                If ((CObj(_inventoryLinkID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _inventoryLinkID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_inventoryLinkID) IsNot Nothing)) Then
                    _inventoryLinkID = value
                    _items = Nothing
                    OnPropertyChanged("InventoryLinkID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' SalesCategoryID and ItemSalesCategoryID are separate fields. Assigning one leaves the
        ''' other unchanged, and each makes its own OnPropertyChanged call under its own name.
        ''' </summary>
        Public Overridable Property SalesCategoryID() As Int64
            Get
                Return _salesCategoryID
            End Get
            Set(ByVal value As Int64)
                If ((CObj(_salesCategoryID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _salesCategoryID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_salesCategoryID) IsNot Nothing)) Then
                    _salesCategoryID = value
                    _items = Nothing
                    OnPropertyChanged("SalesCategoryID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Decimal.Equals compares numeric value, not scale. With 1.5 stored, setting 1.50 fails
        ''' the test, so no event fires and the stored value keeps its single decimal place.
        ''' </summary>
        Public Overridable Property PackagingCost() As Decimal
            Get
                Return _packagingCost
            End Get
            Set(ByVal value As Decimal)
                If ((CObj(_packagingCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _packagingCost.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_packagingCost) IsNot Nothing)) Then
                    _packagingCost = value
                    _items = Nothing
                    OnPropertyChanged("PackagingCost")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This follows the same Decimal rule as PackagingCost: a change of scale alone is neither
        ''' stored nor announced.
        ''' </summary>
        Public Overridable Property LabourCost() As Decimal
            Get
                Return _labourCost
            End Get
            Set(ByVal value As Decimal)
                If ((CObj(_labourCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _labourCost.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_labourCost) IsNot Nothing)) Then
                    _labourCost = value
                    _items = Nothing
                    OnPropertyChanged("LabourCost")
                End If
            End Set
        End Property

        ''' <summary>
        ''' No range check applies. A negative WastageCost such as -1.25 is stored and announced
        ''' like any other change, and 0 is an ordinary value to this setter rather than a marker
        ''' for an unset cost.
        ''' </summary>
        Public Overridable Property WastageCost() As Decimal
            Get
                Return _wastageCost
            End Get
            Set(ByVal value As Decimal)
                If ((CObj(_wastageCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _wastageCost.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_wastageCost) IsNot Nothing)) Then
                    _wastageCost = value
                    _items = Nothing
                    OnPropertyChanged("WastageCost")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This follows the same Decimal rule as PackagingCost. 2.00 set over 2 leaves 2 in place
        ''' and _items untouched.
        ''' </summary>
        Public Overridable Property BaseCost() As Decimal
            Get
                Return _baseCost
            End Get
            Set(ByVal value As Decimal)
                If ((CObj(_baseCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _baseCost.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_baseCost) IsNot Nothing)) Then
                    _baseCost = value
                    _items = Nothing
                    OnPropertyChanged("BaseCost")
                End If
            End Set
        End Property

        Public Overridable Property IncidenceCode() As String
            Get
                Return _incidenceCode
            End Get
            Set(ByVal value As String)
                ' Trace with "A1" stored and Nothing assigned. The first group fails because
                ' _incidenceCode is set, the middle group fails on value IsNot Nothing, and the
                ' last group passes, so IncidenceCode becomes Nothing and later reads return
                ' Nothing.
                If (_incidenceCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _incidenceCode.Equals(value) OrElse value Is Nothing AndAlso _incidenceCode IsNot Nothing) Then
                    _incidenceCode = value
                    _items = Nothing
                    OnPropertyChanged("IncidenceCode")
                End If
            End Set
        End Property

        ''' <summary>
        ''' CountsAsItem is an Int32, not a Boolean, so the setter accepts any integer. It takes 2
        ''' or -1 as readily as 0 or 1 and treats each distinct number as a change.
        ''' </summary>
        Public Overridable Property CountsAsItem() As Int32
            Get
                Return _countsAsItem
            End Get
            Set(ByVal value As Int32)
                If ((CObj(_countsAsItem) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _countsAsItem.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_countsAsItem) IsNot Nothing)) Then
                    _countsAsItem = value
                    _items = Nothing
                    OnPropertyChanged("CountsAsItem")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Whitespace counts in the comparison. With "100" stored, assigning "100 " passes the
        ''' middle group, so the trailing space is stored and announced as a new value.
        ''' </summary>
        Public Overridable Property CostCenterCode() As String
            Get
                Return _costCenterCode
            End Get
            Set(ByVal value As String)
                If (_costCenterCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _costCenterCode.Equals(value) OrElse value Is Nothing AndAlso _costCenterCode IsNot Nothing) Then
                    _costCenterCode = value
                    _items = Nothing
                    OnPropertyChanged("CostCenterCode")
                End If
            End Set
        End Property

        Public Overridable Property SalesItemDeptID() As Int64
            Get
                Return _salesItemDeptID
            End Get
            Set(ByVal value As Int64)
                ' Being an Int64, this field stores ids beyond Int32.MaxValue, such as 3000000000,
                ' without loss. Int64.Equals compares them exactly, so 3000000000 and 3000000001
                ' are different.
                If ((CObj(_salesItemDeptID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _salesItemDeptID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_salesItemDeptID) IsNot Nothing)) Then
                    _salesItemDeptID = value
                    _items = Nothing
                    OnPropertyChanged("SalesItemDeptID")
                End If
            End Set
        End Property

        Public Overridable Property SalesUnitPrice2() As Decimal
            Get
                Return _salesUnitPrice2
            End Get
            Set(ByVal value As Decimal)
                ' SalesUnitPrice2 and SalesUnitPrice3 are independent fields. Setting one never
                ' copies into the other, and neither setter reads any other price or cost on this
                ' class.
                If ((CObj(_salesUnitPrice2) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _salesUnitPrice2.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_salesUnitPrice2) IsNot Nothing)) Then
                    _salesUnitPrice2 = value
                    _items = Nothing
                    OnPropertyChanged("SalesUnitPrice2")
                End If
            End Set
        End Property

        Public Overridable Property SalesUnitPrice3() As Decimal
            Get
                Return _salesUnitPrice3
            End Get
            Set(ByVal value As Decimal)
                ' The sign is part of the value. With 4.00 stored, assigning -4.00 is a change
                ' under Decimal.Equals, so the negative price is stored and announced with no
                ' check on its range.
                If ((CObj(_salesUnitPrice3) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _salesUnitPrice3.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_salesUnitPrice3) IsNot Nothing)) Then
                    _salesUnitPrice3 = value
                    _items = Nothing
                    OnPropertyChanged("SalesUnitPrice3")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Date.Equals compares ticks only and ignores Kind. A value with the same ticks but a
        ''' different Kind is therefore not a change, and the stored Kind stays.
        ''' </summary>
        Public Overridable Property LastPriceChange() As Date
            Get
                Return _lastPriceChange
            End Get
            Set(ByVal value As Date)
                ' Date values carry a time of day. With 10:00 stored for a given day, assigning
                ' 10:01 on the same day passes Equals and counts as a change, so the finer value
                ' replaces the stored one.
                If ((CObj(_lastPriceChange) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _lastPriceChange.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_lastPriceChange) IsNot Nothing)) Then
                    _lastPriceChange = value
                    _items = Nothing
                    OnPropertyChanged("LastPriceChange")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This is independent of LastPriceChange. Assigning one never sets the other, and each
        ''' raises its own event.
        ''' </summary>
        Public Overridable Property LastPriceChangeUpdatedBy() As String
            Get
                Return _lastPriceChangeUpdatedBy
            End Get
            Set(ByVal value As String)
                ' String.Equals compares contents, not references. With "abc" stored, assigning a
                ' separately built string with the same characters is not a change, and the
                ' original instance stays in the field.
                If (_lastPriceChangeUpdatedBy Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _lastPriceChangeUpdatedBy.Equals(value) OrElse value Is Nothing AndAlso _lastPriceChangeUpdatedBy IsNot Nothing) Then
                    _lastPriceChangeUpdatedBy = value
                    _items = Nothing
                    OnPropertyChanged("LastPriceChangeUpdatedBy")
                End If
            End Set
        End Property

        Public Overridable Property SalesItemGroup() As String
            Get
                Return _salesItemGroup
            End Get
            Set(ByVal value As String)
                ' The first clause is what keeps Equals off a Nothing field. With Nothing stored
                ' and "x" assigned, OrElse stops at that clause. Without it, the middle group
                ' would call Equals on Nothing and throw a NullReferenceException.
                If (_salesItemGroup Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _salesItemGroup.Equals(value) OrElse value Is Nothing AndAlso _salesItemGroup IsNot Nothing) Then
                    _salesItemGroup = value
                    _items = Nothing
                    OnPropertyChanged("SalesItemGroup")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This has the same nullable change test as NI_Fat and clears the cache, like the Int32
        ''' and Int64 properties around it.
        ''' </summary>
        Public Overridable Property SalesItemTypeID() As System.Nullable(Of Int32)
            Get
                Return _salesItemTypeID
            End Get
            Set(ByVal value As System.Nullable(Of Int32))
                ' With 5 stored, setting Nothing passes a Nothing box to Int32.Equals, which
                ' returns False, so clearing the value is announced.
                If (Not _salesItemTypeID.HasValue AndAlso value.HasValue) OrElse (_salesItemTypeID.HasValue AndAlso Not _salesItemTypeID.Value.Equals(value)) Then
                    ' The whole Nullable(Of Int32) is stored, so HasValue after this line matches
                    ' the caller's value. Assigning 0 over Nothing makes HasValue True, and
                    ' assigning Nothing over 0 makes it False.
                    _salesItemTypeID = value
                    _items = Nothing
                    OnPropertyChanged("SalesItemTypeID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This is nullable like SalesItemTypeID, and a change here also clears _items.
        ''' </summary>
        Public Overridable Property SalesItemStyleID() As System.Nullable(Of Int32)
            Get
                ' SalesItemStyleID and SalesItemTypeID are separate fields with separate
                ' announcements. Changing one leaves the other's value and HasValue as they were,
                ' although both clear the same _items.
                Return _salesItemStyleID
            End Get
            Set(ByVal value As System.Nullable(Of Int32))
                If (Not _salesItemStyleID.HasValue AndAlso value.HasValue) OrElse (_salesItemStyleID.HasValue AndAlso Not _salesItemStyleID.Value.Equals(value)) Then
                    _salesItemStyleID = value
                    _items = Nothing
                    OnPropertyChanged("SalesItemStyleID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The test uses Boolean.Equals: True set over True raises nothing and keeps _items.
        ''' </summary>
        Public Overridable Property BreakTableUsage() As [Boolean]
            Get
                Return _breakTableUsage
            End Get
            Set(ByVal value As [Boolean])
                ' A Boolean has only two values, so every assignment either matches the stored
                ' flag and is ignored, or flips it. A flip from False to True stores True, clears
                ' _items and announces BreakTableUsage.
                If ((CObj(_breakTableUsage) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _breakTableUsage.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_breakTableUsage) IsNot Nothing)) Then
                    _breakTableUsage = value
                    _items = Nothing
                    OnPropertyChanged("BreakTableUsage")
                End If
            End Set
        End Property

        Public Overridable Property IncludeInForecast() As [Boolean]
            Get
                Return _includeInForecast
            End Get
            Set(ByVal value As [Boolean])
                ' IncludeInForecast is a Boolean, while PerformForecast is an Int32. The two are
                ' stored apart, neither setter reads the other, and setting one to True leaves the
                ' other as it was.
                If ((CObj(_includeInForecast) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _includeInForecast.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_includeInForecast) IsNot Nothing)) Then
                    _includeInForecast = value
                    _items = Nothing
                    OnPropertyChanged("IncludeInForecast")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Double.Equals drives this test. NaN set over NaN is not a change. 0.0 and -0.0 are also
        ''' equal, so the stored sign of zero stays when the other is set.
        ''' </summary>
        Public Overridable Property NoOfCovers() As Double
            Get
                Return _noOfCovers
            End Get
            Set(ByVal value As Double)
                ' NoOfCovers is a Double, so fractional counts such as 2.5 are kept as given. With
                ' 2.5 stored, assigning 2.5000000001 is a change, because Double.Equals has no
                ' tolerance.
                If ((CObj(_noOfCovers) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _noOfCovers.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_noOfCovers) IsNot Nothing)) Then
                    _noOfCovers = value
                    _items = Nothing
                    OnPropertyChanged("NoOfCovers")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This is nullable, and a change here is announced and resets _items.
        ''' </summary>
        Public Overridable Property BrandID() As System.Nullable(Of Int32)
            Get
                Return _brandID
            End Get
            Set(ByVal value As System.Nullable(Of Int32))
                ' With BrandID at Nothing, assigning 0 is a change. Because HasValue differs, the
                ' first clause passes, so 0 and Nothing remain distinct states for this id.
                If (Not _brandID.HasValue AndAlso value.HasValue) OrElse (_brandID.HasValue AndAlso Not _brandID.Value.Equals(value)) Then
                    _brandID = value
                    _items = Nothing
                    OnPropertyChanged("BrandID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This is nullable, with the same test and _items reset as BrandID.
        ''' </summary>
        Public Overridable Property BasketCategoryValueId() As System.Nullable(Of Int32)
            Get
                Return _basketCategoryValueId
            End Get
            Set(ByVal value As System.Nullable(Of Int32))
                ' BasketCategoryValueId and BrandID never read each other. A change to one leaves
                ' the other's value and HasValue unchanged, though both reset the same _items.
                If (Not _basketCategoryValueId.HasValue AndAlso value.HasValue) OrElse (_basketCategoryValueId.HasValue AndAlso Not _basketCategoryValueId.Value.Equals(value)) Then
                    _basketCategoryValueId = value
                    _items = Nothing
                    OnPropertyChanged("BasketCategoryValueId")
                End If
            End Set
        End Property

        ''' <summary>
        ''' DateTime.Equals ignores Kind here as well. Either date may stay Nothing, and this setter
        ''' does not look at ValidForSaleTo.
        ''' </summary>
        Public Overridable Property ValidForSaleFrom() As System.Nullable(Of DateTime)
            Get
                Return _validForSaleFrom
            End Get
            Set(ByVal value As System.Nullable(Of DateTime))
                ' The full DateTime is compared, time of day included. Moving the start from
                ' midnight to 00:00:01 on the same day counts as a change, which stores the new
                ' value and clears _items.
                If (Not _validForSaleFrom.HasValue AndAlso value.HasValue) OrElse (_validForSaleFrom.HasValue AndAlso Not _validForSaleFrom.Value.Equals(value)) Then
                    _validForSaleFrom = value
                    _items = Nothing
                    OnPropertyChanged("ValidForSaleFrom")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This is set independently of ValidForSaleFrom. The two dates are not compared anywhere
        ''' in this class.
        ''' </summary>
        Public Overridable Property ValidForSaleTo() As System.Nullable(Of DateTime)
            Get
                Return _validForSaleTo
            End Get
            Set(ByVal value As System.Nullable(Of DateTime))
                ' DateTime.Equals compares ticks, and one tick is 100 nanoseconds. Two values one
                ' tick apart are different, so the later assignment is stored and announced even
                ' though it prints the same at second precision.
                If (Not _validForSaleTo.HasValue AndAlso value.HasValue) OrElse (_validForSaleTo.HasValue AndAlso Not _validForSaleTo.Value.Equals(value)) Then
                    _validForSaleTo = value
                    _items = Nothing
                    OnPropertyChanged("ValidForSaleTo")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This uses the ordinal string test from Type. Nothing to "" counts as a change and clears
        ''' _items.
        ''' </summary>
        Public Overridable Property OnlineName() As String
            Get
                Return _onlineName
            End Get
            Set(ByVal value As String)
                If (_onlineName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _onlineName.Equals(value) OrElse value Is Nothing AndAlso _onlineName IsNot Nothing) Then
                    _onlineName = value
                    _items = Nothing
                    OnPropertyChanged("OnlineName")
                End If
            End Set
        End Property

        Public Overridable Property OnlineDescription() As String
            Get
                Return _onlineDescription
            End Get
            Set(ByVal value As String)
                ' Ordinal Equals compares long text in full. A change to one character anywhere,
                ' or a line ending changed from CRLF to LF, counts as a change and clears _items.
                If (_onlineDescription Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _onlineDescription.Equals(value) OrElse value Is Nothing AndAlso _onlineDescription IsNot Nothing) Then
                    _onlineDescription = value
                    _items = Nothing
                    OnPropertyChanged("OnlineDescription")
                End If
            End Set
        End Property

        Public Overridable Property OnlineSummary() As String
            Get
                Return _onlineSummary
            End Get
            Set(ByVal value As String)
                ' OnlineName, OnlineDescription and OnlineSummary are three separate fields.
                ' Assigning one never fills in or trims the others, and each announces only its
                ' own name.
                If (_onlineSummary Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _onlineSummary.Equals(value) OrElse value Is Nothing AndAlso _onlineSummary IsNot Nothing) Then
                    _onlineSummary = value
                    _items = Nothing
                    OnPropertyChanged("OnlineSummary")
                End If
            End Set
        End Property

        Public Overridable Property InUse() As Int32
            Get
                Return _inUse
            End Get
            Set(ByVal value As Int32)
                ' InUse is an Int32, so the setter accepts any integer. It does not limit the
                ' field to 0 and 1, and 1 to 2 is a change like any other.
                If ((CObj(_inUse) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _inUse.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_inUse) IsNot Nothing)) Then
                    _inUse = value
                    _items = Nothing
                    OnPropertyChanged("InUse")
                End If
            End Set
        End Property

        Public Overridable Property GST() As Int32
            Get
                Return _gST
            End Get
            Set(ByVal value As Int32)
                ' Only whole numbers reach this setter. A fractional value must be converted to
                ' Int32 before the call, and VB's conversion rounds half to even, so 2.5 arrives
                ' as 2 and 3.5 arrives as 4.
                If ((CObj(_gST) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _gST.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_gST) IsNot Nothing)) Then
                    _gST = value
                    _items = Nothing
                    OnPropertyChanged("GST")
                End If
            End Set
        End Property

        Public Overridable Property Waste() As Int32
            Get
                Return _waste
            End Get
            Set(ByVal value As Int32)
                ' There is no range rule here. Negative waste such as -3 passes the test and is
                ' stored, and the setter attaches no unit or scale to the number.
                If ((CObj(_waste) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _waste.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_waste) IsNot Nothing)) Then
                    _waste = value
                    _items = Nothing
                    OnPropertyChanged("Waste")
                End If
            End Set
        End Property

        Public Overridable Property ItemKitID() As Int64
            Get
                Return _itemKitID
            End Get
            Set(ByVal value As Int64)
                ' An Int32 passed here widens to Int64 without loss. 42 and 42L are the same value
                ' to Int64.Equals, so one assigned after the other makes no OnPropertyChanged
                ' call.
                If ((CObj(_itemKitID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _itemKitID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_itemKitID) IsNot Nothing)) Then
                    _itemKitID = value
                    _items = Nothing
                    OnPropertyChanged("ItemKitID")
                End If
            End Set
        End Property

        Public Overridable Property Supplier() As String
            Get
                Return _supplier
            End Get
            Set(ByVal value As String)
                ' Supplier and LastVendor are separate strings. Setting Supplier never updates
                ' LastVendor, and neither setter reads the other.
                If (_supplier Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _supplier.Equals(value) OrElse value Is Nothing AndAlso _supplier IsNot Nothing) Then
                    _supplier = value
                    _items = Nothing
                    OnPropertyChanged("Supplier")
                End If
            End Set
        End Property

        Public Overridable Property PurchaseUnit() As String
            Get
                Return _purchaseUnit
            End Get
            Set(ByVal value As String)
                ' PurchaseUnit, InventoryUnit and BaseUnit are stored independently. These setters
                ' do no conversion between the units and no check that the units agree.
                If (_purchaseUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _purchaseUnit.Equals(value) OrElse value Is Nothing AndAlso _purchaseUnit IsNot Nothing) Then
                    _purchaseUnit = value
                    _items = Nothing
                    OnPropertyChanged("PurchaseUnit")
                End If
            End Set
        End Property

        Public Overridable Property InventoryUnit() As String
            Get
                Return _inventoryUnit
            End Get
            Set(ByVal value As String)
                If (_inventoryUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _inventoryUnit.Equals(value) OrElse value Is Nothing AndAlso _inventoryUnit IsNot Nothing) Then
                    _inventoryUnit = value
                    _items = Nothing
                    OnPropertyChanged("InventoryUnit")
                End If
            End Set
        End Property

        Public Overridable Property PerformStockTake() As Int32
            Get
                Return _performStockTake
            End Get
            Set(ByVal value As Int32)
                ' PerformStockTake and PerformStockTakeAnalysis are separate Int32 fields. Turning
                ' one on never sets the other, and each announces only its own name.
                If ((CObj(_performStockTake) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _performStockTake.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_performStockTake) IsNot Nothing)) Then
                    _performStockTake = value
                    _items = Nothing
                    OnPropertyChanged("PerformStockTake")
                End If
            End Set
        End Property

        Public Overridable Property PerformStockTakeAnalysis() As Int32
            Get
                Return _performStockTakeAnalysis
            End Get
            Set(ByVal value As Int32)
                If ((CObj(_performStockTakeAnalysis) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _performStockTakeAnalysis.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_performStockTakeAnalysis) IsNot Nothing)) Then
                    _performStockTakeAnalysis = value
                    _items = Nothing
                    OnPropertyChanged("PerformStockTakeAnalysis")
                End If
            End Set
        End Property

        Public Overridable Property PerformSalesAnalysis() As Int32
            Get
                Return _performSalesAnalysis
            End Get
            Set(ByVal value As Int32)
                ' PerformSalesAnalysis takes any Int32, the same as the other Perform flags. With
                ' 1 stored, assigning 1 again makes no call and keeps _items in place.
                If ((CObj(_performSalesAnalysis) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _performSalesAnalysis.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_performSalesAnalysis) IsNot Nothing)) Then
                    _performSalesAnalysis = value
                    _items = Nothing
                    OnPropertyChanged("PerformSalesAnalysis")
                End If
            End Set
        End Property

        Public Overridable Property ItemSalesCategoryID() As Int64
            Get
                Return _itemSalesCategoryID
            End Get
            Set(ByVal value As Int64)
                If ((CObj(_itemSalesCategoryID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _itemSalesCategoryID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_itemSalesCategoryID) IsNot Nothing)) Then
                    _itemSalesCategoryID = value
                    _items = Nothing
                    OnPropertyChanged("ItemSalesCategoryID")
                End If
            End Set
        End Property

        Public Overridable Property SubCategoryID() As Int64
            Get
                Return _subCategoryID
            End Get
            Set(ByVal value As Int64)
                ' SubCategoryID and SubGroupID are distinct Int64 fields. A change to one runs
                ' only its own setter's three steps and leaves the other untouched.
                If ((CObj(_subCategoryID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _subCategoryID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_subCategoryID) IsNot Nothing)) Then
                    _subCategoryID = value
                    _items = Nothing
                    OnPropertyChanged("SubCategoryID")
                End If
            End Set
        End Property

        Public Overridable Property BaseUnit() As String
            Get
                Return _baseUnit
            End Get
            Set(ByVal value As String)
                If (_baseUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _baseUnit.Equals(value) OrElse value Is Nothing AndAlso _baseUnit IsNot Nothing) Then
                    _baseUnit = value
                    _items = Nothing
                    OnPropertyChanged("BaseUnit")
                End If
            End Set
        End Property

        Public Overridable Property PerformForecast() As Int32
            Get
                Return _performForecast
            End Get
            Set(ByVal value As Int32)
                If ((CObj(_performForecast) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _performForecast.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_performForecast) IsNot Nothing)) Then
                    _performForecast = value
                    _items = Nothing
                    OnPropertyChanged("PerformForecast")
                End If
            End Set
        End Property

        Public Overridable Property ForecastUnit() As String
            Get
                Return _forecastUnit
            End Get
            Set(ByVal value As String)
                ' ForecastUnit is compared ordinally. With "kg" stored, assigning "kg" again makes
                ' no call and leaves _items in place, while "kg " with a trailing space is stored
                ' as a change.
                If (_forecastUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _forecastUnit.Equals(value) OrElse value Is Nothing AndAlso _forecastUnit IsNot Nothing) Then
                    _forecastUnit = value
                    _items = Nothing
                    OnPropertyChanged("ForecastUnit")
                End If
            End Set
        End Property

        Public Overridable Property ClassCode() As String
            Get
                Return _classCode
            End Get
            Set(ByVal value As String)
                ' ClassCode can be set back to Nothing after holding a value. The third group
                ' passes, the field becomes Nothing, and later reads return Nothing rather than
                ' "".
                If (_classCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _classCode.Equals(value) OrElse value Is Nothing AndAlso _classCode IsNot Nothing) Then
                    _classCode = value
                    _items = Nothing
                    OnPropertyChanged("ClassCode")
                End If
            End Set
        End Property

        Public Overridable Property ItemType() As String
            Get
                Return _itemType
            End Get
            Set(ByVal value As String)
                ' ItemType and Type are two separate strings. Assigning one leaves the other as it
                ' was, and their announcements use different names.
                If (_itemType Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemType.Equals(value) OrElse value Is Nothing AndAlso _itemType IsNot Nothing) Then
                    _itemType = value
                    _items = Nothing
                    OnPropertyChanged("ItemType")
                End If
            End Set
        End Property

        Public Overridable Property TaxableFlag() As Int32
            Get
                Return _taxableFlag
            End Get
            Set(ByVal value As Int32)
                ' TaxableFlag is an Int32 rather than a Boolean, so values other than 0 and 1 are
                ' stored. Going from 1 to 2 passes Int32.Equals as a change.
                If ((CObj(_taxableFlag) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _taxableFlag.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_taxableFlag) IsNot Nothing)) Then
                    _taxableFlag = value
                    _items = Nothing
                    OnPropertyChanged("TaxableFlag")
                End If
            End Set
        End Property

        Public Overridable Property TrackSalesFlag() As Int32
            Get
                Return _trackSalesFlag
            End Get
            Set(ByVal value As Int32)
                ' TrackSalesFlag and TrackSales are separate Int32 fields. Neither setter reads or
                ' updates the other, so they can hold different values at the same time.
                If ((CObj(_trackSalesFlag) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _trackSalesFlag.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_trackSalesFlag) IsNot Nothing)) Then
                    _trackSalesFlag = value
                    _items = Nothing
                    OnPropertyChanged("TrackSalesFlag")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This follows the Decimal rule from PackagingCost: a scale-only change is not stored.
        ''' </summary>
        Public Overridable Property AverageCost() As Decimal
            Get
                Return _averageCost
            End Get
            Set(ByVal value As Decimal)
                If ((CObj(_averageCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _averageCost.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_averageCost) IsNot Nothing)) Then
                    _averageCost = value
                    _items = Nothing
                    OnPropertyChanged("AverageCost")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This is independent of AverageCost. Setting LastCost does not recompute or touch it.
        ''' </summary>
        Public Overridable Property LastCost() As Decimal
            Get
                Return _lastCost
            End Get
            Set(ByVal value As Decimal)
                If ((CObj(_lastCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _lastCost.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_lastCost) IsNot Nothing)) Then
                    _lastCost = value
                    _items = Nothing
                    ' The announcement names LastCost only. Listeners that match on AverageCost
                    ' get no call when LastCost changes, even though both setters clear the same
                    ' _items.
                    OnPropertyChanged("LastCost")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This follows the Date rule from LastPriceChange: same ticks with another Kind leaves the
        ''' stored value alone.
        ''' </summary>
        Public Overridable Property LastSalesDate() As Date
            Get
                Return _lastSalesDate
            End Get
            Set(ByVal value As Date)
                ' This setter has no Nothing state. Assigning Nothing to a Date in VB yields
                ' Date.MinValue, which is then compared and stored like any other date.
                If ((CObj(_lastSalesDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _lastSalesDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_lastSalesDate) IsNot Nothing)) Then
                    _lastSalesDate = value
                    _items = Nothing
                    OnPropertyChanged("LastSalesDate")
                End If
            End Set
        End Property

        Public Overridable Property LastSalesReturnDate() As Date
            Get
                Return _lastSalesReturnDate
            End Get
            Set(ByVal value As Date)
                ' The setter compares the incoming date only with its own stored value. A return
                ' date earlier than LastSalesDate is therefore accepted and announced.
                If ((CObj(_lastSalesReturnDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _lastSalesReturnDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_lastSalesReturnDate) IsNot Nothing)) Then
                    _lastSalesReturnDate = value
                    _items = Nothing
                    OnPropertyChanged("LastSalesReturnDate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This follows the Date rule from LastPriceChange. Each of the four last-activity dates is
        ''' stored and announced on its own.
        ''' </summary>
        Public Overridable Property LastPurcahseDate() As Date
            Get
                Return _lastPurcahseDate
            End Get
            Set(ByVal value As Date)
                If ((CObj(_lastPurcahseDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _lastPurcahseDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_lastPurcahseDate) IsNot Nothing)) Then
                    _lastPurcahseDate = value
                    _items = Nothing
                    OnPropertyChanged("LastPurcahseDate")
                End If
            End Set
        End Property

        Public Overridable Property LastPurchaseRetrunDate() As Date
            Get
                Return _lastPurchaseRetrunDate
            End Get
            Set(ByVal value As Date)
                ' Time of day counts here too. Two assignments on the same calendar day but at
                ' different times are each stored and announced as changes.
                If ((CObj(_lastPurchaseRetrunDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _lastPurchaseRetrunDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_lastPurchaseRetrunDate) IsNot Nothing)) Then
                    _lastPurchaseRetrunDate = value
                    _items = Nothing
                    OnPropertyChanged("LastPurchaseRetrunDate")
                End If
            End Set
        End Property

        Public Overridable Property LastVendor() As String
            Get
                Return _lastVendor
            End Get
            Set(ByVal value As String)
                ' With Nothing stored, assigning "" passes the first clause, so an empty vendor
                ' name is stored and announced as a change, distinct from having no vendor.
                If (_lastVendor Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _lastVendor.Equals(value) OrElse value Is Nothing AndAlso _lastVendor IsNot Nothing) Then
                    _lastVendor = value
                    _items = Nothing
                    OnPropertyChanged("LastVendor")
                End If
            End Set
        End Property

        Public Overridable Property ManufacturerID() As Int64
            Get
                Return _manufacturerID
            End Get
            Set(ByVal value As Int64)
                ' ManufacturerID accepts negative ids such as -1 as readily as positive ones. This
                ' setter reserves no value and compares every number the same way.
                If ((CObj(_manufacturerID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _manufacturerID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_manufacturerID) IsNot Nothing)) Then
                    _manufacturerID = value
                    _items = Nothing
                    OnPropertyChanged("ManufacturerID")
                End If
            End Set
        End Property

        Public Overridable Property EasyOrderFlag() As Int32
            Get
                Return _easyOrderFlag
            End Get
            Set(ByVal value As Int32)
                ' EasyOrderFlag is compared with Int32.Equals like the other flags held as Int32.
                ' A repeated assignment of the same number makes no call.
                If ((CObj(_easyOrderFlag) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _easyOrderFlag.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_easyOrderFlag) IsNot Nothing)) Then
                    _easyOrderFlag = value
                    _items = Nothing
                    OnPropertyChanged("EasyOrderFlag")
                End If
            End Set
        End Property

        Public Overridable Property ItemRoyaltyGroupID() As Int64
            Get
                Return _itemRoyaltyGroupID
            End Get
            Set(ByVal value As Int64)
                ' ItemRoyaltyGroupID and SubGroupID are separate Int64 fields. Each setter touches
                ' only its own field, _items and its own announcement.
                If ((CObj(_itemRoyaltyGroupID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _itemRoyaltyGroupID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_itemRoyaltyGroupID) IsNot Nothing)) Then
                    _itemRoyaltyGroupID = value
                    _items = Nothing
                    OnPropertyChanged("ItemRoyaltyGroupID")
                End If
            End Set
        End Property

        Public Overridable Property SubGroupID() As Int64
            Get
                Return _subGroupID
            End Get
            Set(ByVal value As Int64)
                If ((CObj(_subGroupID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _subGroupID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_subGroupID) IsNot Nothing)) Then
                    _subGroupID = value
                    _items = Nothing
                    OnPropertyChanged("SubGroupID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' StocktakeUnit1, StocktakeUnit2 and StocktakeUnit4 each compare ordinally. A case-only
        ''' change such as "kg" to "KG" counts as a change and clears _items.
        ''' </summary>
        Public Overridable Property StocktakeUnit1() As String
            Get
                Return _stocktakeUnit1
            End Get
            Set(ByVal value As String)
                If (_stocktakeUnit1 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _stocktakeUnit1.Equals(value) OrElse value Is Nothing AndAlso _stocktakeUnit1 IsNot Nothing) Then
                    _stocktakeUnit1 = value
                    _items = Nothing
                    OnPropertyChanged("StocktakeUnit1")
                End If
            End Set
        End Property

        Public Overridable Property StocktakeUnit2() As String
            Get
                Return _stocktakeUnit2
            End Get
            Set(ByVal value As String)
                If (_stocktakeUnit2 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _stocktakeUnit2.Equals(value) OrElse value Is Nothing AndAlso _stocktakeUnit2 IsNot Nothing) Then
                    _stocktakeUnit2 = value
                    _items = Nothing
                    OnPropertyChanged("StocktakeUnit2")
                End If
            End Set
        End Property

        Public Overridable Property StocktakeUnit4() As String
            Get
                Return _stocktakeUnit4
            End Get
            Set(ByVal value As String)
                If (_stocktakeUnit4 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _stocktakeUnit4.Equals(value) OrElse value Is Nothing AndAlso _stocktakeUnit4 IsNot Nothing) Then
                    _stocktakeUnit4 = value
                    _items = Nothing
                    OnPropertyChanged("StocktakeUnit4")
                End If
            End Set
        End Property

        Public Overridable Property TrackSales() As Int32
            Get
                Return _trackSales
            End Get
            Set(ByVal value As Int32)
                ' With 0 stored, assigning 1 stores it, clears _items and announces TrackSales.
                ' TrackSalesFlag keeps whatever it held before.
                If ((CObj(_trackSales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _trackSales.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_trackSales) IsNot Nothing)) Then
                    _trackSales = value
                    _items = Nothing
                    OnPropertyChanged("TrackSales")
                End If
            End Set
        End Property

        Public Overridable Property Rebate() As Int32
            Get
                Return _rebate
            End Get
            Set(ByVal value As Int32)
                ' Rebate holds whole numbers only. Unlike the Decimal cost fields, fractions never
                ' reach it, and the Decimal scale rule does not apply.
                If ((CObj(_rebate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _rebate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_rebate) IsNot Nothing)) Then
                    _rebate = value
                    _items = Nothing
                    OnPropertyChanged("Rebate")
                End If
            End Set
        End Property

        Public Overridable Property StocktakeGroupID() As Int64
            Get
                Return _stocktakeGroupID
            End Get
            Set(ByVal value As Int64)
                ' StocktakeGroupID takes any Int64. With 9 stored, assigning 9 is ignored, while
                ' assigning 10 runs all three steps in the usual order.
                If ((CObj(_stocktakeGroupID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _stocktakeGroupID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_stocktakeGroupID) IsNot Nothing)) Then
                    _stocktakeGroupID = value
                    _items = Nothing
                    OnPropertyChanged("StocktakeGroupID")
                End If
            End Set
        End Property

        Public Overridable Property YieldClassID() As Int64
            Get
                Return _yieldClassID
            End Get
            Set(ByVal value As Int64)
                ' YieldClassID is independent of IncludeInYield. Setting a class id does not turn
                ' yield inclusion on, and clearing inclusion does not reset the id.
                If ((CObj(_yieldClassID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _yieldClassID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_yieldClassID) IsNot Nothing)) Then
                    _yieldClassID = value
                    _items = Nothing
                    OnPropertyChanged("YieldClassID")
                End If
            End Set
        End Property

        Public Overridable Property IncludeInYield() As Int32
            Get
                Return _includeInYield
            End Get
            Set(ByVal value As Int32)
                ' IncludeInYield is an Int32, while IncludeInForecast is a Boolean. This one
                ' compares with Int32.Equals and accepts any integer, not just two states.
                If ((CObj(_includeInYield) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _includeInYield.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_includeInYield) IsNot Nothing)) Then
                    _includeInYield = value
                    _items = Nothing
                    OnPropertyChanged("IncludeInYield")
                End If
            End Set
        End Property

        Public Overridable Property CountType() As Int64
            Get
                Return _countType
            End Get
            Set(ByVal value As Int64)
                ' CountType is an Int64, so it compares as a number. 1 and 1L are the same value,
                ' and no value is treated as unset.
                If ((CObj(_countType) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _countType.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_countType) IsNot Nothing)) Then
                    _countType = value
                    _items = Nothing
                    OnPropertyChanged("CountType")
                End If
            End Set
        End Property

        Public Overridable Property OtherID() As String
            Get
                Return _otherID
            End Get
            Set(ByVal value As String)
                ' OtherID is a string, so ids are compared as text, not as numbers. With "7"
                ' stored, assigning "007" is a change and the leading zeros are kept.
                If (_otherID Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _otherID.Equals(value) OrElse value Is Nothing AndAlso _otherID IsNot Nothing) Then
                    _otherID = value
                    _items = Nothing
                    OnPropertyChanged("OtherID")
                End If
            End Set
        End Property

        Public Overridable Property InventoryUpdateMethod() As String
            Get
                Return _inventoryUpdateMethod
            End Get
            Set(ByVal value As String)
                ' InventoryUpdateMethod is compared ordinally and stored as given. "Auto" and
                ' "auto" are different values, and the setter does not check the string against
                ' any list.
                If (_inventoryUpdateMethod Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _inventoryUpdateMethod.Equals(value) OrElse value Is Nothing AndAlso _inventoryUpdateMethod IsNot Nothing) Then
                    _inventoryUpdateMethod = value
                    _items = Nothing
                    OnPropertyChanged("InventoryUpdateMethod")
                End If
            End Set
        End Property

        Public Overridable Property OrderClassID() As Int32
            Get
                Return _orderClassID
            End Get
            Set(ByVal value As Int32)
                ' OrderClassID and OrderCategoryID are separate Int32 fields. Setting one never
                ' changes the other.
                If ((CObj(_orderClassID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _orderClassID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_orderClassID) IsNot Nothing)) Then
                    _orderClassID = value
                    _items = Nothing
                    OnPropertyChanged("OrderClassID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' A Byte holds 0 to 255 only. Byte.Equals drives the change test.
        ''' </summary>
        Public Overridable Property MultiOrder() As [Byte]
            Get
                Return _multiOrder
            End Get
            Set(ByVal value As [Byte])
                ' Byte.Equals compares the stored and incoming bytes directly. With 255 stored,
                ' assigning 0 is a change, and the setter does no arithmetic that could wrap.
                If ((CObj(_multiOrder) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _multiOrder.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_multiOrder) IsNot Nothing)) Then
                    _multiOrder = value
                    _items = Nothing
                    OnPropertyChanged("MultiOrder")
                End If
            End Set
        End Property

        Public Overridable Property ExpiryTime() As Int32
            Get
                Return _expiryTime
            End Get
            Set(ByVal value As Int32)
                ' ExpiryTime is a plain Int32 with no unit attached by this setter. Zero and
                ' negative values are stored and announced like any other change.
                If ((CObj(_expiryTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _expiryTime.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_expiryTime) IsNot Nothing)) Then
                    _expiryTime = value
                    _items = Nothing
                    OnPropertyChanged("ExpiryTime")
                End If
            End Set
        End Property

        Public Overridable Property OrderCategoryID() As Int32
            Get
                Return _orderCategoryID
            End Get
            Set(ByVal value As Int32)
                ' With OrderCategoryID at 4, assigning 4 makes no call and keeps _items. Assigning
                ' 5 stores it and announces only OrderCategoryID.
                If ((CObj(_orderCategoryID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _orderCategoryID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_orderCategoryID) IsNot Nothing)) Then
                    _orderCategoryID = value
                    _items = Nothing
                    OnPropertyChanged("OrderCategoryID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The test uses Boolean.Equals, as in BreakTableUsage. Only a real flip raises the event
        ''' and clears _items.
        ''' </summary>
        Public Overridable Property LocalOrderItem() As [Boolean]
            Get
                Return _localOrderItem
            End Get
            Set(ByVal value As [Boolean])
                If ((CObj(_localOrderItem) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _localOrderItem.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_localOrderItem) IsNot Nothing)) Then
                    _localOrderItem = value
                    _items = Nothing
                    ' Like every other setter here, this one announces only its own name once per
                    ' accepted change. Several properties changed in a row produce one call each,
                    ' in assignment order.
                    OnPropertyChanged("LocalOrderItem")
                End If
            End Set
        End Property

    End Class
End Namespace
