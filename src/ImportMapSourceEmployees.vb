' Holds four values as a serializable MxBusinessObject: an import map source ID, an import entity
' ID, a source employee code and a user ID. They can come from a reader row, a dictionary, another
' instance or direct arguments. Each setter clears the cached Items dictionary so it is rebuilt on
' the next read. Empty hands out one shared instance of sentinel values, and PropertyInformation
' names the four properties via reflection.
Imports System.ComponentModel.DataAnnotations
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports System.Reflection

<Serializable()> _
Public Class ImportMapSourceEmployees
    Inherits MxBusinessObject

#Region "ImportMapSourceEmployees properties"

    ''' <summary>
    ''' Hidden from the debugger so the variables window shows each value once, via its property.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _importMapSourceID As Long

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _importEntityID As Long

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sourceEmployeeCode As String

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _userID As Long

    Public Overridable Property ImportMapSourceID() As Long
        Get
            Return _importMapSourceID
        End Get
        Set(ByVal value As Long)
            _importMapSourceID = value
            ' Invalidates the Items snapshot; every setter in this class does the same.
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ImportEntityID() As Long
        Get
            Return _importEntityID
        End Get
        Set(ByVal value As Long)
            _importEntityID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SourceEmployeeCode() As String
        Get
            Return _sourceEmployeeCode
        End Get
        Set(ByVal value As String)
            _sourceEmployeeCode = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property UserID() As Long
        Get
            Return _userID
        End Get
        Set(ByVal value As Long)
            _userID = value
            _items = Nothing
        End Set
    End Property
#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal importMapSourceID As Long, ByVal importEntityID As Long, ByVal sourceEmployeeCode As String, ByVal userID As Long)
        _importMapSourceID = importMapSourceID

        _importEntityID = importEntityID

        _sourceEmployeeCode = sourceEmployeeCode

        _userID = userID

    End Sub

    ''' <summary>
    ''' Reads the reader's current row without calling Read, so moving the reader to a row is the
    ''' caller's job.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _importMapSourceID = MxDataUtility.TryGetValueFromReader(reader, "ImportMapSourceID", Long.MinValue)

        _importEntityID = MxDataUtility.TryGetValueFromReader(reader, "ImportEntityID", Long.MinValue)

        ' The reader default for the code is Nothing, while the dictionary constructor and Empty
        ' use String.Empty, so an absent code ends up as one or the other depending on where it
        ' was loaded from.
        _sourceEmployeeCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SourceEmployeeCode", Nothing)

        _userID = MxDataUtility.TryGetValueFromReader(reader, "UserID", Long.MinValue)
        ' True by default, which suits a single-row result; code that builds many objects from one
        ' reader must pass False or the reader closes after the first object.
        If closeAfterRead Then
            'close the reader
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _importMapSourceID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ImportMapSourceID", Long.MinValue)

        _importEntityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ImportEntityID", Long.MinValue)

        ' Keys are the same strings Items writes, so an Items dictionary can be fed back here to
        ' rebuild an instance with the same four values.
        _sourceEmployeeCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "SourceEmployeeCode", String.Empty)

        _userID = MxDataUtility.TryGetValueFromDictionary(dictionary, "UserID", Long.MinValue)

    End Sub

    Public Sub New(ByVal source As ImportMapSourceEmployees)
        ' Copies go through the setters, each clearing _items, which is already Nothing on a new
        ' object.
        Me.ImportMapSourceID = source.ImportMapSourceID

        Me.ImportEntityID = source.ImportEntityID

        Me.SourceEmployeeCode = source.SourceEmployeeCode

        Me.UserID = source.UserID

    End Sub
#End Region

#Region "Dictionary of property values"
    'a dictionary of values

    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Rebuilt only when a setter has cleared it; a caller holding an earlier returned
            ' dictionary keeps the old snapshot after a later set.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                'now add the values

                _items.Add("ImportMapSourceID", _importMapSourceID)

                _items.Add("ImportEntityID", _importEntityID)

                _items.Add("SourceEmployeeCode", _sourceEmployeeCode)

                _items.Add("UserID", _userID)

            End If
            Return _items
        End Get
    End Property
#End Region

#Region "Empty Class for Update method "
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ImportMapSourceEmployees
    Public Shared ReadOnly Property [Empty]() As ImportMapSourceEmployees
        Get
            ' A single instance, created on first access; each ID is Long.MinValue, the same
            ' numeric default the loading constructors pass.
            If _empty Is Nothing Then
                Dim emptyInstance As New ImportMapSourceEmployees

                With emptyInstance
                    .ImportMapSourceID = Long.MinValue

                    .ImportEntityID = Long.MinValue

                    .SourceEmployeeCode = String.Empty

                    .UserID = Long.MinValue

                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region

#Region "Property Information"

    Public Overloads Shared Function PropertyInformation() As PropertyInfoCollection
        Dim info As PropertyInfoCollection = New PropertyInfoCollection()
        Dim objType As Type = GetType(ImportMapSourceEmployees)

        ' The order of these adds fixes the order of the collection; a renamed property must be
        ' updated here, since GetProperty returns Nothing for an unknown name.
        info.Add(objType.GetProperty("ImportMapSourceID"))

        info.Add(objType.GetProperty("ImportEntityID"))

        info.Add(objType.GetProperty("SourceEmployeeCode"))

        info.Add(objType.GetProperty("UserID"))

        Return info
    End Function

    Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Returns the same four-property list, so reader metadata matches PropertyInformation
        ' exactly.
        Return PropertyInformation()
    End Function

#End Region


End Class
