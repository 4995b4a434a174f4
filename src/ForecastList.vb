''' <summary>
''' Forecast list.
''' </summary>
<Serializable()> _
Public Class ForecastList
    Inherits List(Of Forecast)

#Region " Constructors "
    Public Sub New()
        ' This function intentionally left blank.
    End Sub

    ''' <summary>
    ''' Populates a forecast list with forecast list data from supplied reader. DO NOT CLOSE!
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' Each row is built with closeAfterRead False so the loop can read on; the reader is
        ' closed below once the rows run out.
        While reader.Read()
            Add(New Forecast(reader, False))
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
