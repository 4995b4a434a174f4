' Holds one item's weekly food sales figures: totals, markout and cost values, per-day quantities,
' per-day sales amounts and a week-ending date. An instance is filled from positional arguments,
' or from a DataRow or an IDictionary, which both read the same thirty-one key names. Every
' property setter clears a cached name-to-value dictionary, and Items rebuilds it from the fields
' on demand. Shared Empty returns one lazily built instance holding neutral values.
' PropertyInformation lists the thirty-one settable properties by reflection, and USD divides the
' quantity by the day count.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

Namespace Sales
    ''' <summary>
    ''' Runtime serialization covers every instance field, including the _items cache; the Shared
    ''' _empty is not part of any instance's serialized state.
    ''' </summary>
    <Serializable()> _
    Public Class WeeklyFood
        Inherits MxBusinessObject

        ''' <summary>
        ''' Cache behind Items. Nothing means it must be rebuilt, and every property setter sets it
        ''' back to Nothing so that Items never returns values older than the fields.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

#Region "Constructors"

        ''' <summary>
        ''' Fields keep only their declared initializers: numbers 0, strings Nothing,
        ''' NumOfDaysCovered 0 and WeekEndingDate the default DateTime rather than DATETIME_NULL.
        ''' USD still returns 0 here, because the day count is 0. XmlSerializer needs a public
        ''' parameterless constructor, and Empty builds its instance through this one.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Copies each argument into the matching field with no checks. A numOfDaysCovered of 0 or
        ''' Integer.MinValue is kept as given, and USD then returns 0. The setters are bypassed,
        ''' which is harmless because _items is still Nothing on a new object.
        ''' </summary>
        Public Sub New(ByVal productLevel As Integer, ByVal netSales As Decimal, ByVal salesItemQuantity As Double, ByVal upt As Double, ByVal markout As Decimal, ByVal markoutUnits As Double, ByVal markoutPercent As Double, ByVal department As String, ByVal itemSalesCategory As String, ByVal product As String, ByVal entity As String, ByVal numOfDaysCovered As Integer, ByVal rowHeading As String, ByVal itemCode As String, ByVal itemCost As Decimal, ByVal samplingUnits As Double, ByVal monday As Double, ByVal tuesday As Double, ByVal wednesday As Double, ByVal thursday As Double, ByVal friday As Double, ByVal saturday As Double, ByVal sunday As Double, ByVal weekEndingDate As DateTime, ByVal mondaySales As Decimal, ByVal tuesdaySales As Decimal, ByVal wednesdaySales As Decimal, ByVal thursdaySales As Decimal, ByVal fridaySales As Decimal, ByVal saturdaySales As Decimal, ByVal sundaySales As Decimal)
            _productLevel = productLevel
            _netSales = netSales
            _salesItemQuantity = salesItemQuantity
            _upt = upt
            _markout = markout
            _markoutUnits = markoutUnits
            _markoutPercent = markoutPercent
            _department = department
            _itemSalesCategory = itemSalesCategory
            _product = product
            _entity = entity
            _numOfDaysCovered = numOfDaysCovered
            _rowHeading = rowHeading
            _itemCode = itemCode
            _itemCost = itemCost
            _samplingUnits = samplingUnits
            _monday = monday
            _tuesday = tuesday
            _wednesday = wednesday
            _thursday = thursday
            _friday = friday
            _saturday = saturday
            _sunday = sunday
            _weekEndingDate = weekEndingDate
            _mondaySales = mondaySales
            _tuesdaySales = tuesdaySales
            _wednesdaySales = wednesdaySales
            _thursdaySales = thursdaySales
            _fridaySales = fridaySales
            _saturdaySales = saturdaySales
            _sundaySales = sundaySales
        End Sub

        ''' <summary>
        ''' Reads each field from the column with the same name as the property. The third argument
        ''' of each call is the fallback, and its literal type (0 Integer, 0.0 Double, 0D Decimal)
        ''' matches the field it fills.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            _productLevel = MxDataUtility.TryGetValueFromRow(row, "ProductLevel", 0)
            _netSales = MxDataUtility.TryGetValueFromRow(row, "NetSales", 0D)
            _salesItemQuantity = MxDataUtility.TryGetValueFromRow(row, "SalesItemQuantity", 0.0)
            _upt = MxDataUtility.TryGetValueFromRow(row, "Upt", 0.0)
            _markout = MxDataUtility.TryGetValueFromRow(row, "Markout", 0D)
            _markoutUnits = MxDataUtility.TryGetValueFromRow(row, "MarkoutUnits", 0.0)
            _markoutPercent = MxDataUtility.TryGetValueFromRow(row, "MarkoutPercent", 0.0)
            ' CType(Nothing, String) gives the fallback a String type instead of an untyped
            ' Nothing. A missing text column therefore leaves the field Nothing, whereas the
            ' IDictionary constructor uses String.Empty, so readers of Department, Product and the
            ' other text properties must handle both.
            _department = MxDataUtility.TryGetValueFromRow(row, "Department", CType(Nothing, String))
            _itemSalesCategory = MxDataUtility.TryGetValueFromRow(row, "ItemSalesCategory", CType(Nothing, String))
            _product = MxDataUtility.TryGetValueFromRow(row, "Product", CType(Nothing, String))
            _entity = MxDataUtility.TryGetValueFromRow(row, "Entity", CType(Nothing, String))
            ' Integer.MinValue, not 0, is the fallback for a missing day count; USD tests for both
            ' values.
            _numOfDaysCovered = MxDataUtility.TryGetValueFromRow(row, "NumOfDaysCovered", Integer.MinValue)
            _rowHeading = MxDataUtility.TryGetValueFromRow(row, "RowHeading", CType(Nothing, String))
            _itemCode = MxDataUtility.TryGetValueFromRow(row, "ItemCode", CType(Nothing, String))
            _itemCost = MxDataUtility.TryGetValueFromRow(row, "ItemCost", 0D)
            _samplingUnits = MxDataUtility.TryGetValueFromRow(row, "SamplingUnits", 0.0)
            _monday = MxDataUtility.TryGetValueFromRow(row, "Monday", 0.0)
            _tuesday = MxDataUtility.TryGetValueFromRow(row, "Tuesday", 0.0)
            _wednesday = MxDataUtility.TryGetValueFromRow(row, "Wednesday", 0.0)
            _thursday = MxDataUtility.TryGetValueFromRow(row, "Thursday", 0.0)
            _friday = MxDataUtility.TryGetValueFromRow(row, "Friday", 0.0)
            _saturday = MxDataUtility.TryGetValueFromRow(row, "Saturday", 0.0)
            _sunday = MxDataUtility.TryGetValueFromRow(row, "Sunday", 0.0)
            ' DATETIME_NULL stands for "no week-ending date" here, in the IDictionary constructor
            ' and in Empty.
            _weekEndingDate = MxDataUtility.TryGetValueFromRow(row, "WeekEndingDate", MxConstants.DATETIME_NULL)
            _mondaySales = MxDataUtility.TryGetValueFromRow(row, "MondaySales", 0D)
            _tuesdaySales = MxDataUtility.TryGetValueFromRow(row, "TuesdaySales", 0D)
            _wednesdaySales = MxDataUtility.TryGetValueFromRow(row, "WednesdaySales", 0D)
            _thursdaySales = MxDataUtility.TryGetValueFromRow(row, "ThursdaySales", 0D)
            _fridaySales = MxDataUtility.TryGetValueFromRow(row, "FridaySales", 0D)
            _saturdaySales = MxDataUtility.TryGetValueFromRow(row, "SaturdaySales", 0D)
            _sundaySales = MxDataUtility.TryGetValueFromRow(row, "SundaySales", 0D)
        End Sub

        ''' <summary>
        ''' Reads the same key names that Items writes, so the keys of one instance's Items line up
        ''' with what this constructor looks up. Missing text keys fall back to String.Empty rather
        ''' than Nothing.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _productLevel = MxDataUtility.TryGetValueFromDictionary(dictionary, "ProductLevel", 0)
            _netSales = MxDataUtility.TryGetValueFromDictionary(dictionary, "NetSales", 0D)
            _salesItemQuantity = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemQuantity", 0.0)
            _upt = MxDataUtility.TryGetValueFromDictionary(dictionary, "Upt", 0.0)
            _markout = MxDataUtility.TryGetValueFromDictionary(dictionary, "Markout", 0D)
            _markoutUnits = MxDataUtility.TryGetValueFromDictionary(dictionary, "MarkoutUnits", 0.0)
            _markoutPercent = MxDataUtility.TryGetValueFromDictionary(dictionary, "MarkoutPercent", 0.0)
            _department = MxDataUtility.TryGetValueFromDictionary(dictionary, "Department", String.Empty)
            _itemSalesCategory = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemSalesCategory", String.Empty)
            _product = MxDataUtility.TryGetValueFromDictionary(dictionary, "Product", String.Empty)
            _entity = MxDataUtility.TryGetValueFromDictionary(dictionary, "Entity", String.Empty)
            ' Same Integer.MinValue fallback as the DataRow constructor, so USD treats a missing
            ' count identically whichever source built the object.
            _numOfDaysCovered = MxDataUtility.TryGetValueFromDictionary(dictionary, "NumOfDaysCovered", Integer.MinValue)
            _rowHeading = MxDataUtility.TryGetValueFromDictionary(dictionary, "RowHeading", String.Empty)
            _itemCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
            _itemCost = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemCost", 0D)
            _samplingUnits = MxDataUtility.TryGetValueFromDictionary(dictionary, "SamplingUnits", 0.0)
            _monday = MxDataUtility.TryGetValueFromDictionary(dictionary, "Monday", 0.0)
            _tuesday = MxDataUtility.TryGetValueFromDictionary(dictionary, "Tuesday", 0.0)
            _wednesday = MxDataUtility.TryGetValueFromDictionary(dictionary, "Wednesday", 0.0)
            _thursday = MxDataUtility.TryGetValueFromDictionary(dictionary, "Thursday", 0.0)
            _friday = MxDataUtility.TryGetValueFromDictionary(dictionary, "Friday", 0.0)
            _saturday = MxDataUtility.TryGetValueFromDictionary(dictionary, "Saturday", 0.0)
            _sunday = MxDataUtility.TryGetValueFromDictionary(dictionary, "Sunday", 0.0)
            _weekEndingDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "WeekEndingDate", MxConstants.DATETIME_NULL)
            _mondaySales = MxDataUtility.TryGetValueFromDictionary(dictionary, "MondaySales", 0D)
            _tuesdaySales = MxDataUtility.TryGetValueFromDictionary(dictionary, "TuesdaySales", 0D)
            _wednesdaySales = MxDataUtility.TryGetValueFromDictionary(dictionary, "WednesdaySales", 0D)
            _thursdaySales = MxDataUtility.TryGetValueFromDictionary(dictionary, "ThursdaySales", 0D)
            _fridaySales = MxDataUtility.TryGetValueFromDictionary(dictionary, "FridaySales", 0D)
            _saturdaySales = MxDataUtility.TryGetValueFromDictionary(dictionary, "SaturdaySales", 0D)
            _sundaySales = MxDataUtility.TryGetValueFromDictionary(dictionary, "SundaySales", 0D)
        End Sub

#End Region 'Constructors

#Region "Properties"

        ' usd = SalesItemQuantity/NumOfDaysCovered
        Public ReadOnly Property USD() As Double
            Get
                ' Zero, and the Integer.MinValue marker held when NumOfDaysCovered was missing
                ' from the row or dictionary, both give 0.
                If Me.NumOfDaysCovered = 0 OrElse Me.NumOfDaysCovered = Integer.MinValue Then
                    Return 0
                End If
                ' SalesItemQuantity is Double, so the division is floating point. For example, 70
                ' over 7 days gives 10.0, and 15 over 2 gives 7.5 rather than 7. A negative count
                ' other than Integer.MinValue is divided as is.
                Return Me.SalesItemQuantity / Me.NumOfDaysCovered
            End Get
        End Property

        ''' <summary>
        ''' Every property is Overridable. An override that does not reach this setter leaves _items
        ''' holding the old value, so Items would go stale.
        ''' </summary>
        Public Overridable Property ProductLevel() As Integer
            Get
                Return _productLevel
            End Get
            Set(ByVal value As Integer)
                _productLevel = value
                ' Clears the cache even when the value is unchanged. Every setter below repeats
                ' this step. A new property also needs this line, plus entries in Items, in both
                ' reading constructors, in Empty and in PropertyInformation.
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' Money amounts (NetSales, Markout, ItemCost and the per-day sales) are Decimal, while
        ''' counts and ratios are Double.
        ''' </summary>
        Public Overridable Property NetSales() As Decimal
            Get
                Return _netSales
            End Get
            Set(ByVal value As Decimal)
                _netSales = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' This is the numerator of USD, so a change here changes USD immediately; USD is computed
        ''' on each read and is not cached.
        ''' </summary>
        Public Overridable Property SalesItemQuantity() As Double
            Get
                Return _salesItemQuantity
            End Get
            Set(ByVal value As Double)
                _salesItemQuantity = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Upt() As Double
            Get
                Return _upt
            End Get
            Set(ByVal value As Double)
                _upt = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Markout() As Decimal
            Get
                Return _markout
            End Get
            Set(ByVal value As Decimal)
                _markout = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property MarkoutUnits() As Double
            Get
                Return _markoutUnits
            End Get
            Set(ByVal value As Double)
                _markoutUnits = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property MarkoutPercent() As Double
            Get
                Return _markoutPercent
            End Get
            Set(ByVal value As Double)
                _markoutPercent = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Department() As String
            Get
                Return _department
            End Get
            Set(ByVal value As String)
                _department = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property ItemSalesCategory() As String
            Get
                Return _itemSalesCategory
            End Get
            Set(ByVal value As String)
                _itemSalesCategory = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Product() As String
            Get
                Return _product
            End Get
            Set(ByVal value As String)
                _product = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Entity() As String
            Get
                Return _entity
            End Get
            Set(ByVal value As String)
                _entity = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' The values 0 and Integer.MinValue both make USD return 0; any other value is used as the
        ''' divisor.
        ''' </summary>
        Public Overridable Property NumOfDaysCovered() As Integer
            Get
                Return _numOfDaysCovered
            End Get
            Set(ByVal value As Integer)
                _numOfDaysCovered = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property RowHeading() As String
            Get
                Return _rowHeading
            End Get
            Set(ByVal value As String)
                _rowHeading = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property ItemCode() As String
            Get
                Return _itemCode
            End Get
            Set(ByVal value As String)
                _itemCode = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property ItemCost() As Decimal
            Get
                Return _itemCost
            End Get
            Set(ByVal value As Decimal)
                _itemCost = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property SamplingUnits() As Double
            Get
                Return _samplingUnits
            End Get
            Set(ByVal value As Double)
                _samplingUnits = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' The seven day properties hold Double quantities, and the seven *Sales properties below
        ''' hold the matching Decimal amounts for the same days.
        ''' </summary>
        Public Overridable Property Monday() As Double
            Get
                Return _monday
            End Get
            Set(ByVal value As Double)
                _monday = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Tuesday() As Double
            Get
                Return _tuesday
            End Get
            Set(ByVal value As Double)
                _tuesday = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Wednesday() As Double
            Get
                Return _wednesday
            End Get
            Set(ByVal value As Double)
                _wednesday = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Thursday() As Double
            Get
                Return _thursday
            End Get
            Set(ByVal value As Double)
                _thursday = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Friday() As Double
            Get
                Return _friday
            End Get
            Set(ByVal value As Double)
                _friday = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Saturday() As Double
            Get
                Return _saturday
            End Get
            Set(ByVal value As Double)
                _saturday = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Sunday() As Double
            Get
                Return _sunday
            End Get
            Set(ByVal value As Double)
                _sunday = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' The parameterless constructor leaves the default DateTime here, while the other paths
        ''' use DATETIME_NULL, so the two are not interchangeable when testing for "no date".
        ''' </summary>
        Public Overridable Property WeekEndingDate() As DateTime
            Get
                Return _weekEndingDate
            End Get
            Set(ByVal value As DateTime)
                _weekEndingDate = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' Each per-day amount is stored independently; nothing here checks that the seven add up
        ''' to NetSales.
        ''' </summary>
        Public Overridable Property MondaySales() As Decimal
            Get
                Return _mondaySales
            End Get
            Set(ByVal value As Decimal)
                _mondaySales = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property TuesdaySales() As Decimal
            Get
                Return _tuesdaySales
            End Get
            Set(ByVal value As Decimal)
                _tuesdaySales = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property WednesdaySales() As Decimal
            Get
                Return _wednesdaySales
            End Get
            Set(ByVal value As Decimal)
                _wednesdaySales = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property ThursdaySales() As Decimal
            Get
                Return _thursdaySales
            End Get
            Set(ByVal value As Decimal)
                _thursdaySales = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property FridaySales() As Decimal
            Get
                Return _fridaySales
            End Get
            Set(ByVal value As Decimal)
                _fridaySales = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property SaturdaySales() As Decimal
            Get
                Return _saturdaySales
            End Get
            Set(ByVal value As Decimal)
                _saturdaySales = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property SundaySales() As Decimal
            Get
                Return _sundaySales
            End Get
            Set(ByVal value As Decimal)
                _sundaySales = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore keeps this computed dictionary out of XmlSerializer output, so only the
        ''' thirty-one settable properties are written.
        ''' </summary>
        <XmlIgnore()>
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' The dictionary is built on the first read after construction or after any
                ' setter.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    ' Adds thirty-one entries in field declaration order. Dictionary.Add throws on
                    ' a duplicate key, so each name appears exactly once. Value-type fields are
                    ' boxed as they stand at build time.
                    _items.Add("ProductLevel", _productLevel)
                    _items.Add("NetSales", _netSales)
                    _items.Add("SalesItemQuantity", _salesItemQuantity)
                    _items.Add("Upt", _upt)
                    _items.Add("Markout", _markout)
                    _items.Add("MarkoutUnits", _markoutUnits)
                    _items.Add("MarkoutPercent", _markoutPercent)
                    _items.Add("Department", _department)
                    _items.Add("ItemSalesCategory", _itemSalesCategory)
                    _items.Add("Product", _product)
                    _items.Add("Entity", _entity)
                    _items.Add("NumOfDaysCovered", _numOfDaysCovered)
                    _items.Add("RowHeading", _rowHeading)
                    _items.Add("ItemCode", _itemCode)
                    _items.Add("ItemCost", _itemCost)
                    _items.Add("SamplingUnits", _samplingUnits)
                    _items.Add("Monday", _monday)
                    _items.Add("Tuesday", _tuesday)
                    _items.Add("Wednesday", _wednesday)
                    _items.Add("Thursday", _thursday)
                    _items.Add("Friday", _friday)
                    _items.Add("Saturday", _saturday)
                    _items.Add("Sunday", _sunday)
                    _items.Add("WeekEndingDate", _weekEndingDate)
                    _items.Add("MondaySales", _mondaySales)
                    _items.Add("TuesdaySales", _tuesdaySales)
                    _items.Add("WednesdaySales", _wednesdaySales)
                    _items.Add("ThursdaySales", _thursdaySales)
                    _items.Add("FridaySales", _fridaySales)
                    _items.Add("SaturdaySales", _saturdaySales)
                    _items.Add("SundaySales", _sundaySales)
                End If
                ' Returns the same instance until a setter runs. Edits made to this dictionary are
                ' not written back to the fields, and a caller that kept an earlier dictionary
                ' still sees the values it was built with.
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' One instance per AppDomain, shared by every caller of WeeklyFood.Empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private Shared _empty As WeeklyFood
        ''' <summary>
        ''' Overloads Shared hides the base class member of the same name and signature when it is
        ''' called through WeeklyFood.
        ''' </summary>
        Public Overloads Shared ReadOnly Property [Empty]() As WeeklyFood
            Get
                ' Built on first use only. Any setter later called on the returned object changes
                ' the one shared instance that every later Empty call returns.
                If _empty Is Nothing Then
                    ' Going through the setters clears _items each time, which is harmless because
                    ' it is still Nothing.
                    _empty = New WeeklyFood()
                    With _empty
                        .ProductLevel = 0
                        .NetSales = 0D
                        .SalesItemQuantity = 0.0
                        .Upt = 0.0
                        .Markout = 0D
                        .MarkoutUnits = 0.0
                        .MarkoutPercent = 0.0
                        .Department = String.Empty
                        .ItemSalesCategory = String.Empty
                        .Product = String.Empty
                        .Entity = String.Empty
                        ' With Integer.MinValue as the day count, USD on Empty returns 0. Together
                        ' with the String.Empty text values and DATETIME_NULL, these values mirror
                        ' the IDictionary constructor's fallbacks rather than the parameterless
                        ' constructor's field defaults.
                        .NumOfDaysCovered = Integer.MinValue
                        .RowHeading = String.Empty
                        .ItemCode = String.Empty
                        .ItemCost = 0D
                        .SamplingUnits = 0.0
                        .Monday = 0.0
                        .Tuesday = 0.0
                        .Wednesday = 0.0
                        .Thursday = 0.0
                        .Friday = 0.0
                        .Saturday = 0.0
                        .Sunday = 0.0
                        .WeekEndingDate = MxConstants.DATETIME_NULL
                        .MondaySales = 0D
                        .TuesdaySales = 0D
                        .WednesdaySales = 0D
                        .ThursdaySales = 0D
                        .FridaySales = 0D
                        .SaturdaySales = 0D
                        .SundaySales = 0D
                    End With
                End If
                Return _empty
            End Get
        End Property

#End Region 'Properties

#Region "Property Information"
        ''' <summary>
        ''' Define writable Property Information
        ''' </summary>
        Public Overloads Shared Function PropertyInformation() As PropertyInfoCollection
            ' A new collection is built on every call, so callers can change their copy without
            ' affecting others.
            Dim infoColl As New PropertyInfoCollection
            'Initialize Property information
            With GetType(WeeklyFood)
                ' Type.GetProperty matches on the exact property name and returns Nothing when no
                ' property has that name, so renaming a property requires updating its string
                ' here. USD and Items are not listed: USD has no setter, and Items is computed.
                infoColl.Add(.GetProperty("ProductLevel"))
                infoColl.Add(.GetProperty("NetSales"))
                infoColl.Add(.GetProperty("SalesItemQuantity"))
                infoColl.Add(.GetProperty("Upt"))
                infoColl.Add(.GetProperty("Markout"))
                infoColl.Add(.GetProperty("MarkoutUnits"))
                infoColl.Add(.GetProperty("MarkoutPercent"))
                infoColl.Add(.GetProperty("Department"))
                infoColl.Add(.GetProperty("ItemSalesCategory"))
                infoColl.Add(.GetProperty("Product"))
                infoColl.Add(.GetProperty("Entity"))
                infoColl.Add(.GetProperty("NumOfDaysCovered"))
                infoColl.Add(.GetProperty("RowHeading"))
                infoColl.Add(.GetProperty("ItemCode"))
                infoColl.Add(.GetProperty("ItemCost"))
                infoColl.Add(.GetProperty("SamplingUnits"))
                infoColl.Add(.GetProperty("Monday"))
                infoColl.Add(.GetProperty("Tuesday"))
                infoColl.Add(.GetProperty("Wednesday"))
                infoColl.Add(.GetProperty("Thursday"))
                infoColl.Add(.GetProperty("Friday"))
                infoColl.Add(.GetProperty("Saturday"))
                infoColl.Add(.GetProperty("Sunday"))
                infoColl.Add(.GetProperty("WeekEndingDate"))
                infoColl.Add(.GetProperty("MondaySales"))
                infoColl.Add(.GetProperty("TuesdaySales"))
                infoColl.Add(.GetProperty("WednesdaySales"))
                infoColl.Add(.GetProperty("ThursdaySales"))
                infoColl.Add(.GetProperty("FridaySales"))
                infoColl.Add(.GetProperty("SaturdaySales"))
                infoColl.Add(.GetProperty("SundaySales"))
            End With

            ' The collection holds thirty-one entries, in the same order as the keys in Items.
            Return infoColl
        End Function

        ''' <summary>
        ''' Define readable only Property Information
        ''' </summary>
        Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' The readable list is the same as the writable list, so USD, although readable, is
            ' absent from both.
            Return PropertyInformation()
        End Function

#End Region 'Property Information

#Region "Instance Variables"

        ''' <summary>
        ''' DebuggerBrowsable Never hides each backing field in debugger windows, so only the
        ''' properties appear there. The initializers run before any constructor body, which then
        ''' overwrites them.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _productLevel As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _netSales As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _salesItemQuantity As Double = 0.0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _upt As Double = 0.0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _markout As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _markoutUnits As Double = 0.0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _markoutPercent As Double = 0.0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _department As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _itemSalesCategory As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _product As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _entity As String
        ''' <summary>
        ''' No initializer, so this starts at 0. Only the parameterless constructor keeps that
        ''' value; the reading constructors fall back to Integer.MinValue instead.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _numOfDaysCovered As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _rowHeading As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _itemCode As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _itemCost As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _samplingUnits As Double = 0.0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _monday As Double = 0.0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _tuesday As Double = 0.0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _wednesday As Double = 0.0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _thursday As Double = 0.0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _friday As Double = 0.0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _saturday As Double = 0.0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _sunday As Double = 0.0
        ''' <summary>
        ''' No initializer, so this starts at the default DateTime until a constructor or setter
        ''' assigns it.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _weekEndingDate As DateTime
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _mondaySales As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _tuesdaySales As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _wednesdaySales As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _thursdaySales As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _fridaySales As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _saturdaySales As Decimal = 0D
        ''' <summary>
        ''' A field added after this one is not picked up automatically by Items,
        ''' PropertyInformation, Empty or the constructors; each must list it by name.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _sundaySales As Decimal = 0D


#End Region

#Region "Business Methods"

#End Region

    End Class
End Namespace
