' Holds WeeklyProductiveRemuneration items, filled from an IEnumerable, from every row of an
' IDataReader, or from every row of a DataTable. The reader path passes False as each item's
' second constructor argument. It closes the reader in a Finally block only when closeAfterRead is
' True and the reader is still open. ToBaseList copies the items into a new List(Of EntityBase).
Imports Brinofen.Common.Domain
Imports System.Data
Namespace Reporting
	<Serializable()> _
	Public Class WeeklyProductiveRemunerationList
		Inherits List(Of WeeklyProductiveRemuneration)
		
		Public Sub New()
			MyBase.New()
		End Sub
		
		Public Sub New(ByVal collection As IEnumerable(Of WeeklyProductiveRemuneration))
			MyBase.New( collection )
		End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, closeAfterRead As Boolean)
            Try
                Do While reader.Read
                    Add(New WeeklyProductiveRemuneration(reader, False))
                Loop
            Finally
                If Not reader.IsClosed Then
                    If closeAfterRead Then reader.Close()
                End If
            End Try
        End Sub

		''' <summary>
		''' Adds one item per row in the table's order; an empty table leaves the list empty.
		''' </summary>
		Public Sub New( ByVal table as DataTable )
			For Each r as DataRow in table.Rows
				Add(New WeeklyProductiveRemuneration(r))
			Next
		End Sub

		Public Function ToBaseList() as List(Of EntityBase)
			Return new List(Of EntityBase)(Me.ToArray)
		End Function

        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of WeeklyProductiveRemuneration)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of WeeklyProductiveRemuneration)(Me, WeeklyProductiveRemuneration.ReaderPropertyInformation)
        End Function
	End Class
End Namespace
