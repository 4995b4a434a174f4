' Gathers MxShift entities from a collection, an IDataReader or an XmlNodeList. It gives them back
' as an EntityBase list or as a reader whose columns come from MxShift.ReaderPropertyInformation.
Imports System
Imports System.Data
Imports System.Xml
Imports Brinofen.Common.Domain

Imports RENVATEC.Utilities

<Serializable()> _
Public Class MxShiftList : Inherits List(Of MxShift)

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of MxShift))
        MyBase.new(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' The one-argument overload passes True here. Passing False leaves the reader open for the
    ''' caller, and the Finally block still runs if a row fails.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While (reader.Read())
                Me.Add(New MxShift(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Every node in the list becomes one MxShift, in list order, and an empty node list yields an
    ''' empty MxShiftList.
    ''' </summary>
    Public Sub New(ByVal nodes As XmlNodeList)
        For Each _node As XmlNode In nodes
            Me.Add(New MxShift(_node))
        Next
    End Sub
#End Region

#Region "List Methods"
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of MxShift)
        Return New MxBusinessObjectDataReader(Of MxShift)(Me, MxShift.ReaderPropertyInformation())
    End Function
#End Region

End Class
