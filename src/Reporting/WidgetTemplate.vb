Imports RENVATEC.Utilities
Imports System.Xml.Serialization

Namespace Reporting
''' <summary>
''' Holds a widget template's id, description, two zone ids and UI control path, and fills them from
''' direct arguments, an IDataReader row or an IDictionary. Every property setter drops the cached
''' Items dictionary, and the next read of Items rebuilds it from the current field values.
''' PropertyInformation reflects over the same five property names, and ReaderPropertyInformation
''' returns that same list for reader columns. Empty lazily builds one shared instance whose Id is
''' Integer.MinValue, the same value the reader and dictionary constructors use when Id is missing.
''' </summary>
<Serializable()> Public Class WidgetTemplate
    Inherits MxBusinessObject

#Region " Private Members "

    ''' <summary>
    ''' Cache of property values by name. Every setter clears it so the next read of Items rebuilds
    ''' it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Properties "

    Public Overridable Property Id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _id As Integer

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description As String

    Public Overridable Property DefaultZoneId() As String
        Get
            Return _defaultZoneId
        End Get
        Set(ByVal value As String)
            _defaultZoneId = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _defaultZoneId As String

    Public Overridable Property UIControlPath() As String
        Get
            Return _uIControlPath
        End Get
        Set(ByVal value As String)
            _uIControlPath = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _uIControlPath As String

    Public Overridable Property FixedToZoneId() As String
        Get
            Return _fixedToZoneId
        End Get
        Set(ByVal value As String)
            _fixedToZoneId = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fixedToZoneId As String

    ''' <summary>
    ''' Keys must match the property names listed in PropertyInformation.
    ''' </summary>
    <XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built only when needed. An Integer field is boxed into the dictionary as a copy, so
            ' the cache stays correct only because every setter clears it.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("Id", _id)
                _items.Add("Description", _description)
                _items.Add("DefaultZoneId", _defaultZoneId)
                _items.Add("UIControlPath", _uIControlPath)
                ' These five entries must track the five fields. A new property would also need a
                ' setter that clears _items and a line here.
                _items.Add("FixedToZoneId", _fixedToZoneId)

            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Leaves every field at its default: Id 0 and the strings Nothing. This differs from Empty,
    ''' which uses Integer.MinValue and String.Empty.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal id As Integer, ByVal description As String, ByVal defaultZoneId As String, ByVal uIControlPath As String, ByVal fixedToZoneId As String)
        ' Fields are assigned directly rather than through the setters. This is safe because
        ' _items is still Nothing on a new instance.
        _id = id
        _description = description
        _defaultZoneId = defaultZoneId
        _uIControlPath = uIControlPath
        _fixedToZoneId = fixedToZoneId
    End Sub

    ''' <summary>
    ''' Missing columns give Integer.MinValue for Id and Nothing for the strings. By default the
    ''' reader is closed afterwards.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Read is not called here, so the caller must have the reader on a row already. Only that
        ' current row is read.
        _id = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "Id", Integer.MinValue)
        _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _defaultZoneId = MxDataUtility.TryGetValueFromReader(Of String)(reader, "DefaultZoneId", Nothing)
        _uIControlPath = MxDataUtility.TryGetValueFromReader(Of String)(reader, "UIControlPath", Nothing)
        _fixedToZoneId = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FixedToZoneId", Nothing)
        ' With the default True, a loop over several rows would lose the reader after the first
        ' object. Pass False to keep reading rows.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Unlike the reader constructor, missing string keys give String.Empty here, not Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' A dictionary without "Id" gives Integer.MinValue, so the result matches Empty's Id even
        ' though it is a different instance.
        _id = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "Id", Integer.MinValue)
        _description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _defaultZoneId = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "DefaultZoneId", String.Empty)
        _uIControlPath = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "UIControlPath", String.Empty)
        _fixedToZoneId = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "FixedToZoneId", String.Empty)
    End Sub

#End Region

#Region " Properties "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As WidgetTemplate
    ''' <summary>
    ''' Built once on first use and shared by every caller, so changing a property on it changes it
    ''' for all. Id Integer.MinValue marks "no template".
    ''' </summary>
    Public Shared ReadOnly Property Empty() As WidgetTemplate
        Get
            ' Built once on first use. Later calls return the same object.
            If _empty Is Nothing Then
                Dim emptyInstance As New WidgetTemplate
                With emptyInstance
                    ' Going through the setters clears _items on this instance, so its Items
                    ' reflects these values.
                    .Id = Integer.MinValue
                    .Description = String.Empty
                    .DefaultZoneId = String.Empty
                    .UIControlPath = String.Empty
                    .FixedToZoneId = String.Empty

                End With
                ' Stored only after all five properties are set.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " Property Information "

    ''' <summary>
    ''' Properties are looked up by name, so renaming a property means updating this list too.
    ''' </summary>
    Public Shared Overloads Function PropertyInformation() As PropertyInfoCollection
        ' A new collection is built on each call, so a caller can change the one it gets without
        ' affecting others.
        Dim collection As PropertyInfoCollection = New PropertyInfoCollection
        With GetType(WidgetTemplate)
            ' Type.GetProperty returns Nothing for a name that does not exist, so a renamed
            ' property would add a Nothing entry here rather than fail.
            collection.Add(.GetProperty("Id"))
            collection.Add(.GetProperty("Description"))
            collection.Add(.GetProperty("DefaultZoneId"))
            collection.Add(.GetProperty("UIControlPath"))
            collection.Add(.GetProperty("FixedToZoneId"))

        End With
        Return collection
    End Function

    Public Shared Overloads Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Reader column names are the property names, so the same list serves both.
        Return PropertyInformation()
    End Function

#End Region

End Class

End Namespace
