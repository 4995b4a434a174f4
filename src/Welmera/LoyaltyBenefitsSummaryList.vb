' Holds LoyaltyBenefitsSummary entities, filled from an existing sequence, from every row of a
' data reader or from every row of a DataTable. The list can then be turned back into a
' business-object reader over its items, or copied into a list typed as EntityBase.
Imports System
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Validation
Imports RENVATEC.Utilities

Namespace Welmera

    <Serializable()> _
    Public Class LoyaltyBenefitsSummaryList
        Inherits List(Of LoyaltyBenefitsSummary)

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of LoyaltyBenefitsSummary))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub 'New

        ''' <summary>
        ''' Each Read moves to the next row before its element is built with closeAfterRead False.
        ''' The Finally block closes the reader only when closeAfterRead is True, even if a row
        ''' fails.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()

            Try
                Do While reader.Read()
                    Me.Add(New LoyaltyBenefitsSummary(reader, False))
                Loop
            Finally
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try

        End Sub 'New

        ''' <summary>
        ''' Builds one element per row, in table order, through the row constructor. No reader is
        ''' involved, so nothing needs closing, and an empty table gives an empty list.
        ''' </summary>
        Public Sub New(ByVal table As DataTable)

            MyBase.New()
            For Each row As DataRow In table.Rows()
                Me.Add(New LoyaltyBenefitsSummary(row))
            Next
        End Sub

#End Region

        Public Function ToBaseList() As List(Of EntityBase)

            Return New List(Of EntityBase)(Me.ToArray())

        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of LoyaltyBenefitsSummary)

            Return New MxBusinessObjectDataReader(Of LoyaltyBenefitsSummary)(Me, LoyaltyBenefitsSummary.ReaderPropertyInformation)

        End Function

    End Class
End Namespace
