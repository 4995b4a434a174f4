Imports Brinofen.Common.Data
Imports RENVATEC.Utilities


Namespace BaseSystem.Characteristics
    ''' <summary>
    ''' CharacteristicValuePropertyValueList holds a collection of the CharacteristicValuePropertyValues
    ''' </summary>
    <Serializable()> _
    Public Class CharacteristicValuePropertyValueList
        Inherits System.Collections.Generic.List(Of CharacteristicValuePropertyValue)

        ''' <summary>
        ''' A null constructor to allow the list to be populated by
        ''' an object factory.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Variation of the constructor that populates the collection
        ''' from the reader and closes the reader afterwards
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Variation of the constructor that populates the collection
        ''' from the reader and closes the reader if closeAfterRead is True
        ''' </summary>
        Public Sub New( _
            ByVal reader As IDataReader, _
            ByVal closeAfterRead As Boolean)

            ' Each element reads the current row with closeAfterRead False, leaving the reader
            ' open for the next Read. No rows gives an empty list.
            Try
                While (reader.Read())
                    Me.Add(New CharacteristicValuePropertyValue(reader, False))
                End While
            Finally
                ' Close is skipped when the reader is already closed, and also when closeAfterRead is
                ' False so the caller keeps it.
                If Not reader.IsClosed Then
                    If (closeAfterRead) Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Convert to a list of EntityBase references to allow
        ''' conversion between different collection semantics
        ''' </summary>
        Public Function ToBaseList() As System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)
            ' The new list holds the same element objects, so a change to an element shows in
            ' both.
            Return New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
        End Function

        ''' <summary>
        ''' Create an IDataReader to allow bulk insert of the entire collection
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of CharacteristicValuePropertyValue)
            ' The reader's columns come from ReaderPropertyInformation, which here is the full
            ' PropertyInformation.
            Return New MxBusinessObjectDataReader(Of CharacteristicValuePropertyValue)(Me, CharacteristicValuePropertyValue.ReaderPropertyInformation)
        End Function

        ''' <summary>
        ''' Safely copy the list to another list
        ''' </summary>
        Public Function Copy() As CharacteristicValuePropertyValueList
            Dim newList As New CharacteristicValuePropertyValueList()

            For Each item As CharacteristicValuePropertyValue In Me
                ' A copy constructor per element gives independent objects.
                newList.Add(New CharacteristicValuePropertyValue(item))
            Next

            Return newList
        End Function


    End Class
End Namespace
