' Holds ComparableStoreAnalysis items as a List, built from a DataTable one row at a time,
' copyable into a List(Of EntityBase), and exposable as a reader through CreateReader.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Welmera
<Serializable()> _
Public Class ComparableStoreAnalysisList
    Inherits Generic.List(Of ComparableStoreAnalysis)

#Region " Constructors "
    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As Generic.IEnumerable(Of ComparableStoreAnalysis))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Items keep the table's row order; an empty table gives an empty list, and the table is only
    ''' read.
    ''' </summary>
    Public Sub New(ByVal table As DataTable)
        For Each row As DataRow In table.Rows
            Me.Add(New ComparableStoreAnalysis(row))
        Next
    End Sub
#End Region

#Region " ToBaseList "
    Public Function ToBaseList() As Generic.List(Of EntityBase)
        Return New Generic.List(Of EntityBase)(Me.ToArray)
    End Function

#End Region

#Region " Created Reader "
    Public Function CreateReader() As MxBusinessObjectDataReader(Of ComparableStoreAnalysis)
        Return New MxBusinessObjectDataReader(Of ComparableStoreAnalysis)(Me, ComparableStoreAnalysis.ReaderPropertyInformation)
    End Function
#End Region

End Class
End Namespace
