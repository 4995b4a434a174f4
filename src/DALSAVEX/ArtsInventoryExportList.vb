Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace DALSAVEX
    ''' <summary>
    ''' A list of export rows that can be loaded from an open data reader and handed back out as a
    ''' reader for exports.
    ''' </summary>
    <Serializable()> _
    Public Class ArtsInventoryExportList
        Inherits List(Of ArtsInventoryExport)

#Region " Constructor(s) "

        ''' <summary>
        ''' Default constructor
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Constuctor that takes in a IEnumerable of type ArtsInventoryExport
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByVal collection As IEnumerable(Of ArtsInventoryExport))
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
            Try
                While (reader.Read)
                    ' Each row is built with closeAfterRead False so the item does not close the
                    ' reader while the loop still needs it.
                    MyBase.Add(New ArtsInventoryExport(reader, False))
                End While
            Finally
                ' On an empty result the list stays empty, and the reader is still closed when
                ' closeAfterRead is True.
                If (Not reader.IsClosed) Then
                    If (closeAfterRead) Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

#End Region

#Region " Methods "

        Public Function ToBaseList() As List(Of EntityBase)
            ' Copies into a new list, so adding or removing there leaves this list unchanged,
            ' though the rows themselves are shared.
            Return New List(Of EntityBase)(Me.ToArray())
        End Function

        ''' <summary>
        ''' Creates a IDataReader which wraps this collection.
        ''' </summary>
        ''' <returns>Reader MxBusinessObjectDataReader(Of ArtsInventoryExport)</returns>
        ''' <remarks></remarks>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of ArtsInventoryExport)
            Return New MxBusinessObjectDataReader(Of ArtsInventoryExport)(Me, ArtsInventoryExport.ReaderPropertyInformation())
        End Function

#End Region

    End Class
End Namespace
