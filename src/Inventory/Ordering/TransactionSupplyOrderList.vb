' A typed list of TransactionSupplyOrder entries that can start empty, copy another sequence, or
' be filled from a data reader or a DataTable. It can be handed back as a base-entity list or a
' business-object reader. For readers, the list drives Read itself, builds one order per row
' without letting the order close the reader, and closes the reader in a Finally block if the
' caller's flag allows.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.Xml.Serialization
Imports Brinofen.BusinessObjects.Common
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace Inventory.Ordering

    <Serializable()> _
    Public Class TransactionSupplyOrderList
        Inherits List(Of TransactionSupplyOrder)

#Region " Constructors "
        Public Sub New()

            ' *
            ' * Default constructor
            ' *

            MyBase.New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of TransactionSupplyOrder))

            ' *
            ' * Overload constructor
            ' *

            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)

            ' The single-argument form always asks for the reader to be closed when loading ends.
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            ' *
            ' * Overload constructor
            ' *

            Try
                Do While reader.Read
                    ' Passing False means each order only reads the current row and leaves closing
                    ' to this loop.
                    Me.Add(New TransactionSupplyOrder(reader, False))
                Loop
            Finally
                ' This also runs when building an order throws, so the reader is still closed when
                ' requested. A reader that is already closed is left alone.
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
                ' One order is built per row, in table order.
                Me.Add(New TransactionSupplyOrder(row))
            Next

        End Sub
#End Region

        ''' <summary>
        ''' The returned list is a new List(Of EntityBase) holding the same entries; adding to or
        ''' removing from it leaves this list unchanged.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)

            ' *
            ' * Return a base list of entities
            ' *

            Return New List(Of EntityBase)(Me.ToArray)
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionSupplyOrder)
            ' The reader exposes the properties listed by
            ' TransactionSupplyOrder.ReaderPropertyInformation.
            Return New MxBusinessObjectDataReader(Of TransactionSupplyOrder)(Me, TransactionSupplyOrder.ReaderPropertyInformation)
        End Function

    End Class


End Namespace
