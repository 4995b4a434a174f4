' Builds a SalesItemGroupImport list from each IDataReader row and duplicates it via the element
' copy constructor. The elements can also be exposed as EntityBase or through an
' MxBusinessObjectDataReader.
Imports Brinofen.Common.Domain
Imports System.Data
Imports RENVATEC.Utilities

<Serializable()> Public Class SalesItemGroupImportList
  Inherits System.Collections.Generic.List(Of SalesItemGroupImport)

#Region " Constructors "

  Public Sub New()
  End Sub

  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Building elements with False leaves closing to this loop. Finally then closes the reader only
  ''' if closeAfterRead is True, including when an element constructor throws.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    Try
      While reader.Read
        Me.Add(New SalesItemGroupImport(reader, False))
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

  Public Function CreateReader() As MxBusinessObjectDataReader(Of SalesItemGroupImport)
    Return New MxBusinessObjectDataReader(Of SalesItemGroupImport)(Me, SalesItemGroupImport.ReaderPropertyInformation)
  End Function

  Public Function Copy() As SalesItemGroupImportList
    Dim result As New SalesItemGroupImportList()
    For Each item As SalesItemGroupImport In Me
      result.Add(New SalesItemGroupImport(item))
    Next
    Return result
  End Function

#End Region

End Class
