Imports System.Collections.ObjectModel
Imports Brinofen.Common.Domain
''' <summary>
''' List of CustomerTransaction that can be loaded from a reader or another sequence, copied, or
''' exposed as a data reader.
''' </summary>
<Serializable()> _
Public Class CustomerTransactionList
    Inherits Generic.List(Of CustomerTransaction)
    ''' <summary>
    ''' Creates a new, empty list of CustomerTransaction.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Creates a new list of CustomerTransaction 
    ''' </summary>
    Public Sub New(collection As IEnumerable(Of CustomerTransaction))
        ' Copies the references from collection, so items are shared with the source. A null
        ' collection throws ArgumentNullException.
        MyBase.New(collection)
    End Sub
    ''' <summary>
    ''' Creates a new list of CustomerTransaction and fills it with data from an IDataReader.
    ''' </summary>
    ''' <param name="reader">The reader to get the data from.</param>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        ' Closes the reader after all rows have been read.
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Creates a new list of CustomerTransaction and fills it with data from an IDataReader.
    ''' </summary>
    ''' <param name="reader">The reader to get the data from.</param>
    ''' <param name="closeAfterRead">Whether or not the reader should be closed before this function exits.</param>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)

        Try
            Do While reader.Read()
                Me.Add(New CustomerTransaction(reader, False))
            Loop
        Finally
            ' With closeAfterRead False, the reader is left open after its last row and the caller
            ' must close it.
            If Not reader.IsClosed AndAlso closeAfterRead Then
                reader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Creates a new, typed list of Entity objects from the existing list of CustomerTransactions.
    ''' </summary>
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of CustomerTransaction)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of CustomerTransaction)(Me, CustomerTransaction.ReaderPropertyInformation)
    End Function
    ''' <summary>
    ''' Creates a new list of CustomerTransaction objects and copies data from the old ist into the new CustomerTransactions.
    ''' </summary>
    Public Function Copy() As CustomerTransactionList
        ' Each entry is a new CustomerTransaction from its copy constructor. This differs from
        ' ToBaseList and New(collection), which share instances.
        Dim new_list As New CustomerTransactionList
        For Each item As CustomerTransaction In Me
            new_list.Add(New CustomerTransaction(item))
        Next

        Return new_list
    End Function
End Class
