''' <summary>
''' Serializable list of SimpleTransactionSummary objects, built empty, from another sequence or
''' from every row of an IDataReader, and able to expose its items as EntityBase or through a data
''' reader.
''' </summary>
<System.Serializable()> _
Public Class SimpleTransactionSummaryList
    Inherits List(Of SimpleTransactionSummary)
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal collection As IEnumerable(Of SimpleTransactionSummary))
        MyBase.New(collection)
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Each summary is built with False so only this constructor decides whether the reader is
    ''' closed, and the Finally does that even if a row fails to load.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                MyBase.Add(New SimpleTransactionSummary(reader, False))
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
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of SimpleTransactionSummary)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of SimpleTransactionSummary)(Me, SimpleTransactionSummary.ReaderPropertyInformation())
    End Function
End Class
