' Builds a typed list of product property template entries from each row of a data reader or
' DataTable, and hands the items on as a base entity list or as a new data reader.
Imports System
Imports System.Data
Imports System.Collections
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports System.Web


Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace ProductManager

    ''' <summary>
    ''' Strongly Typed Generic List of ProductPropertyTemplate_ProductProperty
    ''' </summary>
    <Serializable()> _
    Public Class ProductPropertyTemplate_ProductPropertyList
        Inherits List(Of ProductPropertyTemplate_ProductProperty)

        Public Sub New()

        End Sub

        Public Sub New(ByVal reader As IDataReader)
            ' By default the reader is closed after reading.
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While (reader.Read())
                    Me.Add(New ProductPropertyTemplate_ProductProperty(reader, False))
                End While
            Finally
                ' Runs even if reading fails, so the reader is closed then too unless the caller
                ' chose to keep it open.
                If (Not reader.IsClosed) Then
                    If (closeAfterRead) Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        ''' <summary>
        ''' An empty table yields an empty list.
        ''' </summary>
        Public Sub New(ByVal table As DataTable)
            For Each row As DataRow In table.Rows
                Me.Add(New ProductPropertyTemplate_ProductProperty(row))
            Next
        End Sub

        Public Function ToBaseList() As List(Of EntityBase)
            ' Copies the item references into a new list, so adding or removing there leaves this
            ' list unchanged.
            Return New List(Of EntityBase)(Me.ToArray())
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of ProductPropertyTemplate_ProductProperty)
            Return New MxBusinessObjectDataReader(Of ProductPropertyTemplate_ProductProperty)(Me, ProductPropertyTemplate_ProductProperty.ReaderPropertyInformation())
        End Function

    End Class

End Namespace
