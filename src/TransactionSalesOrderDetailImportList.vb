' Typed list of TransactionSalesOrderDetailImport that loads every row of an IDataReader, converts
' itself to an EntityBase list, wraps itself in a business-object data reader, and copies itself
' element by element.
Imports System.Data

Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class TransactionSalesOrderDetailImportList
    Inherits List(Of TransactionSalesOrderDetailImport)

    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of TransactionSalesOrderDetailImport))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each row is built with closeAfterRead False, so the item leaves the reader open for the next
    ''' Read; the Finally block closes it once, and only when closeAfterRead is True and it is still
    ''' open, even if a row throws.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        Try
            Do While reader.Read()
                Me.Add(New TransactionSalesOrderDetailImport(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try

    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionSalesOrderDetailImport)
        Return New MxBusinessObjectDataReader(Of TransactionSalesOrderDetailImport)(Me, TransactionSalesOrderDetailImport.ReaderPropertyInformation)
    End Function

    Public Function Copy() As TransactionSalesOrderDetailImportList

        ' Each element is rebuilt through the constructor that takes an existing instance, so the
        ' returned list holds new objects rather than this list's references; an empty list yields
        ' an empty copy.
        Dim newCollection As New TransactionSalesOrderDetailImportList
        For Each existingObject As TransactionSalesOrderDetailImport In Me
            Dim newObject As New TransactionSalesOrderDetailImport(existingObject)
            newCollection.Add(newObject)
        Next
        Return newCollection

    End Function

End Class
