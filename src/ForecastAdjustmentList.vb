''' <summary>
''' Forecast adjustment list.
''' </summary>

<Serializable()> _
Public Class ForecastAdjustmentList

   Inherits List(Of ForecastAdjustment)

#Region " Constructors "
   Public Sub New()
       ' This function intentionally left blank.
   End Sub

   ''' <summary>
   ''' Populates a forecast adjustment list with data from supplied reader. DO NOT CLOSE!
   ''' </summary>
   Public Sub New(ByVal reader As IDataReader)
       ' Items are built with closeAfterRead False so Read can advance to the next row; the
       ' reader is then closed here if still open.
       While reader.Read()
           Add(New ForecastAdjustment(reader, False))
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
