''' <summary>
''' A projection adjustment action item (ActionType.Forecast).
''' </summary>
Public Class ForecastActionItem
    Inherits ActionItem

    ''' <summary>
    ''' Copies the given item, then sets its type to Forecast whatever the source held.
    ''' </summary>
    Public Sub New(ByVal actionItem As ActionItem)
        MyBase.New(actionItem)
        ActionTypeID = ActionType.Forecast
    End Sub

    Public Overrides ReadOnly Property ActionItemControlType() As String
        Get
            Return "ForecastActionItemControl"
        End Get
    End Property

    Public Overrides ReadOnly Property ActionItemProcessorType() As String
        Get
            Return "ForecastActionItemProcessor"
        End Get
    End Property
End Class
