' A typed list of ReceiveOrderDetail entries that can start empty, copy another sequence, or load
' from a data reader or a DataTable, and can be turned back into a base-entity list or a
' business-object reader. When loading from a reader, the list advances the reader itself and
' builds one detail per row, telling each detail not to close the reader. Closing happens once, in
' a Finally block, and is controlled by the caller's flag.
Imports Brinofen.BusinessObjects.Common
Imports Brinofen.Common.Domain
Imports System.Collections.Generic
Imports System.Collections.ObjectModel

Namespace Inventory.Ordering

    <Serializable()> _
    Public Class ReceiveOrderDetailList
        Inherits List(Of ReceiveOrderDetail)

#Region " Constructors "
        Public Sub New()

            ' *
            ' * Default constructor
            ' *

            MyBase.New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of ReceiveOrderDetail))

            ' *
            ' * Overload constructor
            ' *

            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)

            ' This overload always closes the reader after reading every row.
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            ' *
            ' * Overload constructor
            ' *

            Try
                Do While reader.Read
                    ' Passing False stops each detail from closing the shared reader partway
                    ' through the loop; the list closes it once, afterwards.
                    Me.Add(New ReceiveOrderDetail(reader, False))
                Loop
            Finally
                ' This runs even when a row fails to load, so the reader is closed unless the
                ' caller asked to keep it open or it is already closed.
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        Public Sub New(ByVal table As DataTable)

            ' *
            ' * Overload constructor
            ' *

            For Each row As DataRow In table.Rows
                ' One detail is built per row, in the table's row order.
                Me.Add(New ReceiveOrderDetail(row))
            Next

        End Sub
#End Region

        ''' <summary>
        ''' Copies the current items into a new List(Of EntityBase); later changes to either list do
        ''' not affect the other.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)

            ' *
            ' * Return a base list of entities
            ' *

            Return New List(Of EntityBase)(Me.ToArray)
        End Function

        ''' <summary>
        ''' Builds the reader over this list, using the property set from
        ''' ReceiveOrderDetail.ReaderPropertyInformation.
        ''' </summary>
        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ReceiveOrderDetail)

            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ReceiveOrderDetail)(Me, ReceiveOrderDetail.ReaderPropertyInformation)

        End Function

    End Class


End Namespace
