' Holds DailyHalfHourSales items in a serializable list. The list is filled from a DataTable or a
' sequence, and can be exposed as an EntityBase list or as an MxBusinessObjectDataReader.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace Sales

  <Serializable()> _
  Public Class DailyHalfHourSalesList
    Inherits List(Of DailyHalfHourSales)

    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of DailyHalfHourSales))
      MyBase.New(collection)
    End Sub


    ''' <summary>
    ''' Adds one item per table row, in row order.
    ''' </summary>
    Public Sub New(ByVal table As DataTable)
      For Each row As DataRow In table.Rows
        Me.Add(New DailyHalfHourSales(row))
      Next
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
      Return New List(Of EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of DailyHalfHourSales)
      Return New MxBusinessObjectDataReader(Of DailyHalfHourSales)(Me, DailyHalfHourSales.ReaderPropertyInformation())
    End Function

  End Class

End Namespace
