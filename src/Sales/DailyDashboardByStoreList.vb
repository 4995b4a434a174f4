' Holds DailyDashboardByStore items in a serializable list. The list can be filled from a reader,
' from a DataTable or from any sequence. It can be handed back as a new EntityBase list, or as an
' MxBusinessObjectDataReader built with the item type's ReaderPropertyInformation.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace Sales

  <Serializable()> _
  Public Class DailyDashboardByStoreList
    Inherits List(Of DailyDashboardByStore)

    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of DailyDashboardByStore))
      MyBase.New(collection)
    End Sub


    Public Sub New(ByVal reader As IDataReader)
      Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each row is built with False as its second argument, and closing is decided only here. The
    ''' Finally block runs even when a row throws. It closes the reader only if the reader is still
    ''' open and closeAfterRead is True, which is the value the one-argument form passes.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
      Try
        Do While reader.Read()
          Me.Add(New DailyDashboardByStore(reader, False))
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
      ' Adds one item per row in table order, so an empty table gives an empty list.
      For Each row As DataRow In table.Rows
        Me.Add(New DailyDashboardByStore(row))
      Next
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
      Return New List(Of EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of DailyDashboardByStore)
      Return New MxBusinessObjectDataReader(Of DailyDashboardByStore)(Me, DailyDashboardByStore.ReaderPropertyInformation())
    End Function

  End Class

End Namespace
