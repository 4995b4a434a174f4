' Typed list of WeeklyFood objects, filled from a DataTable and convertible to an MxBusinessObject
' list or an MxBusinessObjectDataReader.
Imports RENVATEC.Utilities

Namespace Sales
    <Serializable()> Public Class WeeklyFoodList
        Inherits System.Collections.Generic.List(Of WeeklyFood)

        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Creates one WeeklyFood per row through its DataRow constructor, in table order; an empty
        ''' table gives an empty list.
        ''' </summary>
        Public Sub New(ByVal table As DataTable)
            For Each row As DataRow In table.Rows
                Add(New WeeklyFood(row))
            Next
        End Sub
        Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of MxBusinessObject)
            Return New System.Collections.Generic.List(Of MxBusinessObject)(ToArray)
        End Function
        Public Function CreateReader() As MxBusinessObjectDataReader(Of WeeklyFood)
            Return New MxBusinessObjectDataReader(Of WeeklyFood)(Me, WeeklyFood.ReaderPropertyInformation)
        End Function
    End Class
End Namespace
