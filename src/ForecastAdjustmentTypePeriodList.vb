''' <summary>
''' Forecast adjustment type period list.
''' </summary>
<Serializable()> _
Public Class ForecastAdjustmentTypePeriodList
    Inherits List(Of ForecastAdjustmentTypePeriod)

#Region " Constructors "
    Public Sub New()
        ' This function intentionally left blank.
    End Sub

    ''' <summary>
    ''' Populates a ForecastAdjustmentTypePeriod list with data from supplied reader. DO NOT CLOSE!
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' Each period is read with closeAfterRead False so the loop keeps the reader open.
        ' After the last row this constructor closes it, and no rows leaves an empty list.
        While reader.Read()
            Add(New ForecastAdjustmentTypePeriod(reader, False))
        End While

        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub

#End Region
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(ToArray)
    End Function

End Class
