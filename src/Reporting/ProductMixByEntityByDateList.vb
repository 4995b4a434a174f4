' Holds ProductMixByEntityByDate lines, either empty or filled from a DataTable with one line per
' row in table order. ToBusinessObjectList copies the items into a new List(Of MxBusinessObject).
' CreateReader wraps this list in a data reader whose columns come from
' ProductMixByEntityByDate.ReaderPropertyInformation.
#Region " Namespace Imports "
Imports Brinofen.Common.Domain
Imports System.Data
#End Region

Namespace Reporting


#Region " ProductMixByEntityByDateList "
    <Serializable()> _
    Public Class ProductMixByEntityByDateList
        Inherits List(Of ProductMixByEntityByDate)


#Region " Constructors "
        Public Sub New()
            MyBase.New()
        End Sub


        Public Sub New(ByVal table As DataTable)
            MyBase.New()
            ' An empty table yields an empty list.
            For Each r As DataRow In table.Rows
                Add(New ProductMixByEntityByDate(r))
            Next
        End Sub


#End Region

#Region " Shared Methods "
        Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
            Return New List(Of MxBusinessObject)(Me.ToArray)
        End Function

        Public Overloads Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ProductMixByEntityByDate)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ProductMixByEntityByDate)(Me, ProductMixByEntityByDate.ReaderPropertyInformation)
        End Function
#End Region

    End Class

#End Region

End Namespace
