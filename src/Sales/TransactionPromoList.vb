' Collects TransactionPromo entities from a sequence or from every remaining row of an
' IDataReader. It returns them as a List(Of EntityBase) or as an MxBusinessObjectDataReader built
' with TransactionPromo.ReaderPropertyInformation.
Imports Brinofen.Common.Domain

Namespace Sales
    <Serializable()> _
    Public Class TransactionPromoList
        Inherits List(Of TransactionPromo)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of TransactionPromo))
            MyBase.New(collection)
        End Sub

        ''' <summary>
        ''' Closes the reader after the last row by default.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Passes closeAfterRead False to each entity so the reader stays usable for the next Read.
        ''' The Finally closes it only when asked and still open, also on an exception. Zero rows
        ''' give an empty list.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()
            Try
                While reader.Read
                    MyBase.Add(New TransactionPromo(reader, False))
                End While
            Finally
                If reader.IsClosed = False Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Separate list holding the same entities; changing its membership leaves this list as is.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(ToArray)
        End Function

        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionPromo)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionPromo)(Me, TransactionPromo.ReaderPropertyInformation())
        End Function

    End Class
End Namespace
