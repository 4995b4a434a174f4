' Loads TrainingQualification rows from a data reader and offers a base-type list, a data reader
' over the items, and a copy whose items are new instances.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain


<Serializable()> _
Public Class TrainingQualificationList
    Inherits List(Of TrainingQualification)

#Region "constructors and initialisation"

    Public Sub New()
        ' intentionally left blank
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' The Finally block runs even when a row fails, but it closes the reader only if
        ' closeAfterRead is True; with False the caller keeps ownership and must close it.
        Try
            While reader.Read
                Me.Add(New TrainingQualification(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    Public Function ToBaseList() As Generic.List(Of EntityBase)
        Return New Generic.List(Of EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of TrainingQualification)
        Return New MxBusinessObjectDataReader(Of TrainingQualification)(Me, TrainingQualification.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Each item is rebuilt through the copy constructor, so editing the copy leaves the original
    ''' items untouched.
    ''' </summary>
    Public Function Copy() As TrainingQualificationList
        Dim result As New TrainingQualificationList
        For Each qualification As TrainingQualification In Me
            result.Add(New TrainingQualification(qualification))
        Next
        Return result
    End Function
#End Region

End Class
