' Holds DLPSDebugItem records and hands them on either as a list of base entities or through a
' data reader over the item properties.
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace Inventory

<Serializable()> _
Public Class DLPSDebugItemList
  Inherits List(Of DLPSDebugItem)

#Region "Constructors"
  Sub New()
    MyBase.New()
  End Sub

  Sub New(ByVal collection As IEnumerable(Of DLPSDebugItem))
    MyBase.New(collection)
  End Sub
#End Region

  Public Function ToBaseList() As List(Of EntityBase)
    ' Items are shared, not copied; only the list is new.
    Return New List(Of EntityBase)(MyBase.ToArray())
  End Function

  Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of DLPSDebugItem)
    Return New MxBusinessObjectDataReader(Of DLPSDebugItem)(Me, DLPSDebugItem.ReaderPropertyInformation)
  End Function

End Class
End Namespace
