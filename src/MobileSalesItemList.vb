''' <summary>
''' Holds MobileSalesItem objects, one per reader row, and closes the reader in a Finally only when
''' closeAfterRead is True. It exposes the items as a base-entity list or as a reader whose columns
''' come from MobileSalesItem.ReaderPropertyInformation.
''' </summary>
<Serializable()> _
Public Class MobileSalesItemList
    Inherits List(Of MobileSalesItem)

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
                    New MobileSalesItem(reader, False))
            End While
        Finally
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
        ' The result is built from an array snapshot, so later adds or removes here do not change
        ' it, though both lists share the same item objects.
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of MobileSalesItem)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of MobileSalesItem)( _
            Me, MobileSalesItem.ReaderPropertyInformation)
    End Function

#End Region

End Class
