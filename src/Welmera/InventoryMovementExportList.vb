' Holds InventoryMovementExport entities, filled from an existing sequence or by reading every row
' of a data reader, one entity per row. Each entity is built with closeAfterRead False, so the
' list decides whether the reader gets closed. The filled list can be exposed again as a reader
' over its items, or copied into a list typed as EntityBase.
Imports System
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Validation
Imports RENVATEC.Utilities

Namespace Welmera

    <Serializable()> _
    Public Class InventoryMovementExportList
        Inherits List(Of InventoryMovementExport)

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of InventoryMovementExport))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub 'New

        ''' <summary>
        ''' Loads all remaining rows. The Finally block closes the reader even when a row fails to
        ''' load, but only when closeAfterRead is True and the reader is still open.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()
      Try
        Do While reader.Read()
          Me.Add(New InventoryMovementExport(reader, False))
        Loop
      Finally
        If Not reader.IsClosed Then
          If closeAfterRead Then
            reader.Close()
          End If
        End If
      End Try

        End Sub 'New

#End Region

        Public Function ToBaseList() As List(Of EntityBase)

            Return New List(Of EntityBase)(Me.ToArray())

        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of InventoryMovementExport)

            Return New MxBusinessObjectDataReader(Of InventoryMovementExport)(Me, InventoryMovementExport.ReaderPropertyInformation)

        End Function

    End Class
End Namespace
