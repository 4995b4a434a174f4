' Collects ZoneTree rows from a sequence, a data reader or a DataTable. It exposes them as a list
' of EntityBase or as a data reader over ZoneTree's reader properties. Reader input is read one
' element per Read, and the reader is closed in Finally when asked.
Imports System.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> Public Class ZoneTreeList
    Inherits System.Collections.Generic.List(Of ZoneTree)

#Region " Constructors "

    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of ZoneTree))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read

                Me.Add(New ZoneTree(reader, False))

            End While
        Finally
            ' Runs even when building a row throws; the reader is closed only if asked and still
            ' open.
            If Not reader.IsClosed AndAlso closeAfterRead Then
                reader.Close()
            End If
        End Try
    End Sub

    Public Sub New(ByVal table As DataTable)
        For Each row As DataRow In table.Rows
            Me.Add(New ZoneTree(row))
        Next
    End Sub

#End Region

#Region " Methods and Functions "

    ''' <summary>
    ''' Built from a ToArray snapshot, so later adds or removes on this list do not change the
    ''' returned list, though both share the elements.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of ZoneTree)
        Return New MxBusinessObjectDataReader(Of ZoneTree)(Me, ZoneTree.ReaderPropertyInformation)
    End Function

#End Region

 End Class
