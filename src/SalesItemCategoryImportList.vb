' Builds a SalesItemCategoryImport list from each row of an IDataReader and copies it element by
' element. It can also hand the elements out as EntityBase or through an
' MxBusinessObjectDataReader built from ReaderPropertyInformation.
Imports Brinofen.Common.Domain
Imports System.Data
Imports RENVATEC.Utilities

<Serializable()> Public Class SalesItemCategoryImportList
  Inherits System.Collections.Generic.List(Of SalesItemCategoryImport)

#Region " Constructors "

  Public Sub New()
  End Sub

  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' The False argument keeps any element from closing the reader mid-loop. Closing happens once in
  ''' Finally, only when closeAfterRead is True, even if reading fails.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    Try
      While reader.Read
        Me.Add(New SalesItemCategoryImport(reader, False))
      End While
    Finally
      If Not reader.IsClosed Then
        If closeAfterRead Then reader.Close()
      End If
    End Try
  End Sub

#End Region

#Region " Methods  "

  Public Function ToBaseList() As List(Of EntityBase)
    Return New List(Of EntityBase)(Me.ToArray)
  End Function

  Public Function CreateReader() As MxBusinessObjectDataReader(Of SalesItemCategoryImport)
    Return New MxBusinessObjectDataReader(Of SalesItemCategoryImport)(Me, SalesItemCategoryImport.ReaderPropertyInformation)
  End Function

  Public Function Copy() As SalesItemCategoryImportList
    Dim result As New SalesItemCategoryImportList()
    For Each item As SalesItemCategoryImport In Me
      result.Add(New SalesItemCategoryImport(item))
    Next
    Return result
  End Function

#End Region

End Class
