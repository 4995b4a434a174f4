' Typed list of ScheduledOrderImport objects. It can be filled from an IDataReader, copied from
' another sequence, returned as an EntityBase list, or wrapped in an MxBusinessObjectDataReader.
' Copy builds a new list with a new object for each entry.
Imports RENVATEC.Utilities
Imports System.Collections.Generic
Imports Brinofen.Common.Domain

<Serializable()> Partial Public Class ScheduledOrderImportList
    Inherits List(Of ScheduledOrderImport)

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of ScheduledOrderImport))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Defaults to closing the reader once all rows are read.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Finally makes sure the reader is considered for closing even if building a row's object
    ''' throws; it is closed only when closeAfterRead is True.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                MyBase.Add(New ScheduledOrderImport(reader, False))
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

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of ScheduledOrderImport)
        Return New MxBusinessObjectDataReader(Of ScheduledOrderImport)(Me, ScheduledOrderImport.ReaderPropertyInformation)
    End Function

#Region "Methods"
    ''' <summary>
    ''' Each entry goes through the ScheduledOrderImport constructor that takes an existing
    ''' instance, in the same order. The new list therefore holds different objects from this one,
    ''' while the New(collection) constructor shares the same references.
    ''' </summary>
    Public Function Copy() As ScheduledOrderImportList
        Dim lstNew As New ScheduledOrderImportList
        For Each importData As ScheduledOrderImport In Me
            lstNew.Add(New ScheduledOrderImport(importData))
        Next
        Return lstNew
    End Function
#End Region
End Class
