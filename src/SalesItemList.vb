' Wraps SalesItem objects in two collections that fill themselves from an IDataReader: a plain
' List, and a KeyedCollection indexed by each item's Key. Both read every remaining row and build
' each SalesItem without letting it close the reader. Each closes the reader in a Finally block
' only when asked to. Both can also expose their contents as a data reader through
' MxBusinessObjectDataReader, using SalesItem.ReaderPropertyInformation().
Imports System.Linq
Imports System.Web
Imports System.Xml.Serialization
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common

<Serializable()> _
Public Class SalesItemList : Inherits System.Collections.Generic.List(Of Brinofen.BusinessObjects.SalesItem)
    Public Sub New()
        Call MyBase.New()
    End Sub
    Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of Brinofen.BusinessObjects.SalesItem))
        Call MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' The Finally block runs even when a row fails to load. With closeAfterRead True the reader is
    ''' closed either way; with False it stays open for the caller.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                Me.Add(New Brinofen.BusinessObjects.SalesItem(reader, False))
            End While
        Finally
            If reader.IsClosed = False Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    Public Function ToBaseList() As System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)
        Return New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.SalesItem)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.SalesItem)(Me, Brinofen.BusinessObjects.SalesItem.ReaderPropertyInformation())
    End Function

End Class

<Serializable()> _
Public Class SalesItemCollection : Inherits KeyedCollection(Of Int64, Brinofen.BusinessObjects.SalesItem)
    ''' <summary>
    ''' Key drives all lookups. KeyedCollection.Add throws on a key already present, so a reader
    ''' returning two rows with the same Key makes the constructor throw.
    ''' </summary>
    Protected Overrides Function GetKeyForItem(ByVal item As SalesItem) As Int64
        Return item.Key
    End Function

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                Me.Add(New SalesItem(reader, False))
            End While
        Finally
            If reader.IsClosed = False Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.SalesItem)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.SalesItem)(Me, Brinofen.BusinessObjects.SalesItem.ReaderPropertyInformation())
    End Function

    ''' <summary>
    ''' Skips any item whose Key is already present instead of throwing, so the first one wins.
    ''' Adding keys 5, 7, 5 to an empty collection leaves two items, with the first 5 kept.
    ''' </summary>
    Public Overloads Sub AddRange(ByVal rangeToAdd As IList(Of Brinofen.BusinessObjects.SalesItem))
        For Each rangeItem As Brinofen.BusinessObjects.SalesItem In rangeToAdd
            If Not Me.Contains(rangeItem.Key) Then
                Me.Add(rangeItem)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns its result through the ByRef parameter, not a Boolean. For an unknown key, the
    ''' caller gets defaultValue, which is Nothing unless given.
    ''' </summary>
    Public Overloads Sub TryGetValue(ByVal key As Int64, ByRef value As Brinofen.BusinessObjects.SalesItem, Optional ByVal defaultValue As Brinofen.BusinessObjects.SalesItem = Nothing)
        If Me.Contains(key) Then
            value = Me.Item(key)
        Else
            value = defaultValue
        End If
    End Sub

    Public Sub ChangeItem(ByVal index As Integer, ByVal item As Brinofen.BusinessObjects.SalesItem)
        MyBase.SetItem(index, item)
    End Sub

    Public Sub ChangeItem(ByVal item As Brinofen.BusinessObjects.SalesItem)
        ' IndexOf compares items, not keys, so the item must already be in the collection.
        ' Otherwise the index is -1 and SetItem throws.
        Dim index As Integer = MyBase.Items.IndexOf(item)
        MyBase.SetItem(index, item)
    End Sub

End Class
