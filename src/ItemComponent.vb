' Holds one item component record as an EntityBase: an ID, unit, unit amount, description, cost,
' two optional integer IDs and a yield correction factor. Each setter that detects a new value
' stores it, discards the cached Items dictionary and raises OnPropertyChanged, so the next read
' of Items rebuilds from the current fields. Instances come from the parameterless constructor, a
' full-argument constructor or an IDictionary, and the dictionary defaults are the same MinValue
' and empty-string values used by the shared Empty instance. ItemComponentList holds many records
' and exposes them as a list of EntityBase or as a data reader whose columns come from
' PropertyInformation.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

<Serializable()> Public Class ItemComponent
    Inherits EntityBase

#Region " Instance Properties "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _itemID As Int64
    Public Overridable Property ItemID() As Int64
        Get
            Return Me._itemID
        End Get
        Set(ByVal value As Int64)
            ' CObj of an Int64 always boxes a real value, so the first and third clauses are
            ' always false and the test comes down to the Equals check; setting 5 when the field
            ' already holds 5 raises no event.
            If (CObj(Me._itemID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._itemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._itemID) Is Nothing) Then
                Me._itemID = value
                ' Clearing the cache makes the Items getter rebuild on its next read; without it,
                ' Items would keep returning the old ItemID.
                _items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _inventoryUnit As String
    Public Overridable Property InventoryUnit() As String
        Get
            Return Me._inventoryUnit
        End Get
        Set(ByVal value As String)
            ' The three clauses cover Nothing to text, text to different text and text to Nothing;
            ' OrElse short-circuits after the first clause, so Equals is never called on a Nothing
            ' field. String.Equals is ordinal and case-sensitive, so "kg" to "KG" counts as a
            ' change.
            If (Me._inventoryUnit Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._inventoryUnit.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._inventoryUnit Is Nothing) Then
                Me._inventoryUnit = value
                _items = Nothing
                OnPropertyChanged("InventoryUnit")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _inventoryUnitAmount As Double
    Public Overridable Property InventoryUnitAmount() As Double
        Get
            Return Me._inventoryUnitAmount
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN, so assigning NaN twice raises the event
            ' only once, while 0.0 and -0.0 compare equal and raise nothing.
            If (CObj(Me._inventoryUnitAmount) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._inventoryUnitAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._inventoryUnitAmount) Is Nothing) Then
                Me._inventoryUnitAmount = value
                _items = Nothing
                OnPropertyChanged("InventoryUnitAmount")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _itemDescription As String
    Public Overridable Property ItemDescription() As String
        Get
            Return Me._itemDescription
        End Get
        Set(ByVal value As String)
            If (Me._itemDescription Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._itemDescription.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._itemDescription Is Nothing) Then
                Me._itemDescription = value
                _items = Nothing
                OnPropertyChanged("ItemDescription")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _cost As Decimal
    Public Overridable Property Cost() As Decimal
        Get
            Return Me._cost
        End Get
        Set(ByVal value As Decimal)
            If (CObj(Me._cost) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._cost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._cost) Is Nothing) Then
                Me._cost = value
                _items = Nothing
                OnPropertyChanged("Cost")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _zoneId As Nullable(Of Int32)
    Public Overridable Property ZoneId() As Nullable(Of Int32)
        Get
            Return Me._zoneId
        End Get
        Set(ByVal value As Nullable(Of Int32))
            ' CObj(value) boxes a Nullable as its Int32 or as Nothing. Tracing: 3 to 3 gives
            ' Equals True and no event; 3 to Nothing gives Equals(Nothing) False and an event;
            ' Nothing to Nothing fails both clauses and raises nothing.
            If (Not Me._zoneId.HasValue AndAlso value.HasValue) OrElse (Me._zoneId.HasValue AndAlso Not Me._zoneId.Value.Equals(CObj(value))) Then
                Me._zoneId = value
                _items = Nothing
                OnPropertyChanged("ZoneId")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _serviceTypeId As Nullable(Of Int32)
    Public Overridable Property ServiceTypeId() As Nullable(Of Int32)
        Get
            Return Me._serviceTypeId
        End Get
        Set(ByVal value As Nullable(Of Int32))
            ' Same Nullable comparison as ZoneId; for example, Nothing to 7 passes the first
            ' clause.
            If (Not Me._serviceTypeId.HasValue AndAlso value.HasValue) OrElse (Me._serviceTypeId.HasValue AndAlso Not Me._serviceTypeId.Value.Equals(CObj(value))) Then
                Me._serviceTypeId = value
                _items = Nothing
                OnPropertyChanged("ServiceTypeId")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _yieldCorrectionFactor As Double
    Public Overridable Property YieldCorrectionFactor() As Double
        Get
            Return Me._yieldCorrectionFactor
        End Get
        Set(ByVal value As Double)
            If (CObj(Me._yieldCorrectionFactor) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._yieldCorrectionFactor.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._yieldCorrectionFactor) Is Nothing) Then
                Me._yieldCorrectionFactor = value
                _items = Nothing
                OnPropertyChanged("YieldCorrectionFactor")
            End If
        End Set
    End Property

#End Region

#Region " Authorization Properties "

#End Region

#Region " Instance Constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly, bypassing the setters, so no change events fire and _items
    ''' stays Nothing until Items is first read.
    ''' </summary>
    Public Sub New(ByVal itemID As Int64, ByVal inventoryUnit As String, ByVal inventoryUnitAmount As Double, ByVal itemDescription As String, ByVal cost As Decimal, ByVal zoneId As Nullable(Of Int32), ByVal serviceTypeId As Nullable(Of Int32), ByVal yieldCorrectionFactor As Double)
        Me._itemID = itemID
        Me._inventoryUnit = inventoryUnit
        Me._inventoryUnitAmount = inventoryUnitAmount
        Me._itemDescription = itemDescription
        Me._cost = cost
        Me._zoneId = zoneId
        Me._serviceTypeId = serviceTypeId
        Me._yieldCorrectionFactor = yieldCorrectionFactor
    End Sub

    ''' <summary>
    ''' Keys match the property names. The fallback values passed for each type are the same
    ''' sentinels Empty uses, and the two nullable IDs fall back to Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        Me._itemID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ItemID", System.Int64.MinValue)
        Me._inventoryUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", System.String.Empty)
        Me._inventoryUnitAmount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "InventoryUnitAmount", System.Double.MinValue)
        Me._itemDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemDescription", System.String.Empty)
        Me._cost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Cost", System.Decimal.MinValue)
        Me._zoneId = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Int32))(dictionary, "ZoneId", Nothing)
        Me._serviceTypeId = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Int32))(dictionary, "ServiceTypeId", Nothing)
        Me._yieldCorrectionFactor = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "YieldCorrectionFactor", System.Double.MinValue)
    End Sub

#End Region

    ''' <summary>
    ''' Lazily built snapshot of the field values, keyed by property name; every setter resets it to
    ''' Nothing when a value changes.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built once and then reused until a setter clears it. The values are copied in when
            ' it is built, so editing the returned dictionary does not change the fields.
            ' XmlIgnore keeps this property out of XML serialization.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ItemID", _itemID)
                _items.Add("InventoryUnit", _inventoryUnit)
                _items.Add("InventoryUnitAmount", _inventoryUnitAmount)
                _items.Add("ItemDescription", _itemDescription)
                _items.Add("Cost", _cost)
                _items.Add("ZoneId", _zoneId)
                _items.Add("ServiceTypeId", _serviceTypeId)
                _items.Add("YieldCorrectionFactor", _yieldCorrectionFactor)
            End If
            Return _items
        End Get
    End Property

#Region " Instance Members "

    ''' <summary>
    ''' A single shared instance, created on first access to Empty and returned by every later call.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As ItemComponent
    Public Shared ReadOnly Property Empty() As ItemComponent
        Get
            If _empty Is Nothing Then
                ' Empty is built through the setters rather than the field constructor, so each
                ' sentinel passes the change checks; ZoneId and ServiceTypeId stay Nothing, and
                ' that raises no event.
                Dim emptyInstance As New ItemComponent()
                With emptyInstance
                    .ItemID = System.Int64.MinValue
                    .InventoryUnit = System.String.Empty
                    .InventoryUnitAmount = System.Double.MinValue
                    .ItemDescription = System.String.Empty
                    .Cost = System.Decimal.MinValue
                    .ZoneId = Nothing
                    .ServiceTypeId = Nothing
                    .YieldCorrectionFactor = System.Double.MinValue
                End With
                ' Because the instance is shared and mutable, changing a property on the object
                ' Empty returns changes what every later caller of Empty sees.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Builds a new collection on every call using reflection. The names must match the declared
    ''' properties, because GetProperty returns Nothing for a name it cannot find. The list uses the
    ''' same eight names in the same order as Items.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim result As New PropertyInfoCollection
        With GetType(ItemComponent)
            result.Add(.GetProperty("ItemID"))
            result.Add(.GetProperty("InventoryUnit"))
            result.Add(.GetProperty("InventoryUnitAmount"))
            result.Add(.GetProperty("ItemDescription"))
            result.Add(.GetProperty("Cost"))
            result.Add(.GetProperty("ZoneId"))
            result.Add(.GetProperty("ServiceTypeId"))
            result.Add(.GetProperty("YieldCorrectionFactor"))
        End With
        Return result
    End Function

    ''' <summary>
    ''' The reader uses exactly the same property set as PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
End Class

''' <summary>
''' A list of ItemComponent.
''' </summary>
<Serializable()> Public Class ItemComponentList
    Inherits List(Of ItemComponent)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of ItemComponent))
        MyBase.New(collection)
    End Sub

#Region " Conversion Methods "

    ''' <summary>
    ''' ToArray copies the current elements, so adding to or removing from either list later does
    ''' not affect the other, although both lists hold the same ItemComponent references.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(ToArray)
    End Function

#End Region

#Region " Instance Methods "

    ''' <summary>
    ''' The reader is given this list itself, with one column for each property from
    ''' ReaderPropertyInformation.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of ItemComponent)
        Return New MxBusinessObjectDataReader(Of ItemComponent)(Me, ItemComponent.ReaderPropertyInformation)
    End Function

#End Region

End Class
