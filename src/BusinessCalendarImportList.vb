' Holds BusinessCalendarImport records as a list that can be filled from every row of a data
' reader, widened to EntityBase, exposed through a business-object reader, or duplicated with new
' item objects.
Imports Brinofen.Common.Domain
Imports System.Collections.Generic
Imports System.Data
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
<System.Serializable()> _
Public Class BusinessCalendarImportList
  Inherits List(Of BusinessCalendarImport)

#Region " Public Methods "

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Reads every remaining row into a new item with False as its close flag. The Finally block
  ''' closes the reader only when asked, even if a row fails to load.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    Try
      Do While reader.Read
        Me.Add(New BusinessCalendarImport(reader, False))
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

#End Region

#Region " Public Methods "

  Public Function CreateReader() As MxBusinessObjectDataReader(Of BusinessCalendarImport)
    Return New MxBusinessObjectDataReader(Of BusinessCalendarImport)(Me, BusinessCalendarImport.ReaderPropertyInformation)
  End Function

  ''' <summary>
  ''' Each item goes through a BusinessCalendarImport constructor, so the copy holds new objects
  ''' rather than the same references.
  ''' </summary>
  Public Function Copy() As BusinessCalendarImportList
    Dim response As New BusinessCalendarImportList
    For Each bc As BusinessCalendarImport In Me
      response.Add(New BusinessCalendarImport(bc))
    Next
    Return response
  End Function

#End Region

End Class
