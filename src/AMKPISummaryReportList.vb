' Holds AMKPISummaryReport entities as a serializable List and fills it from a data reader, a
' DataTable or another sequence. The reader constructor turns each row into one element and then
' closes the reader in Finally, unless the caller asks to keep it open. ToBaseList, CreateReader
' and Copy each build a new object from the list without changing it.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities


' Root Type: AMKPISummaryReport
<Serializable()> _
Public Class AMKPISummaryReportList
    Inherits List(Of AMKPISummaryReport)
    
#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of AMKPISummaryReport))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Elements are built with False as their second argument. The Finally block closes the reader
    ''' once, after the loop ends or after an element constructor throws, and only when it is still
    ''' open and closeAfterRead is True.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read()
                Me.Add(New AMKPISummaryReport(reader, False))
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
            Me.Add(New AMKPISummaryReport(row))
        Next
    End Sub

#End Region

#Region " Methods "

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of AMKPISummaryReport)
        Return New MxBusinessObjectDataReader(Of AMKPISummaryReport)(Me, AMKPISummaryReport.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' The new list is separate from this one and gets one element per source element, in the same
    ''' order, each made by the AMKPISummaryReport constructor that takes an instance.
    ''' </summary>
    Public Function Copy() As AMKPISummaryReportList
        Dim returnValue As New AMKPISummaryReportList
        For Each child As AMKPISummaryReport In Me
            returnValue.Add(New AMKPISummaryReport(child))
        Next
        Return returnValue
    End Function
    
#End Region

End Class
