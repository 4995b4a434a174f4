' A list of EntitySalesItemPolling objects that can be filled from every row of a data reader,
' turned into a list of EntityBase, or wrapped in an MxBusinessObjectDataReader through the
' entity's property information.
#Region " Imports "

Imports System
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Data

#End Region

<Serializable()> _
Public Class EntitySalesItemPollingList
    Inherits List(Of EntitySalesItemPolling)

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of EntitySalesItemPolling))
        MyBase.New(collection)
    End Sub

    '---added this overload to simplify usage
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        Try
            While reader.Read()
                ' Each row's entity is built with closeAfterRead False, so it does not close the
                ' shared reader in the middle of the loop.
                Add(New EntitySalesItemPolling(reader, False))
            End While
        Finally
            '### Only close the reader if it has not already been closed.                
            If Not reader.IsClosed Then
                ' Runs in Finally, so the reader is closed even if building a row throws, and a
                ' reader that is already closed is left alone.
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

    Public Function ToBaseList() As List(Of EntityBase)
        ' ToArray copies the references, so the new list is separate but holds the same entity
        ' objects.
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    '### Utility function to help with the GENERIC BUSINESS OBJECT READER

    Public Function CreateReader() As MxBusinessObjectDataReader(Of EntitySalesItemPolling)
        Return New MxBusinessObjectDataReader(Of EntitySalesItemPolling)(Me, EntitySalesItemPolling.ReaderPropertyInformation)
    End Function

End Class
