' Builds a list of GiftCardScheme records from the remaining rows of an IDataReader and turns it
' into an EntityBase list or a MxBusinessObjectDataReader over its items.
Namespace GiftCard
<Serializable()> _
Public Class GiftCardSchemeList
    Inherits System.Collections.Generic.List(Of GiftCardScheme)

#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each GiftCardScheme reads one record with closeAfterRead False, so the loop keeps the reader
    ''' open. The Finally closes it only when asked and still open, whether the loop ends normally
    ''' or by an exception.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        Try
            Do While reader.Read()
                Me.Add(New GiftCardScheme(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead = True Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region " Methods "
    Public Function ToBaseList() As System.Collections.Generic.List(Of Global.Brinofen.Common.Domain.EntityBase)
        ' Same element instances, retyped as EntityBase.
        Return New System.Collections.Generic.List(Of Global.Brinofen.Common.Domain.EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of GiftCardScheme)
        ' The reader's columns come from GiftCardScheme.ReaderPropertyInformation in declaration
        ' order.
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of GiftCardScheme)(Me, GiftCardScheme.ReaderPropertyInformation())
    End Function
#End Region

End Class
End Namespace
