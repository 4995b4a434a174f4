''' <summary>
''' Defines shared enumerations for account usage, alerts, anniversaries, application and apply
''' status, banking type and cashier settlement processing. Some members carry display text through
''' EnumDescription.
''' </summary>
Public Enum AccountUsage
  Export = 0
  PettyCash = 1
  EOMExpenseUnpaid = 2
  EOMExpenseTransfer = 4
End Enum

Public Enum AlertAction
  CallJS = 0
  ShowAnnotation = 1
  PlaySound = 2
End Enum

Public Enum AnniversaryType
  <RENVATEC.Utilities.EnumDescription("None")> None = 0
  <RENVATEC.Utilities.EnumDescription("From Date Joined")> FromDateJoined = 10
  <RENVATEC.Utilities.EnumDescription("Customer Birthday")> CustomerBirthday = 20
End Enum

Public Enum ApplicationStatus
  ReadyForDownload = 0
  ''' <summary>
  ''' Members without explicit values follow the one before, so these are 1, 2 and 3.
  ''' </summary>
  Transferring
  ReadyToInstall
  Installed
End Enum

Public Enum ApplyStatus
  Open = 0
  Applying
  Applied
End Enum

Public Enum BankingType
  Morning = 1
  ChangeOver = 2
  Night = 3
  DataAssurance = 127
End Enum

Public Enum CashierSettlementDataProcessMethod
  ''' <summary>
  ''' With no explicit values, these two members are 0 and 1.
  ''' </summary>
  ByCashierNameAndTransactionTime
  ByCashierIdAndShiftNumber
End Enum
