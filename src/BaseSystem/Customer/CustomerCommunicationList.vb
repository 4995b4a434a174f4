' Holds an ordered list of CustomerCommunication instances, filled from a reader one row at a
' time. It can be handed back as an EntityBase list, as an MxBusinessObjectDataReader over
' CustomerCommunication.ReaderPropertyInformation, or as a copy made of cloned items.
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
    Public Class CustomerCommunicationList
        Inherits List(Of CustomerCommunication)

#Region " Constructors "

        Public Sub New()
            'nothing
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of CustomerCommunication))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While (reader.Read())
                    ' False keeps the reader open so the loop can move on to the next row.
                    Me.Add(New CustomerCommunication(reader, False))
                End While
            Finally
                ' Runs even when a row fails; the reader is closed only if it is still open and
                ' closeAfterRead is True.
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
            ' The new list holds the same instances typed as EntityBase, so changes to an item are
            ' seen through both lists.
            Return New System.Collections.Generic.List(Of EntityBase)(Me.ToArray)
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of CustomerCommunication)
            Return New MxBusinessObjectDataReader(Of CustomerCommunication)(Me, CustomerCommunication.ReaderPropertyInformation)
        End Function

#End Region

#Region " Other Methods "

        Public Function Copy() As CustomerCommunicationList
            Dim newList As New CustomerCommunicationList
            For Each item As CustomerCommunication In Me
                ' Each item is cloned, so the copy shares no instances with this list.
                newList.Add(New CustomerCommunication(item))
            Next
            Return newList
        End Function

#End Region

    End Class

End Namespace
