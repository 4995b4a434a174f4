Imports System.Collections.Generic
Imports Brinofen.Common.Domain

''' <summary>
''' Typed list of DepositsSummary rows, loadable from a reader or from an existing sequence.
''' </summary>
<Serializable()> _
Public Class DepositsSummaryList
    Inherits List(Of DepositsSummary)

#Region " Factories "

#Region " Create From IDataReader "

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Only references are copied. An edit to an item is seen through both lists.
    ''' </summary>
    Public Sub New(ByVal collection As IEnumerable(Of DepositsSummary))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Create a new collection based on the values in the IDataReader
    ''' </summary>
    ''' <param name="reader">IDataReader to create a new collection from</param>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Create a new collection based on the values in the IDataReader
    ''' </summary>
    ''' <param name="reader">IDataReader to create a new collection from</param>
    ''' <param name="closeAfterRead">Whether to close the reader after reading</param>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read()
                ' Items get closeAfterRead False so the loop can keep calling Read on the same
                ' reader.
                Me.Add(New DepositsSummary(reader, False))
            Loop
        Finally
            If (Not reader.IsClosed) Then
                If (closeAfterRead) Then reader.Close()
            End If
        End Try
    End Sub
#End Region

#End Region

#Region " Methods "

    ''' <summary>
    ''' Returns a new list of business objects cast to EntityBase
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        ' The elements are the same objects, now typed as EntityBase. Adding to the result
        ' does not change this list.
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Create an MxBusinessObjectReader for the current collection of BusinessObjects
    ''' </summary>
    ''' <returns>MxBusinessObjectDataReader for the current collection</returns>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of DepositsSummary)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of DepositsSummary)(Me, DepositsSummary.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Unlike ToBaseList, each element is rebuilt with the DepositsSummary copy constructor.
    ''' </summary>
    Public Function Copy() As DepositsSummaryList
        Dim col As New DepositsSummaryList
        For Each item As DepositsSummary In Me
            col.Add(New DepositsSummary(item))
        Next
        Return col
    End Function

#End Region

End Class
