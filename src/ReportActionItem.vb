''' <summary>
''' Wraps an existing ActionItem through the base copy constructor, sets its type to Report, and
''' returns fixed control and processor type names.
''' </summary>
Public Class ReportActionItem
    Inherits ActionItem

    Sub New(ByVal actionItem As ActionItem)
        MyBase.New(actionItem)
        ActionTypeID = ActionType.Report
    End Sub

    Public Overrides ReadOnly Property ActionItemControlType() As String
        Get
            Return "ReportActionItemControl"
        End Get
    End Property

    Public Overrides ReadOnly Property ActionItemProcessorType() As String
        Get
            Return "ReportActionItemProcessor"
        End Get
    End Property
End Class
