''' <summary>
''' An exception carrying a workflow status ID, an error text and a flag saying whether the text
''' should be shown, with the flag defaulting to True. Only TaskStatusID can be changed after
''' construction. ToString returns the error text alone.
''' </summary>
Public Class WorkFlowErrorException
	Inherits Exception

	Private _statusID As Integer
	Private _taskStatusID As Long

	Public ReadOnly Property StatusID() As Integer
		Get
			Return _statusID
		End Get
	End Property

	Private _errorMessage As String
	Public ReadOnly Property ErrorMessage() As String
		Get
			Return _errorMessage
		End Get
	End Property

	Private _displayError As Boolean
	Public ReadOnly Property DisplayError() As Boolean
		Get
			Return _displayError
		End Get
	End Property

	Public Property TaskStatusID() As Long
		Get
			Return _taskStatusID
		End Get
		Set(ByVal value As Long)
			_taskStatusID = value
		End Set
	End Property

	Public Sub New(ByVal statusID As Integer, ByVal errorMessage As String, Optional ByVal displayError As Boolean = True)
		_statusID = statusID
		_errorMessage = errorMessage
		_displayError = displayError
	End Sub


	Public Overrides Function ToString() As String
		Return _errorMessage
	End Function
End Class
