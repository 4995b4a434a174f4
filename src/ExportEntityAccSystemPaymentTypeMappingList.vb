''' <summary>
''' Holds ExportEntityAccSystemPaymentTypeMapping items and moves them between a data reader, a
''' base-entity list, a reader over the list and an item-by-item duplicate. The reader constructor
''' builds each item with closeAfterRead False, so only this list decides whether the reader gets
''' closed.
''' </summary>
<Serializable()> _
Public Class ExportEntityAccSystemPaymentTypeMappingList
    Inherits List(Of ExportEntityAccSystemPaymentTypeMapping)

#Region " Constructors "

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                Me.Add( _
                    New ExportEntityAccSystemPaymentTypeMapping(reader, False))

            End While
        Finally
            ' The Finally runs even when an item constructor throws, so with closeAfterRead True
            ' the reader is closed on failure too; with False it stays open for the caller.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region " Methods "

    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ExportEntityAccSystemPaymentTypeMapping)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ExportEntityAccSystemPaymentTypeMapping)( _
            Me, ExportEntityAccSystemPaymentTypeMapping.ReaderPropertyInformation)
    End Function

    Public Function Copy() As ExportEntityAccSystemPaymentTypeMappingList
        Dim result As New ExportEntityAccSystemPaymentTypeMappingList
        Dim item As ExportEntityAccSystemPaymentTypeMapping

        For Each item In Me
            ' Each element goes through the item type's constructor that takes an existing item,
            ' so result holds new objects rather than the references held in this list.
            result.Add( _
                New ExportEntityAccSystemPaymentTypeMapping( _
                    item))
        Next

        Return result
    End Function

#End Region

End Class
