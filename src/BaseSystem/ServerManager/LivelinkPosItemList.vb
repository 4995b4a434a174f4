' Typed list of LivelinkPosItem objects that can be copied into a plain EntityBase list or wrapped
' in a data reader.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace BaseSystem.ServerManager
  <Serializable()> _
  Public Class LivelinkPosItemList : Inherits List(Of LivelinkPosItem)

    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(ByVal collection As IEnumerable(Of LivelinkPosItem))
      MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Copies the references into a new list, so adding or removing items there leaves this list
    ''' unchanged.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
      Return New List(Of EntityBase)(ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of LivelinkPosItem)
      Return New MxBusinessObjectDataReader(Of LivelinkPosItem)(Me, LivelinkPosItem.ReaderPropertyInformation)
    End Function

  End Class
End Namespace
