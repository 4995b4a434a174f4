' Holds OpeningCount entities in an ordered list and fills it by reading every row of an
' IDataReader, mapping each row with OpeningCount's own reader constructor. The reader is closed
' afterwards only if closeAfterRead is True and it is still open. The list can be turned back into
' a reader or into a base-typed list.
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

Namespace CashManagement.Reporting
	<Serializable()> _
	Public Class OpeningCountList
		Inherits List (Of OpeningCount)
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(collection As IEnumerable(Of OpeningCount))
			MyBase.New(collection)
		End Sub

		Public Sub New(ByVal reader As IDataReader)
			Me.New(reader, True)
		End Sub

		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			Try
				While reader.Read()
					' Passing False keeps the reader open for the following rows; the finally
					' block below decides whether to close it.
					Me.Add(New OpeningCount(reader, False))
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

		Public Function CreateReader() As MxBusinessObjectDataReader (Of OpeningCount)
			Return New MxBusinessObjectDataReader (Of OpeningCount)(Me, OpeningCount.ReaderPropertyInformation())
		End Function
	End Class
End Namespace
