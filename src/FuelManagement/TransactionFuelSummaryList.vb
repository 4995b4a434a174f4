Imports System
Imports Brinofen.Common.Domain
Imports System.Data
Imports System.Collections.Generic
Imports RENVATEC.Utilities

Namespace FuelManagement    
    ''' <summary>
    ''' Simple class for mirroring use of a List of TransactionFuelSummary, with a constructor that will iterate an IDataReader and populate
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> Public Class TransactionFuelSummaryList
        Inherits List(Of TransactionFuelSummary)

        ''' <summary>
        ''' Creates a new TransactionFuelSummaryList object.</summary>
        ''' <remarks></remarks>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Creates a new TransactionFuelSummaryList object by reading all records of an IDataReader.
        ''' </summary>
		''' <param name="reader">IDataReader to populate object from (the object is closed after all records have been read).</param>
        Public Sub New(ByVal reader As IDataReader)
            ' This overload always closes the reader once all rows are read.
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Creates a new TransactionFuelSummaryList object by reading all records of an IDataReader.
        ''' </summary>
		''' <param name="reader">IDataReader to populate object from.</param>
		''' <param name="closeAfterRead">Specifies whether the IDataReader should be closed after reading all records.</param>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            ' create a new entity for each row
            Try
                While reader.Read
                    ' False is passed so each row's constructor leaves the reader open. Closing it
                    ' here would stop the loop from reading the remaining rows.
                    Me.Add(New TransactionFuelSummary(reader, False))
                End While
            Finally
                ' clean up the datareader
                If Not reader.IsClosed AndAlso closeAfterRead Then
                    reader.Close()
                End If
            End Try

        End Sub

        ''' <summary>
        ''' Returns a generic list of EntityBase (cast of this class).
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ToBaseList() As List(Of EntityBase)
            ' This builds a new list over the same TransactionFuelSummary instances. Adding to or
            ' removing from it does not change this collection.
            Return New List(Of EntityBase)(ToArray)
        End Function

        ''' <summary>
        ''' Creates a MxBusinessObjectDataReader, populated by this collection
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionFuelSummary)
            ' The columns come from ReaderPropertyInformation, the same fields the reader
            ' constructors load.
            Return New MxBusinessObjectDataReader(Of TransactionFuelSummary)(Me, TransactionFuelSummary.ReaderPropertyInformation())
        End Function

    End Class

End Namespace
