' Fills a serializable list with one FinancialGroup per row of an IDataReader, closing the reader
' afterwards unless the caller opts out, and can expose the items as EntityBase objects or wrap
' them back into a business-object data reader.
Imports System
Imports System.Collections.Generic
Imports System.Data

Imports RENVATEC.Utilities

Imports Brinofen.Common.Domain

Namespace CashManagement

    <Serializable()> _
    Public Class FinancialGroupList
        Inherits Generic.List(Of FinancialGroup)

#Region " Constructors "

        Public Sub New()
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read() = True
                    Me.Add(New FinancialGroup(reader, False))
                End While
            Finally
                ' Runs in Finally, so the reader is closed even when a FinancialGroup constructor
                ' throws midway; pass closeAfterRead False to keep it open for the caller.
                If reader.IsClosed = False AndAlso closeAfterRead = True Then
                    reader.Close()
                End If
            End Try
        End Sub

#End Region

#Region " Functions "

        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(Me.ToArray())
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of FinancialGroup)
            Return New MxBusinessObjectDataReader(Of FinancialGroup)(Me, FinancialGroup.ReaderPropertyInformation())
        End Function

#End Region

    End Class

End Namespace
