' Collects EntityItem objects loaded row by row from an IDataReader or a DataTable, and can return
' them as an EntityBase list or as a MxBusinessObjectDataReader. The reader constructor passes
' False to each EntityItem so the shared reader stays open through the loop, then closes it
' afterwards only when asked.
Imports RENVATEC.Utilities, Brinofen.Common.Domain, Brinofen.Common.bo
Imports System.Data
Imports System.Collections.Generic
Imports System.reflection
Imports Brinofen.Common

<Serializable()> _
Public Class EntityItemList
  Inherits List(Of EntityItem)

  'default constructor:
  Public Sub New()
    MyBase.New()
  End Sub

  'default list constructor:
  Public Sub New(ByVal collection As IEnumerable(Of EntityItem))
    MyBase.new(collection)
  End Sub

  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' The Finally block runs even if an EntityItem constructor throws, and it closes the reader only
  ''' when closeAfterRead is True and the reader is still open.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    Try
      While reader.Read
        Add(New EntityItem(reader, False))
      End While
    Finally
      If Not reader.IsClosed Then
        If closeAfterRead Then reader.Close()
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Adds one EntityItem per row, in table order; an empty table yields an empty list.
  ''' </summary>
  Public Sub New(ByVal table As DataTable)
    For Each row As DataRow In table.Rows
      Add(New EntityItem(row))
    Next
  End Sub


  Public Function ToBaseList() As List(Of EntityBase)
    Return New List(Of EntityBase)(ToArray)
  End Function

  Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityItem)
    Return New MxBusinessObjectDataReader(Of EntityItem)(Me, EntityItem.ReaderPropertyInformation)
  End Function

End Class
