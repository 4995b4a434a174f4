' Holds one row of an inventory sample summary (description, category, register and adjusted
' counts, food and paper costs with their corporate counterparts, item code and net sales) and
' derives a total count and per-item ratios from those values. Instances are filled from a data
' reader, a dictionary, another instance or explicit values. Setters act only when the value
' differs; they then clear the cached Items dictionary and call OnPropertyChanged, so Items is
' rebuilt from the fields on its next read. Shared helpers expose one reusable Empty instance and
' the reflected property list in a fixed order.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports System.Configuration
Imports Brinofen.Common.Data
Imports System.Reflection
Namespace Inventory.Reporting
''' <summary>
''' Marked serializable; the Items cache is excluded below, so a deserialized copy rebuilds it on
''' first use.
''' </summary>
<Serializable()> _
Public Class SampleSummary
    Inherits EntityBase

#Region " Constructors "

    ''' <summary>
    ''' Leaves the strings as Nothing and every number at zero, including the two corporate costs,
    ''' whereas Empty, the reader path and the dictionary path use -1 for those.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Assigns the backing fields directly, so no change notification is raised; Items has not been
    ''' built yet at this point, so nothing cached goes stale.
    ''' </summary>
    Public Sub New( _
    ByVal Description As String, _
    ByVal Category As String, _
    ByVal RegisterCount As Double, _
    ByVal AdjustedCount As Double, _
    ByVal FoodCost As Decimal, _
    ByVal PaperCost As Decimal, _
    ByVal CorporateFoodCost As Decimal, _
    ByVal CorporatePaperCost As Decimal, _
    ByVal ItemCode As String, _
    ByVal NetSales As Decimal _
    )
        Me._description = Description
        Me._category = Category
        Me._registerCount = RegisterCount
        Me._adjustedCount = AdjustedCount
        Me._foodCost = FoodCost
        Me._paperCost = PaperCost
        Me._corporateFoodCost = CorporateFoodCost
        Me._corporatePaperCost = CorporatePaperCost
        Me._itemCode = ItemCode
        Me._netSales = NetSales
    End Sub

    ''' <summary>
    ''' Closes the reader after copying one row, so it suits a reader that returns a single row;
    ''' when looping over rows, use the two-argument form with False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads named columns from the reader's current row, so the caller must already have advanced
    ''' the reader. The last argument passed is Nothing for strings, zero for counts, costs and
    ''' sales, and -1 for the two corporate costs, matching Empty.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _category = DataHelper.TryGetValueFromReader(Of String)(reader, "Category", Nothing)
        _registerCount = DataHelper.TryGetValueFromReader(Of Double)(reader, "RegisterCount", 0)
        _adjustedCount = DataHelper.TryGetValueFromReader(Of Double)(reader, "AdjustedCount", 0)
        _foodCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "FoodCost", 0)
        _paperCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PaperCost", 0)
        _corporateFoodCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CorporateFoodCost", -1)
        _corporatePaperCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CorporatePaperCost", -1)
        _itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _netSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "NetSales", 0)
        ' Runs only after every field is copied; closing earlier would make the remaining column
        ' reads fail.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same keys and numeric last arguments as the reader path, but passes String.Empty
    ''' instead of Nothing for Description, Category and ItemCode. A summary built here can
    ''' therefore differ in those strings from one read out of a reader with the same data.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _category = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Category", String.Empty)
        _registerCount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "RegisterCount", 0)
        _adjustedCount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "AdjustedCount", 0)
        _foodCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "FoodCost", 0)
        _paperCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PaperCost", 0)
        _corporateFoodCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CorporateFoodCost", -1)
        _corporatePaperCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CorporatePaperCost", -1)
        _itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        _netSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSales", 0)
    End Sub
    ''' <summary>
    ''' Copies through the property setters, so each value that differs from the new instance's
    ''' defaults raises OnPropertyChanged and clears Items. A source of Nothing throws a
    ''' NullReferenceException on the first line.
    ''' </summary>
    Public Sub New(ByVal source As SampleSummary)
        Me.Description = source.Description
        Me.Category = source.Category
        Me.RegisterCount = source.RegisterCount
        Me.AdjustedCount = source.AdjustedCount
        Me.FoodCost = source.FoodCost
        Me.PaperCost = source.PaperCost
        Me.CorporateFoodCost = source.CorporateFoodCost
        Me.CorporatePaperCost = source.CorporatePaperCost
        Me.ItemCode = source.ItemCode
        Me.NetSales = source.NetSales
    End Sub


#End Region

#Region "Collapsed properties"

    ''' <summary>
    ''' The adjusted count is added, not substituted: RegisterCount 10 and AdjustedCount -2 give 8.
    ''' </summary>
    Public ReadOnly Property TotalCount() As Double
        Get
            Return RegisterCount + AdjustedCount
        End Get
    End Property

    ''' <summary>
    ''' Returns zero unless both the cost and the total count are positive, which also avoids
    ''' dividing by zero; Return Nothing in a Decimal property yields 0. Example: FoodCost 30 over a
    ''' TotalCount of 12 gives 2.5.
    ''' </summary>
    Public ReadOnly Property FoodCostPerItem() As Decimal
        Get
            If FoodCost > 0 AndAlso TotalCount > 0 Then
                Return (FoodCost / CType(TotalCount, Decimal))
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Same rule as FoodCostPerItem but with PaperCost: 6 over a count of 8 gives 0.75, and zero or
    ''' negative inputs give 0.
    ''' </summary>
    Public ReadOnly Property PaperCostPerItem() As Decimal
        Get
            If PaperCost > 0 AndAlso TotalCount > 0 Then
                Return (PaperCost / CType(TotalCount, Decimal))
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Units per thousand of net sales: TotalCount 150 with NetSales 3000 gives 150 / 3 = 50. Both
    ''' must be positive or the result is 0, which also keeps the divisor nonzero.
    ''' </summary>
    Public ReadOnly Property QuantityPerThousand() As Decimal
        Get
            If TotalCount > 0 AndAlso NetSales > 0 Then
                Return CType(TotalCount, Decimal) / (NetSales / 1000)
            End If
            Return Nothing
        End Get
    End Property
#End Region

#Region "Properties"
    Private _description As String
    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            ' The three-way test treats Nothing and any string as different and compares strings
            ' with case-sensitive Equals. Only a real change clears Items and notifies, so
            ' assigning the same value twice raises one notification.
            If _description Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _description.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not _description Is Nothing) Then
                _description = value
                ' Clearing the cache here is what keeps Items in step with the fields; a setter
                ' that skipped this would leave Items reporting the old value.
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Private _category As String
    Public Overridable Property Category() As String
        Get
            Return _category
        End Get
        Set(ByVal value As String)
            If _category Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _category.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not _category Is Nothing) Then
                _category = value
                _items = Nothing
                OnPropertyChanged("Category")
            End If
        End Set
    End Property

    Private _registerCount As Double = 0
    Public Overridable Property RegisterCount() As Double
        Get
            Return _registerCount
        End Get
        Set(ByVal value As Double)
            ' Boxing a Double never gives Nothing, so only the Equals test decides here.
            ' Double.Equals treats NaN as equal to NaN, so assigning NaN twice notifies once.
            If CObj(_registerCount) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _registerCount.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso Not CObj(_registerCount) Is Nothing) Then
                _registerCount = value
                _items = Nothing
                OnPropertyChanged("RegisterCount")
            End If
        End Set
    End Property

    Private _adjustedCount As Double = 0
    Public Overridable Property AdjustedCount() As Double
        Get
            Return _adjustedCount
        End Get
        Set(ByVal value As Double)
            If CObj(_adjustedCount) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _adjustedCount.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso Not CObj(_adjustedCount) Is Nothing) Then
                _adjustedCount = value
                _items = Nothing
                OnPropertyChanged("AdjustedCount")
            End If
        End Set
    End Property

    Private _foodCost As Decimal = 0
    Public Overridable Property FoodCost() As Decimal
        Get
            Return _foodCost
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value, so 1.0 and 1.00 count as equal. The setter is
            ' then skipped and the stored value keeps its original scale.
            If CObj(_foodCost) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _foodCost.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso Not CObj(_foodCost) Is Nothing) Then
                _foodCost = value
                _items = Nothing
                OnPropertyChanged("FoodCost")
            End If
        End Set
    End Property

    Private _paperCost As Decimal = 0
    Public Overridable Property PaperCost() As Decimal
        Get
            Return _paperCost
        End Get
        Set(ByVal value As Decimal)
            If CObj(_paperCost) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _paperCost.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso Not CObj(_paperCost) Is Nothing) Then
                _paperCost = value
                _items = Nothing
                OnPropertyChanged("PaperCost")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Has no initializer. It is zero after the parameterless constructor but -1 after Empty, the
    ''' reader constructor or the dictionary constructor.
    ''' </summary>
    Private _corporateFoodCost As Decimal
    Public Overridable Property CorporateFoodCost() As Decimal
        Get
            Return _corporateFoodCost
        End Get
        Set(ByVal value As Decimal)
            If CObj(_corporateFoodCost) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _corporateFoodCost.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso Not CObj(_corporateFoodCost) Is Nothing) Then
                _corporateFoodCost = value
                _items = Nothing
                OnPropertyChanged("CorporateFoodCost")
            End If
        End Set
    End Property
    Private _corporatePaperCost As Decimal
    Public Overridable Property CorporatePaperCost() As Decimal
        Get
            Return _corporatePaperCost
        End Get
        Set(ByVal value As Decimal)
            If CObj(_corporatePaperCost) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _corporatePaperCost.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso Not CObj(_corporatePaperCost) Is Nothing) Then
                _corporatePaperCost = value
                _items = Nothing
                OnPropertyChanged("CorporatePaperCost")
            End If
        End Set
    End Property
    Private _itemCode As String
    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            If _itemCode Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _itemCode.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not _itemCode Is Nothing) Then
                _itemCode = value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    Private _netSales As Decimal = 0
    Public Overridable Property NetSales() As Decimal
        Get
            Return _netSales
        End Get
        Set(ByVal value As Decimal)
            If CObj(_netSales) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _netSales.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso Not CObj(_netSales) Is Nothing) Then
                _netSales = value
                _items = Nothing
                OnPropertyChanged("NetSales")
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Lazily built snapshot of the fields, excluded from binary serialization.
    ''' </summary>
    <NonSerialized()> _
    Private _items As Generic.Dictionary(Of String, Object)
    ''' <summary>
    ''' Hidden from XML serialization. It is built on first read and reused until a setter resets it
    ''' to Nothing, so a caller that keeps the returned dictionary holds an outdated copy after any
    ''' change. Its keys match the property names.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                _items.Add("Description", _description)
                _items.Add("Category", _category)
                _items.Add("RegisterCount", _registerCount)
                _items.Add("AdjustedCount", _adjustedCount)
                _items.Add("FoodCost", _foodCost)
                _items.Add("PaperCost", _paperCost)
                _items.Add("CorporateFoodCost", _corporateFoodCost)
                _items.Add("CorporatePaperCost", _corporatePaperCost)
                _items.Add("ItemCode", _itemCode)
                _items.Add("NetSales", _netSales)
            End If
            Return _items
        End Get
    End Property

    Private Shared _empty As SampleSummary
    Public Shared ReadOnly Property Empty() As SampleSummary
        Get
            ' Built once and cached in a shared field, so every caller receives the same instance
            ' and assigning its properties changes what later callers get. The corporate costs of
            ' -1 match the values the reader and dictionary constructors pass for those columns.
            If _empty Is Nothing Then
                Dim emptyInstance As New SampleSummary
                With emptyInstance
                    .Description = String.Empty
                    .Category = String.Empty
                    .RegisterCount = 0
                    .AdjustedCount = 0
                    .FoodCost = 0
                    .PaperCost = 0
                    .CorporateFoodCost = -1
                    .CorporatePaperCost = -1
                    .ItemCode = String.Empty
                    .NetSales = 0
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get

    End Property

    ''' <summary>
    ''' Lists the ten properties by name in a fixed order, and a new collection is built on each
    ''' call. If a property is renamed, GetProperty returns Nothing for that entry rather than
    ''' failing here.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection()
        Dim t As Type = GetType(SampleSummary)
        properties.Add(t.GetProperty("Description"))
        properties.Add(t.GetProperty("Category"))
        properties.Add(t.GetProperty("RegisterCount"))
        properties.Add(t.GetProperty("AdjustedCount"))
        properties.Add(t.GetProperty("FoodCost"))
        properties.Add(t.GetProperty("PaperCost"))
        properties.Add(t.GetProperty("CorporateFoodCost"))
        properties.Add(t.GetProperty("CorporatePaperCost"))
        properties.Add(t.GetProperty("ItemCode"))
        properties.Add(t.GetProperty("NetSales"))
        Return properties
    End Function
    ''' <summary>
    ''' Returns the same list as PropertyInformation, built fresh on each call.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
End Class
End Namespace
