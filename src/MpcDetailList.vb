' Collects MpcDetail records read from a data reader or taken from any sequence. It can return
' them as a list of EntityBase or expose them through a MxBusinessObjectDataReader.
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

<Serializable()> _
Public Class MpcDetailList
    Inherits List(Of MpcDetail)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of MpcDetail))
        ' The List constructor copies the sequence's elements in order; a Nothing collection makes
        ' it throw ArgumentNullException.
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()

        Try
            While reader.Read()
                ' False keeps each MpcDetail constructor from closing the reader that the loop is
                ' still reading.
                Add(New MpcDetail(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    ''' <summary> Convert to a list of the base record type, can be used
    '''  to populate a control bound to mx.common.domain.entity for example </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of MpcDetail)
        Return New MxBusinessObjectDataReader(Of MpcDetail)(Me, MpcDetail.ReaderPropertyInformation)
    End Function

End Class
