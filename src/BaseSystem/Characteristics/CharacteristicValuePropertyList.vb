Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Namespace BaseSystem.Characteristics
    ''' <summary>
    ''' CharacteristicValuePropertyList holds a collection of the CharacteristicValuePropertys
    ''' </summary>
    <Serializable()> _
    Public Class CharacteristicValuePropertyList
        Inherits System.Collections.Generic.List(Of CharacteristicValueProperty)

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
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            ' Each element reads the row just advanced to. closeAfterRead is False so the reader
            ' stays open for the next Read. An empty result gives an empty list.
            Try
                While reader.Read()
                    Me.Add(New CharacteristicValueProperty(reader, False))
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
            ' Copies references only, so the new list shares the same element objects.
            Return New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
        End Function

        ''' <summary>
        ''' Create an IDataReader to allow bulk insert of the entire collection
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of CharacteristicValueProperty)
            ' The reader is built over this list, and its columns come from
            ' ReaderPropertyInformation.
            Return New MxBusinessObjectDataReader(Of CharacteristicValueProperty)(Me, CharacteristicValueProperty.ReaderPropertyInformation)
        End Function

        ''' <summary>
        ''' Safely copy the list to another list
        ''' </summary>
        Public Function Copy() As CharacteristicValuePropertyList
            Dim newList As New CharacteristicValuePropertyList()
            For Each item As CharacteristicValueProperty In Me
                ' Each element goes through the copy constructor, so the new list holds separate
                ' objects.
                newList.Add(New CharacteristicValueProperty(item))
            Next

            Return newList
        End Function


    End Class
End Namespace
