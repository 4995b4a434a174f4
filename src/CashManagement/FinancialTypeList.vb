' Serializable list of FinancialType entities, filled from an IDataReader one row per entity and
' convertible to an EntityBase list or to MxBusinessObjectDataReader over its own items.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Collections.Generic
Imports System.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace CashManagement

    <Serializable()> _
    Public Class FinancialTypeList
        Inherits List(Of FinancialType)

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read()
                    ' Each row goes to a new FinancialType with False as its second argument, and
                    ' items keep reader order.
                    Me.Add(New FinancialType(reader, False))
                End While
            Finally
                ' Closing happens even after an exception, but only when requested and the reader
                ' is still open.
                If Not reader.IsClosed Then
                    If closeAfterRead Then reader.Close()
                End If
            End Try
        End Sub

#End Region

        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(Me.ToArray)
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of FinancialType)
            Return New MxBusinessObjectDataReader(Of FinancialType)(Me, FinancialType.ReaderPropertyInformation)
        End Function

    End Class

End Namespace
