' Holds one entity record (an ID, a name, a type ID and an owner ID) and fills it from a data row,
' an open data reader or a dictionary, passing Int64.MinValue as the default for each ID. Only the
' reader path also fills Status, through NewExtended, and it can close the reader when done. Items
' exposes the four core fields as a name-to-value dictionary that is built on first read and
' cached in _items. Each core property setter discards that cache, so the next read rebuilds it.
' Empty lazily builds one shared instance with the default values, and PropertyInformation lists
' the same four properties by reflection.
Imports RENVATEC.Utilities

Imports System.Data
Imports System.Reflection
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Diagnostics
Imports System.Collections.ObjectModel
Imports System.Xml.Serialization

''' <summary>
''' A SimpleEntity  business object.
''' </summary>
<Serializable()> _
Public Class SimpleEntity : Inherits MxBusinessObject

#Region "Constructors"

    Public Sub New()
    End Sub


    ''' <summary>
    ''' Assigns the backing fields directly rather than through the setters; _items is still Nothing
    ''' here, so there is no cached Items to clear.
    ''' </summary>
    Public Sub New(ByVal entityID As Int64, ByVal entity As String, ByVal entityTypeID As Int64, ByVal ownerEntityID As Int64)
        Me._entityID = entityID
        Me._entity = entity

        Me._entityTypeID = entityTypeID
        Me._ownerEntityID = ownerEntityID

    End Sub


    ''' <summary>
    ''' Status is not read here, unlike in the reader constructor.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        Me._entityID = MxDataUtility.TryGetValueFromRow(row, "EntityID", Int64.MinValue)
        Me._entity = MxDataUtility.TryGetValueFromRow(Of String)(row, "Entity", Nothing)

        Me._entityTypeID = MxDataUtility.TryGetValueFromRow(row, "EntityTypeID", Int64.MinValue)
        Me._ownerEntityID = MxDataUtility.TryGetValueFromRow(row, "OwnerEntityID", Int64.MinValue)
    End Sub


    ''' <summary>
    ''' Values come from the reader's current record, so the caller must already have positioned it.
    ''' With closeAfterRead left True the reader is closed afterwards, which ends further reads;
    ''' pass False to keep reading a multi-row result, building one object per record.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        Me._entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Int64.MinValue)
        Me._entity = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
        Me._entityTypeID = MxDataUtility.TryGetValueFromReader(reader, "EntityTypeID", Int64.MinValue)
        Me._ownerEntityID = MxDataUtility.TryGetValueFromReader(reader, "OwnerEntityID", Int64.MinValue)

        'populate extended properties
        NewExtended(reader)

        If closeAfterRead = True Then
            reader.Close()
        End If

    End Sub


    Public Sub New(ByVal dictionary As IDictionary)


        Me._entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Int64.MinValue)
        ' The name default here is String.Empty, whereas the row and reader constructors pass
        ' Nothing.
        Me._entity = MxDataUtility.TryGetValueFromDictionary(dictionary, "Entity", String.Empty)
        Me._entityTypeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityTypeID", Int64.MinValue)
        Me._ownerEntityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "OwnerEntityID", Int64.MinValue)

    End Sub


#End Region 'Constructors

#Region "Properties"


    ''' <summary>
    ''' Set only by the reader constructor or by assignment; it is not in Items or
    ''' PropertyInformation, and changing it leaves the cached Items as it was.
    ''' </summary>
    Private _status As String
    Public Property Status() As String
        Get
            Return Me._status
        End Get
        Set(ByVal value As String)
            _status = value
        End Set
    End Property


    Public Overridable Property EntityID() As Int64
        Get
            Return Me._entityID
        End Get
        Set(ByVal value As Int64)
            _entityID = value

            ' Clearing the cache makes Items rebuild with the new value on its next read; the
            ' other three core setters do the same.
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Int64

    Public Overridable Property Entity() As String
        Get
            Return Me._entity
        End Get
        Set(ByVal value As String)
            _entity = value

            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entity As String


    Public Overridable Property EntityTypeID() As Int64
        Get
            Return Me._entityTypeID
        End Get
        Set(ByVal value As Int64)
            _entityTypeID = value

            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityTypeID As Int64


    Public Overridable Property OwnerEntityID() As Int64
        Get
            Return Me._ownerEntityID
        End Get
        Set(ByVal value As Int64)
            _ownerEntityID = value

            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _ownerEntityID As Int64

#End Region 'Properties

#Region " Extended Constructors "


    ''' <summary>
    ''' Reads the Status column, which is outside the four core columns; only the reader constructor
    ''' calls this.
    ''' </summary>
    Private Sub NewExtended(ByVal reader As IDataReader)
        Me._status = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Status", Nothing)
    End Sub


#End Region 'Extended Constructors

#Region "Methods"

    ''' <summary>
    ''' Gets a collcection of the properties and values.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built once from the backing fields and reused until a core setter resets _items.
            ' Callers receive the cached dictionary itself, so their edits to it persist until the
            ' next reset.
            If _items Is Nothing Then

                _items = New Dictionary(Of String, Object)
                _items.Add("EntityID", Me._entityID)
                _items.Add("Entity", Me._entity)
                _items.Add("EntityTypeID", Me._entityTypeID)
                _items.Add("OwnerEntityID", Me._ownerEntityID)

            End If

            Return _items
        End Get
    End Property


    Public Shared ReadOnly Property Empty() As SimpleEntity
        Get
            ' Created on the first call, after which the same object is returned, so a property
            ' changed on it through one caller is seen by all callers.
            If _empty Is Nothing Then

                Dim emptyInstance As New SimpleEntity()
                With emptyInstance
                    .EntityID = Int64.MinValue
                    .Entity = String.Empty
                    .EntityTypeID = Int64.MinValue
                    .OwnerEntityID = Int64.MinValue
                End With
                _empty = emptyInstance

            End If

            Return _empty
        End Get
    End Property


    ''' <summary>
    ''' Gets a collection of property information for the SimpleEntity class.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim propertyInformationCollection As New PropertyInfoCollection()
        ' Properties are looked up by name, so renaming a core property requires changing these
        ' strings; Type.GetProperty returns Nothing for a name it cannot find.
        Dim type As Type = GetType(SimpleEntity)

        propertyInformationCollection.Add(type.GetProperty("EntityID"))
        propertyInformationCollection.Add(type.GetProperty("Entity"))
        propertyInformationCollection.Add(type.GetProperty("EntityTypeID"))
        propertyInformationCollection.Add(type.GetProperty("OwnerEntityID"))

        Return propertyInformationCollection

    End Function


    ''' <summary>
    ''' Gets a collection of property information for the IDataReader constuctor.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

        ' Gives the same four properties as PropertyInformation, so Status is not included even
        ' though the reader constructor fills it.
        Return PropertyInformation()

    End Function


    ''' <summary>
    ''' Uniquely identifies this object.
    ''' </summary>
    Public ReadOnly Property Key() As Long
        Get
            ' Identity is EntityID, so the Empty instance's key is Int64.MinValue.
            Return Me.EntityID
        End Get
    End Property


    Private _items As Dictionary(Of String, Object)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As SimpleEntity


#End Region 'Methods

End Class 'SimpleEntity
