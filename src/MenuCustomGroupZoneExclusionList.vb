' Fills a List of MenuCustomGroupZoneExclusion entities from an open data reader. It also offers
' an EntityBase view, a business object data reader over the list, and an element-by-element copy.
#If DEBUG Then
#End If

Option Strict On
Option Explicit On

Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class MenuCustomGroupZoneExclusionList
    Inherits List(Of MenuCustomGroupZoneExclusion)


#Region " Constructors "

    Public Sub New()
        ' Allow empty collection
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of MenuCustomGroupZoneExclusion))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Calls Read until it returns False and builds each row's entity with closeAfterRead False so
    ''' the reader stays open. The Finally block then closes it, if asked and still open, even when
    ''' a row throws.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                MyBase.Add(New MenuCustomGroupZoneExclusion(reader, False))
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

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of MenuCustomGroupZoneExclusion)

        Return New MxBusinessObjectDataReader(Of MenuCustomGroupZoneExclusion)(Me, MenuCustomGroupZoneExclusion.ReaderPropertyInformation())
    End Function


    ''' <summary>
    ''' Each element is rebuilt through its copy constructor, so changing a copy leaves the original
    ''' untouched.
    ''' </summary>
    Public Function Copy() As MenuCustomGroupZoneExclusionList

        Dim aMenuCustomGroupZoneExclusionList As New MenuCustomGroupZoneExclusionList()

        For Each item As MenuCustomGroupZoneExclusion In Me

            aMenuCustomGroupZoneExclusionList.Add(New MenuCustomGroupZoneExclusion(item))

        Next

        Return aMenuCustomGroupZoneExclusionList

    End Function

#End Region

End Class
