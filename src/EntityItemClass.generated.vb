' Holds three values (ItemClassID, EntityID and InventoryUnitCost), set from explicit arguments,
' from the current row of an IDataReader or from an IDictionary. Each read passes Long.MinValue or
' Decimal.MinValue as its fallback, and Empty uses the same values. All three setters use one
' change test and discard the lazily built Items dictionary, which copies the fields under their
' property names. PropertyInformation returns the same three names in the same order. The whole
' file is compiled only when the CODEGEN symbol is not defined.
#If Not CODEGEN Then
Option Explicit On
Option Strict On

Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Reflection
Imports RENVATEC.Utilities

#Region " EntityItemClass "

<Serializable()> Public Class EntityItemClass
    Inherits EntityBase

#Region " Constructors "

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Fields are written directly, bypassing the setters, so construction raises no
    ''' PropertyChanged.
    ''' </summary>
    Public Sub New(ByVal itemClassID As Long, ByVal entityID As Long, ByVal inventoryUnitCost As Decimal)
        _itemClassID = itemClassID
        _entityID = entityID
        _inventoryUnitCost = inventoryUnitCost
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Only the reader's current row is read and Read is never called here, so the caller positions
    ''' the reader first. The one-argument overload passes True, so a loop over many rows must use
    ''' this overload with False and close the reader itself.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _itemClassID = (DataHelper.TryGetValueFromReader(reader, "ItemClassID", Long.MinValue))
        _entityID = (DataHelper.TryGetValueFromReader(reader, "EntityID", Long.MinValue))
        _inventoryUnitCost = (DataHelper.TryGetValueFromReader(reader, "InventoryUnitCost", Decimal.MinValue))
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _itemClassID = (DataHelper.TryGetValueFromDictionary(dictionary, "ItemClassID", Long.MinValue))
        _entityID = (DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue))
        _inventoryUnitCost = (DataHelper.TryGetValueFromDictionary(dictionary, "InventoryUnitCost", Decimal.MinValue))
    End Sub

#End Region


#Region " Properties "

    ''' <summary>
    ''' This object reference is kept apart from the scalar values. It is not in Items or
    ''' PropertyInformation, and setting it neither updates ItemClassID, clears the cache nor raises
    ''' an event.
    ''' </summary>
    Public Overridable Property ItemClass() As ItemClass
        Get
            Return _itemClass
        End Get
        Set(ByVal value As ItemClass)
            _itemClass = value
        End Set
    End Property
    Private _itemClass As ItemClass

    Public Overridable Property ItemClassID() As Long
        Get
            Return _itemClassID
        End Get
        Set(ByVal value As Long)
            ' Both sides are value types, so CObj boxes them and never yields Nothing. The test
            ' therefore reduces to Not _itemClassID.Equals(value), and assigning 42 over 42 does
            ' nothing.
            If CObj(_itemClassID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso (Not _itemClassID.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_itemClassID) IsNot Nothing Then
                _itemClassID = value
                ' Raised after the cache is cleared, so a handler reading Items during
                ' the event sees the new values.
                _items = Nothing
                OnPropertyChanged("ItemClassID")
            End If
        End Set
    End Property

    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            If CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso (Not _entityID.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property InventoryUnitCost() As Decimal
        Get
            Return _inventoryUnitCost
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value, not scale. With 1.5 stored, assigning 1.50
            ' counts as no change, so the field keeps 1.5 and no event fires.
            If CObj(_inventoryUnitCost) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso (Not _inventoryUnitCost.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_inventoryUnitCost) IsNot Nothing Then
                _inventoryUnitCost = value
                _items = Nothing
                OnPropertyChanged("InventoryUnitCost")
            End If
        End Set
    End Property

#End Region

#Region " Declarations "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemClassID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnitCost As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As EntityItemClass
    Private _items As Generic.Dictionary(Of String, Object)

#End Region

#Region " Properites "

    ''' <summary>
    ''' The dictionary is built once from the fields and reused until a setter clears _items. It
    ''' holds copies of the values, so editing it leaves the entity unchanged, and a dictionary
    ''' fetched before a change keeps the old values. XmlIgnore keeps it out of XML serialization.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                _items.Add("ItemClassID", _itemClassID)
                _items.Add("EntityID", _entityID)
                _items.Add("InventoryUnitCost", _inventoryUnitCost)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Created on first read and then returned as the same instance, so a change made through its
    ''' setters is seen by every later caller. Each assignment passes through a setter, and since a
    ''' new instance holds 0, each one counts as a change.
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As EntityItemClass
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New EntityItemClass
                emptyInstance.ItemClassID = Long.MinValue
                emptyInstance.EntityID = Long.MinValue
                emptyInstance.InventoryUnitCost = Decimal.MinValue
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " Static Property Information "

    ''' <summary>
    ''' Builds a new collection on every call by looking up names on EntityItemClass itself, not on
    ''' the runtime type. Renaming a property without updating its string here makes GetProperty
    ''' return Nothing for that entry.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim result As New PropertyInfoCollection
        Dim t As Type = GetType(EntityItemClass)
        result.Add(t.GetProperty("ItemClassID"))
        result.Add(t.GetProperty("EntityID"))
        result.Add(t.GetProperty("InventoryUnitCost"))
        Return result
    End Function

    ''' <summary>
    ''' Gives the same list as PropertyInformation, matching the three columns the reader
    ''' constructor reads.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
#End Region

#End If
