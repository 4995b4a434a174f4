' Builds a list of StockTakeGroup objects from every remaining row of a data reader, and exposes
' it as a List(Of MxBusinessObject) or as a data reader over its items.
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports Brinofen.BusinessObjects.Inventory
Imports System.Data

Namespace Inventory.StockCount
<Serializable()> Public Class StockTakeGroupList
    Inherits List(Of StockTakeGroup)

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal reader As IDataReader, Optional closeAfterRead As Boolean = True)
        ' Each row is built with closeAfterRead False so the loop can go on. The Finally closes
        ' the reader only when asked to and only if it is still open, even when building a row
        ' throws.
        Try
            While reader.Read()
                Add(New StockTakeGroup(reader, False))
            End While
        Finally
            If reader.IsClosed = False AndAlso closeAfterRead = True Then
                reader.Close()
            End If
        End Try
    End Sub
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(ToArray)
    End Function
    Public Function CreateReader() As MxBusinessObjectDataReader(Of StockTakeGroup)
        Return New MxBusinessObjectDataReader(Of StockTakeGroup)(Me, StockTakeGroup.ReaderPropertyInformation)
    End Function
End Class
End Namespace
