' Holds one localisation record with an ID, a custom flag byte, title, description, parent ID,
' date added and region. It can be built from arguments, the current row of a data reader, a
' dictionary, or another Localisation. Setters clear the cached Items dictionary so it is rebuilt
' on demand. The shared Empty instance uses the same numeric defaults that the reader and
' dictionary constructors pass: Int64.MinValue for the IDs, 0 for Custom and
' MxConstants.DATETIME_NULL for the date. LocalisationList creates instances one reader row at a
' time and hands ReaderPropertyInformation to its reader wrapper.
Imports System.Data.SqlClient
Imports System.Reflection
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

<Serializable()> _
Public Class Localisation
    Inherits MxBusinessObject

#Region "Properties"

    Public Overridable Property LocalisationID As Int64
        Get
            Return _localisationID
        End Get
        Set(value As Int64)
            _localisationID = value
            ' Every setter follows this pattern. A new property needs the same reset and an entry
            ' in both Items and PropertyInformation, or the three will disagree.
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _localisationID As Int64

    Public Overridable Property Custom As Byte
        Get
            Return _custom
        End Get
        Set(value As Byte)
            _custom = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _custom As Byte

    Public Overridable Property Title As String
        Get
            Return _title
        End Get
        Set(value As String)
            _title = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _title As String

    Public Overridable Property Description As String
        Get
            Return _description
        End Get
        Set(value As String)
            _description = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String

    Public Overridable Property Parent As Int64
        Get
            Return _parent
        End Get
        Set(value As Int64)
            _parent = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _parent As Int64

    Public Overridable Property DateAdded As DateTime
        Get
            Return _dateAdded
        End Get
        Set(value As DateTime)
            _dateAdded = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dateAdded As DateTime

    Public Overridable Property LocalisationRegion As String
        Get
            Return _localisationRegion
        End Get
        Set(value As String)
            _localisationRegion = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _localisationRegion As String

#End Region

#Region "Constructors"
    Public Sub New()

    End Sub

    Public Sub New( _
        localisationID As Int64, _
        custom As Byte, _
        title As String, _
        description As String, _
        parent As Int64, _
        dateAdded As DateTime, _
        localisationRegion As String _
    )
        _localisationID = localisationID
        _custom = custom
        _title = title
        _description = description
        _parent = parent
        _dateAdded = dateAdded
        _localisationRegion = localisationRegion
    End Sub

    ''' <summary>
    ''' Reads columns from the row the reader is currently on, so the caller must already have
    ''' called Read. With closeAfterRead left at True, the reader is closed after this single row,
    ''' which is why LocalisationList passes False while looping.
    ''' </summary>
    Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
        _localisationID = MxDataUtility.TryGetValueFromReader(reader, "LocalisationID", Int64.MinValue)
        _custom = MxDataUtility.TryGetValueFromReader(reader, "Custom", CByte(0))
        ' String columns default to Nothing here, whereas the dictionary constructor and Empty use
        ' String.Empty.
        _title = MxDataUtility.TryGetValueFromReader(reader, "Title", DirectCast(Nothing, String))
        _description = MxDataUtility.TryGetValueFromReader(reader, "Description", DirectCast(Nothing, String))
        _parent = MxDataUtility.TryGetValueFromReader(reader, "Parent", Int64.MinValue)
        _dateAdded = MxDataUtility.TryGetValueFromReader(reader, "DateAdded", MxConstants.DATETIME_NULL)
        _localisationRegion = MxDataUtility.TryGetValueFromReader(reader, "LocalisationRegion", DirectCast(Nothing, String))
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' The default passed for each key equals the value Empty uses for that field, including
    ''' String.Empty for the three strings.
    ''' </summary>
    Public Sub New(dictionary As IDictionary)
        _localisationID = MxDataUtility.TryGetValueFromDictionary(dictionary, "LocalisationID", Int64.MinValue)
        _custom = MxDataUtility.TryGetValueFromDictionary(dictionary, "Custom", CByte(0))
        _title = MxDataUtility.TryGetValueFromDictionary(dictionary, "Title", String.Empty)
        _description = MxDataUtility.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        _parent = MxDataUtility.TryGetValueFromDictionary(dictionary, "Parent", Int64.MinValue)
        _dateAdded = MxDataUtility.TryGetValueFromDictionary(dictionary, "DateAdded", MxConstants.DATETIME_NULL)
        _localisationRegion = MxDataUtility.TryGetValueFromDictionary(dictionary, "LocalisationRegion", String.Empty)
    End Sub
    ''' <summary>
    ''' Copies through the property setters rather than the fields. All members are value types or
    ''' strings, so the copy shares no mutable state with source, and a Nothing source throws
    ''' NullReferenceException on the first line.
    ''' </summary>
    Public Sub New(ByVal source As Localisation)
        Me.LocalisationID = source.LocalisationID
        Me.Custom = source.Custom
        Me.Title = source.Title
        Me.Description = source.Description
        Me.Parent = source.Parent
        Me.DateAdded = source.DateAdded
        Me.LocalisationRegion = source.LocalisationRegion
    End Sub


#End Region

#Region "Empty"

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Value-type fields are boxed into the dictionary when it is built, so later setter
            ' calls only show up here because they clear _items first.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("LocalisationID", _localisationID)
                _items.Add("Custom", _custom)
                _items.Add("Title", _title)
                _items.Add("Description", _description)
                _items.Add("Parent", _parent)
                _items.Add("DateAdded", _dateAdded)
                _items.Add("LocalisationRegion", _localisationRegion)
            End If
            Return _items
        End Get
    End Property
    Private _items As Dictionary(Of String, Object)

    Public Shared ReadOnly Property Empty() As Localisation
        Get
            ' Created on first access and then shared, so a caller that changes a property on it
            ' changes it for every later caller.
            If _empty Is Nothing Then
                Dim emptyInstance As New Localisation
                With emptyInstance
                    .LocalisationID = Int64.MinValue
                    .Custom = 0
                    .Title = String.Empty
                    .Description = String.Empty
                    .Parent = Int64.MinValue
                    .DateAdded = MxConstants.DATETIME_NULL
                    .LocalisationRegion = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As Localisation

#End Region

#Region "Property Information"

    ''' <summary>
    ''' Builds a new collection by reflection on each call, in the same order as Items. Renaming a
    ''' property needs the string here changed too, since GetProperty returns Nothing for a name it
    ''' cannot find.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection()
        Dim pInfoType As Type = GetType(Localisation)
        properties.Add(pInfoType.GetProperty("LocalisationID"))
        properties.Add(pInfoType.GetProperty("Custom"))
        properties.Add(pInfoType.GetProperty("Title"))
        properties.Add(pInfoType.GetProperty("Description"))
        properties.Add(pInfoType.GetProperty("Parent"))
        properties.Add(pInfoType.GetProperty("DateAdded"))
        properties.Add(pInfoType.GetProperty("LocalisationRegion"))
        Return properties
    End Function

#End Region

#Region "Reader Property Information"

    ''' <summary>
    ''' Returns the full property list, so LocalisationList.CreateReader is given the same seven
    ''' properties in the same order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return Localisation.PropertyInformation
    End Function

#End Region

End Class
