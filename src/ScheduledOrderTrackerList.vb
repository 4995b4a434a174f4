' Holds ScheduledOrderTracker objects, with no reader loader; can copy its entries into an
' MxBusinessObject list or expose them through an MxBusinessObjectDataReader.
<Serializable()> Partial Public Class ScheduledOrderTrackerList
    Inherits List(Of ScheduledOrderTracker)

    Public Sub New()
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ScheduledOrderTracker)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ScheduledOrderTracker)(Me, ScheduledOrderTracker.ReaderPropertyInformation)
    End Function
End Class
