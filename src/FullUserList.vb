''' <summary>
''' Holds FullUser records as a list, built by reading every row of a data reader. It offers a
''' linear search by employee id and conversion either to an EntityBase list or to a business-object
''' data reader.
''' </summary>
<Serializable()> _
Public Class FullUserList
    Inherits List(Of FullUser)

    ''' <summary>
    ''' Scans in list order and returns the first user whose id matches, or Nothing if none does.
    ''' </summary>
    Public Function FindFirstByEmployeeId(ByVal employeeId As Int64) As FullUser
        For Each user In Me
            If user.EmployeeID = employeeId Then
                Return user
            End If
        Next
        Return Nothing
    End Function

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        Try
            While reader.Read()
                Me.Add(New FullUser(reader, False))
            End While
        Finally
            ' Runs even when a row fails to load. The reader is closed only if closeAfterRead is
            ' set, so the one-argument constructor closes it and the caller of this overload may
            ' keep it open.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        ' Builds a separate list from an array snapshot. Adding or removing items in either list
        ' later does not affect the other.
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of FullUser)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of FullUser)(Me, FullUser.ReaderPropertyInformation())
    End Function

End Class
