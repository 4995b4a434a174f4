' Holds EmployeeAbsence objects. It can fill them from a data reader row by row, and can convert
' them to a base business-object list, a data reader, or a new list of copied items.
Imports RENVATEC.Utilities
Imports System.Data

Namespace Labour
<Serializable()> _
Public Class EmployeeAbsenceList

    Inherits List(Of EmployeeAbsence)

    Public Sub New()

    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        Try
            Do While reader.Read
                [Add](New EmployeeAbsence(reader, False))
            Loop
        Finally
            ' The reader is closed even when loading a row throws. Passing closeAfterRead = False
            ' leaves it open for the caller.
            If Not reader.IsClosed AndAlso closeAfterRead Then
                reader.Close()
            End If
        End Try

    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of EmployeeAbsence)
        Return New MxBusinessObjectDataReader(Of EmployeeAbsence)(Me, EmployeeAbsence.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' The result holds new EmployeeAbsence objects built by the copy constructor, so adding to or
    ''' removing from either list leaves the other unchanged.
    ''' </summary>
    Public Function Copy() As EmployeeAbsenceList
        Dim result As New EmployeeAbsenceList
        For Each emp As EmployeeAbsence In Me
            result.Add(New EmployeeAbsence(emp))
        Next
        Return result
    End Function

End Class
End Namespace
