' Holds one account class row, made of an integer ID, a code exposed as kd and a description. A
' row can be built from a data reader row, a dictionary, explicit values or another instance.
' Every setter clears the cached Items dictionary, so the next read of Items rebuilds it from the
' current fields. Empty hands out one shared instance whose ID is Integer.MinValue and whose
' strings are empty.
Imports RENVATEC.Utilities
<Serializable()> _
Public Class AccountClass
    Inherits MxBusinessObject

#Region " Private Fields "

    Private _accountClassID As Integer
    Private _accountClass As String
    Private _accountClassDesc As String

    ''' <summary>
    ''' Created on the first read of Empty and returned by every later read, so all callers share
    ''' the same object.
    ''' </summary>
    Private Shared _empty As AccountClass

    ''' <summary>
    ''' Cache behind Items; Nothing means it must be rebuilt from the fields.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Contructors "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal accountClassID As Integer, _
                   ByVal accountClass As String, _
                   ByVal accountClassDesc As String)
        _accountClassID = accountClassID
        _accountClass = accountClass
        _accountClassDesc = accountClassDesc
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is already positioned on, so the caller must have called Read
    ''' first. When TryGetValueFromReader falls back, the ID becomes Integer.MinValue and the
    ''' strings become Nothing. Pass False for closeAfterRead when more rows will follow.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, _
                    Optional ByVal closeAfterRead As Boolean = True)
        _accountClassID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "AccountClassID", Integer.MinValue)
        _accountClass = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AccountClass", Nothing)
        _accountClassDesc = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AccountClassDesc", Nothing)
        If (closeAfterRead) Then reader.Close()
    End Sub

    ''' <summary>
    ''' Here absent strings fall back to String.Empty rather than Nothing, so this path and the
    ''' reader path can give different values for the same missing field.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _accountClassID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "AccountClassID", Integer.MinValue)
        _accountClass = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AccountClass", String.Empty)
        _accountClassDesc = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AccountClassDesc", String.Empty)
    End Sub

    ''' <summary>
    ''' Copies through the property setters, each of which also clears _items.
    ''' </summary>
    Public Sub New(ByVal source As AccountClass)
        Me.AccountClassID = source.AccountClassID
        Me.kd = source.kd
        Me.AccountClassDesc = source.AccountClassDesc
    End Sub

#End Region

#Region " Public Properties "

    Public Property AccountClassID() As Integer
        Get
            Return _accountClassID
        End Get
        Set(ByVal value As Integer)
            _accountClassID = value
            _items = Nothing
        End Set
    End Property

    Public Property kd() As String
        Get
            Return _accountClass
        End Get
        Set(ByVal value As String)
            _accountClass = value
            _items = Nothing
        End Set
    End Property

    Public Property AccountClassDesc() As String
        Get
            Return _accountClassDesc
        End Get
        Set(ByVal value As String)
            _accountClassDesc = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Public Methods "
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built once and reused until a setter clears it; the key "AccountClass" holds the
            ' value that is exposed as kd.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("AccountClassID", _accountClassID)
                _items.Add("AccountClass", _accountClass)
                _items.Add("AccountClassDesc", _accountClassDesc)
            End If
            Return _items
        End Get
    End Property
#End Region

#Region " Shared Public Methods"

    Public Shared ReadOnly Property Empty() As AccountClass
        Get
            If (_empty Is Nothing) Then
                Dim emptyInstance As New AccountClass
                With emptyInstance
                    .AccountClassID = Integer.MinValue
                    .kd = String.Empty
                    .AccountClassDesc = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

End Class
