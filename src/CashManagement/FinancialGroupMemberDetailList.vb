' Builds a list of FinancialGroupMemberDetail objects, one per IDataReader row, and offers it as a
' base-typed list or wrapped in a data reader.
Imports System
Imports System.Data
Imports RENVATEC.Utilities

Namespace CashManagement
    <Serializable()> _
    Public Class FinancialGroupMemberDetailList
        Inherits List(Of FinancialGroupMemberDetail)

#Region " Constructors "
        Public Sub New()

        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Items are built with closeAfterRead False so they do not close the reader mid-loop.
        ''' Finally closes it, even if a row throws, only when asked and still open.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read()
                    MyBase.Add(New FinancialGroupMemberDetail(reader, False))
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
        ''' Array covariance lets the ToArray result fill the EntityBase list, which holds the same
        ''' object references.
        ''' </summary>
        Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
            Dim ret As New List(Of Brinofen.Common.Domain.EntityBase)
            ret.AddRange(Me.ToArray())
            Return ret
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of FinancialGroupMemberDetail)
            Return New MxBusinessObjectDataReader(Of FinancialGroupMemberDetail)(Me, FinancialGroupMemberDetail.ReaderPropertyInformation())
        End Function
#End Region

    End Class
End Namespace
