' Holds TransactionSalesOrderImport entities and loads one per reader row. It can hand them on as
' an EntityBase list, through MxBusinessObjectDataReader, or as an item-by-item copy.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class TransactionSalesOrderImportList
    Inherits List(Of TransactionSalesOrderImport)
#Region " Auto-populate methods "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of TransactionSalesOrderImport))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each element is built with closeAfterRead False so the loop keeps the reader open. The
    ''' Finally closes the reader only when requested and still open, even after an exception.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        Dim item As TransactionSalesOrderImport
        Try
            While reader.Read()
                item = New TransactionSalesOrderImport(reader, False)
                MyBase.Add(item)
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(CType(Me.ToArray, EntityBase()))
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionSalesOrderImport)
        Return New MxBusinessObjectDataReader(Of TransactionSalesOrderImport)(Me, TransactionSalesOrderImport.ReaderPropertyInformation())
    End Function

#End Region

    ''' <summary>
    ''' Duplicates each element through the TransactionSalesOrderImport copy constructor and keeps
    ''' the original order.
    ''' </summary>
    Public Function Copy() As TransactionSalesOrderImportList
        Dim newList As TransactionSalesOrderImportList = New TransactionSalesOrderImportList()
        For Each item As TransactionSalesOrderImport In Me
            newList.Add(New TransactionSalesOrderImport(item))
        Next
        Return newList
    End Function
End Class
