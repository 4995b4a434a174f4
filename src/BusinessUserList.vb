' Collects BusinessUser objects loaded from a data reader, a DataTable or another sequence. It
' offers lookup by employee ID, a per-item copy, an EntityBase view, and a data reader over the
' list limited to ReaderPropertyInformation's properties.
Option Strict On
Option Explicit On 

Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Imports System.Data
Imports System
Imports System.Collections.Generic

<Serializable()> _
Public Class BusinessUserList
  Inherits List(Of BusinessUser)

  Public Function FindByEmployeeId(ByVal employeeid As Long) As BusinessUser
    For Each user As BusinessUser In Me
      If user.EmployeeID = employeeid Then
        Return user
      End If
    Next
    Return Nothing
  End Function

#Region "Constructors"
  Public Sub New()
    MyBase.New()
  End Sub
  Public Sub New(ByVal collection As IEnumerable(Of BusinessUser))
    MyBase.New(collection)
  End Sub
  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub
  Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
    ' Each row is built with closeAfterRead False so the loop can keep reading. Finally closes the
    ' reader, when asked to and still open, even if a row throws.
    Try
      While reader.Read()
        Me.Add(New BusinessUser(reader, False))
      End While
    Finally
      If (Not reader.IsClosed) Then
        If (closeAfterRead) Then
          reader.Close()
        End If
      End If
    End Try
  End Sub

  Public Sub New(ByVal table As DataTable)
    For Each row As DataRow In table.Rows
      Me.Add(New BusinessUser(row))
    Next
  End Sub

#End Region

  Public Function ToBaseList() As List(Of EntityBase)
    Return New List(Of EntityBase)(MyBase.ToArray())
  End Function

  Public Function CreateReader() As MxBusinessObjectDataReader(Of BusinessUser)
    Return New MxBusinessObjectDataReader(Of BusinessUser)(Me, BusinessUser.ReaderPropertyInformation)
  End Function

  Public Function Copy() As BusinessUserList
    Dim result As New BusinessUserList()
    For Each user As BusinessUser In Me
      ' Copies go through the copy constructor, so each copy lacks UserPassword, PinSalt,
      ' PasswordVersion and the preference values.
      result.Add(New BusinessUser(user))
    Next
    Return result
  End Function

End Class
