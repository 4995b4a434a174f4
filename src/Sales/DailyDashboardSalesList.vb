' Holds DailyDashboardSales items in a serializable list. The list can be loaded from an
' IDataReader, a DataTable or a sequence. It can be returned as a new EntityBase list or wrapped
' in an MxBusinessObjectDataReader with the type's ReaderPropertyInformation.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain


Namespace Sales

  <Serializable()> _
  Public Class DailyDashboardSalesList
    Inherits List(Of DailyDashboardSales)

    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of DailyDashboardSales))
      MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
      Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each row is built with False as its second argument, so closing is decided only here. Even
    ''' if a row throws, the Finally block closes the reader, but only if it is still open and
    ''' closeAfterRead is True.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
      Try
        Do While reader.Read()
          Me.Add(New DailyDashboardSales(reader, False))
        Loop
      Finally
        If Not reader.IsClosed Then
          If closeAfterRead Then
            reader.Close()
          End If
        End If
      End Try
    End Sub

    Public Sub New(ByVal table As DataTable)
      For Each row As DataRow In table.Rows
        Me.Add(New DailyDashboardSales(row))
      Next
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
      ' Makes a new list whose elements are the same items, so adding to or removing from it
      ' leaves this list unchanged.
      Return New List(Of EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of DailyDashboardSales)
      Return New MxBusinessObjectDataReader(Of DailyDashboardSales)(Me, DailyDashboardSales.ReaderPropertyInformation())
    End Function

  End Class

End Namespace
