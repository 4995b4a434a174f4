' Holds the LabourHoursImport rows read from a data reader and converts them to a base-typed list,
' to a reader described by LabourHoursImport.ReaderPropertyInformation, or to a copy made of new
' instances.
Imports Brinofen.Common.Domain
Imports System.Data
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Namespace Labour

	<Serializable()> _
	Public Class LabourHoursImportList
		Inherits List(Of LabourHoursImport)

#Region "#####  Constructor  #####"

		Public Sub New()
			MyBase.New()
		End Sub


		''' <summary>
		''' Each item is built with closeAfterRead False so the loop can keep calling Read. The
		''' Finally block closes the reader even if an item constructor throws, unless the caller
		''' asked to keep it open.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
			MyBase.New()


			Try
				While reader.Read()
					Me.Add(New LabourHoursImport(reader, False))
				End While
			Finally
				If Not reader.IsClosed Then
					If closeAfterRead Then
						reader.Close()
					End If
				End If
			End Try
		End Sub

		Public Function ToBaseList() As List(Of EntityBase)
			Return New List(Of EntityBase)(Me.ToArray)
		End Function

		Public Function CreateReader() As MxBusinessObjectDataReader(Of LabourHoursImport)
			Return New MxBusinessObjectDataReader(Of LabourHoursImport)(Me, LabourHoursImport.ReaderPropertyInformation)
		End Function

		Public Function Copy() As LabourHoursImportList
			Dim newList As New LabourHoursImportList()
			For Each item As LabourHoursImport In Me
				newList.Add(New LabourHoursImport(item))
			Next
			Return newList
		End Function

#End Region


	End Class
End Namespace
