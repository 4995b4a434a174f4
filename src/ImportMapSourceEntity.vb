' Holds four values as a serializable MxBusinessObject: an import map source ID, an import entity
' ID, a source store number and an entity ID. They can be loaded from a reader row, a dictionary,
' another instance or direct arguments. Setters invalidate the cached Items dictionary, Empty
' shares one sentinel instance, and PropertyInformation lists the properties by reflection.
Imports System.ComponentModel.DataAnnotations
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports System.Reflection

<Serializable()> _
Public Class ImportMapSourceEntity
    Inherits MxBusinessObject

#Region "ImportMapSourceEntity properties"

    ''' <summary>
    ''' Kept out of the debugger view so each value appears once, through its property.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _importMapSourceID As Long

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _importEntityID As Long

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sourceStoreNumber As String

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long

    Public Overridable Property ImportMapSourceID() As Long
        Get
            Return _importMapSourceID
        End Get
        Set(ByVal value As Long)
            _importMapSourceID = value
            ' Dropping _items forces Items to rebuild from the fields on its next read.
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

    Public Overridable Property SourceStoreNumber() As String
        Get
            Return _sourceStoreNumber
        End Get
        Set(ByVal value As String)
            _sourceStoreNumber = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            _entityID = value
            _items = Nothing
        End Set
    End Property
#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal importMapSourceID As Long, ByVal importEntityID As Long, ByVal sourceStoreNumber As String, ByVal entityID As Long)
        _importMapSourceID = importMapSourceID

        _importEntityID = importEntityID

        _sourceStoreNumber = sourceStoreNumber

        _entityID = entityID

    End Sub

    ''' <summary>
    ''' Takes values from whatever row the reader is on; it never advances the reader itself.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _importMapSourceID = MxDataUtility.TryGetValueFromReader(reader, "ImportMapSourceID", Long.MinValue)

        _importEntityID = MxDataUtility.TryGetValueFromReader(reader, "ImportEntityID", Long.MinValue)

        ' A missing store number becomes Nothing here but String.Empty from the dictionary
        ' constructor and in Empty, so callers may see either.
        _sourceStoreNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SourceStoreNumber", Nothing)

        _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        ' Defaults to True; code that builds many instances from one reader must pass False, or
        ' the reader is closed after the first row.
        If closeAfterRead Then
            'close the reader
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _importMapSourceID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ImportMapSourceID", Long.MinValue)

        _importEntityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ImportEntityID", Long.MinValue)

        ' Uses the same keys Items writes, so an Items dictionary round-trips through this
        ' constructor to an instance with equal values.
        _sourceStoreNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "SourceStoreNumber", String.Empty)

        _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)

    End Sub

    Public Sub New(ByVal source As ImportMapSourceEntity)
        ' Assigns through the setters, each of which clears _items; on a fresh object that is
        ' already Nothing.
        Me.ImportMapSourceID = source.ImportMapSourceID

        Me.ImportEntityID = source.ImportEntityID

        Me.SourceStoreNumber = source.SourceStoreNumber

        Me.EntityID = source.EntityID

    End Sub
#End Region

#Region "Dictionary of property values"
    'a dictionary of values

    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Lazily filled snapshot; a dictionary obtained before a later set still holds the old
            ' values, while a new read returns a rebuilt one.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                'now add the values

                _items.Add("ImportMapSourceID", _importMapSourceID)

                _items.Add("ImportEntityID", _importEntityID)

                _items.Add("SourceStoreNumber", _sourceStoreNumber)

                _items.Add("EntityID", _entityID)

            End If
            Return _items
        End Get
    End Property
#End Region

#Region "Empty Class for Update method "
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ImportMapSourceEntity
    Public Shared ReadOnly Property [Empty]() As ImportMapSourceEntity
        Get
            ' Created once on first read and shared afterwards, so changing its properties changes
            ' the Empty seen by every later caller.
            If _empty Is Nothing Then
                Dim emptyInstance As New ImportMapSourceEntity

                With emptyInstance
                    .ImportMapSourceID = Long.MinValue

                    .ImportEntityID = Long.MinValue

                    .SourceStoreNumber = String.Empty

                    .EntityID = Long.MinValue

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
        Dim objType As Type = GetType(ImportMapSourceEntity)

        ' GetProperty yields Nothing for a name no longer matching a property, so keep these
        ' strings in line with the property names; add order sets collection order.
        info.Add(objType.GetProperty("ImportMapSourceID"))

        info.Add(objType.GetProperty("ImportEntityID"))

        info.Add(objType.GetProperty("SourceStoreNumber"))

        info.Add(objType.GetProperty("EntityID"))

        Return info
    End Function

    Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Hands back the full PropertyInformation list unchanged.
        Return PropertyInformation()
    End Function

#End Region


End Class
