' Collects EntityDeliveryChannel objects built one per reader row, and turns them into a
' base-class list, a data reader over the entities, or a per-item copy.
Imports System.Collections.Generic
Imports System.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class EntityDeliveryChannelList
	Inherits List(Of EntityDeliveryChannel)

	Public Sub New()
	End Sub

	Public Sub New(reader As IDataReader)
		Me.New(reader, True)
	End Sub

	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)

		Try
			Do While (reader.Read())
				' False stops the entity constructor from closing the reader, which the next Read
				' still needs open.
				Me.Add(New EntityDeliveryChannel(reader, False))
			Loop
		Finally
			' Runs even when a row fails to load, closing the reader only if asked and not already
			' closed.
			If (reader.IsClosed = False) Then
				If (closeAfterRead = True) Then reader.Close()
			End If
		End Try
	End Sub

	Public Function ToBaseList() As List(Of EntityBase)
		' Copies references only, so both lists share the same entities.
		Return New List(Of EntityBase)(Me.ToArray())
	End Function

	Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityDeliveryChannel)
		Return New MxBusinessObjectDataReader(Of EntityDeliveryChannel)(Me, EntityDeliveryChannel.ReaderPropertyInformation())
	End Function

	Public Function Copy() As EntityDeliveryChannelList
			Dim result As New EntityDeliveryChannelList()
			For Each item As EntityDeliveryChannel In Me
					' The copy constructor gives the result new instances rather than shared ones.
					result.Add(New EntityDeliveryChannel(item))
			Next
			Return result
		End Function
	End Class
