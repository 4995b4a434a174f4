' Gathers VendorEntityStandardOrderDetail objects into a serializable list, one per row read from
' an IDataReader. The list can be returned as EntityBase items, or as a data reader built over
' this list and the item type's reader property set.
#Region "Using directives"
Imports System
Imports System.Data
Imports Brinofen.Common
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Configuration

#End Region

Namespace Inventory.Ordering

    <Serializable()> _
    Public Class VendorEntityStandardOrderDetailList
        Inherits List(Of VendorEntityStandardOrderDetail)

#Region "Constructors"

        Public Sub New()
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Dim currentItem As VendorEntityStandardOrderDetail

            ' Add records and then close the reader if requested
            Try
                While reader.Read
                    ' Passing False keeps the reader open for the next row. Closing is left to the
                    ' Finally block.
                    currentItem = New VendorEntityStandardOrderDetail(reader, False)
                    Me.Add(currentItem)
                End While
            Finally
                ' Runs even if an item constructor throws. The reader is closed only when it is
                ' still open and the caller asked for it to be closed.
                If (Not reader.IsClosed) Then
                    If (closeAfterRead) Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

#End Region

#Region "Public Methods"

        Public Function [ToBaseList]() As List(Of Common.Domain.EntityBase)
            Dim l As New List(Of EntityBase)
            ' The new list gets the same item references from an array snapshot. Adding to it or
            ' removing from it does not change this list.
            l.AddRange(MyBase.ToArray)
            Return l
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of VendorEntityStandardOrderDetail)
            Return New MxBusinessObjectDataReader(Of VendorEntityStandardOrderDetail)(Me, VendorEntityStandardOrderDetail.ReaderPropertyInformation)
        End Function

#End Region

    End Class

End Namespace
