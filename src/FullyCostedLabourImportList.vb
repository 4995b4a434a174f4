''' <summary>
''' Loads FullyCostedLabourImport records from an IDataReader into a serializable list, closing the
''' reader afterward unless closeAfterRead is False. The list can then be handed on as a base-entity
''' list, as a reader over its items, or as a copy.
''' </summary>
<Serializable()> _
    Public Class FullyCostedLabourImportList
        Inherits List(Of FullyCostedLabourImport)


        Public Sub New()

        End Sub

        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            'Loops through every record to add each FullyCostedLabourImport into the list
            Try
                While reader.Read
                    Dim item As New FullyCostedLabourImport(reader, False)
                    Me.Add(item)
                End While
            Finally
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub


        Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
            Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
        End Function

        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of FullyCostedLabourImport)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of FullyCostedLabourImport)(Me, FullyCostedLabourImport.ReaderPropertyInformation)
        End Function

        ''' <summary>
        ''' Each element goes through the FullyCostedLabourImport constructor that takes an existing
        ''' item, so the returned list holds new element objects rather than the same references. An
        ''' empty list yields an empty copy.
        ''' </summary>
        Public Function Copy() As FullyCostedLabourImportList
            Dim ret As New FullyCostedLabourImportList
            For Each item As FullyCostedLabourImport In Me
                ret.Add(New FullyCostedLabourImport(item))
            Next
            Return ret
        End Function

    End Class
