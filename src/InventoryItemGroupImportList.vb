' Collects InventoryItemGroupImport elements from each row of an IDataReader and copies the list
' through the element copy constructor. It can also expose the elements as EntityBase or via an
' MxBusinessObjectDataReader.
Imports Brinofen.Common.Domain
Imports System.Data
Imports RENVATEC.Utilities

<Serializable()> Public Class InventoryItemGroupImportList
  Inherits System.Collections.Generic.List(Of InventoryItemGroupImport)

#Region " Constructors "

  Public Sub New()
  End Sub

  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Each element gets False so only this loop decides when the reader closes. Finally closes it
  ''' when closeAfterRead is True, whether or not the loop completed.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    Try
      While reader.Read
        Me.Add(New InventoryItemGroupImport(reader, False))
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

  Public Function CreateReader() As MxBusinessObjectDataReader(Of InventoryItemGroupImport)
    Return New MxBusinessObjectDataReader(Of InventoryItemGroupImport)(Me, InventoryItemGroupImport.ReaderPropertyInformation)
  End Function

  Public Function Copy() As InventoryItemGroupImportList
    Dim result As New InventoryItemGroupImportList()
    For Each item As InventoryItemGroupImport In Me
      result.Add(New InventoryItemGroupImport(item))
    Next
    Return result
  End Function

#End Region

End Class
