''' <summary>
''' Order Action Items are generally status change action items or overrided action items.  Caldera generally deletes any order action items that are awaiting delivery and replaces them with new status change items.
''' </summary>
Public Class OrderActionItem
    Inherits ActionItem

    ''' <summary>
    ''' ActionItemFilterControlType returns this constant, so the name is defined in one place.
    ''' </summary>
    Public Const OrderActionItemFilterControlName As String = "OrderActionItemFilterControl"

    ''' <summary>
    ''' Copies the given item, then forces the type to Order whatever the source item held.
    ''' </summary>
    Public Sub New(ByVal actionItem As ActionItem)
        MyBase.New(actionItem)
        ActionTypeID = ActionType.Order
    End Sub

#Region "Abstract Implementations"

    Public Overrides ReadOnly Property ActionItemControlType() As String
        Get
            Return "OrderActionItemControl"
        End Get
    End Property

    Public Overrides ReadOnly Property ActionItemProcessorType() As String
        Get
            Return "OrderActionItemProcessor"
        End Get
    End Property

    Public Overrides ReadOnly Property ActionItemFilterControlType() As String
        Get
            Return OrderActionItemFilterControlName
        End Get
    End Property

    Public Overrides ReadOnly Property TypeToDerive() As ActionType
        Get
            Return ActionType.Delivery
        End Get
    End Property

    Public Overrides ReadOnly Property DerivedItemOffset() As Integer
        Get
            Return OrderRequiredOffset
        End Get
    End Property

#End Region

End Class
