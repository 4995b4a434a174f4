Option Strict On
Option Explicit On

Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Data
Imports RENVATEC.Utilities

Namespace GiftCard
''' <summary>
''' List of GiftCard loaded one row at a time from a data reader, with CreateReader giving a reader
''' view back over it.
''' </summary>
<Serializable()> _
Public Class GiftCardList
    Inherits List(Of GiftCard)

#Region " Constructors "


    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates a new strongly typed list of GiftCard from the
    ''' supplied IDataReader. 
    ''' </summary>
    ''' <param name="reader">The IDataReader to use to load the list.</param>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Creates a new strongly typed list of GiftCard from the
    ''' supplied IDataReader. 
    ''' </summary>
    ''' <param name="reader">The IDataReader to use to load the list.</param>
    ''' <param name="closeAfterRead">True if the reader should be closed after loading the list, False otherwise.</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Collections are not cloneable... not that big of a deal...

        Try
            Do While reader.Read()
                ' One reader is shared by all rows, so each item gets closeAfterRead False and closing
                ' is decided once, below, after the last row.
                Me.Add(New GiftCard(reader, False))
            Loop
        Finally
            ' An empty reader gives an empty list and is still closed when asked. The IsClosed check
            ' skips Close on a reader that is already closed.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

    Public Function ToBaseList() As System.Collections.Generic.List(Of EntityBase)
        ' Builds a new list holding the same item references; adding to or removing from it leaves
        ' this list unchanged.
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Create a data reader for this list.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of GiftCard)
        ' Exposes this list through the properties given by GiftCard.ReaderPropertyInformation.
        Return New MxBusinessObjectDataReader(Of GiftCard)(Me, GiftCard.ReaderPropertyInformation)
    End Function

End Class
End Namespace
