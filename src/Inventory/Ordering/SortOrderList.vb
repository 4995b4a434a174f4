' Keeps SortOrder entries ordered by Sequence, with sequence numbers running 1, 2, 3 and so on
' with no gaps. Entries are found by Id. When a replacement moves an entry to a new position,
' ReplaceItemById shifts the others to make room, re-sorts, and renumbers from 1. DeleteById
' removes an entry and renumbers the rest. The list also loads from a data reader and defines the
' SortColumn choices.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports System.ComponentModel
Imports Microsoft.VisualBasic
Imports Brinofen.Common.Domain

Namespace Inventory.Ordering

    <Serializable()> _
    Public Class SortOrderList
        Inherits List(Of SortOrder)

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            ' This overload always closes the reader once every row has been read.
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read
                    ' False keeps each entry from closing the reader that the loop still needs.
                    Me.Add(New SortOrder(reader, False))
                End While
            Finally
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub
#End Region

        ''' <summary>
        ''' Returns 1 when an entry with the same Id was found and replaced, and 0 when none
        ''' matches. Example with A1, B2, C3, D4. Moving A to 3: B becomes 1, C becomes 2, D stays
        ''' 4, A becomes 3, and the sorted result is B1, C2, A3, D4. Moving D to 2 instead: B
        ''' becomes 3, C becomes 4, A stays 1, and the result is A1, D2, B3, C4.
        ''' </summary>
        Public Function ReplaceItemById(ByVal replaceWith As SortOrder) As Int16

            Dim item As SortOrder = Me.Where( _
                        Function(x As SortOrder) x.Id = replaceWith.Id).FirstOrDefault
            If item IsNot Nothing Then
                Dim index As Integer = MyBase.IndexOf(item)

                If MyBase.Item(index).Sequence <> replaceWith.Sequence Then
                    ' An entry moved later makes room the other way: the others numbered up to its new number step back one.
                    Dim movesLater As Boolean = MyBase.Item(index).Sequence < replaceWith.Sequence
                    For Each so As SortOrder In Me
                        If so.Id <> replaceWith.Id AndAlso movesLater AndAlso so.Sequence <= replaceWith.Sequence Then
                            so.Sequence -= 1
                        ElseIf so.Id <> replaceWith.Id AndAlso Not movesLater AndAlso _
                            so.Sequence >= replaceWith.Sequence Then
                            so.Sequence += 1
                        End If
                    Next
                    MyBase.Item(index) = replaceWith
                    ' Sorting has to come before renumbering, because the renumbering below gives
                    ' out numbers by list position.
                    MyBase.Sort(AddressOf SortBySequence)

                    ' Renumbering from 1 removes any gap or duplicate left by the shift. The list
                    ' cannot be empty here, since a matching entry was found.
                    MyBase.Item(0).Sequence = 1
                    For i As Integer = 1 To Me.Count - 1
                        MyBase.Item(i).Sequence = MyBase.Item(i - 1).Sequence + 1
                    Next
                Else
                    ' When the sequence is unchanged, the entry is only swapped in place, and no
                    ' other entry is touched.
                    MyBase.Item(index) = replaceWith
                End If
                Return 1

            End If
            Return 0
        End Function

        ''' <summary>
        ''' Returns 1 if an entry with this Id was removed, otherwise 0. The remaining entries are
        ''' renumbered by their current list position, not by their old Sequence values. Example:
        ''' deleting the middle one of 1, 2, 3 leaves 1, 2.
        ''' </summary>
        Public Function DeleteById(ByVal id As String) As Int16

            Dim item As SortOrder = Me.Where( _
                        Function(x As SortOrder) x.Id = id).FirstOrDefault
            If item IsNot Nothing Then
                MyBase.Remove(item)
                ' This guard keeps Item(0) from being read after the last entry has been removed.
                If Me.Count > 0 Then
                    MyBase.Item(0).Sequence = 1
                    For i As Integer = 1 To Me.Count - 1
                        MyBase.Item(i).Sequence = MyBase.Item(i - 1).Sequence + 1
                    Next
                End If
                Return 1

            End If
            Return 0
        End Function

        Private Shared Function SortBySequence(ByVal x As SortOrder, ByVal y As SortOrder) As Int32
            Return x.Sequence.CompareTo(y.Sequence)
        End Function

        Public Enum SortColumn
            <EnumDescription("Item Code")> ItemCode = 1
            <EnumDescription("Description")> Description = 2
            <EnumDescription("Location Sort Order")> LocationSortOrder = 3
            <EnumDescription("Travel Path")> TravelPath = 4
            <EnumDescription("User Defined")> SortField = 5
            <EnumDescription("Group")> Group = 6
            <EnumDescription("Sub Group")> SubGroup = 7
            <EnumDescription("Vendor Item Sort Order")> VendorItemSortOrder = 8
        End Enum

        ''' <summary>
        ''' Returns a new list holding the same entries, typed as EntityBase.
        ''' </summary>
        Public Function ToBaseList() As Generic.List(Of EntityBase)
            Return New Generic.List(Of EntityBase)(Me.ToArray)
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of SortOrder)
            Return New MxBusinessObjectDataReader(Of SortOrder)(Me, SortOrder.ReaderPropertyInformation)
        End Function

    End Class

End Namespace
