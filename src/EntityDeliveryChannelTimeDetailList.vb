' Fills a typed list of EntityDeliveryChannelTimeDetail from each row an IDataReader yields and
' copies it element by element through the copy constructor. It also exposes the elements as
' EntityBase or through an MxBusinessObjectDataReader.
Imports Brinofen.Common.Domain
Imports System.Data
Imports RENVATEC.Utilities

<Serializable()> Public Class EntityDeliveryChannelTimeDetailList
  Inherits System.Collections.Generic.List(Of EntityDeliveryChannelTimeDetail)

#Region " Constructors "

  Public Sub New()
  End Sub

  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Passing False keeps each element from closing the reader between rows. The reader is closed in
  ''' Finally only when closeAfterRead is True, so a caller passing False keeps ownership.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    Try
      While reader.Read
        Me.Add(New EntityDeliveryChannelTimeDetail(reader, False))
      End While
    Finally
      If Not reader.IsClosed Then
        If closeAfterRead Then reader.Close()
      End If
    End Try
  End Sub

#End Region

#Region " Methods  "

  Public Function ToBaseList() As List(Of EntityBase)
    Return New List(Of EntityBase)(Me.ToArray)
  End Function

  Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityDeliveryChannelTimeDetail)
    Return New MxBusinessObjectDataReader(Of EntityDeliveryChannelTimeDetail)(Me, EntityDeliveryChannelTimeDetail.ReaderPropertyInformation)
  End Function

  Public Function Copy() As EntityDeliveryChannelTimeDetailList
    Dim result As New EntityDeliveryChannelTimeDetailList()
    For Each item As EntityDeliveryChannelTimeDetail In Me
      result.Add(New EntityDeliveryChannelTimeDetail(item))
    Next
    Return result
  End Function

#End Region

End Class
