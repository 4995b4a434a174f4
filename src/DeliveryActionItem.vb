''' <summary>
''' The delivery that an order action item derives (OrderActionItem.TypeToDerive).
''' </summary>
Public Class DeliveryActionItem
    Inherits ActionItem

    ''' <summary>
    ''' Copies the given item, then sets its type to Delivery whatever the source held.
    ''' </summary>
    Public Sub New(ByVal actionItem As ActionItem)
        MyBase.New(actionItem)
        ActionTypeID = ActionType.Delivery
    End Sub

    Public Overrides ReadOnly Property ActionItemControlType() As String
        Get
            Return "DeliveryActionItemControl"
        End Get
    End Property

    Public Overrides ReadOnly Property ActionItemProcessorType() As String
        Get
            Return "DeliveryActionItemProcessor"
        End Get
    End Property
End Class
