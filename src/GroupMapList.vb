#Region " Imports "

Imports System
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Data

#End Region

''' <summary>
''' List of GroupMap rows. Each element is built with closeAfterRead False, so the row
''' constructor never closes the reader mid-loop. Closing is decided once, after the loop.
''' </summary>
<Serializable()> _
Public Class GroupMapList
    Inherits List(Of GroupMap)

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of GroupMap))
        MyBase.New(collection)
    End Sub

    '---added this overload to simplify usage
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        ' Read() advances before each row, so a reader with no rows gives an empty list.
        Try
            While reader.Read()
                Add(New GroupMap(reader, False))
            End While
        Finally
            '### Only close the reader if it has not already been closed.                
            If Not reader.IsClosed Then
                ' With closeAfterRead False the reader stays open and the caller must close it.
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    '### Utility function to help with the GENERIC BUSINESS OBJECT READER

    Public Function CreateReader() As MxBusinessObjectDataReader(Of GroupMap)
        Return New MxBusinessObjectDataReader(Of GroupMap)(Me, GroupMap.ReaderPropertyInformation)
    End Function

End Class
