' Collects MenuCustomItem entities into a list that can be filled from another collection or by
' draining an IDataReader. It hands the items back either as a list of EntityBase or as a data
' reader over the items' properties.
Imports System
Imports System.Data
Imports Brinofen.Common.Domain

Imports RENVATEC.Utilities

#Region "MenuCustomItemList"
<Serializable()> _
Public Class MenuCustomItemList
    Inherits List(Of MenuCustomItem)

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of MenuCustomItem))
        MyBase.new(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads from the reader's current position to its end. The Finally block runs even if an item
    ''' constructor throws, but it closes the reader only when closeAfterRead is True, so a caller
    ''' passing False keeps ownership of the reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While (reader.Read())
                Me.Add(New MenuCustomItem(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub
#End Region

#Region "List Methods"
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of MenuCustomItem)
        Return New MxBusinessObjectDataReader(Of MenuCustomItem)(Me, MenuCustomItem.ReaderPropertyInformation())
    End Function
#End Region
End Class
#End Region
