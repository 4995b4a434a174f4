' Holds ItemVarianceByPeriod entities, filled from a collection or by reading every row of an
' IDataReader, and exposes them as EntityBase items or through an MxBusinessObjectDataReader.
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace Inventory.Reporting
	<Serializable()> _
	Public Class ItemVarianceByPeriodList
		Inherits List(Of ItemVarianceByPeriod)

		Public Sub New()
		End Sub

		Public Sub New(ByVal collection As IEnumerable(Of ItemVarianceByPeriod))
			MyBase.New(collection)
		End Sub

		''' <summary>
		''' The one-argument form passes True, so the reader is closed once its rows are read; the
		''' two-argument form with False leaves it open for the caller.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader)
			Me.New(reader, True)
		End Sub
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			Try
				While reader.Read()
					Me.Add(New ItemVarianceByPeriod(reader, False))
				End While
			Finally
				If reader.IsClosed = False Then
					If closeAfterRead Then
						reader.Close()
					End If
				End If
			End Try
		End Sub

		Public Function ToBaseList() As List(Of EntityBase)
			Return New List(Of EntityBase)(ToArray())
		End Function

		Public Function CreateReader() As MxBusinessObjectDataReader(Of ItemVarianceByPeriod)
			Return New MxBusinessObjectDataReader(Of ItemVarianceByPeriod)(Me, ItemVarianceByPeriod.ReaderPropertyInformation())
		End Function
	End Class
End Namespace
