''' <summary>
''' Builds on an existing action item, then sets the EOD override type and its fixed title.
''' </summary>
Public Class EodOverrideActionItem
    Inherits ActionItem
    Public Sub New(actionItem As ActionItem)
        MyBase.New(actionItem)
        ActionTypeID = ActionType.EODOverride
        Title = "Override EOD Register Offline Check"
    End Sub
End Class
