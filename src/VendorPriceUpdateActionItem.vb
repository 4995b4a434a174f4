''' <summary>
''' Wraps an existing action item as a vendor price update, fixing its action type and naming its
''' control and processor types as fixed strings.
''' </summary>
Public Class VendorPriceUpdateActionItem
    Inherits ActionItem

    Public Sub New(ByVal actionItem As ActionItem)
        MyBase.New(actionItem)
        ' Set after the base constructor has copied the source item, so the type is always
        ' VendorPriceUpdate whatever the source held.
        Me.ActionTypeID = ActionType.VendorPriceUpdate
    End Sub

    Public Overrides ReadOnly Property ActionItemControlType() As String
        Get
            Return "VendorPriceUpdateActionItemControl"
        End Get
    End Property

    Public Overrides ReadOnly Property ActionItemProcessorType() As String
        Get
            Return "VendorPriceUpdateActionItemProcessor"
        End Get
    End Property

End Class
