' Loads Localisation objects from an IDataReader, one per row. It also offers a business-object
' list sharing the same items, a reader wrapper over the items, and a field-by-field copy.
Imports RENVATEC.Utilities

<Serializable()> _
Public Class LocalisationList
    Inherits List(Of Localisation)

#Region "Constructors"
    Public Sub New()
    End Sub
    Public Sub New(reader As Data.IDataReader, Optional closeAfterRead As Boolean = True)
        Try
            Do While reader.Read
                ' Passing False keeps each row's constructor from closing the reader before the
                ' next Read.
                Me.Add(New Localisation(reader, False))
            Loop
        Finally
            ' Runs even if a row fails, and closes the reader only when closeAfterRead is True and
            ' it is still open.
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
    Public Function CreateReader() As MxBusinessObjectDataReader(Of Localisation)
        Return New MxBusinessObjectDataReader(Of Localisation)(Me, Localisation.ReaderPropertyInformation)
    End Function

    Public Function Copy() As LocalisationList
        Dim result As New LocalisationList
        For Each item As Localisation In Me
            result.Add(New Localisation(item))
        Next
        Return result
    End Function
#End Region

End Class
