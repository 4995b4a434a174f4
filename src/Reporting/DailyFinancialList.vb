' Holds a list of DailyFinancial rows, filled from an IEnumerable or by reading every row of an
' IDataReader. The reader constructor builds each entity with closeAfterRead False so the reader
' stays open for the loop. Its Finally block closes the reader only when asked and still open,
' even if a row throws.
Imports Brinofen.Common.Domain
Imports System.Data
Namespace Reporting
	<Serializable()> _
	Public Class DailyFinancialList
		Inherits List(Of DailyFinancial)
		
		Public Sub New()
			MyBase.New()
		End Sub
		
		Public Sub New(ByVal collection As IEnumerable(Of DailyFinancial))
			MyBase.New( collection )
		End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, closeAfterRead As Boolean)
            Try
                Do While reader.Read
                    Add(New DailyFinancial(reader, False))
                Loop
            Finally
                If Not reader.IsClosed Then
                    If closeAfterRead Then reader.Close()
                End If
            End Try
        End Sub


		''' <summary>
		''' Copies the current items into a new list, so adding or removing items here afterwards
		''' does not affect the returned list.
		''' </summary>
		Public Function ToBaseList() as List(Of EntityBase)
			Return new List(Of EntityBase)(Me.ToArray)
		End Function

        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of DailyFinancial)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of DailyFinancial)(Me, DailyFinancial.ReaderPropertyInformation)
        End Function
	End Class
End Namespace
