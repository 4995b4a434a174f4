''' <summary>
''' Collects TransactionSupplyOrderCreditNoteDetailImport records into a typed list. Rows come
''' either from a data reader, which the list closes after reading unless told otherwise, or from an
''' existing sequence. The list can then be widened to EntityBase, read back through an
''' MxBusinessObjectDataReader, or copied.
''' </summary>
<Serializable()> _
Public Class TransactionSupplyOrderCreditNoteDetailImportList
    Inherits System.Collections.Generic.List(Of TransactionSupplyOrderCreditNoteDetailImport)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of TransactionSupplyOrderCreditNoteDetailImport))
        MyBase.New(collection)
    End Sub


    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        Try
            ' Each Read advances one row, and the new element is built from the reader at that
            ' position. The loop stops at the first Read that returns False.
            While reader.Read
                MyBase.Add(New TransactionSupplyOrderCreditNoteDetailImport(reader, False))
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

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionSupplyOrderCreditNoteDetailImport)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionSupplyOrderCreditNoteDetailImport)(Me, TransactionSupplyOrderCreditNoteDetailImport.ReaderPropertyInformation())
    End Function

    ''' <summary>
    ''' Returns a list of the same length whose items are new instances made by the item's
    ''' single-argument constructor.
    ''' </summary>
    Public Function Copy() As TransactionSupplyOrderCreditNoteDetailImportList
        Dim copyList As New TransactionSupplyOrderCreditNoteDetailImportList()
        For Each item As TransactionSupplyOrderCreditNoteDetailImport In Me
            copyList.Add(New TransactionSupplyOrderCreditNoteDetailImport(item))
        Next

        Return copyList
    End Function

End Class
