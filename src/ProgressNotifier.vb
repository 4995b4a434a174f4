''' <summary>
''' Holds one progress event object and raises Progressed with it on demand; callers set State
''' before calling NotifyProgress.
''' </summary>
Public Class ProgressNotifier(Of TEvent As ProgressEventArgs)
    Implements IProgressNotifier(Of TEvent)
	
	Public Event Progressed As EventHandler(Of TEvent)
	
	Private _state As TEvent
	Public Sub NotifyProgress() Implements IProgressNotifier(Of TEvent).NotifyProgress
		' Handlers receive this same State object, so a Cancel set by one handler is visible to
		' the caller afterwards.
		RaiseEvent Progressed(Me, State)
	End Sub
	
	Public Property State() As TEvent
		Get
			Return _state
		End Get
		Set(ByVal value As TEvent)
			_state = value
		End Set
	End Property
	
End Class
