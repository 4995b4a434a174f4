''' <summary>
''' Maps database rows that describe queues to monitor into objects. MonitoredQueue copies five
''' named columns from the reader's current row. MonitoredQueueList advances the reader with Read,
''' builds one MonitoredQueue per row, and can close the reader when it is done.
''' </summary>
Public Class MonitoredQueue
	Private _MachineName As String
	Private _QueueName As String
	Private _CounterName As String
	Private _Timeout As Integer
	Private _LogEnabled As Boolean
	Public Property MachineName() As String
		Get
			Return _MachineName
		End Get
		Set(value As String)
			_MachineName = value
		End Set
	End Property

	Public Property QueueName() As String
		Get
			Return _QueueName
		End Get
		Set(value As String)
			_QueueName = value
		End Set
	End Property

	Public Property CounterName() As String
		Get
			Return _CounterName
		End Get
		Set(value As String)
			_CounterName = value
		End Set
	End Property

	Public Property Timeout() As Integer
		Get
			Return _Timeout
		End Get
		Set(value As Integer)
			_Timeout = value
		End Set
	End Property

	Public Property LogEnabled() As Boolean
		Get
			Return _LogEnabled
		End Get
		Set(value As Boolean)
			_LogEnabled = value
		End Set
	End Property

	''' <summary>
	''' Reads only the current row and never calls Read or Close, so the caller has to position the
	''' reader first.
	''' </summary>
	Public Sub New(ByVal reader As Data.IDataReader, Optional ByVal closeAfterRead As Boolean = False)
		MachineName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "MachineName", CType(Nothing, String))
		QueueName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "QueueName", CType(Nothing, String))
		CounterName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "CounterName", CType(Nothing, String))
		Timeout = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Timeout", CType(0, Integer))
		LogEnabled = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "LogEnabled", CType(Nothing, Boolean))
	End Sub


End Class

Public Class MonitoredQueueList
	Inherits List(Of MonitoredQueue)

	Public Sub New()

	End Sub

	Public Sub New(ByVal collection As IEnumerable(Of MonitoredQueue))
		MyBase.New(collection)
	End Sub

	''' <summary>
	''' The one-argument form closes the reader after the loop.
	''' </summary>
	Public Sub New(ByVal reader As Data.IDataReader) 'IDataReader is more generally used, therefore, expose, make public.
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Reads every remaining row. The Finally block closes the reader even if building a row
	''' throws, but only when closeAfterRead is True and the reader is still open.
	''' </summary>
	Public Sub New(ByVal reader As Data.IDataReader, ByVal closeAfterRead As Boolean)
		Try
			Do While reader.Read
				Me.Add(New MonitoredQueue(reader))
			Loop
		Finally
			If Not (reader.IsClosed) Then
				If closeAfterRead Then reader.Close()
			End If
		End Try
	End Sub
End Class
