' Collects VendorEntityItem objects, filled from a data reader or another sequence, and turns them
' into a base-type list, a data reader over the list, or a copy made of newly constructed items.
Imports System.Collections.Generic
Imports System.Data
Imports System.Linq

Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

''' <summary>
''' Summary of VendorEntityItemList
''' </summary>
<System.Serializable()> _
Public Class VendorEntityItemList
    Inherits List(Of VendorEntityItem)

#Region " Constructors "

    Public Sub New()

    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of VendorEntityItem))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' The Finally block closes the reader even if building an item throws, but only when
    ''' closeAfterRead is True; the one-argument constructor passes True.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read()
                MyBase.Add(New VendorEntityItem(reader, False))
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

    Public Function CreateReader() As MxBusinessObjectDataReader(Of VendorEntityItem)
        Return New MxBusinessObjectDataReader(Of VendorEntityItem)(Me, VendorEntityItem.ReaderPropertyInformation())
    End Function

    Public Function Copy() As VendorEntityItemList
        Dim copied As New VendorEntityItemList()
        ' Each element goes through VendorEntityItem's item-taking constructor, so the copy holds
        ' new objects rather than the same references.
        For Each item As VendorEntityItem In Me
            copied.Add(New VendorEntityItem(item))
        Next
        Return copied
    End Function

#End Region

End Class
