' Collects CustomerGiftCard records, either empty or filled by reading every row of a data reader.
' It can copy them into a list of their base type, or expose them again as a data reader whose
' columns come from CustomerGiftCard.ReaderPropertyInformation.
Imports RENVATEC.Utilities
Imports Brinofen.Common

Namespace GiftCard

''' <summary>
''' CustomerGiftCard list
''' </summary>
<Global.System.Serializable()> _
Public Class CustomerGiftCardList
    Inherits List(Of CustomerGiftCard)

#Region "Constructors - Entity Collection"

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()

        Try
            ' Each Read moves to the next row. The record is built with closeAfterRead False so
            ' the reader stays open for the rows that follow.
            While reader.Read
                MyBase.Add(New CustomerGiftCard(reader, False))
            End While
        Finally
            ' The Finally block also runs when a row fails, so a reader the caller asked to close
            ' is closed even on error.
            If reader.IsClosed = False Then
                If closeAfterRead = True Then
                    reader.Close()
                End If
            End If
        End Try

    End Sub

#End Region

#Region "Methods - Entity Collection"

    ''' <summary>
    ''' Converts CustomerGiftCardList to a list of EntityBase
    ''' </summary>
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        ' Builds a new list holding the same record references, so edits to a record show in both
        ' lists.
        Dim list As New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
        Return (list)
    End Function
#End Region

#Region "CreateReader - Entity Collection"

    Public Function CreateReader() As MxBusinessObjectDataReader(Of CustomerGiftCard)
        Return (New MxBusinessObjectDataReader(Of CustomerGiftCard)(Me, CustomerGiftCard.ReaderPropertyInformation))
    End Function

#End Region

End Class

End Namespace
