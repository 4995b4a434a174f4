' Keeps EmployeeSecurityGroupImport entities in a typed list. The list can be filled row by row
' from a data reader, widened to a List(Of EntityBase), exposed again as an
' MxBusinessObjectDataReader, or copied element by element.
Imports System
Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports Brinofen.Common.Extensions
Imports RENVATEC.Utilities
Imports System.Collections.Generic

<Serializable()> _
Public Class EmployeeSecurityGroupImportList
    Inherits List(Of EmployeeSecurityGroupImport)

    Public Sub New()
        MyBase.New()
    End Sub 'New

    Public Sub New(ByVal collection As IEnumerable(Of EmployeeSecurityGroupImport))
        MyBase.New(collection)
    End Sub 'New

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub 'New

    ''' <summary>
    ''' Reads every remaining row and builds one entity per row, leaving the reader open between
    ''' rows. The Finally block then closes the reader when closeAfterRead is set, even if building
    ''' a row throws.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read
                Me.Add(New EmployeeSecurityGroupImport(reader, False))
            Loop
        Finally
            If Not (reader.IsClosed) Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub 'New

    Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    Function CreateReader() As MxBusinessObjectDataReader(Of EmployeeSecurityGroupImport)
        Return New MxBusinessObjectDataReader(Of EmployeeSecurityGroupImport)(Me, EmployeeSecurityGroupImport.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Each element goes through the element type's copy constructor, so the new list holds new
    ''' instances rather than references to this list's entities.
    ''' </summary>
    Public Function Copy() As EmployeeSecurityGroupImportList
        Dim c As New EmployeeSecurityGroupImportList
        For Each e As EmployeeSecurityGroupImport In Me
            c.Add(New EmployeeSecurityGroupImport(e))
        Next
        Return c
    End Function

End Class
