Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Linq
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
''' <summary>
''' PayrollEmployeesDetail business object list.
''' </summary>
<Serializable()> _
Public Class PayrollEmployeesDetailList
    Inherits List(Of PayrollEmployeesDetail)

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal collection As IEnumerable(Of PayrollEmployeesDetail))
        ' Copies the sequence's references into a new list, so later additions to the source
        ' collection do not appear here.
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal reader As IDataReader)
        ' Defaults to closing the reader once all rows are read.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read()
                Me.Add(New PayrollEmployeesDetail(reader, False))
            Loop
        Finally
            ' With closeAfterRead False the exhausted reader stays open, so the caller can still
            ' use it, for example for a next result set, and must close it.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copy all the objects in the collection to a new list of EntityBase objects
    ''' </summary>
    ''' <returns>A List of EntityBase objects</returns>
    ''' <remarks></remarks>
    Public Function ToBaseList() As List(Of EntityBase)
        ' A new list holding the same item references.
        Return New List(Of EntityBase)(ToArray())
    End Function

    ''' <summary>
    ''' Create a MxBusinessObjectDataReader from this list.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of PayrollEmployeesDetail)
        Return New MxBusinessObjectDataReader(Of PayrollEmployeesDetail)(Me, PayrollEmployeesDetail.ReaderPropertyInformation())
    End Function

End Class
