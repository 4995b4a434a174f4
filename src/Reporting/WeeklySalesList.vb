' A typed list of WeeklySales rows that can be filled from an IDataReader, copied into an
' EntityBase list, or exposed again as a reader over WeeklySales.ReaderPropertyInformation. The
' reader constructor builds each item with closeAfterRead False and closes the reader once, in
' Finally, when asked. The single-argument overload asks.
Namespace Reporting

  <Serializable()> _
  Public Class WeeklySalesList
    Inherits List(Of WeeklySales)

    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(ByVal collection As IEnumerable(Of WeeklySales))
      MyBase.New(collection)
    End Sub
    Public Sub New(ByVal reader As System.Data.IDataReader)
      Me.New(reader, True)
    End Sub
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
      Try
        While reader.Read()
          Add(New WeeklySales(reader, False))
        End While
      Finally
        If Not reader.IsClosed Then
          If closeAfterRead Then reader.Close()
        End If
      End Try
    End Sub
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
      Dim baseList As New List(Of Brinofen.Common.Domain.EntityBase)
      baseList.AddRange(Me.ToArray())
      Return baseList
    End Function
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of WeeklySales)
      Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of WeeklySales)(Me, WeeklySales.ReaderPropertyInformation())
    End Function

  End Class

End Namespace
