''' <summary>
''' The statuses of the steps of one execution (ExecutionStatus.ExecutionStatusListReference).
''' </summary>
<Serializable()> _
Public Class ExecutionStatusList
    Inherits List(Of ExecutionStatus)
End Class
