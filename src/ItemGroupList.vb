' Holds ItemGroup objects from an existing sequence or a data reader, and presents them as a list
' of EntityBase or as an MxBusinessObjectDataReader built with
' ItemGroup.ReaderPropertyInformation.
Imports System.Collections
Imports System.Collections.Generic
Imports RENVATEC.Utilities

<Serializable()>
Public Class ItemGroupList
    Inherits List(Of ItemGroup)

#Region " Class Constructors "
    Public Sub New()
        MyBase.New()
    End Sub


    Public Sub New(ByVal collection As IEnumerable(Of ItemGroup))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' closeAfterRead decides who owns the reader: True closes it here, even if loading throws, and
    ''' False leaves it open for the caller.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()

        Try
            While reader.Read()
                ' False keeps ItemGroup from closing the reader after each row.
                MyBase.Add(New ItemGroup(reader, false))
            End While
        Finally
            If reader.IsClosed = False Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region " Overridden Functions "

#Region " Brinofen Entity List "
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        ' Copies the element references into a new list; the ItemGroup objects themselves are
        ' shared.
        Return New List(Of Brinofen.Common.Domain.EntityBase)(ToArray)
    End Function

    Public Function CreateReader() AS MxBusinessObjectDataReader(Of ItemGroup)
        Dim retValue As MxBusinessObjectDataReader(Of ItemGroup)

        ' Convert The List to a Do Reader
        retValue = New MxBusinessObjectDataReader(Of ItemGroup)(Me, ItemGroup.ReaderPropertyInformation)

        ' Return The Populated Reader
        Return retValue
    End Function
#End Region

#End Region

End Class
