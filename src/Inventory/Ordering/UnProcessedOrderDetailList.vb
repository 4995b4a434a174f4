' A typed list of UnProcessedOrderDetail entries that can start empty, copy another sequence, or
' load from a data reader or a DataTable. It converts to a base-entity list or a business-object
' reader. When it reads from a data reader, the list advances the reader itself and creates one
' detail per row with closing turned off. It then closes the reader once in a Finally block, if
' the caller's flag allows.
Imports Brinofen.BusinessObjects.Common
Imports Brinofen.Common.Domain
Imports System.Collections.Generic
Imports System.Collections.ObjectModel

Namespace Inventory.Ordering

    <Serializable()> _
    Public Class UnProcessedOrderDetailList
        Inherits List(Of UnProcessedOrderDetail)

#Region " Constructors "
        Public Sub New()

            ' *
            ' * Default constructor
            ' *

            MyBase.New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of UnProcessedOrderDetail))

            ' *
            ' * Overload constructor
            ' *

            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)

            ' Delegates with closeAfterRead set to True, so the reader is closed when loading
            ' finishes.
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            ' *
            ' * Overload constructor
            ' *

            Try
                Do While reader.Read
                    ' False keeps each detail from closing the reader before the remaining rows
                    ' are read.
                    Me.Add(New UnProcessedOrderDetail(reader, False))
                Loop
            Finally
                ' The reader is closed here even when a row throws, unless the caller asked to
                ' keep it open or it is already closed.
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
                ' Creates one detail for each row, in the table's order.
                Me.Add(New UnProcessedOrderDetail(row))
            Next

        End Sub
#End Region

        ''' <summary>
        ''' Makes a separate List(Of EntityBase) with the same entries; the two lists change
        ''' independently after this.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)

            ' *
            ' * Return a base list of entities
            ' *

            Return New List(Of EntityBase)(Me.ToArray)
        End Function

        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of UnProcessedOrderDetail)

            ' The reader lists the properties given by
            ' UnProcessedOrderDetail.ReaderPropertyInformation.
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of UnProcessedOrderDetail)(Me, UnProcessedOrderDetail.ReaderPropertyInformation)

        End Function

    End Class


End Namespace
