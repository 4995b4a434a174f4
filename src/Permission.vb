Public Class Permission
    ''' <summary>
    ''' These numbers share one bit space with Task. 1921 to 1923 are offsets 1 to 3 of word 30 (30
    ''' × 64 = 1920), that is bits 0 to 2. A Task member given one of these numbers would read and
    ''' write the same bit. Word 30 exists only in arrays of at least 31 words, as in the default
    ''' array and AllPermissions.
    ''' </summary>
    Public Enum WebServicePermissionEnum
        WebService_Loyalty_CanAccess = 1921
        WebService_Loyalty_CanPing = 1922
        WebService_Loyalty_CanAddCardAndCustomer = 1923
    End Enum

    ''' <summary>
    ''' Each value is a bit address: word value \ 64, bit (value Mod 64) - 1. Renumbering a member,
    ''' or giving a new member a number an older one used, changes which bit it reads. Words built
    ''' before the change would then answer for a different permission. Members are not in numeric
    ''' order, and only the value counts. With the default 31 words the highest value that can be
    ''' looked up is 1983.
    ''' </summary>
    Public Enum Task
        ''' <summary>
        ''' 0 is offset 0 of word 0, so its mask is CLng(0.5) = 0. HasPermission therefore returns
        ''' True for it on every Permission, including after ClearAll and on a Permission whose
        ''' words are all 0. Any other multiple of 64 would behave the same way, and no other member
        ''' of this enum uses one.
        ''' </summary>
        No_Permission_Needed = 0           ' Do not add any menu items with this value
        InventoryCount_CanAccess = 1
        View_MenuItem_TimeManage = 2    'Access to use Time Management
        ChangePassword_CanAccess = 3
        Reports_HOCanAccess = 4
        LeaseManager_CanAccess = 5
        Vendors_CanAccess = 6
        OrderManagenemt_CanAccess = 7
        Purchasing_CanAccess = 8
        Forecasting_CanAccess = 9
        View_MenuItem_AutoNotification = 10
        View_Menu_Stores = 11                     'For all Store Level Menu
        ProductionOptimiser_CanAccess = 12
        Security_AdministratorAccess = 13
        View_Menu_HeadOffice = 14                   'For all HO Level Menu
        View_Menu_StoreAdmin = 15  'May use this instead of YieldAnalysis Access or Online Analysis Access
        ContractManager_CanAccess = 16
        View_MenuItem_MasterFranchisee = 17
        CategorySetup_CanAccess = 18
        OrderPage_CanAccess = 19
        OrderingHowTo_CanView = 20
        WeeklyReturn_ShowInventory = 22
        Variance_CanAccess = 23
        CategorySales_CanAccess = 24
        SalesSummary_CanAccess = 25
        Remittance_CanAccess = 26
        UserManager_CanAccess = 27
        SalesItemManagement_CanAccess = 28
        View_MenuItem_InventoryItems = 29
        View_MenuItem_ManageReports = 30
        ' 31 < Do not change that, marking it obsolete to make it available for re-allocation in futur
        ListMaintenance_CanAccess = 32
        BusinessCalendar_CanAccess = 33
        SecurityGroups_CanAccess = 34
        FeeStructure_CanAccess = 35
        UnitSetup_CanAccess = 36
        ItemClassSetup_CanAccess = 37
        CurrencySetup_CanAccess = 38
        View_MenuItem_AdminReports = 39
        UserManager_CanCreate = 40
        Read_User = 41
        UserManager_CanUpdate = 42
        UserManager_CanDelete = 43
        UserManager_SecurityAccess = 44
        System_ChangeHistory = 45
        System_CrossHierarchy = 46
        System_CrossEntityLevel = 47
        WeeklyReturn_ShowFiscalYear = 48
        ReportsHOAdvanced_CanAccess = 49
        POSPolling_CanAccess = 50
        ReportsMiscAnalysis_CanAcess = 51
        Reports_CanAccess = 52
        Purchasing_CanAccessHOSupply = 53
        Purchasing_CanAccessHOReceivables = 54
        Budgets_CanAccess = 55
        System_InfoMaintenance = 56
        Reports_ManagementAccess = 57  'May use this instead of YieldAnalysis Access or Online Analysis Access
        CashUp_CanCreateDayOrWeekClose = 58
        BudgetsDaily_CanAccess = 59
        EmployeeManager_CanAccess = 60

        ' 61 < Do not change that, marking it obsolete to make it available for re-allocation in futur
        ' 62 < Do not change that, marking it obsolete to make it available for re-allocation in futur
        ' 63 < Do not change that, marking it obsolete to make it available for re-allocation in futur
        ' 64 < Do not change that, marking it obsolete to make it available for re-allocation in futur
        SalesItem_CanCreate = 65 '  < Do not change that, marking it obsolete to make it available for re-allocation in future
        SalesItem_CanUpdate = 66 '  < Do not change that, marking it obsolete to make it available for re-allocation in future
        Add_Delete_InventoryItem = 67
        Update_InventoryItem = 68
        View_Inventory_accounting = 69

        InventoryItem_CanUpdatePerEntity = 70
        InventoryItem_CanEditPerEntityInventoryCost = 71

        ' 72 < Do not change that, marking it obsolete to make it available for re-allocation in future
        ListMaintenance_CanCreateDelete = 73
        ListMaintenance_CanUpdate = 74
        BusinessCalendar_CanCreateDelete = 75
        BusinessCalendar_CanUpdate = 76
        FeeStructure_CanCreateDelete = 77
        FeeStructure_CanUpdate = 78
        ItemClassSetup_CanCreateDelete = 79
        ItemClassSetup_CanUpdate = 80
        CurrencySetup_CanCreateDelete = 81
        CurrencySetup_CanUpdate = 82
        CategorySetup_CanAddDelete = 83
        CategorySetup_CanUpdate = 84
        Add_Delete_AutoNotification = 85
        Update_AutoNotification = 86
        WeeklyReturn_AllowSubmitStoreData = 87
        InventoryItemByStore_CanAccess = 88
        InventoryItemByStore_CanSetCost = 89
        SalesItemByStore_CanSetPrice = 90
        ObleTia_Only = 91
        View_MenuItem_StoreDetailedSales = 92
        View_MenuItem_HODetailedSales = 93
        VideoMonitoring_CanAccess = 94
        StockTake_CanAccessEasyManager = 95
        WeeklyReturn_CanAccess = 96
        CashUp_CanAccess = 97
        SpotCheck_CanAccess = 98
        View_MenuItem_ManagementReport = 99
        ' Direct Debit(Billing Assistant)
        Cashup_CanAuthorise = 100
        Ordering_CanReturnOrder = 101
        Remittance_CanEditDeleteInvoice = 102
        LeaseManager_DefaultOnLogin = 103
        VideoMonitoring_CanAccessSetup = 104
        ExceptionManagement_CanAccess = 105
        OpsKPI_CanAccess = 106
        OpsSalesDashboard_CanAccess = 107
        Security_GroupAllowByStoreManager = 108
        View_MenuItem_StoreAdminUserManager = 109
        OpsYieldAnalysis_CanAccess = 110
        Reports_CanAccessOLAP = 111
        Reports_AccountExport = 112
        RemittanceManager_CanAcess = 113
        FeeManager_CanAccess = 114
        FuelUnmanned_CanAccess = 115
        SpashScreen_CanEdit = 116
        Roster_CanView = 117
        Roster_CanEdit = 118
        Roster_CanAdmin = 119
        Ordering_CanAccess = 120
        OrderingCentralProcessing_CanAccess = 121
        OrderingBlanketOrders_CanAccess = 122
        CustomisationSetup_CanAccess = 123
        StockAdjustment_CanAccess = 124
        ' 125 - 128 < removing unused bits 
        CashUp_AllowManagerAccess = 129
        ' MRS(MarketandPromo Central)
        'Promotions
        'Library
        'PromoEditSystemAllow
        MPC_CanEdit = 130
        MPC_CanEditMasterItems = 131  ' Changes to master item propergate to "Partial Edit" centrally setup ImportFiles (No propergation back or down)
        WorkFlow_CanEditAdmin = 132  ' Most other Task that mention WorkFlow in the name in the Javascript are using MEMCACHE while this one is not.
        ''' <summary>
        ''' The value, not its place in the list, fixes the bit: 152 is word 2, offset 24 (152 - 128
        ''' = 24), bit 23.
        ''' </summary>
        Transient = 152
        View_WorkFlow = 133
        Roster_ShowSalaries = 134
        Reports_CanAccessXSLTSetup = 135 ' MRS(Customise Setup in HO Administration) Bypass by this Task or the overseas Customzation_canAccess
        'Marketing Standard
        Allow_Library_Setup = 136 ' MRS( Setup tab in MPC) Bypass by this Task
        Allow_Library_Purchase = 137 ' MRS(Purchases tab in MPC) Bypass by this Task
        Allow_Library_ImageDownload = 138 ' MRS(Library Tab Image Download button in MPC) Bypass by this Task
        Banking_CanView = 139
        Floatcount_CanView = 140
        Security_CanAccessAllGroups = 141
        Roster_CanAdminGlobal = 142
        Banking_CanAdminRelease = 143
        AttendanceManager_CanView = 144
        AttendanceManager_CanEdit = 145
        AttendanceManager_CanAuthorise = 146
        AttendanceManager_CanUnauthorise = 147
        AttendanceManager_CanEditActualTime = 148
        CashUp_CanCreate = 149
        'Version Control
        VersionControl_CanView = 150
        VersionControl_CanEdit = 151
        ' Recipe Manager
        RecipeManager_CanView = 153
        RecipeManager_CanEdit = 154
        ZoneManager_CanAccess = 155
        XSLTManager_CanManage = 156
        Roster_CanManageSalariedEmployees = 157
        SalesSummary_CanUnauthorise = 158
        GLAccountCode_CanAccess = 159
        AutoNotify_CanAccess = 160
        PurchaseOrderSetup_CanAccess = 161
        SalesSummaryHO_CanAccess = 162
        CookerSetup_CanAccess = 163
        CookerSetup_CanManageDefinitions = 164
        Calendar_CanAccess = 165
        Calendar_CanEdit = 166
        'Post SDD Projects
        ClonePOSDepartment_CanAccess = 167
        ManageTradingDays_CanAccess = 168
        DailyStoreControlInformation_CanView = 169
        DailyStoreControlInformation_CanEdit = 170
        SystemStatus_CanAccess = 171

        ' Entity Manager Sub role base UI permission. More Detail covered in GVC-1225.
        ' The Order of each sub role followed by their Child sub roles.
        EntityManager_FullAccess = 172
        EntityManager_Address_CanView = 173
        EntityManager_Address_CanEdit = 174
        EntityManager_Contacts_CanView = 175
        EntityManager_Contacts_CanEdit = 176
        EntityManager_FinancialInfo_CanView = 177
        EntityManager_FinancialInfo_CanEdit = 178
        EntityManager_FeesAndPayments_CanView = 179
        EntityManager_FeesAndPayments_CanEdit = 180
        EntityManager_Classification_CanView = 181
        EntityManager_Classification_CanEdit = 182
        EntityManager_TradingTimes_CanView = 183
        EntityManager_TradingTimes_CanEdit = 184
        EntityManager_Labour_CanView = 185
        EntityManager_Labour_CanEdit = 186
        EntityAccountsLink_CanAccess = 187

        StoresTransfer_CanAccess = 188
        StoresStockCount_CanChange = 189
        ''' <summary>
        ''' 492 is word 7, offset 44 (7 × 64 = 448), bit 43. It sits among values near 190 but is
        ''' stored far from them.
        ''' </summary>
        StoresStockCount_CanDelete = 492
        ' Manager Shift Rate
        ManagerShift_CanAccess = 193
        ManagerShift_CanEditRate = 194

        StoresTransfer_CanEditPrices = 195
        StoresTransfer_CanReceiveTransfer = 196
        StoresTransfer_CanCancelTransfer = 197
        StoresTransfer_CanReturnTransfer = 198
        StoresTransfer_CanDeclineTransfer = 314

        DashBoard_CanAccess = 199
        DashBoard_FullControl = 200
        DashBoard_CanEditAboveStoreMessage = 201
        DashBoard_CanEditStoreMessage = 202

        XSLTExport_CanAccess = 203
        XSLTExport_FullControl = 204
        XSLTExport_CanSelectExportManagers = 205
        XSLTExport_CanExportPendingDays = 206

        VendorsLocal_CanAccess = 207
        Localisation_CanEdit = 208

        AttendanceManager_CanAuthoriseOverlappingShift = 209


        ManageContacts_CanView = 210
        ManageContacts_CanEdit = 211


        EmployeeTransfer_CanAccess = 212

        Authoriser_CanRelease = 213
        Authoriser_FullControl = 214

        CashUp_CanDelete = 215
        CashUp_CanDeleteStartingFloat = 216
        CashUp_CanAccessBlindCount = 217

        EnterpriseOrdering_CanAccess = 218
        ItemOrderSetup_CanAccess = 219

        UserManager_CanAccessMultiStore = 220

        ComboRecognition_CanView = 221
        ComboRecognition_CanEdit = 222

        AccountingConfig_CanView = 223
        AccountingConfig_CanEdit = 224
        AccountingConfig_CanCreateExport = 225
        AccountingConfig_CanAddEntity = 226

        DownloadManager_CanAccess = 227
        DownloadManager_CanViewAllReportsInStore = 228

        Employees_CanViewBankingDetails = 229
        Employees_CanViewVisaDetails = 230

        SalesBudget_CanView = 231
        SalesBudget_CanEdit = 232

        AuditLogviewer_CanView = 233

        StoresStockCount_CanOverrideApplyDate = 234
        Styles_CanManage = 235
        Forecasting_CanViewAdminMode = 236
        WorkFlow_CanCreate = 237

        Forecasting_CanViewProjectedColumn = 238
        AttendanceManager_CanViewSalesPerHour = 239

        DataMining_CanAccess = 240
        Employees_CanViewAndUpdateSecurityOptions = 241

        ' Fulfilment
        FulfillmentCentre_CanAccess = 242
        FulfillmentCentre_CanFulfill = 243
        FulfillmentCentre_CanApproveReject = 244


        Production_CanAccess = 245
        Production_CanProduce = 246
        ' 247 < Do not change that, marking it obsolete to make it available for re-allocation in future

        InventoryItemWizard_CanAccess = 248
        InventoryItemWizard_CanEdit = 249


        DataImportTaskManager_CanAccess = 250


        CashReconciliation_AllowUnauthorised = 251

        ProjectionSetupWizard_CanAccess = 252

        Scehduled_Order_CanDelete = 257

        Forecast_CanAccess = 258
        Forecast_AdjustmentInfo_CanView = 259
        Forecast_Scale_CanEdit = 260
        Forecast_Fixed_CanEdit = 261
        Forecast_Override_CanEdit = 262
        Forecast_Promotion_CanEdit = 263
        Forecast_SpecialEvent_CanEdit = 264
        Forecast_MarkSpecialEvent_CanEdit = 265
        ''' <summary>
        ''' 269 and 273 appear among 258 to 266, so the numbers between them are not free. Check the
        ''' whole enum before taking a number.
        ''' </summary>
        Forecast_Promotion_CanEditMultiStore = 269
        Forecast_Scale_CanEditMultiStore = 273
        ProjectionSetupWizard_CanEdit = 266

            BillingAssistantWizard_CanAccess = 267
        SystemNumberRanges_CanAccess = 268

            DataImportMapping_CanAccess = 270
        DataImportMapping_CanCreate = 271
        DataImportMapping_CanAddEntity = 272


        Reports_SpecialReports = 274


        CharacteristicAdmin_CanAccess = 275

            Characteristics_CanEditCharacteristics = 276  'Controls Right to edit each characteristic assigned to Characteristic Administration Role
        Characteristics_CanAddAndDeleteCharacteristics = 277 ' Controls whether can Add or delete Characteristic
        Characteristics_CanEditValues = 278
        Characteristics_CanAddAndDeleteValues = 279

        WorkFlow_CanOverride = 280
        PettyCashRecon_CanEditGLCodeTax = 281

        Help_CanEdit = 282

        ' GVC-452

        PriceTemplate_CanAccess = 283

        ' GVC-453

        PriceTemplate_CanEditGlobalTemplates = 284

        ' Get-System-550 
        ' This will only control access and editing ability since all views are backed by CRUD operations with the database.

        PriceTemplate_CanEditZoneTemplates = 285

        ' GVC - 454

        PriceTemplate_CanEditStoreTemplates = 286

        VendorWizard_CanAccess = 287

        ' GVC - 455

        AttendanceManager_CanEditBreaks = 288

        Employees_CanSetIposAdministrator = 289

        ' GVC - 456

        PriceTemplate_CanAccessSetStoreTemplate = 290
        PriceTemplate_CanAccessBuildTemplate = 291
        PriceTemplate_CanAccessReviewTemplate = 292
        PriceTemplate_CanAccessPosSetup = 293

        BillingAssistantWizard_DirectDebit_CanDelete = 294

        ChangePassword_CanUpdateUsername = 295

        Forms_CanManage = 296
        Forms_CanProcess = 297

        SortLocationManage = 298

        Employees_CanAssignNewPosId = 299

        EntityManager_CanEditStoreFloat = 300

        InventoryItem_CanViewRestrictedOrderItem = 301

        Import_CanAccess = 302

        Ordering_CanCorrectReceiveQty = 303

        SalesItemBudgets_CanAccess = 304
        SalesItemBudgets_CanEditQty = 305
        SalesItemBudgets_CanEditAmount = 306
        SalesItemBudgets_CanEditBulk = 307

        MultiItemWizard_CanAccess = 308

        ' GVC-457

        HandHeld_CanAccess = 309
        HandHeld_ManagerAccess = 310

        ' GVC-469

        CheckList_CanEdit = 311

        ' GVC-465

        Ordering_CanEditApplyDate = 312

        StockCount_CanEditApplyDate = 313

        ImportTypeConfig_CanAccess = 315

        LabourSetup_Global = 321
        LabourSetup_Zone = 322
        LabourSetup_Entity = 323
        LabourSetup_ViewInherited = 324
        LabourSetup_OverrideInherited = 325
        LabourSetup_MaintainRuleAttributes = 326
        UnitOfMeasure_CanMaintain = 327

        Vendors_CanMaintain = 328

        ConfigurationManager_CanAccess = 329

        ManagePeriodClose_CanAccess = 330

        ForecastAdjustmentManager_CanAccess = 331
        PosControl_CanAccess = 332

        AuditLog_CanView_AttendanceLogs = 333
        AuditLog_CanView_CashManagementLogs = 334
        AuditLog_CanView_ConfigurationManagerLogs = 335
        AuditLog_CanView_DashboardLogs = 336
        AuditLog_CanView_DataImportLogs = 337
        AuditLog_CanView_FeeManagementLogs = 338
        AuditLog_CanView_FulfillmentLogs = 339
        AuditLog_CanView_GenericCostLogs = 340
        AuditLog_CanView_InventoryLogs = 341
        AuditLog_CanView_LiveLinkLogs = 342
        AuditLog_CanView_OrderingLogs = 343
        AuditLog_CanView_PettyCashLogs = 344
        AuditLog_CanView_ProductionLogs = 345
        AuditLog_CanView_SalesItemLogs = 346
        AuditLog_CanView_SystemAdminLogs = 347
        AuditLog_CanView_WorkflowLogs = 348
        ''' <summary>
        ''' 509, 500 and 501 are written out of order among the 333 to 349 audit-log entries. Their
        ''' bits are in word 7 (509) and word 7 (500, 501), not next to the others.
        ''' </summary>
        AuditLog_CanView_Loyalty = 509
        AuditLog_CanView_WebServiceLogs = 500
        AuditLog_CanView_Forecast = 501
        Forecast_CanMaintainAboveStoreAdjustments = 349

        SalesBudget_CanDelete = 350
        SalesBudget_CanTransfer = 351
        SalesBudget_CanImport = 352

        DaySegments_CanAccess = 353

        HelpDesk_Banking_Unauthorize = 354
        ManageTravelPath_CanAccess = 355
        EntityManager_StoreLayout_CanView = 356
        EntityManager_StoreLayout_CanEdit = 357

        ' Manage Travel Path
        ManageTravelPath_CanAddLocation = 358
        ManageTravelPath_CanDeleteLocation = 359
        ManageTravelPath_CanMoveLocation = 360
        ManageTravelPath_CanAddItem = 361
        ManageTravelPath_CanDeleteItem = 362
        ManageTravelPath_CanMoveItem = 363
        ManageTravelPath_CanCloneTravelPath = 364
        ManageTravelPath_CanRenameLocation = 365
        ManageTravelPath_CanChangeLocationStatus = 366

        BasketAnalysis_CanAccess = 367
        BasketAnalysis_CanAddEditClassifications = 368
        BasketAnalysis_CanAddEditClassificationItems = 369

        Workflow_CanRollbackEntireWorkflow = 370

        ' The following replace the R2 permissions in GVC-654
        LabourScheduler_CanView = 371
        LabourScheduler_CanEdit = 372
        TimeAndAttendance_CanViewShifts = 373
        TimeAndAttendance_CanEditShifts = 374
        TimeAndAttendance_CanAuthorise = 375
        ''' <summary>
        ''' 377 and 376 are listed in swapped order; each still reads its own bit.
        ''' </summary>
        TimeAndAttendance_CanUnauthorise = 377
        Workflow_CanRollbackIndividualTasks = 376
        TimeAndAttendance_CanEditBreaks = 378
        TimeAndAttendance_CanViewActualTimes = 379
        TimeAndAttendance_CanViewPayRate = 380
        TimeAndAttendance_CanViewAbsences = 381
        TimeAndAttendance_CanAccessExports = 382

        ManageTravelPath_CanRemoveNewItemsFormTravelPath = 385
        ' V1682
        ManageTravelPath_CanAcceptNewItemsOnTravelPath = 386

        Ordering_CanViewItemCost = 387
        Ordering_CanEditItemCost = 388
        Ordering_CanViewItemTax = 389
        Ordering_CanEditItemTax = 390

        PeriodClose_Enable = 391
        AuditLog_CanView_PeriodCloseLogs = 393
        Ordering_CanCreateSalesOrder = 392

        ' V2911 - Item Tab Group Rights
        EntityItem_CanViewSpotCheck = 394
        EntityItem_CanEditSpotCheck = 395
        EntityItem_CanViewDailyCount = 396
        EntityItem_CanEditDailyCount = 397
        EntityItem_CanViewWeeklyCount = 398
        EntityItem_CanEditWeeklyCount = 399
        EntityItem_CanViewMonthlyCount = 400
        EntityItem_CanEditMonthlyCount = 401
        EntityItem_CanViewPeriodCount = 402
        EntityItem_CanEditPeriodCount = 403
        EntityItem_CanViewWaste = 404
        EntityItem_CanEditWaste = 405
        EntityItem_CanViewStockTake = 406
        EntityItem_CanEditStockTake = 407
        EntityItem_CanViewEasyOrder = 408
        EntityItem_CanEditEasyOrder = 409
        EntityItem_CanViewVarianceCheck = 410
        EntityItem_CanEditVarianceCheck = 411
        EntityItem_CanViewInUse = 412
        EntityItem_CanEditInUse = 413
        EntityItem_CanViewInventoryCost = 414
        EntityItem_CanEditInventoryCost = 415
        EntityItem_CanViewCountFrequency = 416
        EntityItem_CanEditCountFrequency = 417
        EntityItem_CanViewTracking = 418
        EntityItem_CanEditTracking = 419
        EntityItem_CanViewBuildtoLevels = 420
        EntityItem_CanEditBuildtoLevels = 421
        EntityItem_CanViewBuildtoLevel = 422
        EntityItem_CanEditBuildtoLevel = 423
        EntityItem_CanViewMaxLevel = 424
        EntityItem_CanEditMaxLevel = 425
        EntityItem_CanViewMinLevel = 426
        EntityItem_CanEditMinLevel = 427
        EntityItem_CanViewReorderLevel = 428
        EntityItem_CanEditReorderLevel = 429

        RuleSetup_CanViewRuleSetup = 430

        InventoryItemMultiStoreSetup_CanAccess = 431

        InventoryItemWizard_CanCreateAccessEditBaseInfo = 432
        InventoryItemWizard_CanAccessBaseInfo = 433
        InventoryItemWizard_CanAccessSetVendors = 434
        InventoryItemWizard_CanAccessSetStores = 435
        InventoryItemWizard_CanAccessStoreDetails = 436
        InventoryItemWizard_CanEditBaseInfo = 437
        InventoryItemWizard_CanEditSetVendors = 438
        InventoryItemWizard_CanEditSetStores = 439

        System_CanLogonAsWebService = 440

        EntityManager_FinancialInfo_CanEditSameOwner = 441

        Ordering_CanViewLocalVendorItemCost = 442
        Ordering_CanEditLocalVendorItemCost = 443

        EntityItem_CanViewSalesItemType = 444

        AuditLog_CanView_SystemRuleLogs = 449


        ReconciliationSetup_CanAccess = 450

        ' GVC 777

        PettyCash_CanAccess = 451
        InvoiceReconciliation_CanAccess = 452

        ManageSeasons_CanAcess = 453 ':GVC-778

        'fuelManagement
        FuelManagement_CanAccess = 454
        FuelManagement_CanAuthorise = 455
        FuelManagementEvent_CanEditTankDip = 456
        FuelManagementEvent_CanDeleteTankDip = 457
        FuelManagementEvent_CanAddTankDip = 458

        EntityItem_CanViewOnHandQuantity = 459
        EntityItem_CanEditInUseWithQuantity = 460
        FuelManagement_CanUnAuthorise = 461

        FuelManagementEvent_CanEditDelivery = 462
        FuelManagementEvent_CanDeleteDelivery = 463
        FuelManagementEvent_CanAddDelivery = 464

        FuelManagementEvent_CanEditPumpTest = 465
        FuelManagementEvent_CanDeletePumpTest = 466
        FuelManagementEvent_CanAddPumpTest = 467

        FuelManagementEvent_CanEditMeterReading = 468
        FuelManagementEvent_CanDeleteMeterReading = 469
        FuelManagementEvent_CanAddMeterReading = 470

        FuelManagementEvent_CanEditManualMeterReading = 471
        FuelManagementEvent_CanDeleteManualMeterReading = 472
        FuelManagementEvent_CanAddManualMeterReading = 473

        FuelManagementEvent_CanEditPriceChange = 474
        FuelManagementEvent_CanDeletePriceChange = 475
        FuelManagementEvent_CanAddPriceChange = 476
        FuelManagementConfig_CanAccess = 477

        'GVC-785
        AuditLog_CanView_FuelManagementLogs = 478

        ' GVC-779
        Customer_CanAccess = 479

        Cashup_AddRemoveFloatButton_CanEdit = 480

        AssetManagement_CanViewAssetRegister = 481
        AssetManagement_CanViewWorkOrderMaintenance = 482

        ManageOrderGuide_CanAccess = 483
        ManageOrderGuide_CanOverrideItemSettings = 484

        ' GVC-364
        EntityItem_CanEditSafetyStock = 485
        EntityItem_CanViewSafetyStock = 486

        ' GVC-365
        EntityItem_CanEditAutoOrderType = 487
        EntityItem_CanViewAutoOrderType = 488

        ' GVC-366
        EntityItem_CanEditUPT = 489
        EntityItem_CanViewUPT = 490

        'GVC-130
        ScheduledOrder_CanEditDate = 491


        'GVC-800
        EntitySalesItem_CanViewWaste = 493
        EntitySalesItem_CanEditWaste = 494

        'GVC-879
        AssetManagement_CanEditCondemnationInformation = 495

        'GVC-878
        AssetManagement_CanApproveOrDeclineHoldWorkOrders = 496

        'GVC-795
        Loyalty_CanAuthorisePoints = 497

        'GVC-967
        Loyalty_CanAuthoriseBenefits = 498

        'GVC-718
        Loyalty_CanAdminister = 499

        ' GVC-252
        FuelManagementEvent_CanEditPumpRollover = 502
        FuelManagementEvent_CanDeletePumpRollover = 503
        FuelManagementEvent_CanAddPumpRollover = 504
        FuelManagementEvent_CanEditPumpSwapOut = 505
        FuelManagementEvent_CanDeletePumpSwapOut = 506
        FuelManagementEvent_CanAddPumpSwapOut = 507

        ' GVC-1147 - Invoice Reconciliation
        InvoiceReconciliation_CanUnauthorise = 508

        Loyalty_CanBatchActivateCards = 513
        AuditLog_CanView_SalesAdjust = 514

        ' GVC-969
        AuditLog_CanView_CalendarLogs = 515

        ' GVC-1211
        Work_Order_Contractor_Actions_CanEdit = 516
        Work_Order_Visits_CanDelete = 517
        Work_Order_InvoicesCreditNotes_CanEdit = 518

        AuditLog_CanView_InvoiceReconciliation = 519

        PricingUpdate_CanAccess = 520

        SystemStatus_CanDeleteSales = 521

        Employees_CanUpdateEmployeeAtNonBaseStore = 522

        EntityManager_StoreIPAddress_CanEdit = 523

        ' GVC-1200
        InventoryItem_CanAuthorisePerEntityInventoryCost = 524
        LabourSetup_CanAccessPositionMaximums = 525
        LabourSetup_CanAccessWorkAreaTemplateSetup = 526

        EntityItem_CanOverrideLockedItems = 527

        'GVC-1310
        CreditMemo_CanAccessAdminClaimTypeSetup = 528
        CreditMemo_CanAccessClaimManager = 529
        CreditMemo_HeadOfficeAccess = 530

        'GVC-1270
        Forecast_CanEditWeek = 531

        ' GVC-1319 - Multiple Cashier Banking
        CashUp_AllowCashierFunctions = 532

        'GVC-788
        AttendanceApproval_CanAccess = 533

        ' GVC-1319 - Workflow Banking. TFS #5954 (GetSystem-2345)
        OnAccountSales_CanAccess = 534

        'GVC-1441
        Banking_CanAuthorize = 535
        FloatCount_CanAuthorize = 536

        SystemStatus_ShowInjectSales = 537

        ' GVC-1649
        Ordering_ReceiveTabCanAddItem = 538

        ReportMultiViewer_CanViewGenerateColumn = 539

        AuditLog_CanView_CreditMemo = 540

        'GVC-1412
        DataValidation_CanAccessDataValidationManager = 541

        ' GVC-1791
        LabourScheduler_CanUnConfirmSchedule = 542

        ' GVC-1852
        EntityItem_CanViewTax = 543
        EntityItem_CanEditTax = 544

        'GVC-1523
        HOCashRecon_CanAccess = 545

        ' GVC-1967
        ReportDefault_CanAccess = 546

        'GVC-1841
        SystemMonitor_CanAccess = 547

        'GVC-1995
        DataAnalysis_CanAccess = 548

        StockCount_CanChangeAfterPeriodEnd = 549

        ' V1666
        AuditLog_CanView_OfflineClient = 550

        ' GetSystem-1949
        HO_VendorEntityItem_VendorPriceList_CanAccess = 551
        HO_VendorEntityItem_PerStore_CanAccess = 552
        HO_VendorEntityItem_PreferredVendor_CanAccess = 553
        HO_VendorEntityItem_PerStore_CanViewVendorDetails = 554
        HO_VendorEntityItem_PerStore_CanAddItem = 555
        HO_VendorEntityItem_PerStore_CanSetLastCost = 556
        HO_VendorEntityItem_PerStore_CanEditMultiOrderItem = 557
        HO_VendorEntityItem_PerStore_CanViewVendorEntityItemDetails = 558
        HO_VendorEntityItem_PerStore_CanDeleteVendorEntityItem = 559
        HO_VendorEntityItem_PerStore_CanEditVendorEntityItemPerformStockCount = 560


        Loyalty_Customer_CanUseMerchantServiceForExternalData = 561
        Loyalty_Customer_CanAccessLoyaltyManagerValidDays = 562
        Loyalty_Customer_CanAccessLoyaltyManagerExceptions = 563
        Loyalty_Customer_CanAccessLoyaltyManagerProducts = 564
        Loyalty_Customer_CanAccessLoyaltyManagerSchemeLevels = 565
        Loyalty_Customer_CanAccessLoyaltyManagerPointsScheme = 566
        Loyalty_Customer_CanAccessLoyaltyManagerPointsFlags = 567
        Loyalty_Customer_CanAccessLoyaltyManagerFlagsMatrix = 568
        Loyalty_Customer_CanAccessLoyaltyManagerMembership = 569
        Loyalty_Customer_CanAccessLoyaltyManagerOffers = 570
        Loyalty_Customer_CanAccessLoyaltyManagerBenefits = 571


        Reporting_PurchaseOrder_ShowUnitCost = 572
        StockCount_CanOverrideWeeklyCountLimit = 577

        Loyalty_Customer_CanEditCustomerDetails = 578

        AssetManagement_AssetFilter_CanViewAll = 579
        Loyalty_CanAddPoints = 580
        Loyalty_CanAddBenefits = 581

        InventoryCount_CanViewAutoGeneratedStockCounts = 582

        SystemStatus_CanViewSystem = 583
        SystemStatus_CanViewClosePeriods = 584
        SystemStatus_CanViewCache = 585
        SystemStatus_CanViewReports = 586
        SystemStatus_CanViewLabour = 587

        Ordering_CanOverrideExtPriceEditLock = 588

        Loyalty_Customer_Details_CanEditCustomerStore = 589

        Ordering_CanCorrectReceiveQtyAfterConfigNumberDays = 590

        ExternalTenant_CanAccess = 591

        BasketSearch_CanAccess = 592

        LoyaltyCustomer_CanAdjustPendingCounter = 593

        Ordering_CanEditInvoiceNumber = 594

        Ordering_CanCorrectReceivePrice = 595

        Labor_TimeAndAttendance_CanAddShiftManually = 596

        Ordering_CanViewReturnMode = 597
        Ordering_CanReturnEntireOrder = 598
        Ordering_CanChangeApplyDate = 599

        ' GVC-2279
        CashUp_CanEditFinancialGroupAmount = 600

        ' GVC-2881
        Banking_CanEditFinancialGroupAmount = 601

        ReportSelector_CanAssignSecurityGroups = 602

        ' GVC-2951
        Labor_CanAccessTimeAndAttedanceLockPeriod = 603

        ' GVC-3117
        Employees_CanAccessAllInformationForNonHomeBaseEmployees = 604


        Inventory_Modifier_CanAccessModifierRules = 605

        ' GVC-3239
        PeriodClose_CanView = 606
        PeriodClose_CanAuthorize = 607
        PeriodClose_CanLockInvalidPeriods = 608
        PeriodClose_CanUnlockLockedPeriods = 609

        ' GVC-3392
        Loyalty_CanDelete_RewardsBenfits = 610

        'GVC-2896 
        LabourPlanSetup_CanView = 611

        'GVC-2884
        SphTicker_CanAccess = 612

        'GVC-4294
        LaborForecast_CanAccess = 613
        LaborLeaveReview_CanAccess = 614

        'GVC-3571
        GiftCard_CanView = 615
        GiftCard_CanEdit = 616
        GiftCard_CanAdd = 617

        'GVC-2396
        UserManager_CanEditEmployeeNumber = 618

        'GVC-4774
        BreakPolicyRule_CanEdit = 619

        'GVC-2898
        LaborLockdownOverride = 620
        WorkAreaSetup_CanAccess = 621

        'GVC-3078
        Labor_CanViewWages = 622

        'GVC-4923
        TransactionViewer_CanAccess = 623

        'GVC-2807
        SalesItem_CanEditItemCode = 624

        ' GVC-4628
        DLPSDisplay_CanView = 625

        ' GVC-5958
        EmployeeManager_CannotEditCardNumber = 626

        ' GVC-4705
        FloatCount_CanDelete = 627

        'DM-5389
        UserManager_CanRemoveEmployeeFromStore = 628

        'GVC-4956
        AuditLog_CanView_Recipe = 629


        ' GVC-2144
        EntityManager_Store_Address_CanView = 630
        EntityManager_Store_Address_CanEdit = 631
        EntityManager_Store_Contacts_CanView = 632
        EntityManager_Store_Contacts_CanEdit = 633
        EntityManager_Store_Classification_CanView = 634
        EntityManager_Store_TradingTimes_CanView = 635
        EntityManager_Store_TradingTimes_CanEdit = 636
        EntityManager_Store_StoreLayout_CanView = 641
        EntityManager_Store_StoreLayout_CanEdit = 642

        PeriodClose_CanRunPayrollExport = 643

        'GVC-5214
        AuditLog_CanView_DataAssurance = 644

        'GVC-2324
        ReferenceDataManager_CanAccess = 645

        'GVC-6173
        AbsenceReason_CanAccess = 646

        'GVC-3566
        HelpDeskSupport_CanAccess = 647

        'GVC-3377
        LabourSetup_CanAccessEmployeePriorities = 648

        ManageSalesBudget_CanViewForecastTransactionCount = 649
        ManageSalesBudget_CanViewForecastValue = 650
        ManageSalesBudget_CanEditForecastTransactionCount = 651
        ManageSalesBudget_CanEditForecastValue = 652

        'GVC-4730
        ManageCreditMemo_CanUnlockSubmittedClaim = 653

        'GVC-3539
        EntityManager_CanAccess = 654

        ' GVC-887
        ManageOrderGuide_CanCloneVendorEntityItems = 655

        ' GVC-4891
        Inventory_CanRecordHistoricalRecords = 656

        ' GVC-3335
        OnAccountSales2_CanAccess = 657
        OnAccountSales2_CanEdit = 658

        ' GVC-4486
        CreditMemo_CanAccessClaimAgainstDeliverySummary = 659


        InterfaceManager_CanAccess = 660

        ' GVC-4864
        LoyaltySimRefresh_CanView = 661

        ' GVC-7781
        StockAdjustmentProduction_CanAccess = 662
        StockAdjustmentPurchase_CanAccess = 663
        StockAdjustmentInventoryWaste_CanAccess = 664
        StockAdjustmentFinishedWaste_CanAccess = 665
        StockAdjustmentInternalUse_CanAccess = 666
        StockAdjustmentSampling_CanAccess = 667
        StockAdjustmentPurchaseReturn_CanAccess = 668

        ' GVC-4680
        LaborRules_CanAccess = 669

        ' GVC-7820
        SetupMenu_CanAccess = 670

        StockAdjustmentInventorySampling_CanAccess = 671

        ' GVC-7909
        AuditLog_CanView_Billing = 672

        'GVC-2902
        ContractPricing_CanAccess = 673

        ' GVC-8687
        AuditLog_CanView_ComparableStores = 674

        'DM-13131
        TimeAndAttendance_CanRequestHistoricLeave = 675

        'DM-13: Allow a manager to action a leave request submitted by an employee
        LaborLeaveReview_CanActionHistoricLeave = 676

        'DM-5809
        TimeAndAttendance_CanViewEmployeePayAmendments = 677

        'GVC-9054
        DayTrackReport_Actual_Or_Average_WageRate = 678

        ' GVC-4645
        AuditLog_CanView_CustomerSales = 700

        ''' <summary>
        ''' Values jump from 700 to 1217. 1217 is word 19, offset 1 (19 × 64 = 1216), bit 0.
        ''' </summary>
        Inventory_InventoryCount_CanView = 1217

        Inventory_TravelPath_CanUpdate = 1218

        'Reporting
        Reporting_Dashboard_CanView = 1219

        'LaborLeaveReview
        Labor_EmployeePortal_CanView = 1220

        'Inventory Transfers
        Inventory_Transfers_CanRequestTransferIn = 1221

        'Employee Portal - Time Card
        Labor_EmployeePortal_TimeCard_CanView = 1222

        'Employee Portal - Availability
        Labor_EmployeePortal_Availability_CanView = 1223

        'Employee Portal - My Details
        Labor_EmployeePortal_MyDetails_CanView = 1224

        ' Inventory/Adjust/Waste
        Inventory_Adjustment_Waste_CanView = 1225

        'Inventory/Ordering/ 
        Inventory_Ordering_CanView = 1226

        'Employee Portal - My Details
        Labor_EmployeePortal_MyDetails_CanUpdate = 1227

        'Employee Portal - Availability
        Labor_EmployeePortal_Availability_CanUpdate = 1228

        'Administration/ReportMeasures/Application
        Administration_ReportMeasures_Application_CanUpdate = 1229

        'Administration/ReportMeasures/Global
        Administration_ReportMeasures_Global_CanUpdate = 1230

        'Administration/ReportMeasures/Store'
        Administration_ReportMeasures_Store_CanUpdate = 1231

        'Employee Portal - My TimeOff
        Labor_EmployeePortal_MyTimeOff_CanView = 1232

        'inventory/InventoryCount/Can_View_Variance
        Inventory_InventoryCount_CanView_Variance = 1233

        'inventory/InventoryCount/Can_View_Review
        Inventory_InventoryCount_CanView_Review = 1234

        'inventory/InventoryCount/Can_Update_Cost
        Inventory_InventoryCount_CanUpdate_Cost = 1235

        ' Inventory - Ordering - Can Receive
        Inventory_Ordering_CanReceive = 1236


        ' Inventory - TravelPath - Spot Frequency (ByPass)
        Inventory_TravelPath_SpotFrequency_CanView = 1237

        ' Inventory - TravelPath - Daily Frequency (ByPass)
        Inventory_TravelPath_DailyFrequency_CanView = 1238

        ' Inventory - TravelPath - Weekly Frequency (ByPass)
        Inventory_TravelPath_WeeklyFrequency_CanView = 1239

        ' Inventory - TravelPath - Monthly Frequency (ByPass)
        Inventory_TravelPath_MonthlyFrequency_CanView = 1240

        ' Inventory - TravelPath - Periodic Frequency (ByPass)
        Inventory_TravelPath_PeriodicFrequency_CanView = 1241

        ' Inventory - Ordering - Can Create
        Inventory_Ordering_CanCreate = 1242

        'Inventory - TravelPath - CanDeleteItem
        Inventory_TravelPath_CanDeleteItem = 1243

        'Inventory - TravelPath - CanDeleteLocation
        Inventory_TravelPath_CanDeleteLocation = 1244

        'Employee Portal - MySchedule - CanViewTeamMembers
        Labor_EmployeePortal_MySchedule_CanViewTeamMembers = 1245

        'Loyalty - Customer - Can view gift card
        Loyalty_Customer_EGift_CanView = 1246

        'Employee Portal - Reporting - Audit Logs
        Employee_LaborLeaveAuditLog_CanView = 1247

        'Reporting
        Forecasting_CanView = 1248

        ' Administration - Comaparable Stores
        ComparableStores_CanView = 1249
        ComparableStores_CanEdit = 1250

        'Administration - DataLoad
        DataLoad_CanView = 1251

        'Forecasting
        Forecasting_PastDates_CanEdit = 1252

        'Inventory - Ordering - Place
        Inventory_Ordering_Place_CanView = 1253

        'Inventory - Ordering - Receive
        Inventory_Ordering_Receive_CanView = 1254

        'Forecasting - Can edit - (ByPass)
        Forecasting_CanEdit = 1255

        'Forecasting - History (ByPass)
        Forecasting_History = 1256

        'Forecasting - Reset (ByPass)
        Forecasting_Reset = 1257

        'Administration - Hierarchy
        Administration_Hierarchy_CanView = 1258

        'Administration - UserSetup
        Administration_UserSetup_CanView = 1259

        ' Employee Portal - MySchedule - CanView
        Labor_EmployeePortal_MySchedule_CanView = 1260

        ' Inventory - Ordering - Receive - correct recieve qty
        Inventory_Ordering_Receive_CanCorrect = 1261

        ' Inventory - Ordering - Replacing Changing ApplyDate Override
        Inventory_Ordering_CanChangeApplyDate = 1267

        ' Inventory - TransfersOut (bypass taskbit just referece folder name Transfers)
        Inventory_Transfers_CanCreateTransferOut = 1287

        ' Inventory - Ordering - AdminHistory - View tab
        Inventory_Ordering_AdminHistory_CanView = 1289

        ' DLPS - Bulk Prep
        Dlps_BulkPrep_CanView = 1290

        ' DLPS - Bulk Prep - Maintenance
        Dlps_BulkPrep_Maintenance_CanView = 1291

        ' Help - Help Articles
        Help_HelpArticles_CanView = 1292

        ' StockCount History
        Inventory_InventoryCount_History_CanView = 1293

        ' Inventory - change stockcount records
        Inventory_InventoryCount_CanChange = 1294

        ' Ordering Taskbit
        Inventory_Ordering_SuggestedQuantity_CanView = 1295

        'Settings Page tile - Vendor Configuration
        Administration_Settings_Vendor_CanAccess = 1296


        ' Inventory - Samples
        Inventory_Adjustment_Samples_CanView = 1297

        '' Inventory - Ordering - Place - cancel order
        Inventory_Ordering_CanCancelOrder = 1298

        ' Financial - ChangeFund Can Access
        Financial_ChangeFund_Can_Access = 1299

        ' Financial - ChangeFund Can View Menu Item
        Financial_ChangeFund_CanViewMenuItem = 1300

        ' Administration - DataExports
        Administration_DataExports_CanAccess = 1301

        'Forecasting - Promotions
        Forecasting_Promotions_CanView = 1302

        ' Administration - HSReExport
        Administration_HSReExport_CanAccess = 1303

        ' Administration - Get AWS Forecast access
        Administration_Get_AWS_Forecast_CanAccess = 1304

        ' Administration - Allow use whole zones
        Administration_HSReExport_UseZones = 1305

        'Administration - Settings - Vendor settings templates
        Administration_Settings_VendorSettingsTemplates_CanAccess = 1306
        'Administration - Settings - Reason Code Configuration
        Administration_Settings_Reason_Code_Configuration_CanAccess = 1307

        ' Auditlogs
        AuditLogs_CanView_Mobile = 1308

        ' Administration - Item maintenance
        Administration_ItemMaintenance_CanAccess = 1309

        ' Financials Dispatch
        Financial_Dispatch_CanAccess = 1310
        Financial_Dispatch_CanViewMenuItem = 1311

        ' Settings Notifications
        Settings_Notifications_CanAccess = 1312

        ' Financial - CashierSettlement Can Access
        Financial_CashierSettlement_CanAccess = 1313

        ' Financials - CashierSettlement Can View Menu Items
        Financial_CashierSettlement_CanViewMenuItem = 1314

        ' Inventory - Orderig - Zeroorder values
        Inventory_Ordering_ZeroOrderValues_CanAccess = 1315

        ' Forecasting - RawForecastValues
        Forecasting_RawForecastValues_CanView = 1316

        ' Forecasting - Manage events
        Forecasting_ManageEvents_CanAccess = 1317

        ' Financials - PaidInOut Can Access
        Financial_PaidInOut_CanAccess = 1318
        Financial_PaidInOut_CanViewMenuItem = 1319

        ' Financials - CashManagement Can Access
        Financial_CashManagement_CanAccess = 1321
        Financial_CashManagement_CanViewMenuItem = 1322

        ' Administration - Settings -  CustomCounts 
        Administration_Settings_CustomCounts_CanAccess = 1323

        ' Adminsitration - ManageVendorItemAssignment
        Administration_ManageVendorItemAssignment_Can_Access = 1324

        ' Administration_Settings_ManageEventSettings_
        Administration_Settings_ManageEventSettings_CanAccess = 1325

        ' Administration_Allocations_CanView
        Administration_Allocations_CanView = 1326

        ' Administration_PaidInOut_CanEditPastEvents
        Administration_PaidInOut_CanEditPastEvents = 1327

        ' Administration_CustomerManagement_CanView
        Administration_CustomerManagement_CanView = 1328

        ' Administration_OffsiteSalesManagement_CanView
        Administration_OffsiteSalesManagement_CanView = 1330

        ' Administration_Settings_DownloadCenter_CanView
        Administration_Settings_DownloadCenter_CanView = 1331

        ' Reporting_ReportPortal_CanAccess 
        Reporting_ReportPortal_CanAccess = 1332

        ' Administration_MaintainOrderGuide_CanAccess'
        Administration_MaintainOrderGuide_CanAccess = 1333

        ' Administration_MaintainOrderGuide_CanClone'
        Administration_MaintainOrderGuide_CanClone = 1334

        ' Administration_ItemSettings_CanCopyUPT'
        Administration_ItemSettings_CanCopyUPT = 1335

        ' Administration_ItemSettings_CanCopySafetyStock'
        Administration_ItemSettings_CanCopySafetyStock = 1336

        ' Administration_EndOfMonth_AllowAccess'
        Administration_EndOfMonth_AllowAccess = 1337


        ' Administration_Settings_CanEditBuildTo'
        Administration_Settings_CanEditBuildTo = 1338

        ' Administration_Settings_CanZeroSuggestedQuantity'
        Administration_Settings_CanZeroSuggestedQuantity = 1339

        Administration_Settings_EndOfMonthSetup_CanAccess = 1340

        'Financials customer sales 
        Financial_CustomerSales_CanAccess = 1341
        ''' <summary>
        ''' 1349 is listed next to 1341. 1342 to 1344, 1346, 1347 and 1364 are not used anywhere in
        ''' this list.
        ''' </summary>
        Financial_CustomerSales_CanViewMenuItem = 1349

        'Administration_ItemActivity_CanAccess
        Administration_ItemActivity_CanAccess = 1345

        'Administration_SplashPage_CanAccess 'blank allow all
        Administration_SplashPage_CanAccess = 1348

        'Administration_Settings_SetupScheduledOrdering_CanAccess
        Administration_Settings_SetupScheduledOrdering_CanAccess = 1350

        'Administration_HelpDeskScripts_CanAccess 
        Administration_HelpDeskScripts_CanAccess = 1351


        'Reporting_SalesSummary_CanAccess
        Reporting_SalesSummary_CanAccess = 1352

        'Administration_OrderGuideSupport_CanAccess
        Administration_OrderGuideSupport_CanAccess = 1353

        'Utilities_EmployeeSetup_CanAccess
        Utilities_EmployeeSetup_CanAccess = 1354

        'Forecasting_Dashboard
        Forecasting_Dashboard_CanAccess = 1355

        ' InformApi_GetWasteReasons_CanAccess
        InformApi_GetWasteReasons_CanAccess = 1357

        ' InformApi_GetWasteItem_CanAccess ' 9958
        InformApi_GetWasteItem_CanAccess = 1358

        ' InformApi_PostWasteItem_CanAccess ' 9958
        InformApi_PostWasteItem_CanAccess = 1359

        'InformApi_PostRegenerateForecast_CanAccess
        InformApi_PostRegenerateForecast_CanAccess = 1360

        'CacheProvider_CanAccess 'Made with Ninject to access the GetCacheProvider Method' Just allow everyone right now
        CacheProvider_CanAccess = 1361

        'Settings_UserPreferences_CanAccess
        Settings_UserPreferences_CanAccess = 1362

        ChangeFund_Edit_PaidInOut = 1363

        ' Administration_CloudLinkStatus_CanAccess
        Administration_CloudLinkStatus_CanAccess = 1365

        ''' <summary>
        ''' 1366 is word 21, offset 22, mask 2^21. It is the highest Task value, well inside the
        ''' default 31 words.
        ''' </summary>
        Administration_DailyChecksum_CanAccess = 1366
    End Enum

    ' GetSystem-9068
    ''' <summary>
    ''' Flags have changed. Now use new Permission Bits in the equiv. public enum located in Permission.
    ''' </summary>
    Public Enum XTask
        ''' <summary>
        ''' The numbers overlap Task's numbers but name different features. For example, 11 here is
        ''' Marketing_Library_Manager, while Task 11 is View_Menu_Stores. Casting an XTask value to
        ''' Task keeps the number, not the meaning.
        ''' </summary>
        Attendance = 1
        Attendance_Manager = 2
        Change_Password_Menu_Access = 3
        Reports_Head_Office_Menu_Access = 4
        Lease_Manager_Menu_Access = 5
        Vendors_Menu_Access = 6
        Order_Management_Menu_Access = 7
        Purchasing_Menu_Access = 8
        Forecasting_Menu_Access = 9
        Auto_Notification_Menu_Access = 10
        Marketing_Library_Manager = 11
        Production_Optimiser = 12
        Menu_Access_Access_All = 13
        Menu_Access_Head_Office = 14
        Menu_Access_Management = 15
        Contract_Manager_Menu_Access = 16
        Master_Franchisee_Menu_Access = 17
        Category_Setup_Menu_Access = 18
        Order_Menu_Access = 19
        Per_Entity_Menu_Access = 20
        Marketing_Online_Library = 21
        StockTake_Menu_Access = 22
        Marketing_Promotions = 23
        Marketing_Store_Payments = 24
        Marketing_Store_Accounts = 25
        ' 26 < Do not change that, marking it obsolete to make it available for re-allocation in future
        User_Manager_Menu_Access = 27
        Sale_Item_Menu_Access = 28
        Inventory_Item_Menu_Access = 29
        Reports_Manage_Menu_Access = 30
        Entity_Manager_Menu_Access = 31
        List_Maintenance_Menu_Access = 32
        Business_Calender_Menu_Access = 33
        Security_Menu_Access = 34
        Fee_Structure_Menu_Access = 35
        ' 36 < Do not change that, marking it obsolete to make it available for re-allocation in futur
        Item_Class_Setup_Menu_Access = 37
        Currency_Setup_Menu_Access = 38
        Reports_Admin_Menu_Access = 39
        User_Manager_Add_New = 40
        User_Manager_Read = 41
        User_Manager_Update = 42
        User_Manager_Delete = 43
        User_Manager_Security = 44
        System_Change_History = 45
        System_Cross_Hierarchy = 46
        System_Cross_Entity_Level = 47
        System_Show_Fiscal_Year_Selector = 48
        Reports_Advanced_Menu_Access = 49
        POS_Polling_Menu_Access = 50
        Misc_Analysis_Menu_Access = 51
        Reports_Stores_Menu_Access = 52
        Supply_Menu_Access = 53
        Receivables_Menu_Access = 54
        Budgets_Menu_Access = 55
        System_Info_Maintenance = 56
        Reports_Management_Authority = 57
        System_Security_Maintenance = 58
        ''' <summary>
        ''' This shares value 58 with System_Security_Maintenance, so the enum cannot tell the two
        ''' apart. Converting 58 back to a name may give either one.
        ''' </summary>
        Cash_Up_Day_Close_Allowed = 58
        Daily_Budgets_Menu_Access = 59
        Employee_Manager = 60
        ' 61 < Do not change that, marking it obsolete to make it available for re-allocation in futur
        ' 62 < Do not change that, marking it obsolete to make it available for re-allocation in futur
        ' 63 < Do not change that, marking it obsolete to make it available for re-allocation in futur
        ' 64 < Do not change that, marking it obsolete to make it available for re-allocation in futur
        Sale_Item_Add_or_Delete = 65   ' < Do not change that, marking it obsolete to make it available for re-allocation in future
        Sale_Item_Update = 66   ' < Do not change that, marking it obsolete to make it available for re-allocation in future
        Inventory_Item_Add_or_Delete = 67
        Inventory_Item_Update = 68
        Inventory_Item_View_Accounting_Info = 69
        Per_Entity_Update = 70
        Entity_Manager_Add_or_Delete = 71  ' < Do not change that, marking it obsolete to be able to identify the Store_Entity Add Or Delete Under Entity Manager in Zone Level
        Entity_Manager_Update = 72   ' < Do not change that, marking it obsolete to be able to identify the Store_Entity Edit /view Under Entity Manager in Zone Level
        List_Maintenance_Add_or_Delete = 73
        List_Maintenance_Update = 74
        Business_Calender_Add_or_Delete = 75
        Business_Calender_Update = 76
        Fee_Structure_Add_or_Delete = 77
        Fee_Structure_Update = 78
        Item_Class_Setup_Add_or_Delete = 79
        Item_Class_Setup_Update = 80
        Currency_Setup_Add_or_Delete = 81
        Currency_Setup_Update = 82
        Category_Setup_Add_or_Delete = 83
        Category_Setup_Update = 84
        Auto_Notification_Add_or_Delete = 85
        Auto_Notification_Update = 86
        Store_Data_Allow_Submit = 87
        Set_Price_Menu_Access = 88
        Set_Price_Update_Cost = 89
        Set_Price_Update_Price = 90
        ObleTia_Use_Only = 91
        Detailed_Sales_Item_Stores_Menu_Access = 92
        Detailed_Sales_Item_Head_Office_Menu_Access = 93
        Video_Monitoring_Head_Office_Menu_Access = 94
        Easy_Manager_Menu_Access = 95
        Weekly_Return_Menu_Access = 96
        Cash_Up_Menu_Access = 97
        Spot_Check_Menu_Access = 98
        Management_Report_Menu_Access = 99
        Cash_Up_Allowed_to_Authorise = 100
        Direct_Debit_Menu_Access = 101
        Direct_Debit_Edit_Acc_Link_Invoices = 102
        Version_Lease_Manager = 103
        Video_Monitoring_Store_Menu_Access = 104
        Exception_Management = 105
        Snapshot_KPIs = 106
        Sales_Dashboard = 107
        Group_Allowed_By_Store_Manager = 108
        Store_Admin_User_Manager = 109
        Yield_Analysis_Menu_Access = 110
        Online_Analyisis_Menu_Access = 111
        Accounts_Export_Menu_Access = 112
        Remittance_Manager = 113
        Fee_Manager = 114
        Unmanned_Fuel = 115
        Can_Edit_Splash_Page = 116
        Can_View_Roster = 117
        Can_Edit_Roster = 118
        Can_Admin_Roster = 119
        Online_Order_Menu_Access = 120
        Central_Order_Menu_Access = 121
        Blanket_Order_Menu_Access = 122
        Customisation_Menu_Access = 123
        Stock_Adjust = 124
        Can_Edit_MPC = 130
        Can_Edit_MPC_Master_Items = 131
        Can_Edit_WorkFlow_Admin = 132
        Can_View_WorkFlow = 133
        Allow_Library_Setup = 136
        Allow_Library_Purchase = 137
        Allow_Library_Image_Download = 138
        View_Banking = 139
        View_FloatCount = 140
        Access_All_Security_Groups = 141
        Can_Admin_Roster_Global = 142
        Banking_Administrator_Release = 143
        EntityManager_Allow_Changing_EntityOwner = 144
    End Enum


#Region "Shared Fields"

    'Note: always add new items to the end of the lists, to keep compatibility.

    ''' <summary>A permission which grants all possible permissions on all stores.</summary>
    Public Shared ReadOnly AllPermissions As New Permission(Enumerable.Repeat(&H7FFFFFFFFFFFFFFFL, MaxNumberOfUsageFields).ToArray(), New List(Of Long))

#End Region

#Region "Properties"

    ''' <summary>
    ''' The default size is 31 words, which covers task numbers 0 to 1983 (31 × 64 = 1984). All
    ''' words start at 0, so nothing is granted except the offset-0 numbers that the mask test
    ''' always passes.
    ''' </summary>
    Private _usage() As Long = New Long(MaxNumberOfUsageFields - 1) {}

    ''' <summary>
    ''' This is the default property, so perm(i) reads or replaces word i whole. Word i holds task
    ''' numbers i × 64 + 1 to i × 64 + 63 in bits 0 to 62. Setting a word replaces all 63 of those
    ''' permissions at once. The index must be from 0 to the array length - 1, or the array throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Default Public Property Usage(ByVal index As Integer) As Long
        Get
            Return _usage(index)
        End Get
        Set(ByVal value As Long)
            _usage(index) = value
        End Set
    End Property

    Private _groupIds As New List(Of Long)
    ''' <summary>
    ''' The getter hands out the list itself, so changes made through it change this Permission. The
    ''' setter stores whatever it is given without a check, Nothing included.
    ''' </summary>
    Public Property GroupIds() As List(Of Long)
        Get
            Return _groupIds
        End Get
        Set(ByVal value As List(Of Long))
            _groupIds = value
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Create a new Permission.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The array and list are assigned, not copied. Both are reference types, so this instance
    ''' reads and changes the caller's own array and list. SetPermission and ClearAll write through
    ''' to that array. usage must not be Nothing, because every lookup reads its Length. The array's
    ''' length, not MaxNumberOfUsageFields, then sets the range of task numbers. AllPermissions is
    ''' built here from MaxNumberOfUsageFields words of &amp;H7FFFFFFFFFFFFFFF, which has bits 0 to
    ''' 62 set, so it covers the same task numbers as the default array. Shared ReadOnly only
    ''' fixes the reference. SetPermission, ClearAll or the Usage setter on AllPermissions would
    ''' change it for every caller.
    ''' </summary>
    Public Sub New(ByVal usage() As Long, ByVal groupIds As List(Of Long))
        _usage = usage
        _groupIds = groupIds
    End Sub

    Public Function HasPermission(ByVal task As Task) As Boolean
        ' The enum is widened to its Integer value in a local. That local is what GetUsageIndex
        ' rewrites into the offset, so the argument itself is left alone.
        Dim taskBitNumber As Integer = task
        Return HasPermission(taskBitNumber)
    End Function

    Public Function HasPermission(ByVal task As WebServicePermissionEnum) As Boolean
        ' Same path as the Task overload, so a WebServicePermissionEnum value and a Task with the
        ' same number test the same bit.
        Dim taskBitNumber As Integer = task
        Return HasPermission(taskBitNumber)
    End Function

    ''' <summary>
    ''' This overload is private. A raw number can be granted or revoked through the public Integer
    ''' SetPermission, but it can only be checked through Task or WebServicePermissionEnum.
    ''' </summary>
    Private Function HasPermission(ByVal taskBitNumber As Integer) As Boolean
        Dim usageIndex As Integer = GetUsageIndex(taskBitNumber)

        ' Task n sits at bit (offset - 1) of its word. Offset 1 is bit 0 and offset 63 is bit 62,
        ' so bit 63, the sign bit, is never addressed. 2 ^ gives a Double, which is exact for
        ' these powers, and CLng turns it back into a Long. Offset 0 (task 0 and every multiple of
        ' 64) gives 2 ^ -1 = 0.5. CLng rounds that half to even, which is 0, so the test becomes 0
        ' = 0 and returns True whatever the word holds. Example: 1366 is offset 22 in word 21 (21
        ' × 64 = 1344), so the mask is 2^21 = 2097152.
        If (_usage(usageIndex) And CLng(2 ^ (taskBitNumber - 1))) = CLng(2 ^ (taskBitNumber - 1)) Then
            Return True
        Else
            Return False
        End If
    End Function


    Public Function SetPermission(ByVal task As Task, ByVal grantPermission As Boolean) As Long
        Dim taskBitNumber As Integer = task
        Return SetPermission(taskBitNumber, grantPermission)
    End Function

    Public Function SetPermission(ByVal task As WebServicePermissionEnum, ByVal grantPermission As Boolean) As Long
        Dim taskBitNumber As Integer = task
        Return SetPermission(taskBitNumber, grantPermission)
    End Function

    ''' <summary>
    ''' This overload is public and takes any Integer. A number past the array's range throws
    ''' ArgumentOutOfRangeException from GetUsageIndex before any word changes. taskBitNumber is
    ''' ByVal here, so the offset that GetUsageIndex writes back stays inside this method and the
    ''' caller's variable keeps the task number.
    ''' </summary>
    Public Function SetPermission(ByVal taskBitNumber As Integer, ByVal grantPermission As Boolean) As Long
        Dim usageIndex As Integer = GetUsageIndex(taskBitNumber)

        ' Granting uses Or, so granting a permission that is already held leaves the word as it
        ' was. Either branch writes only to the word that GetUsageIndex chose; every other word is
        ' untouched.
        If grantPermission Then
            'set task permission to true
            _usage(usageIndex) = _usage(usageIndex) Or CLng(2 ^ (taskBitNumber - 1))
        Else
            'set task permission to false
            _usage(usageIndex) = _usage(usageIndex) And (LongMaxValue - CLng(2 ^ (taskBitNumber - 1)))
        End If

        ' The return value is the whole updated word, not a flag for this one task. It carries
        ' every permission stored in that word.
        Return _usage(usageIndex)
    End Function

    ''' <summary>
    ''' Every word becomes 0, but the array keeps its length and GroupIds is left as it is. Offset-0
    ''' numbers such as No_Permission_Needed still pass HasPermission afterwards.
    ''' </summary>
    Public Sub ClearAll()
        For i As Integer = 0 To _usage.Length - 1
            _usage(i) = 0
        Next
    End Sub
#End Region

#Region "Private Methods"

    ''' <summary>
    ''' 2^63 - 1, with bits 0 to 62 set: the revoke mask clears one task bit and keeps the other 62.
    ''' </summary>
    Private Const LongMaxValue As Long = Long.MaxValue
    ''' <summary>
    ''' This only sizes the array made by the parameterless constructor. The other constructor keeps
    ''' whatever length it is given.
    ''' </summary>
    Private Const MaxNumberOfUsageFields As Integer = 31

    ''' <summary>
    ''' GetUsageIndex takes taskBitNumber ByRef so that it can rewrite the caller's variable. It
    ''' subtracts 64 once for each word it skips. On return the variable holds the offset inside the
    ''' chosen word, not the task number. HasPermission and SetPermission build their mask from that
    ''' offset. If the parameter were ByVal, they would get the full task number and masks far
    ''' outside one Long. Example: 172 becomes 108 at i = 0, then 44 at i = 1, and stops at i = 2.
    ''' The result is word 2, and the caller's variable is now 44.
    ''' </summary>
    Private Function GetUsageIndex(ByRef taskBitNumber As Integer) As Integer
        Dim usageIndex As Integer = -1

        ' The loop runs to _usage.Length inclusive, one pass more than there are words. A number
        ' in the 64-wide band just past the last word stops with usageIndex equal to Length. A
        ' larger number never drops below 64 and leaves usageIndex at -1. With the default 31
        ' words, 1984 ends at index 31 and 2048 ends at -1.
        For i As Integer = 0 To _usage.Length
            If taskBitNumber < 64 Then
                usageIndex = i
                Exit For

            Else
                taskBitNumber -= 64
            End If
        Next

        ' Both outcomes would index past the array, so both raise the same
        ' ArgumentOutOfRangeException before any word is read or written. By then the caller's
        ' taskBitNumber has already been reduced.
        If usageIndex = -1 OrElse usageIndex >= _usage.Length Then
            Throw New ArgumentOutOfRangeException("taskBitNumber", "Invalid task")
        End If

        Return usageIndex
    End Function

#End Region
End Class
