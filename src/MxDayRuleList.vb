' Gathers MxDayRule entities from a collection, an IDataReader or the rows of a DataTable. It
' gives them back as an EntityBase list or as a reader whose columns come from
' MxDayRule.ReaderPropertyInformation.
Imports System
Imports System.Data
Imports Brinofen.Common.Domain

Imports RENVATEC.Utilities

<Serializable()> _
Public Class MxDayRuleList : Inherits List(Of MxDayRule)

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of MxDayRule))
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
                Me.Add(New MxDayRule(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Each DataRow becomes one MxDayRule, in table order, and an empty table yields an empty list.
    ''' </summary>
    Public Sub New(ByVal table As DataTable)
        For Each _row As DataRow In table.Rows
            Me.Add(New MxDayRule(_row))
        Next
    End Sub
#End Region

#Region "List Methods"
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of MxDayRule)
        Return New MxBusinessObjectDataReader(Of MxDayRule)(Me, MxDayRule.ReaderPropertyInformation())
    End Function
#End Region
End Class
