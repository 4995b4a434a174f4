' Defines three keyed form records. One is keyed by an item number and extra key and holds
' serialized contents, one is keyed by entity, date and extra key with serialized contents, and
' one uses that same entity/date/extra key and holds a scalar value that can be summed. Each
' record builds its key fields from a data reader, a dictionary, explicit values or another
' instance, and the reader path then calls the base ReadFromReader for the non-key columns. Key
' setters clear a cached Items dictionary, which is rebuilt from the current key fields on its
' next read. Empty gives a lazily created shared instance whose keys hold the "not defined"
' sentinels, and PropertyInformation lists the key properties by reflection for the list classes'
' CreateReader.
Option Explicit On
Option Strict On

Imports System.Reflection

Imports RENVATEC.Utilities
Imports Brinofen.Common

Namespace BaseSystem.Forms
''' <summary>
''' ItemFormStructuredData is the business objects that implements the ItemFormStructuredData structure
''' </summary>   
''' <remarks></remarks>

<Serializable()> Public Class ItemFormStructuredData
    Inherits FormStructuredData

    ''' <summary>
    ''' Item number key, where Int64.MinValue marks it as not defined, consistent with the reader
    ''' and dictionary constructors and Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemID As Int64
    Public Overridable Property ItemID() As System.Int64

        Get
            Return _itemID
        End Get

        Set(ByVal value As System.Int64)
            _itemID = value
            ' Clearing the cache forces Items to rebuild with the new key; without this, Items
            ' would keep reporting the old value.
            _items = Nothing
        End Set

    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _extraKey As String
    Public Overridable Property ExtraKey() As System.String

        Get
            Return _extraKey
        End Get

        Set(ByVal value As System.String)
            _extraKey = value
            _items = Nothing
        End Set

    End Property

    'Creates a business object with all value set as not defined
    Public Sub New()
        'Implicit base New
    End Sub


    ''' <summary>
    ''' Assigns the fields directly, which is enough because the Items cache does not exist yet
    ''' during construction.
    ''' </summary>
    Public Sub New(ByVal itemID As System.Int64, _
                   ByVal extraKey As System.String)
        _itemID = itemID
        _extraKey = extraKey
    End Sub

    ''' <summary>
    ''' Reads the key columns of the current row, then the base FormStructuredDataID and Contents
    ''' columns through NewExtended. It does not call Read, so the caller must already have
    ''' positioned the reader. Closing is the default, which suits a single row; the list types pass
    ''' False so their loop can keep reading.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _itemID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "ItemID", Int64.MinValue)
        _extraKey = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ExtraKey", Nothing)
        NewExtended(reader)

        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Only the key fields come from the dictionary, and a missing ExtraKey becomes String.Empty
    ''' here, whereas the reader path gives Nothing. FormStructuredDataID and Contents keep their
    ''' defaults.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _itemID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "ItemID", Int64.MinValue)
        _extraKey = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ExtraKey", String.Empty)
    End Sub

    ''' <summary>
    ''' Copies only the keys, through the setters. Contents and FormStructuredDataID are not carried
    ''' over, so the list Copy methods produce key-only copies.
    ''' </summary>
    Public Sub New(ByVal source As ItemFormStructuredData)
        Me.ItemID = source.ItemID
        Me.ExtraKey = source.ExtraKey
    End Sub

    Private Sub NewExtended(ByVal reader As System.Data.IDataReader)
        Me.ReadFromReader(reader)
    End Sub

    ''' <summary>
    ''' Lazily built snapshot of the key values by name, kept until a key setter resets it, and
    ''' excluded from XML serialization.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If (_items Is Nothing) Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ItemID", Me._itemID)
                _items.Add("ExtraKey", Me._extraKey)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ItemFormStructuredData
    ''' <summary>
    ''' Returns the same shared instance on every call after the first, with ItemID set to
    ''' Int64.MinValue and ExtraKey to String.Empty. Changes made through it are seen by every
    ''' caller.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ItemFormStructuredData
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ItemFormStructuredData()
                With emptyInstance
                    .ItemID = Int64.MinValue
                    .ExtraKey = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property


    ''' <summary>
    ''' Return a column collection based on the object's property
    ''' </summary>
    ''' <returns>List of columns retrieved from the data reader</returns>
    ''' <remarks></remarks>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' Looks up the key properties by name, so renaming ItemID or ExtraKey without updating
        ' these strings makes GetProperty return Nothing. This collection, in this order, is what
        ' the list type's CreateReader hands to MxBusinessObjectDataReader.
        Dim list As New RENVATEC.Utilities.PropertyInfoCollection()
        Dim objectType As Type = GetType(ItemFormStructuredData)
        list.Add(objectType.GetProperty("ItemID"))
        list.Add(objectType.GetProperty("ExtraKey"))
        Return list
    End Function

    ''' <summary>
    ''' Returns a column collection representing only the column(s) for the primary key(s)
    ''' </summary>
    ''' <returns>List of columns retrieved from the data reader</returns>
    ''' <remarks></remarks>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' Returns the full key list, so the reader columns and the key columns are the same set.
        Return PropertyInformation()
    End Function

End Class

''' <summary>
''' EntityDateFormStructuredData is the business objects that implements the EntityDateFormStructuredData structure
''' </summary>   
''' <remarks></remarks>

<Serializable()> Public Class EntityDateFormStructuredData
    Inherits FormStructuredData

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Int64
    Public Overridable Property EntityID() As System.Int64

        Get
            Return _entityID
        End Get

        Set(ByVal value As System.Int64)
            _entityID = value
            _items = Nothing
        End Set

    End Property


    ''' <summary>
    ''' Date key, where MxConstants.DATETIME_NULL marks it as not defined in the reader and
    ''' dictionary constructors and in Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dateKey As System.DateTime
    Public Overridable Property DateKey() As System.DateTime

        Get
            Return _dateKey
        End Get

        Set(ByVal value As System.DateTime)
            _dateKey = value
            _items = Nothing
        End Set

    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _extraKey As String
    Public Overridable Property ExtraKey() As System.String

        Get
            Return _extraKey
        End Get

        Set(ByVal value As System.String)
            _extraKey = value
            _items = Nothing
        End Set

    End Property

    'Creates a business object with all value set as not defined
    Public Sub New()
        'Implicit base New
    End Sub


    Public Sub New(ByVal entityID As System.Int64, _
                   ByVal dateKey As System.DateTime, _
                   ByVal extraKey As System.String)
        _entityID = entityID
        _dateKey = dateKey
        _extraKey = extraKey
    End Sub

    ''' <summary>
    ''' Follows the same flow as the item reader constructor, with DateKey falling back to
    ''' MxConstants.DATETIME_NULL. The reader is closed after this one row unless closeAfterRead is
    ''' False.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _entityID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "EntityID", Int64.MinValue)
        _dateKey = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "DateKey", MxConstants.DATETIME_NULL)
        _extraKey = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ExtraKey", Nothing)
        NewExtended(reader)

        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Fills only the three keys; ExtraKey defaults to String.Empty, unlike the Nothing given on
    ''' the reader path.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", Int64.MinValue)
        _dateKey = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "DateKey", MxConstants.DATETIME_NULL)
        _extraKey = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ExtraKey", String.Empty)
    End Sub

    ''' <summary>
    ''' Makes a key-only copy: Contents and FormStructuredDataID are left at their defaults.
    ''' </summary>
    Public Sub New(ByVal source As EntityDateFormStructuredData)
        Me.EntityID = source.EntityID
        Me.DateKey = source.DateKey
        Me.ExtraKey = source.ExtraKey
    End Sub

    Private Sub NewExtended(ByVal reader As System.Data.IDataReader)
        Me.ReadFromReader(reader)
    End Sub

    Private _items As Dictionary(Of String, Object)
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built from the fields as they are on first read; the EntityID, DateKey and ExtraKey
            ' setters each reset it so the next read reflects them.
            If (_items Is Nothing) Then
                _items = New Dictionary(Of String, Object)
                _items.Add("EntityID", Me._entityID)
                _items.Add("DateKey", Me._dateKey)
                _items.Add("ExtraKey", Me._extraKey)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As EntityDateFormStructuredData
    ''' <summary>
    ''' Shared "not defined" instance with EntityID set to Int64.MinValue, DateKey to
    ''' MxConstants.DATETIME_NULL and ExtraKey to String.Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As EntityDateFormStructuredData
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New EntityDateFormStructuredData()
                With emptyInstance
                    .EntityID = Int64.MinValue
                    .DateKey = MxConstants.DATETIME_NULL
                    .ExtraKey = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property


    ''' <summary>
    ''' Return a column collection based on the object's property
    ''' </summary>
    ''' <returns>List of columns retrieved from the data reader</returns>
    ''' <remarks></remarks>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' Lists the three key properties in EntityID, DateKey, ExtraKey order, resolved by name on
        ' each call.
        Dim list As New RENVATEC.Utilities.PropertyInfoCollection()
        Dim objectType As Type = GetType(EntityDateFormStructuredData)
        list.Add(objectType.GetProperty("EntityID"))
        list.Add(objectType.GetProperty("DateKey"))
        list.Add(objectType.GetProperty("ExtraKey"))
        Return list
    End Function

    ''' <summary>
    ''' Returns a column collection representing only the column(s) for the primary key(s)
    ''' </summary>
    ''' <returns>List of columns retrieved from the data reader</returns>
    ''' <remarks></remarks>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class

''' <summary>
''' EntityDateFormScalarData is the business objects that implements the EntityDateFormScalarData structure
''' </summary>   
''' <remarks></remarks>

<Serializable()> Public Class EntityDateFormScalarData
    Inherits FormScalarData
    Implements IAggregatable(Of EntityDateFormScalarData)


    ''' <summary>
    ''' Each typed overload chains to the key constructor, whose implicit base call sets every slot
    ''' to zero or an empty string, and then overwrites one slot. For example, New(7, d, "a", 5L)
    ''' leaves IntegerValue 5, FloatValue 0.0, MoneyValue 0 and StringValue "".
    ''' </summary>
    Public Sub New(ByVal entityID As Int64, ByVal dateKey As DateTime, ByVal extraKey As String, ByVal stringValue As String)
        Me.New(entityID, dateKey, extraKey)
        Me.StringValue = stringValue
    End Sub

    Public Sub New(ByVal entityID As Int64, ByVal dateKey As DateTime, ByVal extraKey As String, ByVal floatValue As Double?)
        Me.New(entityID, dateKey, extraKey)
        Me.FloatValue = floatValue
    End Sub

    Public Sub New(ByVal entityID As Int64, ByVal dateKey As DateTime, ByVal extraKey As String, ByVal integerValue As Int64?)
        Me.New(entityID, dateKey, extraKey)
        Me.IntegerValue = integerValue
    End Sub

    Public Sub New(ByVal entityID As Int64, ByVal dateKey As DateTime, ByVal extraKey As String, ByVal moneyValue As Decimal?)
        Me.New(entityID, dateKey, extraKey)
        Me.MoneyValue = moneyValue
    End Sub

    ''' <summary>
    ''' Implement sum
    ''' </summary>
    ''' <param name="entityDateFormScalarData"></param>
    ''' <remarks></remarks>
    Public Sub Sum(ByVal entityDateFormScalarData As EntityDateFormScalarData) Implements IAggregatable(Of EntityDateFormScalarData).Sum
        ' Adds the other record's numeric slots into this one, leaving StringValue and the keys
        ' untouched. Addition on nullables yields Nothing when either side has no value: 2.5 + 1.0
        ' gives 3.5, but 2.5 + Nothing gives Nothing, and that slot then stays Nothing for later
        ' sums. Records made by the typed constructors start at zero, so they sum as numbers.
        Me.FloatValue = Me.FloatValue + entityDateFormScalarData.FloatValue
        Me.IntegerValue = Me.IntegerValue + entityDateFormScalarData.IntegerValue
        Me.MoneyValue = Me.MoneyValue + entityDateFormScalarData.MoneyValue
    End Sub


    ''' <summary>
    ''' These key fields repeat those of EntityDateFormStructuredData because this class derives
    ''' from FormScalarData instead, and each setter clears the Items cache.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Int64
    Public Overridable Property EntityID() As System.Int64

        Get
            Return _entityID
        End Get

        Set(ByVal value As System.Int64)
            _entityID = value
            _items = Nothing
        End Set

    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dateKey As System.DateTime
    Public Overridable Property DateKey() As System.DateTime

        Get
            Return _dateKey
        End Get

        Set(ByVal value As System.DateTime)
            _dateKey = value
            _items = Nothing
        End Set

    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _extraKey As String
    Public Overridable Property ExtraKey() As System.String

        Get
            Return _extraKey
        End Get

        Set(ByVal value As System.String)
            _extraKey = value
            _items = Nothing
        End Set

    End Property

    'Creates a business object with all value set as not defined
    Public Sub New()
        'Implicit base New
    End Sub


    Public Sub New(ByVal entityID As System.Int64, _
                   ByVal dateKey As System.DateTime, _
                   ByVal extraKey As System.String)
        _entityID = entityID
        _dateKey = dateKey
        _extraKey = extraKey
    End Sub

    ''' <summary>
    ''' Reads the three keys, then the scalar columns through the base ReadFromReader. A value
    ''' column that yields nothing falls back to Nothing, overriding the base constructor's zero, so
    ''' such a record makes Sum produce Nothing for that slot.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _entityID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "EntityID", Int64.MinValue)
        _dateKey = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "DateKey", MxConstants.DATETIME_NULL)
        _extraKey = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ExtraKey", Nothing)
        NewExtended(reader)

        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Fills the keys only; the value slots keep the base constructor's zeros and empty string.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", Int64.MinValue)
        _dateKey = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "DateKey", MxConstants.DATETIME_NULL)
        _extraKey = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ExtraKey", String.Empty)
    End Sub

    ''' <summary>
    ''' Copies the keys only, so the copy's value slots are zero and an empty string rather than the
    ''' source's values; the list Copy therefore yields zeroed values.
    ''' </summary>
    Public Sub New(ByVal source As EntityDateFormScalarData)
        Me.EntityID = source.EntityID
        Me.DateKey = source.DateKey
        Me.ExtraKey = source.ExtraKey
    End Sub

    Private Sub NewExtended(ByVal reader As System.Data.IDataReader)
        Me.ReadFromReader(reader)
    End Sub

    Private _items As Dictionary(Of String, Object)
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' This snapshot lists only the keys, never the scalar values.
            If (_items Is Nothing) Then
                _items = New Dictionary(Of String, Object)
                _items.Add("EntityID", Me._entityID)
                _items.Add("DateKey", Me._dateKey)
                _items.Add("ExtraKey", Me._extraKey)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As EntityDateFormScalarData
    ''' <summary>
    ''' Shared "not defined" instance with the same key sentinels as the structured variant, and its
    ''' value slots are zero.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As EntityDateFormScalarData
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New EntityDateFormScalarData()
                With emptyInstance
                    .EntityID = Int64.MinValue
                    .DateKey = MxConstants.DATETIME_NULL
                    .ExtraKey = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property


    ''' <summary>
    ''' Return a column collection based on the object's property
    ''' </summary>
    ''' <returns>List of columns retrieved from the data reader</returns>
    ''' <remarks></remarks>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' Lists the keys only, in the same order as EntityDateFormStructuredData; the value slots
        ' are not part of this collection.
        Dim list As New RENVATEC.Utilities.PropertyInfoCollection()
        Dim objectType As Type = GetType(EntityDateFormScalarData)
        list.Add(objectType.GetProperty("EntityID"))
        list.Add(objectType.GetProperty("DateKey"))
        list.Add(objectType.GetProperty("ExtraKey"))
        Return list
    End Function

    ''' <summary>
    ''' Returns a column collection representing only the column(s) for the primary key(s)
    ''' </summary>
    ''' <returns>List of columns retrieved from the data reader</returns>
    ''' <remarks></remarks>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class

End Namespace
