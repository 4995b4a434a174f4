' Builds a typed list of CustomerInformationExtended records from each row of an IDataReader or
' each row of a DataTable, in row order, and can duplicate it element by element. It can also hand
' the same elements back as an EntityBase list, or wrap the list in an MxBusinessObjectDataReader
' that uses the element type's ReaderPropertyInformation.
Imports Brinofen.Common.Domain
Imports System.Data
Imports RENVATEC.Utilities

<Serializable()> Public Class CustomerInformationExtendedList
  Inherits System.Collections.Generic.List(Of CustomerInformationExtended)

#Region " Constructors "

  Public Sub New()
  End Sub

  Public Sub New(ByVal collection As IEnumerable(Of CustomerInformationExtended))
    MyBase.New(collection)
  End Sub

  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Each element is built from the current row with False, so no element closes the shared reader
  ''' mid-loop. Finally closes the reader only when closeAfterRead is True, and it does so even if
  ''' an element constructor throws partway through.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    Try
      While reader.Read
        Me.Add(New CustomerInformationExtended(reader, False))
      End While
    Finally
      If Not reader.IsClosed Then
        If closeAfterRead Then reader.Close()
      End If
    End Try
  End Sub

  Public Sub New(ByVal table As DataTable)
    For Each row As DataRow In table.Rows
      Me.Add(New CustomerInformationExtended(row))
    Next
  End Sub

#End Region

#Region " Methods  "

  Public Function ToBaseList() As List(Of EntityBase)
    Return New List(Of EntityBase)(Me.ToArray)
  End Function

  Public Function CreateReader() As MxBusinessObjectDataReader(Of CustomerInformationExtended)
    Return New MxBusinessObjectDataReader(Of CustomerInformationExtended)(Me, CustomerInformationExtended.ReaderPropertyInformation)
  End Function


  Public Function Copy() As CustomerInformationExtendedList
    Dim result As New CustomerInformationExtendedList()
    For Each item As CustomerInformationExtended In Me
      result.Add(New CustomerInformationExtended(item))
    Next
    Return result
  End Function

#End Region

End Class
