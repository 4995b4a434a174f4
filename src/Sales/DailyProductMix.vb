' Holds one record of daily product-mix figures, keyed by row heading, column heading, week ending
' date and weekday. From these figures it derives two percentage variances and a column position.
' A record can be built empty, from explicit values, from a DataRow or from an IDictionary; the
' last two read each field by name and pass a default for each one. Every settable property
' changes its field and raises OnPropertyChanged only when the new value differs, and it clears
' the cached Items dictionary so the next read rebuilds it. A shared Empty instance and a
' reflection-built property list give callers a blank record and the stored fields in one fixed
' order.
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities

Namespace Sales
''' <summary>
''' The stored figures come in pairs with and without an LY suffix. The three read-only properties
''' at the top are computed on each read and have no backing fields.
''' </summary>
<Serializable()> Public Class DailyProductMix
    Inherits EntityBase
#Region " Public Read-only Properties "
    ''' <summary>
    ''' Percent change of NetItemSales against NetItemSalesLY. The arithmetic is done in Decimal and
    ''' only the final result is converted to Double.
    ''' </summary>
    Public ReadOnly Property Variance() As Double
        Get
            ' Guards the division: a zero base returns 0 rather than dividing by zero, so a record
            ' with no LY figure shows no variance instead of failing.
            If Me.NetItemSalesLY = 0 Then
                Return 0
            Else
                ' Example: NetItemSales 120 and NetItemSalesLY 100 give ((120 - 100) / 100) * 100
                ' = 20. Values 80 and 100 give -20.
                Return Convert.ToDouble(((Me.NetItemSales - Me.NetItemSalesLY) / Me.NetItemSalesLY) * 100)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same percent-change formula as Variance, applied to SIPT against SIPTLY, and it also returns
    ''' 0 when the LY figure is zero.
    ''' </summary>
    Public ReadOnly Property VarianceUPT() As Double
        Get
            If Me.SIPTLY = 0 Then
                Return 0
            Else
                ' Example: SIPT 2.5 and SIPTLY 2.0 give ((2.5 - 2.0) / 2.0) * 100 = 25.
                Return Convert.ToDouble(((Me.SIPT - Me.SIPTLY) / Me.SIPTLY) * 100)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gives the record a column position for ordering. Weekday columns take 1 to 7, starting from
    ''' Monday, and the three summary headings take 8 to 10. Anything else takes 100, so it sorts
    ''' after all known columns.
    ''' </summary>
    Public ReadOnly Property ColumnOrder() As Integer
        Get
            ' A non-empty WeekDay decides the position on its own. A WeekDay that matches none of
            ' the seven names leaves the Select and falls through to 100; it does not go on to
            ' check ColumnHeading.
            If (Not String.IsNullOrEmpty(Me.WeekDay)) Then
                Select Case Me.WeekDay
                    Case "Monday"
                        Return 1
                    Case "Tuesday"
                        Return 2
                    Case "Wednesday"
                        Return 3
                    Case "Thursday"
                        Return 4
                    Case "Friday"
                        Return 5
                    Case "Saturday"
                        Return 6
                    Case "Sunday"
                        Return 7
                End Select
            Else
                ' Only the text before the first space is compared. Example: a ColumnHeading of
                ' "WeekTDLY Sales" yields the token "WeekTDLY", giving 10, and a heading with no
                ' space is compared whole.
                Select Case Me.ColumnHeading.Split(" "c)(0)
                    Case "WeekTD"
                        Return 8
                    Case "TotalLY"
                        Return 9
                    Case "WeekTDLY"
                        Return 10
                End Select
            End If

            ' Reached when no case above returned, whichever branch ran.
            Return 100
        End Get
    End Property

#End Region

#Region " Declarations "
    ''' <summary>
    ''' Cached snapshot of every stored field, keyed by property name. It starts as Nothing, is
    ''' built lazily by Items, and is reset to Nothing by each setter that changes a value.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Sets the numeric fields to zero and SortOrder to 99, the same default that the DataRow and
    ''' dictionary constructors and Empty use. The string fields stay Nothing and WeekEnding keeps
    ''' the DateTime default.
    ''' </summary>
    Public Sub New()
        Me._netItemSales = New Decimal()
        Me._netItemSalesLY = New Decimal()
        Me._grossItemSales = New Decimal()
        Me._grossItemSalesLY = New Decimal()
        Me._salesItemQty = New Decimal()
        Me._salesItemQtyLY = New Decimal()
        Me._salesItemQtyLW = New Decimal()
        Me._sIPH = New Decimal()
        Me._sIPTLY = New Decimal()
        Me._sIPT = New Decimal()
        Me._salesMixPercentage = 0
        Me._salesMixPercentageLY = 0
        ' 99 is the SortOrder a record keeps when no sort order is supplied.
        Me._sortOrder = 99
    End Sub

    ''' <summary>
    ''' Assigns each field directly instead of going through the property setters. As a result, no
    ''' OnPropertyChanged is raised during construction and _items stays Nothing until Items is
    ''' first read.
    ''' </summary>
    Public Sub New(ByVal rowHeading As String, ByVal columnHeading As String, ByVal weekEnding As System.DateTime, ByVal weekDay As String, ByVal netItemSales As Decimal, ByVal netItemSalesLY As Decimal, ByVal grossItemSales As Decimal, ByVal grossItemSalesLY As Decimal, ByVal salesItemQty As Decimal, ByVal salesItemQtyLY As Decimal, ByVal salesItemQtyLW As Decimal, ByVal sIPH As Decimal, ByVal entityName As String, ByVal sIPTLY As Decimal, ByVal sIPT As Decimal, ByVal salesMixPercentage As Double, ByVal salesMixPercentageLY As Double, ByVal sortOrder As Integer)
        ' Runs the default constructor first so the field defaults are in place before the
        ' arguments overwrite them.
        Me.New()

        Me._rowHeading = rowHeading
        Me._columnHeading = columnHeading
        Me._weekEnding = weekEnding
        Me._weekDay = weekDay
        Me._netItemSales = netItemSales
        Me._netItemSalesLY = netItemSalesLY
        Me._grossItemSales = grossItemSales
        Me._grossItemSalesLY = grossItemSalesLY
        Me._salesItemQty = salesItemQty
        Me._salesItemQtyLY = salesItemQtyLY
        Me._salesItemQtyLW = salesItemQtyLW
        Me._sIPH = sIPH
        Me._entityName = entityName
        Me._sIPTLY = sIPTLY
        Me._sIPT = sIPT
        Me._salesMixPercentage = salesMixPercentage
        Me._salesMixPercentageLY = salesMixPercentageLY
        Me._sortOrder = sortOrder
    End Sub

    ''' <summary>
    ''' Reads each field from the row by a column name equal to the property name and passes a
    ''' per-field default. Because the fields are assigned directly, no change notifications are
    ''' raised.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        Me.New()

        ' The string defaults here are Nothing, while the dictionary constructor uses
        ' String.Empty. Either way, an absent WeekDay makes ColumnOrder fall back to
        ' ColumnHeading.
        Me._rowHeading = DataHelper.TryGetValueFromRow(row, "RowHeading", CStr(Nothing))
        Me._columnHeading = DataHelper.TryGetValueFromRow(row, "ColumnHeading", CStr(Nothing))
        ' The missing-date default is MxConstants.DATETIME_NULL, which Empty also uses for
        ' WeekEnding.
        Me._weekEnding = DataHelper.TryGetValueFromRow(row, "WeekEnding", MxConstants.DATETIME_NULL)
        Me._weekDay = DataHelper.TryGetValueFromRow(row, "WeekDay", CStr(Nothing))
        Me._netItemSales = DataHelper.TryGetValueFromRow(row, "NetItemSales", 0D)
        Me._netItemSalesLY = DataHelper.TryGetValueFromRow(row, "NetItemSalesLY", 0D)
        Me._grossItemSales = DataHelper.TryGetValueFromRow(row, "GrossItemSales", 0D)
        Me._grossItemSalesLY = DataHelper.TryGetValueFromRow(row, "GrossItemSalesLY", 0D)
        Me._salesItemQty = DataHelper.TryGetValueFromRow(row, "SalesItemQty", 0D)
        Me._salesItemQtyLY = DataHelper.TryGetValueFromRow(row, "SalesItemQtyLY", 0D)
        Me._salesItemQtyLW = DataHelper.TryGetValueFromRow(row, "SalesItemQtyLW", 0D)
        Me._sIPH = DataHelper.TryGetValueFromRow(row, "SIPH", 0D)
        Me._entityName = DataHelper.TryGetValueFromRow(row, "EntityName", CStr(Nothing))
        Me._sIPTLY = DataHelper.TryGetValueFromRow(row, "SIPTLY", 0D)
        Me._sIPT = DataHelper.TryGetValueFromRow(row, "SIPT", 0D)
        Me._salesMixPercentage = DataHelper.TryGetValueFromRow(row, "SalesMixPercentage", 0R)
        Me._salesMixPercentageLY = DataHelper.TryGetValueFromRow(row, "SalesMixPercentageLY", 0R)
        Me._sortOrder = DataHelper.TryGetValueFromRow(row, "SortOrder", 99)
    End Sub

    ''' <summary>
    ''' Mirrors the DataRow constructor but looks fields up by key in the dictionary. The key names
    ''' match those that Items produces, so those names line up with the Items dictionary.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me.New()

        ' The string defaults here are String.Empty, unlike the Nothing defaults used for a
        ' DataRow. Code that tests these strings with Is Nothing therefore sees different results
        ' depending on which constructor built the record.
        Me._rowHeading = DataHelper.TryGetValueFromDictionary(dictionary, "RowHeading", String.Empty)
        Me._columnHeading = DataHelper.TryGetValueFromDictionary(dictionary, "ColumnHeading", String.Empty)
        Me._weekEnding = DataHelper.TryGetValueFromDictionary(dictionary, "WeekEnding", MxConstants.DATETIME_NULL)
        Me._weekDay = DataHelper.TryGetValueFromDictionary(dictionary, "WeekDay", String.Empty)
        Me._netItemSales = DataHelper.TryGetValueFromDictionary(dictionary, "NetItemSales", 0D)
        Me._netItemSalesLY = DataHelper.TryGetValueFromDictionary(dictionary, "NetItemSalesLY", 0D)
        Me._grossItemSales = DataHelper.TryGetValueFromDictionary(dictionary, "GrossItemSales", 0D)
        Me._grossItemSalesLY = DataHelper.TryGetValueFromDictionary(dictionary, "GrossItemSalesLY", 0D)
        Me._salesItemQty = DataHelper.TryGetValueFromDictionary(dictionary, "SalesItemQty", 0D)
        Me._salesItemQtyLY = DataHelper.TryGetValueFromDictionary(dictionary, "SalesItemQtyLY", 0D)
        Me._salesItemQtyLW = DataHelper.TryGetValueFromDictionary(dictionary, "SalesItemQtyLW", 0D)
        Me._sIPH = DataHelper.TryGetValueFromDictionary(dictionary, "SIPH", 0D)
        Me._entityName = DataHelper.TryGetValueFromDictionary(dictionary, "EntityName", String.Empty)
        Me._sIPTLY = DataHelper.TryGetValueFromDictionary(dictionary, "SIPTLY", 0D)
        Me._sIPT = DataHelper.TryGetValueFromDictionary(dictionary, "SIPT", 0D)
        Me._salesMixPercentage = DataHelper.TryGetValueFromDictionary(dictionary, "SalesMixPercentage", 0R)
        Me._salesMixPercentageLY = DataHelper.TryGetValueFromDictionary(dictionary, "SalesMixPercentageLY", 0R)
        ' An absent SortOrder key leaves 99, the same as the default constructor.
        Me._sortOrder = DataHelper.TryGetValueFromDictionary(dictionary, "SortOrder", 99)
    End Sub
#End Region

#Region " Public Properties "
    ''' <summary>
    ''' All the setters follow one pattern: they store the value, drop the Items cache and raise
    ''' OnPropertyChanged, but only when the value actually changes. Assigning the current value
    ''' again does nothing.
    ''' </summary>
    Public Overridable Property RowHeading() As String
        Get
            Return Me._rowHeading
        End Get
        Set(ByVal value As String)
            ' The three clauses cover null to value, value to a different value, and value to
            ' null. Equals is the ordinal, case-sensitive string comparison, so "abc" to "ABC"
            ' counts as a change, while Nothing to Nothing does not.
            If Me._rowHeading Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not Me._rowHeading.Equals(value) OrElse value Is Nothing AndAlso Me._rowHeading IsNot Nothing Then
                Me._rowHeading = value

                ' The cache is cleared before notifying, so a handler reached through
                ' OnPropertyChanged that reads Items gets a dictionary rebuilt with the new value.
                Me._items = Nothing
                OnPropertyChanged("RowHeading")
            End If
        End Set
    End Property
    Public Overridable Property ColumnHeading() As String
        Get
            Return Me._columnHeading
        End Get
        Set(ByVal value As String)
            If Me._columnHeading Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not Me._columnHeading.Equals(value) OrElse value Is Nothing AndAlso Me._columnHeading IsNot Nothing Then
                Me._columnHeading = value

                Me._items = Nothing
                OnPropertyChanged("ColumnHeading")
            End If
        End Set
    End Property
    ''' <summary>
    ''' CObj boxes the DateTime, and a boxed value is never Nothing. The first and last clauses are
    ''' therefore always false, and only the Equals test decides whether the setter acts.
    ''' </summary>
    Public Overridable Property WeekEnding() As System.DateTime
        Get
            Return Me._weekEnding
        End Get
        Set(ByVal value As System.DateTime)
            ' DateTime.Equals compares ticks, so two values on the same day that differ by any
            ' fraction of time count as a change.
            If CObj(Me._weekEnding) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not Me._weekEnding.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._weekEnding) IsNot Nothing Then
                Me._weekEnding = value

                Me._items = Nothing
                OnPropertyChanged("WeekEnding")
            End If
        End Set
    End Property
    Public Overridable Property WeekDay() As String
        Get
            Return Me._weekDay
        End Get
        Set(ByVal value As String)
            If Me._weekDay Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not Me._weekDay.Equals(value) OrElse value Is Nothing AndAlso Me._weekDay IsNot Nothing Then
                Me._weekDay = value

                Me._items = Nothing
                OnPropertyChanged("WeekDay")
            End If
        End Set
    End Property
    ''' <summary>
    ''' The same boxing rule applies to each Decimal, Double and Integer setter, where only Equals
    ''' matters. Example: setting 5.0 when the field holds 5 compares equal as Decimal, so no event
    ''' fires and the cache is kept.
    ''' </summary>
    Public Overridable Property NetItemSales() As Decimal
        Get
            Return Me._netItemSales
        End Get
        Set(ByVal value As Decimal)
            If CObj(Me._netItemSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not Me._netItemSales.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._netItemSales) IsNot Nothing Then
                Me._netItemSales = value

                Me._items = Nothing
                OnPropertyChanged("NetItemSales")
            End If
        End Set
    End Property
    Public Overridable Property NetItemSalesLY() As Decimal
        Get
            Return Me._netItemSalesLY
        End Get
        Set(ByVal value As Decimal)
            If CObj(Me._netItemSalesLY) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not Me._netItemSalesLY.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._netItemSalesLY) IsNot Nothing Then
                Me._netItemSalesLY = value

                Me._items = Nothing
                OnPropertyChanged("NetItemSalesLY")
            End If
        End Set
    End Property
    Public Overridable Property GrossItemSales() As Decimal
        Get
            Return Me._grossItemSales
        End Get
        Set(ByVal value As Decimal)
            If CObj(Me._grossItemSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not Me._grossItemSales.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._grossItemSales) IsNot Nothing Then
                Me._grossItemSales = value

                Me._items = Nothing
                OnPropertyChanged("GrossItemSales")
            End If
        End Set
    End Property
    Public Overridable Property GrossItemSalesLY() As Decimal
        Get
            Return Me._grossItemSalesLY
        End Get
        Set(ByVal value As Decimal)
            If CObj(Me._grossItemSalesLY) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not Me._grossItemSalesLY.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._grossItemSalesLY) IsNot Nothing Then
                Me._grossItemSalesLY = value

                Me._items = Nothing
                OnPropertyChanged("GrossItemSalesLY")
            End If
        End Set
    End Property
    Public Overridable Property SalesItemQty() As Decimal
        Get
            Return Me._salesItemQty
        End Get
        Set(ByVal value As Decimal)
            If CObj(Me._salesItemQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not Me._salesItemQty.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._salesItemQty) IsNot Nothing Then
                Me._salesItemQty = value

                Me._items = Nothing
                OnPropertyChanged("SalesItemQty")
            End If
        End Set
    End Property
    Public Overridable Property SalesItemQtyLY() As Decimal
        Get
            Return Me._salesItemQtyLY
        End Get
        Set(ByVal value As Decimal)
            If CObj(Me._salesItemQtyLY) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not Me._salesItemQtyLY.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._salesItemQtyLY) IsNot Nothing Then
                Me._salesItemQtyLY = value

                Me._items = Nothing
                OnPropertyChanged("SalesItemQtyLY")
            End If
        End Set
    End Property
    Public Overridable Property SalesItemQtyLW() As Decimal
        Get
            Return Me._salesItemQtyLW
        End Get
        Set(ByVal value As Decimal)
            If CObj(Me._salesItemQtyLW) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not Me._salesItemQtyLW.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._salesItemQtyLW) IsNot Nothing Then
                Me._salesItemQtyLW = value

                Me._items = Nothing
                OnPropertyChanged("SalesItemQtyLW")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Follows the same store, clear-cache and notify pattern as the other Decimal properties.
    ''' </summary>
    Public Overridable Property SIPH() As Decimal
        Get
            Return Me._sIPH
        End Get
        Set(ByVal value As Decimal)
            If CObj(Me._sIPH) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not Me._sIPH.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._sIPH) IsNot Nothing Then
                Me._sIPH = value

                Me._items = Nothing
                OnPropertyChanged("SIPH")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Uses the same null-aware string comparison as RowHeading.
    ''' </summary>
    Public Overridable Property EntityName() As String
        Get
            Return Me._entityName
        End Get
        Set(ByVal value As String)
            If Me._entityName Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not Me._entityName.Equals(value) OrElse value Is Nothing AndAlso Me._entityName IsNot Nothing Then
                Me._entityName = value

                Me._items = Nothing
                OnPropertyChanged("EntityName")
            End If
        End Set
    End Property
    Public Overridable Property SIPTLY() As Decimal
        Get
            Return Me._sIPTLY
        End Get
        Set(ByVal value As Decimal)
            If CObj(Me._sIPTLY) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not Me._sIPTLY.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._sIPTLY) IsNot Nothing Then
                Me._sIPTLY = value

                Me._items = Nothing
                OnPropertyChanged("SIPTLY")
            End If
        End Set
    End Property
    Public Overridable Property SIPT() As Decimal
        Get
            Return Me._sIPT
        End Get
        Set(ByVal value As Decimal)
            If CObj(Me._sIPT) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not Me._sIPT.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._sIPT) IsNot Nothing Then
                Me._sIPT = value

                Me._items = Nothing
                OnPropertyChanged("SIPT")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double.Equals is an exact comparison, so a value that differs only by rounding noise still
    ''' counts as a change and raises the event.
    ''' </summary>
    Public Overridable Property SalesMixPercentage() As Double
        Get
            Return Me._salesMixPercentage
        End Get
        Set(ByVal value As Double)
            If CObj(Me._salesMixPercentage) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not Me._salesMixPercentage.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._salesMixPercentage) IsNot Nothing Then
                Me._salesMixPercentage = value

                Me._items = Nothing
                OnPropertyChanged("SalesMixPercentage")
            End If
        End Set
    End Property
    Public Overridable Property SalesMixPercentageLY() As Double
        Get
            Return Me._salesMixPercentageLY
        End Get
        Set(ByVal value As Double)
            If CObj(Me._salesMixPercentageLY) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not Me._salesMixPercentageLY.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._salesMixPercentageLY) IsNot Nothing Then
                Me._salesMixPercentageLY = value

                Me._items = Nothing
                OnPropertyChanged("SalesMixPercentageLY")
            End If
        End Set
    End Property
    ''' <summary>
    ''' SortOrder is a stored value, separate from the computed ColumnOrder, so callers can order
    ''' records by either one.
    ''' </summary>
    Public Overridable Property SortOrder() As Integer
        Get
            Return Me._sortOrder
        End Get
        Set(ByVal value As Integer)
            If CObj(Me._sortOrder) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not Me._sortOrder.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._sortOrder) IsNot Nothing Then
                Me._sortOrder = value

                Me._items = Nothing
                OnPropertyChanged("SortOrder")
            End If
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps this derived dictionary out of XML serialization, since it only repeats the
    ''' fields already serialized through their properties.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is built only when the cache is empty, so repeated reads return the
            ' same instance until a setter changes a value.
            If Me._items Is Nothing Then
                Me._items = New Dictionary(Of String, Object)

                ' The keys are the property names, in the same order as PropertyInformation, and
                ' each key is added once because Dictionary.Add throws on a duplicate. The
                ' Decimal, Double, Integer and DateTime values are boxed when stored, so the
                ' entries reflect the field values at the time the dictionary was built.
                Me._items.Add("RowHeading", Me._rowHeading)
                Me._items.Add("ColumnHeading", Me._columnHeading)
                Me._items.Add("WeekEnding", Me._weekEnding)
                Me._items.Add("WeekDay", Me._weekDay)
                Me._items.Add("NetItemSales", Me._netItemSales)
                Me._items.Add("NetItemSalesLY", Me._netItemSalesLY)
                Me._items.Add("GrossItemSales", Me._grossItemSales)
                Me._items.Add("GrossItemSalesLY", Me._grossItemSalesLY)
                Me._items.Add("SalesItemQty", Me._salesItemQty)
                Me._items.Add("SalesItemQtyLY", Me._salesItemQtyLY)
                Me._items.Add("SalesItemQtyLW", Me._salesItemQtyLW)
                Me._items.Add("SIPH", Me._sIPH)
                Me._items.Add("EntityName", Me._entityName)
                Me._items.Add("SIPTLY", Me._sIPTLY)
                Me._items.Add("SIPT", Me._sIPT)
                Me._items.Add("SalesMixPercentage", Me._salesMixPercentage)
                Me._items.Add("SalesMixPercentageLY", Me._salesMixPercentageLY)
                Me._items.Add("SortOrder", Me._sortOrder)
            End If

            ' A caller that holds this instance keeps the old contents after a later property
            ' change, because the setter replaces the cache rather than updating it.
            Return Me._items
        End Get
    End Property

    ''' <summary>
    ''' Lazily creates one shared blank record and returns it on every call. It is a single
    ''' instance, so any change a caller makes to it is seen by every other user of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As DailyProductMix
        Get
            ' The instance is created only on first access and is kept in the shared field from
            ' then on.
            If DailyProductMix._empty Is Nothing Then
                DailyProductMix._empty = New DailyProductMix

                With DailyProductMix._empty
                    ' These assignments go through the setters. Changing RowHeading from Nothing
                    ' to String.Empty raises a change event, while setting a numeric field to the
                    ' zero it already holds raises none.
                    .RowHeading = String.Empty
                    .ColumnHeading = String.Empty
                    .WeekEnding = MxConstants.DATETIME_NULL
                    .WeekDay = String.Empty
                    .NetItemSales = 0
                    .NetItemSalesLY = 0
                    .GrossItemSales = 0
                    .GrossItemSalesLY = 0
                    .SalesItemQty = 0
                    .SalesItemQtyLY = 0
                    .SalesItemQtyLW = 0
                    .SIPH = 0
                    .EntityName = String.Empty
                    .SIPTLY = 0
                    .SIPT = 0
                    .SalesMixPercentage = 0
                    .SalesMixPercentageLY = 0
                    ' Reassigning 99 matches the constructor default, so this setter makes no
                    ' change.
                    .SortOrder = 99
                End With
            End If

            Return DailyProductMix._empty
        End Get
    End Property
#End Region

#Region " Declarations "
    ''' <summary>
    ''' Backing field for Empty, shared by all instances. DebuggerBrowsable Never hides this field
    ''' and the ones below in the debugger, so the public properties are shown instead.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As DailyProductMix
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _rowHeading As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _columnHeading As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _weekEnding As System.DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _weekDay As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netItemSales As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netItemSalesLY As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _grossItemSales As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _grossItemSalesLY As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemQty As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemQtyLY As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemQtyLW As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sIPH As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sIPTLY As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sIPT As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesMixPercentage As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesMixPercentageLY As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sortOrder As Integer
#End Region

    ''' <summary>
    ''' Builds a new collection of the 18 stored properties through reflection, in the same order as
    ''' the Items keys. The computed Variance, VarianceUPT and ColumnOrder, and Items itself, are
    ''' left out.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim coll As New PropertyInfoCollection()
        Dim t As Type = GetType(DailyProductMix)

        ' GetProperty matches by name string, so renaming a property requires updating its string
        ' here. Otherwise GetProperty returns Nothing for it.
        coll.Add(t.GetProperty("RowHeading"))
        coll.Add(t.GetProperty("ColumnHeading"))
        coll.Add(t.GetProperty("WeekEnding"))
        coll.Add(t.GetProperty("WeekDay"))
        coll.Add(t.GetProperty("NetItemSales"))
        coll.Add(t.GetProperty("NetItemSalesLY"))
        coll.Add(t.GetProperty("GrossItemSales"))
        coll.Add(t.GetProperty("GrossItemSalesLY"))
        coll.Add(t.GetProperty("SalesItemQty"))
        coll.Add(t.GetProperty("SalesItemQtyLY"))
        coll.Add(t.GetProperty("SalesItemQtyLW"))
        coll.Add(t.GetProperty("SIPH"))
        coll.Add(t.GetProperty("EntityName"))
        coll.Add(t.GetProperty("SIPTLY"))
        coll.Add(t.GetProperty("SIPT"))
        coll.Add(t.GetProperty("SalesMixPercentage"))
        coll.Add(t.GetProperty("SalesMixPercentageLY"))
        coll.Add(t.GetProperty("SortOrder"))

        Return coll
    End Function

    ''' <summary>
    ''' Returns the same property list as PropertyInformation, built fresh on each call, so
    ''' reader-based and other callers share one field order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return DailyProductMix.PropertyInformation()
    End Function

End Class
End Namespace
