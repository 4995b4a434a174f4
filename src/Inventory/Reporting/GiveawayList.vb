' Gathers Giveaway entities from a collection or from each row of an IDataReader, and exposes them
' as a List(Of EntityBase) or through an MxBusinessObjectDataReader built from Giveaway's reader
' property list.
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace Inventory.Reporting
    <Serializable()> _
    Public Class GiveawayList
        Inherits List(Of Giveaway)

        Public Sub New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of Giveaway))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read()
                    Me.Add(New Giveaway(reader, False))
                End While
            Finally
                If reader.IsClosed = False Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        Public Function ToBaseList() As List(Of EntityBase)
            ' ToArray takes a snapshot, so the returned list has its own membership but holds the
            ' same entity objects as this one.
            Return New List(Of EntityBase)(ToArray())
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of Giveaway)
            Return New MxBusinessObjectDataReader(Of Giveaway)(Me, Giveaway.ReaderPropertyInformation())
        End Function
    End Class
End Namespace
