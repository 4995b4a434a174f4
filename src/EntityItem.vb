Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

''' <summary>
''' An item as a store holds it. ItemID, EntityID, InventoryUnitCost, ItemState and YieldCorrectionFactor
''' are the inventory-movement view's (InventoryMovement.EntityItem); this adds the store flags that the
''' adjustment import checks.
''' </summary>
<Serializable()> _
Public Class EntityItem
    Inherits InventoryMovement.EntityItem

    Public Enum EntityItemState
        NotInitialized = 0
    End Enum

    ''' <summary>
    ''' The unit of an item's safety stock (SafetyStockUnit); only InventoryUnits is a quantity that unit
    ''' conversion touches.
    ''' </summary>
    Public Enum EntityItemSafetyStock
        <EnumDescription("Days")> Days = 1
        <EnumDescription("Percentage")> Percentage = 2
        <EnumDescription("Inventory Units")> InventoryUnits = 3
    End Enum

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inUse As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _waste As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _canSample As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As EntityItem

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New(reader, False)
        _inUse = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "InUse", False)
        _waste = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Waste", False)
        _canSample = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "CanSample", False)
        If closeAfterRead Then reader.Close()
    End Sub

    Public Sub New(ByVal row As DataRow)
        MyBase.New(row.Table.Columns.Cast(Of DataColumn).ToDictionary(Function(c) c.ColumnName, Function(c) row(c)))
        _inUse = DataHelper.TryGetValueFromRow(Of Boolean)(row, "InUse", False)
        _waste = DataHelper.TryGetValueFromRow(Of Boolean)(row, "Waste", False)
        _canSample = DataHelper.TryGetValueFromRow(Of Boolean)(row, "CanSample", False)
    End Sub

    Public Overridable Property InUse() As Boolean
        Get
            Return _inUse
        End Get
        Set(ByVal value As Boolean)
            If _inUse <> value Then
                _inUse = value
                OnPropertyChanged("InUse")
            End If
        End Set
    End Property

    Public Overridable Property Waste() As Boolean
        Get
            Return _waste
        End Get
        Set(ByVal value As Boolean)
            If _waste <> value Then
                _waste = value
                OnPropertyChanged("Waste")
            End If
        End Set
    End Property

    Public Overridable Property CanSample() As Boolean
        Get
            Return _canSample
        End Get
        Set(ByVal value As Boolean)
            If _canSample <> value Then
                _canSample = value
                OnPropertyChanged("CanSample")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The inventory-movement values and the store flags; built on each read, so it follows every setter.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            Dim result As New Dictionary(Of String, Object)(MyBase.Items)
            result.Add("InUse", _inUse)
            result.Add("Waste", _waste)
            result.Add("CanSample", _canSample)
            Return result
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Empty() As EntityItem
        Get
            If _empty Is Nothing Then
                _empty = New EntityItem()
                With _empty
                    .ItemID = Long.MinValue
                    .EntityID = Long.MinValue
                    .InventoryUnitCost = Decimal.MinValue
                    .ItemState = EntityItemState.NotInitialized
                    .YieldCorrectionFactor = Double.MinValue
                End With
            End If
            Return _empty
        End Get
    End Property

    Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
        Dim result As PropertyInfoCollection = InventoryMovement.EntityItem.PropertyInformation()
        result.Add(GetType(EntityItem).GetProperty("InUse"))
        result.Add(GetType(EntityItem).GetProperty("Waste"))
        result.Add(GetType(EntityItem).GetProperty("CanSample"))
        Return result
    End Function

    Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
