' Holds an ordered list of CustomerChild instances, built from a reader by constructing one child
' per row. The list can be turned into an EntityBase list, into an MxBusinessObjectDataReader over
' CustomerChild.ReaderPropertyInformation, or into a copy made of cloned children.
#Region ""

Imports System
Imports System.Collections.Generic
Imports System.Collections.ObjectModel

Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

#End Region

Namespace BaseSystem.Customer

    <Serializable()> _
    Public Class CustomerChildList
        Inherits List(Of CustomerChild)

#Region " Constructors "

        Public Sub New()
            'nothing
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of CustomerChild))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                ' Each child is built with closeAfterRead False so the reader stays open for the
                ' next Read; an exception from any row still passes through the Finally block.
                While (reader.Read())
                    Me.Add(New CustomerChild(reader, False))
                End While
            Finally
                ' Closes only when the caller asked for it and the reader is still open; with
                ' closeAfterRead False the caller keeps ownership of the reader.
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

#End Region

#Region " Synchronous Static Methods "
        Public Function ToBaseList() As System.Collections.Generic.List(Of EntityBase)
            ' The new list holds the same child instances, not copies.
            Return New System.Collections.Generic.List(Of EntityBase)(Me.ToArray)
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of CustomerChild)
            Return New MxBusinessObjectDataReader(Of CustomerChild)(Me, CustomerChild.ReaderPropertyInformation)
        End Function

#End Region

#Region " Other Methods "

        Public Function Copy() As CustomerChildList
            Dim newList As New CustomerChildList
            For Each item As CustomerChild In Me
                ' The clone constructor makes each entry a new instance, so edits made through the
                ' copy leave this list's children untouched.
                newList.Add(New CustomerChild(item))
            Next
            Return newList
        End Function

#End Region

    End Class

End Namespace
