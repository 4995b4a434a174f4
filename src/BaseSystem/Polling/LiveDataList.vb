' Turns each row of a data reader into a LiveData object in a list. The list can be handed back as
' base business objects, or wrapped in a reader built from LiveData's reader property set.
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace BaseSystem.Polling

    <Serializable()>
    Public Class LiveDataList
        Inherits List(Of LiveData)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            MyBase.New()
            Try
                While reader.Read()
                    Me.Add(New LiveData(reader, False))
                End While
            Finally
                ' Runs even when a row fails, so the reader is still closed then unless the caller
                ' asked to keep it open.
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
            Return New List(Of MxBusinessObject)(Me.ToArray)
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of LiveData)
            Return New MxBusinessObjectDataReader(Of LiveData)(Me, LiveData.ReaderPropertyInformation)
        End Function

    End Class

End Namespace
