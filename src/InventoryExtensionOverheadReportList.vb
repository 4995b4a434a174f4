' Builds and handles a list of InventoryExtensionOverheadReport objects. It can start empty, from
' another sequence, or from every remaining row of a data reader, and it can be turned into an
' EntityBase list, a data reader, or an independent copy.
Option Explicit On
Option Strict On
Option Infer On

Imports System
Imports RENVATEC.Utilities
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain

<Serializable> Public Class InventoryExtensionOverheadReportList
    Inherits List(Of InventoryExtensionOverheadReport)
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal collection As IEnumerable(Of InventoryExtensionOverheadReport))
        MyBase.New(collection)
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Each row becomes one element; an empty result set leaves the list empty, and afterwards the
    ''' reader is closed only if it is still open and closeAfterRead is True.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read()
                Me.Add(New InventoryExtensionOverheadReport(reader, False))
            Loop
        Finally
            If Not (reader.IsClosed) Then
                If (closeAfterRead = True) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function
    Public Function CreateReader() As MxBusinessObjectDataReader(Of InventoryExtensionOverheadReport)
        Return New MxBusinessObjectDataReader(Of InventoryExtensionOverheadReport)(Me, InventoryExtensionOverheadReport.ReaderPropertyInformation())
    End Function
    Public Function Copy() As InventoryExtensionOverheadReportList
        Dim _list As New InventoryExtensionOverheadReportList
        For Each _entity As InventoryExtensionOverheadReport In Me
            ' Each element goes through its copy constructor, so adding or removing items in the
            ' copy leaves this list unchanged.
            _list.Add(New InventoryExtensionOverheadReport(_entity))
        Next
        Return _list
    End Function
End Class
