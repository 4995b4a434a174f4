' Cancelable event data that records its creation time and reports the milliseconds elapsed since
' then.
Imports System.ComponentModel

Public Class ProgressEventArgs
	Inherits CancelEventArgs
	
	Private _started As Date = Date.Now
	
	Public ReadOnly Property ElapsedMilliseconds() As Double
		Get
			Return (Date.Now - _started).TotalMilliseconds
		End Get
	End Property
End Class
