' Collects WeeklySellThroughBySeason rows from a data reader, a DataTable or another list, and
' exposes them as a list of EntityBase or as a data reader. The reader constructor loops over Read
' and builds each element with closeAfterRead False. It closes the reader in Finally only when
' asked and the reader is still open.
Imports Brinofen.Common.Domain

<Serializable()> _
Public Class WeeklySellThroughBySeasonList
    Inherits System.Collections.Generic.List(Of WeeklySellThroughBySeason)

#Region " Constructors "

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                Me.Add(New WeeklySellThroughBySeason(reader, False))
            End While
        Finally
            If Not reader.IsClosed AndAlso closeAfterRead Then
                reader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds one element per DataRow, in the table's row order.
    ''' </summary>
    Public Sub New(ByVal table As System.Data.DataTable)
        For Each row As System.Data.DataRow In table.Rows
            Me.Add(New WeeklySellThroughBySeason(row))
        Next
    End Sub
#End Region

#Region " Methods and Functions "

    Public Function ToBaseList() As System.Collections.Generic.List(Of EntityBase)
        Return New System.Collections.Generic.List(Of EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of WeeklySellThroughBySeason)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of WeeklySellThroughBySeason)(Me, WeeklySellThroughBySeason.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Builds a new element from each item through the constructor that takes an instance, rather
    ''' than sharing references with this list.
    ''' </summary>
    Public Function Copy() As WeeklySellThroughBySeasonList
        Dim l As New WeeklySellThroughBySeasonList

        For Each item As WeeklySellThroughBySeason In Me
            l.Add(New WeeklySellThroughBySeason(item))
        Next

        Return l
    End Function

#End Region
End Class
