' Collects DailySales objects from a data reader, from a DataTable or from another sequence. It
' can also hand the list back out as a list of the base entity type or as an
' MxBusinessObjectDataReader built from DailySales.ReaderPropertyInformation.
Imports System.Collections.Generic
Imports RENVATEC.Utilities

Namespace Welmera

    <Serializable()> _
    Public Class DailySalesList
        Inherits List(Of DailySales)

#Region " Constructors "
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal collection As IEnumerable(Of DailySales))
            MyBase.New(collection)
        End Sub
        Public Sub New(ByVal reader As IDataReader)
            ' This overload closes the reader after the last row.
            Me.New(reader, True)
        End Sub
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read
                    ' Passing False stops each item from closing the reader after its own row,
                    ' which would cut the loop short.
                    Me.Add(New DailySales(reader, False))
                End While
            Finally
                ' The Finally block closes a reader that is still open and owned here, even when
                ' building an item throws. A reader with no rows gives an empty list.
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub
        Public Sub New(ByVal table As DataTable)
            For Each row As DataRow In table.Rows
                Me.Add(New DailySales(row))
            Next
        End Sub

#End Region

#Region "Public Methods"

        Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
            ' Builds a separate list of the same objects, so changing its membership does not
            ' touch this list.
            Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
        End Function
        Public Function CreateReader() As MxBusinessObjectDataReader(Of DailySales)
            Return New MxBusinessObjectDataReader(Of DailySales)(Me, DailySales.ReaderPropertyInformation)
        End Function

#End Region

    End Class

End Namespace
