' CharacteristicValueList collects CharacteristicValue rows read one by one from an IDataReader,
' passing False as each item's second argument just as the sibling lists do. The Finally block
' closes the reader when asked and still open, even if a row fails. Copy builds new items through
' the CharacteristicValue copy constructor, while ToBusinessObjectList shares the same references.
Imports RENVATEC.Utilities

Namespace BaseSystem.Characteristics

    <Serializable()> _
    Public Class CharacteristicValueList
        Inherits List(Of CharacteristicValue)

        Public Sub New()
        End Sub

        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            Try
                While reader.Read
                    Me.Add(New CharacteristicValue(reader, False))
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

        Public Function CreateReader() As MxBusinessObjectDataReader(Of CharacteristicValue)
            Return New MxBusinessObjectDataReader(Of CharacteristicValue)(Me, CharacteristicValue.ReaderPropertyInformation)
        End Function

        ''' <summary>
        ''' Changing an item in the returned list does not affect the original list's items.
        ''' </summary>
        Public Function Copy() As CharacteristicValueList
            Dim copiedList As New CharacteristicValueList
            For Each item As CharacteristicValue In Me
                copiedList.Add(New CharacteristicValue(item))
            Next
            Return copiedList
        End Function

    End Class

End Namespace
