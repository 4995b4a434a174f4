' Flattens sales projections into export rows, one row per projection, each carrying store, dates,
' product identity, forecast and actual figures, and an interval number. Each ForecastExport also
' exposes its values as a name-to-value dictionary through Items, which is built on first read and
' cached in _items. Every property setter clears that cache, so the next read of Items reflects
' the current fields. ForecastExportList builds rows from a SalesProjectionList and hands them out
' as a data reader whose columns follow the order in PropertyInformation. A row can also be
' rebuilt from a dictionary that uses the same keys as Items, or copied from another row.
Imports RENVATEC.Utilities

Namespace Projections

    ''' <summary>
    ''' One flat export row. Fields hold plain values rather than references to the projection or
    ''' entity, so a row stays fixed after construction unless its setters are called.
    ''' </summary>
    <Serializable()> _
    Public Class ForecastExport
        Inherits MxBusinessObject

#Region "Class Properties"

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _storeName As String
        Public Property StoreName() As String
            Get
                Return _storeName
            End Get
            Set(ByVal value As String)
                _storeName = value
                ' Clearing the cached dictionary makes Items rebuild on its next read. Without
                ' this line, Items would keep returning the values captured the first time it was
                ' read. Every setter below repeats this step for the same reason.
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _storeNumber As String
        Public Property StoreNumber() As String
            Get
                Return _storeNumber
            End Get
            Set(ByVal value As String)
                _storeNumber = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _calendarDate As Date
        Public Property CalendarDate() As Date
            Get
                Return _calendarDate
            End Get
            Set(ByVal value As Date)
                _calendarDate = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _tradingDate As Date
        Public Property TradingDate() As Date
            Get
                Return _tradingDate
            End Get
            Set(ByVal value As Date)
                _tradingDate = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _productID As Long
        Public Property ProductID() As Long
            Get
                Return _productID
            End Get
            Set(ByVal value As Long)
                _productID = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _productCode As String
        Public Property ProductCode() As String
            Get
                Return _productCode
            End Get
            Set(ByVal value As String)
                _productCode = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _productName As String
        Public Property ProductName() As String
            Get
                Return _productName
            End Get
            Set(ByVal value As String)
                _productName = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' Held as a string; the projection constructor fills it from projection.Minute without any
        ''' conversion.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _startTime As String
        Public Property StartTime() As String
            Get
                Return _startTime
            End Get
            Set(ByVal value As String)
                _startTime = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _quantity As Double
        Public Property Quantity() As Double
            Get
                Return _quantity
            End Get
            Set(ByVal value As Double)
                _quantity = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _amount As Decimal
        Public Property Amount() As Decimal
            Get
                Return _amount
            End Get
            Set(ByVal value As Decimal)
                _amount = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' The projection constructor never assigns this value, so it stays 0 until the caller sets
        ''' it. All three ForecastExportList add methods set it after constructing the row.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _intervalID As Integer
        Public Property IntervalID() As Integer
            Get
                Return _intervalID
            End Get
            Set(ByVal value As Integer)
                _intervalID = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _actualAmount As Decimal
        Public Property ActualAmount() As Decimal
            Get
                Return _actualAmount
            End Get
            Set(ByVal value As Decimal)
                _actualAmount = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _actualTransaction As Double
        Public Property ActualTransaction() As Double
            Get
                Return _actualTransaction
            End Get
            Set(ByVal value As Double)
                _actualTransaction = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _adjustedForecastAmount As Decimal
        Public Property AdjustedForecastAmount() As Decimal
            Get
                Return _adjustedForecastAmount
            End Get
            Set(ByVal value As Decimal)
                _adjustedForecastAmount = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _adjustedForecastTransaction As Double
        Public Property AdjustedForecastTransaction() As Double
            Get
                Return _adjustedForecastTransaction
            End Get
            Set(ByVal value As Double)
                _adjustedForecastTransaction = value
                _items = Nothing
            End Set
        End Property

#End Region

#Region "Constructors"

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Copies one projection and its store into a row. isSalesItem decides whether the product
        ''' identity comes from the sales-item fields or the inventory-item fields. Assignments go
        ''' through the property setters, so _items is cleared on each one; on a fresh object it is
        ''' already Nothing, so this has no further effect.
        ''' </summary>
        Public Sub New(ByVal projection As SalesProjection, ByVal entity As Entity, ByVal isSalesItem As Boolean)
            Me.New()

            Me.StoreName = entity.Entity
            Me.StoreNumber = entity.StoreNumber
            ' Keeps only the date part of CalendarDateTime, so rows from different times on the
            ' same day share one CalendarDate.
            Me.CalendarDate = projection.CalendarDateTime.Date
            Me.TradingDate = projection.TradingDate
            Me.StartTime = projection.Minute
            ' Amount and AdjustedForecastAmount below are both filled from
            ' projection.AdjustedForecastAmount, so the two always hold equal values for rows
            ' built here.
            Me.Amount = projection.AdjustedForecastAmount
            Me.Quantity = projection.AdjustedForecastQuantity
            ' Assigned before the branch so that the sales-total case below can overwrite it with
            ' "0".
            Me.ProductCode = projection.ItemCode

            Me.ActualAmount = projection.ActualAmount
            Me.ActualTransaction = projection.ActualTransaction
            Me.AdjustedForecastAmount = projection.AdjustedForecastAmount
            Me.AdjustedForecastTransaction = projection.AdjustedForecastTransaction

            ' Example: isSalesItem True with SalesItemID 0 gives ProductID 0, ProductName "Sales"
            ' and ProductCode "0". With SalesItemID 42 the row gives ProductID 42,
            ' SalesItemDescription as the name, and ItemCode as the code. isSalesItem False gives
            ' ItemID, ItemDescription and ItemCode.
            If isSalesItem Then
                Me.ProductID = projection.SalesItemID

                If Me.ProductID = 0 Then
                    Me.ProductName = "Sales"
                    Me.ProductCode = "0"
                Else
                    Me.ProductName = projection.SalesItemDescription
                End If
            Else
                Me.ProductID = projection.ItemID
                Me.ProductName = projection.ItemDescription
            End If
        End Sub

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Writes the backing fields directly instead of going through the setters. This is sound
        ''' because _items is still Nothing on a new object, so there is no cached dictionary to
        ''' clear.
        ''' </summary>
        Public Sub New(ByVal storeName As String, _
                       ByVal storeNumber As String, _
                       ByVal calendarDate As Date, _
                       ByVal tradingDate As Date, _
                       ByVal productID As Long, _
                       ByVal productCode As String, _
                       ByVal productName As String, _
                       ByVal startTime As String, _
                       ByVal quantity As Double, _
                       ByVal amount As Decimal, _
                       ByVal intervalID As Integer, _
                       ByVal actualAmount As Decimal, _
                       ByVal actualTransaction As Double, _
                       ByVal adjustedForecastAmount As Decimal, _
                       ByVal adjustedForecastTransaction As Double)
            Me.New()
            _storeName = storeName
            _storeNumber = storeNumber
            _calendarDate = calendarDate
            _tradingDate = tradingDate
            _productID = productID
            _productCode = productCode
            _productName = productName
            _startTime = startTime
            _quantity = quantity
            _amount = amount
            _intervalID = intervalID
            _actualAmount = actualAmount
            _actualTransaction = actualTransaction
            _adjustedForecastAmount = adjustedForecastAmount
            _adjustedForecastTransaction = adjustedForecastTransaction
        End Sub

        ''' <summary>
        ''' Rebuilds a row from a dictionary keyed like the one Items returns, so the output of
        ''' Items can be fed back in. Each lookup passes a default equal to the value Empty uses for
        ''' that field: String.Empty, MxConstants.DATETIME_NULL, or the type's MinValue. A key
        ''' missing from the source therefore produces a field matching Empty. Fields are written
        ''' directly, as in the field-wise constructor.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            Me.New()
            _storeName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "StoreName", String.Empty)
            _storeNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
            _calendarDate = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "CalendarDate", MxConstants.DATETIME_NULL)
            _tradingDate = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "TradingDate", MxConstants.DATETIME_NULL)
            _productID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ProductID", Long.MinValue)
            _productCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ProductCode", String.Empty)
            _productName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ProductName", String.Empty)
            _startTime = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "StartTime", String.Empty)
            _quantity = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Quantity", Double.MinValue)
            _amount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Amount", Decimal.MinValue)
            _intervalID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "IntervalID", Integer.MinValue)
            _actualAmount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "ActualAmount", Decimal.MinValue)
            _actualTransaction = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "ActualTransaction", Double.MinValue)
            _adjustedForecastAmount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "AdjustedForecastAmount", Decimal.MinValue)
            _adjustedForecastTransaction = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "AdjustedForecastTransaction", Double.MinValue)
        End Sub

        ''' <summary>
        ''' Copies every field through the setters. The source's cached dictionary is not shared;
        ''' the copy builds its own on first read of Items.
        ''' </summary>
        Public Sub New(ByVal source As ForecastExport)
            Me.New()
            Me.StoreName = source.StoreName
            Me.StoreNumber = source.StoreNumber
            Me.CalendarDate = source.CalendarDate
            Me.TradingDate = source.TradingDate
            Me.ProductID = source.ProductID
            Me.ProductCode = source.ProductCode
            Me.ProductName = source.ProductName
            Me.StartTime = source.StartTime
            Me.Quantity = source.Quantity
            Me.Amount = source.Amount
            Me.IntervalID = source.IntervalID
            Me.ActualAmount = source.ActualAmount
            Me.ActualTransaction = source.ActualTransaction
            Me.AdjustedForecastAmount = source.AdjustedForecastAmount
            Me.AdjustedForecastTransaction = source.AdjustedForecastTransaction
        End Sub

#End Region

#Region "Overriden methods"

        ''' <summary>
        ''' Cache for Items. Nothing means the dictionary has not been built, or that a setter has
        ''' run since it was last built.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        ''' <summary>
        ''' Keeps this derived dictionary out of XML serialization, so only the individual
        ''' properties are written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Builds all fifteen entries in one pass. Key names must match those read by the
                ' dictionary constructor, and the order matches PropertyInformation. Renaming a
                ' key here without renaming it there breaks round-tripping.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("StoreName", _storeName)
                    _items.Add("StoreNumber", _storeNumber)
                    _items.Add("CalendarDate", _calendarDate)
                    _items.Add("TradingDate", _tradingDate)
                    _items.Add("ProductID", _productID)
                    _items.Add("ProductCode", _productCode)
                    _items.Add("ProductName", _productName)
                    _items.Add("StartTime", _startTime)
                    _items.Add("Quantity", _quantity)
                    _items.Add("Amount", _amount)
                    _items.Add("IntervalID", _intervalID)
                    _items.Add("ActualAmount", _actualAmount)
                    _items.Add("ActualTransaction", _actualTransaction)
                    _items.Add("AdjustedForecastAmount", _adjustedForecastAmount)
                    _items.Add("AdjustedForecastTransaction", _adjustedForecastTransaction)
                End If
                Return _items
            End Get
        End Property

#End Region

#Region "Empty Definition"
        ''' <summary>
        ''' Shared, lazily created instance returned by Empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As ForecastExport
        ''' <summary>
        ''' Shadows the base class's Empty for this type. Text fields are String.Empty, dates are
        ''' MxConstants.DATETIME_NULL, and numbers are their type's MinValue, so a real zero amount
        ''' is not mistaken for this sentinel. After the first call the same instance is returned
        ''' every time, so any change made through its setters is seen by every later caller.
        ''' </summary>
        Public Shared Shadows ReadOnly Property Empty() As ForecastExport
            Get
                ' The null check and the assignment are separate steps. Two threads reading Empty
                ' for the first time can therefore each build an instance, and one of them
                ' replaces the other.
                If _empty Is Nothing Then
                    Dim emptyInstance As New ForecastExport
                    With emptyInstance
                        .StoreName = String.Empty
                        .StoreNumber = String.Empty
                        .CalendarDate = MxConstants.DATETIME_NULL
                        .TradingDate = MxConstants.DATETIME_NULL
                        .ProductID = Long.MinValue
                        .ProductCode = String.Empty
                        .ProductName = String.Empty
                        .StartTime = String.Empty
                        .Quantity = Double.MinValue
                        .Amount = Decimal.MinValue
                        .IntervalID = Integer.MinValue
                        .ActualAmount = Decimal.MinValue
                        .ActualTransaction = Double.MinValue
                        .AdjustedForecastAmount = Decimal.MinValue
                        .AdjustedForecastTransaction = Double.MinValue
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Describes the export columns for CreateReader as a fixed list of fifteen properties,
        ''' looked up by name in the same order as Items. Type.GetProperty returns Nothing for a
        ''' name that does not exist. Renaming a property without updating its string here adds
        ''' Nothing to the collection.
        ''' </summary>
        Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
            Dim properties As New PropertyInfoCollection()
            Dim type As Type = GetType(ForecastExport)

            properties.Add(type.GetProperty("StoreName"))
            properties.Add(type.GetProperty("StoreNumber"))
            properties.Add(type.GetProperty("CalendarDate"))
            properties.Add(type.GetProperty("TradingDate"))
            properties.Add(type.GetProperty("ProductID"))
            properties.Add(type.GetProperty("ProductCode"))
            properties.Add(type.GetProperty("ProductName"))
            properties.Add(type.GetProperty("StartTime"))
            properties.Add(type.GetProperty("Quantity"))
            properties.Add(type.GetProperty("Amount"))
            properties.Add(type.GetProperty("IntervalID"))
            properties.Add(type.GetProperty("ActualAmount"))
            properties.Add(type.GetProperty("ActualTransaction"))
            properties.Add(type.GetProperty("AdjustedForecastAmount"))
            properties.Add(type.GetProperty("AdjustedForecastTransaction"))

            Return properties
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Collection of export rows with helpers that fill it from projections and expose it to
    ''' data-reader consumers.
    ''' </summary>
    <Serializable()> _
    Public Class ForecastExportList
        Inherits List(Of ForecastExport)

#Region " Methods "

        ''' <summary>
        ''' Works out the sales or inventory choice separately for each projection: any ContentType
        ''' other than InventoryItem counts as a sales item. IntervalID is taken from the
        ''' projection's own IntervalNumber.
        ''' </summary>
        Public Sub AddProjections(ByVal projections As SalesProjectionList, ByVal entity As Entity)
            ' The initial False is overwritten at the start of every iteration, so it never
            ' reaches a row.
            Dim isSalesItem As Boolean = False
            For Each projection As SalesProjection In projections
                isSalesItem = projection.ContentType <> ProjectionContentType.InventoryItem
                Dim exportItem As New ForecastExport(projection, entity, isSalesItem)
                ' Set after construction because the projection constructor does not assign
                ' IntervalID.
                exportItem.IntervalID = projection.IntervalNumber
                Me.Add(exportItem)
            Next
        End Sub

        ''' <summary>
        ''' Applies the caller's isSales flag to every projection. IntervalID is each projection's
        ''' 1-based position in enumeration order, not its IntervalNumber. Example: three
        ''' projections get 1, 2 and 3. The counter restarts at 1 on every call, so calling this
        ''' twice on the same list produces repeated IntervalIDs.
        ''' </summary>
        Public Sub AddProjections(ByVal projections As SalesProjectionList, ByVal entity As Entity, ByVal isSales As Boolean)
            Dim projectionCounter As Integer = 1
            For Each projection As SalesProjection In projections
                Dim exportItem As New ForecastExport(projection, entity, isSales)
                exportItem.IntervalID = projectionCounter
                Me.Add(exportItem)
                projectionCounter += 1
            Next
        End Sub

        ''' <summary>
        ''' Adds a single row with an interval number chosen by the caller. This suits callers that
        ''' iterate projections themselves.
        ''' </summary>
        Public Sub AddProjection(ByVal projection As SalesProjection, ByVal entity As Entity, ByVal isSales As Boolean, ByVal intervalID As Integer)
            Dim exportItem As New ForecastExport(projection, entity, isSales)
            exportItem.IntervalID = intervalID
            Me.Add(exportItem)
        End Sub

#End Region

#Region "Constructor"
        ''' <summary>
        ''' Creates an empty list; rows are added through the add methods or the inherited List
        ''' members.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Copies the current rows into a new list typed as the base class. Rows added to or
        ''' removed from this list afterwards do not appear in the returned list, although both
        ''' lists refer to the same row objects.
        ''' </summary>
        Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
            Return New List(Of MxBusinessObject)(Me.ToArray)
        End Function

        ''' <summary>
        ''' Wraps this list in a data reader whose columns are the properties listed by
        ''' PropertyInformation, in that order.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of ForecastExport)
            Return New MxBusinessObjectDataReader(Of ForecastExport)(Me, ForecastExport.PropertyInformation())
        End Function

#End Region

    End Class

End Namespace
