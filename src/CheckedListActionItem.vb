''' <summary>
''' Wraps an existing ActionItem by passing it to the base constructor, sets the checked-list action
''' type, and returns fixed strings naming its control and processor types.
''' </summary>
Public Class CheckedListActionItem
	Inherits ActionItem

	Public Sub New(ByVal actionItem As ActionItem)
		MyBase.New(actionItem)

		Me.ActionTypeID = ActionItem.ActionType.CheckedList

	End Sub

	Public Overrides ReadOnly Property ActionItemControlType() As String
		Get
			Return "CheckedListActionItemControl"
		End Get
	End Property

	Public Overrides ReadOnly Property ActionItemProcessorType() As String
		Get
			Return "CheckedListActionItemProcessor"
		End Get
	End Property
End Class
