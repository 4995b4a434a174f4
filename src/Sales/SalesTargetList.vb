' Typed list of SalesTarget objects that can be filled from a DataTable, copied into a list of
' EntityBase, or wrapped in an MxBusinessObjectDataReader driven by
' SalesTarget.ReaderPropertyInformation.
Imports RENVATEC.Utilities

Namespace Sales
    <Serializable()> Public Class SalesTargetList
        Inherits System.Collections.Generic.List(Of SalesTarget)

        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of SalesTarget))
            MyBase.New(collection)
        End Sub
        ''' <summary>
        ''' Builds one SalesTarget per row through its DataRow constructor, keeping table order; an
        ''' empty table leaves the list empty.
        ''' </summary>
        Public Sub New(ByVal table As DataTable)
            For Each row As DataRow In table.Rows
                Add(New SalesTarget(row))
            Next
        End Sub
        Public Function ToBaseList() As System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)
            Return New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(ToArray)
        End Function
        Public Function CreateReader() As MxBusinessObjectDataReader(Of SalesTarget)
            Return New MxBusinessObjectDataReader(Of SalesTarget)(Me, SalesTarget.ReaderPropertyInformation)
        End Function
    End Class
End Namespace
