''' <summary>
''' Setting keys identified by number. With no As clause the underlying type is Integer, so
''' every value here, up to 103023, fits. The number, not the name, identifies a setting:
''' renumbering a member points its name at a different key, while renaming it keeps the number.
''' The smallest member is 1 and none has the value 0. A ConfigurationEnum variable or field
''' that is never assigned therefore holds 0, which has no name: ToString returns "0" and
''' Enum.IsDefined returns False. Every member carries an explicit number. A member added
''' without one takes the previous member's value plus one, which in a tightly packed run lands
''' on a number already held.
''' </summary>
Public Enum ConfigurationEnum
    ''' <summary>
    ''' The submit-status keys 1-5 and the hide keys 54-58 cover the same five parts, but not in
    ''' the same order. Remittance is 4 here and SummarySales is 5, while
    ''' WeeklyReturn_HideSalesSummary is 57 and WeeklyReturn_HideRemittance is 58. Adding 53
    ''' works for 1, 2 and 3 (54, 55, 56). It pairs 4 with 57, the sales summary hide key, not
    ''' the remittance one.
    ''' </summary>
    WeeklyReturn_SubmitStatus_Stocktake = 1
    ''' <summary>
    ''' Keys 1 to 5 are consecutive, so CType(i, ConfigurationEnum) for i from 1 To 5 gives the five
    ''' submit-status keys and nothing else. A bound of 6 would also take in
    ''' StoreOrder_CheckStockLevel. Comparison operators on members compare these numbers, so
    ''' Variance (2) &lt; Remittance (4) is True.
    ''' </summary>
    WeeklyReturn_SubmitStatus_Variance = 2
    WeeklyReturn_SubmitStatus_CategorySales = 3
    WeeklyReturn_SubmitStatus_Remittance = 4
    WeeklyReturn_SubmitStatus_SummarySales = 5
    ''' <summary>
    ''' From 6 on, the numbers do not follow the name prefix. 6 and 7 share StoreOrder_, 8 starts
    ''' with Stoctake_, 9 with SalesSummary_ and 10 with CashDeposit_. The prefix of a neighbouring
    ''' member says nothing about the number a related new key should take.
    ''' </summary>
    StoreOrder_CheckStockLevel = 6
    StoreOrder_MinimumOrderLevel = 7
    ''' <summary>
    ''' ToString on value 8 returns the name exactly as declared here. Enum.Parse and Enum.TryParse
    ''' match names case-sensitively by default, so any stored text form of this key must use this
    ''' spelling character for character. Enum.Parse throws ArgumentException on a name it does not
    ''' find.
    ''' </summary>
    Stoctake_AutoUpdate = 8
    ''' <summary>
    ''' Card-related keys are spread across the enum as separate values. SalesSummary_Cards is 9 and
    ''' CashDeposit_Cards is 10. Financial_CashUp_ShowCards is 40034, Financial_Deposits_ShowCards
    ''' is 40531 and Financial_Cashup_ShowCardsIndividual is 40088. Reading one never yields
    ''' another.
    ''' </summary>
    SalesSummary_Cards = 9
    CashDeposit_Cards = 10
    IncludeShiftCloseInBanked = 11
    ''' <summary>
    ''' The UpdateCashDeposit_With keys are not one run: 12-17 here, then 25, 26, 29, 35, 36,
    ''' 49, 72, 129, 130 and 395. A check that treats 12 to 17 as the whole set leaves out the
    ''' other ten.
    ''' </summary>
    UpdateCashDeposit_WithEFTPOS = 12
    ''' <summary>
    ''' Inside 12 to 17, position k (counting from 0) holds 12 + k, so the cheque key is 12 + 5 =
    ''' 17. The arithmetic stops at 17, because 18 starts the Optimizer_ keys.
    ''' </summary>
    UpdateCashDeposit_WithVISA = 13
    UpdateCashDeposit_WithMasterCard = 14
    UpdateCashDeposit_WithDiners = 15
    UpdateCashDeposit_WithAmex = 16
    UpdateCashDeposit_WithCheque = 17
    ''' <summary>
    ''' The Optimizer_ keys are exactly 18 to 22, five consecutive values. 23 is
    ''' PurchaseJournal_Accounting, so a range test ending at 23 would take in a key with a
    ''' different prefix.
    ''' </summary>
    Optimizer_UseSameWeekday = 18
    Optimizer_NumberOfPreviousDays = 19
    Optimizer_ShortAveragePlus = 20
    Optimizer_VeryShortAveragePlus = 21
    Optimizer_BatchCount = 22
    PurchaseJournal_Accounting = 23
    ''' <summary>
    ''' Weekly-return keys sit at 1-5 and 54-58, and this key at 24 falls between them.
    ''' WeeklySubmit_RecreateOnlineOrdersInPurchaseJournal (122) and WeeklySalesReport_ShowNetSales
    ''' (388) are further keys with related names. A range test on 1-5 or 54-58 includes none of
    ''' these three.
    ''' </summary>
    ShowLimitedWeeklyReturnOptions = 24
    ''' <summary>
    ''' 25 and 26 continue the scattered UpdateCashDeposit_With set after a gap of seven values, 18
    ''' to 24. Those seven are held by Optimizer_, PurchaseJournal_ and
    ''' ShowLimitedWeeklyReturnOptions keys.
    ''' </summary>
    UpdateCashDeposit_WithPaidOut = 25
    UpdateCashDeposit_WithOtherUnPaid = 26
    DailyBudget = 27
    ShowBankingReport = 28
    UpdateCashDeposit_WithOtherCard = 29
    ShowAuthorisationInOnlineOrder = 30
    ClearBackOrderInPurchasing = 31
    ''' <summary>
    ''' InventoryCostingType (32) and UpdateInventoryUnitCostWithInventoryCostingType (33) are
    ''' adjacent but separate keys. UpdateInventoryUnitCostWithVendorPurchasePrice is far away at
    ''' 169. Reading one of the three never yields another.
    ''' </summary>
    InventoryCostingType = 32
    UpdateInventoryUnitCostWithInventoryCostingType = 33
    UseCoversForCustomerCount = 34
    ''' <summary>
    ''' 35 and 36 extend the UpdateCashDeposit_With set again. The next member of that set is 49,
    ''' thirteen values later.
    ''' </summary>
    UpdateCashDeposit_WithJCB = 35
    UpdateCashDeposit_WithBankcard = 36
    ''' <summary>
    ''' Keys 37 to 43 form one run of seven consecutive values. Six of them end in _Checked (38 to
    ''' 43), but 43 drops the ORDER_ part of the prefix. A name filter on "ONLINE_ORDER_" over this
    ''' run returns 37 to 42 and misses 43.
    ''' </summary>
    ONLINE_ORDER_Allow_Local_Purchasing = 37
    ONLINE_ORDER_Auto_Submit_Checked = 38
    ONLINE_ORDER_Auto_Authorise_Checked = 39
    ONLINE_ORDER_Auto_EMail_Checked = 40
    ONLINE_ORDER_Auto_Receive_Checked = 41
    ONLINE_ORDER_EMail_Checked = 42
    ONLINE_Zero_Quantities_Checked = 43
    ''' <summary>
    ''' The CashDeposit_Show keys at 44-46 put the area first. The ShowCashDeposit_ keys at 131-135,
    ''' 138, 139, 149 and 150 put the verb first. A name search on one of these prefixes misses the
    ''' other family.
    ''' </summary>
    CashDeposit_ShowCheckList = 44
    CashDeposit_ShowExplanation = 45
    CashDeposit_ShowQuickFloat = 46
    UseStockCountForStockTake = 47  'V3 : Sets all Stock Counts as Stock Takes
    UseOnlineOrders = 48
    UpdateCashDeposit_WithDISCOVER = 49
    ''' <summary>
    ''' ShowGSTInPurchaseOrders (50), SalesPriceExcludesGSTOnPriceBook (51), NoTaxOnFeesAndRoyalties
    ''' (53) and Loyalty_CalculatePointsIncludingGST (6500) are independent values. No number links
    ''' a tax key in one area to its counterpart in another.
    ''' </summary>
    ShowGSTInPurchaseOrders = 50
    SalesPriceExcludesGSTOnPriceBook = 51
    ShowTransferAutoReceive = 52
    NoTaxOnFeesAndRoyalties = 53
    ''' <summary>
    ''' Same five parts as the submit-status keys 1-5, with the last two swapped: sales summary
    ''' is 57 and remittance 58 here, against remittance 4 and summary sales 5 there.
    ''' </summary>
    WeeklyReturn_HideStockTake = 54
    WeeklyReturn_HideUsageVariance = 55
    WeeklyReturn_HideCategorySales = 56
    WeeklyReturn_HideSalesSummary = 57
    WeeklyReturn_HideRemittance = 58
    ''' <summary>
    ''' The hide keys end at 58, so a loop over the hide run must stop there. This key at 59
    ''' continues the numbering with an unrelated StockCount_ setting.
    ''' </summary>
    StockCount_SetApplyDate_SecondsOffset = 59
    ''' <summary>
    ''' AttendanceManager keys are spread from 60 up to 383, at 60, 94, 103, 104, 109, 110, 126, 157
    ''' and many later values. The keys at 97 and 98 spell the prefix without the underscore. A
    ''' filter on "AttendanceManager_" therefore misses those two.
    ''' </summary>
    AttendanceManager_ShiftTime = 60
    CreateNewDayCloseOnCashupFromPOSOnly = 61
    CreateNewShiftCloseOnCashupFromPOSOnly = 62
    PettyCashInCashupPopulatedFromPettyCashBook = 63
    PettyCashInCashupIncludesDMR = 64
    UseLabourManagmentSystem = 65
    UseOriginalWasteSystem = 66
    UseCOGS_SalesSummary = 67
    DisplayMenuWorkFlowTabs = 68
    PurchaseOrderAddressing = 69
    ''' <summary>
    ''' CashUpLockDown_CashControl (70) and CashUpLockDown_CashControl_DayClose (83) are thirteen
    ''' apart. Neither number can be computed from the other. The same holds for the
    ''' CreateNewDayClose and CreateNewShiftClose pair at 61 and 62.
    ''' </summary>
    CashUpLockDown_CashControl = 70
    StockCount_AdvancedFiltering = 71
    UpdateCashDeposit_WithDrawerPull = 72
    UseCashupSummaryReportOnCashupScreen = 73
    ''' <summary>
    ''' This key shares the UpdateCashDeposit_ prefix but not the With part, as do 136 and 137. A
    ''' name filter on "UpdateCashDeposit_" returns these three along with the With keys, while a
    ''' filter on "UpdateCashDeposit_With" excludes them.
    ''' </summary>
    UpdateCashDeposit_AutoUpdateKPIs = 74
    StockCount_DefaultToFirstGroup = 75
    StockAdjustment_ProcessFilter = 76
    Transfer_AllowIfNoStockOnHand = 77
    PriceBook_LimitSelectionCriteria = 78
    ReportDefaultToPDF = 79
    ''' <summary>
    ''' Waste_WorkSheet_Daily (80) and BOMItem_WorkSheet_Daily (121) share a suffix but are 41
    ''' apart. The other Waste_ keys sit at 327 and 358.
    ''' </summary>
    Waste_WorkSheet_Daily = 80
    OnlineOrderMustHaveInvoiceNumber = 81
    PriceBook_HideOptionsForStoresOnly = 82
    CashUpLockDown_CashControl_DayClose = 83
    SetInUseForItems = 84
    SetInUseForSalesItems = 85
    ShowSkimsOnEasyCashUp = 86
    MultiStoreExportCheckBox = 87
    ShowRefreshSalesButton = 88
    OnLineOrder_HideHowToButton = 89
    SalesSummaryJumpToCurrentPeriod = 90
    OnlineOrder_ShowExpectedDeliveryDate = 91
    ''' <summary>
    ''' Separate key from Reporting_DateSelectorDefaultedToYesterday (266).
    ''' </summary>
    SetYesterdayAsDefaultDateForReports = 92
    AddRecordIntoTbEntitySalesItemTaxCode = 93
    AttendanceManager_HideActual = 94
    ''' <summary>
    ''' Separate key from the Financial_CashUp, Financial_Deposits, Financial_OperatingFund and
    ''' Financial_BankingCollection ShowDisclaimers keys (40050, 40540, 41019, 41512).
    ''' </summary>
    ShowDisclaimers = 95
    UseSpeedOfServicePerTransaction = 96
    AttendanceManagerHideBreaksTab = 97
    AttendanceManagerDisallowAuthoriseWithoutPay = 98
    SalesSummary_HideDetails = 99
    ''' <summary>
    ''' Separate key from Labor_Scheduler_EmployeeNameFormat (20097).
    ''' </summary>
    EmployeeNameFormat = 100
    AccountsLink_AllowMultipleLinksPerEntity = 101
    CashUp_HideLabel_NewCashup = 102
    AttendanceManager_ShowPayRate = 103
    AttendanceManager_EditPayRate = 104
    ''' <summary>
    ''' Online order keys use six prefix spellings: ONLINE_ORDER_ (37), ONLINE_ (43), OnlineOrder
    ''' with no underscore (81), OnLineOrder_ (89), OnlineOrder_ (91, 105) and ONLINEORDER_ (378,
    ''' 379). .NET string comparison is case-sensitive by default, so grouping these keys by name
    ''' must list every variant.
    ''' </summary>
    OnlineOrder_CurrentInventory_Checked = 105
    OnlineOrder_PopulateReceiveApplyDate = 106
    Library_ViewMode = 107
    PurchaseJournal_AllowAddItems = 108
    AttendanceManager_HideRosterColumns = 109
    AttendanceManager_Format12HrTime = 110
    ''' <summary>
    ''' Each Disabled key is exactly 73 above its Checked key: 38 to 111 and 39 to 112. The rule
    ''' stops there. 40 plus 73 is 113, PettyCash_InputByCashier. The auto-receive and
    ''' zero-quantity checkboxes have separately named keys,
    ''' ONLINE_ORDER_Disable_AutoReceive_CheckBox (221) and
    ''' ONLINE_ORDER_Disable_IncludeZeroQuantities_CheckBox (220).
    ''' </summary>
    ONLINE_ORDER_Auto_Submit_Disabled = 111
    ONLINE_ORDER_Auto_Authorise_Disabled = 112
    PettyCash_InputByCashier = 113
    SalesSummary_ShowAcknowledgeBox = 114
    PettyCash_ShowAccountName = 115
    CashOverUnder_Adjust = 116
    StockCount_DefaultSortOrder = 117
    ''' <summary>
    ''' 118 has no member; this key is 119. An Integer 118 cast to ConfigurationEnum still
    ''' succeeds and gives a value with no name.
    ''' </summary>
    PollingQueue_PriorityAdjust = 119
    ONLINE_ORDER_HideAutoEMailOnOrderScreen = 120
    BOMItem_WorkSheet_Daily = 121
    WeeklySubmit_RecreateOnlineOrdersInPurchaseJournal = 122
    SalesSummary_HideAuthoriseForm = 123
    ''' <summary>
    ''' PollingQueue_ keys sit at 119, 124, 256 and 321. The Core_Polling_ keys at 92500-92511 are a
    ''' separate family. A queue-number key exists in each: 256 and 321 here, and 92502 there.
    ''' </summary>
    PollingQueue_MaxRunTime = 124
    ONLINE_ORDER_UseOrderClass = 125
    AttendanceManager_HideSPHColumn = 126
    ONLINE_ORDER_InvoiceNumberUnique = 127
    EmployeeManagement_HidePosSetup = 128
    ''' <summary>
    ''' 129 and 130 pair with the ShowCashDeposit_ gift certificate keys at 131 and 132, two higher.
    ''' Sold maps 129 to 131 and Redeemed maps 130 to 132. That +2 holds only for these two pairs.
    ''' </summary>
    UpdateCashDeposit_WithGiftCertificateSold = 129
    UpdateCashDeposit_WithGiftCertificateRedeemed = 130
    ShowCashDeposit_GiftCertificateSold = 131
    ShowCashDeposit_GiftCertificateRedeemed = 132
    ShowCashDeposit_OtherUnPaid = 133
    ShowCashDeposit_BankingEnvelope = 134
    ShowCashDeposit_GetShiftsButton = 135
    ''' <summary>
    ''' 135 shows a get-shifts button, and 136 and 137 name what that button updates. The skims
    ''' variant of the button is the separate key 149, fourteen above 135.
    ''' </summary>
    UpdateCashDeposit_FloatFromGetShiftsButton = 136
    UpdateCashDeposit_PaidOutFromGetShiftsButton = 137
    ShowCashDeposit_ShowCheques = 138
    ''' <summary>
    ''' Separate key from CashDeposit_ShowCheckList (44), despite the similar name.
    ''' </summary>
    ShowCashDeposit_ShowCheckList = 139
    ''' <summary>
    ''' 140 has no member.
    ''' </summary>
    ProductionOptimiser_Enable = 141
    ''' <summary>
    ''' Integer-entry keys are scattered: 142 here, then 159, 175, 350, 357, 358 and 362. Each is
    ''' read on its own, so making one area accept whole numbers only does not change another.
    ''' </summary>
    StockCount_InnerBoxInteger = 142
    StockCount_AllItemsCountedToApply = 143
    ''' <summary>
    ''' 144 has no member.
    ''' </summary>
    ONLINE_ORDER_AlwaysShowOrderGuide = 145
    ''' <summary>
    ''' SalesSummary_ keys sit at 9, 99, 114, 123, 146 and 218, and UseCOGS_SalesSummary carries the
    ''' word at 67. SalesSummaryJumpToCurrentPeriod (90) has no underscore after the area name.
    ''' </summary>
    SalesSummary_HideAdjustments = 146
    StockCount_ShowReports = 147
    StockCount_CheckOrdersReceieved = 148
    ShowCashDeposit_SkimsGetShiftsButton = 149
    ShowCashDeposit_OverwriteEFTPOS = 150
    OnlineOrder_ShowTaxOverrideCheckBox = 151
    OnlineOrder_EnableTaxOverrideItems = 152
    StockCount_ReportShowByApplyDate = 153
    Transfer_UseLastPurchasePrice = 154
    Transfer_AutoGenerateTransferDocket = 155
    StaffRosterDeductBreaks = 156
    AttendanceManager_HideExportTabs = 157
    HideInventoryCostsInApplication = 158
    Employees_AllowOnlyIntegersInEmployeeNumber = 159
    Transfer_ShowReturnTransfer = 160
    ''' <summary>
    ''' Offline_UseOfflineCashup (161) and the OfflineCashup_ pair at 2400-2401 are separate values.
    ''' The two prefixes order their words differently, so one name filter does not find both.
    ''' </summary>
    Offline_UseOfflineCashup = 161
    XSLTExport_UseManagerFrequencyDefault = 162
    ''' <summary>
    ''' 163 has no member.
    ''' </summary>
    FloatCount_AbsMinutesStartToEndFor24HourEntity = 164
    ''' <summary>
    ''' Workflow keys sit at 68, 165 and 168, and at 51000-51003. The 51000-range keys use both
    ''' WorkFlow_ and Operations_Workflow_, which differ in the case of one letter, so a
    ''' case-sensitive search for one misses the other.
    ''' </summary>
    WorkFlow_ShowOnLogin = 165
    DateRangePicker_CalendarType = 166
    DefaultTransferAutoReceive = 167
    PerformWorkFlowPendingTasksCheck = 168
    UpdateInventoryUnitCostWithVendorPurchasePrice = 169
    AttendanceManager_InsertUsingEntityOpenTime = 170
    EmployeeJob_AutoSetPrimaryJobForFirstJob = 171
    AttendanceManager_AutoDeductBreaksFromPay = 172
    ONLINE_ORDER_ShowAddNewItemFromReceivePanel = 173
    AttendanceManager_FilterByPayTime = 174
    EmployeeManagement_PosIDIntegerOnly = 175
    EmployeeManagement_PosIDUnique = 176
    Calendar_ActionTypes = 177
    FourWeekAnalysisRpt_Add7DaysToPrevEndDate1 = 178
    StockCount_ApplyToCurrentStoreTime = 179
    Reporting_ShowLikeStoresInReports = 180
    Projection_DaysToGenerate = 181
    Reports_ShowAllStoresIn4WeeklySalesReport = 182
    Projection_Require_OverrideReason = 183
    ItemSelector_DisplayItemCodeFirst = 184
    Reporting_StocktakeWorksheetSplitOverCategories = 185
    AttendanceManager_ShowAbsence = 186
    StocktakeLocation_DeleteItemOnlyIfOnhandQtyIsZero = 187
    StockCount_DefaultWeeklySelectionToLastWeek = 188
    SalesItems_ShowCostsTo4DecimalPlaces = 189
    AttendanceManager_HideEditedPunchReasonColumn = 190
    AdminEntity_Classfication_VendorFulfillment = 191
    AttendanceManager_ShowEmployeePunchesReport = 192
    EmployeeManagement_ShowSecurityOptions = 193
    AttendanceManager_HideBreakPayColumns = 194
    EmployeeManagement_ShowPayAllBreaks = 195
    AttendanceManager_HideAddBreaksFromShift = 196
    RecipeManager_ShowBreaks = 197
    Attendance_VicinityMinutes = 198
    ''' <summary>
    ''' MPC keys are spread over 199, 206, 228, 2701 and 2706. Inventory_Production_ holds two more
    ''' at 33502-33503, and Operations_Forecasting_ holds two at 50016-50017. The prefix does not
    ''' mark a number range.
    ''' </summary>
    MPC_RestrictHistoricalWeeksData = 199
    ''' <summary>
    ''' 200 has no member.
    ''' </summary>
    PettyCash_DisallowEditWhenDailyBankingRecordAuthorised = 201
    PurchaseOrderSetup_AllowStateAndEntityConfiguration = 202
    StockCount_CheckOpenTransfers = 203
    ONLINE_ORDER_OverwritePurchaseReturnDate = 204
    ''' <summary>
    ''' ScheduledOrders_ keys sit at 205, 219, 294, 369, 374 and 391. Related keys with other
    ''' prefixes sit at 30004 and 80513, so no single range covers scheduled-order settings.
    ''' </summary>
    ScheduledOrders_DateOffSetInDays = 205
    MPC_NumberItemsPerPageInReport = 206
    FranchiseFees_AllowTieredFees = 207
    AccoutingExport_FinanceOneCheckAllReconsConfirmedBeforeExport = 208
    Attendance_ShowUserInterfacetoStartOrEndPosShift = 209
    InvoiceReconciliation_UseSelectedDatesForSystemMatching = 210
    UserAllowTemporaryAccess = 211
    PettyCash_SetDateToAfterShiftOpenWhenNoCashDepositRecord = 212
    ONLINE_ORDER_HideSecondInstanceOfMultiOrderQuantityInTemplate = 213
    ONLINE_ORDER_ShowOriginalQtyOnTemplate = 214
    ONLINE_ORDER_ShowQuickReceiveOption = 215
    StockCount_UseAuthoriserControlForStockCountAuthorisation = 216
    Reporting_InventorySpecialEvent_OrderOfColumns = 217
    SalesSummary_VisibleColumns = 218
    ScheduledOrders_CancellationCuttOffHours = 219
    ONLINE_ORDER_Disable_IncludeZeroQuantities_CheckBox = 220
    ONLINE_ORDER_Disable_AutoReceive_CheckBox = 221
    ONLINE_ORDER_AddItem_Disable_Tax = 222
    ONLINE_ORDER_AddItem_Disable_PurchaseUnit = 223
    Employees_ShowEmployeeCard = 224
    ONLINE_ORDER_UseCubeDataForForecast = 225
    StockCount_ConfirmCountVarianceColumnsToDisplay = 226
    StockCount_ConfirmCountVariancePercentAcceptableTolerance = 227
    MPC_UseCubeProjection = 228
    Forecasting_UseNetSalesAfterDiscounts = 229
    ONLINE_ORDER_HideReturnColumnOnReceive = 230
    ONLINE_ORDER_HideCreditNoteButtonsInOrdering = 231
    SalesItem_ShowCharacteristics = 232
    ONLINE_ORDER_GenerateCreditNoteOnReturn = 233
    ''' <summary>
    ''' Separate key from Reporting_SystemReports_ShowCheckBoxToExportReportsToDownloadManager
    ''' (2307). The suffix is the same, but the numbers differ.
    ''' </summary>
    BAReports_ShowCheckBoxToExportReportsToDownloadManager = 234
    ONLINE_ORDER_RequiredTodayInSelector = 235
    PettyCashRecon_UpdateTransactionPettyCash = 236
    PettyCashRecon_HideReconFields = 237
    ONLINE_ORDER_ChangeApplyDateToMatchStockCountCloseOffset = 238
    ONLINE_ORDER_ScheduledOrderMaxPriorDaysToShow = 239
    ''' <summary>
    ''' This member holds 240. A new member given 240 would have the same value, and the two
    ''' names would compare equal.
    ''' </summary>
    OBSOLETE = 240
    ''' <summary>
    ''' 239 and 241 sit on either side of OBSOLETE at 240. A loop from 239 to 241 passes through
    ''' that member as well.
    ''' </summary>
    ONLINE_ORDER_ScheduledOrderMaxDeliveryAcceptCutOffHours = 241
    Forecasting_ExportDayType = 242
    StockValueFunction_UsePastCountsOnly = 243
    ''' <summary>
    ''' The PriceTemplate_ShowTarget keys are eight consecutive values, 244 to 251. Target n,
    ''' counting from 0, is 244 + n, so the eighth is 244 + 7 = 251. The PriceTemplate_ keys at 264
    ''' and 270 are outside this run.
    ''' </summary>
    PriceTemplate_ShowTargetPos = 244
    PriceTemplate_ShowTargetCallCentre = 245
    PriceTemplate_ShowTargetOnline = 246
    PriceTemplate_ShowTargetSms = 247
    PriceTemplate_ShowTargetDineIn = 248
    PriceTemplate_ShowTargetDriveThrough = 249
    PriceTemplate_ShowTargetPromotion = 250
    PriceTemplate_ShowTargetDelivery = 251
    ONLINE_ORDER_ScheduledOrderShowDeliveries = 252
    ONLINE_ORDER_UseOrderCategory = 253
    EmployeeManagement_BadgeNoMustBeUnique = 254
    ONLINE_ORDER_DisablePurchasePrice = 255
    PollingQueue_ReportQueueNumber = 256
    AttendanceManager_DisableAttendanceProcessingFromPOS = 257
    ONLINE_ORDER_ShowUnprocessedButtonProperButton = 258
    Forecasting_ShowExportButtons = 259
    ''' <summary>
    ''' 260 has no member.
    ''' </summary>
    AttendanceManager_IncludeAllJobsInDropdownOnShiftRecord = 261
    AttendanceManager_AbsenceShowHoursRateTotal = 262
    AttendanceManager_ShowBreakDefaults = 263
    PriceTemplate_StoreTemplateUseDefaultSendtoIPOS = 264
    Reporting_PeriodSelectorDefaultToCurrentWeekOffset = 265
    Reporting_DateSelectorDefaultedToYesterday = 266
    Scheduling_LabourControlReport_ExcludedJobs = 267
    Reporting_InventorySpecialEvent_InventoryOrPurchaseUnit = 268
    ''' <summary>
    ''' CashUp settings use several prefixes: CashUp_ (102, 269, 3400-3409), Cashup_ (2901),
    ''' Financial_CashUp_ (40000 on) and one Financial_Cashup_ (40088). Name matching must allow for
    ''' each spelling.
    ''' </summary>
    CashUp_UseManualIncrementalCashup = 269
    PriceTemplate_TemplateRemovalGracePeriod = 270
    EmployeeImport_AllowPrimaryEntityUpdate = 271
    ManagerScoredCardReport_KPIsInUse = 272
    ''' <summary>
    ''' 273 has no member.
    ''' </summary>
    ReportViewer_HidePrintButton = 274
    ONLINE_ORDER_HideLotNumberColumnOnReceive = 275
    ''' <summary>
    ''' Stock adjustment keys appear under STOCK_ADJUST_ (276), StockAdjustment_ (76, 354, 363, 394,
    ''' 2101-2110), StockAdjustmentReport_ (2100) and Inventory_StockAdjustment_ (32000-32004,
    ''' 32006, 32007).
    ''' </summary>
    STOCK_ADJUST_EnablePriceColumn = 276
    Employees_ShowBadgeNumber = 277
    ''' <summary>
    ''' Send-to-POS keys use Pos_ here (278) and POS_ at 1055 and 1056. Enum.Parse with ignoreCase
    ''' False treats those prefixes as different text. Related keys sit at 264, 1151 and 21008.
    ''' </summary>
    Pos_AutoSendToPos = 278
    EasyClock_UsePOSPswdFieldNotUserPassword = 279
    Employees_ShowAssignNewPosIdButton = 280
    Employees_ShowPosPasswordInPasswordMode = 281
    ONLINE_ORDER_ShowBlanketOrder = 282
    LocalVendorWizard_AutoAddItemToAllLocalStores = 283
    Employees_AutoGenerateEmployeeNumber = 284
    Employees_DefaultUserNameToFirstNamePosID = 285
    StockCountWorksheet_SortOrder = 286
    ONLINE_ORDER_ShowUnprocessedOrderReportButton = 287
    MultiItemSelector_Disable = 288
    LocalVendor_LimitToLocalOrderItem = 289
    InventoryItem_UseRetrictedOrderFlag = 290
    ''' <summary>
    ''' Separate key from Import_ImportTypeInUse (2500). The names share a prefix, but the
    ''' values differ.
    ''' </summary>
    Import_ImportTypeInUse_Customisation = 291
    Employees_LimitPosIdToShortNumber = 292
    AttendanceManager_EnableMultiStoreEmployees = 293
    ScheduledOrders_DisableLinkToReceivedOrder = 294
    EmployeeImport_IfTerminatedEmployeeThenAddAsNew = 295
    ONLINE_ORDER_ShowOrderDetailMinMaxOrderQty = 296
    ONLINE_ORDER_HideOrderDetailOptionCheckBoxes = 297
    ONLINE_ORDER_UseSimpleOrderCreating = 298
    ONLINE_ORDER_UseSimpleOrderReceiving = 299
    ONLINE_ORDER_RemoveFromReceiveLogOnApplyDateChange = 300
    ''' <summary>
    ''' TradingDays_ (301) and ClosingStock_ (302) are adjacent day-count keys for different data.
    ''' Core_ServerManager_TradingDayTaskPopulateMissingTradingDay at 90000 is separate.
    ''' </summary>
    TradingDays_NumberOfDaysToRegenerate = 301
    ClosingStock_NumberOfDaysToRegenerate = 302
    ItemTransferImport_DefaultTransferEntityID = 303
    ''' <summary>
    ''' 304 has no member, and numbering resumes at 310 on the next entry. 306 to 309 also have
    ''' no member.
    ''' </summary>
    Attendance_UpdateEmployeJobRateFromPOS = 305
    StockCount_ShowApplyAllCheckBox = 310
    StockCount_ShowPrev24Hour = 311
    StockCount_OnlyShowOpenCounts = 312
    StockCount_DisableDropDowns = 313
    Transfer_LockTransferDate = 314
    Transfer_RestrictReceives = 315
    Transfer_ExtraTransferReceive = 316
    Show_AlternativeDescriptionField = 317

    ONLINE_ORDER_NewOrderShowReceiveDateCloseDateCutOffTime = 318
    ONLINE_ORDER_NewOrderShowOrderNote = 319
    ONLINE_ORDER_AutoGenerateInvoiceNo = 320
    PollingQueue_ForecastQueueNumber = 321
    ONLINE_ORDER_ConfirmBeforeCreatingAndReceiving = 322
    ONLINE_ORDER_ShowSupplyOrderNoteOnReceiveTab = 323
    OnlineOrder_UseItemDescription = 324
    OnlineOrder_SortAlphabetically = 325
    ONLINE_ORDER_PendingScheduledReceiveDateByHours = 326

    ''' <summary>
    ''' Numbering jumps from this key's 327 to 347 on the next entry. 328 to 346 have no member.
    ''' </summary>
    Waste_ShowItemSelector = 327

    ''' <summary>
    ''' Minimum-variance-percent keys exist at 347 and 63507, and the acceptable-tolerance percent
    ''' is at 227. All three are independent values.
    ''' </summary>
    StockCount_MinVariancePercent = 347
    Transfer_EnableComments = 348
    StockCount_Variance_OnlyShowItemColumn = 349
    OnlineOrder_UseIntegerAmounts = 350
    AttendanceManager_HideReportsTabs = 351
    AttendanceManager_HideAuthoriseAllPanel = 352
    Forecasting_PastAdjustmentsToReverse = 353
    StockAdjustment_ConfirmApply = 354
    StockCount_ApplyStockCountOnce = 355
    LocalVendor_EnableSharing = 356
    StockCount_UnitInteger = 357
    Waste_UseInteger = 358
    ZoneType_TypeToDisplay = 359
    ZoneSelector_AllowHideAllStoresInZoneForStoreUsers = 360
    FulfillmentCentre_SiteUsesFulfillmentCentre = 361
    Transfer_IntegerQty = 362
    StockAdjustment_DisableApplyTime = 363
    VendorEntityItem_AllowReinstate = 364
    ''' <summary>
    ''' MultiSelector_ (365, 366), MultiItemSelector_Disable (288) and
    ''' Core_SystemSetup_MultiSelector_ShowUngroupOption (91003) are different keys. The
    ''' MultiStoreSelector keys at 91011 and 91013 are separate again.
    ''' </summary>
    MultiSelector_ShowAutoClear = 365
    MultiSelector_ShowClearAll = 366
    OnlineOrder_DisableUpdateButtonsForNonOpenOrders = 367
    ''' <summary>
    ''' The RemoveUnusedItems_ keys are 368 and 370, with ScheduledOrders_AllowDateChange at 369
    ''' between them. A range 368 to 370 therefore includes a scheduled-order key.
    ''' </summary>
    RemoveUnusedItems_EvaluateDays = 368
    ScheduledOrders_AllowDateChange = 369
    RemoveUnusedItems_StockCountSpecificChecks = 370
    ''' <summary>
    ''' 371 has no member; this key is 372.
    ''' </summary>
    InventoryMangePerEntity_ShowAllButtons = 372
    EnterpriseOrdering_UseEnterpriseOrderInScheduledOrder = 373
    ScheduledOrders_DeliveryPreviousDaysToDisplay = 374
    TransactionSummaryConsolidatePOSTransactionID = 375
    EnterpriseOrdering_ExcludeZeroQuantities = 376
    EntityItem_AutoUpdateUPTNumDaysUsedInCalc = 377
    ONLINEORDER_AddItemToInvoicedOrderLimitByOrderClass = 378
    ONLINEORDER_HashColumnForItemAddedOnReceiveVisible = 379
    RecipeManager_UseNewSP = 380
    OnlineOrder_DisplayRunningTotalsOnReceiveTab = 381
    AttendanceManager_DisableActualTimeEditable = 382
    AttendanceManager_UpdateLastModifiedFieldsWhenAuthorised = 383
    EntityManager_ShowSalesPeakColumns = 384
    Inventory_ActivateFoodPreparationFunctionality = 385
    ''' <summary>
    ''' UseCoversForCustomerCount (34) and UseCustomerCountCalculation (386) are unrelated values.
    ''' Nothing in the enum ties one to the other.
    ''' </summary>
    UseCustomerCountCalculation = 386
    ONLINE_ORDER_ShowHideAllClasses = 387
    WeeklySalesReport_ShowNetSales = 388
    EmployeeImport_NoEmployeeNumberIsNullOrEmptyValidation = 389

    'Period Close Screen
    PeriodClose_Enable = 390
    ''' <summary>
    ''' PeriodClose_Enable above holds 390 and this key holds 391. The heading between them
    ''' leaves no spare number. An unnumbered member inserted after PeriodClose_Enable would
    ''' also be 391, and the two names would compare equal.
    ''' </summary>
    ScheduledOrders_NoOfDaysToDeletePreviousSchedulOrder = 391
    ''' <summary>
    ''' The PeriodClose_ keys are 390 and 392, with a scheduled-order key at 391 between them.
    ''' Core_PeriodClose_ (91500-91504) and Labor_PeriodLock_ (22501-22505) are separate families.
    ''' </summary>
    PeriodClose_ViewAuditLogs = 392
    ONLINE_ORDER_AutoZeroFreightAmountWhenEntireOrderIsReturned = 393
    ''' <summary>
    ''' Separate key from StockAdjustment_DefaultWasteListCheckboxToChecked (2101). The names
    ''' differ in one word and the numbers have no relation.
    ''' </summary>
    StockAdjustment_DefaultWasteListCheckedToChecked = 394

    ''' <summary>
    ''' Part of the scattered UpdateCashDeposit_With set. UpdateCashDeposit_WithPaidOut is 25.
    ''' </summary>
    UpdateCashDeposit_WithPaidIn = 395
    ''' <summary>
    ''' 396 is the highest value in the first block. 397 to 999 have no member, and the next member
    ''' is 1000.
    ''' </summary>
    Rostering_DontSetBreakStartTimesForRosteredBreaks = 396

    '============================================================================================================
    'Human Resource
    '============================================================================================================

    SocialSecurityNumber_Visibility = 1000
    ''' <summary>
    ''' Human resource keys begin at 1000, with subgroups starting at 1050, 1100 and 1150. 1001
    ''' to 1049 have no member.
    ''' </summary>
    POSClockID_Visibility = 1050
    ''' <summary>
    ''' POSClockID_MinimumNumber and MaximumNumber are consecutive, 1051 then 1052. The generate
    ''' keys follow at 1053 and 1054.
    ''' </summary>
    POSClockID_MinimumNumber = 1051
    POSClockID_MaximumNumber = 1052
    POSClockID_GenerateNumber = 1053
    POSClockID_CustomGenerated = 1054
    POS_AutoSendEmployeesToPOS = 1055
    POS_AutoSendProductsToPOS = 1056
    FranchiseEmployeeNumber_RegularExpressionValidation = 1100
    FranchiseEmployeeNumber_Visibility = 1101
    FranchiseEmployeeNumber_CannotRepeatInOrganization = 1102
    LabourManagementPOS_IsYisEnabled = 1150
    LabourManagementPOS_SendToPosOnJobChange = 1151

    'Stock Taking
    '============================================================================================================

    StockTake2_IsUnitEnabled = 1200
    ''' <summary>
    ''' For units 1 to 3, the enabled key is 1200 plus the unit and the read-only key is 1203
    ''' plus the unit. Unit 2 gives 1202 and 1205.
    ''' </summary>
    StockTake2_IsStockTakeUnit1Enabled = 1201
    StockTake2_IsStockTakeUnit2Enabled = 1202
    StockTake2_IsStockTakeUnit3Enabled = 1203
    StockTake2_IsStockTake1ReadOnly = 1204
    StockTake2_IsStockTake2ReadOnly = 1205
    StockTake2_IsStockTake3ReadOnly = 1206
    StockTake2_NewItemManagementDialog = 1207
    StockTake2_IsForceNewItemAcknowledgement = 1208
    StockTake2_DefaultInventoryItemSortOrder = 1209
    ''' <summary>
    ''' 306 has no member in this enum. CType(306, ConfigurationEnum) still succeeds and yields
    ''' a value with no name, and Enum.IsDefined returns False for it.
    ''' </summary>
    StockCount2_NoOfDaysAllowedToScheduleCount = 1210 'replace StockCount_CheckNewCountApplyDate (old 306)
    ''' <summary>
    ''' StockTake2_ and StockCount2_ numbers interleave. StockTake2_ holds 1200-1209 and 1231-1233,
    ''' and StockCount2_ holds 1210-1230 and 1234-1235. Counting on the prefix alone gives the wrong
    ''' boundaries.
    ''' </summary>
    StockCount2_ShowMostRecentNDays = 1211
    StockCount2_AllowOnlyOneMonthlyStockCount = 1212
    StockCount2_DefaultStockCountApplyDateImmediatelyAfterClose = 1213
    StockCount2_TravelPathNewItemPlace = 1214
    StockCount2_MontlyCountUseApplicablePeriod = 1215
    StockCount2_ShowTotalOnStockCountInProgress = 1216
    StockCount2_DefaultTickShowCountColumns = 1217

    ''' <summary>
    ''' Different number from StockCount2_NoOfDaysAllowedToScheduleCount (1210), whose comment
    ''' names StockCount_CheckNewCountApplyDate.
    ''' </summary>
    StockCount2_CheckNewCountApplyDate = 1218
    StockCount2_HideClosingBox = 1219
    StockCount2_HideClosingInner = 1220
    StockCount2_HideClosingUnit = 1221
    StockCount2_CheckAllApply = 1222
    StockCount2_UseApplicablePeriodApplyDateDefaultToNow = 1223
    StockCount2_CheckNewCountApplyTime = 1224
    StockCount2_ShowAutoSortMenuOnTravelPath = 1225
    StockCount2_UnitToDisplayForCountInProgress = 1226
    StockCount2_AllowStockCountChangeAfterPeriodEnds = 1227
    StockCount2_NoOfDaysAfterPeriodEndsToAllowModifyStockCount = 1228
    StockCount2_IsSameAsEnabled = 1229
    StockCount2_TravelPath_ProhibitRemoveItemFromLastLocation = 1230

    'V4 TRANSFER
    StockTake2_TravelPath_DefaultItemSortOrder = 1231

    ''' <summary>
    ''' Unit 4 does not follow the arithmetic used for units 1 to 3. 1200 plus 4 is 1204,
    ''' StockTake2_IsStockTake1ReadOnly, and 1203 plus 4 is 1207,
    ''' StockTake2_NewItemManagementDialog. Unit 4 uses 1232 and 1233.
    ''' Inventory_InventoryCount_ShowStockCount4 at 31032 is a separate key.
    ''' </summary>
    StockTake2_IsStockTakeUnit4Enabled = 1232
    StockTake2_IsStockTake4ReadOnly = 1233


    StockCount2_InventoryCountDateTimeFormat = 1234
    StockCount2_InventoryCountPrefix = 1235

    ' 47xx.2 VENDOR ITEM MANAGEMENT ORDER POUP CDC 
    VendorItemManagementCdc_UseCdcBilling = 1250

    'ADMINISTRATION LOCAL VENDOR WIZARD DIALOG
    VendorItemManagement_LocalVendorWizard_ShowAddGroupButtonOnDialog = 1251

    EntityConfiguration_UseCalendar = 1300
    ''' <summary>
    ''' ManageLabourDays 1301-1304 separate EntityConfiguration_UseCalendar (1300) from
    ''' EntityConfiguration_ShowTaxCode (1305). Entity_NumDaysToMarkStoreOpen (1314) also breaks
    ''' the run, so the EntityConfiguration keys are 1300, 1305-1313 and 1315-1318.
    ''' </summary>
    ManageLabourDays_ShiftNameEditable = 1301
    ManageLabourDays_POSCalendarDayEditable = 1302
    ManageLabourDays_ShowRulesManager = 1303
    ManageLabourDays_ShowAllDayOptionsForMarkerType = 1304

    EntityConfiguration_ShowTaxCode = 1305
    EntityConfiguration_ShowStoreEmail = 1306
    EntityConfiguration_ShowStoreLocation = 1307
    EntityConfiguration_ShowOrderChannel = 1308
    EntityConfiguration_ShowDeliveryType = 1309
    EntityConfiguration_ShowChannelHourGrid = 1310
    EntityConfiguration_ExceptionGridVisibility = 1311
    EntityConfiguration_ShowAttributes = 1312
    EntityConfiguration_UseTimeZoneSetting = 1313
    Entity_NumDaysToMarkStoreOpen = 1314
    EntityConfiguration_ShowStoreIPAddress = 1315
    EntityConfiguration_ShowACNNumber = 1316
    EntityConfiguration_EnableCityIntelliZones = 1317
    EntityConfiguration_EnableOwnershipIntelliZones = 1318

    ''' <summary>
    ''' 1400 to 1405 use TimeAndAttendance_, while 1406 to 1408 use TimeandAttendance_ with a
    ''' lower-case a. A case-sensitive name filter covers only one of the two sets. The
    ''' Labor_TimeAndAttendance_ keys at 20500-20514 are a separate family.
    ''' </summary>
    TimeAndAttendance_ShowBreaks = 1400
    TimeAndAttendance_ShowEditReason = 1401
    TimeAndAttendance_ShowScheduled = 1402
    TimeAndAttendance_TimeFormat = 1403
    TimeAndAttendance_ShowPayRate = 1404
    TimeAndAttendance_ValidateBreaks = 1405
    TimeandAttendance_RequiredTimeBetweenBreakAndShiftEnd = 1406
    TimeandAttendance_ExportFromLabourPayAllocation = 1407
    TimeandAttendance_AllowAuthoriseInvalidShift = 1408

    LabourSchedule_ShowMenuReport = 1450
    LabourSchedule_ShowMenuReportPerformance = 1451
    LabourSchedule_ShowMenuReportScorecard = 1452
    LabourSchedule_ShowMenuReportScheduleForWeek = 1453
    LabourSchedule_ShowActualManagementHoursDisplayAndOrder = 1454
    LabourSchedule_ShowManagementHoursVarianceDisplayAndOrder = 1455
    LabourSchedule_ShowRosterDirectLabourHoursDisplayAndOrder = 1456
    LabourSchedule_ShowDirectHoursVarianceDisplayAndOrder = 1457
    LabourSchedule_ShowRosterOptimumPeaksDisplayAndOrder = 1458
    LabourSchedule_ShowOptimumPeaksVarianceDisplayAndOrder = 1459
    ''' <summary>
    ''' From opening time to swing end, each heading key is its DisplayAndOrder key plus 15. Opening
    ''' goes 1460 to 1475, Changeover 1465 to ShiftChange 1480, and Swing end 1467 to 1482.
    ''' YellowBoxCompliance breaks the rule: its display key is 1469 and its heading 1474, an offset
    ''' of 5.
    ''' </summary>
    LabourSchedule_ShowRosterOpeningTimeDisplayAndOrder = 1460
    LabourSchedule_ShowRosterClosingTimeDisplayAndOrder = 1461
    LabourSchedule_ShowRosterArrivalTimeDisplayAndOrder = 1462
    LabourSchedule_ShowRosterDepartureTimeDisplayAndOrder = 1463
    LabourSchedule_ShowRosterDeliveryTimeDisplayAndOrder = 1464
    LabourSchedule_ShowRosterChangeoverTimeDisplayAndOrder = 1465
    LabourSchedule_ShowRosterSwingShiftStartTimeDisplayAndOrder = 1466
    LabourSchedule_ShowRosterSwingShiftEndTimeDisplayAndOrder = 1467
    LabourSchedule_ShowRosterDayInfoGrid = 1468
    LabourSchedule_ShowYellowBoxComplianceDisplayAndOrder = 1469
    LabourSchedule_YellowBoxComplianceThreshold = 1470
    LabourSchedule_SRHoursHeading = 1471
    LabourSchedule_DirectHoursHeading = 1472
    LabourSchedule_PeakHoursAtOptimumHeading = 1473
    LabourSchedule_YellowBoxComplianceHeading = 1474
    LabourSchedule_OpeningTimeHeading = 1475
    LabourSchedule_ClosingTimeHeading = 1476
    LabourSchedule_ArrivalTimeHeading = 1477
    LabourSchedule_DepartureTimeHeading = 1478
    LabourSchedule_DeliveryTimeHeading = 1479
    LabourSchedule_ShiftChangeHeading = 1480
    LabourSchedule_SwingStartHeading = 1481
    LabourSchedule_SwingEndHeading = 1482
    LabourSchedule_ShowEmployeeShiftGrid = 1483
    ''' <summary>
    ''' The break keys 1484-1486 belong to LabourSchedule_. The meal-break interval count is a
    ''' separate key, Labor_Scheduler_MealBreakDefaultNumberOfIntervals at 20109.
    ''' </summary>
    LabourSchedule_ShowBreakTypes = 1484
    LabourSchedule_BreakIntervalLength = 1485
    LabourSchedule_RestBreakDefaultNumberOfIntervals = 1486
    ''' <summary>
    ''' These pair with ShiftChangeHeading at 1480 and ShowRosterChangeoverTimeDisplayAndOrder
    ''' at 1465. The distances differ: 1480 to 1487 is 7, and 1465 to 1489 is 24. Neither can be
    ''' derived from the other by a fixed offset.
    ''' </summary>
    LabourSchedule_ShiftChangeHeading2 = 1487
    LabourSchedule_ShiftChangeHeading3 = 1488
    LabourSchedule_ShowRosterChangeoverTimeDisplayAndOrder2 = 1489
    LabourSchedule_ShowRosterChangeoverTimeDisplayAndOrder3 = 1490

    ''' <summary>
    ''' 1500 and 1501 carry differently spelled prefixes, so an exact prefix search for one misses
    ''' the other. 1502 adds a 2 after the area name. Other invoice reconciliation keys sit at 210
    ''' and 30034.
    ''' </summary>
    InvoiceReconsiliation_InvoiceNumToConsInvoiceNum = 1500
    InvoiceReconciliation_AllowNegativeValueForInvoicedAmount = 1501
    InvoiceReconciliation2_MatchByLineItem = 1502

    ''' <summary>
    ''' EmployeeManagement_ also labels 128, 175, 176, 193, 195 and 254, and
    ''' Labor_EmployeeManagement_ starts at 21000. This run of 1600-1608 is only one of three places
    ''' for employee management keys.
    ''' </summary>
    EmployeeManagement_MinimumWorkingAge = 1600
    ''' <summary>
    ''' Separate key from Labor_EmployeeManagement_ShowBaseHours (21007).
    ''' </summary>
    EmployeeManagement_ShowBaseHours = 1601
    EmployeeManagement_LookupTransferZone = 1602
    EmployeeManagement_TransferIPValidation = 1603
    EmployeeManagement_CanChangePOSPassword = 1604
    EmployeeManagement_ConfirmEmployeePassword = 1605
    EmployeeManagement_ShowTrainingPath = 1606
    EmployeeManagement_ShowStateAndFederalAllowances = 1607
    EmployeeManagement_ShowPopupWhenTransferringEmployee = 1608

    AssetManagement_ShowServiceAndMaintenanceTab = 1700
    AssetManagement_ShowCertificationDetailsTab = 1701
    AssetManagement_ShowUtilisationPanel = 1702
    AssetManagement_UnapprovedWorkOrderReportExportEntityID = 1703
    AssetManagement_UnapprovedWorkOrderReportAccSystem = 1704


    EnterpriseOrdering_EnableImports = 1800


    '============================================================================================================
    'Ordering 1900-1999
    '============================================================================================================

    Ordering_SetVendorPerformStockCountOnReceive = 1900
    ''' <summary>
    ''' Within 1900-1999, these numbers have no member: 1909, 1911, 1916 to 1923, 1930, 1931,
    ''' 1941, and 1943 to 1959.
    ''' </summary>
    Ordering_AlertOnOverReceive = 1901
    Ordering_InitiallizeInventoryOnReceive = 1902
    Ordering_HideAddItemsButton = 1903
    Ordering_UseSafetyStock = 1904
    Ordering_NewItemNotification = 1905
    Ordering_CheckPurchasePriceVariance = 1906
    Ordering_ShowContainers = 1907
    Ordering_LastOrderFromSpecificVendor = 1908 'moved to Ordering group on Vendor group
    Ordering_ShowCustomSortOption = 1910

    Ordering_ReceivingUnitMode = 1912
    Ordering_ReceivingUnitToShow = 1913

    Ordering_ShowExtendedPrice = 1914
    Ordering_SetOrderQuantityToZero = 1915

    ' Ordering tweaks AUGUST 2016 

    Ordering_ShowUsageQty = 1924
    Ordering_ShowBuildToLevel = 1925
    Ordering_ShowOnHandQty = 1926
    Ordering_ShowOnOrderQty = 1927
    ''' <summary>
    ''' Ordering_ShowUsageQty through Ordering_ShowLastOrderedQtyChecked are six consecutive values,
    ''' 1924 to 1929. The Checked key is one above its Show key at 1928.
    ''' </summary>
    Ordering_ShowLastOrderedQty = 1928
    Ordering_ShowLastOrderedQtyChecked = 1929

    Ordering_UseActionItemDateAsOrderDate = 1932

    Ordering_TabDownTheQuantityColumn = 1933
    Ordering_ClearUnreceivedBackOrder = 1934
    Ordering_OrderingPageInUse = 1935
    Ordering_ShowSupplierAccountName = 1936
    Ordering_SupplierAccountNameAccountingSystem = 1937
    Ordering_SupplierAccountNameOption = 1938
    Ordering_ShowASNDiscrepancyNotification = 1939
    Ordering_ShowSuggestedDetails = 1940
    Ordering_ShowMinMaxValues = 1942

    ''' <summary>
    ''' 1960 is the highest key in the 1900-1999 range. Later Ordering keys are at 80501-80521
    ''' and 81000-81001.
    ''' </summary>
    Ordering_CorrectOnHandWithinOrder = 1960

    ' AUGUST 2016 , added here for visibility  
    StockAdjustmentReport_AutoCheckIncludeAll = 2100
    ''' <summary>
    ''' Separate key from StockAdjustment_DefaultWasteListCheckedToChecked (394). The names
    ''' differ in one word.
    ''' </summary>
    StockAdjustment_DefaultWasteListCheckboxToChecked = 2101
    ''' <summary>
    ''' Item-code-then-description keys are 2102 for stock adjustment and 4000 for transfer.
    ''' ItemSelector_DisplayItemCodeFirst is 184. All three are independent.
    ''' </summary>
    StockAdjustment_DisplayItemCodeThenDescription = 2102
    StockAdjustment_AutoSaveInventoryCount = 2103
    StockAdjustment_PromptToSaveInventoryCount = 2104
    StockAdjustment_Sampling_ShowReasonColumn = 2105
    StockAdjustment_ShowAdjustmentDetails = 2106
    StockAdjustment_WarnUnsavedDataOnUnload = 2107
    StockAdjustment_WasteReasonSelectionExportEntityIdAndAccSysId = 2108
    StockAdjustment_ShowComment = 2109
    StockAdjustment_ShowWastableItemOnly = 2110


    'Inventory Wizard Configurations start from 2200
    InventoryWizard_AutoStockCountVisible = 2200
    InventoryWizard_ShowZeroLineOnDelivery = 2201         'TRANSFER
    InventoryWizard_ShowDiscontinueDateOverrideEnabled = 2202
    InventoryWizard_ShowReceiveUnit = 2203
    InventoryWizard_StockCountGroupMandatory = 2204

    InventoryWizard_LocationUseSystemNewItem = 2205 'TRANSFER
    InventoryWizard_ShowLockedOnStoreSetup = 2206
    InventoryWizard_ShowBOMCalc = 2207 'V4.4262'
    InventoryWizard_ItemTaxSetup = 2208 'V4.4311'
    InventoryWizard_LineItemTaxRateSetupInOrdering = 2209
    InventoryWizard_InventoryTaxDates_AllowEarlierThanToday = 2210
    ' Reporting 2300
    '============================================================================================================
    Reporting_StoresTranfer_ShowOpenTransfersReport = 2300
    Reporting_GPReport_UseControlInfoForPromoDiscount = 2301            'TRANSFER
    Reporting_CashManagement_ExpandChildDetails = 2302                  'TRANSFER

    ''' <summary>
    ''' For value n of 1 or 2, the characteristics key is 2301 + 2n and the upsized key is 2302 +
    ''' 2n. Value 2 gives 2305 and 2306.
    ''' </summary>
    Reporting_UpsizedReport_CharacteristicsValue1 = 2303
    Reporting_UpsizedReport_UpsizedCharacteristicsValue1 = 2304
    Reporting_UpsizedReport_CharacteristicsValue2 = 2305
    Reporting_UpsizedReport_UpsizedCharacteristicsValue2 = 2306

    Reporting_SystemReports_ShowCheckBoxToExportReportsToDownloadManager = 2307
    Reporting_SystemReports_ExportReportsToDownloadManagerByDefault = 2308
    Reporting_BankingReconciliation_HidePercentageField = 2309
    Reporting_BankingReconciliation_HideWTDField = 2310
    Reporting_DepositSummary_ShowWitnessColumn = 2311

    Reporting_SystemReports_ShowAutoDateSelectForOneDay = 2312
    Reporting_SystemMultiReports_DefaultToDownloadCentre = 2313
    Reporting_SystemMultiReports_AllowChangeDownload = 2314
    Reporting_InventoryActivityVARPW_UnitsToDisplay = 2315
    Reporting_InventoryActivityVARPW_ShowItemSelector = 2316

    '------------------
    Reporting_ReportFormatting_HeaderImage = 2317
    Reporting_ReportFormatting_HeaderFontColour = 2318

    ''' <summary>
    ''' For the sub-header and data pairs, the back colour is one below its font colour: 2319 and
    ''' 2320, then 2321 and 2322. The alternating colours take 2323 and 2324, the border 2325 and
    ''' the watermark 2326.
    ''' </summary>
    Reporting_ReportFormatting_SubHeaderBackColour = 2319
    Reporting_ReportFormatting_SubHeaderFontColour = 2320

    Reporting_ReportFormatting_DataBackColour = 2321
    Reporting_ReportFormatting_DataFontColour = 2322

    Reporting_ReportFormatting_AlternatingColour1 = 2323
    Reporting_ReportFormatting_AlternatingColour2 = 2324

    Reporting_ReportFormatting_BorderColour = 2325

    Reporting_ReportFormatting_WatermarkColour = 2326

    Reporting_ReportFormatting_HeaderBackColour = 2327
    ''' <summary>
    ''' For column group g from 1 to 3, the back colour is 2327 plus g and the font colour is
    ''' 2330 plus g. Group 2 gives 2329 and 2332. The ungrouped header back colour is 2327, but
    ''' the ungrouped header font colour is 2318, not 2330.
    ''' </summary>
    Reporting_ReportFormatting_HeaderBackColourColumnGroup1 = 2328
    Reporting_ReportFormatting_HeaderBackColourColumnGroup2 = 2329
    Reporting_ReportFormatting_HeaderBackColourColumnGroup3 = 2330

    Reporting_ReportFormatting_HeaderFontColourColumnGroup1 = 2331
    Reporting_ReportFormatting_HeaderFontColourColumnGroup2 = 2332
    Reporting_ReportFormatting_HeaderFontColourColumnGroup3 = 2333
    '*****************
    OfflineCashup_TriggerOfflineByQueueSizeEnabled = 2400
    OfflineCashup_TriggerOfflineQueueSize = 2401
    Import_ImportTypeInUse = 2500
    SalesItem_ShowOnlineDefinition = 2600
    SalesItem_ShowWasteOnlyAtStartUp = 2601
    SalesItem_ShowModifier = 2602

    ''' <summary>
    ''' The 2700-2720 run mixes the Forecasting_, MPC_, Manage_SalesBudget_, Operations_Forecasting_
    ''' and Service_Type_ prefixes. Numbering here does not follow prefix, and
    ''' Operations_Forecasting_ resumes at 50000.
    ''' </summary>
    Forecasting_ExportBinChartInForecastScreen = 2700
    MPC_HeadOffice_ShowSortOrder = 2701
    Forecasting_ShowExportOption = 2702
    Forecasting_TimeFormat = 2703
    Forecasting_StoreCloseDate = 2704
    Forecasting_ePCSForecast_ForecastLength = 2705
    MPC_ShowPrepTime = 2706
    Manage_SalesBudget_ShowWeekNameInSetup = 2707
    Forecasting_ShowAuditLog = 2708
    Operations_Forecasting_ForecastChangeWarningThreshold = 2709
    Operations_Forecasting_ForecastChangeBlockThresholdFutureWeek = 2710
    Operations_Forecasting_ForecastChangeBlockThresholdCurrentWeek = 2711
    ''' <summary>
    ''' The cache-window keys are 2712 for previous weeks, 2713 for future weeks and 2714 for day of
    ''' week. The database cache switch and its options are separate keys at 50007 and 50008.
    ''' </summary>
    Operations_Forecasting_PreviousWeeksToUpdateCache = 2712
    Operations_Forecasting_FutureWeeksToUpdateCache = 2713
    Operations_Forecasting_DowToUpdateCache = 2714
    Manage_SalesBudget_ShowForecast = 2715
    Manage_SalesBudget_ShowComments = 2716
    Manage_SalesBudget_ShowTransactionCount = 2717
    Manage_SalesBudget_ShowTransactionAverage = 2718
    Forecasting_SalesItemEvaluator_AllowAccess = 2719
    Service_Type_For_Sales_Item_Quantity_Event_Adjustments = 2720
    ''' <summary>
    ''' PettyCash_ holds every value from 2800 to 2820, twenty-one keys. Further petty cash keys sit
    ''' at 63, 64, 113, 115, 201, 212, 236, 237 and 42000-42001.
    ''' </summary>
    PettyCash_ShowPaidInAsNegative = 2800
    PettyCash_ShowType = 2801
    PettyCash_ShowAccount = 2802
    PettyCash_ShowTransactionDate = 2803
    PettyCash_ShowInvoice = 2804
    PettyCash_ShowAmount = 2805
    PettyCash_ShowTaxable = 2806
    PettyCash_ShowTax = 2807
    PettyCash_ShowCashier = 2808
    PettyCash_ShowComment = 2809
    PettyCash_CommentCharLimit = 2810
    PettyCash_RequireGLAccount = 2811
    PettyCash_AllowNegativeAmount = 2812
    PettyCash_RequireComment = 2813
    PettyCash_DefaultAccountToNull = 2814
    PettyCash_ValidateCashupVerificationStatus = 2815
    PettyCash_UseCashierNameShiftNumberFromCashup = 2816
    PettyCash_UseReimbursement = 2817
    PettyCash_ReimbursementGLAccountNumber = 2818
    PettyCash_FloatCountVarianceGLAccountNumber = 2819
    PettyCash_CustomerSalesGLAccountNumber = 2820
    ''' <summary>
    ''' 2900 has no member; this run starts at 2901.
    ''' </summary>
    Cashup_ShowAddRemoveStoreFloat = 2901
    FloatCount_AutoPopulateCoinAmountsFromRegisterCount = 2902
    FloatCount_LargeVarianceThreshold = 2903
    ''' <summary>
    ''' The five colour keys appear in the same order three times: ShortWithin, ShortOutside,
    ''' OverWithin, OverOutside, Equal. They are 2904-2908 here, 3404-3408 for CashUp and
    ''' 40593-40597 for Financial_Deposits. The matching LargeVarianceThreshold is not at a
    ''' fixed offset from them. It is 2903 here, one below the first colour. For CashUp it is
    ''' 3401, three below. For Financial_Deposits it is 40598, one above the last colour.
    ''' </summary>
    FloatCount_VarianceShortWithinThresholdColor = 2904
    FloatCount_VarianceShortOutsideThresholdColor = 2905
    FloatCount_VarianceOverWithinThresholdColor = 2906
    FloatCount_VarianceOverOutsideThresholdColor = 2907
    FloatCount_VarianceEqualColor = 2908
    FloatCount_RequireCommentWhenVarianceOverThreshold = 2909
    ''' <summary>
    ''' Keys named for an authorised daily banking record sit at 201, 2910, 3409 and 3700, one per
    ''' area. Each is read separately.
    ''' </summary>
    FloatCount_DisallowWhenDailyBankingRecordAuthorised = 2910
    ''' <summary>
    ''' WarnUnsavedDataOnUnload exists at 2107 for stock adjustment, here at 2911, and at 40098 for
    ''' Financial_CashUp. Setting one leaves the others unchanged.
    ''' </summary>
    FloatCount_WarnUnsavedDataOnUnload = 2911
    FloatCount_NoChangeFundDepositReceiveWhenNightCountAuthorised = 2912
    FloatCount_CheckIfChangeFundEntryExist = 2913

    FuelManagement_TankVarianceToleranceLimit = 3000
    FuelManagement_MeterVarianceToleranceLimit = 3001

    LabourRules_ShowAgeCategories = 3100
    LabourRules_ShowLeadInBuffer = 3101
    LabourRules_ShowEmployeeGlobalPayTab = 3102
    LabourRules_ShowOptimumHourTab = 3103
    LabourRules_ShowSalesRelatedColumn = 3104
    LabourRules_StoreWorkAreas_ShowTransactionSplitPercentage = 3105
    LabourRules_StoreWorkAreas_ShowTransactionHurdle = 3106
    LabourRules_StoreWorkAreas_ShowDTPLH = 3107
    LabourRules_Scheduler_ShowPeakHours = 3108
    LabourRules_Scheduler_ShowShoulderHours = 3109
    LabourRules_Scheduler_ShowOptimumHours = 3110
    LabourRules_Scheduler_ShowNonTradingHours = 3111
    LabourRules_Scheduler_ShowTradingHours = 3112
    LabourRules_Scheduler_GraphType = 3113
    LabourRules_ShowRoleType = 3114
    LabourRules_ShowTotalTransactionKPI = 3115
    LabourRules_ShowProductInvestmentKPI = 3116
    LabourRules_ShowLabourInvestmentKPI = 3117
    ''' <summary>
    ''' The colour keys do not follow the show keys at one offset. Shoulder goes from 3109 to 3118
    ''' and Optimum from 3110 to 3119, both +9, but Peak goes from 3108 to 3120, +12. The show order
    ''' is Peak, Shoulder, Optimum, and the colour order is Shoulder, Optimum, Peak.
    ''' </summary>
    LabourRules_Scheduler_ShoulderHoursColour = 3118
    LabourRules_Scheduler_OptimumHoursColour = 3119
    LabourRules_Scheduler_PeakHoursColour = 3120
    LabourRules_ShowLabourAllowance = 3121

    ''' <summary>
    ''' The 3150-3199 colour keys begin with three header keys. Three sections of five follow,
    ''' with a second data column: ActualManagementHours 3153-3157, DirectLabourHours 3158-3162
    ''' and OptimumPeaks 3163-3167. Then come eight sections of four, from OpeningTime at 3168
    ''' to SwingEndTime ending at 3199. The run ends exactly on 3199. The YellowBoxCompliance
    ''' colours are at 3250-3253, not next to it.
    ''' </summary>
    LabourSchedule_ActaulBW_headerColour = 3150
    LabourSchedule_ActaulBW_headerDataColumn1FontColour = 3151
    LabourSchedule_ActaulBW_headerDataColumn2FontColour = 3152
    LabourSchedule_ActualManagementHours_LabelBackgroundColour = 3153
    LabourSchedule_ActualManagementHours_LabelFontColour = 3154
    LabourSchedule_ActualManagementHours_DataColumn1BackgroundColour = 3155
    LabourSchedule_ActualManagementHours_DataColumn1FontColour = 3156
    LabourSchedule_ActualManagementHours_DataColumn2FontColour = 3157
    LabourSchedule_DirectLabourHours_LabelBackgroundColour = 3158
    LabourSchedule_DirectLabourHours_LabelFontColour = 3159
    LabourSchedule_DirectLabourHours_DataColumn1BackgroundColour = 3160
    LabourSchedule_DirectLabourHours_DataColumn1FontColour = 3161
    LabourSchedule_DirectLabourHours_DataColumn2FontColour = 3162
    LabourSchedule_OptimumPeaks_LabelBackgroundColour = 3163
    LabourSchedule_OptimumPeaks_LabelFontColour = 3164
    LabourSchedule_OptimumPeaks_DataColumn1BackgroundColour = 3165
    LabourSchedule_OptimumPeaks_DataColumn1FontColour = 3166
    LabourSchedule_OptimumPeaks_DataColumn2FontColour = 3167
    ''' <summary>
    ''' In the four-key sections, section j (counting from 0) starts at 3168 + 4j. SwingEndTime is j
    ''' = 7, so it starts at 3196. The five-key sections before it start at 3153 + 5s, so
    ''' OptimumPeaks (s = 2) starts at 3163.
    ''' </summary>
    LabourSchedule_OpeningTime_LabelBackgroundColour = 3168
    LabourSchedule_OpeningTime_LabelFontColour = 3169
    LabourSchedule_OpeningTime_DataColumnBackgroundColour = 3170
    LabourSchedule_OpeningTime_DataColumnFontColour = 3171
    LabourSchedule_ClosingTime_LabelBackgroundColour = 3172
    LabourSchedule_ClosingTime_LabelFontColour = 3173
    LabourSchedule_ClosingTime_DataColumnBackgroundColour = 3174
    LabourSchedule_ClosingTime_DataColumnFontColour = 3175
    LabourSchedule_ArrivalTime_LabelBackgroundColour = 3176
    LabourSchedule_ArrivalTime_LabelFontColour = 3177
    LabourSchedule_ArrivalTime_DataColumnBackgroundColour = 3178
    LabourSchedule_ArrivalTime_DataColumnFontColour = 3179
    LabourSchedule_DepartureTime_LabelBackgroundColour = 3180
    LabourSchedule_DepartureTime_LabelFontColour = 3181
    LabourSchedule_DepartureTime_DataColumnBackgroundColour = 3182
    LabourSchedule_DepartureTime_DataColumnFontColour = 3183
    LabourSchedule_DeliveryTime_LabelBackgroundColour = 3184
    LabourSchedule_DeliveryTime_LabelFontColour = 3185
    LabourSchedule_DeliveryTime_DataColumnBackgroundColour = 3186
    LabourSchedule_DeliveryTime_DataColumnFontColour = 3187
    LabourSchedule_ShiftChangeTime_LabelBackgroundColour = 3188
    LabourSchedule_ShiftChangeTime_LabelFontColour = 3189
    LabourSchedule_ShiftChangeTime_DataColumnBackgroundColour = 3190
    LabourSchedule_ShiftChangeTime_DataColumnFontColour = 3191
    LabourSchedule_SwingStartTime_LabelBackgroundColour = 3192
    LabourSchedule_SwingStartTime_LabelFontColour = 3193
    LabourSchedule_SwingStartTime_DataColumnBackgroundColour = 3194
    LabourSchedule_SwingStartTime_DataColumnFontColour = 3195
    LabourSchedule_SwingEndTime_LabelBackgroundColour = 3196
    LabourSchedule_SwingEndTime_LabelFontColour = 3197
    LabourSchedule_SwingEndTime_DataColumnBackgroundColour = 3198
    LabourSchedule_SwingEndTime_DataColumnFontColour = 3199

    EntityItem_NoOfDaysToAutoUnsetNewFlag = 3200
    EntityItem_ShowInactiveOrderTypeForAutoOrder = 3201
    EntityLocationItem_InsertEntityLocationItemOnItemUpdate = 3202
    ManagePerEntity_UseAutoPostBack = 3203
    ManagePerEntity_ShowOnlyStockCountedItems = 3204
    EntityItem_UpdatePurchaseUnitFromVendorEntityItem = 3205
    EntityItem_UpdateStockTakeInnerFromVendorEntityItem = 3206
    EntityItem_UpdatePerformStockCountFromVendorEntityItem = 3207
    ManagePerEntity_EnableAutoSaveforPaginationAndPrompt = 3208
    ManagePerEntity_UseTriStateCheckBoxes = 3209


    ''' <summary>
    ''' These four keys have the layout of the five-key colour sections at 3153-3167 without
    ''' DataColumn2FontColour. They say DataColumn1, unlike the four-key time sections, which say
    ''' DataColumn.
    ''' </summary>
    LabourSchedule_YellowBoxCompliance_LabelBackgroundColour = 3250
    LabourSchedule_YellowBoxCompliance_LabelFontColour = 3251
    LabourSchedule_YellowBoxCompliance_DataColumn1BackgroundColour = 3252
    LabourSchedule_YellowBoxCompliance_DataColumn1FontColour = 3253

    ''' <summary>
    ''' 3300 has no member, and this run is 3301 to 3304. It is a separate set from the StockCount_
    ''' keys in the first block.
    ''' </summary>
    StockCount_ShowPopupOnDateChange = 3301
    StockCount_ShowPopupForPendingOrders = 3302
    StockCount_ShowBumpButtonOnPendingOrdersPopUp = 3303
    StockCount_ShowNotReceivedYetOnPendingOrdersPopUp = 3304

    CashUp_ShowPOSIDForCashierClose = 3400
    CashUp_LargeVarianceThreshold = 3401
    CashUp_DeletionThreshold = 3402
    CashUp_ShowAlternateKPI = 3403
    ''' <summary>
    ''' Same five-colour order as FloatCount 2904-2908. The CashUp large variance threshold is
    ''' 3401, not the number just before 3404.
    ''' </summary>
    CashUp_VarianceShortWithinThresholdColor = 3404
    CashUp_VarianceShortOutsideThresholdColor = 3405
    CashUp_VarianceOverWithinThresholdColor = 3406
    CashUp_VarianceOverOutsideThresholdColor = 3407
    CashUp_VarianceEqualColor = 3408
    CashUp_DisallowAuthoriseCashierSettlementWhenDailyBankingRecordAuthorised = 3409


    SessionManagement_ShowTimeoutInHeader = 3500
    SessionManagement_MinutesRemainingBeforeTimeoutWarning = 3501
    SessionManagement_ShowAlertOpenerInHeader = 3502

    CashManagement_ShowActualVariance = 3600
    CashManagement_SettlementDataProcessMethod = 3601
    CashManagement_ShowItemsPerPageDropdown = 3602

    Banking_DisallowDepositWhenDailyBankingRecordAuthorised = 3700

    Transfer_DisplayItemCodeThenDescription = 4000
    Transfer_GenerateRSTransferReport = 4001
    Transfer_UnitsToDisplay = 4002

    General_ShowIPAddress = 5000

    ''' <summary>
    ''' Loyalty_ keys fall in three clusters: 6000-6005, 6500-6505 and 6600-6614. The
    ''' Customers_Loyalty_ keys start at 70010, so a lookup by prefix must choose the right family.
    ''' </summary>
    Loyalty_FreeCouponOffer = 6000
    Loyalty_WebService_XSLTCustomerListTaskName = 6001
    Loyalty_UsingPreIssuedCards = 6002
    Loyalty_ShowVoucherManager = 6003
    Loyalty_NotificationSenderEmailAddress = 6004
    Loyalty_NotificationCCEmailAddress = 6005

    Loyalty_CalculatePointsIncludingGST = 6500
    ''' <summary>
    ''' Payment-type keys appear as a name list (6501), an excluded id list (6502) and an included
    ''' id list (6505). Related Customers_Loyalty_ keys sit at 70024, 70026 and 70036.
    ''' </summary>
    Loyalty_ExcludedPaymentTypes = 6501
    Loyalty_ExcludedPaymentTypeIds = 6502

    Loyalty_OnlyReturnTransactionAmountEligibleForEarningPointWhenGetTransactionsForCustomer = 6503
    Loyalty_IncludeTaxForGetSoldItemsForTransaction = 6504

    Loyalty_IncludedPaymentTypeIds = 6505

    ''' <summary>
    ''' The tab keys 6601 to 6605 are consecutive, but the profile tab key is 6607.
    ''' ManageOnlyLoyaltySchemeCustomers at 6606 sits between them. ShowChildrenTab is at 70010
    ''' under another prefix.
    ''' </summary>
    Loyalty_ManageOnlyEntityCustomers = 6600
    Loyalty_ShowHistoryTab = 6601
    Loyalty_ShowRewardsTab = 6602
    Loyalty_ShowAccountTab = 6603
    Loyalty_ShowExportTab = 6604
    Loyalty_ShowManageTab = 6605
    Loyalty_ManageOnlyLoyaltySchemeCustomers = 6606
    Loyalty_ShowProfileTab = 6607
    Loyalty_ShowContactOptOut = 6608
    Loyalty_ShowFileAs = 6609
    Loyalty_ShowLoyaltyID = 6610
    Loyalty_ShowDeleteButton = 6611
    Loyalty_ShowStatusFlag = 6612
    Loyalty_CampaignCustomizationMultiPurchaseCharacteristicGroup = 6613
    Loyalty_CampaignCustomizationMultiPurchaseSalesItemTypes = 6614

    SystemSetup_ShowStartDateinStoreFiscalSelector = 7000
    SystemSetup_ShowEndDateinStoreFiscalSelector = 7001
    SystemSetup_BrandEnabled = 7002
    SystemSetup_ProductLifeCycleStatusEnabled = 7003
    SystemSetup_SeasonEnabled = 7004

    ''' <summary>
    ''' Validation count and maximum days alternate: shift at 7500 and 7501, day at 7502 and 7503.
    ''' The Core_ServerManager_ keys at 90000-90007 are a separate family.
    ''' </summary>
    ServerManager_ShiftValidationNumberOfValidations = 7500
    ServerManager_ShiftValidationMaxDays = 7501
    ServerManager_DayValidationNumberOfValidations = 7502
    ServerManager_DayValidationMaxDays = 7503

    Exports_K2_NumberOfDaysToExport = 8000

    InventoryItem_ShowSupplierInternalCode = 9001
    InventoryItem_UnitToDisplay = 9002
    InventoryItem_SubGroupOptional = 9003

    Characteristics_AllowPOSKeyEdit = 10001
    Characteristics_MinimumPOSKeyLevel = 10002

    ''' <summary>
    ''' These Administration_ keys sit at 11001-11006, and 11000 has no member. Other
    ''' Administration_ keys start at 100000, so a prefix does not give a range.
    ''' </summary>
    Administration_ItemCountToSalesItemManagementScreen = 11001
    Administration_ItemCountToItemManagementScreen = 11002
    Administration_RestrictNoOfOptionalInventoryCountItems = 11003
    Administration_NoOfOptionalInventoryCountItemsAllowed = 11004
    Administration_InventoryItems_ManagerPerEntitySmallerItemGridPageSize = 11005
    Administration_InventoryItems_ShowEntityItemFields = 11006

    ''' <summary>
    ''' 20000 has no member. The Labor_ keys here spell the word differently from the
    ''' LabourSchedule_, LabourRules_ and LabourLeaveControl_ keys, so a name search for one
    ''' spelling misses the others.
    ''' </summary>
    Labor_Scheduler_HolidayShiftColour = 20001
    Labor_Scheduler_ShowHolidayShifts = 20002
    Labor_Scheduler_ShowRosterWeekInfoGrid = 20003 ' GridWeek
    Labor_Scheduler_ShowGridHeading = 20004
    Labor_Scheduler_FormatGridHeading = 20005
    ''' <summary>
    ''' Fifteen KPI rows, each with four keys in the order Heading, DisplayAndOrder,
    ''' BWNegativeBackgroundColor, BWPosistiveBackgroundColor. Counting rows from 0, row k has
    ''' its heading at 20006 plus 4k: Sales is row 0 at 20006, and DTPLH is row 14 at 20006 + 56
    ''' = 20062. Inserting a key inside this run shifts that arithmetic for every later row.
    ''' </summary>
    Labor_Scheduler_SalesHeading = 20006
    ''' <summary>
    ''' Within a KPI row, DisplayAndOrder is the heading plus 1, the negative colour is the heading
    ''' plus 2 and the positive colour is the heading plus 3. MgtLabourCost is row 3, with its
    ''' heading at 20018 and its other keys at 20019, 20020 and 20021.
    ''' </summary>
    Labor_Scheduler_SalesDisplayAndOrder = 20007
    Labor_Scheduler_SalesBWNegativeBackgroundColor = 20008
    Labor_Scheduler_SalesBWPosistiveBackgroundColor = 20009
    Labor_Scheduler_TransactionsHeading = 20010
    Labor_Scheduler_TransactionsDisplayAndOrder = 20011
    Labor_Scheduler_TransactionsBWNegativeBackgroundColor = 20012
    Labor_Scheduler_TransactionsBWPosistiveBackgroundColor = 20013
    Labor_Scheduler_TicketAverageHeading = 20014
    Labor_Scheduler_TicketAverageDisplayAndOrder = 20015
    Labor_Scheduler_TicketAverageBWNegativeBackgroundColor = 20016
    Labor_Scheduler_TicketAverageBWPosistiveBackgroundColor = 20017
    Labor_Scheduler_MgtLabourCostHeading = 20018
    Labor_Scheduler_MgtLabourCostDisplayAndOrder = 20019
    Labor_Scheduler_MgtLabourCostBWNegativeBackgroundColor = 20020
    Labor_Scheduler_MgtLabourCostBWPosistiveBackgroundColor = 20021
    Labor_Scheduler_MgtHoursHeading = 20022
    Labor_Scheduler_MgtHoursDisplayAndOrder = 20023
    Labor_Scheduler_MgtHoursBWNegativeBackgroundColor = 20024
    Labor_Scheduler_MgtHoursBWPosistiveBackgroundColor = 20025
    Labor_Scheduler_MgtHolidayHoursHeading = 20026
    Labor_Scheduler_MgtHolidayHoursDisplayAndOrder = 20027
    Labor_Scheduler_MgtHolidayHoursBWNegativeBackgroundColor = 20028
    Labor_Scheduler_MgtHolidayHoursBWPosistiveBackgroundColor = 20029
    Labor_Scheduler_MgtDOEHoursHeading = 20030
    Labor_Scheduler_MgtDOEHoursDisplayAndOrder = 20031
    Labor_Scheduler_MgtDOEHoursBWNegativeBackgroundColor = 20032
    Labor_Scheduler_MgtDOEHoursBWPosistiveBackgroundColor = 20033
    Labor_Scheduler_SRLabourCostHeading = 20034
    Labor_Scheduler_SRLabourCostDisplayAndOrder = 20035
    Labor_Scheduler_SRLabourCostBWNegativeBackgroundColor = 20036
    Labor_Scheduler_SRLabourCostBWPosistiveBackgroundColor = 20037
    Labor_Scheduler_SRHoursHeading = 20038
    Labor_Scheduler_SRHoursDisplayAndOrder = 20039
    Labor_Scheduler_SRHoursBWNegativeBackgroundColor = 20040
    Labor_Scheduler_SRHoursBWPosistiveBackgroundColor = 20041
    Labor_Scheduler_TeamLabourPercentHeading = 20042
    Labor_Scheduler_TeamLabourPercentDisplayAndOrder = 20043
    Labor_Scheduler_TeamLabourPercentBWNegativeBackgroundColor = 20044
    Labor_Scheduler_TeamLabourPercentBWPosistiveBackgroundColor = 20045
    Labor_Scheduler_TeamDOEHeading = 20046
    Labor_Scheduler_TeamDOEDisplayAndOrder = 20047
    Labor_Scheduler_TeamDOEBWNegativeBackgroundColor = 20048
    Labor_Scheduler_TeamDOEBWPosistiveBackgroundColor = 20049
    Labor_Scheduler_DirectHoursHeading = 20050
    Labor_Scheduler_DirectHoursDisplayAndOrder = 20051
    Labor_Scheduler_DirectHoursBWNegativeBackgroundColor = 20052
    Labor_Scheduler_DirectHoursBWPosistiveBackgroundColor = 20053
    Labor_Scheduler_PerfectPeaksHeading = 20054
    Labor_Scheduler_PerfectPeaksDisplayAndOrder = 20055
    Labor_Scheduler_PerfectPeaksBWNegativeBackgroundColor = 20056
    Labor_Scheduler_PerfectPeaksBWPosistiveBackgroundColor = 20057
    Labor_Scheduler_PeakStationsHeading = 20058
    Labor_Scheduler_PeakStationsDisplayAndOrder = 20059
    Labor_Scheduler_PeakStationsBWNegativeBackgroundColor = 20060
    Labor_Scheduler_PeakStationsBWPosistiveBackgroundColor = 20061
    Labor_Scheduler_DTPLHHeading = 20062
    Labor_Scheduler_DTPLHDisplayAndOrder = 20063
    Labor_Scheduler_DTPLHBWNegativeBackgroundColor = 20064
    Labor_Scheduler_DTPLHBWPosistiveBackgroundColor = 20065
    ''' <summary>
    ''' 20066 = 20006 + 4 × 15 is where a sixteenth KPI row would begin. That number belongs to this
    ''' unrelated key, so no row can be appended without renumbering.
    ''' </summary>
    Labor_Scheduler_ApplySecurityPermissionRulesOnUnconfirmScheduler = 20066
    Labor_Scheduler_TreatUnassignedShiftsAsErrors = 20067
    Labor_Scheduler_SendNotificationForConfirmedStoresInZone = 20068
    Labor_Scheduler_ShowAutoGenOption = 20069
    Labor_Scheduler_GridPastHeadingColor = 20070
    Labor_Scheduler_GridFutureHeadingColor = 20071
    Labor_Scheduler_EmployeeShiftAvailability = 20072
    Labor_Scheduler_RoundForecastSalesKpiValues = 20073
    Labor_Scheduler_GridHeadingTextColor = 20074
    ''' <summary>
    ''' Variance KPI colours are 20075 for text, 20076 for positive and 20077 for negative. The
    ''' tolerance colour is apart at 20082, next to the high and low tolerance values at 20083 and
    ''' 20084.
    ''' </summary>
    Labor_Scheduler_VarianceKpiTextColor = 20075
    Labor_Scheduler_VarianceKpiPositiveValueColor = 20076
    Labor_Scheduler_VarianceKpiNegativeValueColor = 20077
    Labor_Scheduler_ShowChartInWeekView = 20078
    Labor_Scheduler_FormatKpiGridDayHeading = 20079
    Labor_Scheduler_FixedShiftBackgroundColor = 20080
    Labor_Scheduler_ShowFixedShiftOptions = 20081
    Labor_Scheduler_VarianceKpiToleranceValueColor = 20082
    Labor_Scheduler_VarianceHighTolerance = 20083
    Labor_Scheduler_VarianceLowTolerance = 20084
    Labor_Scheduler_ShowShiftInformationPopup = 20085
    Labor_Scheduler_ShowShiftTimePopup = 20086
    Labor_Scheduler_ShowShiftValidationResultsPopup = 20087
    Labor_Scheduler_ShowShiftBreaksPopup = 20088
    Labor_Scheduler_ShowGeneralTimeInfoPopup = 20089
    Labor_Scheduler_ShowPrintScheduleMenuItem = 20090
    Labor_Scheduler_ShowPrintIconItem = 20091
    Labor_Scheduler_ShowCopyScheduleByRoleMenuItem = 20092
    Labor_Scheduler_ShowCopyScheduleByEmployeeMenuItem = 20093
    Labor_Scheduler_ShowCopyScheduleByAssignmentMenuItem = 20094
    ''' <summary>
    ''' The LabourLeaveControl keys take numbers inside the Labor_Scheduler numbering: 20095
    ''' here, then 20104-20106, and Labor_LabourLeaveControl_AutoApproveDoe at 20123. The prefix
    ''' does not mark a number range.
    ''' </summary>
    LabourLeaveControl_ShowTimePicker = 20095
    ''' <summary>
    ''' Time, employee name and date format keys are 20096 to 20098. Time formats also have separate
    ''' keys at 1403, 2703 and 60029, and Labor_Scheduler_EmployeeNameFormat is separate from
    ''' EmployeeNameFormat at 100.
    ''' </summary>
    Labor_Scheduler_TimeFormat = 20096
    Labor_Scheduler_EmployeeNameFormat = 20097
    Labor_Scheduler_DateFormat = 20098
    Labor_Scheduler_ShowBenchmarkKpiGrid = 20099
    Labor_Scheduler_WarningViolationColor = 20100
    Labor_Scheduler_ErrorViolationColor = 20101
    Labor_Scheduler_ShowManualBreaksEditor = 20102
    Labor_Scheduler_ShowBreakPolicyBreaksInShiftDetailsTooltip = 20103
    LabourLeaveControl_ShowAdditionalDetailsColumn = 20104
    LabourLeaveControl_ShowSubmittedDateColumn = 20105
    LabourLeaveControl_ShowStatusColumn = 20106
    Labor_Scheduler_EnableDynamicRwiTargets = 20107
    Labor_Scheduler_ShowPayBreakCheckboxInShiftDetailsTooltip = 20108
    Labor_Scheduler_MealBreakDefaultNumberOfIntervals = 20109
    Labor_Scheduler_KpiChartYaxisTitle = 20110
    ''' <summary>
    ''' 20111 has no member.
    ''' </summary>
    Labor_Scheduler_TransactionHurdlesRoundUp = 20112
    Labor_Scheduler_ShowLaborOpportunityRow = 20113
    Labor_Scheduler_RowHeadingToShowOrHide = 20114
    Labor_Scheduler_IncreaseSessionTimeout = 20115
    Labor_Scheduler_IgnoreShiftCheckInDeadZone = 20116
    ''' <summary>
    ''' Same four-key order as the KPI rows at 20006-20065, but at 20117-20120, so the 20006
    ''' plus 4k arithmetic does not reach it.
    ''' </summary>
    Labor_Scheduler_WACLHeading = 20117
    Labor_Scheduler_WACLDisplayAndOrder = 20118
    Labor_Scheduler_WACLBWNegativeBackgroundColor = 20119
    Labor_Scheduler_WACLBWPosistiveBackgroundColor = 20120
    Labor_Scheduler_ShowKpiDetails = 20121
    Labor_Scheduler_ShowCopyMultiResourceShifts = 20122
    Labor_LabourLeaveControl_AutoApproveDoe = 20123
    Labor_Scheduler_ShowDayView = 20124
    Labor_Scheduler_DefaultLeaveHours = 20125

    Labor_Scheduler_AutogenRuleProcessingAttemps = 20126
    Labor_Scheduler_AutogenDriverInterval = 20127
    Labor_Scheduler_AutogenValidationIgnoreWarnings = 20128
    Labor_Scheduler_ShowMenuReportScheduleForDay = 20129
    Labor_Scheduler_ShowAutoCalcKPIOption = 20130
    Labor_Scheduler_DefaultAutoCalcKPIValue = 20131
    Labor_Scheduler_AutoCalKPIRefreshPeriod = 20132
    Labor_Scheduler_ShowChartInScheduleForDayReport = 20133
    ''' <summary>
    ''' The autogen thresholds at 20134 and 20135 are set apart from the other Autogen keys above,
    ''' with ShowMenuReport and AutoCalcKPI keys between them.
    ''' </summary>
    Labor_Scheduler_AutogenShiftManipulationThreshold = 20134
    Labor_Scheduler_AutogenShiftRemovalThreshold = 20135
    Labor_Scheduler_UnassignedShiftCostingModel = 20136
    Labor_Scheduler_ShiftShadingModel = 20137
    Labor_Scheduler_ShiftInfoTooltipType = 20138

    ''' <summary>
    ''' Labor_TimeAndAttendance_ holds every value from 20500 to 20514, fifteen consecutive keys,
    ''' despite the blank line after 20509.
    ''' </summary>
    Labor_TimeAndAttendance_ShowCustomShiftAttributes = 20500
    Labor_TimeAndAttendance_ShowPenaltyRateColumn = 20501
    Labor_TimeAndAttendance_RoleVisibility = 20502
    Labor_TimeAndAttendance_ShowShiftsAtOtherStoresForEmployees = 20503
    Labor_TimeAndAttendance_PayCycleRangeIsTradingDateRange = 20504
    Labor_TimeAndAttendance_ShowBreaksListColumn = 20505
    Labor_TimeAndAttendance_ShowTipsColumn = 20506
    Labor_TimeAndAttendance_RunLabourProcessForEODClosedStoreOnly = 20507
    Labor_TimeAndAttendance_EnableLabourMessageQueueProcessing = 20508 ' added here for visibility 
    Labor_TimeAndAttendance_MinIndirectMinutes = 20509

    Labor_TimeAndAttendance_ShowKpiTable = 20510
    Labor_TimeAndAttendance_ShowAuthoriseTickIcon = 20511
    Labor_TimeAndAttendance_UseLabourDayClockStartTime = 20512
    Labor_TimeAndAttendance_AutoAuthorization = 20513
    Labor_TimeAndAttendance_DOENumberOfEditablePastWeeks = 20514

    Labor_EmployeeManagement_ShowEmployeeRecords = 21000
    Labor_EmployeeManagement_CanAccessPromotions = 21001
    Labor_EmployeeManagement_CanAccessCommunications = 21002
    Labor_EmployeeManagement_ShowPOSNickname = 21003
    Labor_EmployeeManagement_ShowMealWaivered = 21004
    Labor_EmployeeManagement_SameLevelSecurity = 21005
    Labor_EmployeeManagement_EasyClock_UsePOSClockID = 21006
    Labor_EmployeeManagement_ShowBaseHours = 21007
    Labor_EmployeeManagement_ShowSendToPOSConfirmation = 21008
    ''' <summary>
    ''' 21009 has no member, and numbering jumps from 21013 to 21018. 21014 to 21017 have no
    ''' member.
    ''' </summary>
    Labor_EmployeeManagement_MinimumPasswordLength = 21010
    Labor_EmployeeManagement_MaximumPasswordLength = 21011
    Labor_EmployeeManagement_MinimumUsernameLength = 21012
    Labor_EmployeeManagement_MaximumUsernameLength = 21013
    Labor_EmployeeManagement_AutoAssignEmployeeToJob = 21018
    Labor_EmployeeManagement_EnforceUniqueEmployeeNumber = 21019
    ''' <summary>
    ''' The start of the excluded employee number range (21020) is one below its end (21021).
    ''' </summary>
    Labor_EmployeeManagement_ExcludeEmployeeNumberRangeStart = 21020
    Labor_EmployeeManagement_ExcludeEmployeeNumberRangeEnd = 21021

    Labor_EmployeeManagement_LockdownEmployeeManagement = 21022
    Labor_EmployeeManagement_DisplayPreferredSelection = 21023
    Labor_EmployeeManagement_DisplayHourlySame = 21024
    Labor_EmployeeManagement_UseNewEmployeeAvailability = 20125
    Labor_EmployeeManagement_DefaultEmployeeAge = 20126

    ''' <summary>
    ''' This key is separate from EnforceUniqueEmployeeNumber (21019),
    ''' EmployeeManagement_PosIDUnique (176) and EmployeeManagement_BadgeNoMustBeUnique (254).
    ''' </summary>
    Labor_EmployeeManagement_UniqueEmployeeNumberCheckType = 21027
    Labor_EmployeeManagement_ShowHolidayOptionsInDayPicker = 21028

    Labor_RulesSetup_Version = 22000
    Labor_RulesSetup_UseNewRulesArchitecture = 22001 'THIS SHOULD TURN ON THE NEW DURATION BASED VERSION 
    Labor_RulesSetup_NoBreaksZoneFromStartOfShift = 22002 ' GO TO EMPLOYEE WORKING HOURS
    Labor_RulesSetup_NoBreaksZoneFromEndOfShift = 22003 ' GO TO EMPLOYEE WORKING HOURS
    Labor_RulesSetup_ShowLabourJobClass = 22004
    Labor_RulesSetup_UseAllVersions = 22005 ' progress toward the SPECIAL UPGRADE / purge

    ' PERIOD LOCK
    Labor_PeriodLock_UsePayCycle = 22501
    ''' <summary>
    ''' 22500 has no member. LabourRules_PeriodLock_PeriodType at 22505 uses the LabourRules
    ''' prefix while sitting in this run.
    ''' </summary>
    Labor_PeriodLock_DefaultToAllStores = 22502
    Labor_PeriodLock_ShowPreviousPeriodClose = 22503
    Labor_PeriodLock_CappedToPreviousNoOfPeriods = 22504
    LabourRules_PeriodLock_PeriodType = 22505

    ''' <summary>
    ''' 22600 has no member. The add and delete button keys follow no offset. StoreWorkArea uses
    ''' 22601 and 22604, and StoreWorkAreaRole uses 22602 and 22603.
    ''' </summary>
    Labor_Setup_StoreWorkArea_ShowAddNewRecordButton = 22601
    Labor_Setup_StoreWorkAreaRole_ShowAddNewRecordButton = 22602
    Labor_Setup_StoreWorkAreaRole_ShowDeleteButton = 22603
    Labor_Setup_StoreWorkArea_ShowDeleteButton = 22604
    Labor_Setup_StoreWorkArea_ShowExcludeFromSplit = 22605
    Labor_Setup_StoreWorkArea_ShowMandatoryOptimumHours = 22606
    Labor_Setup_StoreWorkArea_ShowMoveUpDownButtons = 22607
    Labor_Setup_ForceDecimalFormatForHours = 22608

    ' INVENTORY / RECEIVE / ON-LINE ORDER / CLASSIC 30,000 - 39,999
    Inventory_Purchasing_OrderMaxDays = 30000
    Inventory_Purchasing_OrderExtraDays = 30001
    Inventory_Purchasing_OrderDeliveryMode = 30002
    ''' <summary>
    ''' 30003 has no member.
    ''' </summary>
    Inventory_Purchasing_ScheduledOrderNotificationMinutes = 30004  ' SERVER TASK DEPENDENCY 
    Inventory_Purchasing_AutoGenerateInvoiceNumberForVendor = 30005 ' VENDOR MANAGEMENT 
    Inventory_Purchasing_AutoGenerateInvoiceNumberVendorID = 30006 ' VENDOR MANAGEMENT
    Inventory_Purchasing_ShowVendorIdField = 30007  ' VENDOR MANAGEMENT ORDER RETURN CREDIT NOTE 
    Inventory_Purchasing_ShowUnprocessedOrderFindItemsButton = 30008 ' MAINTAIN INVENTORY ITEMS
    Inventory_Purchasing_ShowConcatNoOnHeaderTab = 30009  ' ONLINE ORDER HEADER
    Inventory_Purchasing_ShowCreatedFromNumberOnHeaderTab = 30010  ' ONLINE ORDER HEADER
    Inventory_Purchasing_OrderDetailDateFormat = 30011     ' ONLINE ORDER DETAIL CS / MO / WE
    Inventory_Purchasing_ShowAppearOnOrderInNotesSection = 30012   ' ONLINE ORDER HEADER
    Inventory_Purchasing_ShowCoverUntilDate = 30013 ' ONLINES ORDER DETAIL MONTHLY 
    Inventory_Purchasing_ShowAddItemsLabelAndDialog = 30014
    Inventory_Purchasing_ShowReference = 30015
    Inventory_Purchasing_ReferenceRequired = 30016
    Inventory_Purchasing_StandardOrderItemLevel = 30017

    ''' <summary>
    ''' Add, edit and delete for the credit note dialog are three consecutive keys, 30018 to 30020.
    ''' The trailing text on each line is a comment and does not change the value.
    ''' </summary>
    Inventory_Purchasing_CreditNoteDialogAdd = 30018                '4651 - V4 UPGRADE - PURCHASING CREDIT NOTE
    Inventory_Purchasing_CreditNoteDialogEdit = 30019                '4651 - V4 UPGRADE - PURCHASING CREDIT NOTE
    Inventory_Purchasing_CreditNoteDialogDelete = 30020              '4651 - V4 UPGRADE - PURCHASING CREDIT NOTE

    Inventory_Purchasing_NewOrderTotalValidation = 30021             '4695
    Inventory_Purchasing_VendorEntityItemDisplayType = 30022
    Inventory_Purchasing_UnprocessedOrderDayAgeLimitForDelete = 30023
    Inventory_Purchasing_ShowPopUpOnReturnEntireOrder = 30024
    Inventory_Purchasing_NoOfDaysForPastCutOffOrders = 30025
    Inventory_Purchasing_ReconciliationTotalVariance = 30026
    Inventory_Purchasing_ReconciliationAuthorizeDuringMatch = 30027
    Inventory_Purchasing_ReconciliationInvoiceDateMatch = 30028
    Inventory_Purchasing_ReverseCreditNoteOnDelete = 30029

    Inventory_Purchasing_DisablePurchaseOrderButtonForCancelledOrder = 30030
    ''' <summary>
    ''' 30031 has no member.
    ''' </summary>
    Inventory_Purchasing_WarnWhenAutoReceiveIsChecked = 30032
    Inventory_Purchasing_ScheduleOrderVendorNotificationExcludeTransactionOrderStatus = 30033 ' DAILY BALANCE PROCESSING
    Inventory_Purchasing_InvoiceReconciliation_ShowZoneFilter = 30034
    Inventory_Purchasing_ForceOnHandCountToZero = 30035
    Inventory_Purchasing_AutoMatchOnInvoiceReconImport = 30036

    Inventory_Purchasing_VisibleColumnsOnOrderGuide = 30037

    ' INVENTORY RECEIVING 30,500 - 30,999
    Inventory_Receiving_NumDaysCanCorrectReceiveQty = 30500
    Inventory_Receiving_CanCorrectReceiveQtyWhenReceivedTotalQtyIsZero = 30501
    Inventory_Receiving_ShowOntimeNotOntimeButtons = 30502
    Inventory_Receiving_HourToEmailUnreceivedScheduledOrderReminder = 30503
    Inventory_Receiving_NumberOfVendorsPerScheduledOrderReminderEmail = 30504
    Inventory_Receiving_PreventNegativeValueOnCreateReceiveOrder = 30505

    'INVENTORY COUNT 31000-31998
    Inventory_InventoryCount_UnitsToDisplayOnInventoryExtensionReport = 31000
    Inventory_InventoryCount_DisableCountFieldsWhenPeriodClosed = 31001
    ''' <summary>
    ''' Carries the Reporting_ prefix but sits in the 31000-31048 inventory count numbering.
    ''' </summary>
    Reporting_CountReportByApplyDate_UnitsToDisplay = 31002
    Inventory_InventoryCount_UnitsToDisplayInventoryOnHandReport = 31003
    Inventory_InventoryCount_UnitsToDisplayStockTakeInventoryMovementReport = 31004
    Inventory_InventoryCount_CheckForZeroCostItems = 31005
    Inventory_InventoryCount_ShowIconOnDefaultTravelPathLocation = 31006
    Inventory_InventoryCount_ReverseSignsOfConfirmVarianceValues = 31007 ' in v4 logic
    Inventory_InventoryCount_AllowableWeeklyStockCounts = 31008
    Inventory_InventoryCount_DisplayVendorNumber = 31009
    Inventory_InventoryCount_ShowAutoGeneratedStockTakeOption = 31010

    'TRADING/DAILY COUNT and PULL
    Inventory_InventoryActivityReport_UnitsToDisplay = 31011
    Inventory_InventoryCount_MonthlyCountDaysIntoMonthToUsePreviousMonth = 31012
    Inventory_InventoryCount_PopUpSaveConfirmationOnTabChange = 31013
    Inventory_InventoryCount_GenerateReportOnCountContinue = 31014
    Inventory_InventoryCount_AllowGroupByItemGroupOnCountWorkSheet = 31015
    Inventory_InventoryCount_MinutesAfterMidnightToApplyToPrevBusinessDay = 31016
    Inventory_InventoryCount_CheckZeroCostItemsForMonthlyCount = 31017
    Inventory_InventoryCount_UseLocalEntityDateTime = 31018

    ' TRADING DAILY / OPTIONAL PULL TAB
    Inventory_InventoryCount_DailyPullSortOrder = 31019
    Inventory_InventoryCount_ShowUseByDateColumnOnCountWorkSheet = 31020

    ' SORT ORDER COMBINATIONS 4982F0 AS @ VERSION 4.9.9.8 (V4.4782) NOV 2023 
    Inventory_InventoryCount_StockCountSortOrder_CountInProgress = 31021
    Inventory_InventoryCount_StockCountSortOrder_ConfirmCount = 31022
    Inventory_InventoryCount_ShowEnableCountStockTakeUnitOptions = 31023
    Inventory_InventoryCount_SortOrderDefault_CountInProgress = 31024
    Inventory_InventoryCount_SortOrderDefault_ConfirmCount = 31025
    Inventory_InventoryCount_EnableSortOrderControl_ConfirmCount = 31026
    Inventory_InventoryCount_InventoryItemVarianceByPeriodReport_UnitToDisplay = 31027
    Inventory_InventoryCount_ConfirmCount_UnitToDisplay = 31028
    Inventory_InventoryCount_UseDynamicItems = 31029
    ''' <summary>
    ''' 30 is skipped: 31030 has no member.
    ''' </summary>
    Inventory_InventoryCount_AutoApplyCountToZeroIfNotCheckApply = 31031
    Inventory_InventoryCount_ShowStockCount4 = 31032
    Inventory_InventoryCount_AllowAddItemToInventoryCountAndTravelPath = 31033
    ''' <summary>
    ''' The daily minutes-after-midnight key is 31016, and the weekly and monthly ones are 31034 and
    ''' 31035. The three are not one run.
    ''' </summary>
    Inventory_InventoryCountWeekly_MinutesAfterWeekStartMidnightToApplyToPrevWeekBusinessDay = 31034
    Inventory_InventoryCountMonthly_MinutesAfterMonthStartMidnightToApplyToPrevMonthBusinessDay = 31035
    Inventory_InventoryCount_RequireNewItemsTravelPathLocation = 31036
    Inventory_InventoryCount_ShowItemCodeOnMaintainTravelPath = 31037 ' TRAVEL PATH ADD/EDIT
    Inventory_InventoryCount_ShowItemCodeOnMaintainInventoryItems = 31038 'ADD TO A VENDOR DIALOG UOM DESCRIPT
    Inventory_InventoryCount_ShowItemCodeOnInputInventoryCounts = 31039
    Inventory_InventoryCount_ShowItemCodeOnInventoryCountWorksheet = 31040 ' REROUTED AWAY FROM STSP
    Inventory_InventoryCount_LockDateComponentOfApplyDateOnNewCountTab = 31041
    Inventory_InventoryCount_GoToUnassignedTabWhenItemIsNotAssigned = 31042 ' NEW COUNT
    Inventory_InventoryCount_VarianceThreshold = 31043
    ''' <summary>
    ''' Prevent-negative-value keys are 30505, 31044 and 31045. Each screen has its own key.
    ''' </summary>
    Inventory_InventoryCount_PreventNegativeValueOnMaintainInventoryItems = 31044
    Inventory_InventoryCount_PreventNegativeValueOnZeroCostAlert = 31045
    Inventory_InventoryCount_AutoInsertNewItemsIntoOpenCounts = 31046
    Inventory_InventoryCount_UPTQtyDecimalPrecision = 31047
    Inventory_InventoryCount_TriggerUPTFactorCalculationOnCountType = 31048

    ''' <summary>
    ''' 31502 and 31504 have no member. Both Transfer_ and Transfers_ prefixes are used in this
    ''' run. Other transfer keys sit at 77, 154, 155, 160, 314-316, 348, 362, 4000-4002 and
    ''' 84000-84001.
    ''' </summary>
    Transfer_AutoCutoff = 31500
    ''' <summary>
    ''' Transfer_AutoCutoff is 31500 and Transfer_AutoCutoff_DeleteOpenTransfers is 31512. The
    ''' longer name is twelve values away, not adjacent.
    ''' </summary>
    Transfer_AutoStatus = 31501
    Transfers_TransferStoreProximityLimit = 31503
    Transfers_UseRequestApprovalTransferProcess = 31505
    Transfers_UnitsToDisplayOnTransferDocketReport = 31506
    Transfers_DisplayItemTransferControl = 31507
    Transfer_DefaultSelectedItemTransferControl = 31508
    Transfer_DisplayOnlyCountableVendorEntityItems = 31509
    Transfer_DisplayOnHandQty = 31510
    Transfer_CalculateBOMInventoryItemCosts = 31511
    Transfer_AutoCutoff_DeleteOpenTransfers = 31512
    Transfer_ShowDetailTabTransferAtDatePicker = 31513
    Transfer_ShowClosingUnit = 31514

    Transfer_ShowAllItemGroup = 31515
    Transfer_ShowItemCodeOnInputTransferPage = 31516
    Transfer_ShowItemCodeOnTransferDocketReport = 31517
    Transfer_ShowItemCodeOnTransferSummaryReport = 31518

    ''' <summary>
    ''' Metric-unit keys sit at 31519, 80016, 80017 and 80507. ShowMetricUnits and
    ''' DisplayMetricUnits are different wordings, and there is one key per area.
    ''' </summary>
    Transfers_ShowMetricUnits = 31519

    'Stock Adjustment 32000-32999
    Inventory_StockAdjustment_ShowAllSalesItemGroups = 32000
    Inventory_StockAdjustment_ShowAllItemGroups = 32001
    Inventory_StockAdjustment_CommissaryItemBufferPercent = 32002
    Inventory_StockAdjustment_SetNumberOfItemsDisplayedPerGridPage = 32003
    Inventory_StockAdjustment_AddAllFilterOption = 32004
    ''' <summary>
    ''' Carries the Inventory_InventoryCount_ prefix but sits in the Stock Adjustment numbering.
    ''' The ShowItemCodeOn keys are spread over 31037-31040, 31516-31518 and 32005-32007.
    ''' </summary>
    Inventory_InventoryCount_ShowItemCodeOnAdjustInventoryWaste = 32005
    Inventory_StockAdjustment_ShowItemCodeOnWasteReport = 32006
    Inventory_StockAdjustment_ShowItemCodeOnInventoryAdjustmentReport = 32007
    ' PRODUCTION 33,000 - 33,999 
    Inventory_Production_ShowLastTransactionDate = 33500
    ''' <summary>
    ''' From 33500 on, values exceed Short.MaxValue (32767). CShort on any of these members
    ''' throws OverflowException under Visual Basic's default integer overflow checking. Integer
    ''' holds them all.
    ''' </summary>
    Inventory_Production_UpdateBOMCost = 33501
    Inventory_Production_MPCShowPMAdjustmentTab = 33502
    Inventory_Production_MPCDefaultToPMAdjustmentView = 33503
    Inventory_Production_ShowSalesSummaryInBlackAndWhite = 33504

    Inventory_Production_ShowRebankColumn = 33505
    Inventory_Production_ShowSpecialDepositsColumn = 33506
    Inventory_Production_ShowVouchersColumn = 33507

    'COMMISSARY 34,000 - 34,999
    Inventory_Commissary_UnitOfMeasure = 34500

    ' Financial CashUp 40000-42999 V4 UPGRADE 4336
    Financial_CashUp_AllowDepositListRefresh = 40000
    ''' <summary>
    ''' Financial_CashUp keys 40000 to 40087 are numbered in alphabetical order of name. A key
    ''' placed by name inside this run would need a number already held by its neighbour.
    ''' </summary>
    Financial_CashUp_AllowFloatTopUp = 40001
    Financial_CashUp_AllowManagerOverride = 40002
    Financial_CashUp_AllowManualTeamMember = 40003
    Financial_CashUp_AllowPosIDAsRegisterNumber = 40004
    Financial_CashUp_AllowRelease = 40005
    Financial_CashUp_AllowSalesRefresh = 40006
    Financial_CashUp_AllowSameWitness = 40007
    Financial_CashUp_AllowSave = 40008
    Financial_CashUp_AllowStartingFloatSelection = 40009
    Financial_CashUp_AllowStartingFloatVariance = 40010
    Financial_CashUp_AllowZeroCount = 40011
    Financial_CashUp_CashCountDisplay = 40012
    Financial_CashUp_ClearCountIfVariance = 40013
    Financial_CashUp_ControlVersion = 40014
    Financial_CashUp_CountDisplayOrder = 40015
    Financial_CashUp_CreateChecksFromCashup = 40016
    Financial_CashUp_CreateSkimsFromCashup = 40017
    Financial_CashUp_EnforceContinueVarianceCheck = 40018
    Financial_CashUp_FixedStartingFloatRecon = 40019
    Financial_CashUp_FloatAutoCalculate = 40020
    Financial_CashUp_FloatCountVisible = 40021
    Financial_CashUp_FloatDenominationCutoff = 40022
    ''' <summary>
    ''' Because numbering here is alphabetical, FloatMaximum (40023) comes before FloatMinimum
    ''' (40024). Value order does not put the minimum first.
    ''' </summary>
    Financial_CashUp_FloatMaximum = 40023
    Financial_CashUp_FloatMinimum = 40024
    Financial_CashUp_PrintCashierReportOnAuthorize = 40025
    Financial_CashUp_PrintOnAuthorizeFilePath = 40026
    Financial_CashUp_PrintOnVarianceFilePath = 40027
    Financial_CashUp_RecountAllowance = 40028
    Financial_CashUp_RegisterCountIncludesFloat = 40029
    Financial_CashUp_RegisterCountIncludeSkims = 40030
    Financial_CashUp_RegisterCountIncludesSubTotal = 40031
    Financial_CashUp_RegisterCountVisible = 40032
    Financial_CashUp_ShowBankingEnvelope = 40033
    Financial_CashUp_ShowCards = 40034
    Financial_CashUp_ShowCashCounted = 40035
    Financial_CashUp_ShowCashierClose = 40036
    Financial_CashUp_ShowCashierForCloseWithoutSales = 40037
    Financial_CashUp_ShowCashOut = 40038
    Financial_CashUp_ShowCashOverShort = 40039
    Financial_CashUp_ShowCashOverShortDetail = 40040
    Financial_CashUp_ShowCatering = 40041
    Financial_CashUp_ShowCheckCount = 40042
    Financial_CashUp_ShowCheckDetailButton = 40043
    Financial_CashUp_ShowChecks = 40044
    Financial_CashUp_ShowClosingFloat = 40045
    Financial_CashUp_ShowCountByMachine = 40046
    Financial_CashUp_ShowCountByMachineForRegisterCount = 40047
    Financial_CashUp_ShowCouponCount = 40048
    Financial_CashUp_ShowDeposit = 40049
    Financial_CashUp_ShowDisclaimers = 40050
    Financial_CashUp_ShowFinalMessage = 40051
    Financial_CashUp_ShowFinalMessageOnDepositThreshold = 40052
    Financial_CashUp_ShowFloat = 40053
    Financial_CashUp_ShowGiftCertificatesRedeemed = 40054
    Financial_CashUp_ShowGiftCertificatesSold = 40055
    Financial_CashUp_ShowKPIs = 40056
    Financial_CashUp_ShowLoyaltyCard = 40057
    Financial_CashUp_ShowManagerComment = 40058
    Financial_CashUp_ShowNonSales = 40059
    Financial_CashUp_ShowPaidIn = 40060
    Financial_CashUp_ShowPaidOut = 40061
    Financial_CashUp_ShowReport = 40062
    Financial_CashUp_ShowSales = 40063
    Financial_CashUp_ShowSkims = 40064
    Financial_CashUp_ShowStartingFloatVariance = 40065
    Financial_CashUp_ShowStartingFloatVarianceReason = 40066
    Financial_CashUp_ShowTeamMember = 40067
    Financial_CashUp_ShowTeamMemberAuthorization = 40068
    Financial_CashUp_ShowTotalTendered = 40069
    Financial_CashUp_ShowVarianceExplanation = 40070
    Financial_CashUp_ShowVerificationAuthorization = 40071
    Financial_CashUp_ShowVoucherChecks = 40072
    Financial_CashUp_ShowVouchers = 40073
    Financial_CashUp_ShowVouchersOver = 40074
    Financial_CashUp_ShowVouchersSales = 40075
    Financial_CashUp_SingleAuthorizationButton = 40076
    Financial_CashUp_StartingFloatVarianceToleranceForNotification = 40077
    Financial_CashUp_StartingFloatVarianceToleranceForReason = 40078
    ''' <summary>
    ''' The same setting in different financial areas sits at different offsets. SyncOffline goes
    ''' from 40079 to 40580 (+501), but ShowCards goes from 40034 to 40531 (+497) and
    ''' PrintOnAuthorizeFilePath from 40026 to 40525 (+499). No single offset maps CashUp keys to
    ''' Deposits keys.
    ''' </summary>
    Financial_CashUp_SyncOffline = 40079
    Financial_CashUp_UseBlindCount = 40080
    Financial_CashUp_UseBlindCountForStartingFloat = 40081
    Financial_CashUp_UseFixedFloat = 40082
    Financial_CashUp_UseStartingFloatCount = 40083
    Financial_CashUp_UseStartingFloatFromPOS = 40084                  'Obsolete
    Financial_CashUp_UseStoreClose = 40085
    Financial_CashUp_VarianceToleranceForNotification = 40086
    Financial_CashUp_VarianceToleranceForReason = 40087
    ''' <summary>
    ''' From 40088 on, Financial_CashUp keys take the next number regardless of name.
    ''' Alphabetical order no longer predicts the value, and this member is spelled
    ''' Financial_Cashup.
    ''' </summary>
    Financial_Cashup_ShowCardsIndividual = 40088
    Financial_CashUp_ShowCouponOverShort = 40089
    Financial_CashUp_ShowTotalBanking = 40090                         'Obsolete
    Financial_CashUp_VarianceToleranceForReasonMinimumCharacters = 40091
    Financial_CashUp_CheckIfCashupInBanking = 40092
    Financial_CashUp_ShowContinue = 40093
    Financial_CashUp_UseSecurityToRestrictTeamMember = 40094
    Financial_CashUp_DefaultAuthoriseManagerToLoggedOnUser = 40095
    Financial_CashUp_ShowAuthorizationOnAllTabs = 40096
    Financial_CashUp_RequirePasswordToReleaseAndModify = 40097
    Financial_CashUp_WarnUnsavedDataOnUnload = 40098
    Financial_CashUp_UseCashierCloseBehaviourForRegisterCloses = 40099
    ''' <summary>
    ''' 40100 is the highest Financial_CashUp key, and 40101 to 40499 have no member. A range test
    ''' key &gt;= 40000 AndAlso key &lt;= 40100 selects the CashUp keys by value, including the
    ''' Financial_Cashup spelling at 40088.
    ''' </summary>
    Financial_CashUp_DefaultPettyCashAmount = 40100

    ' Financial Deposits
    Financial_Deposits_AllowBagNumberEdit = 40500
    ''' <summary>
    ''' Financial_Deposits keys 40500 to 40588 are numbered in alphabetical order of name.
    ''' </summary>
    Financial_Deposits_AllowDropVariance = 40501
    Financial_Deposits_AuthorizeOnSummaryOnly = 40502
    Financial_Deposits_BankingDenominationCutoff = 40503
    Financial_Deposits_BankingTabOrder = 40504 'OBSOLETE
    Financial_Deposits_CalculateTotalsFromCashDeposit = 40505
    Financial_Deposits_CheckForCashupsNotVerified = 40506
    Financial_Deposits_CheckForRegistersNotClosed = 40507
    Financial_Deposits_ControlVersion = 40508
    Financial_Deposits_DefaultEnvelopeNo = 40509
    Financial_Deposits_DepositNoMask = 40510
    Financial_Deposits_DepositSlipFilePath = 40511
    Financial_Deposits_DispatchedDepositRefMask = 40512
    ''' <summary>
    ''' Alphabetical numbering gives Default, Max, Min as 40513, 40514 and 40515. The minimum is the
    ''' highest of the three values.
    ''' </summary>
    Financial_Deposits_DropAmountDefault = 40513
    Financial_Deposits_DropAmountMax = 40514
    Financial_Deposits_DropAmountMin = 40515
    Financial_Deposits_DropThresholdAmount = 40516
    Financial_Deposits_EnforceSeparateAuthorizingUsers = 40517
    Financial_Deposits_EnvelopeNoMask = 40518
    Financial_Deposits_ExpectedDepositFromPolling = 40519
    Financial_Deposits_MaxBankingsPerDay = 40520
    Financial_Deposits_NumberOfDeposits = 40521
    Financial_Deposits_OneDropPerBanking = 40522
    Financial_Deposits_OnlyIncludeCurrentDayTransactions = 40523
    Financial_Deposits_PaidInType = 40524
    Financial_Deposits_PrintOnAuthorizeFilePath = 40525
    Financial_Deposits_ReportMorningandChangeoverbankingfromthePreviousDay = 40526
    Financial_Deposits_SelectTransactionsOnLoad = 40527
    Financial_Deposits_ShowBankedBy = 40528
    Financial_Deposits_ShowBankingTransactions = 40529
    Financial_Deposits_ShowBottomSafe = 40530
    Financial_Deposits_ShowCards = 40531
    Financial_Deposits_ShowCashout = 40532
    Financial_Deposits_ShowCashupDeposit = 40533
    Financial_Deposits_ShowCatering = 40534
    Financial_Deposits_ShowChecks = 40535
    Financial_Deposits_ShowCountBagValidation = 40536
    Financial_Deposits_ShowCountedBag = 40537
    Financial_Deposits_ShowDepositDetail = 40538
    Financial_Deposits_ShowDepositNo = 40539
    Financial_Deposits_ShowDisclaimers = 40540
    Financial_Deposits_ShowDiscountsCoupons = 40541
    Financial_Deposits_ShowDispatchComments = 40542
    Financial_Deposits_ShowDispatchedDepositedBy = 40543
    Financial_Deposits_ShowDispatchedDepositRef = 40544
    Financial_Deposits_ShowDispatchedDepositWitness = 40545
    Financial_Deposits_ShowDispatchedLostOption = 40546
    Financial_Deposits_ShowDispatchedTab = 40547
    Financial_Deposits_ShowDropAmount = 40548
    Financial_Deposits_ShowDropInfo = 40549
    Financial_Deposits_ShowEnvelopeNo = 40550
    Financial_Deposits_ShowExpectedAmount = 40551
    Financial_Deposits_ShowExpectedDepositInInfoView = 40552
    Financial_Deposits_ShowGiftCertificatesRedeemed = 40553
    Financial_Deposits_ShowGiftCertificatesSold = 40554
    Financial_Deposits_ShowKPIs = 40555
    Financial_Deposits_ShowLoyaltyCard = 40556
    Financial_Deposits_ShowMorningBanking = 40557
    Financial_Deposits_ShowNonSales = 40558
    Financial_Deposits_ShowPaidIn = 40559
    Financial_Deposits_ShowPaidOut = 40560
    Financial_Deposits_ShowPreparedBy = 40561
    Financial_Deposits_ShowPromoFree = 40562
    Financial_Deposits_ShowRebank = 40563
    Financial_Deposits_ShowReceiptNo = 40564
    Financial_Deposits_ShowRegisterColumn = 40565
    Financial_Deposits_ShowReport = 40566
    Financial_Deposits_ShowSelectAllCheckBoxes = 40567
    Financial_Deposits_ShowSubTotal = 40568 'OBSOLETE
    Financial_Deposits_ShowSummary = 40569
    Financial_Deposits_ShowTopSafe = 40570
    Financial_Deposits_ShowTotalCustomers = 40571
    Financial_Deposits_ShowVerifiedBy = 40572
    Financial_Deposits_ShowVoids = 40573
    Financial_Deposits_ShowVoucherChecks = 40574
    Financial_Deposits_ShowVouchers = 40575
    Financial_Deposits_ShowWithhold = 40576
    Financial_Deposits_ShowWitness = 40577
    Financial_Deposits_ShowWitnessName = 40578
    Financial_Deposits_SubtractRebankFromCashOverShort = 40579
    Financial_Deposits_SyncOffline = 40580
    Financial_Deposits_UpdateSummaryOnBanking = 40581
    Financial_Deposits_UseCashCountControl = 40582
    Financial_Deposits_ValidateDepositNo = 40583
    Financial_Deposits_ValidateEnvelopeNo = 40584
    Financial_Deposits_VarianceCommentRequired = 40585
    Financial_Deposits_VarianceToleranceForComment = 40586
    Financial_Deposits_VarianceToleranceForNotification = 40587
    Financial_Deposits_VarianceToleranceForReason = 40588
    ''' <summary>
    ''' From 40589 on, Financial_Deposits keys are added by next number, not by name.
    ''' </summary>
    Financial_Deposits_ShowShiftNumberOnCashierSummary = 40589
    Financial_Deposits_ShowCouponOverShort = 40590
    Financial_Deposits_AdjustRegisterSales = 40591
    Financial_Deposits_CalculateNetSalesPlusTaxValue = 40592

    ''' <summary>
    ''' Same five-colour order as FloatCount 2904-2908 and CashUp 3404-3408. Here the large
    ''' variance threshold follows the colours, at 40598.
    ''' </summary>
    Financial_Deposits_VarianceShortWithinThresholdColor = 40593
    Financial_Deposits_VarianceShortOutsideThresholdColor = 40594
    Financial_Deposits_VarianceOverWithinThresholdColor = 40595
    Financial_Deposits_VarianceOverOutsideThresholdColor = 40596
    Financial_Deposits_VarianceEqualColor = 40597
    Financial_Deposits_LargeVarianceThreshold = 40598

    Financial_Deposits_ShowNonSalesWithRegisterSales = 40599
    Financial_Deposits_VarianceExplanationCharacterLimit = 40600

    Financial_Deposits_ShowDispatchManualTotalAmount = 40601
    Financial_Deposits_ShowDispatchManualCashAmount = 40602
    Financial_Deposits_ShowDispatchManualCheckAmount = 40603
    Financial_Deposits_ShowDispatchDepositAmount = 40604

    ''' <summary>
    ''' Bag number keys are spread over 40500, 40605-40607 and 40614. Operating fund has its own at
    ''' 41000, 41006, 41014 and 41048.
    ''' </summary>
    Financial_Deposits_ShowDispatchBagNo = 40605
    Financial_Deposits_EnterBagNoAtDispatch = 40606
    Financial_Deposits_ShowDispatchedBagNo = 40607
    Financial_Deposits_ShowDispatchedDepositRefNo = 40608
    Financial_Deposits_ShowDispatchedAuthorizerFullName = 40609
    Financial_Deposits_ShowDispatchedDepositDate = 40610
    Financial_Deposits_ShowAutoBillAmount = 40611
    Financial_Deposits_ShowManualCashAmount = 40612
    Financial_Deposits_ShowManualCheckAmount = 40613
    Financial_Deposits_ShowDepositBagNo = 40614
    Financial_Deposits_AutoFillUserNameWhenConfirmDrop = 40615
    Financial_Deposits_ShowRebankDeposit = 40616
    Financial_Deposits_ShowCashierDeposit = 40617
    Financial_Deposits_CheckDropAmountEqualTopSafeAmount = 40618

    Financial_Deposits_ShowIncompleteDeposits = 40619
    Financial_Deposits_AuthoriseBankingWhenConfirmMorningDrop = 40620

    Financial_Deposits_DADailyVarianceThreshold = 40621
    Financial_Deposits_DAWeeklyVarianceThreshold = 40622
    Financial_Deposits_SearchBackDays = 40623
    Financial_Deposits_EnableCheckingDuplicateEnvelopeNumber = 40624        '4197
    Financial_Deposits_BankingCloseVersion = 40625  'TRANSFER from code upgrade
    Financial_Deposits_GrossSalesZeroWarning = 40626     'TRANSFER from code upgrade

    Financial_Deposits_ShowDayCharacteristicSection = 40627     'TRANSFER from code upgrade

    ''' <summary>
    ''' 40628 is the highest Financial_Deposits key, and 40629 to 40999 have no member. The trailing
    ''' text on these lines does not affect the values.
    ''' </summary>
    Financial_Deposits_AchAmount = 40628     'TRANSFER from code upgrade


    ' Financial OperatingFund  41000-41499  V4 UPGRADE 4336
    Financial_OperatingFund_AllowBagNumberEdit = 41000
    ''' <summary>
    ''' Financial_OperatingFund keys 41000 to 41034 are numbered in alphabetical order of name.
    ''' </summary>
    Financial_OperatingFund_AllowRelease = 41001
    Financial_OperatingFund_AllowVariance = 41002
    Financial_OperatingFund_AutoPopulateRegisters = 41003  'TRANSFER
    Financial_OperatingFund_BankingDenominationCutoff = 41004
    Financial_OperatingFund_CashCountDisplay = 41005
    Financial_OperatingFund_ChangeBagNoDefaultValue = 41006
    Financial_OperatingFund_ChangeRebankCashCountDisplay = 41007
    Financial_OperatingFund_ChangeReceiveCashCountDisplay = 41008  'TRANSFER
    Financial_OperatingFund_EnforceSeparateAuthorizingUsers = 41009
    Financial_OperatingFund_PrintOnVarianceFilePath = 41010
    Financial_OperatingFund_RecountAllowance = 41011
    Financial_OperatingFund_RegisterConfirmationEnabled = 41012 'TRANSFER
    Financial_OperatingFund_ShowBankingInfo = 41013
    Financial_OperatingFund_ShowChangeBagNo = 41014
    Financial_OperatingFund_ShowChangeRebank = 41015
    Financial_OperatingFund_ShowChangeReceive = 41016
    Financial_OperatingFund_ShowChangeSwap = 41017
    Financial_OperatingFund_ShowComment = 41018
    Financial_OperatingFund_ShowDisclaimers = 41019
    Financial_OperatingFund_ShowFinalMessage = 41020
    Financial_OperatingFund_ShowLooseCoins = 41021
    Financial_OperatingFund_ShowRegisters = 41022
    Financial_OperatingFund_ShowTargetStoreFloat = 41023  'TRANSFER
    ''' <summary>
    ''' The five witness keys 41024 to 41028 run in alphabetical order: ChangeOver, ChangeRebank,
    ''' ChangeReceive, Morning, Night.
    ''' </summary>
    Financial_OperatingFund_ShowWitnessForChangeOver = 41024
    Financial_OperatingFund_ShowWitnessForChangeRebank = 41025
    Financial_OperatingFund_ShowWitnessForChangeReceive = 41026
    Financial_OperatingFund_ShowWitnessForMorning = 41027
    Financial_OperatingFund_ShowWitnessForNight = 41028
    Financial_OperatingFund_SingleAuthorizationButton = 41029
    Financial_OperatingFund_SyncOffline = 41030
    Financial_OperatingFund_UseBlindCount = 41031
    Financial_OperatingFund_UseChangeFund = 41032
    Financial_OperatingFund_VarianceToleranceForNotification = 41033
    Financial_OperatingFund_VarianceToleranceForReason = 41034
    ''' <summary>
    ''' From 41035 on, Financial_OperatingFund keys are added by next number, not by name.
    ''' </summary>
    Financial_OperatingFund_ShowCharityDonationsTab = 41035
    ''' <summary>
    ''' Custom1 uses 41036 and 41037, and Custom2 uses 41038. ShowCustomField2 and ShowCustomField3
    ''' at 41043 and 41044 are separate keys with a different wording.
    ''' </summary>
    Financial_OperatingFund_ShowCustom1OnChangeReceived = 41036
    Financial_OperatingFund_ShowCustom1OnChangeRebank = 41037
    Financial_OperatingFund_ShowCustom2OnChangeRebank = 41038
    Financial_OperatingFund_AllowNegativeEntries = 41039
    Financial_OperatingFund_TabOrderChangeBeforeFloatCount = 41040
    Financial_OperatingFund_ShowChangeFundDetail = 41041
    Financial_OperatingFund_LockPastFloatCount = 41042
    Financial_OperatingFund_ShowCustomField2 = 41043
    Financial_OperatingFund_ShowCustomField3 = 41044
    Financial_OperatingFund_FloatCountAuthorizerPlacement = 41045
    Financial_OperatingFund_EnableChangeFundConflictingCommitValidation = 41046

    Financial_OperatingFund_AllowChangeFundEntriesToBeDeleted = 41047
    Financial_OperatingFund_BagNoForChangeManagement = 41048

    ' Financial BankingCollection 41500-41999 V4 UPGRADE
    Financial_BankingCollection_AllowLostOption = 41500
    ''' <summary>
    ''' Financial_BankingCollection keys 41500 to 41524 are numbered in alphabetical order of
    ''' name.
    ''' </summary>
    Financial_BankingCollection_AllowSave = 41501
    Financial_BankingCollection_AuthorizationCheck = 41502
    Financial_BankingCollection_AutoFillChubbAmount = 41503
    Financial_BankingCollection_AutoFillEftposAmount = 41504
    Financial_BankingCollection_PrintOnVarianceFilePath = 41505
    Financial_BankingCollection_ShowAllUnconfirmed = 41506
    Financial_BankingCollection_ShowAlternatebagNo = 41507
    Financial_BankingCollection_ShowBagDetailButton = 41508
    Financial_BankingCollection_ShowCashInvestigationForm = 41509
    Financial_BankingCollection_ShowCheckReconciliation = 41510
    Financial_BankingCollection_ShowCollectionAmount = 41511
    Financial_BankingCollection_ShowDisclaimers = 41512
    Financial_BankingCollection_ShowEFTPOS = 41513
    Financial_BankingCollection_ShowExpectedAmount = 41514
    Financial_BankingCollection_ShowHeaderCheckboxes = 41515
    Financial_BankingCollection_ShowImport = 41516
    Financial_BankingCollection_ShowPettyCashReconciliation = 41517
    Financial_BankingCollection_ShowReceiptNo = 41518
    Financial_BankingCollection_ShowReport = 41519
    Financial_BankingCollection_ShowSumRecords = 41520
    Financial_BankingCollection_ShowVariance = 41521
    Financial_BankingCollection_ShowWitness = 41522 'TRANSFER
    Financial_BankingCollection_SingleAuthorizationButton = 41523
    Financial_BankingCollection_SyncOffline = 41524
    ''' <summary>
    ''' Added after the alphabetical run, at 41525.
    ''' </summary>
    Financial_BankingCollection_ShowAlternateKPI = 41525

    'Financial PettyCash Setup
    Financial_PettyCash_AllowMassEditOnMissingAccounts = 42000
    ''' <summary>
    ''' Financial_PettyCash_ keys are only 42000 and 42001. The PettyCash_ keys at 2800-2820 are a
    ''' separate family.
    ''' </summary>
    Financial_PettyCash_IncludeInCashierDepositOnBanking = 42001

    'Financial HeadOfficeReconciliation
    Financial_HeadOfficeReconciliation_AlwaysShowCashInvestigationPanel = 43500
    Financial_HeadOfficeReconciliation_DisplayInvoiceGrossAmount = 43501
    Financial_HeadOfficeReconciliation_SupplyOrderInvoiceAmountIsNetAmount = 43502
    Financial_HeadOfficeReconciliation_CanOnlyMatchInvoiceOnce = 43503
    Financial_HeadOfficeReconciliation_DayCharacteristicForecastEventPercentageTolerance = 43504


    Operations_Forecasting_ExportAllButtonDatesStartDays = 50000
    Operations_Forecasting_ExportAllButtonDatesExportDays = 50001
    Operations_Forecasting_ExportAllButtonDatesType = 50002
    Operations_Forecasting_ExportAllBackoff = 50003
    Operations_Forecasting_CubeAdjustmentsEnabled = 50004
    ''' <summary>
    ''' 50005 has no member.
    ''' </summary>
    Operations_Forecasting_AdjustSalesItemProjectionToIncludeComboItem = 50006
    Operations_Forecasting_EnableForecastingDatabaseCache = 50007
    Operations_Forecasting_UpdateForecastingDatabaseCacheOptions = 50008
    ''' <summary>
    ''' The four batch-size keys run sales item per day, sales item per interval, inventory item per
    ''' day, inventory item per interval. The value is 50009 + 2 × type + interval, so inventory
    ''' item per interval is 50009 + 2 + 1 = 50012.
    ''' </summary>
    Operations_Forecasting_SalesItemPerDayForecastBatchSize = 50009
    Operations_Forecasting_SalesItemPerIntervalForecastBatchSize = 50010
    Operations_Forecasting_InventoryItemPerDayForecastBatchSize = 50011
    Operations_Forecasting_InventoryItemPerIntervalForecastBatchSize = 50012
    Operations_Forecasting_AllowRoundingToForecast = 50013
    Operations_Forecasting_SalesBudgetShowSales = 50014
    Operations_Forecasting_SalesBudgetSalesType = 50015
    Operations_Forecasting_MPCProjectionIntervalOptions = 50016
    Operations_Forecasting_MPCProjectionIntervalLabelFormatToEndTime = 50017
    Operations_Forecasting_VisibleAdjustmentOptionsAtHourlyLevel = 50018
    Operations_Forecasting_Offset_Days = 50019
    Operations_Forecasting_Forecast_Days = 50020

    Operations_Calendar_HideAllStoresOptionInStoresDropDownListWhenAllStoresZoneSelected = 50500
    Operations_Calendar_ShowAllStoresAndZonesOptionInZoneSelector = 50501

    Operations_Workflow_VisualQueue = 51001
    ''' <summary>
    ''' 51000 is listed after 51001. Enum.GetValues returns this member first.
    ''' </summary>
    WorkFlow_DefaultToOldestIncompleteWorkFlowDate = 51000
    WorkFlow_AutoForwardToNextWorkFlowDateOnWorkFlowComplete = 51002

    Operations_Workflow_HideMMSWorkflow = 51003

    AssetManagement_VendorTypeFilterSelection = 52000

    'Reporting
    Reporting_Reports_DefaultZoomMode = 60000
    Reporting_Reports_DefaultZoomPercentage = 60001
    Reporting_Reports_ShowErrorMessageWhenFail = 60002
    Reporting_Reports_OnlyGenStockCountReportsForLockedPeriods = 60003
    ''' <summary>
    ''' The WeeklyUPTByMonth default filter and show filter keys are 60004 and 60005.
    ''' WeeklyUPTSortOrder is at 60007, with an unrelated key at 60006.
    ''' </summary>
    Reporting_Reports_WeeklyUPTByMonthDefaultFilter = 60004
    Reporting_Reports_WeeklyUPTByMonthShowFilter = 60005
    Reporting_Reports_ShowDetailedPeriodMonthNoDropDownList = 60006
    Reporting_Reports_WeeklyUPTSortOrder = 60007
    Reporting_Reports_AddStoreNumberToCachedReportTitle = 60008

    Reporting_Reports_DefaultAccountSystemForAccSystemVendorMapping = 60009
    Reporting_Reports_AddReportDateToReportFileName = 60010
    Reporting_Reports_UnitsToDisplayOnBAInventoryReport = 60011

    Reporting_Reports_SortOrderForBaDMRReport = 60012
    Reporting_Reports_SortOrderForAttendanceWagesReport = 60013
    Reporting_Reports_ShowCorporateCostsOnDiscountsAndSamplesReports = 60014
    Reporting_Reports_FoodUnitMovementReport_FilterItemGroupIDs = 60015

    Reporting_Reports_UsePOSBusinessTimeAsInventoryTrandingTime = 60016
    Reporting_Reports_LabourWeeklyScheduleGeneral_GroupByRoleName = 60017
    Reporting_Reports_AttendanceWorkedShiftsNewLabour_UseRoundedHours = 60018
    ' 4471 bringing report_queue below refresh condition
    Reporting_Reports_SystemReports_ShowForceRefreshWhenUseReportQueue = 60019
    Reporting_Reports_SystemReports_ForceRefreshByDefaultWhenUseReportQueue = 60020
    Reporting_Reports_SystemReports_AvailableReportFormats = 60021

    Reporting_Reports_AttendanceWorkedShifts_ShowDoeStaus = 60022
    Reporting_Reports_TransactionSummary_EnableControlInfo = 60023

    ''' <summary>
    ''' The WeeklyCrewSchedule_ keys are nine consecutive values, 60024 to 60032.
    ''' </summary>
    Reporting_Reports_WeeklyCrewSchedule_EnablePaidHoursColumn = 60024
    Reporting_Reports_WeeklyCrewSchedule_EnableBreaksColumn = 60025
    Reporting_Reports_WeeklyCrewSchedule_EnableTotalHoursColumn = 60026
    Reporting_Reports_WeeklyCrewSchedule_ShowBreakDuration = 60027
    Reporting_Reports_WeeklyCrewSchedule_ShowJobRole = 60028
    Reporting_Reports_WeeklyCrewSchedule_TimeFormat = 60029
    Reporting_Reports_WeeklyCrewSchedule_IncludeManagerShifts = 60030
    Reporting_Reports_WeeklyCrewSchedule_ShowKpis = 60031
    Reporting_Reports_WeeklyCrewSchedule_ShowParameters = 60032
    Reporting_Reports_EnableControlInfoCubeOptimizations = 60033
    Reporting_Reports_InventoryActivityReportDatePickerEnabled = 60034

    ''' <summary>
    ''' 60035 has no member.
    ''' </summary>
    Reporting_Reports_OpenReportsNonHTML = 60036
    Reporting_Reports_BusinessAnalyticsReportsVersion = 60037
    Reporting_Reports_DailyCardUsageThreshold = 60038
    Reporting_Reports_PLARDaily_ShowPullColumn = 60039

    Reporting_Reports_RecipeDetailByStore_EnableZoneFilter = 60040
    Reporting_Reports_InventoryActivityCurrentDayQUAREBEX_ShowMissingDollarColumn = 60041
    Reporting_Reports_InventoryActivityCurrentDayQUAREBEX_ShowMissingDollarAsPercentOfSalesColumn = 60042
    Reporting_Reports_StartDateDateDifferenceDefault = 60043
    Reporting_Reports_ShowRoundingColumnDetails = 60044

    ' Arts Export 61500

    Arts_Export_UseTransactionControlInfo = 61500
    Arts_Export_ExportItemLevelTax = 61501
    Arts_Export_ExportUseTransactionSummaryIDAsTransactionSequence = 61502
    ''' <summary>
    ''' Carries the Reporting_Exports_ prefix inside the Arts_Export numbering, as does
    ''' Reporting_Exports_NumberOfOrderLinesPerExportFile at 61515.
    ''' </summary>
    Reporting_Exports_VendorEntityItemExport_ExclVendorID = 61503
    Arts_Export_IncludeControlTransaction = 61504
    Arts_Export_UseMxUniqueIdAsSequenceNumber = 61505
    Arts_Export_SalesTaxType = 61506
    Arts_Export_IncludeTransactionSOS = 61507
    Arts_Export_UsePaymentTypeDescriptionForTenderChangeMapping = 61508
    Arts_Export_IncludeCashOutInTender = 61509
    Arts_Export_UsePOSTransactionIdAsReceiptNumber = 61510
    ''' <summary>
    ''' 61511 uses Arts_Exports_ with an s. A name filter on "Arts_Export_" matches it, since that
    ''' text is a prefix of it, but a filter on "Arts_Export_" followed by a letter does not.
    ''' </summary>
    Arts_Exports_ProcessingTimeOffset = 61511
    Arts_Export_IncludeDiscountSecurityOperator = 61512
    Arts_Export_UseOperatorAsSecurityOperatorForVoidAndRefundTransaction = 61513
    Arts_Export_ExtendedExport = 61514

    Reporting_Exports_NumberOfOrderLinesPerExportFile = 61515
    XSLT_Data_Exports_Can_Cancel_Export = 61516

    ''' <summary>
    ''' 63500 uses Manage_DataAssurance_, while 63501 to 63507 use Reporting_DataAssurance_. The
    ''' range holds both prefixes.
    ''' </summary>
    Manage_DataAssurance_EnableTargetGapPercentSetup = 63500
    Reporting_DataAssurance_ItemGroupLevel = 63501
    Reporting_DataAssurance_PackagingCostGroupNames = 63502
    Reporting_DataAssurance_FoodCostGroupNames = 63503
    Reporting_DataAssurance_GapTargetVarianceThresholdPercentage = 63504
    Reporting_DataAssurance_JumpToPreviousPeriod = 63505
    Reporting_DataAssurance_DaysOfKpisPreprocess = 63506

    Reporting_DataAssurance_StockCountKpiMinVariancePercent = 63507

    ''' <summary>
    ''' 70000 to 70009 have no member, and Customers_Loyalty_ begins at 70010.
    ''' </summary>
    Customers_Loyalty_ShowChildrenTab = 70010
    Customers_Loyalty_RequireCustomerName = 70011
    Customers_Loyalty_UniqueCustomerName = 70012
    Customers_Loyalty_RequireFirstNameAndLastName = 70013
    Customers_Loyalty_ShowTaxExemptID = 70014
    Customers_Loyalty_NotAccrueLoyaltyPointsStores = 70015
    Customers_Loyalty_RedeemOnActivatedCards = 70016
    Customers_Loyalty_ShowPurchaseTabOnTimeOffer = 70017
    Customers_Loyalty_UseEmployeeDiscount = 70018
    Customers_Loyalty_UseStoredValue = 70019
    Customers_Loyalty_NumberOfCharactersForCustomerName = 70020
    Customers_Loyalty_NumberOfDaysAllowedToTransferValueInternally = 70021
    Customers_Loyalty_TransferDurationOnCancelledCard = 70022

    Customers_Loyalty_NoOfExternalCallsPerSecond = 70023
    Customers_Loyalty_MandatoryPaymentTypes = 70024
    Customers_Loyalty_UserForExternalProvider = 70025
    Customers_Loyalty_TransactionDetailUsesPaymentTypes = 70026
    Customers_Loyalty_CustomerPageChangeCustomerStoreCheckSecuritySetting = 70027
    Customers_Loyalty_UseHashedValueForAutoAddedCards = 70028
    Customers_Loyalty_AutoAddGlobalCard = 70029
    Customers_Loyalty_DayStartToSendBenefitExpiryNotification = 70030
    Customers_Loyalty_UseRewardsCustomerCardBalance = 70031
    Customers_Loyalty_LoyaltyCubeInUse = 70032
    Customers_Loyalty_NoOfMinutesForDuplicateCallCheck = 70033
    Customers_Loyalty_ShowCardNumberOnTransactionHistory = 70034
    Customers_Loyalty_HistoryTab_ShowBenefitCountAccruedColumn = 70035
    Customers_Loyalty_PaymentTypeCodes = 70036
    Customers_Loyalty_BenefitTrackerDisplay = 70037
    Customers_Loyalty_DiscountMode = 70038
    Customers_Loyalty_DiscountThreshold = 70039
    Customers_Loyalty_DaysAfterExpiryForAddingManualBenefitCount = 70040
    Customers_Loyalty_DaysAfterExpiryForAddingManualBenefit = 70041
    Customers_Loyalty_Campaign_UseHierarchicalStoreSelection = 70042

    Customers_Loyalty_ShowCustomerReferral = 70043
    Customers_Loyalty_OnlineEntityId = 70044
    Customers_Loyalty_BenefitAllocationAvailableSelection = 70045
    Customers_Loyalty_CustomerBenefitTransferCutoffDays = 70046
    ''' <summary>
    ''' Stored value keys appear as StoredValue_ here (70047) and as Customers_Loyalty_ keys at
    ''' 70019, 70052, 70063, 70077 and 70106.
    ''' </summary>
    StoredValue_CallExternalProviderToValidatePin = 70047

    Customers_Loyalty_ExtendExpiryDateOnCardRegistration = 70048
    Customers_Loyalty_ValidateForeignCard = 70049
    Customers_Loyalty_DefaultCardsInUse = 70050
    Customers_Loyalty_CardNicknamesInUse = 70051
    Customers_Loyalty_UseImmediateBenefit = 70052

    Customers_Loyalty_ShowTransferredBenefits = 70053
    Customers_Loyalty_BenefitManagerDisplay = 70054
    Customers_Loyalty_ShowTransactionTimeOnHistoryTab = 70055


    Customers_Loyalty_ExtendedFieldSelection = 70056


    Customers_Loyalty_ValidateEmailOnAcceptCustomerBenefitTransfer = 70057
    Customers_Loyalty_HideAutoCancelledBenefits = 70058
    Customers_Loyalty_EnableScheduleBenefitAllocation = 70059

    ''' <summary>
    ''' The mail server key is 70060, while user, password and port are 70073 to 70075.
    ''' ExternalBatchMail_SmptServer at 70105 is a third server key.
    ''' </summary>
    Customers_Loyalty_SMTPServer = 70060
    Customers_Loyalty_EmailsPerSecond = 70061
    Customers_Loyalty_AutoRedeemPointBaseBenefits = 70062
    Customers_Loyalty_StoredValueUseInternalCardBalance = 70063

    ''' <summary>
    ''' 70064 to 70072 have no member.
    ''' </summary>
    Customers_Loyalty_SMTPUser = 70073
    Customers_Loyalty_SMTPPassword = 70074
    Customers_Loyalty_SMTPPort = 70075
    Customers_Loyalty_WebServiceSendingPosCodes = 70076

    ''' <summary>
    ''' Entity id keys sit at 70044, 70077, 70085 and 70106. Each is a separate value.
    ''' </summary>
    Customers_Loyalty_PartnerStoredValueEntityId = 70077
    Customers_Loyalty_ShowCurrencyField = 70078
    Customers_Loyalty_MaximumCardsToActivate = 70079

    Customers_Loyalty_HistoryTab_ShowBonusPointsEarned = 70080
    Customers_Loyalty_BenefitsTracker_DisplayBonusPointsColumn = 70081
    Customers_Loyalty_BenefitsManager_HidePointsBasedBenefits = 70082
    Customers_Loyalty_CustomerManage_ShowCardStatusHistory = 70083
    Customers_Loyalty_NoOfRetriesForFirstDataEmptyResponse = 70084

    ''' <summary>
    ''' Numbered above the two keys that follow them in source, 70085 and 70086.
    ''' </summary>
    Customers_Loyalty_CustomerManage_UseSpecificSearch = 70088
    Customers_Loyalty_CustomerManage_SearchMinimumCharacters = 70089
    Customers_Loyalty_CustomerManage_SpecificSearchDefault = 70090

    ''' <summary>
    ''' 70085 and 70086 are listed after 70088-70090, and 70087 has no member. Sorted by value,
    ''' these two come before the customer-manage search keys.
    ''' </summary>
    Customers_Loyalty_InternalEntityId = 70085
    Customers_Loyalty_HowHeardAboutByCustomerReferral = 70086

    ''' <summary>
    ''' 70091 to 70099 have no member. ExternalBatchMail_ holds every value from 70100 to 70105.
    ''' </summary>
    Customers_Loyalty_ExternalBatchMail_Url = 70100
    Customers_Loyalty_ExternalBatchMail_ApiKey = 70101
    Customers_Loyalty_ExternalBatchMail_IgnoreCertificateErrors = 70102
    Customers_Loyalty_ExternalBatchMail_BatchSize = 70103
    Customers_Loyalty_ExternalBatchMail_MaxEmailsPerHour = 70104
    Customers_Loyalty_ExternalBatchMail_SmptServer = 70105

    Customers_Loyalty_StoredValueTransferEntityId = 70106
    ''' <summary>
    ''' 70501 stands alone. 70107 to 70500 have no member.
    ''' </summary>
    Customers_Loyalty_EGiftExpiryDays = 70501
    ''' <summary>
    ''' 71000 and 71501 each stand alone. 71001 to 71500 and 71502 to 80012 have no member.
    ''' </summary>
    Customers_OutsideSales_ShowQuarebexSalesHistoryTab = 71000

    Merchant_UseDifferentMerchantBaseOnCardCurrency = 71501

    ''' <summary>
    ''' 80013 is the lowest key here. 80000 to 80012 have no member.
    ''' </summary>
    Inventory_Counts_CheckForOpenTransfers = 80013
    ''' <summary>
    ''' The Inventory_Counts_ run 80013 to 80020 includes Inventory_Adjustments_DisplayMetricUnits
    ''' at 80017, so it is not all one prefix.
    ''' </summary>
    Inventory_Counts_CheckForOpenOrders = 80014
    Inventory_Counts_AllowCustomCounts = 80015
    Inventory_Counts_DisplayMetricUnits = 80016
    Inventory_Adjustments_DisplayMetricUnits = 80017
    Inventory_Counts_PromptForDateTime = 80018
    Inventory_Counts_ShowSuggestedCount = 80019
    Inventory_Counts_LastCountMessageDays = 80020

    'Ordering Configs
    Ordering_AllowDefaultOrderQuantity = 80501
    ''' <summary>
    ''' Separate key from StockCount_CheckOpenTransfers (203) and
    ''' Inventory_Counts_CheckForOpenTransfers (80013).
    ''' </summary>
    Ordering_CheckOpenTransfers = 80502
    ''' <summary>
    ''' Open-order checks exist at 80014 for counts and here at 80503 for ordering. Draft counts
    ''' have a further key at 80521.
    ''' </summary>
    Ordering_CheckOpenOrders = 80503
    Ordering_DuplicateOrderToleranceCheck = 80504
    Ordering_MarkItemsForReview = 80505
    Ordering_MaxDaysInTheFuture = 80506
    Ordering_CorrectOnHand_DisplayMetricUnits = 80507
    Ordering_AllowAccessToMaintainOrderGuide = 80508
    Ordering_AllowAccessToOrderSettings = 80509
    Ordering_PromptUserForCoverUntilDate = 80510
    Ordering_AlertForNegativeOnHand = 80511
    Ordering_CheckMultiOrderItemRatios = 80512
    Ordering_ScheduledOrders_PreviousOrderThreshold = 80513

    Ordering_HoursBeforeDraftExpires = 80514
    Ordering_AllowAccessToSetupScheduledOrders = 80515
    Ordering_LookForwardInMinutesToAutoCreateOrders = 80516
    Ordering_AlertForKeyItems = 80517
    Ordering_UseProcessingTimes = 80518
    Ordering_CanUpdateSafetyStock = 80519
    Ordering_CalculateMinMax = 80520
    Ordering_CheckOpenOrdersForDraftCounts = 80521


    'Ordering Receiving configurations
    Ordering_ReceivingConfiguration_ShowSelectAllCheckbox = 81000
    Ordering_ReceivingConfiguration_ClearDefaults = 81001

    'Events
    Events_AllowAccessToManageEvents = 83500
    ''' <summary>
    ''' The calendar colour keys are 83502, 83503 and 83505. The sales item events access key at
    ''' 83504 breaks the run.
    ''' </summary>
    Events_NumberOfPastDaysAvailableForSelection = 83501
    Events_AutoEventsCalenderColor = 83502
    Events_ManualEventsCalenderColor = 83503
    Events_SalesItemEvents_CanAccess = 83504
    Events_SalesItemEventsCalenderColor = 83505

    'Transfers
    Transfers_AllowAccessToTransfers = 84000
    ''' <summary>
    ''' AllowAccess keys are spread over 2719, 80508, 80509, 80515, 83500, 84000, 84500-84507,
    ''' 85000, 85001, 85500, 100050 and 103003.
    ''' </summary>
    Transfers_AllowPartialTransferReceive = 84001

    'Mobile Administration PVM 84500-84999
    MobileAdmin_InventoryItems_AllowAccessToItemMaintenanceInventoryView = 84500
    MobileAdmin_DownloadCenter_AllowAccessToDownloadCenterView = 84501
    MobileAdmin_ItemMaintenance_DisplayBuildToColumn = 84502
    MobileAdmin_ItemSettings_AllowAccessToItemSettingsView = 84503
    MobileAdmin_ItemActivity_AllowAccessToItemActivityView = 84504
    MobileAdmin_ItemMaintenance_DisplayProcessingTimes = 84505
    MobileAdmin_ItemMaintenance_DiscontinuePeriod = 84506
    MobileAdmin_EmployeeSetup_AllowAccess = 84507
    MobileAdmin_MaxProcessingTimeHours = 84508

    ''' <summary>
    ''' These two values, 103017 and 103023, sit among the 84xxx keys in source but are
    ''' numerically above every Administration key. 103023 is the highest value in the enum, so
    ''' Enum.GetValues and Enum.GetNames return this member last. Source position says nothing
    ''' about where a member falls in those lists, which are sorted by value.
    ''' </summary>
    MobileAdmin_PaidInOut_DeliveryTipGLCode = 103017
    MobileAdmin_CustomerSales_CustomerNotRequiredForOutsideSales = 103023

    'Reporting
    Reporting_AllowAccessToReportPortal = 85000
    Reporting_AllowAccessToSalesSummary = 85001

    'Inventory
    Inventory_AllowAccessToFoodDonations = 85500

    '4538 
    Inventory_AdjustmentHistory_AllowPdfDownload = 85501

    'Mobile2
    Mobile2_AllowSSOToM2 = 86000
    Mobile2_EnableOrdering = 86001
    Mobile2_EnableInventoryTransfers = 86002

    ''' <summary>
    ''' Core_ServerManager_ at 90000-90007 is separate from ServerManager_ at 7500-7503.
    ''' </summary>
    Core_ServerManager_TradingDayTaskPopulateMissingTradingDay = 90000
    Core_ServerManager_QuestCancelSaleMediaType = 90001
    Core_ServerManager_QuestItemDiscountsEnabled = 90002
    Core_ServerManager_QuestItemDeletionEnabled = 90003
    Core_ServerManager_FixMarkerDateTimeFromPOS = 90004
    Core_ServerManager_MarginHoursToFixMarkerDateTime = 90005
    Core_ServerManager_SendBusinessDayChangedMessage = 90006
    Core_ServerManager_InventoryProcessCorrectBusinessDay_NumberOfDaysToSearchForward = 90007

    Core_POS_POSEndOfDayRegisterStatusCheckEnabled = 90500
    Core_POS_IntouchSendToPOSMenuPackages = 90501
    Core_POS_IntouchSendToPOSMenuPackagesTargetPath = 90502
    Core_POS_IntouchSendToPOSFileTypes = 90503
    Core_SystemSetup_UseFederationIDForSSO = 91000
    Core_SystemSetup_OnlyShowUserNameOnAuthorizer = 91001
    Core_SystemSetup_UserNameAlwaysEditable = 91002
    Core_SystemSetup_MultiSelector_ShowUngroupOption = 91003
    Core_SystemSetup_NoDaysBackForListStockValues = 91004
    Core_SystemSetup_DefaultDateType = 91005
    Core_SystemSetup_NoDaysForOpenDaySearch = 91006
    Core_SystemSetup_DefaultHelpType = 91007
    ''' <summary>
    ''' The help window height and width are 91008 and 91009. The other help keys sit at 91007,
    ''' 91010 and 91014.
    ''' </summary>
    Core_SystemSetup_HelpWindowHeight = 91008
    Core_SystemSetup_HelpWindowWidth = 91009
    Core_SystemSetup_HelpUseSecure = 91010
    Core_SystemSetup_MultiStoreSelectorDisplayShowClosedStores = 91011
    Core_SystemSetup_EmailNotificationSendCountCap = 91012
    Core_SystemSetup_MultiStoreSelectorShowClosedStoresByDefault = 91013
    Core_SystemSetup_HelpLabelVisible = 91014
    Core_SystemSetup_EnableUserBrand = 91015
    Core_SystemSetup_AutoNotificationAttachmentCompressionThreshold = 91016
    Core_SystemSetup_SaveFormInstance = 91017
    Core_SystemSetup_EnableFive9Webchat = 91018

    Core_PeriodClose_MaximumStores = 91500
    Core_PeriodClose_LockAutoGenerateTradingDayIfPeriodClose = 91501
    Core_PeriodClose_LockPopulateMissingMarkerIfPeriodClose = 91502
    Core_PeriodClose_GenerateEphemeralMissingDays = 91503
    Core_PeriodClose_UseStandardPeriodClose = 91504

    Core_Localization_UseTwoPlacesForMonth = 92000

    Core_Polling_PriorityAdjustHours = 92500
    Core_Polling_AdjustBackOffMinutes = 92501
    Core_Polling_InventoryQueueNumber = 92502
    Core_Polling_InventoryQueueNumberMOD = 92503
    ''' <summary>
    ''' SmartCache keys run from 92504 to 92508. The top-level maximum is 92505 and the top-level
    ''' keep count is 92508, three apart.
    ''' </summary>
    Core_Polling_SmartCacheMaxItems = 92504
    Core_Polling_SmartCacheMaxTopLevelItems = 92505
    Core_Polling_SmartCacheReanalyzeMinutes = 92506
    Core_Polling_SmartCacheDetailItemsToKeep = 92507
    Core_Polling_SmartCacheTopLevelItemsToKeep = 92508
    Core_Polling_DiscardTransactionsBeforeStoreOpenDate = 92509
    Core_Polling_SalesInjectionMessageType = 92510
    Core_Polling_HighPriorityMessageType = 92511

    'Administration
    'Inventory Items
    Administration_InventoryItems_ShowAddMultiItemOnLocalVendorWizard = 100000
    Administration_InventoryItems_ShowDiscontinueDateOverridden = 100001
    Administration_InventoryItems_ShowReportingUnit = 100002
    Administration_InventoryItems_DailyBalanceProcessing_HistoricalDaysToProcessForInitialization = 100003
    Administration_InventoryItems_DailyBalanceProcessing_HistoricalDaysToProcessForInventoryProcessing = 100004
    Administration_InventoryItems_DailyBalanceProcessing_HistoricalDaysToProcessForDailyTask = 100005
    Administration_InventoryItems_StockCountProcessing_WriteToVariancesTable = 100006
    Administration_InventoryItems_InventoryAdjustment_SendMessage = 100007
    Administration_InventoryItems_ShowUPTDepletionItemFlag = 100008
    Administration_InventoryItems_UseDailyStockBalanceForInventoryValuation = 100009
    Administration_InventoryItems_UseEntityItemClassCost = 100010
    Administration_InventoryItems_AutoEntityItemUnitUpdate = 100011
    Administration_InventoryItems_ShowPullFromStockroomFlag = 100012
    Administration_InventoryItems_ShowIngredientTypePicker = 100013
    Administration_InventoryItems_ModifierThreshhold = 100014
    Administration_InventoryItems_DailyBalanceProcessing_DataTableUpdateBatchSize = 100015
    Administration_InventoryItems_SubGroupAccountNumberValidation = 100016
    ''' <summary>
    ''' The RestrictHistorical keys use Administration_Inventory_, not
    ''' Administration_InventoryItems_, although they sit inside the 100000 run.
    ''' </summary>
    Administration_Inventory_RestrictHistorical_StockCount = 100017
    Administration_Inventory_RestrictHistorical_Transfers = 100018
    Administration_Inventory_RestrictHistorical_InventoryAdjustment = 100019
    Administration_Inventory_RestrictHistorical_Expense = 100020
    Administration_InventoryItems_DailyBalanceProcessing_EnableResetDailyStockProcessingWhenInsertTradingDay = 100021
    Administration_InventoryItems_DisallowNegativeUPTQty = 100022
    Administration_InventoryItems_ManagePerEntityCostChangeTolerance = 100023
    ''' <summary>
    ''' 100024 to 100049 have no member.
    ''' </summary>
    Administration_InventoryItems_AllowAccessToItemMaintenance = 100050
    Administration_InventoryItems_AllowExportofItemMaintenance = 100051
    Administration_InventoryItems_UseInFORMVendorItemAssignment = 100052

    ' TRANSFER'

    Administration_ShowItemsPerPageDropdown = 103021

    'Sales Items 100500
    SalesItems_StmExport_SendExportViaQueue = 100500


    'Vendors 101000
    VendorNoRequiredValidation = 101001
    ''' <summary>
    ''' Like VendorNoRequiredValidation at 101001, this key has no Administration_ prefix,
    ''' unlike 101003-101006.
    ''' </summary>
    AddVendorEntityItemToStandardOrder = 101002
    ''' <summary>
    ''' The Mandatory keys are their Show keys plus 2: unit translation maps 101003 to 101005, and
    ''' distribution centre maps 101004 to 101006.
    ''' </summary>
    Administration_Vendors_ShowUnitTranslation = 101003
    Administration_Vendors_ShowDistributionCenter = 101004
    Administration_Vendors_MandatoryUnitTranslation = 101005
    Administration_Vendors_MandatoryDistributionCenter = 101006

    'Entity Management 101500
    Administration_Entity_ShowGlobalStoreNumber = 101500
    Administration_Entity_StoreNumberValidationRegex = 101501
    Administration_Entity_ShowGeographicCity = 101502

    'Imports 102000
    Imports_GenerateVendorPricingNotification = 102000
    Imports_GenerateLastCostUpdateForInUseItemsReport = 102001
    Imports_ClearDiscontinueDateForDiscontinuedItemsOnASN = 102002
    Imports_OverwriteUserNameAndPasswordForExistingEmployees = 102003
    Imports_MakeUserNameUniqueForNewEmployees = 102004
    Imports_ClearOverrideEnabledFlagForDiscontinuedItemsOnVEIImport = 102005
    Imports_SetOrderQuantityToZeroForMissingASNItems = 102006
    Imports_TimeBetweenForecastCannibilisation = 102007
    Imports_ForecastingUpdateCacheForAllStores = 102008
    ''' <summary>
    ''' The all-stores forecasting cache key is 102008, with its per-query options at 102009 and
    ''' 102010.
    ''' </summary>
    Imports_ForecastingUpdateCacheForAllStores_DaysPerQuery = 102009
    Imports_ForecastingUpdateCacheForAllStores_OneItemPerQuery = 102010
    Imports_CreditNotes_ImportAsCreditMemos = 102011
    Imports_OverwriteUserNameForExistingEmployees = 102012
    Imports_RemoveAllSecurityGroupsForTerminatedEmployees = 102013
    'Import ASN Configs
    Administration_Imports_ASNSourceDirectory = 102014
    Administration_Imports_ASNProcessingDirectory = 102015
    Administration_Imports_ASNErrorDirectory = 102016
    Administration_Imports_ASNValidationXSDDocument = 102017
    Administration_Imports_ASNProcessingWaitWindow = 102018
    Administration_Imports_ASNValidationSourceFileSearchPattern = 102019
    Administration_Imports_ASNValidationVendorId = 102020

    Administration_Imports_ShowImportTypeOverflow = 102021

    Administration_Imports_MaintainEntityItemStockTake4UsingInventoryItemImport = 102022

    'Accounts 102500
    AccountingConfig_ShowSalesitemModifierTab = 102500
    ''' <summary>
    ''' 102500 uses the AccountingConfig_ prefix, while 102501 and 102502 use
    ''' Administration_Accounting_.
    ''' </summary>
    Administration_Accounting_AccountingConfigShowEntityOwnershipExport = 102501
    Administration_Accounting_AccountingConfigHideClosedStoresByDefault = 102502
    'V4Transfer
    Administration_AllowAccessToCustomerManagement = 103003

    ''' <summary>
    ''' The 103000-103023 numbers are spread across the file. 103000-103002 are here, 103003 is
    ''' just above, 103017 and 103023 are with the MobileAdmin keys, and 103021 follows the
    ''' Administration inventory item keys. Finding a free number in this range means checking
    ''' all of those places.
    ''' </summary>
    ManageRecipe_AddNewItemDisplayItemCodeInList = 103000
    ''' <summary>
    ''' The recipe keys here are 103000 to 103002. The RecipeManager_ keys at 197 and 380 are
    ''' separate.
    ''' </summary>
    ManageRecipe_AllowNestedBOMS = 103001
    Administration_Recipes_ShowItemCode = 103002
End Enum
