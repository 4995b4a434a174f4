' Builds a typed list of product template property links from a data reader or a DataTable, one
' element per row, and offers it either as base entities or as a reader over its items.
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Extensions
Imports RENVATEC.Utilities

#If TARGET_DB <> "INFORMIX" Then
Imports System.Data.SqlClient
#Else
Imports IBM.Data.Informix
#End If

Namespace ProductManager

    <Serializable()> _
    Public Class ProductTemplate_ProductPropertyList
        Inherits List(Of ProductTemplate_ProductProperty)

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads every remaining row. The Finally block closes the reader, even after a failed row,
        ''' but only when closeAfterRead is True and the reader is still open.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New
            Try
                Do While reader.Read = True
                    Me.Add(New ProductTemplate_ProductProperty(reader, False))
                Loop
            Finally
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close
                    End If
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Unlike the reader constructors, this leaves its source as it is, and an empty table
        ''' gives an empty list.
        ''' </summary>
        Public Sub New(ByVal table As DataTable)
            For Each row As DataRow In table.Rows
                Me.Add(New ProductTemplate_ProductProperty(row))
            Next
        End Sub

        ''' <summary>
        ''' The copy is a new list, so adding or removing items in it does not change this one.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(Me.ToArray)
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of ProductTemplate_ProductProperty)
            Return New MxBusinessObjectDataReader(Of ProductTemplate_ProductProperty)(Me, ProductTemplate_ProductProperty.ReaderPropertyInformation())
        End Function

    End Class

End Namespace
