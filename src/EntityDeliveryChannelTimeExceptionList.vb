' Fills a typed list of EntityDeliveryChannelTimeException from each reader row and duplicates it
' through the element copy constructor. It can return the elements as an EntityBase list or wrap
' them in an MxBusinessObjectDataReader.
Imports Brinofen.Common.Domain
Imports System.Data
Imports RENVATEC.Utilities

<Serializable()> Public Class EntityDeliveryChannelTimeExceptionList
  Inherits System.Collections.Generic.List(Of EntityDeliveryChannelTimeException)

#Region " Constructors "

  Public Sub New()
  End Sub

  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Elements are built with False so they leave the reader open while the loop continues. Finally
  ''' closes it afterwards only if closeAfterRead is True, even when building an element fails.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    Try
      While reader.Read
        Me.Add(New EntityDeliveryChannelTimeException(reader, False))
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

  Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityDeliveryChannelTimeException)
    Return New MxBusinessObjectDataReader(Of EntityDeliveryChannelTimeException)(Me, EntityDeliveryChannelTimeException.ReaderPropertyInformation)
  End Function

  Public Function Copy() As EntityDeliveryChannelTimeExceptionList
    Dim result As New EntityDeliveryChannelTimeExceptionList()
    For Each item As EntityDeliveryChannelTimeException In Me
      result.Add(New EntityDeliveryChannelTimeException(item))
    Next
    Return result
  End Function

#End Region

End Class
