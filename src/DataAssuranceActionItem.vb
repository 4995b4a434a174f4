Imports RENVATEC.Utilities

''' <summary>
''' Stores information about an individual DAA action item
''' </summary>
<Serializable()>
Public Class DataAssuranceActionItem
	''' <summary>
	''' Defaults to passed, so the parameterless, action-only and custom-dialog constructors
	''' yield a passing item; the constructors taking failure text default isPassed to False
	''' instead.
	''' </summary>
	Private _isPassed As Boolean = True
	Private _failureText As String = String.Empty
	Private _actionDialog As String = String.Empty
	Private _actionValue As String = String.Empty
	Private _actionable As Boolean = False

       Public Property IsPassed() As Boolean
           Get
               Return _isPassed
           End Get
           Set(ByVal Value As Boolean)
               _isPassed = Value
           End Set
       End Property

	''' <summary>
	''' Gets a text value for the DAA item that will be displayed to the user
	''' </summary>
	Public Property Text() As String
		Get
			Return _failureText
		End Get
		Set(ByVal value As String)
			_failureText = value
		End Set
	End Property

	''' <summary>
	''' Gets the text displayed to the user associated with a recommended action to be taken
	''' </summary>
	Public Property ActionDialog() As String
		Get
			Return _actionDialog
		End Get
		Set(ByVal value As String)
			_actionDialog = value
		End Set
	End Property

	''' <summary>
	''' Gets a value for the DAA item
	''' </summary>
	''' <remarks>Used as a key for action processing</remarks>
	Public Property ActionValue() As String
		Get
			Return _actionValue
		End Get
		Set(ByVal value As String)
			_actionValue = value
		End Set
	End Property

	''' <summary>
	''' Gets a flag indicating whether the failure condition is actionable
	''' </summary>
	Public Property Actionable() As Boolean
		Get
			Return _actionable
		End Get
		Set(ByVal value As Boolean)
			_actionable = value
		End Set
	End Property

	''' <summary>
	''' Class constructor
	''' </summary>
	Public Sub New()
		'do nothing
	End Sub

	''' <summary>
	''' Class constructor with action item
	''' </summary>
	Public Sub New(ByVal actionItem As DaActionItemEnum, ByVal actionable As Boolean)
		' The enum member name is kept as the key for action processing, while the dialog gets
		' the enum's description text.
		_actionValue = actionItem.ToString
		_actionDialog = EnumUtils(Of DaActionItemEnum).GetDescription(actionItem)
		_actionable = actionable
	End Sub

	''' <summary>
	''' Class constructor with completely customizable action item dialog.
	''' </summary>
	Public Sub New(ByVal actionDialog As String, ByVal actionable As Boolean)
		' No enum is given, so ActionValue stays empty and the item carries no action key.
		_actionDialog = actionDialog
		_actionable = actionable
	End Sub

	''' <summary>
	''' Class constructor with both failure text and action item
	''' </summary>
	Public Sub New(ByVal failureItem As DaFailureTextEnum, ByVal actionItem As DaActionItemEnum, ByVal actionable As Boolean, Optional ByVal isPassed As Boolean = False)
		_isPassed = isPassed
		_failureText = EnumUtils(Of DaFailureTextEnum).GetDescription(failureItem)
		_actionDialog = EnumUtils(Of DaActionItemEnum).GetDescription(actionItem)
		_actionValue = actionItem.ToString
		_actionable = actionable
	End Sub

	''' <summary>
	''' Class constructor with both failure text and actionable item where failure text is custom.
	''' </summary>
	Public Sub New(ByVal failure As String, ByVal actionDialog As String, ByVal actionable As Boolean, Optional ByVal isPassed As Boolean = False)
		' ActionValue stays empty here because the dialog is a free string, not an enum
		' member.
		_isPassed = isPassed
		_failureText = failure
		_actionDialog = actionDialog
		_actionable = actionable
	End Sub

	''' <summary>
	''' Class constructor with both failure text and actionable item where action item is custom.
	''' </summary>
	Public Sub New(ByVal failureItem As DaFailureTextEnum, ByVal actionDialog As String, ByVal actionable As Boolean, Optional ByVal isPassed As Boolean = False)
		_isPassed = isPassed
		_failureText = EnumUtils(Of DaFailureTextEnum).GetDescription(failureItem)
		_actionDialog = actionDialog
		_actionable = actionable
	End Sub

	''' <summary>
	''' Constructor for custom failure text string. _actionValue will be populated with actionItem.ToString and _actionDialog will be set using the actual actionItem Description attribute.
	''' </summary>
	''' <param name="failure">Custom failure text.</param>
	''' <param name="actionItem">DaActionItemEnum items associated to failure condition.</param>
	''' <param name="actionable">True if this failure condition can have action taken to resolve the issue, false if not.</param>
	Public Sub New(ByVal failure As String, ByVal actionItem As DaActionItemEnum, ByVal actionable As Boolean, Optional ByVal isPassed As Boolean = False)
		_isPassed = isPassed
		_actionValue = actionItem.ToString
		_failureText = failure
		_actionDialog = EnumUtils(Of DaActionItemEnum).GetDescription(actionItem)
		_actionable = actionable
	End Sub

       ''' <summary>
       ''' Only the shown text changes; ActionValue keeps the key set by the constructor, so
       ''' processing still follows the original action.
       ''' </summary>
       Public Sub OverrideDialog(ByVal dialog As String)
           Me._actionDialog = dialog
       End Sub
End Class
