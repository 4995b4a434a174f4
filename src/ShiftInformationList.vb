Imports System.Collections.Generic
Imports Brinofen.Common.Domain

''' <summary>
''' Typed list of ShiftInformation rows. A reader with no rows gives an empty list.
''' </summary>
<Serializable()> _
Public Class ShiftInformationList
    Inherits List(Of ShiftInformation)

#Region " Factories "

#Region " Create From IDataReader "

    Public Sub New()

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
        ' Each row is built with closeAfterRead False, so no item closes the reader while the
        ' loop still calls Read.
        Try
            Do While reader.Read()
                Me.Add(New ShiftInformation(reader, False))
            Loop
        Finally
            ' Closing is skipped when the reader is already closed. With closeAfterRead False, the
            ' caller keeps ownership of the reader.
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
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Create an MxBusinessObjectReader for the current collection of BusinessObjects
    ''' </summary>
    ''' <returns>MxBusinessObjectDataReader for the current collection</returns>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ShiftInformation)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ShiftInformation)(Me, ShiftInformation.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Builds new items with the ShiftInformation copy constructor, so the two lists share no
    ''' element references.
    ''' </summary>
    Public Function Copy() As ShiftInformationList
        Dim col As New ShiftInformationList
        For Each item As ShiftInformation In Me
            col.Add(New ShiftInformation(item))
        Next
        Return col
    End Function

#End Region

End Class
