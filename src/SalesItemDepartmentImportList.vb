' Builds a SalesItemDepartmentImport list from each IDataReader row and copies it through the
' element copy constructor. The elements can also be returned as EntityBase or exposed through an
' MxBusinessObjectDataReader.
Imports Brinofen.Common.Domain
Imports System.Data
Imports RENVATEC.Utilities

<Serializable()> Public Class SalesItemDepartmentImportList
  Inherits System.Collections.Generic.List(Of SalesItemDepartmentImport)

#Region " Constructors "

  Public Sub New()
  End Sub

  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Elements receive False so the reader stays open across rows. Finally closes it only when
  ''' closeAfterRead is True, so with False the caller still owns the open reader.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    Try
      While reader.Read
        Me.Add(New SalesItemDepartmentImport(reader, False))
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

  Public Function CreateReader() As MxBusinessObjectDataReader(Of SalesItemDepartmentImport)
    Return New MxBusinessObjectDataReader(Of SalesItemDepartmentImport)(Me, SalesItemDepartmentImport.ReaderPropertyInformation)
  End Function

  Public Function Copy() As SalesItemDepartmentImportList
    Dim result As New SalesItemDepartmentImportList()
    For Each item As SalesItemDepartmentImport In Me
      result.Add(New SalesItemDepartmentImport(item))
    Next
    Return result
  End Function

#End Region

End Class
