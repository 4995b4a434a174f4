' Collects VendorItem objects, filled from a data reader or another sequence, and exposes them as
' a base-type list or as a data reader over the list.
Imports System.Collections.Generic
Imports System.Data
Imports System.Linq

Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

''' <summary>
''' Summary of VendorItemList
''' </summary>
<System.Serializable()> _
Public Class VendorItemList
    Inherits List(Of VendorItem)

#Region " Constructors "

    Public Sub New()

    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of VendorItem))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each row is built with closeAfterRead False so the loop can keep reading. The Finally block
    ''' then closes the reader, even after an exception, but only if closeAfterRead is True.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read()
                MyBase.Add(New VendorItem(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region " Functions "

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of VendorItem)
        Return New MxBusinessObjectDataReader(Of VendorItem)(Me, VendorItem.ReaderPropertyInformation())
    End Function

#End Region

End Class
