Imports Brinofen.Common.Domain

<Serializable()> _
Public Class ExportEntityAccSystemOwnershipMappingList
    Inherits System.Collections.Generic.List(Of ExportEntityAccSystemOwnershipMapping)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of ExportEntityAccSystemOwnershipMapping))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Uses the default of closing the reader once the rows have been read.
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Reads every remaining row of the reader and builds one item per row. The Finally block runs
    ''' even if building an item throws, and then closes the reader only when closeAfterRead is True
    ''' and it is still open.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        ' load the Reader
        Try
            While reader.Read()
                ' False asks the item to read its current row without closing the reader, because
                ' the While loop still needs the reader for the following rows.
                Me.Add(New ExportEntityAccSystemOwnershipMapping(reader, False))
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
        ' Copies the items into a separate List(Of EntityBase). Adding to or removing from the
        ' result leaves this list unchanged.
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ExportEntityAccSystemOwnershipMapping)
        ' The reader's columns come from the item type's ReaderPropertyInformation, applied over
        ' the items in this list.
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ExportEntityAccSystemOwnershipMapping)(Me, ExportEntityAccSystemOwnershipMapping.ReaderPropertyInformation())
    End Function

    Public Function Copy() As ExportEntityAccSystemOwnershipMappingList
        Dim listCopy As New ExportEntityAccSystemOwnershipMappingList
        For Each item As ExportEntityAccSystemOwnershipMapping In Me
            ' Each item is passed to the item type's constructor that takes an instance, so the
            ' copy holds new item objects and not the originals.
            listCopy.Add(New ExportEntityAccSystemOwnershipMapping(item))
        Next

        Return listCopy
    End Function
End Class
