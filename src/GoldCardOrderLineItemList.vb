Imports Brinofen.Common.Domain

<Serializable()> _
Public Class GoldCardOrderLineItemList
    Inherits System.Collections.Generic.List(Of GoldCardOrderLineItem)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of GoldCardOrderLineItem))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Closing the reader afterwards is the default for this overload.
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Fills the list from the reader row by row. Closing is conditional and happens in Finally, so
    ''' it also runs when building an item throws.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        ' load the Reader
        Try
            While reader.Read()
                ' Passing False keeps each item from being asked to close the reader before the
                ' next Read.
                Me.Add(New GoldCardOrderLineItem(reader, False))
            End While
        Finally
            If reader.IsClosed = False Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        ' ToArray snapshots the items into a new List(Of EntityBase) that is independent of this
        ' one.
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of GoldCardOrderLineItem)
        ' The columns follow the item type's ReaderPropertyInformation.
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of GoldCardOrderLineItem)(Me, GoldCardOrderLineItem.ReaderPropertyInformation())
    End Function

    Public Function Copy() As GoldCardOrderLineItemList
        Dim listCopy As New GoldCardOrderLineItemList
        For Each item As GoldCardOrderLineItem In Me
            ' Each element is a newly constructed item made from the original.
            listCopy.Add(New GoldCardOrderLineItem(item))
        Next

        Return listCopy
    End Function
End Class
