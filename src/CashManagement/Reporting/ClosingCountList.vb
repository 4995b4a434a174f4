' Holds a list of ClosingCount records, filled either from an existing sequence or by walking an
' IDataReader row by row. It can return the records as an EntityBase-typed list or expose them
' through a data reader built from ClosingCount's reader property list.
Imports RENVATEC.Utilities

Namespace CashManagement.Reporting
<System.Serializable()> _
Public Class ClosingCountList
    Inherits System.Collections.Generic.List(Of ClosingCount)

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of ClosingCount))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each row is read with closeAfterRead False so the reader stays open for the loop. The
    ''' Finally then closes it once, if asked, even when a row fails.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read
                Me.Add(New ClosingCount(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Function ToBaseList() As System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)
        Return New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
    End Function
    Public Function CreateReader() As MxBusinessObjectDataReader(Of ClosingCount)
        Return New MxBusinessObjectDataReader(Of ClosingCount)(Me, ClosingCount.ReaderPropertyInformation)
    End Function


End Class
End Namespace
