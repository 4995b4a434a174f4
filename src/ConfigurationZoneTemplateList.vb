' Holds ConfigurationZoneTemplate objects as a list that can be built empty, from another
' sequence, or from every row of a data reader. The list can also be widened to EntityBase or
' exposed through a business-object reader.
Imports System.Data
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports System.Collections.Generic
Imports Brinofen.Common.Domain.Validation
Imports Brinofen.Common
Imports RENVATEC.Utilities

< System.[Serializable]() > _
Public Class ConfigurationZoneTemplateList
Inherits List(Of ConfigurationZoneTemplate)

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal collection As IEnumerable(Of ConfigurationZoneTemplate))
    MyBase.New(collection)
  End Sub

	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader,True)
	End Sub

	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    Try
      Do While reader.Read
        ' False is required here, because the item constructor closes the reader when its flag is
        ' True, which would end the loop after the first row.
        Me.Add(New ConfigurationZoneTemplate(reader,False))
      Loop
    Finally
      If Not reader.IsClosed Then
        If closeAfterRead Then reader.Close()
      End If
    End Try
	End Sub

	Public Function ToBaseList() As List(Of EntityBase)
    Return New List(Of EntityBase)(Me.ToArray)
  End Function

	Public Function CreateReader() As MxBusinessObjectDataReader(Of ConfigurationZoneTemplate)
		Return New MxBusinessObjectDataReader(Of ConfigurationZoneTemplate)(Me, ConfigurationZoneTemplate.ReaderPropertyInformation)
	End Function

End Class
