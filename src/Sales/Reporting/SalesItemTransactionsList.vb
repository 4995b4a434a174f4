' Holds an ordered collection of SalesItemTransactions, filled from every record of an IDataReader
' or every row of a DataTable, or copied from another sequence. The list can be returned as
' EntityBase items or exposed as a data reader whose columns come from
' SalesItemTransactions.ReaderPropertyInformation.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Sales.Reporting

 <Serializable()>
  Public Class SalesItemTransactionsList
  Inherits System.Collections.Generic.List(Of SalesItemTransactions)


#Region " Constructors "

  Public Sub New()
   ' make an empty list (need this for the Intellisense to work correctly).
  End Sub

  Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of SalesItemTransactions))
   MyBase.New(collection)
  End Sub

  Public Sub New(ByVal reader As IDataReader)
   Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Each item is built with closeAfterRead False, so the reader stays open between records. The
  ''' Finally block then closes it once if asked, even when a row throws, and an empty result leaves
  ''' the list empty.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
   Try
    While (reader.Read())
     MyBase.Add(New SalesItemTransactions(reader, False))
    End While
   Finally
    If (reader.IsClosed = False) Then
     If (closeAfterRead = True) Then
      reader.Close()
     End If
    End If
   End Try
  End Sub

  Public Sub New(ByVal table As DataTable)
   For Each row As DataRow In table.Rows
    MyBase.Add(New SalesItemTransactions(row))
   Next
  End Sub

#End Region

#Region " Public Accessors "

  ''' <summary>
  ''' Copies the references into a new list, so both lists share the same objects.
  ''' </summary>
  Public Function ToBaseList() As System.Collections.Generic.List(Of EntityBase)
   Return New List(Of EntityBase)(ToArray())
  End Function

  Public Function CreateReader() As MxBusinessObjectDataReader(Of SalesItemTransactions)
   Return New MxBusinessObjectDataReader(Of SalesItemTransactions)(Me, SalesItemTransactions.ReaderPropertyInformation)
  End Function

#End Region

 End Class

End Namespace
