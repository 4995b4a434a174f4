#Region "Generated Code"

#Region "EntityLocationItem"

''' <summary>
''' Records one item's TravelPath position within an entity location. Unlike the mapping classes it
''' has no copy constructor. To duplicate an instance, pass its three fields to the three-argument
''' constructor.
''' </summary>
<System.Serializable(), _
 System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2237:MarkISerializableTypesWithSerializable")> _
Public Class EntityLocationItem
    Inherits MxBusinessObject

#Region " Business Methods "

    ''' <summary>
    ''' This is the BO declaration of the EntityLocationID property
    ''' A hidden primary key.
    ''' </summary>
    ''' <value>
    ''' System.Int64
    ''' </value>
    ''' <remarks>
    ''' A hidden primary key..
    ''' </remarks>
    Public Overridable Property EntityLocationID As Long
        Get
            Return _entityLocationID
        End Get
        Set(ByVal value As Long)
            _entityLocationID = value
            ' Drops the cached Items dictionary so the next read reflects the new value.
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' This is the BO declaration of the ItemID property
    ''' This stores the ID of an item in an entity location.
    ''' </summary>
    ''' <value>
    ''' System.Int64
    ''' </value>
    ''' <remarks>
    ''' This stores the ID of an item in an entity location..
    ''' </remarks>
    Public Overridable Property ItemID As Long
        Get
            Return _itemID
        End Get
        Set(ByVal value As Long)
            _itemID = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' This is the BO declaration of the TravelPath property
    ''' Stores the travel path corresponding to the next UserID in an item travel path in HiTTM's Item Location Entities functionality.
    ''' </summary>
    ''' <value>
    ''' System.Int32
    ''' </value>
    ''' <remarks>
    ''' Stores the travel path corresponding to the next UserID in an item travel path in HiTTM's Item Location Entities functionality.
    ''' </remarks>
    Public Overridable Property TravelPath As Integer
        Get
            Return _travelPath
        End Get
        Set(ByVal value As Integer)
            _travelPath = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Construction "

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="entityLocationID">Initialize EntityLocationID</param>
    ''' <param name="itemID">Initialize ItemID</param>
    ''' <param name="travelPath">Initialize TravelPath</param>
    Public Sub New( _
        ByVal entityLocationID As Long, _
        ByVal itemID As Long, _
        ByVal travelPath As Integer)
        ' Direct field writes are enough here because _items has not been built yet.
        _entityLocationID = entityLocationID
        _itemID = itemID
        _travelPath = travelPath

    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="reader">Data Reader</param>
    ''' <param name="closeAfterRead">true/false</param>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Each missing column falls back to the MinValue of its field type. The IDs use
        ' Long.MinValue and TravelPath uses Integer.MinValue, because TravelPath is an Int32
        ' rather than an Int64.
        _entityLocationID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityLocationID", Long.MinValue)
        _itemID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
        _travelPath = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "TravelPath", Integer.MinValue)
        ' Leave closeAfterRead False when more rows follow; EntityLocationItemList does this for
        ' every row.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="dictionary">Dictionary</param>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Passes the same fallbacks as the reader constructor.
        _entityLocationID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityLocationID", Long.MinValue)
        _itemID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
        _travelPath = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "TravelPath", Integer.MinValue)

    End Sub

#End Region

#Region " Data Items "

    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Dictionary for all Fields in the business object
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Values are boxed into the dictionary when it is built, so later edits to the
            ' dictionary do not reach the fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                ' Add new data items.
                _items.Add("EntityLocationID", _entityLocationID)
                _items.Add("ItemID", _itemID)
                _items.Add("TravelPath", _travelPath)

            End If

            Return _items
        End Get
    End Property

#End Region

#Region "Empty property"
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private Shared _empty As EntityLocationItem

    ''' <summary>
    ''' Creates new empty object, used for passing in empty object as parameter of method
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As EntityLocationItem
        Get
            ' This is a single shared instance, so setting a property on it changes it for every
            ' caller.
            If _empty Is Nothing Then
                Dim emptyInstance As New EntityLocationItem
                With emptyInstance
                    .EntityLocationID = System.Int64.MinValue
                    .ItemID = System.Int64.MinValue
                    .TravelPath = System.Int32.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region

#Region "Property Information"
    ''' <summary>
    ''' Gets generated property information (ReaderPropertyInformation Method returns {Name, Format, Lookup Entity Type, Lookup Name Property}
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim result As New RENVATEC.Utilities.PropertyInfoCollection
        Dim t As System.Type = GetType(EntityLocationItem)
        ' These names must match the properties exactly. A mismatch adds Nothing, because
        ' GetProperty returns Nothing.
        result.Add(t.GetProperty("EntityLocationID"))
        result.Add(t.GetProperty("ItemID"))
        result.Add(t.GetProperty("TravelPath"))
        Return result
    End Function
    ''' <summary>
    ''' Gets generated property information (PropertyInformation Method returns BusinessObjectPropertyInfoCollection)
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region


#Region "Private Fields"
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
     Private _entityLocationID As Long

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
     Private _itemID As Long

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
     Private _travelPath As Integer

#End Region


End Class
#End Region


#Region "EntityLocationItemList"
''' <summary>
''' List of EntityLocationItem Objects
''' </summary>
<System.Serializable(), _
    System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2237:MarkISerializableTypesWithSerializable")> _
Public Class EntityLocationItemList
    Inherits List(Of EntityLocationItem)

#Region " Construction "
    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="reader">Data Reader</param>
    ''' <param name="closeAfterRead">true/false</param>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Reads from the reader's current position to the end, so a reader with no remaining rows
        ' gives an empty list. Elements are built with closeAfterRead False, which keeps the
        ' reader open between rows.
        Try
            While reader.Read()
                Add(New EntityLocationItem(reader, False))
            End While
        Finally
            ' Close the reader.
            If Not reader.IsClosed AndAlso closeAfterRead Then
                ' The reader is closed only after the loop, and only when requested. Pass False to
                ' keep using it, for example to move to a next result set.
                reader.Close()
            End If
        End Try
    End Sub

#End Region

#Region " Convenience Methods "

    ''' <summary>
    ''' Convenience method to explicitly create a list of business objects from this list.
    ''' </summary>
    ''' <returns>List of MxBusinessObject.</returns>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Ensure references are not shared between these two copies.
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

    ''' <summary>
    ''' Convenience method to return a MxBusinessObjectDataReader for this list.
    ''' </summary>
    ''' <returns>MxBusinessObjectDataReader of EntityLocationItem objects in this list</returns>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of EntityLocationItem)
        ' Passes this list together with the property list from ReaderPropertyInformation. Keep
        ' that property list in step with the properties.
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of EntityLocationItem)(Me, EntityLocationItem.ReaderPropertyInformation)
    End Function

#End Region

End Class
#End Region
#End Region
