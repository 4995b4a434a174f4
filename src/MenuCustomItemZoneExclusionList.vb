' Fills a List of MenuCustomItemZoneExclusion entities from an open data reader. It also widens
' the list to EntityBase, wraps it in a business object data reader, and copies it element by
' element.
#If DEBUG Then
#End If

Option Strict On
Option Explicit On

Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class MenuCustomItemZoneExclusionList
    Inherits List(Of MenuCustomItemZoneExclusion)


#Region " Constructors "

    Public Sub New()
        ' Allow empty collection
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of MenuCustomItemZoneExclusion))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Builds one entity per row while Read returns True, passing False so the reader is not closed
    ''' after the first row. In Finally, the reader is closed only if closeAfterRead is True and it
    ''' is still open, also when a row fails.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                MyBase.Add(New MenuCustomItemZoneExclusion(reader, False))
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

#Region " Public Methods "

    ''' <summary>
    ''' Returns a new list holding the same element instances, so adding to it leaves this list
    ''' unchanged.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of MenuCustomItemZoneExclusion)

        Return New MxBusinessObjectDataReader(Of MenuCustomItemZoneExclusion)(Me, MenuCustomItemZoneExclusion.ReaderPropertyInformation())
    End Function


    Public Function Copy() As MenuCustomItemZoneExclusionList

        Dim aMenuCustomItemZoneExclusionList As New MenuCustomItemZoneExclusionList()

        For Each item As MenuCustomItemZoneExclusion In Me

            aMenuCustomItemZoneExclusionList.Add(New MenuCustomItemZoneExclusion(item))

        Next

        Return aMenuCustomItemZoneExclusionList

    End Function

#End Region

End Class
