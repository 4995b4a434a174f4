' Lists OfflineCashManagementClientToServer entries. It can sort them by their OfflineSync's
' OfflineSyncId, view them as EntityBase, expose them through a data reader, or copy them item by
' item.
Imports Brinofen.Common.Domain

<Serializable()> _
Public Class OfflineCashManagementClientToServerList
    Inherits List(Of OfflineCashManagementClientToServer)


    Public Sub SortByOfflineSyncId()
        Me.Sort(AddressOf CompareByOfflineSyncId)
    End Sub

    Public Shared Function CompareByOfflineSyncId(ByVal x As OfflineCashManagementClientToServer, ByVal y As OfflineCashManagementClientToServer) As Integer
        ' Ascending order on OfflineSyncId. An entry whose OfflineSync is Nothing makes Sort
        ' throw.
        Return x.OfflineSync.OfflineSyncId.CompareTo(y.OfflineSync.OfflineSyncId)
    End Function

#Region " Constructors "

    Public Sub New()

    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of OfflineCashManagementClientToServer))
        MyBase.New(collection)
    End Sub

#End Region

#Region " Methods "

    Public Function ToBaseList() As List(Of EntityBase)
        ' Produces a separate list of the same element references, typed as EntityBase.
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

#End Region

#Region "Reader Function"

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of OfflineCashManagementClientToServer)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of OfflineCashManagementClientToServer)(Me, OfflineCashManagementClientToServer.ReaderPropertyInformation)
    End Function

#End Region

#Region " Copy "

    Public Function Copy() As OfflineCashManagementClientToServerList
        Dim newCollection As New OfflineCashManagementClientToServerList
        For Each OfflineCashManagementClientToServer In Me
            ' Each entry is passed to its copy constructor, so the returned list holds new element
            ' objects rather than the originals.
            newCollection.Add(New OfflineCashManagementClientToServer(OfflineCashManagementClientToServer))
        Next
        Return newCollection
    End Function

#End Region

End Class
