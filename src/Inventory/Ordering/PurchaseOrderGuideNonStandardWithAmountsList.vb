' Collects PurchaseOrderGuideNonStandardWithAmounts records in a serializable generic list. The
' list can start empty, copy an existing sequence, or read every remaining row of an IDataReader,
' making one item per row through the item's own reader constructor. The filled list can be handed
' on as EntityBase items, or wrapped back into a data reader over its own contents.
#Region "Using directives"
Imports System
Imports System.Data
Imports Brinofen.Common
Imports Brinofen.Common.Data
Imports System.Collections
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Configuration
#End Region

Namespace Inventory.Ordering

    <Serializable()>
    Public Class PurchaseOrderGuideNonStandardWithAmountsList
        Inherits List(Of PurchaseOrderGuideNonStandardWithAmounts)

#Region "Constructors"

        Public Sub New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of PurchaseOrderGuideNonStandardWithAmounts))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Dim currentItem As PurchaseOrderGuideNonStandardWithAmounts

            ' Add records and then close the reader if requested
            Try
                While reader.Read
                    ' Passing False keeps the shared reader open for the rows that follow. If the
                    ' item closed it, the loop would stop after the first record.
                    currentItem = New PurchaseOrderGuideNonStandardWithAmounts(reader, False)

                    Me.Add(currentItem)
                End While
            Finally
                ' This runs even when an item constructor throws, so the reader is still closed on
                ' failure when closeAfterRead is True. A reader that is already closed is left
                ' alone.
                If (Not reader.IsClosed) Then
                    If (closeAfterRead) Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

#End Region

#Region "Public Methods"

        Public Function [ToBaseList]() As List(Of EntityBase)
            Dim l As New List(Of EntityBase)
            ' ToArray gives a snapshot, so later changes to this list do not show in the returned
            ' list. Both lists hold references to the same item objects.
            l.AddRange(Me.ToArray)
            Return l
        End Function

        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of PurchaseOrderGuideNonStandardWithAmounts)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of PurchaseOrderGuideNonStandardWithAmounts)(Me, PurchaseOrderGuideNonStandardWithAmounts.ReaderPropertyInformation)
        End Function

#End Region

    End Class

End Namespace
