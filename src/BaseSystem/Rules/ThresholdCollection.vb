' Keeps Threshold objects keyed by each threshold's Key. It offers a business-object data reader
' over them, adds ranges while skipping keys already held, looks up with a fallback value, and
' replaces entries in place.
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports RENVATEC.Utilities
Imports Brinofen.Configuration.Rules
Imports Brinofen.BusinessObjects.BaseSystem.Rules

Namespace BaseSystem.Rules

    ''' <summary>
    ''' A collection of <see cref="Threshold">Thresholds</see>.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
    Public Class ThresholdCollection
        Inherits KeyedCollection(Of String, Threshold)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides Function GetKeyForItem(ByVal item As Threshold) As String
            Return item.Key
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of Threshold)
            Return New MxBusinessObjectDataReader(Of Threshold)(Me, Threshold.ReaderPropertyInformation)
        End Function

        ''' <summary>
        ''' A threshold whose key is already present, even one added earlier in this same range, is
        ''' skipped, so the first occurrence is kept.
        ''' </summary>
        Public Sub AddRange(ByVal rangeToAdd As IList(Of Threshold))
            For Each item As Threshold In rangeToAdd
                If Not Contains(item.Key) Then
                    Add(item)
                End If
            Next
        End Sub

        ''' <summary>
        ''' The ByRef value receives the stored threshold for the key, or defaultValue when the key
        ''' is absent.
        ''' </summary>
        Public Sub TryGetValue(ByVal key As String, ByRef value As Threshold, Optional ByVal defaultValue As Threshold = Nothing)

            If Contains(key) Then
                value = Item(key)
            Else
                value = defaultValue
            End If

        End Sub

        Public Sub ChangeItem(ByVal index As Integer, ByVal item As Threshold)
            SetItem(index, item)
        End Sub

        ''' <summary>
        ''' The index is found with Items.IndexOf, so the threshold must already be in the list
        ''' under its own equality.
        ''' </summary>
        Public Sub ChangeItem(ByVal item As Threshold)
            Dim index As Integer = Items.IndexOf(item)
            SetItem(index, item)
        End Sub

    End Class
End Namespace
