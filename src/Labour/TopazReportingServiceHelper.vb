' Holds an entity name that defaults to an empty string and a FullUserList that starts as a new
' instance. Both can be read and replaced through properties.
Namespace Labour
    Public Class TopazReportingServiceHelper

        Private _entityName As String = ""
        Private _userList As New FullUserList

        Public Property EntityName As String
            Get
                Return _entityName
            End Get
            Set(Value As String)
                _entityName = Value
            End Set
        End Property

        Public Property UserList As FullUserList
            Get
                Return _userList
            End Get
            Set(Value As FullUserList)
                _userList = Value
            End Set
        End Property

    End Class
End Namespace
