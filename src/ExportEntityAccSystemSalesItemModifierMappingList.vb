''' <summary>
''' Gathers ExportEntityAccSystemSalesItemModifierMapping objects in a typed list that starts empty
''' or is built from another sequence or from data reader rows. It can hand its contents out as an
''' EntityBase list, as an MxBusinessObjectDataReader, or as a copy made of new element instances.
''' </summary>
<Serializable()> _
Public Class ExportEntityAccSystemSalesItemModifierMappingList
    Inherits System.Collections.Generic.List(Of ExportEntityAccSystemSalesItemModifierMapping)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of ExportEntityAccSystemSalesItemModifierMapping))
        MyBase.New(collection)
    End Sub


    Public Sub New(ByVal reader As System.Data.IDataReader)
        ' Delegates with closeAfterRead True, so a caller using this overload gives up the reader
        ' once all its rows are consumed.
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                MyBase.Add(New ExportEntityAccSystemSalesItemModifierMapping(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Function ToBaseList() As System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)
        ' ToArray snapshots the current elements, so adding to or removing from the returned list
        ' leaves this one unchanged, while the elements themselves are the same objects.
        Return New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ExportEntityAccSystemSalesItemModifierMapping)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ExportEntityAccSystemSalesItemModifierMapping)(Me, ExportEntityAccSystemSalesItemModifierMapping.ReaderPropertyInformation())
    End Function

    Public Function Copy() As ExportEntityAccSystemSalesItemModifierMappingList
        Dim copyList As New ExportEntityAccSystemSalesItemModifierMappingList()
        For Each item As ExportEntityAccSystemSalesItemModifierMapping In Me
            copyList.Add(New ExportEntityAccSystemSalesItemModifierMapping(item))
        Next

        Return copyList
    End Function
End Class
