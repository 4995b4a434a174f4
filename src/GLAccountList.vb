Imports Brinofen.Common.Domain
Imports System.Data
Imports RENVATEC.Utilities

''' <summary>
''' Class used to represent a collection of GLAccount objects.
''' </summary>
<System.SerializableAttribute()> _
Public Class GLAccountList
    Inherits System.Collections.Generic.List(Of GLAccount)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of GLAccountList using the values in the collection
    ''' </summary>
    ''' <param name="collection">GLAccount values to be entered in the list</param>
    Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of GLAccount))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads every remaining row. Each element is built with False so the reader stays open across
    ''' the loop. With closeAfterRead False, the caller keeps ownership and must close it.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                Me.Add(New GLAccount(reader, False))
            End While
        Finally
            ' Skips Close on a reader already closed. An empty result just produces an empty list.
            If reader.IsClosed = False Then
                If closeAfterRead = True Then reader.Close()
            End If
        End Try
    End Sub

    Public Function ToBaseList() As System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)
        ' Copies the references into a new list, so the GLAccount objects themselves are shared
        ' with this list.
        Return New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
    End Function
    
    ''' <summary>
    ''' Extends business object list to include a method for creating a data reader that 
    '''         meets the standards required by the framework
    ''' </summary>
    ''' <returns>A base data reader for the list</returns>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of GLAccount)
        Return New MxBusinessObjectDataReader(Of GLAccount)(Me, GLAccount.ReaderPropertyInformation())
    End Function
End Class
