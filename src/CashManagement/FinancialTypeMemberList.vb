' Holds FinancialTypeMember objects in a generic List, which can be filled by reading every
' remaining row of a data reader. It can hand its contents on either as a separate list of
' EntityBase or as a business-object data reader over the members' reader properties.
Namespace CashManagement
    ''' <summary>
   ''' A List implementation for the <see cref="FinancialTypeMember"/> objects.
    ''' </summary>
    <Serializable()> _
    Public Class FinancialTypeMemberList
        Inherits System.Collections.Generic.List(Of FinancialTypeMember)

#Region "Constructors"

        Public Sub New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of FinancialTypeMember))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Each row is passed to FinancialTypeMember with False, so the item constructor leaves the
        ''' reader open for the next Read. The Finally closes the reader even if an item constructor
        ''' throws, but only when closeAfterRead is True and the reader is still open.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read
                    Me.Add(New FinancialTypeMember(reader, False))
                End While
            Finally
                If Not reader.IsClosed Then
                    If closeAfterRead Then reader.Close()
                End If
            End Try
        End Sub
#End Region

#Region "Methods"
        ''' <summary>
        ''' Transforms the list to a typed list of Brinofen.Common.Domain.EntityBase
        ''' </summary>
        ''' <returns>Returns a list of Brinofen.Common.Domain.EntityBase.</returns>
        Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
            ' Copies through ToArray, so the returned list is separate: adding or removing items
            ' there does not change this list, although the item objects themselves are shared.
            Return New List(Of Brinofen.Common.Domain.EntityBase)(ToArray)
        End Function
        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of FinancialTypeMember)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of FinancialTypeMember)(Me, FinancialTypeMember.ReaderPropertyInformation)
        End Function
#End Region

    End Class
End Namespace
