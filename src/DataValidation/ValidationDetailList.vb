' Collects ValidationDetail records by reading a multi-row reader, and can hand them back as
' base-typed entities or as a reader over the property set that
' ValidationDetail.ReaderPropertyInformation supplies.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Namespace DataValidation

    <Serializable()> _
    Public Class ValidationDetailList
        Inherits System.Collections.Generic.List(Of ValidationDetail)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of ValidationDetail))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As System.Data.IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' ValidationDetail(reader, False) reads only the current row and leaves the reader open.
        ''' Finally closes the reader once, only when closeAfterRead is True and it is still open,
        ''' including after an exception. An empty result gives an empty list.
        ''' </summary>
        Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read
                    MyBase.Add(New ValidationDetail(reader, False))
                End While
            Finally
                If Not reader.IsClosed Then
                    If closeAfterRead Then reader.Close()
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Copies the references into a new list, so the records are shared between both lists.
        ''' </summary>
        Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
            Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of ValidationDetail)
            Return New MxBusinessObjectDataReader(Of ValidationDetail)(Me, ValidationDetail.ReaderPropertyInformation)
        End Function

    End Class

End Namespace
