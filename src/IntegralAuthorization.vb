' Holds one set of authorization values as a business object: a token, company, division,
' department, employee ID and password. A companion list type loads these objects from a data
' reader. An instance can be built from explicit values, from the current row of an IDataReader,
' from an IDictionary, or by copying another instance. Every property setter drops the cached
' Items dictionary, so Items is rebuilt from the current fields the next time it is read. The list
' type steps through the rows itself and tells each row constructor not to close the reader, then
' closes it once at the end.
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common


<Serializable()> _
Public Class IntegralAuthorization
    Inherits Brinofen.BusinessObjects.MxBusinessObject

#Region "Fields"

    Private _token As Guid
    Private _companyID As String
    Private _divisionID As String
    Private _departmentID As String
    Private _employeeID As String
    Private _employeePassword As String

    ''' <summary>
    ''' Created the first time Empty is read; after that the same object is handed to every caller.
    ''' </summary>
    Private Shared _empty As IntegralAuthorization
    ''' <summary>
    ''' Cache of field values built by Items. Nothing means it must be rebuilt, which is why every
    ''' setter clears it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region


#Region "Properties"

    Public Property token() As Guid
        Get
            Return _token
        End Get
        Set(ByVal value As Guid)
            _token = value
            ' Clearing the cache instead of updating it keeps Items in step with the fields; every
            ' other setter follows the same rule.
            _items = Nothing
        End Set
    End Property

    Public Property companyID() As String
        Get
            Return _companyID
        End Get
        Set(ByVal value As String)
            _companyID = value
            _items = Nothing
        End Set
    End Property

    Public Property divisionID() As String
        Get
            Return _divisionID
        End Get
        Set(ByVal value As String)
            _divisionID = value
            _items = Nothing
        End Set
    End Property

    Public Property departmentID() As String
        Get
            Return _departmentID
        End Get
        Set(ByVal value As String)
            _departmentID = value
            _items = Nothing
        End Set
    End Property

    Public Property employeeID() As String
        Get
            Return _employeeID
        End Get
        Set(ByVal value As String)
            _employeeID = value
            _items = Nothing
        End Set
    End Property

    Public Property employeePassword() As String
        Get
            Return _employeePassword
        End Get
        Set(ByVal value As String)
            _employeePassword = value
            _items = Nothing
        End Set
    End Property

#End Region
    Public Sub New()

    End Sub

    Public Sub New(ByVal token As Guid, ByVal companyID As String, ByVal divisionID As String, ByVal departmentID As String, ByVal employeeID As String, ByVal employeePassword As String)
        _token = token
        _companyID = companyID
        _divisionID = divisionID
        _departmentID = departmentID
        _employeeID = employeeID
        _employeePassword = employeePassword
    End Sub

    ''' <summary>
    ''' Reads the reader's current row, so the caller must already have called Read. Each missing
    ''' value falls back to the default passed to the helper: Nothing for the strings, and
    ''' Guid.Empty for the token because Nothing for a Guid is its zero value. Pass False for
    ''' closeAfterRead when more rows will be read, as the list type does.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _token = MxDataUtility.TryGetValueFromReader(Of Guid)(reader, "token", Nothing)
        _companyID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "companyID", Nothing)
        _divisionID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "divisionID", Nothing)
        _departmentID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "departmentID", Nothing)
        _employeeID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "employeeID", Nothing)
        _employeePassword = MxDataUtility.TryGetValueFromReader(Of String)(reader, "employeePassword", Nothing)

        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Unlike the reader constructor, missing string keys fall back to String.Empty rather than
    ''' Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _token = MxDataUtility.TryGetValueFromDictionary(Of Guid)(dictionary, "token", Nothing)
        _companyID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "companyID", String.Empty)
        _divisionID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "divisionID", String.Empty)
        _departmentID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "departmentID", String.Empty)
        _employeeID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "employeeID", String.Empty)
        _employeePassword = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "employeePassword", String.Empty)

    End Sub

    ''' <summary>
    ''' Copies through the property setters, which also clear the cache. The values are strings and
    ''' a Guid, so the copy shares no changeable state with source.
    ''' </summary>
    Public Sub New(ByVal source As IntegralAuthorization)
        token = source.token
        companyID = source.companyID
        divisionID = source.divisionID
        departmentID = source.departmentID
        employeeID = source.employeeID
        employeePassword = source.employeePassword

    End Sub


#Region "Methods"
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built on first read and reused until a setter clears it. The dictionary holds the
            ' values from the moment it was built, so a dictionary obtained before a change keeps
            ' the old values.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("token", _token)
                _items.Add("companyID", _companyID)
                _items.Add("divisionID", _divisionID)
                _items.Add("departmentID", _departmentID)
                _items.Add("employeeID", _employeeID)
                _items.Add("employeePassword", _employeePassword)
            End If
            Return _items
        End Get
    End Property

    Public Shared ReadOnly Property Empty() As IntegralAuthorization
        Get
            ' Every field is set explicitly, and the strings become String.Empty rather than
            ' staying Nothing as they would on a bare new instance.
            If _empty Is Nothing Then
                Dim emptyInstance As New IntegralAuthorization
                With emptyInstance
                    .token = Guid.Empty
                    .companyID = String.Empty
                    .divisionID = String.Empty
                    .departmentID = String.Empty
                    .employeeID = String.Empty
                    .employeePassword = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property


#End Region

End Class

<Serializable()> _
Public Class IntegralAuthorizationList
    Inherits List(Of IntegralAuthorization)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()

        ' Each row constructor gets False so the reader stays open for the next Read. An empty
        ' result adds nothing, and the reader is still closed afterwards.
        While reader.Read()
            Me.Add(New IntegralAuthorization(reader, False))
        End While

        If Not reader.IsClosed Then reader.Close()
    End Sub

    ''' <summary>
    ''' The new list holds the same IntegralAuthorization instances, typed as their base class.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function
End Class
