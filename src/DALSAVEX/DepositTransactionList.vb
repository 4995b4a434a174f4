Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace DALSAVEX
    ''' <summary>
    ''' A list of deposit transactions loaded from a data reader and exposed back as a reader
    ''' wrapper.
    ''' </summary>
    <Serializable()> _
    Public Class DepositTransactionList
        Inherits List(Of DepositTransaction)

#Region " Constructor(s) "
        ''' <summary>
        ''' Default constructor
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Constructor that takes in a data reader. 
        ''' Calls other constructor with data reader and sets closeAfterRead Boolean to true.
        ''' </summary>
        ''' <param name="reader">IDataReader</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Constructor that takes in a data reader and sets closeAfterRead Boolean. 
        ''' This constructor will create a new DepositTransaction and call its constructor to set the properties.
        ''' </summary>
        ''' <param name="reader">IDataReader</param>
        ''' <param name="closeAfterRead">Boolean</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While (reader.Read)
                    ' closeAfterRead is False for each item so the reader stays open for the next
                    ' Read; the list decides about closing once the loop ends.
                    Me.Add(New DepositTransaction(reader, False))
                End While
            Finally
                ' The IsClosed check avoids closing twice. With closeAfterRead False, the caller keeps
                ' ownership of the open reader.
                If (Not reader.IsClosed) Then
                    If (closeAfterRead) Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub
#End Region

#Region " Methods "
        ''' <summary>
        ''' Adapts the List of DepositTransaction(s) to a List of EntityBase(s).
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>Returns a List of base objects to be used when 
        ''' adding objects in the list. </remarks>
        Public Function ToBaseList() As List(Of EntityBase)
            ' The returned list is a separate copy; adding to it or removing from it does not
            ' change this list.
            Return New List(Of EntityBase)(Me.ToArray())
        End Function

        ''' <summary>
        ''' Create Reader method creates a DataReader (MxBusinessObjectDataReader) object out of this collection
        ''' </summary>
        ''' <returns>MxBusinessObjectDataReader(Of DepositTransaction)</returns>
        ''' <remarks></remarks>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of DepositTransaction)
            ' Columns follow DepositTransaction.ReaderPropertyInformation, in order.
            Return New MxBusinessObjectDataReader(Of DepositTransaction)(Me, DepositTransaction.ReaderPropertyInformation())
        End Function

#End Region


    End Class
End Namespace
