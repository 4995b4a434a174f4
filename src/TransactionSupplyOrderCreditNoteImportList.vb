''' <summary>
''' Turns TransactionSupplyOrderCreditNoteImport records into a typed list, either reading them row
''' by row from an IDataReader or taking them from another sequence. From there it provides an
''' EntityBase list of the same items, a data reader over the list, and a copy with new item
''' instances.
''' </summary>
<Serializable()> _
Public Class TransactionSupplyOrderCreditNoteImportList
    Inherits System.Collections.Generic.List(Of TransactionSupplyOrderCreditNoteImport)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of TransactionSupplyOrderCreditNoteImport))
        MyBase.New(collection)
    End Sub


    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' With closeAfterRead True the reader is closed in Finally even if a row fails to load. With
    ''' False it is left open for the caller.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                MyBase.Add(New TransactionSupplyOrderCreditNoteImport(reader, False))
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
        ' The new list is separate but shares item references, so an edit to an item shows up in
        ' both lists.
        Return New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionSupplyOrderCreditNoteImport)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionSupplyOrderCreditNoteImport)(Me, TransactionSupplyOrderCreditNoteImport.ReaderPropertyInformation())
    End Function

    Public Function Copy() As TransactionSupplyOrderCreditNoteImportList
        Dim copyList As New TransactionSupplyOrderCreditNoteImportList()
        For Each item As TransactionSupplyOrderCreditNoteImport In Me
            copyList.Add(New TransactionSupplyOrderCreditNoteImport(item))
        Next

        Return copyList
    End Function

End Class
