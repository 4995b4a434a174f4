' A list of TaxCode entities filled from an IDataReader or a DataTable, which can be handed back
' as a base-typed list or wrapped as a data reader over the entities.
Option Strict On
Option Explicit On
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Collections
Imports System.Data
Imports RENVATEC.Utilities
<Serializable()> _
Public Class TaxCodeList
    Inherits Generic.List(Of TaxCode)

    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As Generic.IEnumerable(Of TaxCode))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    'Run through the entire collection rather 
    'than going 1+ top levels in each object
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' The Finally closes the reader even if building a row throws, but only when
        ' closeAfterRead is True and the reader is still open; each TaxCode gets False so the loop
        ' can keep reading.
        Try
            While (reader.Read())
                Me.Add(New TaxCode(reader, False))
            End While
        Finally
            If reader.IsClosed = False Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Sub New(ByVal table As DataTable)
        For Each row As DataRow In table.Rows
            Me.Add(New TaxCode(row))
        Next
    End Sub

    ''' <summary>
    ''' Copies the references into a new List(Of EntityBase): changes to that list's membership
    ''' leave this list alone, but the TaxCode objects are shared.
    ''' </summary>
    Public Function ToBaseList() As Generic.List(Of EntityBase)
        Return New Generic.List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of TaxCode)
        Return New MxBusinessObjectDataReader(Of TaxCode)(Me, TaxCode.ReaderPropertyInformation)
    End Function

End Class
