Option Strict On

Imports System.Data
Imports System.ComponentModel
Imports System.Xml.Serialization

Imports Brinofen.Common
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Collections.Generic

Namespace Sales
''' <summary>
''' One row of the sales discounts report, with the period, month-to-date and year-to-date figures
''' side by side. The public property names are also the DataRow column names, the dictionary keys
''' and the Items keys, so renaming one means renaming it in all of those places together.
''' </summary>
<Serializable()> _
Public Class DiscountsReportLine
    Inherits EntityBase

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Values go straight into the fields, so building a line this way raises no PropertyChanged
    ''' events. Nothing here ties DiscountTotal to the three discounts, or SalesPerc to Sales;
    ''' whatever is passed in is kept as given.
    ''' </summary>
    Public Sub New( _
        ByVal country As String, _
        ByVal state As String, _
        ByVal area As String, _
        ByVal entity As String, _
        ByVal reportLevel As String, _
        ByVal discount1 As Decimal, _
        ByVal discount2 As Decimal, _
        ByVal discount3 As Decimal, _
        ByVal discountTotal As Decimal, _
        ByVal sales As Decimal, _
        ByVal salesPerc As Decimal, _
        ByVal discount1MonthToDate As Decimal, _
        ByVal discount2MonthToDate As Decimal, _
        ByVal discount3MonthToDate As Decimal, _
        ByVal discountTotalMonthToDate As Decimal, _
        ByVal salesMonthToDate As Decimal, _
        ByVal salesPercMonthToDate As Decimal, _
        ByVal discount1YearToDate As Decimal, _
        ByVal discount2YearToDate As Decimal, _
        ByVal discount3YearToDate As Decimal, _
        ByVal discountTotalYearToDate As Decimal, _
        ByVal salesYearToDate As Decimal, _
        ByVal salesPercYearToDate As Decimal)

        ' Me.New() must be the first statement of a constructor that chains, and it runs the base
        ' setup and the field initializers. The assignments below then overwrite every one of the
        ' 23 fields, so no initializer value survives on this path.
        Me.New()

        ' A Nothing argument is kept as Nothing and is not turned into an empty string. A line
        ' built here can therefore raise PropertyChanged later, when its text is set to
        ' String.Empty.
        _country = country
        _state = state
        _area = area
        _entity = entity
        _reportLevel = reportLevel
        ' The month-to-date and year-to-date groups follow the parameter list in the same order as
        ' the period group. Two Decimal arguments swapped at the call site still compile and store
        ' figures under the wrong names.
        _discount1 = discount1
        _discount2 = discount2
        _discount3 = discount3
        _discountTotal = discountTotal
        _sales = sales
        _salesPerc = salesPerc
        _discount1MonthToDate = discount1MonthToDate
        _discount2MonthToDate = discount2MonthToDate
        _discount3MonthToDate = discount3MonthToDate
        _discountTotalMonthToDate = discountTotalMonthToDate
        _salesMonthToDate = salesMonthToDate
        _salesPercMonthToDate = salesPercMonthToDate
        _discount1YearToDate = discount1YearToDate
        _discount2YearToDate = discount2YearToDate
        _discount3YearToDate = discount3YearToDate
        _discountTotalYearToDate = discountTotalYearToDate
        _salesYearToDate = salesYearToDate
        _salesPercYearToDate = salesPercYearToDate

    End Sub

    ''' <summary>
    ''' Fields are filled directly from named columns, so no change events fire. The string columns
    ''' pass Nothing as their default, while the dictionary constructor passes String.Empty, so a
    ''' missing text value can come out as either Nothing or "" depending on the source.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)

        ' This chains the same way as the full-argument constructor, so the base setup and field
        ' initializers run before the row is read.
        Me.New()

        ' Each column is found by a string name, so the compiler cannot catch a column renamed in
        ' the source table. These names must match the property names, Items keys and dictionary
        ' keys exactly.
        _country = DataHelper.TryGetValueFromRow(Of String)(row, "Country", Nothing)
        _state = DataHelper.TryGetValueFromRow(Of String)(row, "State", Nothing)
        _area = DataHelper.TryGetValueFromRow(Of String)(row, "Area", Nothing)
        _entity = DataHelper.TryGetValueFromRow(Of String)(row, "Entity", Nothing)
        _reportLevel = DataHelper.TryGetValueFromRow(Of String)(row, "ReportLevel", Nothing)
        ' The Of Decimal type argument makes the helper return a Decimal, which Option Strict On
        ' assigns without a cast. Whenever the helper falls back to its last argument, the field
        ' holds zero, which looks the same as a real zero figure.
        _discount1 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Discount1", Decimal.Zero)
        _discount2 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Discount2", Decimal.Zero)
        _discount3 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Discount3", Decimal.Zero)
        _discountTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "DiscountTotal", Decimal.Zero)
        _sales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Sales", Decimal.Zero)
        ' The percentage columns are read as stored. Nothing here divides Sales by anything or
        ' checks a range, so a row carrying 150 for SalesPerc yields 150.
        _salesPerc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesPerc", Decimal.Zero)
        _discount1MonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Discount1MonthToDate", Decimal.Zero)
        _discount2MonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Discount2MonthToDate", Decimal.Zero)
        _discount3MonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Discount3MonthToDate", Decimal.Zero)
        _discountTotalMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "DiscountTotalMonthToDate", Decimal.Zero)
        _salesMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesMonthToDate", Decimal.Zero)
        _salesPercMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesPercMonthToDate", Decimal.Zero)
        _discount1YearToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Discount1YearToDate", Decimal.Zero)
        _discount2YearToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Discount2YearToDate", Decimal.Zero)
        _discount3YearToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Discount3YearToDate", Decimal.Zero)
        _discountTotalYearToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "DiscountTotalYearToDate", Decimal.Zero)
        _salesYearToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesYearToDate", Decimal.Zero)
        _salesPercYearToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesPercYearToDate", Decimal.Zero)

    End Sub

    ''' <summary>
    ''' Reads the same keys as the DataRow constructor, but the string defaults are String.Empty
    ''' rather than Nothing. This matters to the setters, which treat Nothing and "" as different
    ''' values.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        ' This chains to the parameterless constructor, so the base setup runs before the
        ' dictionary is read.
        Me.New()

        ' Whenever the helper uses its fallback here, the text field holds "", and a later set to
        ' String.Empty raises no event. On a DataRow-built line that used its Nothing fallback,
        ' the same set does raise one.
        _country = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Country", String.Empty)
        _state = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "State", String.Empty)
        _area = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Area", String.Empty)
        _entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
        _reportLevel = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReportLevel", String.Empty)
        ' The numeric keys use the same zero fallback as the DataRow constructor, so both paths
        ' agree on the eighteen figures and differ only in the five text fields.
        _discount1 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Discount1", Decimal.Zero)
        _discount2 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Discount2", Decimal.Zero)
        _discount3 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Discount3", Decimal.Zero)
        _discountTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "DiscountTotal", Decimal.Zero)
        _sales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales", Decimal.Zero)
        _salesPerc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesPerc", Decimal.Zero)
        _discount1MonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Discount1MonthToDate", Decimal.Zero)
        _discount2MonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Discount2MonthToDate", Decimal.Zero)
        _discount3MonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Discount3MonthToDate", Decimal.Zero)
        _discountTotalMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "DiscountTotalMonthToDate", Decimal.Zero)
        _salesMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesMonthToDate", Decimal.Zero)
        _salesPercMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesPercMonthToDate", Decimal.Zero)
        _discount1YearToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Discount1YearToDate", Decimal.Zero)
        _discount2YearToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Discount2YearToDate", Decimal.Zero)
        _discount3YearToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Discount3YearToDate", Decimal.Zero)
        _discountTotalYearToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "DiscountTotalYearToDate", Decimal.Zero)
        _salesYearToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesYearToDate", Decimal.Zero)
        _salesPercYearToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesPercYearToDate", Decimal.Zero)

    End Sub

    ''' <summary>
    ''' Nothing here means the cache must be rebuilt. Every constructor leaves it Nothing, and each
    ''' setter resets it on a real change, so once built the dictionary reflects the fields as of
    ''' the last change made through a setter.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' A cached view of the field values, keyed by property name. XmlIgnore keeps it out of XML
    ''' serialization, and every setter clears the cache so the next read rebuilds it.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built once and reused until a setter sets _items back to Nothing. Each Decimal is
            ' boxed as it is added, so changing an entry in the returned dictionary does not
            ' change the property. A caller that holds on to the dictionary keeps the old values
            ' after a property changes; only a fresh read of Items sees the rebuilt one.
            If _items Is Nothing Then
                ' A Dictionary(Of String, Object) built without a comparer matches keys ordinally
                ' and case-sensitively. Looking up "country" or "salesperc" through the indexer
                ' throws KeyNotFoundException, so keys must be spelled exactly as written below.
                _items = New Dictionary(Of String, Object)
                ' Add throws ArgumentException on a repeated key, so each key can appear only once
                ' in this list.
                _items.Add("Country", _country)
                ' Dictionary values may be Nothing; only keys may not. On a line built from a
                ' DataRow, the text entries can therefore hold Nothing rather than a string.
                _items.Add("State", _state)
                _items.Add("Area", _area)
                _items.Add("Entity", _entity)
                _items.Add("ReportLevel", _reportLevel)
                ' After the five text entries come eighteen Decimal entries, 23 in total, in the
                ' same order as the fields and as PropertyInformation lists them.
                _items.Add("Discount1", _discount1)
                _items.Add("Discount2", _discount2)
                _items.Add("Discount3", _discount3)
                _items.Add("DiscountTotal", _discountTotal)
                _items.Add("Sales", _sales)
                _items.Add("SalesPerc", _salesPerc)
                _items.Add("Discount1MonthToDate", _discount1MonthToDate)
                _items.Add("Discount2MonthToDate", _discount2MonthToDate)
                _items.Add("Discount3MonthToDate", _discount3MonthToDate)
                _items.Add("DiscountTotalMonthToDate", _discountTotalMonthToDate)
                _items.Add("SalesMonthToDate", _salesMonthToDate)
                _items.Add("SalesPercMonthToDate", _salesPercMonthToDate)
                _items.Add("Discount1YearToDate", _discount1YearToDate)
                _items.Add("Discount2YearToDate", _discount2YearToDate)
                _items.Add("Discount3YearToDate", _discount3YearToDate)
                _items.Add("DiscountTotalYearToDate", _discountTotalYearToDate)
                _items.Add("SalesYearToDate", _salesYearToDate)
                _items.Add("SalesPercYearToDate", _salesPercYearToDate)
            End If
            ' Two reads with no real change between them return the same dictionary object. Code
            ' that adds or removes entries on it alters what the next reader sees, until a setter
            ' clears the cache.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' This is held at class level, so one instance serves every caller. Once it is built, nothing
    ''' in this class sets it back to Nothing.
    ''' </summary>
    Private Shared _empty As DiscountsReportLine
    ''' <summary>
    ''' A single instance shared by all callers and created on first read. Its properties can still
    ''' be set, so a change made through Empty is seen by every later reader.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As DiscountsReportLine
        Get
            ' The instance is built only on the first read; every later read skips this block and
            ' returns the stored object.
            If _empty Is Nothing Then
                ' It starts from the parameterless constructor, so before the With block its
                ' strings are Nothing and its Decimals are zero.
                Dim emptyInstance As New DiscountsReportLine()
                With emptyInstance
                    ' The string fields start as Nothing, so setting them to String.Empty counts
                    ' as a change and raises PropertyChanged. The Decimal assignments match the
                    ' existing zero and raise nothing.
                    .Country = String.Empty
                    .State = String.Empty
                    .Area = String.Empty
                    .Entity = String.Empty
                    .ReportLevel = String.Empty
                    ' After this block, the instance differs from a plain New
                    ' DiscountsReportLine() only in its five text fields, which hold "" instead of
                    ' Nothing. The eighteen Decimal assignments leave everything as it was.
                    .Discount1 = Decimal.Zero
                    .Discount2 = Decimal.Zero
                    .Discount3 = Decimal.Zero
                    .DiscountTotal = Decimal.Zero
                    .Sales = Decimal.Zero
                    .SalesPerc = Decimal.Zero
                    .Discount1MonthToDate = Decimal.Zero
                    .Discount2MonthToDate = Decimal.Zero
                    .Discount3MonthToDate = Decimal.Zero
                    .DiscountTotalMonthToDate = Decimal.Zero
                    .SalesMonthToDate = Decimal.Zero
                    .SalesPercMonthToDate = Decimal.Zero
                    .Discount1YearToDate = Decimal.Zero
                    .Discount2YearToDate = Decimal.Zero
                    .Discount3YearToDate = Decimal.Zero
                    .DiscountTotalYearToDate = Decimal.Zero
                    .SalesYearToDate = Decimal.Zero
                    .SalesPercYearToDate = Decimal.Zero
                End With
                ' The object is stored only after every property has been set, so the stored
                ' object already carries its empty strings.
                _empty = emptyInstance
            End If
            ' The same reference comes back each time, so testing a line with Is against Empty
            ' checks identity, not values. A fresh line with all "" and zeros is not Is Empty.
            Return _empty
        End Get
    End Property

    '---------------------------------------------------------------------------------------
    ' Static Methods
    '---------------------------------------------------------------------------------------
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' Builds a new collection on every call, in the same fixed order as the fields.
        ' GetProperty returns Nothing when no public property has the given name, so a misspelled
        ' or renamed name passes Nothing to Add rather than failing at this point.
        Dim propertyInfoCollection As New PropertyInfoCollection()
        ' GetType names this class, not the type of any instance. Even when the method is reached
        ' through a subclass name, properties declared only in a subclass are left out.
        Dim baseType As Type = GetType(DiscountsReportLine)

        ' Each name must match a public property exactly, including case, because GetProperty is
        ' called without BindingFlags.IgnoreCase.
        propertyInfoCollection.Add(baseType.GetProperty("Country"))
        ' The brackets around State in its declaration are not part of the name, so the lookup
        ' string is plain "State".
        propertyInfoCollection.Add(baseType.GetProperty("State"))
        propertyInfoCollection.Add(baseType.GetProperty("Area"))
        propertyInfoCollection.Add(baseType.GetProperty("Entity"))
        propertyInfoCollection.Add(baseType.GetProperty("ReportLevel"))
        propertyInfoCollection.Add(baseType.GetProperty("Discount1"))
        propertyInfoCollection.Add(baseType.GetProperty("Discount2"))
        propertyInfoCollection.Add(baseType.GetProperty("Discount3"))
        propertyInfoCollection.Add(baseType.GetProperty("DiscountTotal"))
        propertyInfoCollection.Add(baseType.GetProperty("Sales"))
        propertyInfoCollection.Add(baseType.GetProperty("SalesPerc"))
        propertyInfoCollection.Add(baseType.GetProperty("Discount1MonthToDate"))
        propertyInfoCollection.Add(baseType.GetProperty("Discount2MonthToDate"))
        propertyInfoCollection.Add(baseType.GetProperty("Discount3MonthToDate"))
        propertyInfoCollection.Add(baseType.GetProperty("DiscountTotalMonthToDate"))
        propertyInfoCollection.Add(baseType.GetProperty("SalesMonthToDate"))
        propertyInfoCollection.Add(baseType.GetProperty("SalesPercMonthToDate"))
        propertyInfoCollection.Add(baseType.GetProperty("Discount1YearToDate"))
        propertyInfoCollection.Add(baseType.GetProperty("Discount2YearToDate"))
        propertyInfoCollection.Add(baseType.GetProperty("Discount3YearToDate"))
        propertyInfoCollection.Add(baseType.GetProperty("DiscountTotalYearToDate"))
        propertyInfoCollection.Add(baseType.GetProperty("SalesYearToDate"))
        propertyInfoCollection.Add(baseType.GetProperty("SalesPercYearToDate"))

        ' The collection holds 23 entries, one per property, in the order used by Items and by
        ' both reading constructors.
        Return propertyInfoCollection
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Returns exactly the set from PropertyInformation, so any change made there also changes
        ' what this returns.
        Return DiscountsReportLine.PropertyInformation()
    End Function

    '---------------------------------------------------------------------------------------
    ' Properties
    '---------------------------------------------------------------------------------------
    Private _country As String
    ''' <summary>
    ''' The property is Overridable, so a subclass can replace the getter and setter. An override
    ''' that does not call this setter bypasses the cache reset and the change event below.
    ''' </summary>
    Public Overridable Property Country() As String
        Get
            Return _country
        End Get
        Set(ByVal value As String)
            ' AndAlso binds tighter than OrElse, so the test reads as three cases: Nothing to a
            ' value, a value to a different value, and a value to Nothing. Equals is reached only
            ' when both sides are non-Nothing, and it compares ordinally. So "abc" to "ABC" is a
            ' change, Nothing to String.Empty is a change, and setting the same text again raises
            ' no event.
            If _country Is Nothing AndAlso value IsNot Nothing _
            OrElse (value IsNot Nothing AndAlso Not _country.Equals(value)) _
            OrElse (value Is Nothing AndAlso _country IsNot Nothing) Then
                ' The field is set before OnPropertyChanged, so handlers read the new value.
                ' _items is cleared before the event too, so a handler that reads Items during the
                ' event also sees the new value.
                _country = value
                ' Clearing the cache drops the whole dictionary, not just this entry, so the next
                ' Items read rebuilds all 23 entries from the fields.
                _items = Nothing
                ' Each setter passes only its own name, so listeners get one event per changed
                ' property and none for related figures.
                OnPropertyChanged("Country")
            End If
        End Set
    End Property

    Private _state As String
    Public Overridable Property [State]() As String
        Get
            Return _state
        End Get
        Set(ByVal value As String)
            ' This is the same three-case test as Country, with ordinal comparison. Changing "TX"
            ' to "TX " or to "tx" raises PropertyChanged, while setting "TX" again does not.
            If _state Is Nothing AndAlso value IsNot Nothing _
            OrElse (value IsNot Nothing AndAlso Not _state.Equals(value)) _
            OrElse (value Is Nothing AndAlso _state IsNot Nothing) Then
                _state = value
                _items = Nothing
                OnPropertyChanged("State")
            End If
        End Set
    End Property

    Private _area As String
    Public Overridable Property Area() As String
        Get
            Return _area
        End Get
        Set(ByVal value As String)
            ' Take _area holding "" and value Nothing: the first clause fails because _area is not
            ' Nothing, and the second fails because value is Nothing. The third is True, so the
            ' field becomes Nothing and the event fires.
            If _area Is Nothing AndAlso value IsNot Nothing _
            OrElse (value IsNot Nothing AndAlso Not _area.Equals(value)) _
            OrElse (value Is Nothing AndAlso _area IsNot Nothing) Then
                _area = value
                _items = Nothing
                OnPropertyChanged("Area")
            End If
        End Set
    End Property

    Private _entity As String
    Public Overridable Property Entity() As String
        Get
            Return _entity
        End Get
        Set(ByVal value As String)
            ' Take "A" stored and "A" passed: the first clause fails because _entity is not
            ' Nothing, and the second fails because Equals is True. The third fails because value
            ' is not Nothing, so the setter does nothing at all.
            If _entity Is Nothing AndAlso value IsNot Nothing _
            OrElse (value IsNot Nothing AndAlso Not _entity.Equals(value)) _
            OrElse (value Is Nothing AndAlso _entity IsNot Nothing) Then
                _entity = value
                _items = Nothing
                OnPropertyChanged("Entity")
            End If
        End Set
    End Property

    Private _reportLevel As String
    Public Overridable Property ReportLevel() As String
        Get
            Return _reportLevel
        End Get
        Set(ByVal value As String)
            ' With ReportLevel stored as Nothing and Nothing passed, every clause is False.
            ' Assigning Nothing to a Nothing field raises no event and leaves the cache intact.
            If _reportLevel Is Nothing AndAlso value IsNot Nothing _
            OrElse (value IsNot Nothing AndAlso Not _reportLevel.Equals(value)) _
            OrElse (value Is Nothing AndAlso _reportLevel IsNot Nothing) Then
                _reportLevel = value
                _items = Nothing
                OnPropertyChanged("ReportLevel")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The field is initialized to zero, but the DataRow, dictionary and full-argument constructors
    ''' all overwrite it. The zero survives only on the parameterless path.
    ''' </summary>
    Private _discount1 As Decimal = Decimal.Zero
    Public Overridable Property Discount1() As Decimal
        Get
            Return _discount1
        End Get
        Set(ByVal value As Decimal)
            ' CObj boxes the Decimal, and a boxed value is never Nothing, so both Nothing clauses
            ' are always False and only Equals decides. Decimal.Equals compares numeric value and
            ' ignores scale: setting 1.00 over a stored 1.0 counts as no change, so no event fires
            ' and the field keeps 1.0.
            If CObj(_discount1) Is Nothing AndAlso CObj(value) IsNot Nothing _
            OrElse (CObj(value) IsNot Nothing AndAlso Not _discount1.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso CObj(_discount1) IsNot Nothing) Then
                ' Changing Discount1 from 10 to 12 leaves DiscountTotal at whatever it held. The
                ' setter touches only its own field, the cache and its own event.
                _discount1 = value
                _items = Nothing
                OnPropertyChanged("Discount1")
            End If
        End Set
    End Property


    Private _discount2 As Decimal = Decimal.Zero
    Public Overridable Property Discount2() As Decimal
        Get
            Return _discount2
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals applies no rounding, so 0.1 and 0.10000001 differ and the second
            ' value replaces the first with an event.
            If CObj(_discount2) Is Nothing AndAlso CObj(value) IsNot Nothing _
            OrElse (CObj(value) IsNot Nothing AndAlso Not _discount2.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso CObj(_discount2) IsNot Nothing) Then
                _discount2 = value
                _items = Nothing
                OnPropertyChanged("Discount2")
            End If
        End Set
    End Property


    Private _discount3 As Decimal = Decimal.Zero
    Public Overridable Property Discount3() As Decimal
        Get
            Return _discount3
        End Get
        Set(ByVal value As Decimal)
            ' Negative values pass the test like any other, and nothing clamps or rejects them.
            ' Setting -5 over 0 stores -5 and raises PropertyChanged.
            If CObj(_discount3) Is Nothing AndAlso CObj(value) IsNot Nothing _
            OrElse (CObj(value) IsNot Nothing AndAlso Not _discount3.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso CObj(_discount3) IsNot Nothing) Then
                _discount3 = value
                _items = Nothing
                OnPropertyChanged("Discount3")
            End If
        End Set
    End Property


    Private _discountTotal As Decimal = Decimal.Zero
    Public Overridable Property DiscountTotal() As Decimal
        Get
            Return _discountTotal
        End Get
        Set(ByVal value As Decimal)
            ' This setter works independently of the three discount fields. Assigning 20 here does
            ' not alter Discount1, Discount2 or Discount3, and none of them is read.
            If CObj(_discountTotal) Is Nothing AndAlso CObj(value) IsNot Nothing _
            OrElse (CObj(value) IsNot Nothing AndAlso Not _discountTotal.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso CObj(_discountTotal) IsNot Nothing) Then
                _discountTotal = value
                _items = Nothing
                OnPropertyChanged("DiscountTotal")
            End If
        End Set
    End Property


    Private _sales As Decimal = Decimal.Zero
    Public Overridable Property Sales() As Decimal
        Get
            Return _sales
        End Get
        Set(ByVal value As Decimal)
            ' Setting Sales to 100 and then back to its old value raises two events and clears the
            ' cache twice, because the setter keeps no history.
            If CObj(_sales) Is Nothing AndAlso CObj(value) IsNot Nothing _
            OrElse (CObj(value) IsNot Nothing AndAlso Not _sales.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso CObj(_sales) IsNot Nothing) Then
                _sales = value
                _items = Nothing
                OnPropertyChanged("Sales")
            End If
        End Set
    End Property

    Private _salesPerc As Decimal = Decimal.Zero
    Public Overridable Property SalesPerc() As Decimal
        Get
            Return _salesPerc
        End Get
        Set(ByVal value As Decimal)
            ' This setter does not read Sales, and the Sales setter does not touch this field, so
            ' the two can disagree after either is set.
            If CObj(_salesPerc) Is Nothing AndAlso CObj(value) IsNot Nothing _
            OrElse (CObj(value) IsNot Nothing AndAlso Not _salesPerc.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso CObj(_salesPerc) IsNot Nothing) Then
                _salesPerc = value
                _items = Nothing
                OnPropertyChanged("SalesPerc")
            End If
        End Set
    End Property


    Private _discount1MonthToDate As Decimal = Decimal.Zero
    Public Overridable Property Discount1MonthToDate() As Decimal
        Get
            Return _discount1MonthToDate
        End Get
        Set(ByVal value As Decimal)
            ' Each time-frame figure has its own field and event. Setting Discount1MonthToDate
            ' raises PropertyChanged for that name only, never for Discount1 or
            ' Discount1YearToDate.
            If CObj(_discount1MonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing _
            OrElse (CObj(value) IsNot Nothing AndAlso Not _discount1MonthToDate.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso CObj(_discount1MonthToDate) IsNot Nothing) Then
                _discount1MonthToDate = value
                _items = Nothing
                OnPropertyChanged("Discount1MonthToDate")
            End If
        End Set
    End Property


    Private _discount2MonthToDate As Decimal = Decimal.Zero
    Public Overridable Property Discount2MonthToDate() As Decimal
        Get
            Return _discount2MonthToDate
        End Get
        Set(ByVal value As Decimal)
            ' No check ties this to Discount2YearToDate, so a month-to-date figure larger than the
            ' year-to-date one is accepted as given.
            If CObj(_discount2MonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing _
            OrElse (CObj(value) IsNot Nothing AndAlso Not _discount2MonthToDate.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso CObj(_discount2MonthToDate) IsNot Nothing) Then
                _discount2MonthToDate = value
                _items = Nothing
                OnPropertyChanged("Discount2MonthToDate")
            End If
        End Set
    End Property

    Private _discount3MonthToDate As Decimal = Decimal.Zero
    Public Overridable Property Discount3MonthToDate() As Decimal
        Get
            Return _discount3MonthToDate
        End Get
        Set(ByVal value As Decimal)
            ' Any Decimal is accepted, including Decimal.MaxValue, since the setter only compares
            ' and stores and does no arithmetic that could overflow.
            If CObj(_discount3MonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing _
            OrElse (CObj(value) IsNot Nothing AndAlso Not _discount3MonthToDate.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso CObj(_discount3MonthToDate) IsNot Nothing) Then
                _discount3MonthToDate = value
                _items = Nothing
                OnPropertyChanged("Discount3MonthToDate")
            End If
        End Set
    End Property


    Private _discountTotalMonthToDate As Decimal = Decimal.Zero
    Public Overridable Property DiscountTotalMonthToDate() As Decimal
        Get
            Return _discountTotalMonthToDate
        End Get
        Set(ByVal value As Decimal)
            ' The three month-to-date discounts are neither summed nor read here, so this total
            ' moves only when it is set directly.
            If CObj(_discountTotalMonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing _
            OrElse (CObj(value) IsNot Nothing AndAlso Not _discountTotalMonthToDate.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso CObj(_discountTotalMonthToDate) IsNot Nothing) Then
                _discountTotalMonthToDate = value
                _items = Nothing
                OnPropertyChanged("DiscountTotalMonthToDate")
            End If
        End Set
    End Property


    Private _salesMonthToDate As Decimal = Decimal.Zero
    Public Overridable Property SalesMonthToDate() As Decimal
        Get
            Return _salesMonthToDate
        End Get
        Set(ByVal value As Decimal)
            ' Setting 0 over a stored 0 leaves the cache in place. A caller still holding the
            ' Items dictionary keeps a view that matches the fields.
            If CObj(_salesMonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing _
            OrElse (CObj(value) IsNot Nothing AndAlso Not _salesMonthToDate.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso CObj(_salesMonthToDate) IsNot Nothing) Then
                _salesMonthToDate = value
                _items = Nothing
                OnPropertyChanged("SalesMonthToDate")
            End If
        End Set
    End Property


    Private _salesPercMonthToDate As Decimal = Decimal.Zero
    Public Overridable Property SalesPercMonthToDate() As Decimal
        Get
            Return _salesPercMonthToDate
        End Get
        Set(ByVal value As Decimal)
            ' The value goes to the field with no scaling, so 0.25 and 25 are distinct values and
            ' both are accepted. The setter does not decide which form a percentage takes.
            If CObj(_salesPercMonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing _
            OrElse (CObj(value) IsNot Nothing AndAlso Not _salesPercMonthToDate.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso CObj(_salesPercMonthToDate) IsNot Nothing) Then
                _salesPercMonthToDate = value
                _items = Nothing
                OnPropertyChanged("SalesPercMonthToDate")
            End If
        End Set
    End Property


    Private _discount1YearToDate As Decimal = Decimal.Zero
    Public Overridable Property Discount1YearToDate() As Decimal
        Get
            Return _discount1YearToDate
        End Get
        Set(ByVal value As Decimal)
            ' The setter clears the whole cache even though only one of the 23 entries changed.
            ' Reading Items after a run of year-to-date sets rebuilds it once, not once per set.
            If CObj(_discount1YearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing _
            OrElse (CObj(value) IsNot Nothing AndAlso Not _discount1YearToDate.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso CObj(_discount1YearToDate) IsNot Nothing) Then
                _discount1YearToDate = value
                _items = Nothing
                OnPropertyChanged("Discount1YearToDate")
            End If
        End Set
    End Property


    Private _discount2YearToDate As Decimal = Decimal.Zero
    Public Overridable Property Discount2YearToDate() As Decimal
        Get
            Return _discount2YearToDate
        End Get
        Set(ByVal value As Decimal)
            ' Year-to-date figures are not rolled up from the month-to-date ones. Setting
            ' Discount2MonthToDate leaves this field untouched, and setting this field leaves that
            ' one untouched.
            If CObj(_discount2YearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing _
            OrElse (CObj(value) IsNot Nothing AndAlso Not _discount2YearToDate.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso CObj(_discount2YearToDate) IsNot Nothing) Then
                _discount2YearToDate = value
                _items = Nothing
                OnPropertyChanged("Discount2YearToDate")
            End If
        End Set
    End Property

    Private _discount3YearToDate As Decimal = Decimal.Zero
    Public Overridable Property Discount3YearToDate() As Decimal
        Get
            Return _discount3YearToDate
        End Get
        Set(ByVal value As Decimal)
            ' The constructors fill this field without events, so only a later set through this
            ' property raises PropertyChanged for Discount3YearToDate.
            If CObj(_discount3YearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing _
            OrElse (CObj(value) IsNot Nothing AndAlso Not _discount3YearToDate.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso CObj(_discount3YearToDate) IsNot Nothing) Then
                _discount3YearToDate = value
                _items = Nothing
                OnPropertyChanged("Discount3YearToDate")
            End If
        End Set
    End Property


    Private _discountTotalYearToDate As Decimal = Decimal.Zero
    Public Overridable Property DiscountTotalYearToDate() As Decimal
        Get
            Return _discountTotalYearToDate
        End Get
        Set(ByVal value As Decimal)
            ' This accepts 0 even when the three year-to-date discounts are non-zero, since none
            ' of them is consulted.
            If CObj(_discountTotalYearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing _
            OrElse (CObj(value) IsNot Nothing AndAlso Not _discountTotalYearToDate.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso CObj(_discountTotalYearToDate) IsNot Nothing) Then
                _discountTotalYearToDate = value
                _items = Nothing
                OnPropertyChanged("DiscountTotalYearToDate")
            End If
        End Set
    End Property


    Private _salesYearToDate As Decimal = Decimal.Zero
    Public Overridable Property SalesYearToDate() As Decimal
        Get
            Return _salesYearToDate
        End Get
        Set(ByVal value As Decimal)
            ' With 1000 stored, setting 1000.00 counts as no change and raises nothing. Setting
            ' 1000.01 replaces the field, clears the cache and raises the event.
            If CObj(_salesYearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing _
            OrElse (CObj(value) IsNot Nothing AndAlso Not _salesYearToDate.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso CObj(_salesYearToDate) IsNot Nothing) Then
                _salesYearToDate = value
                _items = Nothing
                OnPropertyChanged("SalesYearToDate")
            End If
        End Set
    End Property


    Private _salesPercYearToDate As Decimal = Decimal.Zero
    Public Overridable Property SalesPercYearToDate() As Decimal
        Get
            Return _salesPercYearToDate
        End Get
        Set(ByVal value As Decimal)
            ' This is the last of the 23 setters. Like the rest, it passes its own property name
            ' as a literal, so that literal must stay in step with the Items key and the DataRow
            ' column of the same name.
            If CObj(_salesPercYearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing _
            OrElse (CObj(value) IsNot Nothing AndAlso Not _salesPercYearToDate.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso CObj(_salesPercYearToDate) IsNot Nothing) Then
                _salesPercYearToDate = value
                _items = Nothing
                OnPropertyChanged("SalesPercYearToDate")
            End If
        End Set
    End Property
End Class
End Namespace
