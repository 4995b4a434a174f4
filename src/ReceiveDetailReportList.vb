Imports System.Collections.Generic
Imports Brinofen.Common.Domain

<Serializable()> _
Public Class ReceiveDetailReportList
    Inherits List(Of ReceiveDetailReport)

#Region " Factories "

#Region " Create From IDataReader "

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Only the element references are copied from collection. Changes to an item show in both
    ''' lists.
    ''' </summary>
    Public Sub New(ByVal collection As IEnumerable(Of ReceiveDetailReport))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Create a new collection based on the values in the IDataReader
    ''' </summary>
    ''' <param name="reader">IDataReader to create a new collection from</param>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Create a new collection based on the values in the IDataReader
    ''' </summary>
    ''' <param name="reader">IDataReader to create a new collection from</param>
    ''' <param name="closeAfterRead">Whether to close the reader after reading</param>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        ' Passing False keeps each item from closing the reader while rows remain.
        Try
            Do While reader.Read()
                Me.Add(New ReceiveDetailReport(reader, False))
            Loop
        Finally
            ' With closeAfterRead False the reader stays open, and the caller must close it.
            If (Not reader.IsClosed) Then
                If (closeAfterRead) Then reader.Close()
            End If
        End Try
    End Sub
#End Region

#Region " Create From DataTable "

    ''' <summary>
    ''' Creates a new collection based on the values in the DataTable
    ''' </summary>
    ''' <param name="table">DataTable to create a new collection from</param>
    Public Sub New(ByVal table As DataTable)
        ' One item per row, in Rows order. A table without rows gives an empty list.
        For Each row As DataRow In table.Rows
            Me.Add(New ReceiveDetailReport(row))
        Next
    End Sub

#End Region

#End Region

#Region " Methods "

    ''' <summary>
    ''' Returns a new list of business objects cast to EntityBase
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        ' The result holds the same report objects typed as EntityBase. Adding to it does not
        ' change this list.
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Create an MxBusinessObjectReader for the current collection of BusinessObjects
    ''' </summary>
    ''' <returns>MxBusinessObjectDataReader for the current collection</returns>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ReceiveDetailReport)
        ' The reader is built over this list itself, not a copy.
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ReceiveDetailReport)(Me, ReceiveDetailReport.ReaderPropertyInformation)
    End Function

#End Region

End Class
