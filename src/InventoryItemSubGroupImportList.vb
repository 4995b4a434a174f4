' Collects InventoryItemSubGroupImport elements, one per IDataReader row, and can copy them
' through the element copy constructor. The same elements can be viewed as an EntityBase list or
' read through an MxBusinessObjectDataReader.
Imports Brinofen.Common.Domain
Imports System.Data
Imports RENVATEC.Utilities

<Serializable()> Public Class InventoryItemSubGroupImportList
  Inherits System.Collections.Generic.List(Of InventoryItemSubGroupImport)

#Region " Constructors "

  Public Sub New()
  End Sub

  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Elements are told not to close the reader, since it is shared across rows. The Finally block
  ''' closes it only when closeAfterRead is True, even after an exception.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    Try
      While reader.Read
        Me.Add(New InventoryItemSubGroupImport(reader, False))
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

  Public Function CreateReader() As MxBusinessObjectDataReader(Of InventoryItemSubGroupImport)
    Return New MxBusinessObjectDataReader(Of InventoryItemSubGroupImport)(Me, InventoryItemSubGroupImport.ReaderPropertyInformation)
  End Function

  Public Function Copy() As InventoryItemSubGroupImportList
    Dim result As New InventoryItemSubGroupImportList()
    For Each item As InventoryItemSubGroupImport In Me
      result.Add(New InventoryItemSubGroupImport(item))
    Next
    Return result
  End Function

#End Region

End Class
