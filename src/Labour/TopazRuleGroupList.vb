' Loads TopazRuleGroup objects from every remaining row of a data reader. The list can then be
' converted to EntityBase items or to a reader described by
' TopazRuleGroup.ReaderPropertyInformation.
Imports System.Data
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Namespace Labour


	<Serializable()> _
	Public Class TopazRuleGroupList
		Inherits List(Of TopazRuleGroup)


		Public Sub New()
			MyBase.New()
		End Sub


		Public Sub New(ByVal reader As IDataReader)
			Me.New(reader, True)
		End Sub


		''' <summary>
		''' Items are built with closeAfterRead False. The Finally block closes the reader only when
		''' closeAfterRead is True, including after an exception.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			MyBase.New()

			Try
				While reader.Read()
					Me.Add(New TopazRuleGroup(reader, False))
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

		Public Function CreateReader() As MxBusinessObjectDataReader(Of TopazRuleGroup)
			Return New MxBusinessObjectDataReader(Of TopazRuleGroup)(Me, TopazRuleGroup.ReaderPropertyInformation)
		End Function

	End Class

End Namespace
