' Represents a group record with a 64-bit group identifier, a 32-bit checked list identifier and a
' name. It can be loaded from a reader row, a dictionary or another instance. Its Items dictionary
' is built lazily and discarded by every setter, so it reflects the current fields when read. The
' list class loads every row of a reader and closes the reader afterwards.
Imports Brinofen.Common.Domain
Imports System.Xml.Serialization
Imports RENVATEC.Utilities


#Region "CheckedListGroup"
<Serializable()> _
Public Class CheckedListGroup
    Inherits MxBusinessObject

#Region "Constructors"

    Public Sub New()
    End Sub

    Public Sub New(ByVal groupID As Int64, _
                   ByVal checkedListID As Int32, _
                   ByVal groupName As String)

        _groupID = groupID
        _checkedListID = checkedListID
        _groupName = groupName

    End Sub

    ''' <summary>
    ''' Reads the row the reader is on without advancing it. GroupName passes Nothing as its
    ''' fallback argument, where the dictionary constructor passes String.Empty. The default
    ''' closeAfterRead of True closes the reader after one row, which is why the list constructor
    ''' passes False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        _groupID = MxDataUtility.TryGetValueFromReader(reader, "GroupID", Int64.MinValue)
        _checkedListID = MxDataUtility.TryGetValueFromReader(reader, "CheckedListID", Int32.MinValue)
        _groupName = MxDataUtility.TryGetValueFromReader(reader, "GroupName", CType(Nothing, String))

        If closeAfterRead Then
            reader.Close()
        End If

    End Sub

    Public Sub New(ByVal dictionary As IDictionary)

        _groupID = MxDataUtility.TryGetValueFromDictionary(dictionary, "GroupID", Int64.MinValue)
        _checkedListID = MxDataUtility.TryGetValueFromDictionary(dictionary, "CheckedListID", Int32.MinValue)
        _groupName = MxDataUtility.TryGetValueFromDictionary(dictionary, "GroupName", String.Empty)

    End Sub

    ''' <summary>
    ''' Copies through the public setters; the result is a separate object whose Items cache starts
    ''' empty.
    ''' </summary>
    Public Sub New(ByVal source As CheckedListGroup)
        Me.GroupID = source.GroupID
        Me.CheckedListID = source.CheckedListID
        Me.GroupName = source.GroupName
    End Sub

#End Region

#Region "Public Methods"

    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Example: with GroupID 7, the first read stores a dictionary with GroupID 7. Setting
            ' GroupName clears it, and the next read creates a new dictionary with both current
            ' values.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("GroupID", _groupID)
                _items.Add("CheckedListID", _checkedListID)
                _items.Add("GroupName", _groupName)
            End If
            Return _items
        End Get
    End Property

    Private Shared _empty As CheckedListGroup
    Public Shared ReadOnly Property [Empty]() As CheckedListGroup
        Get
            ' One shared instance is created on first request, and later requests return that same
            ' object.
            If _empty Is Nothing Then
                Dim emptyInstance As New CheckedListGroup
                With emptyInstance
                    .GroupID = Int64.MinValue
                    .CheckedListID = Int32.MinValue
                    .GroupName = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    Private _groupID As Int64
    Public Property GroupID() As Int64
        Get
            Return _groupID
        End Get
        Set(ByVal value As Int64)
            _groupID = value
            _items = Nothing
        End Set
    End Property

    Private _checkedListID As Int32
    Public Property CheckedListID() As Int32
        Get
            Return _checkedListID
        End Get
        Set(ByVal value As Int32)
            _checkedListID = value
            ' Keeps Items in step with the changed identifier.
            _items = Nothing
        End Set
    End Property

    Private _groupName As String
    Public Property GroupName() As String
        Get
            Return _groupName
        End Get
        Set(ByVal value As String)
            _groupName = value
            _items = Nothing
        End Set
    End Property

#End Region

End Class
#End Region


#Region "CheckedListGroupCollection"
<Serializable()> _
Public Class CheckedListGroupList
    Inherits List(Of CheckedListGroup)

#Region "Constructors"

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        'Get the resultSet and convert it into a list
        While reader.Read
            ' Each row becomes a group built with closeAfterRead False so Read can keep advancing;
            ' the reader is closed after the last row unless it is already closed.
            Me.Add(New CheckedListGroup(reader, False))
        End While
        'close the reader if necessary
        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub

#End Region

#Region "Public Methods"

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Returns a new base-typed list over the same group objects.
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

#End Region

End Class
#End Region
