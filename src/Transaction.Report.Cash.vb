Imports System.Data
Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.MxConstants
Imports Brinofen.Common.Data.DataHelper
Imports Brinofen.Common.Domain

<Serializable()> _
Public Class TransactionCashDepositSummaryList
    Inherits System.Collections.Generic.List(Of TransactionCashDepositSummary)

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each entity is built with closeAfterRead False so the reader stays open for the next row. An
    ''' empty reader gives an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                MyBase.Add(New TransactionCashDepositSummary(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    '''   Initializes a new instance of the <see cref="TransactionCashDepositSummaryList" /> class.
    ''' </summary>
    ''' <remarks>
    ''' This constructor is used for deserialization purposes only., e.g. when a collection
    ''' that was serialized as an Xml string is deserialized to recreate the object.
    ''' </remarks>
    Public Sub New(ByVal table As DataTable)
        ' This adds one entity per row in table order, and an empty table gives an empty list.
        For Each row As DataRow In table.Rows
            MyBase.Add(New TransactionCashDepositSummary(row))
        Next
    End Sub
#End Region

#Region " Public Methods "

    ''' <summary>
    ''' The new list shares the same entity instances.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionCashDepositSummary)
        Return New MxBusinessObjectDataReader(Of TransactionCashDepositSummary)(Me, TransactionCashDepositSummary.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Each element is copied through its copy constructor.
    ''' </summary>
    Public Function Copy() As TransactionCashDepositSummaryList
        Dim list As New TransactionCashDepositSummaryList
        For Each source As TransactionCashDepositSummary In Me
            list.Add(New TransactionCashDepositSummary(source))
        Next
        Return list
    End Function

#End Region

End Class

<Serializable()> _
Public Class DailyReportList
    Inherits System.Collections.Generic.List(Of DailyReport)

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' This works the same way as the cash deposit summary list. The reader closes only when asked
    ''' and not already closed.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                MyBase.Add(New DailyReport(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    '''   Initializes a new instance of the <see cref="DailyReportList" /> class.
    ''' </summary>
    ''' <remarks>
    ''' This constructor is used for deserialization purposes only., e.g. when a collection
    ''' that was serialized as an Xml string is deserialized to recreate the object.
    ''' </remarks>
    Public Sub New(ByVal table As DataTable)
        ' This adds one entity per row in table order.
        For Each row As DataRow In table.Rows
            MyBase.Add(New DailyReport(row))
        Next
    End Sub
#End Region

#Region " Public Methods "

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of DailyReport)
        Return New MxBusinessObjectDataReader(Of DailyReport)(Me, DailyReport.ReaderPropertyInformation)
    End Function

    Public Function Copy() As DailyReportList
        Dim list As New DailyReportList
        For Each source As DailyReport In Me
            list.Add(New DailyReport(source))
        Next
        Return list
    End Function

#End Region

End Class
