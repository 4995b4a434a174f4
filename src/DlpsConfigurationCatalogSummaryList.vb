' Collects the summary entities in a list that can be filled row by row from a data reader, copied
' into a list of EntityBase, or exposed again as a data reader over its items.
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

<Serializable()> _
Public Class DlpsConfigurationCatalogSummaryList
	Inherits List(Of DlpsConfigurationCatalogSummary)

#Region "Constructors"
	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New( _
		ByVal collection As IEnumerable(Of DlpsConfigurationCatalogSummary) _
	)
		MyBase.New(collection)
	End Sub

	Public Sub New( _
		ByVal reader As IDataReader _
	)
		Me.New(reader, True)
	End Sub

	Public Sub New( _
		ByVal reader As IDataReader, _
		ByVal closeAfterRead As Boolean _
	)
		' Each row is built with closeAfterRead set to False so the loop can keep calling Read.
		' The Finally block then closes the reader, when asked and not already closed, even if
		' building a row throws.
		Try
			While reader.Read()
				MyBase.Add(New DlpsConfigurationCatalogSummary(reader, False))
			End While
		Finally
			If Not reader.IsClosed Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub
#End Region

#Region "Functions"
	Public Function ToBaseList() As List(Of EntityBase)
		Return New List(Of EntityBase)(ToArray)
	End Function

	Public Function CreateReader() As MxBusinessObjectDataReader(Of DlpsConfigurationCatalogSummary)
		Return New MxBusinessObjectDataReader(Of DlpsConfigurationCatalogSummary)(Me, DlpsConfigurationCatalogSummary.ReaderPropertyInformation())
	End Function
#End Region
End Class
