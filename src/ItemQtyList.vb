' Collects ItemQty records read row by row from a data reader. It can hand them back as a list of
' EntityBase, as a MxBusinessObjectDataReader, or as a copy whose elements are newly constructed.
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

<Serializable()> _
Public Class ItemQtyList
    Inherits List(Of ItemQty)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Closing the reader is the default when no flag is given.
        Me.New(reader, True)
    End Sub
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()

        Try
            While reader.Read()
                Add(New ItemQty(reader, False))
            End While
        Finally
            ' Runs even if Read or an ItemQty constructor throws. With closeAfterRead False the
            ' reader stays open, and the caller then owns closing it.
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

    Public Function CreateReader() As MxBusinessObjectDataReader(Of ItemQty)
        Return New MxBusinessObjectDataReader(Of ItemQty)(Me, ItemQty.ReaderPropertyInformation)
    End Function


    Public Function Copy() As ItemQtyList
        Dim a As New ItemQtyList()
        Dim b As ItemQty
        For Each b In Me
            a.Add(New ItemQty(b))
        Next
        Return a
    End Function

End Class
