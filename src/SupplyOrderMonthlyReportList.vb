''' <summary>
''' Holds SupplyOrderMonthlyReport objects taken from an existing sequence, from reader rows, or
''' from Copy. The reader constructor adds one item per row and closes the reader in a Finally only
''' when closeAfterRead is True.
''' </summary>
<Serializable()> _
Public Class SupplyOrderMonthlyReportList
    Inherits List(Of SupplyOrderMonthlyReport)

#Region " Constructors "

    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of SupplyOrderMonthlyReport))
        ' List's own constructor copies the elements of collection, so both lists share the same
        ' item objects; Copy is the path that makes new item instances.
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                Me.Add( _
                    New SupplyOrderMonthlyReport(reader, False))

            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region " Methods "

    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of SupplyOrderMonthlyReport)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of SupplyOrderMonthlyReport)( _
            Me, SupplyOrderMonthlyReport.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Each element goes through the item type's constructor that takes an existing item, so result
    ''' holds new objects rather than references from this list.
    ''' </summary>
    Public Function Copy() As SupplyOrderMonthlyReportList
        Dim result As New SupplyOrderMonthlyReportList
        Dim item As SupplyOrderMonthlyReport

        For Each item In Me
            result.Add( _
                New SupplyOrderMonthlyReport( _
                    item))
        Next

        Return result
    End Function

#End Region

End Class
