Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

''' <summary>
''' List of EntityImport objects.
''' </summary>
<Serializable()> _
Public Class EntityImportList
  Inherits List(Of EntityImport)

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Creates a new instance of the EntityImportList class.
  ''' </summary>
  Public Sub New(collection As IEnumerable(Of EntityImport))
    MyBase.New(collection)
  End Sub

  ''' <summary>
  ''' Creates a new instance of the EntityImportList class.
  ''' </summary>
  Public Sub New(reader As IDataReader)
    ' This overload always closes the reader once every row has been read.
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Creates a new instance of the EntityImportList class.
  ''' </summary>
  Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
    Try
      Do While reader.Read
        ' False keeps the reader open between rows; closing happens at most once, below.
        Me.Add(New EntityImport(reader, False))
      Loop
    Finally
      If Not reader.IsClosed Then
        If closeAfterRead Then reader.Close()
      End If
    End Try
  End Sub


  ''' <summary>
  ''' Converts the list of entity imports to a list of EntityBase.
  ''' </summary>
  Public Function ToBaseList() As List(Of EntityBase)

    ' The new list holds the same EntityImport objects, not copies.
    Return New List(Of EntityBase)(Me.ToArray())

  End Function
  ''' <summary>
  ''' Create data reader for list of objects.
  ''' </summary>
  Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityImport)

    Return New MxBusinessObjectDataReader(Of EntityImport)(Me, EntityImport.ReaderPropertyInformation)

  End Function

  ''' <summary>
  ''' Copies the list of EntityImportList objects, so each object 
  ''' is a new object.
  ''' </summary>
  Public Function Copy() As EntityImportList

    Dim newList As New EntityImportList

    For Each j As EntityImport In Me
      ' Each element goes through New EntityImport(j), so the returned list shares no element
      ' object with this one.
      newList.Add(New EntityImport(j))
    Next

    Return newList

  End Function

End Class
