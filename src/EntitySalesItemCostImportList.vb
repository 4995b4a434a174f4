''' <summary>
''' Holds EntitySalesItemCostImport rows as a typed list that can be filled from an IDataReader,
''' widened to EntityBase, turned back into a data reader, or copied. Building from a reader turns
''' each row into one element, in reader order, and by default closes the reader afterwards.
''' </summary>
<Serializable()> _
Public Class EntitySalesItemCostImportList
    Inherits System.Collections.Generic.List(Of EntitySalesItemCostImport)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of EntitySalesItemCostImport))
        MyBase.New(collection)
    End Sub


    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads every remaining row, so an empty reader gives an empty list. The reader is closed only
    ''' when closeAfterRead is True and it is still open, and this happens even when a row fails to
    ''' load.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                MyBase.Add(New EntitySalesItemCostImport(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Function ToBaseList() As System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)
        Return New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of EntitySalesItemCostImport)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of EntitySalesItemCostImport)(Me, EntitySalesItemCostImport.ReaderPropertyInformation())
    End Function

    Public Function Copy() As EntitySalesItemCostImportList
        Dim copyList As New EntitySalesItemCostImportList()
        For Each item As EntitySalesItemCostImport In Me
            ' Each element goes through the single-argument constructor, so the result holds new
            ' instances in the same order.
            copyList.Add(New EntitySalesItemCostImport(item))
        Next

        Return copyList
    End Function

End Class
