Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace DALSAVEX
    <Serializable()> _
    Public Class SideBySideReportLineList
        Inherits List(Of SideBySideReportLine)

#Region " Constructor(s) "

        ''' <summary>
        ''' Default constructor
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Constuctor that takes in a IEnumerable of type SideBySideReportLine
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByVal collection As IEnumerable(Of SideBySideReportLine))
            MyBase.New(collection)
        End Sub

        ''' <summary>
        ''' Constructor that takes in a IDataReader.  Calls the other 
        ''' constructor with a IDataReader and set closeAfterRead Boolean
        ''' to True.
        ''' </summary>
        ''' <param name="reader"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Constructor that takes in a IDataReader and closeAfterRead.
        ''' </summary>
        ''' <param name="reader">IDataReader</param>
        ''' <param name="closeAfterRead">closed after read indicator</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Reading starts from the reader's current position, so rows the caller has already
            ' consumed are not included.
            Try
                While (reader.Read)
                    ' Each line is built with closeAfterRead False; closing here would stop the loop
                    ' from reading the next row.
                    MyBase.Add(New SideBySideReportLine(reader, False))
                End While
            Finally
                ' The reader is closed once, after all rows, and only when it is still open and
                ' closeAfterRead is True.
                If (Not reader.IsClosed) Then
                    If (closeAfterRead) Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Every row in the table becomes one line, in row order; an empty table gives an empty
        ''' list.
        ''' </summary>
        Public Sub New(ByVal table As DataTable)
            'load the data table
            For Each row As DataRow In table.Rows
                Me.Add(New SideBySideReportLine(row))
            Next

        End Sub

#End Region

#Region " Methods "

        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(Me.ToArray())
        End Function

        ''' <summary>
        ''' Creates a IDataReader which wraps this collection.
        ''' </summary>
        ''' <returns>Reader MxBusinessObjectDataReader(Of SideBySideReportLine)</returns>
        ''' <remarks></remarks>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of SideBySideReportLine)
            ' Column order in the returned reader follows
            ' SideBySideReportLine.ReaderPropertyInformation.
            Return New MxBusinessObjectDataReader(Of SideBySideReportLine)(Me, SideBySideReportLine.ReaderPropertyInformation())
        End Function

#End Region

    End Class
End Namespace
