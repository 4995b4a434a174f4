#Region " Option Statements "

Option Explicit On
Option Strict On

#End Region

#Region " Imports "

Imports System.Collections.Generic

Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

#End Region

''' <summary>
''' List of order import records, filled row by row from a data reader or copied entry by entry.
''' </summary>
<Serializable()> _
Public Class EnterpriseOrderImportList
    Inherits List(Of EnterpriseOrderImport)

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()

        Dim item As EnterpriseOrderImport

        ' Each child is built with closeAfterRead False so it does not close the shared reader
        ' before the later rows are read. A result with no rows gives an empty list.
        Try
            Do While reader.Read
                item = New EnterpriseOrderImport(reader, False)
                Add(item)
            Loop
        Finally
            ' The reader is closed only when the caller asks and it is still open. Pass False to
            ' keep using the reader afterwards.
            If Not reader.IsClosed Then
                If closeAfterRead = True Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Converts the list to a generic list of EntityBase.
    ''' </summary>
    ''' <returns>A generic list of of EntityBase.</returns>
    ''' <remarks></remarks>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(ToArray)
    End Function

    ''' <summary>
    ''' Create a specific type reader over a business object list.
    ''' </summary>
    ''' <returns>A business object data reader of EnterpriseOrderImport type.</returns>
    ''' <remarks></remarks>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of EnterpriseOrderImport)
        Return New MxBusinessObjectDataReader(Of EnterpriseOrderImport)(Me, EnterpriseOrderImport.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Each entry goes through the item's copy constructor, so the new list holds new objects,
    ''' not the same instances.
    ''' </summary>
    Public Function Copy() As EnterpriseOrderImportList

        Dim copyList As New EnterpriseOrderImportList

        For Each item As EnterpriseOrderImport In Me
            copyList.Add(New EnterpriseOrderImport(item))
        Next

        Return copyList

    End Function
End Class
