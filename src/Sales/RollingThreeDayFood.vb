' Holds one record of nineteen named values (dates, text, and Double or Decimal amounts) as a
' change-notifying entity. A list type loads such records from a DataTable and serves them through
' a data reader. Records come from arguments, a DataRow or an IDictionary, and those constructors
' write fields directly. Each property setter instead stores a value only when it differs, drops
' the cached Items dictionary and raises OnPropertyChanged. Items, PropertyInformation and the
' loading constructors all use the same nineteen names in one order, so adding or renaming a value
' means updating every one of them.
Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports System.Reflection

Namespace Sales
    ''' <summary>
    ''' Entity whose only derived state is the Items cache; each getter returns its field unchanged,
    ''' and the Shared Empty and PropertyInformation members serve all instances.
    ''' </summary>
    <Serializable()> Public Class RollingThreeDayFood
        Inherits EntityBase

        ''' <summary>
        ''' Strings stay Nothing, integers 0 and dates DateTime.MinValue by the language defaults;
        ''' only the Double and Decimal amounts are zeroed explicitly, each with a literal of its
        ''' own type.
        ''' </summary>
        Public Sub New()
            _usd = 0.0
            _markoutUnits = 0.0
            _netItemSales = CDec(0)
            _samplingUnits = 0.0
            _itemCost = CDec(0)
            _markOutPercentGross = 0.0
            _markout = CDec(0)
            _grossItemSales = CDec(0)
        End Sub
        ''' <summary>
        ''' Takes all nineteen values as given, with no checks, and assigns fields rather than
        ''' properties, so no OnPropertyChanged fires and _items stays Nothing until Items is first
        ''' read.
        ''' </summary>
        Public Sub New(ByVal productLevel As Integer, ByVal tradingDate As DateTime, ByVal dayOfWeek As String, ByVal usd As Double, ByVal markoutUnits As Double, ByVal netItemSales As Decimal, ByVal timeOut As DateTime, ByVal itemCode As String, ByVal department As String, ByVal itemSalesCategory As String, ByVal product As String, ByVal entity As String, ByVal samplingUnits As Double, ByVal itemCost As Decimal, ByVal rowHeading As String, ByVal periodNo As Integer, ByVal markOutPercentGross As Double, ByVal markout As Decimal, ByVal grossItemSales As Decimal)
            _usd = 0.0
            _markoutUnits = 0.0
            _netItemSales = CDec(0)
            _samplingUnits = 0.0
            _itemCost = CDec(0)
            _markOutPercentGross = 0.0
            _markout = CDec(0)
            _grossItemSales = CDec(0)
            _productLevel = productLevel
            _tradingDate = tradingDate
            _dayOfWeek = dayOfWeek
            _usd = usd
            _markoutUnits = markoutUnits
            _netItemSales = netItemSales
            _timeOut = timeOut
            _itemCode = itemCode
            _department = department
            _itemSalesCategory = itemSalesCategory
            _product = product
            _entity = entity
            _samplingUnits = samplingUnits
            _itemCost = itemCost
            _rowHeading = rowHeading
            _periodNo = periodNo
            _markOutPercentGross = markOutPercentGross
            _markout = markout
            _grossItemSales = grossItemSales
        End Sub
        ''' <summary>
        ''' Reads each field from the column named like its property through
        ''' DataHelper.TryGetValueFromRow, passing a per-column fallback cast to the field's type:
        ''' Nothing for text, zero for amounts and ProductLevel, DATETIME_NULL for both dates.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            _usd = 0.0
            _markoutUnits = 0.0
            _netItemSales = CDec(0)
            _samplingUnits = 0.0
            _itemCost = CDec(0)
            _markOutPercentGross = 0.0
            _markout = CDec(0)
            _grossItemSales = CDec(0)
            _productLevel = DataHelper.TryGetValueFromRow(row, "ProductLevel", CType(0, Integer))
            _tradingDate = DataHelper.TryGetValueFromRow(row, "TradingDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
            ' Text columns get Nothing as their fallback here, while the IDictionary constructor
            ' and Empty use String.Empty, so consumers may meet either for text that takes the
            ' fallback.
            _dayOfWeek = DataHelper.TryGetValueFromRow(row, "DayOfWeek", CType(Nothing, String))
            _usd = DataHelper.TryGetValueFromRow(row, "Usd", CType(0.0, Double))
            _markoutUnits = DataHelper.TryGetValueFromRow(row, "MarkoutUnits", CType(0.0, Double))
            _netItemSales = DataHelper.TryGetValueFromRow(row, "NetItemSales", CType(0, Decimal))
            _timeOut = DataHelper.TryGetValueFromRow(row, "TimeOut", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
            _itemCode = DataHelper.TryGetValueFromRow(row, "ItemCode", CType(Nothing, String))
            _department = DataHelper.TryGetValueFromRow(row, "Department", CType(Nothing, String))
            _itemSalesCategory = DataHelper.TryGetValueFromRow(row, "ItemSalesCategory", CType(Nothing, String))
            _product = DataHelper.TryGetValueFromRow(row, "Product", CType(Nothing, String))
            _entity = DataHelper.TryGetValueFromRow(row, "Entity", CType(Nothing, String))
            _samplingUnits = DataHelper.TryGetValueFromRow(row, "SamplingUnits", CType(0.0, Double))
            _itemCost = DataHelper.TryGetValueFromRow(row, "ItemCost", CType(0, Decimal))
            _rowHeading = DataHelper.TryGetValueFromRow(row, "RowHeading", CType(Nothing, String))
            ' PeriodNo's fallback is Integer.MinValue (-2147483648), not 0, so a fallback period
            ' differs from a row that really holds period 0; Empty uses the same number.
            _periodNo = DataHelper.TryGetValueFromRow(row, "PeriodNo", Integer.MinValue)
            _markOutPercentGross = DataHelper.TryGetValueFromRow(row, "MarkOutPercentGross", CType(0.0, Double))
            _markout = DataHelper.TryGetValueFromRow(row, "Markout", CType(0, Decimal))
            _grossItemSales = DataHelper.TryGetValueFromRow(row, "GrossItemSales", CType(0, Decimal))
        End Sub
        ''' <summary>
        ''' Mirrors the DataRow constructor key for key, reading through
        ''' DataHelper.TryGetValueFromDictionary with the same numeric and date fallbacks but
        ''' String.Empty for every text field.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _usd = 0.0
            _markoutUnits = 0.0
            _netItemSales = CDec(0)
            _samplingUnits = 0.0
            _itemCost = CDec(0)
            _markOutPercentGross = 0.0
            _markout = CDec(0)
            _grossItemSales = CDec(0)
            _productLevel = DataHelper.TryGetValueFromDictionary(dictionary, "ProductLevel", CType(0, Integer))
            _tradingDate = DataHelper.TryGetValueFromDictionary(dictionary, "TradingDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
            _dayOfWeek = DataHelper.TryGetValueFromDictionary(dictionary, "DayOfWeek", String.Empty)
            _usd = DataHelper.TryGetValueFromDictionary(dictionary, "Usd", CType(0.0, Double))
            _markoutUnits = DataHelper.TryGetValueFromDictionary(dictionary, "MarkoutUnits", CType(0.0, Double))
            _netItemSales = DataHelper.TryGetValueFromDictionary(dictionary, "NetItemSales", CType(0, Decimal))
            _timeOut = DataHelper.TryGetValueFromDictionary(dictionary, "TimeOut", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
            _itemCode = DataHelper.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
            _department = DataHelper.TryGetValueFromDictionary(dictionary, "Department", String.Empty)
            _itemSalesCategory = DataHelper.TryGetValueFromDictionary(dictionary, "ItemSalesCategory", String.Empty)
            _product = DataHelper.TryGetValueFromDictionary(dictionary, "Product", String.Empty)
            _entity = DataHelper.TryGetValueFromDictionary(dictionary, "Entity", String.Empty)
            _samplingUnits = DataHelper.TryGetValueFromDictionary(dictionary, "SamplingUnits", CType(0.0, Double))
            _itemCost = DataHelper.TryGetValueFromDictionary(dictionary, "ItemCost", CType(0, Decimal))
            _rowHeading = DataHelper.TryGetValueFromDictionary(dictionary, "RowHeading", String.Empty)
            _periodNo = DataHelper.TryGetValueFromDictionary(dictionary, "PeriodNo", Integer.MinValue)
            _markOutPercentGross = DataHelper.TryGetValueFromDictionary(dictionary, "MarkOutPercentGross", CType(0.0, Double))
            _markout = DataHelper.TryGetValueFromDictionary(dictionary, "Markout", CType(0, Decimal))
            _grossItemSales = DataHelper.TryGetValueFromDictionary(dictionary, "GrossItemSales", CType(0, Decimal))
        End Sub
        ''' <summary>
        ''' Backing fields are hidden from the debugger's variable view so only the properties show;
        ''' all constructors write them directly, and after construction only the setters change
        ''' them.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _productLevel As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tradingDate As DateTime
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dayOfWeek As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _usd As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _markoutUnits As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netItemSales As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _timeOut As DateTime
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _department As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemSalesCategory As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _product As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entity As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _samplingUnits As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCost As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _rowHeading As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _periodNo As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _markOutPercentGross As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _markout As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _grossItemSales As Decimal
        ''' <summary>
        ''' Name-to-value snapshot built by Items; Nothing after construction and after every setter
        ''' that changes a value, which forces the next read to rebuild it.
        ''' </summary>
        Private _items As System.Collections.Generic.Dictionary(Of String, Object)

        Public Overridable Property ProductLevel() As Integer
            Get
                Return _productLevel
            End Get
            Set(ByVal Value As Integer)
                ' A boxed Integer is never Nothing, so the first and third clauses are always
                ' False and the test is just Not _productLevel.Equals(Value): setting 5 over 5
                ' does nothing, while 5 over 4 stores, clears the cache and raises the event.
                If (CObj(_productLevel) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not _productLevel.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_productLevel) IsNot Nothing) Then
                    _productLevel = Value
                    ' The cache is cleared before OnPropertyChanged, so a handler that reads Items
                    ' during the event gets the new value.
                    _items = Nothing
                    ' The event carries the literal property name; renaming the property means
                    ' changing this string, the Items key and the PropertyInformation entry
                    ' together.
                    OnPropertyChanged("ProductLevel")
                End If
            End Set
        End Property
        Public Overridable Property TradingDate() As DateTime
            Get
                Return _tradingDate
            End Get
            Set(ByVal Value As DateTime)
                ' DateTime.Equals compares ticks only, so a value with the same ticks but a
                ' different Kind, such as Utc instead of Local, is not a change: the old Kind is
                ' kept and no event fires.
                If (CObj(_tradingDate) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not _tradingDate.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_tradingDate) IsNot Nothing) Then
                    _tradingDate = Value
                    _items = Nothing
                    OnPropertyChanged("TradingDate")
                End If
            End Set
        End Property
        Public Overridable Property DayOfWeek() As String
            Get
                Return _dayOfWeek
            End Get
            Set(ByVal Value As String)
                ' Here the Nothing clauses do matter: Nothing to "Mon" passes the first clause,
                ' "Mon" to Nothing the third, and OrElse stops before Equals is called on a
                ' Nothing field. The comparison is ordinal and case-sensitive, so "mon" over "Mon"
                ' counts as a change.
                If (_dayOfWeek Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _dayOfWeek.Equals(Value)) OrElse (Value Is Nothing AndAlso _dayOfWeek IsNot Nothing) Then
                    _dayOfWeek = Value
                    _items = Nothing
                    OnPropertyChanged("DayOfWeek")
                End If
            End Set
        End Property
        Public Overridable Property Usd() As Double
            Get
                Return _usd
            End Get
            Set(ByVal Value As Double)
                ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so assigning
                ' NaN twice raises the event once, and replacing 0.0 with -0.0 stores nothing.
                If (CObj(_usd) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not _usd.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_usd) IsNot Nothing) Then
                    _usd = Value
                    _items = Nothing
                    OnPropertyChanged("Usd")
                End If
            End Set
        End Property
        Public Overridable Property MarkoutUnits() As Double
            Get
                Return _markoutUnits
            End Get
            Set(ByVal Value As Double)
                ' Uses the same Double comparison as Usd; an equal value, including a repeated
                ' NaN, leaves the cached Items dictionary in place.
                If (CObj(_markoutUnits) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not _markoutUnits.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_markoutUnits) IsNot Nothing) Then
                    _markoutUnits = Value
                    _items = Nothing
                    OnPropertyChanged("MarkoutUnits")
                End If
            End Set
        End Property
        Public Overridable Property NetItemSales() As Decimal
            Get
                Return _netItemSales
            End Get
            Set(ByVal Value As Decimal)
                ' Decimal.Equals ignores scale, so replacing 1.5D with 1.50D is not a change: the
                ' field keeps 1.5D and no event fires.
                If (CObj(_netItemSales) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not _netItemSales.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_netItemSales) IsNot Nothing) Then
                    _netItemSales = Value
                    _items = Nothing
                    OnPropertyChanged("NetItemSales")
                End If
            End Set
        End Property
        Public Overridable Property TimeOut() As DateTime
            Get
                Return _timeOut
            End Get
            Set(ByVal Value As DateTime)
                ' Follows TradingDate: compared by ticks, so only a different instant replaces the
                ' stored value and its Kind.
                If (CObj(_timeOut) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not _timeOut.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_timeOut) IsNot Nothing) Then
                    _timeOut = Value
                    _items = Nothing
                    OnPropertyChanged("TimeOut")
                End If
            End Set
        End Property
        Public Overridable Property ItemCode() As String
            Get
                Return _itemCode
            End Get
            Set(ByVal Value As String)
                ' Assigning Nothing to a field that is already Nothing fails all three clauses, so
                ' the cache survives and no event fires.
                If (_itemCode Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _itemCode.Equals(Value)) OrElse (Value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                    _itemCode = Value
                    _items = Nothing
                    OnPropertyChanged("ItemCode")
                End If
            End Set
        End Property
        Public Overridable Property Department() As String
            Get
                Return _department
            End Get
            Set(ByVal Value As String)
                If (_department Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _department.Equals(Value)) OrElse (Value Is Nothing AndAlso _department IsNot Nothing) Then
                    _department = Value
                    _items = Nothing
                    OnPropertyChanged("Department")
                End If
            End Set
        End Property
        Public Overridable Property ItemSalesCategory() As String
            Get
                Return _itemSalesCategory
            End Get
            Set(ByVal Value As String)
                If (_itemSalesCategory Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _itemSalesCategory.Equals(Value)) OrElse (Value Is Nothing AndAlso _itemSalesCategory IsNot Nothing) Then
                    _itemSalesCategory = Value
                    _items = Nothing
                    OnPropertyChanged("ItemSalesCategory")
                End If
            End Set
        End Property
        Public Overridable Property Product() As String
            Get
                Return _product
            End Get
            Set(ByVal Value As String)
                If (_product Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _product.Equals(Value)) OrElse (Value Is Nothing AndAlso _product IsNot Nothing) Then
                    _product = Value
                    _items = Nothing
                    OnPropertyChanged("Product")
                End If
            End Set
        End Property
        Public Overridable Property Entity() As String
            Get
                Return _entity
            End Get
            Set(ByVal Value As String)
                If (_entity Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _entity.Equals(Value)) OrElse (Value Is Nothing AndAlso _entity IsNot Nothing) Then
                    _entity = Value
                    _items = Nothing
                    OnPropertyChanged("Entity")
                End If
            End Set
        End Property
        Public Overridable Property SamplingUnits() As Double
            Get
                Return _samplingUnits
            End Get
            Set(ByVal Value As Double)
                If (CObj(_samplingUnits) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not _samplingUnits.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_samplingUnits) IsNot Nothing) Then
                    _samplingUnits = Value
                    _items = Nothing
                    OnPropertyChanged("SamplingUnits")
                End If
            End Set
        End Property
        Public Overridable Property ItemCost() As Decimal
            Get
                Return _itemCost
            End Get
            Set(ByVal Value As Decimal)
                ' As with NetItemSales, a Decimal that differs only in trailing zeros counts as
                ' equal here, so 2D over 2.00D leaves 2.00D stored.
                If (CObj(_itemCost) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not _itemCost.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_itemCost) IsNot Nothing) Then
                    _itemCost = Value
                    _items = Nothing
                    OnPropertyChanged("ItemCost")
                End If
            End Set
        End Property
        Public Overridable Property RowHeading() As String
            Get
                Return _rowHeading
            End Get
            Set(ByVal Value As String)
                ' An empty string and Nothing differ here: String.Empty over Nothing passes the
                ' first clause and raises the event, which is what happens for each text field
                ' when Empty is built.
                If (_rowHeading Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _rowHeading.Equals(Value)) OrElse (Value Is Nothing AndAlso _rowHeading IsNot Nothing) Then
                    _rowHeading = Value
                    _items = Nothing
                    OnPropertyChanged("RowHeading")
                End If
            End Set
        End Property
        Public Overridable Property PeriodNo() As Integer
            Get
                Return _periodNo
            End Get
            Set(ByVal Value As Integer)
                ' Integer.MinValue is an ordinary value here: it is stored and announced like any
                ' other, and Empty's assignment of it raises the event because a new instance
                ' starts at 0.
                If (CObj(_periodNo) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not _periodNo.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_periodNo) IsNot Nothing) Then
                    _periodNo = Value
                    _items = Nothing
                    OnPropertyChanged("PeriodNo")
                End If
            End Set
        End Property
        Public Overridable Property MarkOutPercentGross() As Double
            Get
                Return _markOutPercentGross
            End Get
            Set(ByVal Value As Double)
                ' No range check: any Double, negative or very large, is stored as given; only
                ' equality decides whether the event fires.
                If (CObj(_markOutPercentGross) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not _markOutPercentGross.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_markOutPercentGross) IsNot Nothing) Then
                    _markOutPercentGross = Value
                    _items = Nothing
                    OnPropertyChanged("MarkOutPercentGross")
                End If
            End Set
        End Property
        Public Overridable Property Markout() As Decimal
            Get
                Return _markout
            End Get
            Set(ByVal Value As Decimal)
                If (CObj(_markout) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not _markout.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_markout) IsNot Nothing) Then
                    _markout = Value
                    _items = Nothing
                    OnPropertyChanged("Markout")
                End If
            End Set
        End Property
        Public Overridable Property GrossItemSales() As Decimal
            Get
                Return _grossItemSales
            End Get
            Set(ByVal Value As Decimal)
                ' Changing this recomputes no other amount; MarkOutPercentGross and Markout are
                ' stored independently and only change through their own setters.
                If (CObj(_grossItemSales) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not _grossItemSales.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_grossItemSales) IsNot Nothing) Then
                    _grossItemSales = Value
                    _items = Nothing
                    OnPropertyChanged("GrossItemSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Builds the dictionary on the first read after construction or after a change, and
        ''' returns that same instance until a setter clears it. Values are boxed copies taken at
        ''' build time, so writing into the dictionary changes neither fields nor properties, and
        ''' such writes last only until the next change. XmlIgnore keeps the XML serializer from
        ''' writing this derived view.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Keys equal the property names, in the same order as PropertyInformation;
                ' Dictionary.Add throws on a repeated key, so each name may appear only once.
                If _items Is Nothing Then
                    _items = New System.Collections.Generic.Dictionary(Of String, Object)
                    _items.Add("ProductLevel", _productLevel)
                    _items.Add("TradingDate", _tradingDate)
                    _items.Add("DayOfWeek", _dayOfWeek)
                    _items.Add("Usd", _usd)
                    _items.Add("MarkoutUnits", _markoutUnits)
                    _items.Add("NetItemSales", _netItemSales)
                    _items.Add("TimeOut", _timeOut)
                    _items.Add("ItemCode", _itemCode)
                    _items.Add("Department", _department)
                    _items.Add("ItemSalesCategory", _itemSalesCategory)
                    _items.Add("Product", _product)
                    _items.Add("Entity", _entity)
                    _items.Add("SamplingUnits", _samplingUnits)
                    _items.Add("ItemCost", _itemCost)
                    _items.Add("RowHeading", _rowHeading)
                    _items.Add("PeriodNo", _periodNo)
                    _items.Add("MarkOutPercentGross", _markOutPercentGross)
                    _items.Add("Markout", _markout)
                    _items.Add("GrossItemSales", _grossItemSales)
                End If
                Return _items
            End Get
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As RollingThreeDayFood
        ''' <summary>
        ''' Creates the instance on the first read and returns that same object afterwards, so
        ''' changes made through its setters are seen by every later caller. Defaults go through the
        ''' setters: DayOfWeek moves from Nothing to String.Empty and PeriodNo from 0 to
        ''' Integer.MinValue, which raise OnPropertyChanged, while the zero amounts already set by
        ''' New() do not.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As RollingThreeDayFood
            Get
                If _empty Is Nothing Then
                    ' Starts from the default constructor's state, so only the assignments below
                    ' that differ from it do any setter work.
                    Dim emptyInstance As New RollingThreeDayFood
                    With emptyInstance
                        .ProductLevel = 0
                        .TradingDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                        .DayOfWeek = String.Empty
                        .Usd = 0.0
                        .MarkoutUnits = 0.0
                        .NetItemSales = CDec(0)
                        .TimeOut = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                        .ItemCode = String.Empty
                        .Department = String.Empty
                        .ItemSalesCategory = String.Empty
                        .Product = String.Empty
                        .Entity = String.Empty
                        .SamplingUnits = 0.0
                        .ItemCost = CDec(0)
                        .RowHeading = String.Empty
                        .PeriodNo = Integer.MinValue
                        .MarkOutPercentGross = 0.0
                        .Markout = CDec(0)
                        .GrossItemSales = CDec(0)
                    End With
                    ' Assigned only after the With block finishes, so if a setter throws, _empty
                    ' stays Nothing and the next read starts over.
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
        ''' <summary>
        ''' Returns a new collection on every call, listing the nineteen public properties in the
        ''' same order as the Items keys. Type.GetProperty returns Nothing for a name it cannot
        ''' find, so a string left behind after a rename passes Nothing to Add rather than failing
        ''' here.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim retValue As New PropertyInfoCollection
            ' Looked up on this class itself, so calls made through a derived type still get this
            ' class's PropertyInfo objects.
            Dim t As Type = GetType(RollingThreeDayFood)

            retValue.Add(t.GetProperty("ProductLevel"))
            retValue.Add(t.GetProperty("TradingDate"))
            retValue.Add(t.GetProperty("DayOfWeek"))
            retValue.Add(t.GetProperty("Usd"))
            retValue.Add(t.GetProperty("MarkoutUnits"))
            retValue.Add(t.GetProperty("NetItemSales"))
            retValue.Add(t.GetProperty("TimeOut"))
            retValue.Add(t.GetProperty("ItemCode"))
            retValue.Add(t.GetProperty("Department"))
            retValue.Add(t.GetProperty("ItemSalesCategory"))
            retValue.Add(t.GetProperty("Product"))
            retValue.Add(t.GetProperty("Entity"))
            retValue.Add(t.GetProperty("SamplingUnits"))
            retValue.Add(t.GetProperty("ItemCost"))
            retValue.Add(t.GetProperty("RowHeading"))
            retValue.Add(t.GetProperty("PeriodNo"))
            retValue.Add(t.GetProperty("MarkOutPercentGross"))
            retValue.Add(t.GetProperty("Markout"))
            retValue.Add(t.GetProperty("GrossItemSales"))
            Return retValue
        End Function
        ''' <summary>
        ''' Supplies the property list that CreateReader passes to the reader; it forwards to
        ''' PropertyInformation, so both return the same properties in the same order.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function
    End Class

    ''' <summary>
    ''' Typed list of these entities with helpers to build it from a DataTable, widen it to
    ''' EntityBase and wrap it in a data reader.
    ''' </summary>
    <Serializable()> Public Class RollingThreeDayFoodList
        Inherits System.Collections.Generic.List(Of RollingThreeDayFood)

        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Copies the references from collection into the new list; later changes to the source
        ''' sequence are not reflected.
        ''' </summary>
        Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of RollingThreeDayFood))
            MyBase.New(collection)
        End Sub
        ''' <summary>
        ''' Adds one entity per DataRow in the table's row order, using the DataRow constructor's
        ''' column names and fallbacks; an empty table yields an empty list.
        ''' </summary>
        Public Sub New(ByVal table As DataTable)
            For Each row As DataRow In table.Rows
                Add(New RollingThreeDayFood(row))
            Next
        End Sub
        ''' <summary>
        ''' ToArray takes a snapshot, so the returned list holds the same entity objects, but adding
        ''' or removing items in either list leaves the other unchanged.
        ''' </summary>
        Public Function ToBaseList() As System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)
            Return New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(ToArray)
        End Function
        ''' <summary>
        ''' Passes this list itself, not a copy, together with ReaderPropertyInformation's nineteen
        ''' properties.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of RollingThreeDayFood)
            Return New MxBusinessObjectDataReader(Of RollingThreeDayFood)(Me, RollingThreeDayFood.ReaderPropertyInformation)
        End Function
    End Class

End Namespace
