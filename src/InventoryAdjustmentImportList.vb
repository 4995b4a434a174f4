Imports Brinofen.Common.Domain

''' <summary>
''' Unlike the other lists here, this one has no constructor taking a data reader. It is filled only
''' from a collection or by adding items.
''' </summary>
<Serializable()> _
Public Class InventoryAdjustmentImportList
    Inherits System.Collections.Generic.List(Of InventoryAdjustmentImport)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of InventoryAdjustmentImport))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Returns a separate list typed as EntityBase holding the same number of items.
    ''' </summary>
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of InventoryAdjustmentImport)
        ' Readers made here expose the properties listed by the item type's
        ' ReaderPropertyInformation.
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of InventoryAdjustmentImport)(Me, InventoryAdjustmentImport.ReaderPropertyInformation())
    End Function

    Public Function Copy() As InventoryAdjustmentImportList
        Dim listCopy As New InventoryAdjustmentImportList
        For Each item As InventoryAdjustmentImport In Me
            ' Builds new item instances through the item type's instance constructor, one per
            ' element.
            listCopy.Add(New InventoryAdjustmentImport(item))
        Next

        Return listCopy
    End Function
End Class
