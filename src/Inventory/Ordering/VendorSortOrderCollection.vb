' A collection of VendorSortOrder entries keyed by vendor id, which SortOrderRuleGroup queries to
' find a vendor's rules. It loads one entry per reader row, skips already-present keys in
' AddRange, and offers a lookup that falls back to a default.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.BusinessObjects.BaseSystem
Imports Brinofen.BusinessObjects.Common

Namespace Inventory.Ordering

    <Serializable()> _
    Public Class VendorSortOrderCollection
        Inherits KeyedCollection(Of String, VendorSortOrder)

#Region "Constructors"

        Public Sub New()
        End Sub

        ''' <summary>
        ''' The key is VendorId, so two entries for the same vendor cannot both be added through
        ''' Add.
        ''' </summary>
        Protected Overrides Function GetKeyForItem(ByVal item As VendorSortOrder) As String
            Return item.Key
        End Function

        Public Sub New(ByVal reader As IDataReader)

            Me.New(reader, True)
        End Sub
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            ' *
            ' * Overload constructor
            ' *

            Try
                Do While reader.Read
                    ' Add throws on a repeated vendor id, unlike AddRange; the Finally block still
                    ' closes the reader when requested.
                    Me.Add(New VendorSortOrder(reader, False))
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


        Public Function CreateReader() As MxBusinessObjectDataReader(Of VendorSortOrder)
            Return New MxBusinessObjectDataReader(Of VendorSortOrder)(Me, VendorSortOrder.ReaderPropertyInformation)
        End Function

        ''' <summary>
        ''' Keeps the first entry for each key and silently skips later ones, including repeats
        ''' within rangeToAdd itself.
        ''' </summary>
        Public Sub AddRange(ByVal rangeToAdd As IList(Of VendorSortOrder))
            For Each item As VendorSortOrder In rangeToAdd
                If Not Me.Contains(item.Key) Then
                    MyBase.Add(item)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Gives no success flag, so callers tell a miss only by comparing value with the default
        ''' they passed, which is Nothing if omitted.
        ''' </summary>
        Public Sub TryGetValue(ByVal key As String, ByRef value As VendorSortOrder, Optional ByVal defaultValue As VendorSortOrder = Nothing)
            If Me.Contains(key) Then
                value = MyBase.Item(key)
            Else
                value = defaultValue
            End If
        End Sub

        Public Sub ChangeItem(ByVal index As Integer, ByVal item As VendorSortOrder)
            ' SetItem replaces the entry at that position and updates the key lookup to the new
            ' item's key.
            MyBase.SetItem(index, item)
        End Sub


        Public Sub ChangeItem(ByVal item As VendorSortOrder)
            ' The position comes from IndexOf on the underlying list. This only works for an item
            ' that list matches; otherwise index is -1 and SetItem throws.
            Dim index As Integer = Items.IndexOf(item)
            MyBase.SetItem(index, item)
        End Sub

    End Class

End Namespace
