Imports Brinofen.Common.Domain

<Serializable()> _
Public Class MenuZoneExclusionList
    Inherits System.Collections.Generic.List(Of MenuZoneExclusion)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of MenuZoneExclusion))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Defaults to closing the reader after loading.
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Loads one MenuZoneExclusion per row. The Finally block closes the reader only if it is still
    ''' open and closeAfterRead is True.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        ' load the Reader
        Try
            While reader.Read()
                ' MenuZoneExclusion's reader constructor closes the reader when given True. With
                ' True, the loop would stop after the first row, so False is required here.
                Me.Add(New MenuZoneExclusion(reader, False))
            End While
        Finally
            If reader.IsClosed = False Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        ' Gives a new List(Of EntityBase) holding this list's items. MenuZoneExclusion derives
        ' from EntityBase, so the array conversion holds.
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of MenuZoneExclusion)
        ' The resulting reader exposes MenuType, MenuID, ZoneID, Zone and ZoneType, in that order.
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of MenuZoneExclusion)(Me, MenuZoneExclusion.ReaderPropertyInformation())
    End Function

    Public Function Copy() As MenuZoneExclusionList
        Dim listCopy As New MenuZoneExclusionList
        For Each item As MenuZoneExclusion In Me
            ' Each copy goes through MenuZoneExclusion's copy constructor, which sets the five
            ' values via the setters on a new object.
            listCopy.Add(New MenuZoneExclusion(item))
        Next

        Return listCopy
    End Function
End Class
