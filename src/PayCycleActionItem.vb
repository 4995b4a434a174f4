''' <summary>
''' Wraps an existing ActionItem as a pay-cycle item, setting ActionTypeID to PayCycle after the
''' base constructor runs; it names a processor type and returns Nothing for the control type.
''' </summary>
Public Class PayCycleActionItem
    Inherits ActionItem

    Public Sub New(ByVal actionItem As ActionItem)
        MyBase.New(actionItem)
        ActionTypeID = ActionType.PayCycle
    End Sub

#Region "Abstract Implementations"

    Public Overrides ReadOnly Property ActionItemControlType() As String
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property ActionItemProcessorType() As String
        Get
            Return "PayCycleActionItemProcessor"
        End Get
    End Property

#End Region

End Class
