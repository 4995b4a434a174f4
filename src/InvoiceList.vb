' A list of Invoice objects that can be filled row by row from an open IDataReader, turned into a
' list of EntityBase, exposed again as an MxBusinessObjectDataReader, or duplicated item by item.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

''' <summary>
''' Represents a collection of Invoice objects
''' </summary>
<Serializable()> _
Public Class InvoiceList
    Inherits List(Of Invoice)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        Try
            ' Each Invoice is built with False so it leaves the reader open for the next row. The
            ' Finally block closes the reader only when closeAfterRead is True, and it does so
            ' even when a row throws.
            Do While reader.Read
                MyBase.Add(New Invoice(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(MyBase.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of Invoice)
        Return New MxBusinessObjectDataReader(Of Invoice)(Me, Invoice.ReaderPropertyInformation())
    End Function

    Public Function Copy() As InvoiceList
        Dim returnList As New InvoiceList

        For Each item As Invoice In Me
            ' Each element is passed to the Invoice constructor that takes an Invoice, rather than
            ' the same reference being added to the new list.
            returnList.Add(New Invoice(item))
        Next

        Return returnList
    End Function

End Class
