' Keeps Rule objects keyed by each rule's Key, with a business-object data reader over the
' contents and helpers that add without duplicates, look up with a fallback and replace items in
' place.
Imports System.Collections.Generic
Imports Brinofen.BusinessObjects.BaseSystem.Rules
Imports RENVATEC.Utilities
Imports System.Collections.ObjectModel

Namespace BaseSystem.Rules
    ''' <summary>
    ''' A collection of <see cref="Rule">Rules</see>.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
    Public Class RuleCollection
        Inherits KeyedCollection(Of String, Rule)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides Function GetKeyForItem(item As Rule) _
            As String
            Return item.Key
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of Rule)
            Return New MxBusinessObjectDataReader(Of Rule)(Me, Rule.ReaderPropertyInformation)
        End Function

        ''' <summary>
        ''' Items whose key is already present are skipped, including repeats inside rangeToAdd, so
        ''' the first occurrence wins.
        ''' </summary>
        Public Sub AddRange(ByVal rangeToAdd As IList(Of Rule))
            For Each item As Rule In rangeToAdd
                If Not Contains(item.Key) Then
                    Add(item)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Reports through the ByRef argument: the stored rule when the key exists, otherwise
        ''' defaultValue.
        ''' </summary>
        Public Sub TryGetValue(key As String, ByRef value As Rule, Optional defaultValue As Rule = Nothing)

            If Contains(key) Then
                value = Item(key)
            Else
                value = defaultValue
            End If

        End Sub

        Public Sub ChangeItem(ByVal index As Integer, item As Rule)
            SetItem(index, item)
        End Sub

        ''' <summary>
        ''' The position comes from Items.IndexOf, so the item must already be in the list under the
        ''' Rule's own equality.
        ''' </summary>
        Public Sub ChangeItem(ByVal item As Rule)
            Dim index As Integer = Items.IndexOf(item)
            SetItem(index, item)
        End Sub

    End Class
End Namespace
