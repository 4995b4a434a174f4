' Loads a PosUpdateSetting from every remaining row of a data reader into a list. The list can be
' exposed as base business objects or as a reader over the properties PosUpdateSetting lists for
' readers.
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace BaseSystem.Polling

    <Serializable()>
    Public Class PosUpdateSettingList
        Inherits List(Of PosUpdateSetting)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            MyBase.New()
            Try
                While reader.Read()
                    ' False stops each item closing the reader, so the loop can keep reading;
                    ' closing happens once in the Finally block.
                    Me.Add(New PosUpdateSetting(reader, False))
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
            Return New List(Of MxBusinessObject)(Me.ToArray)
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of PosUpdateSetting)
            Return New MxBusinessObjectDataReader(Of PosUpdateSetting)(Me, PosUpdateSetting.ReaderPropertyInformation)
        End Function
    End Class

End Namespace
