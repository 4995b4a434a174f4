''' <summary>
''' Plain list of StockVariance objects loaded from an IDataReader; unlike StockVarianceCollection
''' it keeps rows with repeated keys.
''' </summary>
<System.Serializable()> _
Public Class StockVarianceList
    Inherits List(Of StockVariance)
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Rows are read until Read returns False; closing is left to the Finally, so it happens only
    ''' when closeAfterRead is True and also after a failed row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                MyBase.Add(New StockVariance(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
    Public Function ToBaseList() As List(Of Common.Domain.EntityBase)
        Return New List(Of Common.Domain.EntityBase)(Me.ToArray())
    End Function
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of StockVariance)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of StockVariance)(Me, StockVariance.ReaderPropertyInformation())
    End Function
End Class
