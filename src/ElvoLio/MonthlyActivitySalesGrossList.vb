' Builds a serializable list of MonthlyActivitySalesGross records from either an open IDataReader
' or a DataTable. It can hand the same items back as a base-entity list or as a reader over its
' own items. The single-argument reader constructor delegates with closeAfterRead set to True.
Namespace ElvoLio
<Serializable()> _
Public Class MonthlyActivitySalesGrossList
    Inherits List(Of MonthlyActivitySalesGross)

    Public Sub New()

    End Sub


    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each record is built with False so the element constructor leaves the reader open for the
    ''' next Read. The Finally block closes the reader only when asked, even if building a record
    ''' throws.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        'Loops through every record to add each item into the list
        Try
            While reader.Read
                Dim item As New MonthlyActivitySalesGross(reader, False)
                Me.Add(item)
            End While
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
            Dim item As New MonthlyActivitySalesGross(row)
            Me.Add(item)
        Next
    End Sub

    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of MonthlyActivitySalesGross)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of MonthlyActivitySalesGross)(Me, MonthlyActivitySalesGross.ReaderPropertyInformation)
    End Function

End Class
End Namespace
