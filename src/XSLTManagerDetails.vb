' Data record with five fields that can be built from constructor arguments, the current row of a
' data reader, or a dictionary. Each property setter clears the cached Items dictionary, and Items
' rebuilds it from the fields on the next read, so the dictionary reflects the fields after any
' setter call. A shared Empty instance supplies placeholder values.
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

<Serializable()>
Public Class XSLTManagerDetails
    Inherits MxBusinessObject

    ''' <summary>
    ''' IDs use Long.MinValue as their not-set value in the reader, dictionary and Empty paths.
    ''' </summary>
    Private _xSLTManagerDetailsID As Long
    Private _xSLTManagerID As Long
    Private _name As String
    Private _type As String
    Private _testValue As String

    Public Property XSLTManagerDetailsID() As Long
        Get
            Return _xSLTManagerDetailsID
        End Get
        Set(ByVal value As Long)
            _xSLTManagerDetailsID = value
            ' Dropping the cache here is what keeps Items from returning stale values; a new
            ' property needs the same line.
            _items = Nothing
        End Set
    End Property

    Public Property XSLTManagerID() As Long
        Get
            Return _xSLTManagerID
        End Get
        Set(ByVal value As Long)
            _xSLTManagerID = value
            _items = Nothing
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
            _items = Nothing
        End Set
    End Property

    Public Property Type() As String
        Get
            Return _type
        End Get
        Set(ByVal value As String)
            _type = value
            _items = Nothing
        End Set
    End Property

    Public Property TestValue() As String
        Get
            Return _testValue
        End Get
        Set(ByVal value As String)
            _testValue = value
            _items = Nothing
        End Set
    End Property


#Region "Constructors"


    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal xSLTManagerDetailsID As Long, ByVal xSLTManagerID As Long, ByVal name As String, ByVal type As String, ByVal testValue As String)

        _xSLTManagerDetailsID = xSLTManagerDetailsID
        _xSLTManagerID = xSLTManagerID
        _name = name
        _type = type
        _testValue = testValue
    End Sub

    ''' <summary>
    ''' Reads the reader's current row without calling Read, so the caller must already have
    ''' advanced it; list constructors pass False to keep the reader open for the next row. Missing
    ''' columns give Long.MinValue for IDs and Nothing for strings.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _xSLTManagerDetailsID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "XSLTManagerDetailsID", Long.MinValue)
        _xSLTManagerID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "XSLTManagerID", Long.MinValue)
        _name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
        _type = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Type", Nothing)
        _testValue = MxDataUtility.TryGetValueFromReader(Of String)(reader, "TestValue", Nothing)
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Unlike the reader constructor, missing string keys here default to String.Empty rather than
    ''' Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _xSLTManagerDetailsID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "XSLTManagerDetailsID", Long.MinValue)
        _xSLTManagerID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "XSLTManagerID", Long.MinValue)
        _name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
        _type = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Type", String.Empty)
        _testValue = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "TestValue", String.Empty)
    End Sub

#End Region

    Private _items As Dictionary(Of String, Object)

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built lazily with one fixed key per field; later edits to the returned dictionary do
            ' not change the fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)()
                _items.Add("XSLTManagerDetailsID", _xSLTManagerDetailsID)
                _items.Add("XSLTManagerID", _xSLTManagerID)
                _items.Add("Name", _name)
                _items.Add("Type", _type)
                _items.Add("TestValue", _testValue)
            End If
            Return _items
        End Get
    End Property

    Private Shared _empty As XSLTManagerDetails

    Public Shared ReadOnly Property Empty() As XSLTManagerDetails
        Get
            ' Created on first access through the setters and then reused; as one shared instance,
            ' a change to its properties is seen by every later caller of Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New XSLTManagerDetails
                With emptyInstance
                    .XSLTManagerDetailsID = Long.MinValue
                    .XSLTManagerID = Long.MinValue
                    .Name = String.Empty
                    .Type = String.Empty
                    .TestValue = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

End Class
