' Holds a list of CustomerSurvey records built from an existing sequence or by reading every
' remaining row of an IDataReader. It converts to a list of EntityBase, wraps itself in a data
' reader that uses the survey's reader property list, and deep-copies its items.
Imports System.Data
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace ZallaNor

    <Serializable()> _
    Public Class CustomerSurveyList
        Inherits List(Of CustomerSurvey)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of CustomerSurvey))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()
            Try
                While reader.Read
                    ' Each row is built with closeAfterRead False so the reader stays open for the
                    ' next Read call.
                    Dim newCustomerSurvey As New CustomerSurvey(reader, False)
                    Add(newCustomerSurvey)
                End While
            Finally
                ' Runs even when building a row throws. It skips Close when the reader is already
                ' closed and leaves the reader open when the caller passed False.
                If Not reader.IsClosed Then
                    If closeAfterRead Then reader.Close()
                End If
            End Try
        End Sub

        Public Function ToBaseList() As List(Of EntityBase)
            ' Holds the same survey instances, not copies, so changes made through either list
            ' show in both.
            Return New List(Of EntityBase)(ToArray())
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of CustomerSurvey)
            Return New MxBusinessObjectDataReader(Of CustomerSurvey)(
            Me, CustomerSurvey.ReaderPropertyInformation)
        End Function

        Public Function Copy() As CustomerSurveyList
            Dim newCustSurveyList As New CustomerSurveyList()
            For Each custSurvey As CustomerSurvey In Me
                ' Each item goes through the copy constructor, so the new list holds separate
                ' instances rather than shared references.
                newCustSurveyList.Add(New CustomerSurvey(custSurvey))
            Next

            Return newCustSurveyList
        End Function
    End Class

End Namespace
