' Holds ReferenceData items as a List, with helpers to filter or test by Value and to load rows
' from a data reader. It can also make deep copies and re-expose the list as EntityBase items or
' as a data reader.
Imports System.Collections.Generic
Imports Brinofen.Common.Domain

<Serializable()> _
Public Class ReferenceDataList
    Inherits List(Of ReferenceData)

    Public Function ToBusinessObjectList() As List(Of ReferenceData)
        Return New List(Of ReferenceData)(ToArray())
    End Function

    Public Function FilterByValues(ByVal valuesToFilter As List(Of Long)) As ReferenceDataList
        ' Sorts the caller's list in place, so its order changes after the call. Matching still
        ' uses Contains for each item, and the result keeps this list's order and shares the same
        ' item objects.
        valuesToFilter.Sort()
        Dim filteredList As New ReferenceDataList()
        For Each item As ReferenceData In Me
            If valuesToFilter.Contains(item.Value) Then filteredList.Add(item)
        Next

        Return filteredList
    End Function
    Public Function ContainsKey(ByVal key As Long) As Boolean
        ' True when any item has the given Value; an empty list gives False.
        Return Me.Any(Function(rd) rd.Value = key)
    End Function
#Region "Constructors"
    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of ReferenceData))
        MyBase.New(collection)
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                ' Each row is built with closeAfterRead False so the item constructor leaves the
                ' reader open for the next Read.
                MyBase.Add(New ReferenceData(reader, False))
            End While
        Finally
            ' Runs even if a row fails to load; the reader is closed only when the caller asked
            ' for it and it is still open.
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub


#End Region

    Public Function ToBaseList() As List(Of EntityBase)
        ' Returns a new list holding the same item references, typed as EntityBase.
        Return New List(Of EntityBase)(ToArray())
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ReferenceData)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ReferenceData)(Me, ReferenceData.ReaderPropertyInformation())
    End Function

#Region "ReferenceDataList"
    ''' <summary>
    ''' Makes a deep copy of a ReferenceDataList
    ''' </summary>
    Public Function Copy() As ReferenceDataList
        Dim result As New ReferenceDataList
        For Each item As ReferenceData In Me
            ' Each item goes through the ReferenceData copy constructor, so changing a copy leaves
            ' the original untouched.
            result.Add(New ReferenceData(item))
        Next

        Return result
    End Function

#End Region

End Class
