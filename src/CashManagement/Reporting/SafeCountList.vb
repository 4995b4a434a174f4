' Ordered list of SafeCount rows, built by reading an IDataReader to its end and mapping each row
' with SafeCount's reader constructor while the reader stays open between rows. The finally block
' closes the reader when closeAfterRead is True, even if a row fails. CreateReader turns the list
' back into a reader over SafeCount's properties.
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

Namespace CashManagement.Reporting
	<Serializable()> _
	Public Class SafeCountList
		Inherits List (Of SafeCount)
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal reader As IDataReader)
			Me.New(reader, True)
		End Sub

		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			Try
				While reader.Read()
					' Passing False leaves the reader open so the loop can advance to the next
					' row.
					Me.Add(New SafeCount(reader, False))
				End While
			Finally
				If Not reader.IsClosed AndAlso closeAfterRead Then
					reader.Close()
				End If
			End Try
		End Sub

		Public Function ToBaseList() As List (Of EntityBase)
			Return New List(Of EntityBase)(Me.ToArray())
		End Function

		Public Function CreateReader() As MxBusinessObjectDataReader (Of SafeCount)
			Return New MxBusinessObjectDataReader (Of SafeCount)(Me, SafeCount.ReaderPropertyInformation())
		End Function
	End Class
End Namespace
