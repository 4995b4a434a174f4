' Collects SalesItemBudget items read row by row from an IDataReader, then hands them back either
' as an MxBusinessObject list or as a new data reader over the items.
Imports System.Data

Namespace Accounting
#Region "SalesItemBudgetList Class"
    <System.Serializable()> _
    Public Class SalesItemBudgetList
        Inherits Collections.Generic.List(Of SalesItemBudget)
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' The Finally block closes the reader even if building an item throws, unless
        ''' closeAfterRead is False or the reader is already closed.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            Try
                While reader.Read()
                    Me.Add(New SalesItemBudget(reader, False))
                End While
            Finally
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
            ' Copies the items through an array, so later adds to either list leave the other
            ' unchanged.
            Return New List(Of MxBusinessObject)(Me.ToArray)
        End Function

        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of SalesItemBudget)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of SalesItemBudget)(Me, SalesItemBudget.ReaderPropertyInformation())
        End Function

    End Class

#End Region

End Namespace
