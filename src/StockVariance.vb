' StockVariance holds the stock movement totals for one item and one entity over a start and end
' time, and derives a net adjustment from them. An instance is filled from explicit values, from a
' data reader row or from a dictionary, and any value the utility cannot supply takes a MinValue
' or DATETIME_NULL sentinel. Each of the twelve setters compares the new value, writes the field,
' clears the cached Items dictionary and raises a change notification, so Items is rebuilt from
' current fields the next time it is read. Empty hands out one shared sentinel instance, and
' PropertyInformation lists the twelve stored properties through reflection.
Option Strict On

Imports System.Reflection

Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

''' <summary>
''' Runtime serialization copies the private fields, and that includes the cached _items dictionary
''' when it has been built.
''' </summary>
<Serializable()> _
Public Class StockVariance
    Inherits EntityBase


#Region " Properties "

    ''' <summary>
    ''' Hiding every backing field in the debugger leaves only the public properties on show, so
    ''' each value appears once when an instance is inspected.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _startTime As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _endTime As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _purchaseQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _wasteQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _otherAdjustQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferINQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferOUTQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bOMMakeQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bOMUseQty As Double

    ''' <summary>
    ''' The result is worked out on every read and never cached, and it goes through the Overridable
    ''' properties, so overrides in derived classes take part. Purchases, other adjustments,
    ''' transfers in and BOM make are added, while sales, waste, transfers out and BOM use are
    ''' subtracted. With purchase 10, sales 4, waste 1 and transfer in 2 and the rest 0, the sum is
    ''' -4 + 10 - 1 + 0 + 2 - 0 + 0 - 0 = 7.
    ''' </summary>
    Public ReadOnly Property Adjusment() As Double
        Get
            ' The terms are added left to right. For Empty, where every quantity is
            ' Double.MinValue, the running total swings between Double.MaxValue, 0 and
            ' Double.MinValue and ends at exactly 0. A mix of sentinels and real numbers can leave
            ' a result near plus or minus Double.MaxValue instead.
            Return _
                -Me.SalesQty _
                + Me.PurchaseQty _
                - Me.WasteQty _
                + Me.OtherAdjustQty _
                + Me.TransferINQty _
                - Me.TransferOUTQty _
                + Me.BOMMakeQty _
                - Me.BOMUseQty
        End Get
    End Property

    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            ' Comparing first means that assigning the same value raises no notification and keeps
            ' the cached Items dictionary.
            If _entityID <> value Then
                _entityID = value
                ' The cached Items holds copies of the old field values, so it is dropped here and
                ' rebuilt on its next read.
                _items = Nothing
                ' The notification is raised only after the field and the cache are updated, so
                ' handlers that read Items or other properties see the new state.
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property ItemID() As Long
        Get
            Return _itemID
        End Get
        Set(ByVal value As Long)
            If _itemID <> value Then
                _itemID = value
                _items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property

    Public Overridable Property StartTime() As Date
        Get
            Return _startTime
        End Get
        Set(ByVal value As Date)
            If _startTime <> value Then
                _startTime = value
                _items = Nothing
                OnPropertyChanged("StartTime")
            End If
        End Set
    End Property

    Public Overridable Property EndTime() As Date
        Get
            Return _endTime
        End Get
        Set(ByVal value As Date)
            If _endTime <> value Then
                _endTime = value
                _items = Nothing
                OnPropertyChanged("EndTime")
            End If
        End Set
    End Property

    Public Overridable Property PurchaseQty() As Double
        Get
            Return _purchaseQty
        End Get
        Set(ByVal value As Double)
            ' Double setters use Equals rather than <>. Equals treats NaN as equal to NaN, so
            ' assigning NaN twice raises the notification only once. With <>, NaN would always
            ' count as changed.
            If Not _purchaseQty.Equals(value) Then
                _purchaseQty = value
                _items = Nothing
                OnPropertyChanged("PurchaseQty")
            End If
        End Set
    End Property

    Public Overridable Property SalesQty() As Double
        Get
            Return _salesQty
        End Get
        Set(ByVal value As Double)
            If Not _salesQty.Equals(value) Then
                _salesQty = value
                _items = Nothing
                OnPropertyChanged("SalesQty")
            End If
        End Set
    End Property

    Public Overridable Property WasteQty() As Double
        Get
            Return _wasteQty
        End Get
        Set(ByVal value As Double)
            If Not _wasteQty.Equals(value) Then
                _wasteQty = value
                _items = Nothing
                OnPropertyChanged("WasteQty")
            End If
        End Set
    End Property

    Public Overridable Property OtherAdjustQty() As Double
        Get
            Return _otherAdjustQty
        End Get
        Set(ByVal value As Double)
            If Not _otherAdjustQty.Equals(value) Then
                _otherAdjustQty = value
                _items = Nothing
                OnPropertyChanged("OtherAdjustQty")
            End If
        End Set
    End Property

    Public Overridable Property TransferINQty() As Double
        Get
            Return _transferINQty
        End Get
        Set(ByVal value As Double)
            If Not _transferINQty.Equals(value) Then
                _transferINQty = value
                _items = Nothing
                OnPropertyChanged("TransferINQty")
            End If
        End Set
    End Property

    Public Overridable Property TransferOUTQty() As Double
        Get
            Return _transferOUTQty
        End Get
        Set(ByVal value As Double)
            If Not _transferOUTQty.Equals(value) Then
                _transferOUTQty = value
                _items = Nothing
                OnPropertyChanged("TransferOUTQty")
            End If
        End Set
    End Property

    Public Overridable Property BOMMakeQty() As Double
        Get
            Return _bOMMakeQty
        End Get
        Set(ByVal value As Double)
            If Not _bOMMakeQty.Equals(value) Then
                _bOMMakeQty = value
                _items = Nothing
                OnPropertyChanged("BOMMakeQty")
            End If
        End Set
    End Property

    Public Overridable Property BOMUseQty() As Double
        Get
            Return _bOMUseQty
        End Get
        Set(ByVal value As Double)
            If Not _bOMUseQty.Equals(value) Then
                _bOMUseQty = value
                _items = Nothing
                OnPropertyChanged("BOMUseQty")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Provides constructor for object StockVariance.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Provides constructor for object StockVariance.
    ''' </summary>
    ''' <param name="entityID">Parameter 'entityID' of type 'Long'.</param>
    ''' <param name="itemID">Parameter 'itemID' of type 'Long'.</param>
    ''' <param name="startTime">Parameter 'startTime' of type 'Date'.</param>
    ''' <param name="endTime">Parameter 'endTime' of type 'Date'.</param>
    ''' <param name="purchaseQty">Parameter 'purchaseQty' of type 'Double'.</param>
    ''' <param name="salesQty">Parameter 'salesQty' of type 'Double'.</param>
    ''' <param name="wasteQty">Parameter 'wasteQty' of type 'Double'.</param>
    ''' <param name="otherAdjustQty">Parameter 'otherAdjustQty' of type 'Double'.</param>
    ''' <param name="transferINQty">Parameter 'transferINQty' of type 'Double'.</param>
    ''' <param name="transferOUTQty">Parameter 'transferOUTQty' of type 'Double'.</param>
    ''' <param name="bOMMakeQty">Parameter 'bOMMakeQty' of type 'Double'.</param>
    ''' <param name="bOMUseQty">Parameter 'bOMUseQty' of type 'Double'.</param>
    Public Sub New(ByVal entityID As Long, ByVal itemID As Long, ByVal startTime As Date, ByVal endTime As Date, ByVal purchaseQty As Double, ByVal salesQty As Double, ByVal wasteQty As Double, ByVal otherAdjustQty As Double, ByVal transferINQty As Double, ByVal transferOUTQty As Double, ByVal bOMMakeQty As Double, ByVal bOMUseQty As Double)
        ' Fields are set directly here, bypassing the setters, so no change notification is
        ' raised. _items is still Nothing at this point, so no cache needs clearing.
        _entityID = entityID
        _itemID = itemID
        _startTime = startTime
        _endTime = endTime
        _purchaseQty = purchaseQty
        _salesQty = salesQty
        _wasteQty = wasteQty
        _otherAdjustQty = otherAdjustQty
        _transferINQty = transferINQty
        _transferOUTQty = transferOUTQty
        _bOMMakeQty = bOMMakeQty
        _bOMUseQty = bOMUseQty
    End Sub

    ''' <summary>
    ''' Provides reader constructor for object StockVariance.
    ''' </summary>
    ''' <param name="reader">Reader containing object information (type 'System.Data.IDataReader').</param>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        ' Passing True closes the reader after this one object is built, so the caller cannot move
        ' on to further rows. Code that walks many rows needs the two-argument form with False.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Provides reader constructor for object StockVariance.
    ''' </summary>
    ''' <param name="reader">Reader containing object information (type System.Data.IDataReader).</param>
    ''' <param name="closeAfterRead">Boolean value indicating whether reader should be closed after being read (type 'Boolean').</param>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        ' Columns are fetched by name, and each call passes a fallback default to the utility:
        ' Long.MinValue for ids, DATETIME_NULL for dates and Double.MinValue for quantities. These
        ' are the same sentinels that Empty uses.
        _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _itemID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
        _startTime = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "StartTime", MxConstants.DATETIME_NULL)
        _endTime = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "EndTime", MxConstants.DATETIME_NULL)
        _purchaseQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "PurchaseQty", Double.MinValue)
        _salesQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "SalesQty", Double.MinValue)
        _wasteQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "WasteQty", Double.MinValue)
        _otherAdjustQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "OtherAdjustQty", Double.MinValue)
        _transferINQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "TransferINQty", Double.MinValue)
        _transferOUTQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "TransferOUTQty", Double.MinValue)
        _bOMMakeQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "BOMMakeQty", Double.MinValue)
        _bOMUseQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "BOMUseQty", Double.MinValue)
        ' The reader is closed only after all twelve columns have been read, and only when the
        ' caller asked for it. Otherwise it stays open and belongs to the caller.
        If closeAfterRead Then reader.Close()


    End Sub

    ''' <summary>
    ''' Provides dictionary constructor for object StockVariance.
    ''' </summary>
    ''' <param name="dictionary">Dictionary containing object information (type 'System.Collections.IDictionary').</param>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        ' The keys and defaults match the reader constructor and the keys written by Items. As a
        ' result, a dictionary taken from Items rebuilds an instance with the same twelve values.
        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _itemID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
        _startTime = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "StartTime", MxConstants.DATETIME_NULL)
        _endTime = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "EndTime", MxConstants.DATETIME_NULL)
        _purchaseQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "PurchaseQty", Double.MinValue)
        _salesQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "SalesQty", Double.MinValue)
        _wasteQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "WasteQty", Double.MinValue)
        _otherAdjustQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "OtherAdjustQty", Double.MinValue)
        _transferINQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "TransferINQty", Double.MinValue)
        _transferOUTQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "TransferOUTQty", Double.MinValue)
        _bOMMakeQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "BOMMakeQty", Double.MinValue)
        _bOMUseQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "BOMUseQty", Double.MinValue)

    End Sub

    ''' <summary>
    ''' This field caches the name/value view of the fields, and Nothing means it must be rebuilt.
    ''' Every setter resets it, and the constructors leave it as Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Returns a name/value collection of property information.
    ''' </summary>
    ''' <value>Property Items as System.Collections.Generic.Dictionary(Of String, Object).</value>
    ''' <returns>Returns collection of property information.</returns>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary( _
        Of String, Object)
        Get
            ' The dictionary is built lazily from the current fields. The values are boxed copies,
            ' so editing the returned dictionary does not change the object's fields. The
            ' dictionary holds only the twelve stored values, and Adjusment and Key are not part
            ' of it.
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                _items.Add("EntityID", _entityID)
                _items.Add("ItemID", _itemID)
                _items.Add("StartTime", _startTime)
                _items.Add("EndTime", _endTime)
                _items.Add("PurchaseQty", _purchaseQty)
                _items.Add("SalesQty", _salesQty)
                _items.Add("WasteQty", _wasteQty)
                _items.Add("OtherAdjustQty", _otherAdjustQty)
                _items.Add("TransferINQty", _transferINQty)
                _items.Add("TransferOUTQty", _transferOUTQty)
                _items.Add("BOMMakeQty", _bOMMakeQty)
                _items.Add("BOMUseQty", _bOMUseQty)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' This shared field holds the single lazily created instance that Empty returns to every
    ''' caller.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As StockVariance

    ''' <summary>
    ''' Provides an empty instance of StockVariance.
    ''' </summary>
    ''' <value>Property Empty as StockVariance.</value>
    ''' <returns>An empty instance of StockVariance.</returns>
    Public Shared ReadOnly Property Empty() As StockVariance
        Get
            ' The instance is created on first access and reused afterwards. Because one object is
            ' shared, a change made through its setters is seen by every later caller of Empty.
            If _empty Is Nothing Then
                ' Values are assigned through the setters, so each one passes the setter's
                ' comparison and raises a notification on the new, unobserved instance.
                Dim emptyInstance As New StockVariance
                With emptyInstance
                    .EntityID = Long.MinValue
                    .ItemID = Long.MinValue
                    .StartTime = MxConstants.DATETIME_NULL
                    .EndTime = MxConstants.DATETIME_NULL
                    .PurchaseQty = Double.MinValue
                    .SalesQty = Double.MinValue
                    .WasteQty = Double.MinValue
                    .OtherAdjustQty = Double.MinValue
                    .TransferINQty = Double.MinValue
                    .TransferOUTQty = Double.MinValue
                    .BOMMakeQty = Double.MinValue
                    .BOMUseQty = Double.MinValue

                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Provides object property information similar to GetType, except this is faster.
    ''' </summary>
    ''' <returns>Collection of property information located in RENVATEC.Utilities.PropertyInfoCollection.</returns>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' A new collection is built on every call, in the same order as the Items keys.
        ' Type.GetProperty returns Nothing for a name it cannot find, so renaming a property
        ' without updating its string here would add Nothing to the collection. Adjusment, Key and
        ' Items are not listed.
        Dim properties As New PropertyInfoCollection
        Dim type As Type = GetType(StockVariance)
        properties.Add(type.GetProperty("EntityID"))
        properties.Add(type.GetProperty("ItemID"))
        properties.Add(type.GetProperty("StartTime"))
        properties.Add(type.GetProperty("EndTime"))
        properties.Add(type.GetProperty("PurchaseQty"))
        properties.Add(type.GetProperty("SalesQty"))
        properties.Add(type.GetProperty("WasteQty"))
        properties.Add(type.GetProperty("OtherAdjustQty"))
        properties.Add(type.GetProperty("TransferINQty"))
        properties.Add(type.GetProperty("TransferOUTQty"))
        properties.Add(type.GetProperty("BOMMakeQty"))
        properties.Add(type.GetProperty("BOMUseQty"))

        Return properties
    End Function

    ''' <summary>
    ''' Provides access to the business object's reader property information.
    ''' </summary>
    ''' <returns>Collection of property information located in RENVATEC.Utilities.PropertyInfoCollection.</returns>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' The reader's column set is the same as the stored property set, so this returns an
        ' identical, newly built collection.
        Return PropertyInformation()
    End Function

    ''' <summary>
    ''' The key is ItemID alone, so two variances for the same item but with different entities or
    ''' time windows share a key. With no access modifier, the property is Public by default.
    ''' </summary>
    ReadOnly Property Key() As Long
        Get
            Return Me.ItemID
        End Get
    End Property
#End Region

End Class
