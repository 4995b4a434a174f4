''' <summary>
''' Declares small contracts: a record's database action, a financial record id, a named key with a
''' long id, a progress notifier typed by its event args, and resource text with a settable
''' translation.
''' </summary>
Public Interface IDatabaseRecordAction
    Property DatabaseRecordAction As DatabaseActionResultType
End Interface

Public Interface IFinancialDetail
    ReadOnly Property FinancialRecordID As Long
End Interface

Public Interface INodeKey
    ReadOnly Property Name As String
    ReadOnly Property Id As Long
End Interface

Public Interface IProgressNotifier(Of TEvent As ProgressEventArgs)
    Sub NotifyProgress()
End Interface

Public Interface ITranslatable
    ReadOnly Property ResourceType As String
    ReadOnly Property ResourceKey As String
    ReadOnly Property OriginalValue As String
    Property TranslatedValue As String
End Interface
