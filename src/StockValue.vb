' Models one stock row: a Long identifier, a text field and twenty Double figures, set from
' constructor arguments, from the current row of an IDataReader, or from an IDictionary keyed by
' property name. Each setter raises OnPropertyChanged only when the value really differs, and
' drops the cached Items dictionary so its next read reflects the change. StockValueList and
' StockValueCollection read every row of a reader into StockValue objects. They pass False so the
' per-row constructor leaves the reader open, then close it once at the end when asked. The
' collection indexes its items by Key, which is ItemId. The same property names serve as reader
' columns, dictionary keys, Items keys and PropertyInformation entries, so renaming one means
' renaming all four.
Option Strict On
Imports System
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
#Region "Defined Includes"
#Region "Namespace Includes"
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

#End Region
#End Region

''' <summary>
''' Binary-serializable entity whose twenty-two settable properties all follow one pattern: a
''' backing field hidden from the debugger, an Overridable property, and a setter that compares,
''' assigns, clears _items, then notifies.
''' </summary>
<Serializable()> _
Public Class StockValue
    Inherits EntityBase

    ''' <summary>
    ''' Leaves every number at 0 and Description at Nothing, which is not the same as Empty, where
    ''' the numbers are Long.MinValue or Double.MinValue and Description is String.Empty.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Arguments go straight into the fields in the declared order, so no OnPropertyChanged is
    ''' raised and _items stays Nothing until its first read; callers passing positional arguments
    ''' must keep this exact order of twenty-two values.
    ''' </summary>
    Public Sub New(itemId As Long, description As String, totalAdjustedStockValue As Double, totalAdjustedStockCount As Double, stockCountValue As Double, stockCountQuantity As Double, _
        purchase1Value As Double, purchase1Quantity As Double, purchaseStockAdjustValue As Double, purchaseStockAdjustQuantiy As Double, _
        retWasteInternalValue As Double, retWasteInternalQuantity As Double, transferInValue As Double, transferInQuantity As Double, _
        transferOutValue As Double, transferOutQuantity As Double, salesValue As Double, salesAmount As Double, _
        bOMMakeValue As Double, bOMMakeAmount As Double, bOMUseValue As Double, bOMUseAmount As Double)
        _itemId = itemId
        _description = description
        _totalAdjustedStockValue = totalAdjustedStockValue
        _totalAdjustedStockCount = totalAdjustedStockCount
        _stockCountValue = stockCountValue
        _stockCountQuantity = stockCountQuantity
        _purchase1Value = purchase1Value
        _purchase1Quantity = purchase1Quantity
        _purchaseStockAdjustValue = purchaseStockAdjustValue
        _purchaseStockAdjustQuantiy = purchaseStockAdjustQuantiy
        _retWasteInternalValue = retWasteInternalValue
        _retWasteInternalQuantity = retWasteInternalQuantity
        _transferInValue = transferInValue
        _transferInQuantity = transferInQuantity
        _transferOutValue = transferOutValue
        _transferOutQuantity = transferOutQuantity
        _salesValue = salesValue
        _salesAmount = salesAmount
        _bOMMakeValue = bOMMakeValue
        _bOMMakeAmount = bOMMakeAmount
        _bOMUseValue = bOMUseValue
        _bOMUseAmount = bOMUseAmount
    End Sub

    ''' <summary>
    ''' Reads the row the reader is already positioned on and then closes the reader; it never calls
    ''' Read itself, so the caller must have advanced to a row first.
    ''' </summary>
    Public Sub New(reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Each column is looked up by the property's own name, and for each number the third argument
    ''' is Long.MinValue or Double.MinValue, the same values Empty assigns.
    ''' </summary>
    Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
        _itemId = MxDataUtility.TryGetValueFromReader(reader, "ItemId", Long.MinValue)
        ' The Description fallback passed here is Nothing, while the dictionary constructor passes
        ' String.Empty for the same field.
        _description = MxDataUtility.TryGetValueFromReader(reader, "Description", CType(Nothing, String))
        _totalAdjustedStockValue = MxDataUtility.TryGetValueFromReader(reader, "TotalAdjustedStockValue", Double.MinValue)
        _totalAdjustedStockCount = MxDataUtility.TryGetValueFromReader(reader, "TotalAdjustedStockCount", Double.MinValue)
        _stockCountValue = MxDataUtility.TryGetValueFromReader(reader, "StockCountValue", Double.MinValue)
        _stockCountQuantity = MxDataUtility.TryGetValueFromReader(reader, "StockCountQuantity", Double.MinValue)
        _purchase1Value = MxDataUtility.TryGetValueFromReader(reader, "Purchase1Value", Double.MinValue)
        _purchase1Quantity = MxDataUtility.TryGetValueFromReader(reader, "Purchase1Quantity", Double.MinValue)
        _purchaseStockAdjustValue = MxDataUtility.TryGetValueFromReader(reader, "PurchaseStockAdjustValue", Double.MinValue)
        _purchaseStockAdjustQuantiy = MxDataUtility.TryGetValueFromReader(reader, "PurchaseStockAdjustQuantiy", Double.MinValue)
        _retWasteInternalValue = MxDataUtility.TryGetValueFromReader(reader, "RetWasteInternalValue", Double.MinValue)
        _retWasteInternalQuantity = MxDataUtility.TryGetValueFromReader(reader, "RetWasteInternalQuantity", Double.MinValue)
        _transferInValue = MxDataUtility.TryGetValueFromReader(reader, "TransferInValue", Double.MinValue)
        _transferInQuantity = MxDataUtility.TryGetValueFromReader(reader, "TransferInQuantity", Double.MinValue)
        _transferOutValue = MxDataUtility.TryGetValueFromReader(reader, "TransferOutValue", Double.MinValue)
        _transferOutQuantity = MxDataUtility.TryGetValueFromReader(reader, "TransferOutQuantity", Double.MinValue)
        _salesValue = MxDataUtility.TryGetValueFromReader(reader, "SalesValue", Double.MinValue)
        _salesAmount = MxDataUtility.TryGetValueFromReader(reader, "SalesAmount", Double.MinValue)
        _bOMMakeValue = MxDataUtility.TryGetValueFromReader(reader, "BOMMakeValue", Double.MinValue)
        _bOMMakeAmount = MxDataUtility.TryGetValueFromReader(reader, "BOMMakeAmount", Double.MinValue)
        _bOMUseValue = MxDataUtility.TryGetValueFromReader(reader, "BOMUseValue", Double.MinValue)
        _bOMUseAmount = MxDataUtility.TryGetValueFromReader(reader, "BOMUseAmount", Double.MinValue)
        ' Both container constructors pass False here, because closing the reader after the first
        ' row would end their Read loop early.
        If (closeAfterRead) Then
            reader.Close()
        End If
    End Sub
    ''' <summary>
    ''' Uses exactly the key names that Items writes and that the reader constructor uses as
    ''' columns, so those three lists of names must stay in step.
    ''' </summary>
    Public Sub New(dictionary As IDictionary)
        _itemId = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemId", Long.MinValue)
        ' String.Empty here, unlike the Nothing that the reader constructor passes for the same
        ' field.
        _description = MxDataUtility.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        _totalAdjustedStockValue = MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalAdjustedStockValue", Double.MinValue)
        _totalAdjustedStockCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalAdjustedStockCount", Double.MinValue)
        _stockCountValue = MxDataUtility.TryGetValueFromDictionary(dictionary, "StockCountValue", Double.MinValue)
        _stockCountQuantity = MxDataUtility.TryGetValueFromDictionary(dictionary, "StockCountQuantity", Double.MinValue)
        _purchase1Value = MxDataUtility.TryGetValueFromDictionary(dictionary, "Purchase1Value", Double.MinValue)
        _purchase1Quantity = MxDataUtility.TryGetValueFromDictionary(dictionary, "Purchase1Quantity", Double.MinValue)
        _purchaseStockAdjustValue = MxDataUtility.TryGetValueFromDictionary(dictionary, "PurchaseStockAdjustValue", Double.MinValue)
        _purchaseStockAdjustQuantiy = MxDataUtility.TryGetValueFromDictionary(dictionary, "PurchaseStockAdjustQuantiy", Double.MinValue)
        _retWasteInternalValue = MxDataUtility.TryGetValueFromDictionary(dictionary, "RetWasteInternalValue", Double.MinValue)
        _retWasteInternalQuantity = MxDataUtility.TryGetValueFromDictionary(dictionary, "RetWasteInternalQuantity", Double.MinValue)
        _transferInValue = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransferInValue", Double.MinValue)
        _transferInQuantity = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransferInQuantity", Double.MinValue)
        _transferOutValue = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransferOutValue", Double.MinValue)
        _transferOutQuantity = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransferOutQuantity", Double.MinValue)
        _salesValue = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesValue", Double.MinValue)
        _salesAmount = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesAmount", Double.MinValue)
        _bOMMakeValue = MxDataUtility.TryGetValueFromDictionary(dictionary, "BOMMakeValue", Double.MinValue)
        _bOMMakeAmount = MxDataUtility.TryGetValueFromDictionary(dictionary, "BOMMakeAmount", Double.MinValue)
        _bOMUseValue = MxDataUtility.TryGetValueFromDictionary(dictionary, "BOMUseValue", Double.MinValue)
        _bOMUseAmount = MxDataUtility.TryGetValueFromDictionary(dictionary, "BOMUseAmount", Double.MinValue)
    End Sub


    ''' <summary>
    ''' Cache for the Items getter: Nothing means not yet built or made stale by a setter, and each
    ''' setter resets it to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on demand from the current fields. For example, after SalesValue goes from 10
            ' to 12 the setter clears the cache, and the next read here creates a fresh dictionary
            ' holding 12. Values are boxed copies, so a dictionary handed out earlier keeps the
            ' old numbers.
            If (_items Is Nothing) Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ItemId", _itemId)
                _items.Add("Description", _description)
                _items.Add("TotalAdjustedStockValue", _totalAdjustedStockValue)
                _items.Add("TotalAdjustedStockCount", _totalAdjustedStockCount)
                _items.Add("StockCountValue", _stockCountValue)
                _items.Add("StockCountQuantity", _stockCountQuantity)
                _items.Add("Purchase1Value", _purchase1Value)
                _items.Add("Purchase1Quantity", _purchase1Quantity)
                _items.Add("PurchaseStockAdjustValue", _purchaseStockAdjustValue)
                _items.Add("PurchaseStockAdjustQuantiy", _purchaseStockAdjustQuantiy)
                _items.Add("RetWasteInternalValue", _retWasteInternalValue)
                _items.Add("RetWasteInternalQuantity", _retWasteInternalQuantity)
                _items.Add("TransferInValue", _transferInValue)
                _items.Add("TransferInQuantity", _transferInQuantity)
                _items.Add("TransferOutValue", _transferOutValue)
                _items.Add("TransferOutQuantity", _transferOutQuantity)
                _items.Add("SalesValue", _salesValue)
                _items.Add("SalesAmount", _salesAmount)
                _items.Add("BOMMakeValue", _bOMMakeValue)
                _items.Add("BOMMakeAmount", _bOMMakeAmount)
                _items.Add("BOMUseValue", _bOMUseValue)
                _items.Add("BOMUseAmount", _bOMUseAmount)
            End If
            ' Returns the cached instance itself, so repeated reads with no change in between give
            ' the same object.
            Return _items
        End Get
    End Property


#Region "Properties"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemId As Long
    ''' <summary>
    ''' Serves as Key for StockValueCollection; changing it on an item already in such a collection
    ''' does not move the item in the collection's lookup, since KeyedCollection reads the key only
    ''' when an item is added or set.
    ''' </summary>
    Public Overridable Property ItemId() As Long
        Get
            Return _itemId
        End Get
        Set(ByVal value As Long)
            If Not _itemId.Equals(value) Then
                _itemId = value
                ' Cleared before OnPropertyChanged, so code that reads Items during that
                ' call sees the new value.
                _items = Nothing
                OnPropertyChanged("ItemId")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            ' Null-aware inequality test, case by case: Nothing to "A" passes the first test, "A"
            ' to "B" the second, and "A" to Nothing the third. Nothing to Nothing and "A" to "A"
            ' pass none and raise no event. The first test short-circuits before the second could
            ' call Equals on Nothing. String.Equals is ordinal, so "a" to "A" counts as a change.
            If (_description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _totalAdjustedStockValue As Double
    Public Overridable Property TotalAdjustedStockValue() As Double
        Get
            Return _totalAdjustedStockValue
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN, so setting NaN twice raises a single
            ' notification; 0.0 and -0.0 compare equal, so switching between them raises none.
            If Not _totalAdjustedStockValue.Equals(value) Then
                _totalAdjustedStockValue = value
                _items = Nothing
                OnPropertyChanged("TotalAdjustedStockValue")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _totalAdjustedStockCount As Double
    Public Overridable Property TotalAdjustedStockCount() As Double
        Get
            Return _totalAdjustedStockCount
        End Get
        Set(ByVal value As Double)
            If Not _totalAdjustedStockCount.Equals(value) Then
                _totalAdjustedStockCount = value
                _items = Nothing
                OnPropertyChanged("TotalAdjustedStockCount")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _stockCountValue As Double
    Public Overridable Property StockCountValue() As Double
        Get
            Return _stockCountValue
        End Get
        Set(ByVal value As Double)
            If Not _stockCountValue.Equals(value) Then
                _stockCountValue = value
                _items = Nothing
                OnPropertyChanged("StockCountValue")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _stockCountQuantity As Double
    Public Overridable Property StockCountQuantity() As Double
        Get
            Return _stockCountQuantity
        End Get
        Set(ByVal value As Double)
            If Not _stockCountQuantity.Equals(value) Then
                _stockCountQuantity = value
                _items = Nothing
                OnPropertyChanged("StockCountQuantity")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _purchase1Value As Double
    Public Overridable Property Purchase1Value() As Double
        Get
            Return _purchase1Value
        End Get
        Set(ByVal value As Double)
            If Not _purchase1Value.Equals(value) Then
                _purchase1Value = value
                _items = Nothing
                OnPropertyChanged("Purchase1Value")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _purchase1Quantity As Double
    Public Overridable Property Purchase1Quantity() As Double
        Get
            Return _purchase1Quantity
        End Get
        Set(ByVal value As Double)
            If Not _purchase1Quantity.Equals(value) Then
                _purchase1Quantity = value
                _items = Nothing
                OnPropertyChanged("Purchase1Quantity")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _purchaseStockAdjustValue As Double
    Public Overridable Property PurchaseStockAdjustValue() As Double
        Get
            Return _purchaseStockAdjustValue
        End Get
        Set(ByVal value As Double)
            If Not _purchaseStockAdjustValue.Equals(value) Then
                _purchaseStockAdjustValue = value
                _items = Nothing
                OnPropertyChanged("PurchaseStockAdjustValue")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _purchaseStockAdjustQuantiy As Double
    Public Overridable Property PurchaseStockAdjustQuantiy() As Double
        Get
            Return _purchaseStockAdjustQuantiy
        End Get
        Set(ByVal value As Double)
            If Not _purchaseStockAdjustQuantiy.Equals(value) Then
                _purchaseStockAdjustQuantiy = value
                _items = Nothing
                OnPropertyChanged("PurchaseStockAdjustQuantiy")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _retWasteInternalValue As Double
    Public Overridable Property RetWasteInternalValue() As Double
        Get
            Return _retWasteInternalValue
        End Get
        Set(ByVal value As Double)
            If Not _retWasteInternalValue.Equals(value) Then
                _retWasteInternalValue = value
                _items = Nothing
                OnPropertyChanged("RetWasteInternalValue")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _retWasteInternalQuantity As Double
    Public Overridable Property RetWasteInternalQuantity() As Double
        Get
            Return _retWasteInternalQuantity
        End Get
        Set(ByVal value As Double)
            If Not _retWasteInternalQuantity.Equals(value) Then
                _retWasteInternalQuantity = value
                _items = Nothing
                OnPropertyChanged("RetWasteInternalQuantity")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferInValue As Double
    Public Overridable Property TransferInValue() As Double
        Get
            Return _transferInValue
        End Get
        Set(ByVal value As Double)
            If Not _transferInValue.Equals(value) Then
                _transferInValue = value
                _items = Nothing
                OnPropertyChanged("TransferInValue")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferInQuantity As Double
    Public Overridable Property TransferInQuantity() As Double
        Get
            Return _transferInQuantity
        End Get
        Set(ByVal value As Double)
            If Not _transferInQuantity.Equals(value) Then
                _transferInQuantity = value
                _items = Nothing
                OnPropertyChanged("TransferInQuantity")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferOutValue As Double
    Public Overridable Property TransferOutValue() As Double
        Get
            Return _transferOutValue
        End Get
        Set(ByVal value As Double)
            If Not _transferOutValue.Equals(value) Then
                _transferOutValue = value
                _items = Nothing
                OnPropertyChanged("TransferOutValue")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferOutQuantity As Double
    Public Overridable Property TransferOutQuantity() As Double
        Get
            Return _transferOutQuantity
        End Get
        Set(ByVal value As Double)
            If Not _transferOutQuantity.Equals(value) Then
                _transferOutQuantity = value
                _items = Nothing
                OnPropertyChanged("TransferOutQuantity")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesValue As Double
    Public Overridable Property SalesValue() As Double
        Get
            Return _salesValue
        End Get
        Set(ByVal value As Double)
            If Not _salesValue.Equals(value) Then
                _salesValue = value
                _items = Nothing
                OnPropertyChanged("SalesValue")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesAmount As Double
    Public Overridable Property SalesAmount() As Double
        Get
            Return _salesAmount
        End Get
        Set(ByVal value As Double)
            If Not _salesAmount.Equals(value) Then
                _salesAmount = value
                _items = Nothing
                OnPropertyChanged("SalesAmount")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bOMMakeValue As Double
    Public Overridable Property BOMMakeValue() As Double
        Get
            Return _bOMMakeValue
        End Get
        Set(ByVal value As Double)
            If Not _bOMMakeValue.Equals(value) Then
                _bOMMakeValue = value
                _items = Nothing
                OnPropertyChanged("BOMMakeValue")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bOMMakeAmount As Double
    Public Overridable Property BOMMakeAmount() As Double
        Get
            Return _bOMMakeAmount
        End Get
        Set(ByVal value As Double)
            If Not _bOMMakeAmount.Equals(value) Then
                _bOMMakeAmount = value
                _items = Nothing
                OnPropertyChanged("BOMMakeAmount")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bOMUseValue As Double
    Public Overridable Property BOMUseValue() As Double
        Get
            Return _bOMUseValue
        End Get
        Set(ByVal value As Double)
            If Not _bOMUseValue.Equals(value) Then
                _bOMUseValue = value
                _items = Nothing
                OnPropertyChanged("BOMUseValue")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bOMUseAmount As Double
    Public Overridable Property BOMUseAmount() As Double
        Get
            Return _bOMUseAmount
        End Get
        Set(ByVal value As Double)
            If Not _bOMUseAmount.Equals(value) Then
                _bOMUseAmount = value
                _items = Nothing
                OnPropertyChanged("BOMUseAmount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shared instance created on the first read and returned on every later read; it is the same
    ''' object each time, not a fresh copy.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As StockValue
        Get
            If (_empty Is Nothing) Then
                Dim emptyInstance As New StockValue()
                With emptyInstance
                    ' Assigned through the setters rather than the fields, so each assignment
                    ' raises OnPropertyChanged on the new instance. Every value differs from the 0
                    ' or Nothing the parameterless constructor left, so all twenty-two setters
                    ' fire.
                    .ItemId = Long.MinValue
                    .Description = String.Empty
                    .TotalAdjustedStockValue = Double.MinValue
                    .TotalAdjustedStockCount = Double.MinValue
                    .StockCountValue = Double.MinValue
                    .StockCountQuantity = Double.MinValue
                    .Purchase1Value = Double.MinValue
                    .Purchase1Quantity = Double.MinValue
                    .PurchaseStockAdjustValue = Double.MinValue
                    .PurchaseStockAdjustQuantiy = Double.MinValue
                    .RetWasteInternalValue = Double.MinValue
                    .RetWasteInternalQuantity = Double.MinValue
                    .TransferInValue = Double.MinValue
                    .TransferInQuantity = Double.MinValue
                    .TransferOutValue = Double.MinValue
                    .TransferOutQuantity = Double.MinValue
                    .SalesValue = Double.MinValue
                    .SalesAmount = Double.MinValue
                    .BOMMakeValue = Double.MinValue
                    .BOMMakeAmount = Double.MinValue
                    .BOMUseValue = Double.MinValue
                    .BOMUseAmount = Double.MinValue
                End With
                ' Stored only after every property is set; from then on the If above skips the
                ' whole build.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As StockValue

#End Region

#Region "Property Information"


    ''' <summary>
    ''' Builds a new collection by reflection on each call, in the order of the Add calls below.
    ''' Type.GetProperty returns Nothing for a name with no matching public property, so each string
    ''' must match a property name exactly, PurchaseStockAdjustQuantiy included.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyInfoList As New PropertyInfoCollection()
        Dim type As Type = GetType(StockValue)
        propertyInfoList.Add(type.GetProperty("ItemId"))
        propertyInfoList.Add(type.GetProperty("Description"))
        propertyInfoList.Add(type.GetProperty("TotalAdjustedStockValue"))
        propertyInfoList.Add(type.GetProperty("TotalAdjustedStockCount"))
        propertyInfoList.Add(type.GetProperty("StockCountValue"))
        propertyInfoList.Add(type.GetProperty("StockCountQuantity"))
        propertyInfoList.Add(type.GetProperty("Purchase1Value"))
        propertyInfoList.Add(type.GetProperty("Purchase1Quantity"))
        propertyInfoList.Add(type.GetProperty("PurchaseStockAdjustValue"))
        propertyInfoList.Add(type.GetProperty("PurchaseStockAdjustQuantiy"))
        propertyInfoList.Add(type.GetProperty("RetWasteInternalValue"))
        propertyInfoList.Add(type.GetProperty("RetWasteInternalQuantity"))
        propertyInfoList.Add(type.GetProperty("TransferInValue"))
        propertyInfoList.Add(type.GetProperty("TransferInQuantity"))
        propertyInfoList.Add(type.GetProperty("TransferOutValue"))
        propertyInfoList.Add(type.GetProperty("TransferOutQuantity"))
        propertyInfoList.Add(type.GetProperty("SalesValue"))
        propertyInfoList.Add(type.GetProperty("SalesAmount"))
        propertyInfoList.Add(type.GetProperty("BOMMakeValue"))
        propertyInfoList.Add(type.GetProperty("BOMMakeAmount"))
        propertyInfoList.Add(type.GetProperty("BOMUseValue"))
        propertyInfoList.Add(type.GetProperty("BOMUseAmount"))
        Return propertyInfoList
    End Function
    ''' <summary>
    ''' Returns the same set as PropertyInformation; the CreateReader methods of both containers
    ''' take their property set from here.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

#Region "Key Properties"

    ''' <summary>
    ''' Equal to ItemId on every read, so two instances with the same ItemId share one key in
    ''' StockValueCollection.
    ''' </summary>
    Public ReadOnly Property Key() As Long
        Get
            Return Me.ItemId
        End Get
    End Property

#End Region


End Class
#Region "List Container"

''' <summary>
''' Ordered list that allows duplicates: unlike StockValueCollection it keeps no key index, so rows
''' sharing an ItemId are all kept.
''' </summary>
<Serializable()> _
Public Class StockValueList
    Inherits List(Of StockValue)

    Public Sub New()

    End Sub
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Builds each row with closeAfterRead False, so only this constructor decides whether the
    ''' reader is closed.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            ' Stops when Read returns False; an empty result leaves the list empty and still
            ' reaches the Finally block.
            Do While (reader.Read())
                Me.Add(New StockValue(reader, False))
            Loop
        Finally
            ' Runs even if Read or a row constructor throws. The reader is closed only when
            ' closeAfterRead is True and it is still open; with False it stays open for the
            ' caller, past the last row after a normal run.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

''' <summary>
''' Copies the item references into a new List(Of EntityBase), so adding to or removing from the
''' result leaves this list unchanged, while the StockValue objects themselves are shared.
''' </summary>
Public Function ToBaseList() as List(of EntityBase)
return new List(of EntityBase)(me.toarray)
End function

    ''' <summary>
    ''' Hands this list, typed as IList(Of StockValue), together with the ReaderPropertyInformation
    ''' set to MxBusinessObjectDataReader.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of StockValue)
        Return New MxBusinessObjectDataReader(Of StockValue)(CType(Me, IList(Of StockValue)), StockValue.ReaderPropertyInformation())
    End Function
End Class

#End Region

#Region "Collection Container"

''' <summary>
''' Keyed by StockValue.Key, so lookup by ItemId goes through the base Contains and indexer; the
''' base Add throws ArgumentException for a key already present.
''' </summary>
<Serializable()> _
Public Class StockValueCollection
    Inherits KeyedCollection(Of Long, StockValue)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' KeyedCollection calls this when an item is added or replaced, and the key it returns then is
    ''' the one the lookup keeps.
    ''' </summary>
    Protected Overrides Function GetKeyForItem(item As StockValue) As Long
        Return item.Key
    End Function

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Same read loop as StockValueList, but because Add rejects duplicate keys, a second row with
    ''' an ItemId already read throws ArgumentException; the Finally block still closes the reader
    ''' when asked.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While (reader.Read())
                Me.Add(New StockValue(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Function CreateReader() As MxBusinessObjectDataReader(Of StockValue)
        Return New MxBusinessObjectDataReader(Of StockValue)(CType(Me, IList(Of StockValue)), StockValue.ReaderPropertyInformation())
    End Function

    ''' <summary>
    ''' Adds only items whose key is not yet present, checking one at a time, so duplicates inside
    ''' rangeToAdd are also dropped. For example, with key 7 already held and a range with keys 5,
    ''' 5, 7, only the first 5 is added.
    ''' </summary>
    Public Sub AddRange(rangeToAdd As IList(Of StockValue))
        For Each itm As StockValue In rangeToAdd 
            If Not Contains(itm.Key) Then
                Add(itm)
            End If
        Next
    End Sub

''' <summary>
''' Sets value to the item stored under key, or otherwise to defaultValue, which is Nothing when
''' omitted; nothing tells the caller which of the two happened.
''' </summary>
Public Sub TryGetValue(ByVal key As Long, ByRef value As StockValue, Optional ByVal defaultValue As StockValue = Nothing)
        If Contains(key) Then
            value = Me(key)
        Else
            value = defaultValue
        End If
    End Sub

    ''' <summary>
    ''' Replaces the item at index through SetItem, which also updates the key lookup. An index
    ''' outside 0 to Count-1 throws ArgumentOutOfRangeException, and an item whose key is already
    ''' held by a different item throws ArgumentException.
    ''' </summary>
    Public Sub ChangeItem(index As Integer, item As StockValue)
        SetItem(index, item)
    End Sub

    Public Sub ChangeItem(item As StockValue)
        ' Items here is the base collection's inner list, searched with the item's Equals; when
        ' the item is absent, IndexOf gives -1 and SetItem throws ArgumentOutOfRangeException.
        Dim index As Integer = Items.IndexOf(item)
        SetItem(index, item)
    End Sub

End Class

#End Region
