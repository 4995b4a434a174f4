' Holds a sequence of tax mappings and fills it row by row from a data reader. It can also turn
' the sequence into a base-type list, into a reader over the item properties, or into a copy whose
' items are new objects made by the copy constructor.
Imports RENVATEC.Utilities

Namespace ExportAndImports
<Serializable()> _
Public Class AccountExportTaxMappingList
	Inherits List(Of AccountExportTaxMapping)

	Public Sub New()

	End Sub

	Public Sub New(reader As IDataReader,Optional closeAfterRead As Boolean = True)

		Try
			While reader.Read()
				Me.Add(New AccountExportTaxMapping(reader,False))
			End While
		Finally
			' Each row is built with closeAfterRead False so the loop can continue; the reader is
			' closed here only if the caller asked for it and it is still open, including when a
			' row throws.
			If Not reader.IsClosed Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

	Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
		Return New List(Of MxBusinessObject)(Me.ToArray)
	End Function

	Public Function CreateReader() As MxBusinessObjectDataReader(Of AccountExportTaxMapping)
		Return New MxBusinessObjectDataReader(Of AccountExportTaxMapping)(Me,AccountExportTaxMapping.ReaderPropertyInformation)
	End Function


	Public Function Copy() As AccountExportTaxMappingList
		Dim result As New AccountExportTaxMappingList
		For Each item As AccountExportTaxMapping In Me
			result.Add(New AccountExportTaxMapping(item))
		Next
		Return result
	End Function


End Class
End Namespace
