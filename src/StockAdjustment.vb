' Holds one stock movement row as a change-notifying entity, plus a list type that builds many of
' them. Rows come from a stock-adjust or waste transaction, from the current row of an
' IDataReader, from a dictionary or from explicit values. Every constructor writes the backing
' fields directly, so no change notices fire during construction. Each setter raises a notice only
' on a real change and resets the cached Items dictionary, which is rebuilt on the next read.
' PropertyInformation fixes the column order that CreateReader uses to expose a list as a data
' reader again.
Imports Brinofen.Common.Data.DataHelper
Imports RENVATEC.Utilities
Imports System.Diagnostics

<Serializable()> _
Public Class StockAdjustment
    Inherits Brinofen.Common.Domain.EntityBase

    ' Fields
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _tradingDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _applyDateTime As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemGroup As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesCategory As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemDescription As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _baseUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _baseQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _cost As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _foodCost As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _paperCost As Decimal
    ''' <summary>
    ''' Cache mapping property names to values. Items builds it lazily and every setter resets it to
    ''' Nothing. Constructors leave it Nothing, so the first read reflects the final field values.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' ItemGroup fills both the item group and the sales category, and StockUnit3 supplies the base
    ''' unit. The three cost fields are not set, so they keep the Decimal default of 0 rather than
    ''' the Decimal.MinValue used by Empty.
    ''' </summary>
    Public Sub New(ByVal transStockAdjust As TransactionStockAdjust)
        With transStockAdjust
            _entityID = .EntityID
            _tradingDate = .BusinessDay
            _applyDateTime = .ApplyDate
            _itemGroup = .ItemGroup
            _salesCategory = .ItemGroup
            _itemCode = .ItemCode
            _itemDescription = .Description
            _baseUnit = .StockUnit3
            _baseQty = .StockAdjust_qty
        End With
    End Sub

    ''' <summary>
    ''' The waste transaction carries its own sales category, which is copied separately. Costs are
    ''' again left at 0.
    ''' </summary>
    Public Sub New(ByVal transWaste As TransactionWaste)
        With transWaste
            _entityID = .EntityID
            _tradingDate = .TradingDate
            _applyDateTime = .WasteDate
            _itemGroup = .SalesItemGroup
            _salesCategory = .ItemSalesCategory
            _itemCode = .ItemCode
            _itemDescription = .Description
            _baseUnit = .Unit
            _baseQty = .WasteQty
        End With
    End Sub

    Public Overridable Property EntityID() As Int64
        Get
            Return _entityID
        End Get
        Set(ByVal value As Int64)
            ' Int64 is a value type, so CObj never yields Nothing and the first and third tests
            ' are always False; the check reduces to Not _entityID.Equals(value). Example:
            ' assigning 5 over 5 does nothing, while assigning 6 stores it, resets the Items cache
            ' and raises EntityID.
            If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property TradingDate() As DateTime
        Get
            Return _tradingDate
        End Get
        Set(ByVal value As DateTime)
            ' DateTime.Equals compares ticks only, so two values with the same ticks but a
            ' different Kind count as equal and raise no notice.
            If (CObj(_tradingDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _tradingDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_tradingDate) IsNot Nothing) Then
                _tradingDate = value
                _items = Nothing
                OnPropertyChanged("TradingDate")
            End If
        End Set
    End Property

    Public Overridable Property ApplyDateTime() As DateTime
        Get
            Return _applyDateTime
        End Get
        Set(ByVal value As DateTime)
            If (CObj(_applyDateTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _applyDateTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_applyDateTime) IsNot Nothing) Then
                _applyDateTime = value
                _items = Nothing
                OnPropertyChanged("ApplyDateTime")
            End If
        End Set
    End Property

    Public Overridable Property ItemGroup() As String
        Get
            Return _itemGroup
        End Get
        Set(ByVal value As String)
            ' The three tests make the string comparison null-safe, because Equals is reached only
            ' when both the old and new values are not Nothing. Nothing to Nothing is no change,
            ' and Nothing to an empty string is a change. The comparison is ordinal and
            ' case-sensitive, so changing "a" to "A" raises a notice.
            If (_itemGroup Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemGroup.Equals(value)) OrElse (value Is Nothing AndAlso _itemGroup IsNot Nothing) Then
                _itemGroup = value
                _items = Nothing
                OnPropertyChanged("ItemGroup")
            End If
        End Set
    End Property

    Public Overridable Property SalesCategory() As String
        Get
            Return _salesCategory
        End Get
        Set(ByVal value As String)
            ' Same null-safe rule. SalesCategory is stored separately from ItemGroup even when the
            ' stock-adjust constructor fills both from one source value.
            If (_salesCategory Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _salesCategory.Equals(value)) OrElse (value Is Nothing AndAlso _salesCategory IsNot Nothing) Then
                _salesCategory = value
                _items = Nothing
                OnPropertyChanged("SalesCategory")
            End If
        End Set
    End Property

    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                _itemCode = value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    Public Overridable Property ItemDescription() As String
        Get
            Return _itemDescription
        End Get
        Set(ByVal value As String)
            If (_itemDescription Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemDescription.Equals(value)) OrElse (value Is Nothing AndAlso _itemDescription IsNot Nothing) Then
                _itemDescription = value
                _items = Nothing
                OnPropertyChanged("ItemDescription")
            End If
        End Set
    End Property

    Public Overridable Property BaseUnit() As String
        Get
            Return _baseUnit
        End Get
        Set(ByVal value As String)
            If (_baseUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _baseUnit.Equals(value)) OrElse (value Is Nothing AndAlso _baseUnit IsNot Nothing) Then
                _baseUnit = value
                _items = Nothing
                OnPropertyChanged("BaseUnit")
            End If
        End Set
    End Property

    Public Overridable Property BaseQty() As Double
        Get
            Return _baseQty
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so assigning NaN
            ' over NaN or -0.0 over 0.0 raises no notice.
            If (CObj(_baseQty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _baseQty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_baseQty) IsNot Nothing) Then
                _baseQty = value
                _items = Nothing
                OnPropertyChanged("BaseQty")
            End If
        End Set
    End Property

    Public Overridable Property Cost() As Decimal
        Get
            Return _cost
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value, so assigning 1.00D over 1.0D counts as no
            ' change and the stored scale stays 1.0D.
            If (CObj(_cost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _cost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_cost) IsNot Nothing) Then
                _cost = value
                _items = Nothing
                OnPropertyChanged("Cost")
            End If
        End Set
    End Property

    Public Overridable Property FoodCost() As Decimal
        Get
            Return _foodCost
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_foodCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _foodCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_foodCost) IsNot Nothing) Then
                _foodCost = value
                _items = Nothing
                OnPropertyChanged("FoodCost")
            End If
        End Set
    End Property

    Public Overridable Property PaperCost() As Decimal
        Get
            Return _paperCost
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_paperCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _paperCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_paperCost) IsNot Nothing) Then
                _paperCost = value
                _items = Nothing
                OnPropertyChanged("PaperCost")
            End If
        End Set
    End Property


    ' Methods
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns every field directly and bypasses the setters, so no change notices fire and _items
    ''' stays Nothing until Items is first read.
    ''' </summary>
    Public Sub New(ByVal entityID As Int64, ByVal tradingDate As DateTime, ByVal applyDateTime As DateTime, ByVal itemGroup As String, ByVal salesCategory As String, ByVal itemCode As String, ByVal itemDescription As String, ByVal baseUnit As String, ByVal baseQty As Double, ByVal cost As Decimal, ByVal foodCost As Decimal, ByVal paperCost As Decimal)
        Me.New()

        Me._entityID = entityID
        Me._tradingDate = tradingDate
        Me._applyDateTime = applyDateTime
        Me._itemGroup = itemGroup
        Me._salesCategory = salesCategory
        Me._itemCode = itemCode
        Me._itemDescription = itemDescription
        Me._baseUnit = baseUnit
        Me._baseQty = baseQty
        Me._cost = cost
        Me._foodCost = foodCost
        Me._paperCost = paperCost
    End Sub

    ''' <summary>
    ''' Closes the reader once the row is read, which suits a single-row lookup. The list
    ''' constructor uses the two-argument form with False instead.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the reader's current row and never calls Read, so the caller must already have
    ''' positioned it. The last argument of each helper call is the per-column default: MinValue for
    ''' numbers, MxConstants.DATETIME_NULL for dates and Nothing for strings.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Me.New()

        _entityID = TryGetValueFromReader(Of Int64)(reader, "EntityID", Long.MinValue)
        _tradingDate = TryGetValueFromReader(Of DateTime)(reader, "TradingDate", MxConstants.DATETIME_NULL)
        _applyDateTime = TryGetValueFromReader(Of DateTime)(reader, "ApplyDateTime", MxConstants.DATETIME_NULL)
        _itemGroup = TryGetValueFromReader(Of String)(reader, "ItemGroup", Nothing)
        _salesCategory = TryGetValueFromReader(Of String)(reader, "SalesCategory", Nothing)
        _itemCode = TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _itemDescription = TryGetValueFromReader(Of String)(reader, "ItemDescription", Nothing)
        _baseUnit = TryGetValueFromReader(Of String)(reader, "BaseUnit", Nothing)
        _baseQty = TryGetValueFromReader(Of Double)(reader, "BaseQty", Double.MinValue)
        _cost = TryGetValueFromReader(Of Decimal)(reader, "Cost", Decimal.MinValue)
        _foodCost = TryGetValueFromReader(Of Decimal)(reader, "FoodCost", Decimal.MinValue)
        _paperCost = TryGetValueFromReader(Of Decimal)(reader, "PaperCost", Decimal.MinValue)

        ' Closing is optional so that a caller walking many rows can keep the reader open between
        ' them.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same numeric and date defaults as the reader constructor but passes String.Empty
    ''' where that constructor passes Nothing. Objects built from the two sources can therefore
    ''' differ in their string fields.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me.New()

        _entityID = TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", Long.MinValue)
        _tradingDate = TryGetValueFromDictionary(Of DateTime)(dictionary, "TradingDate", MxConstants.DATETIME_NULL)
        _applyDateTime = TryGetValueFromDictionary(Of DateTime)(dictionary, "ApplyDateTime", MxConstants.DATETIME_NULL)
        _itemGroup = TryGetValueFromDictionary(Of String)(dictionary, "ItemGroup", String.Empty)
        _salesCategory = TryGetValueFromDictionary(Of String)(dictionary, "SalesCategory", String.Empty)
        _itemCode = TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        _itemDescription = TryGetValueFromDictionary(Of String)(dictionary, "ItemDescription", String.Empty)
        _baseUnit = TryGetValueFromDictionary(Of String)(dictionary, "BaseUnit", String.Empty)
        _baseQty = TryGetValueFromDictionary(Of Double)(dictionary, "BaseQty", Double.MinValue)
        _cost = TryGetValueFromDictionary(Of Decimal)(dictionary, "Cost", Decimal.MinValue)
        _foodCost = TryGetValueFromDictionary(Of Decimal)(dictionary, "FoodCost", Decimal.MinValue)
        _paperCost = TryGetValueFromDictionary(Of Decimal)(dictionary, "PaperCost", Decimal.MinValue)
    End Sub

    ''' <summary>
    ''' XmlIgnore keeps this derived dictionary out of XML output. It is built on first read with
    ''' keys equal to the property names, in the same order as PropertyInformation. It is then
    ''' reused until any setter resets _items, which forces a full rebuild rather than an update of
    ''' single entries.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("EntityID", _entityID)
                _items.Add("TradingDate", _tradingDate)
                _items.Add("ApplyDateTime", _applyDateTime)
                _items.Add("ItemGroup", _itemGroup)
                _items.Add("SalesCategory", _salesCategory)
                _items.Add("ItemCode", _itemCode)
                _items.Add("ItemDescription", _itemDescription)
                _items.Add("BaseUnit", _baseUnit)
                _items.Add("BaseQty", _baseQty)
                _items.Add("Cost", _cost)
                _items.Add("FoodCost", _foodCost)
                _items.Add("PaperCost", _paperCost)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Backing store for the shared Empty instance; Nothing until first requested.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As StockAdjustment

    ''' <summary>
    ''' Shadows hides the base class Empty. The instance is built once through the setters, so each
    ''' sentinel assignment raises a notice on an object nobody else holds yet. Every later call
    ''' returns the same object, so changing it changes what all callers see as Empty.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Empty() As StockAdjustment
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New StockAdjustment
                With emptyInstance
                    .EntityID = Long.MinValue
                    .TradingDate = MxConstants.DATETIME_NULL
                    .ApplyDateTime = MxConstants.DATETIME_NULL
                    .ItemGroup = String.Empty
                    .SalesCategory = String.Empty
                    .ItemCode = String.Empty
                    .ItemDescription = String.Empty
                    .BaseUnit = String.Empty
                    .BaseQty = Double.MinValue
                    .Cost = Decimal.MinValue
                    .FoodCost = Decimal.MinValue
                    .PaperCost = Decimal.MinValue
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Lists the twelve properties by reflection, in the same order as Items. GetProperty returns
    ''' Nothing for a name that does not exist, so a renamed property must also be renamed here.
    ''' </summary>
    Shared Shadows Function PropertyInformation() As PropertyInfoCollection
        Dim result As New PropertyInfoCollection
        With GetType(StockAdjustment)

            result.Add(.GetProperty("EntityID"))
            result.Add(.GetProperty("TradingDate"))
            result.Add(.GetProperty("ApplyDateTime"))
            result.Add(.GetProperty("ItemGroup"))
            result.Add(.GetProperty("SalesCategory"))
            result.Add(.GetProperty("ItemCode"))
            result.Add(.GetProperty("ItemDescription"))
            result.Add(.GetProperty("BaseUnit"))
            result.Add(.GetProperty("BaseQty"))
            result.Add(.GetProperty("Cost"))
            result.Add(.GetProperty("FoodCost"))
            result.Add(.GetProperty("PaperCost"))
        End With
        Return result
    End Function

    ''' <summary>
    ''' Used by CreateReader to choose the reader's columns. It currently returns the full property
    ''' list.
    ''' </summary>
    Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
End Class

<Serializable()> _
Public Class StockAdjustmentList
    Inherits List(Of StockAdjustment)

    ''' <summary>
    ''' Converts each stock-adjust transaction, in enumeration order, into one entry.
    ''' </summary>
    Public Sub New(ByVal transStockAdjustList As TransactionStockAdjustList)
        For Each transStockAdjust As TransactionStockAdjust In transStockAdjustList
            Add(New StockAdjustment(transStockAdjust))
        Next
    End Sub

    ''' <summary>
    ''' Converts each waste transaction, in enumeration order, into one entry.
    ''' </summary>
    Public Sub New(ByVal transWasteList As TransactionWasteList)
        For Each transWaste As TransactionWaste In transWasteList
            Add(New StockAdjustment(transWaste))
        Next
    End Sub

    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of StockAdjustment))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each row is built with closeAfterRead False so the reader stays open for the next Read. The
    ''' Finally block closes it after the last row or after a row that throws, but only when
    ''' closeAfterRead is True and the reader is still open.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        Try
            While reader.Read
                Add(New StockAdjustment(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' ToArray takes a snapshot, so later adds or removals on this list do not affect the result,
    ''' though both lists share the same StockAdjustment objects.
    ''' </summary>
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        Return New List(Of Brinofen.Common.Domain.EntityBase)(ToArray)
    End Function


    ''' <summary>
    ''' Wraps this list in a data reader whose columns follow the order from
    ''' ReaderPropertyInformation, giving a round trip with the reader constructor above.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of StockAdjustment)

        Return New MxBusinessObjectDataReader(Of StockAdjustment)(Me, StockAdjustment.ReaderPropertyInformation)

    End Function
End Class
