' Typed list of LivelinkTransactionRecord objects that can be copied into a plain EntityBase list
' or read through a data reader over the record properties.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace BaseSystem.ServerManager
  <Serializable()> _
  Public Class LivelinkTransactionRecordList : Inherits List(Of LivelinkTransactionRecord)

    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(ByVal collection As IEnumerable(Of LivelinkTransactionRecord))
      MyBase.New(collection)
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
      Return New List(Of EntityBase)(ToArray)
    End Function

    ''' <summary>
    ''' Each call builds a new reader over this list, using a property list that
    ''' ReaderPropertyInformation creates afresh.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of LivelinkTransactionRecord)
      Return New MxBusinessObjectDataReader(Of LivelinkTransactionRecord)(Me, LivelinkTransactionRecord.ReaderPropertyInformation)
    End Function

  End Class
End Namespace
