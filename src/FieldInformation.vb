' Serializable record that pairs a field's name and title with its System.Type, filled either
' through the three read-write properties or in one step by the three-argument constructor.
Imports System

<Serializable()> _
Public Class FieldInformation

#Region " Instance Variables " 

    Private _name As String
    Private _dataType As Type
    Private _title As String

#End Region

#Region " Public Properties "

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    Public Property DataType() As Type
        Get
            Return _dataType
        End Get
        Set(ByVal value As Type)
            _dataType = value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            _title = value
        End Set
    End Property

#End Region

#Region " Constructors "

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Parameters come in the order name, title, dataType, which is not the order the properties
    ''' are declared in, so positional callers must follow this signature.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal title As String, ByVal dataType As Type)

        _name = name
        _title = title
        _dataType = dataType

    End Sub

#End Region

End Class
