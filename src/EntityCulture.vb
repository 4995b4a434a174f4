' Pairs an entity identifier with a culture code, built from values, a reader row, a dictionary or
' a copy. Both setters clear the cached Items dictionary, which is rebuilt lazily with the same
' two keys the reader and dictionary constructors look up. Empty supplies a single shared instance
' marked by Int64.MinValue and an empty code. EntityCultureList reads every row of a reader into
' entries and closes the reader at the end.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

<Serializable()> Public Class EntityCulture
    Inherits MxBusinessObject

    Private _entityID As Int64
    Public Property EntityID() As Int64
        Get
            Return _entityID
        End Get
        Set(ByVal value As Int64)
            _entityID = value
            _items = Nothing
        End Set
    End Property

    Private _cultureCode As String
    Public Property CultureCode() As String
        Get
            Return _cultureCode
        End Get
        Set(ByVal value As String)
            _cultureCode = value
            _items = Nothing
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Sub New(entityID As Int64, cultureCode As String)
        _entityID = entityID
        _cultureCode = cultureCode
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Int64.MinValue is passed as the default, the same value Empty carries in EntityID.
        _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Int64.MinValue)
        _cultureCode = MxDataUtility.TryGetValueFromReader(reader, "CultureCode", DirectCast(Nothing, String))
        If closeAfterRead Then reader.Close()
    End Sub

    Sub New(ByVal dictionary As IDictionary)
        _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Int64.MinValue)
        _cultureCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "CultureCode", String.Empty)
    End Sub

    Public Sub New(ByVal source As EntityCulture)
        Me.EntityID = source.EntityID
        Me.CultureCode = source.CultureCode
    End Sub

    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                ' Keys match the names the dictionary constructor reads, so a dictionary from
                ' Items carries every key that constructor looks for.
                _items = New Dictionary(Of String, Object)

                _items.Add("EntityID", _entityID)
                _items.Add("CultureCode", _cultureCode)
            End If

            Return _items
        End Get
    End Property

    Private Shared _empty As EntityCulture
    Public Shared ReadOnly Property Empty() As EntityCulture
        Get
            ' The instance exists only after the first access and is then reused by every later
            ' caller.
            If _empty Is Nothing Then
                Dim emptyInstance As New EntityCulture
                With emptyInstance
                    .EntityID = Int64.MinValue
                    .CultureCode = String.Empty

                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property


End Class

<Serializable()> Public Class EntityCultureList
    Inherits List(Of EntityCulture)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()

        Do While reader.Read()
            ' Passing False keeps the reader open between rows; closing it here would stop further
            ' reads after the first row.
            MyBase.Add(New EntityCulture(reader, False))
        Loop

        If reader.IsClosed = False Then
            reader.Close()
        End If
    End Sub


    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(ToArray())
    End Function

End Class
