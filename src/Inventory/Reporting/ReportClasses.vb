' Defines three serializable reporting entities built on EntityBase: Giveaway holds promotion
' quantity and costs, Discounts holds sales totals and cost rates, and InventoryActivitySummary
' holds one group's stock movements. Each instance can be filled in four ways: empty, from
' explicit arguments, from the current row of an IDataReader, or from an IDictionary keyed by
' property name. Each stored-value setter raises OnPropertyChanged only when the value really
' changes and clears the lazily built Items dictionary, so the next Items read rebuilds it from
' the current fields. Derived read-only values are recomputed on every read from the stored ones.
' The shared PropertyInformation methods return reflection data in the same order as the Items
' keys.
Imports System.Collections.Generic
Imports System.Data
Imports System.Reflection
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

Namespace Inventory.Reporting
#Region "Giveaway"

    ''' <summary>
    ''' Derived per-item and per-thousand figures are worked out on read from PromoQuantity,
    ''' PromoFoodCost and PromoPaperCost, and a zero quantity yields 0 rather than a division.
    ''' </summary>
    <Serializable()> _
    Public Class Giveaway

        Inherits EntityBase

#Region "Fields"

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesItemDescription As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesItemCode As String
        ''' <summary>
        ''' Starts at 0, so until a quantity is set, FoodCostPerItem, PaperCostPerItem and
        ''' QuantityPerThousand all return 0.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _promoQuantity As Double = 0
        ''' <summary>
        ''' Assigning Nothing to a Decimal gives its default of 0; it does not make the field
        ''' nullable.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _promoFoodCost As Decimal = Nothing
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _promoPaperCost As Decimal = Nothing

        ''' <summary>
        ''' Cache behind Items. It stays Nothing until Items is first read, and every changing
        ''' setter resets it to Nothing.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

#End Region

#Region "Properties"

        ''' <summary>
        ''' Food cost spread over the promoted quantity. It returns 0 unless both the cost and the
        ''' quantity are above zero.
        ''' </summary>
        Public ReadOnly Property FoodCostPerItem() As Decimal
            Get
                Dim foodCostItems As Decimal

                ' Guarding quantity above zero avoids dividing by zero. A zero or negative cost
                ' also yields 0 rather than a negative per-item value.
                If PromoFoodCost > 0 AndAlso PromoQuantity > 0 Then
                    ' Decimal divided by Double is evaluated as Double and converted back to
                    ' Decimal on assignment. For example, 150 over 300 gives 0.5.
                    foodCostItems = PromoFoodCost / PromoQuantity
                End If

                Return foodCostItems
            End Get
        End Property

        ''' <summary>
        ''' Same rule as FoodCostPerItem, applied to PromoPaperCost: 60 over 300 gives 0.2, and a
        ''' zero quantity or cost gives 0.
        ''' </summary>
        Public ReadOnly Property PaperCostPerItem() As Decimal
            Get
                Dim paperCostItem As Decimal

                If PromoPaperCost > 0 AndAlso PromoQuantity > 0 Then
                    paperCostItem = PromoPaperCost / PromoQuantity
                End If
                Return paperCostItem
            End Get
        End Property

        ''' <summary>
        ''' Quantity expressed in thousands. A zero or negative quantity returns 0.
        ''' </summary>
        Public ReadOnly Property QuantityPerThousand() As Decimal
            Get
                Dim quantityPerThosand As Decimal

                If PromoQuantity > 0 Then
                    ' Double division then Decimal conversion: 2500 becomes 2.5, and 750 becomes
                    ' 0.75.
                    quantityPerThosand = PromoQuantity / 1000
                End If
                Return quantityPerThosand
            End Get
        End Property

        ''' <summary>
        ''' Overridable, so a derived class can change how the description is stored or notified.
        ''' </summary>
        Public Overridable Property SalesItemDescription() As String
            Get
                Return _salesItemDescription
            End Get
            Set(ByVal value As String)
                ' The first clause handles a Nothing field before Equals is reached, so Equals is
                ' never called on Nothing. String.Equals is ordinal and case-sensitive, so "abc"
                ' replacing "ABC" counts as a change and raises the event.
                If (_salesItemDescription Is Nothing AndAlso value IsNot Nothing) OrElse _
                    (value IsNot Nothing AndAlso Not _salesItemDescription.Equals(value)) OrElse _
                    (value Is Nothing AndAlso _salesItemDescription IsNot Nothing) Then
                    _salesItemDescription = value
                    ' The field is set before the event is raised, so handlers read the new value.
                    ' The cached Items is cleared before it too, so a handler that reads Items
                    ' during the event also sees the new value.
                    ' Clearing the cache makes the next Items read rebuild it from the current
                    ' fields.
                    _items = Nothing
                    OnPropertyChanged("SalesItemDescription")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Uses the same three-way Nothing-aware comparison as SalesItemDescription. A real change
        ''' clears the Items cache and raises the event.
        ''' </summary>
        Public Overridable Property SalesItemCode() As String
            Get
                Return _salesItemCode
            End Get
            Set(ByVal value As String)
                If (_salesItemCode Is Nothing AndAlso value IsNot Nothing) OrElse _
                    (value IsNot Nothing AndAlso Not _salesItemCode.Equals(value)) OrElse _
                    (value Is Nothing AndAlso _salesItemCode IsNot Nothing) Then
                    _salesItemCode = value
                    _items = Nothing
                    OnPropertyChanged("SalesItemCode")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Double.Equals treats two NaN values as equal, so assigning NaN twice raises the event
        ''' only the first time.
        ''' </summary>
        Public Overridable Property PromoQuantity() As Double
            Get
                Return _promoQuantity
            End Get
            Set(ByVal value As Double)
                ' CObj boxes the Double, and a boxed value type is never Nothing. That leaves the
                ' Equals clause as the only one that decides whether the value changed.
                If (CObj(_promoQuantity) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _promoQuantity.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso CObj(_promoQuantity) IsNot Nothing) Then
                    _promoQuantity = value
                    _items = Nothing
                    OnPropertyChanged("PromoQuantity")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Decimal.Equals compares numeric value, so 1.0 replacing 1.00 is not treated as a change
        ''' and raises no event.
        ''' </summary>
        Public Overridable Property PromoFoodCost() As Decimal
            Get
                Return _promoFoodCost
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_promoFoodCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _promoFoodCost.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso CObj(_promoFoodCost) IsNot Nothing) Then
                    _promoFoodCost = value
                    _items = Nothing
                    OnPropertyChanged("PromoFoodCost")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Follows the same pattern as PromoFoodCost. Clearing _items before OnPropertyChanged lets
        ''' handlers see a cache that matches the new value.
        ''' </summary>
        Public Overridable Property PromoPaperCost() As Decimal
            Get
                Return _promoPaperCost
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_promoPaperCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _promoPaperCost.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso CObj(_promoPaperCost) IsNot Nothing) Then
                    _promoPaperCost = value
                    _items = Nothing
                    OnPropertyChanged("PromoPaperCost")
                End If
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore keeps this cache out of XML serialization. The five keys match the names of
        ''' the stored properties, so a consumer can look values up by property name.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' The dictionary is rebuilt only after a setter has cleared it or on the first
                ' read. Repeated reads return the same dictionary instance.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    ' Values are read from the fields at build time. Writing into the returned
                    ' dictionary does not change the fields.
                    _items.Add("SalesItemDescription", _salesItemDescription)
                    _items.Add("SalesItemCode", _salesItemCode)
                    _items.Add("PromoQuantity", _promoQuantity)
                    _items.Add("PromoFoodCost", _promoFoodCost)
                    _items.Add("PromoPaperCost", _promoPaperCost)
                End If

                Return _items
            End Get
        End Property

#End Region 'Properties

#Region "Shared Properties"

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As Giveaway

        ''' <summary>
        ''' Lazily created shared instance. Every call after the first returns the same object, so a
        ''' change made through it is seen by every later caller.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As Giveaway
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New Giveaway
                    With emptyInstance
                        ' The fields start as Nothing, so setting String.Empty is a real change
                        ' and goes through the setter, raising PropertyChanged.
                        .SalesItemDescription = String.Empty
                        .SalesItemCode = String.Empty
                        ' Nothing converts to 0 for Double and Decimal. The fields already hold 0,
                        ' so these three setters detect no change and raise nothing.
                        .PromoQuantity = Nothing
                        .PromoFoodCost = Nothing
                        .PromoPaperCost = Nothing

                    End With
                    _empty = emptyInstance
                End If

                Return _empty
            End Get
        End Property
#End Region 'Shared Properties

#Region "Constructors"

        ''' <summary>
        ''' Default Constructor.
        ''' </summary>
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Non-default Constructor.
        ''' </summary>
        ''' <param name="salesItemDescription"></param>
        ''' <param name="salesItemCode"></param>
        ''' <param name="promoQuantity"></param>
        ''' <param name="promoFoodCost"></param>
        ''' <param name="promoPaperCost"></param>
        ''' 
        Public Sub New( _
        ByVal salesItemDescription As String, _
        ByVal salesItemCode As String, _
        ByVal promoQuantity As Double, _
        ByVal promoFoodCost As Decimal, _
        ByVal promoPaperCost As Decimal _
       )
            ' Assigns fields directly, bypassing the setters: no PropertyChanged is raised, and
            ' _items stays Nothing until Items is read.
            _salesItemDescription = salesItemDescription
            _salesItemCode = salesItemCode
            _promoQuantity = promoQuantity
            _promoFoodCost = promoFoodCost
            _promoPaperCost = promoPaperCost

        End Sub

        ''' <summary>
        ''' Non-default Constructor.
        ''' </summary>
        ''' <param name="reader"></param>
        Public Sub New(ByVal reader As IDataReader)
            ' Delegates with closeAfterRead set to True, so the reader is closed once this row's
            ' values are taken.
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Non-default Constructor.
        ''' </summary>
        ''' <param name="reader"></param>
        ''' <param name="closeAfterRead"></param>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Reads the reader's current row without calling Read, so the caller must position the
            ' reader first. The third argument is the fallback handed to the helper; string
            ' columns fall back to Nothing here but to String.Empty in the dictionary constructor.
            _salesItemDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "SalesItemDescription", Nothing)
            _salesItemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "SalesItemCode", Nothing)
            _promoQuantity = DataHelper.TryGetValueFromReader(Of Double)(reader, "PromoQuantity", 0)
            _promoFoodCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PromoFoodCost", Nothing)
            _promoPaperCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PromoPaperCost", Nothing)
            ' Closing is done only after all five columns are read. Pass False to keep the reader
            ' open for further rows.
            If (closeAfterRead) Then reader.Close()
        End Sub

        ''' <summary>
        ''' Non-default Constructor.
        ''' </summary>
        ''' <param name="dictionary"></param>
        Public Sub New(ByVal dictionary As IDictionary)
            ' Keys are the property names. Unlike the reader constructor, missing string entries
            ' fall back to String.Empty.
            _salesItemDescription = DataHelper.TryGetValueFromDictionary(dictionary, "SalesItemDescription", String.Empty)
            _salesItemCode = DataHelper.TryGetValueFromDictionary(dictionary, "SalesItemCode", String.Empty)
            _promoQuantity = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "PromoQuantity", 0)
            _promoFoodCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PromoFoodCost", Nothing)
            _promoPaperCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PromoPaperCost", Nothing)
        End Sub

#End Region

#Region "Shared Methods"

        ''' --------------------------------------------------------------------------------------
        ''' <summary>
        ''' Includes only business-enterprise properties, not parent properties.
        ''' </summary>
        ''' --------------------------------------------------------------------------------------
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            ' Lists only the five stored properties, in the same order as the Items keys; the
            ' derived cost properties are left out. GetProperty looks up by name, so renaming a
            ' property without updating this string makes GetProperty return Nothing.
            Dim propertyInfoCollection As New PropertyInfoCollection
            Dim type As Type = GetType(Giveaway)
            propertyInfoCollection.Add(type.GetProperty("SalesItemDescription"))
            propertyInfoCollection.Add(type.GetProperty("SalesItemCode"))
            propertyInfoCollection.Add(type.GetProperty("PromoQuantity"))
            propertyInfoCollection.Add(type.GetProperty("PromoFoodCost"))
            propertyInfoCollection.Add(type.GetProperty("PromoPaperCost"))

            Return propertyInfoCollection
        End Function

        ''' --------------------------------------------------------------------------------------
        ''' <summary>
        ''' Override to include parent properties.
        ''' </summary>
        ''' --------------------------------------------------------------------------------------
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

            ' Currently identical to PropertyInformation and returns its collection unchanged.
            Return PropertyInformation()    ' Add parent properties here
        End Function

#End Region

    End Class

#End Region 'Giveaway

#Region "Discounts"
    ''' <summary>
    ''' Holds the gross total, the employee meals and two cost rates. Net, cost and discount totals
    ''' are derived from them on every read and are not in Items or PropertyInformation.
    ''' </summary>
    <Serializable()> _
    Public Class Discounts

        Inherits EntityBase

#Region "Properties"
        ''' <summary>
        ''' Sum of the two rates. For example, 0.05 plus 0.02 gives 0.07.
        ''' </summary>
        Public ReadOnly Property TotalDiscountPercentOfNet() As Decimal
            Get
                Return FoodCostPercentOfNet + PaperCostPercentOfNet
            End Get
        End Property
        ''' <summary>
        ''' Gross minus employee meals: 1000 minus 100 gives 900. A value larger than the gross
        ''' makes the result negative.
        ''' </summary>
        Public ReadOnly Property NetTotal() As Decimal
            Get
                Return GrossTotal - EmployeeMeals
            End Get
        End Property
        ''' <summary>
        ''' The rate is multiplied as stored, with no division by 100. A rate of 0.05 on a net of
        ''' 900 gives 45, while a stored 5 would give 4500.
        ''' </summary>
        Public ReadOnly Property FoodCost() As Decimal
            Get
                Return FoodCostPercentOfNet * NetTotal
            End Get
        End Property
        ''' <summary>
        ''' Paper rate times net: 0.02 on 900 gives 18.
        ''' </summary>
        Public ReadOnly Property PaperCost() As Decimal
            Get
                Return PaperCostPercentOfNet * NetTotal
            End Get
        End Property
        ''' <summary>
        ''' Equals FoodCost plus PaperCost: 0.07 times 900 gives 63, the same as 45 plus 18.
        ''' </summary>
        Public ReadOnly Property TotalDiscounts() As Decimal
            Get
                Return TotalDiscountPercentOfNet * NetTotal
            End Get
        End Property
#End Region

#Region "Fields"

        ''' <summary>
        ''' All four fields default to 0, so every derived value of a new instance is 0.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _grossTotal As Decimal = Nothing
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _employeeMeals As Decimal = Nothing
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _paperCostPercentOfNet As Decimal = Nothing
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _foodCostPercentOfNet As Decimal = Nothing

        ''' <summary>
        ''' Cache behind Items; it is cleared by any setter that changes a stored value.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

#End Region

#Region "Properties"

        ''' <summary>
        ''' Only this stored value raises a PropertyChanged event. NetTotal, FoodCost, PaperCost and
        ''' TotalDiscounts change with it but get no event of their own.
        ''' </summary>
        Public Overridable Property GrossTotal() As Decimal
            Get
                Return _grossTotal
            End Get
            Set(ByVal value As Decimal)
                ' Boxed Decimals are never Nothing, so Decimal.Equals alone decides whether the
                ' event fires.
                If (CObj(_grossTotal) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _grossTotal.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso CObj(_grossTotal) IsNot Nothing) Then
                    _grossTotal = value
                    _items = Nothing
                    OnPropertyChanged("GrossTotal")
                End If
            End Set
        End Property

        Public Overridable Property EmployeeMeals() As Decimal
            Get
                Return _employeeMeals
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_employeeMeals) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _employeeMeals.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso CObj(_employeeMeals) IsNot Nothing) Then
                    _employeeMeals = value
                    _items = Nothing
                    OnPropertyChanged("EmployeeMeals")
                End If
            End Set
        End Property

        Public Overridable Property PaperCostPercentOfNet() As Decimal
            Get
                Return _paperCostPercentOfNet
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_paperCostPercentOfNet) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _paperCostPercentOfNet.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso CObj(_paperCostPercentOfNet) IsNot Nothing) Then
                    _paperCostPercentOfNet = value
                    _items = Nothing
                    OnPropertyChanged("PaperCostPercentOfNet")
                End If
            End Set
        End Property

        Public Overridable Property FoodCostPercentOfNet() As Decimal
            Get
                Return _foodCostPercentOfNet
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_foodCostPercentOfNet) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _foodCostPercentOfNet.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso CObj(_foodCostPercentOfNet) IsNot Nothing) Then
                    _foodCostPercentOfNet = value
                    _items = Nothing
                    OnPropertyChanged("FoodCostPercentOfNet")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Holds only the four stored values. The derived totals must be read from their
        ''' properties.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("GrossTotal", _grossTotal)
                    _items.Add("EmployeeMeals", _employeeMeals)
                    _items.Add("PaperCostPercentOfNet", _paperCostPercentOfNet)
                    _items.Add("FoodCostPercentOfNet", _foodCostPercentOfNet)

                End If

                Return _items
            End Get
        End Property

#End Region 'Properties

#Region "Shared Properties"

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As Discounts

        ''' <summary>
        ''' The setters are given 0 while the fields already hold 0, so no event fires. The result
        ''' matches a new, default Discounts, but it is one shared instance.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As Discounts
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New Discounts
                    With emptyInstance
                        .GrossTotal = 0
                        .EmployeeMeals = 0
                        .PaperCostPercentOfNet = 0
                        .FoodCostPercentOfNet = 0
                    End With
                    _empty = emptyInstance
                End If

                Return _empty
            End Get
        End Property
#End Region 'Shared Properties

#Region "Constructors"

        ''' <summary>
        ''' Default Constructor.
        ''' </summary>
        ''' 
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Non-default Constructor.
        ''' </summary>
        ''' <param name="grossTotal"></param>
        ''' <param name="employeeMeals"></param>
        ''' <param name="paperCostPercentOfNet"></param>
        ''' <param name="foodCostPercentOfNet"></param>
        Public Sub New( _
        ByVal grossTotal As Decimal, _
        ByVal employeeMeals As Decimal, _
        ByVal paperCostPercentOfNet As Decimal, _
        ByVal foodCostPercentOfNet As Decimal _
       )
            ' Direct field assignment, so construction raises no PropertyChanged events.
            _grossTotal = grossTotal
            _employeeMeals = employeeMeals
            _paperCostPercentOfNet = paperCostPercentOfNet
            _foodCostPercentOfNet = foodCostPercentOfNet

        End Sub

        ''' <summary>
        ''' Non-default Constructor.
        ''' </summary>
        ''' <param name="reader"></param>
        ''' 
        Public Sub New(ByVal reader As IDataReader)
            ' Closes the reader after reading; use the two-argument form to keep it open.
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Non-default Constructor.
        ''' </summary>
        ''' <param name="reader"></param>
        ''' <param name="closeAfterRead"></param>
        ''' 
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Reads the current row only; Nothing as a Decimal fallback means 0.
            _grossTotal = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "GrossTotal", Nothing)
            _employeeMeals = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "EmployeeMeals", Nothing)
            _paperCostPercentOfNet = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PaperCostPercentOfNet", Nothing)
            _foodCostPercentOfNet = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "FoodCostPercentOfNet", Nothing)
            ' Runs after all four columns are read, so closing cannot cut the reads short.
            If (closeAfterRead) Then reader.Close()
        End Sub

        ''' <summary>
        ''' Non-default Constructor.
        ''' </summary>
        ''' <param name="dictionary"></param>
        ''' 
        Public Sub New(ByVal dictionary As IDictionary)
            ' Keys match property names; Nothing is passed as each Decimal fallback, meaning 0.
            _grossTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "GrossTotal", Nothing)
            _employeeMeals = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "EmployeeMeals", Nothing)
            _paperCostPercentOfNet = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PaperCostPercentOfNet", Nothing)
            _foodCostPercentOfNet = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "FoodCostPercentOfNet", Nothing)
        End Sub

#End Region

#Region "Shared Methods"

        ''' --------------------------------------------------------------------------------------
        ''' <summary>
        ''' Includes only business-enterprise properties, not parent properties.
        ''' </summary>
        ''' --------------------------------------------------------------------------------------
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            ' Same order as the Items keys; the derived totals are not included.
            Dim propertyInfoCollection As New PropertyInfoCollection
            Dim type As Type = GetType(Discounts)
            propertyInfoCollection.Add(type.GetProperty("GrossTotal"))
            propertyInfoCollection.Add(type.GetProperty("EmployeeMeals"))
            propertyInfoCollection.Add(type.GetProperty("PaperCostPercentOfNet"))
            propertyInfoCollection.Add(type.GetProperty("FoodCostPercentOfNet"))
            Return propertyInfoCollection
        End Function

        ''' --------------------------------------------------------------------------------------
        ''' <summary>
        ''' Override to include parent properties.
        ''' </summary>
        ''' --------------------------------------------------------------------------------------
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

            ' Currently returns the same collection as PropertyInformation.
            Return PropertyInformation()    ' Add parent properties here
        End Function

#End Region

    End Class
#End Region 'Discounts

#Region "InventoryActivitySummary"

    ''' <summary>
    ''' Stock movement for one entity, item group and subgroup. CostOfSales is derived from the five
    ''' Double values on every read.
    ''' </summary>
    <Serializable()> _
    Public Class InventoryActivitySummary

        Inherits EntityBase

#Region "Properties"
        ''' <summary>
        ''' Opening stock plus purchases plus transfers in, minus transfers out and closing stock:
        ''' 1000 plus 400 plus 50, minus 30, minus 900 gives 520.
        ''' </summary>
        Public ReadOnly Property CostOfSales() As Double
            Get
                ' Double arithmetic: when the fields hold Double.MinValue, as in Empty, the first
                ' addition goes past the Double range and the result becomes negative infinity.
                Return OpeningStockValue + Purchases + TransferInCost - TransferOutCost - ClosingStockValue
            End Get
        End Property
#End Region
#Region "Fields"

        ''' <summary>
        ''' Defaults to 0, which is also the fallback used by the reader and dictionary
        ''' constructors.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemGroup As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemSubGroup As String
        ''' <summary>
        ''' The five value fields are 0 after New(), but the reader, dictionary and Empty paths use
        ''' Double.MinValue instead.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _openingStockValue As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _purchases As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transferInCost As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transferOutCost As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _closingStockValue As Double

        ''' <summary>
        ''' Cache behind Items, cleared by any setter that changes a stored value.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

#End Region

#Region "Properties"

        Public Overridable Property EntityID() As Long
            Get
                Return _entityID
            End Get
            Set(ByVal value As Long)
                ' A boxed Long is never Nothing, so only Equals decides whether a change is
                ' raised.
                If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                    _entityID = value
                    _items = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property

        Public Overridable Property ItemGroup() As String
            Get
                Return _itemGroup
            End Get
            Set(ByVal value As String)
                ' Ordinal and case-sensitive comparison. The first clause avoids calling Equals on
                ' a Nothing field.
                If (_itemGroup Is Nothing AndAlso value IsNot Nothing) OrElse _
                    (value IsNot Nothing AndAlso Not _itemGroup.Equals(value)) OrElse _
                    (value Is Nothing AndAlso _itemGroup IsNot Nothing) Then
                    _itemGroup = value
                    _items = Nothing
                    OnPropertyChanged("ItemGroup")
                End If
            End Set
        End Property

        Public Overridable Property ItemSubGroup() As String
            Get
                Return _itemSubGroup
            End Get
            Set(ByVal value As String)
                If (_itemSubGroup Is Nothing AndAlso value IsNot Nothing) OrElse _
                    (value IsNot Nothing AndAlso Not _itemSubGroup.Equals(value)) OrElse _
                    (value Is Nothing AndAlso _itemSubGroup IsNot Nothing) Then
                    _itemSubGroup = value
                    _items = Nothing
                    OnPropertyChanged("ItemSubGroup")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Double.Equals decides the change. CostOfSales gets no event of its own when this
        ''' changes.
        ''' </summary>
        Public Overridable Property OpeningStockValue() As Double
            Get
                Return _openingStockValue
            End Get
            Set(ByVal value As Double)
                If (CObj(_openingStockValue) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _openingStockValue.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso CObj(_openingStockValue) IsNot Nothing) Then
                    _openingStockValue = value
                    _items = Nothing
                    OnPropertyChanged("OpeningStockValue")
                End If
            End Set
        End Property

        Public Overridable Property Purchases() As Double
            Get
                Return _purchases
            End Get
            Set(ByVal value As Double)
                If (CObj(_purchases) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _purchases.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso CObj(_purchases) IsNot Nothing) Then
                    _purchases = value
                    _items = Nothing
                    OnPropertyChanged("Purchases")
                End If
            End Set
        End Property

        Public Overridable Property TransferInCost() As Double
            Get
                Return _transferInCost
            End Get
            Set(ByVal value As Double)
                If (CObj(_transferInCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _transferInCost.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso CObj(_transferInCost) IsNot Nothing) Then
                    _transferInCost = value
                    _items = Nothing
                    OnPropertyChanged("TransferInCost")
                End If
            End Set
        End Property

        Public Overridable Property TransferOutCost() As Double
            Get
                Return _transferOutCost
            End Get
            Set(ByVal value As Double)
                If (CObj(_transferOutCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _transferOutCost.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso CObj(_transferOutCost) IsNot Nothing) Then
                    _transferOutCost = value
                    _items = Nothing
                    OnPropertyChanged("TransferOutCost")
                End If
            End Set
        End Property

        Public Overridable Property ClosingStockValue() As Double
            Get
                Return _closingStockValue
            End Get
            Set(ByVal value As Double)
                If (CObj(_closingStockValue) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _closingStockValue.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso CObj(_closingStockValue) IsNot Nothing) Then
                    _closingStockValue = value
                    _items = Nothing
                    OnPropertyChanged("ClosingStockValue")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Holds the eight stored values only; CostOfSales is not included.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    ' EntityID is stored boxed as a Long, so readers of the dictionary must unbox
                    ' it as Long.
                    _items.Add("EntityID", _entityID)
                    _items.Add("ItemGroup", _itemGroup)
                    _items.Add("ItemSubGroup", _itemSubGroup)
                    _items.Add("OpeningStockValue", _openingStockValue)
                    _items.Add("Purchases", _purchases)
                    _items.Add("TransferInCost", _transferInCost)
                    _items.Add("TransferOutCost", _transferOutCost)
                    _items.Add("ClosingStockValue", _closingStockValue)
                End If

                Return _items
            End Get
        End Property

#End Region 'Properties

#Region "Shared Properties"

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As InventoryActivitySummary

        ''' <summary>
        ''' Lazily built shared instance; later callers share any change made to it.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As InventoryActivitySummary
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New InventoryActivitySummary
                    With emptyInstance
                        ' Nothing becomes 0 for Long, the field's current value, so no event fires
                        ' for EntityID.
                        .EntityID = Nothing
                        .ItemGroup = String.Empty
                        .ItemSubGroup = String.Empty
                        ' These setters move each field from 0 to Double.MinValue, so each raises
                        ' PropertyChanged and CostOfSales on this instance is negative infinity.
                        .OpeningStockValue = Double.MinValue
                        .Purchases = Double.MinValue
                        .TransferInCost = Double.MinValue
                        .TransferOutCost = Double.MinValue
                        .ClosingStockValue = Double.MinValue
                    End With
                    _empty = emptyInstance
                End If

                Return _empty
            End Get
        End Property
#End Region 'Shared Properties

#Region "Constructors"

        ''' <summary>
        ''' Default Constructor.
        ''' </summary>
        ''' 
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Non-default Constructor.
        ''' </summary>
        ''' <param name="entityID"></param>
        ''' <param name="itemGroup"></param>
        ''' <param name="itemSubGroup"></param>
        ''' <param name="openingStockValue"></param>
        ''' <param name="purchases"></param>
        ''' <param name="transferInCost"></param>
        ''' <param name="transferOutCost"></param>
        ''' <param name="closingStockValue"></param>
        Public Sub New( _
        ByVal entityID As Long, _
        ByVal itemGroup As String, _
        ByVal itemSubGroup As String, _
        ByVal openingStockValue As Double, _
        ByVal purchases As Double, _
        ByVal transferInCost As Double, _
        ByVal transferOutCost As Double, _
        ByVal closingStockValue As Double _
       )
            ' Assigns fields directly, bypassing change detection and events.
            _entityID = entityID
            _itemGroup = itemGroup
            _itemSubGroup = itemSubGroup
            _openingStockValue = openingStockValue
            _purchases = purchases
            _transferInCost = transferInCost
            _transferOutCost = transferOutCost
            _closingStockValue = closingStockValue
        End Sub

        ''' <summary>
        ''' Non-default Constructor.
        ''' </summary>
        ''' <param name="reader"></param>
        Public Sub New(ByVal reader As IDataReader)
            ' Closes the reader after this row is read.
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Non-default Constructor.
        ''' </summary>
        ''' <param name="reader"></param>
        ''' <param name="closeAfterRead"></param>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' The type argument is inferred from 0L as Long, which also serves as the fallback.
            _entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", 0L)
            _itemGroup = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemGroup", Nothing)
            _itemSubGroup = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemSubGroup", Nothing)
            ' Inferred as Double from the fallback Double.MinValue.
            _openingStockValue = DataHelper.TryGetValueFromReader(reader, "OpeningStockValue", Double.MinValue)
            _purchases = DataHelper.TryGetValueFromReader(reader, "Purchases", Double.MinValue)
            _transferInCost = DataHelper.TryGetValueFromReader(reader, "TransferInCost", Double.MinValue)
            _transferOutCost = DataHelper.TryGetValueFromReader(reader, "TransferOutCost", Double.MinValue)
            _closingStockValue = DataHelper.TryGetValueFromReader(reader, "ClosingStockValue", Double.MinValue)
            ' Called after all eight reads; pass False to go on reading further rows.
            If (closeAfterRead) Then reader.Close()
        End Sub

        ''' <summary>
        ''' Non-default Constructor.
        ''' </summary>
        ''' <param name="dictionary"></param>
        Public Sub New(ByVal dictionary As IDictionary)
            ' EntityID falls back to 0L, and the Double values fall back to Double.MinValue, as in
            ' the reader path.
            _entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", 0L)
            ' Falls back to String.Empty, whereas the reader constructor falls back to Nothing.
            _itemGroup = DataHelper.TryGetValueFromDictionary(dictionary, "ItemGroup", String.Empty)
            _itemSubGroup = DataHelper.TryGetValueFromDictionary(dictionary, "ItemSubGroup", String.Empty)
            _openingStockValue = DataHelper.TryGetValueFromDictionary(dictionary, "OpeningStockValue", Double.MinValue)
            _purchases = DataHelper.TryGetValueFromDictionary(dictionary, "Purchases", Double.MinValue)
            _transferInCost = DataHelper.TryGetValueFromDictionary(dictionary, "TransferInCost", Double.MinValue)
            _transferOutCost = DataHelper.TryGetValueFromDictionary(dictionary, "TransferOutCost", Double.MinValue)
            _closingStockValue = DataHelper.TryGetValueFromDictionary(dictionary, "ClosingStockValue", Double.MinValue)
        End Sub

#End Region

#Region "Shared Methods"

        ''' --------------------------------------------------------------------------------------
        ''' <summary>
        ''' Includes only business-enterprise properties, not parent properties.
        ''' </summary>
        ''' --------------------------------------------------------------------------------------
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            ' Eight entries, in the same order as the Items keys. Each name must match a public
            ' property, or GetProperty returns Nothing.
            Dim propertyInfoCollection As New PropertyInfoCollection
            Dim type As Type = GetType(InventoryActivitySummary)
            propertyInfoCollection.Add(type.GetProperty("EntityID"))
            propertyInfoCollection.Add(type.GetProperty("ItemGroup"))
            propertyInfoCollection.Add(type.GetProperty("ItemSubGroup"))
            propertyInfoCollection.Add(type.GetProperty("OpeningStockValue"))
            propertyInfoCollection.Add(type.GetProperty("Purchases"))
            propertyInfoCollection.Add(type.GetProperty("TransferInCost"))
            propertyInfoCollection.Add(type.GetProperty("TransferOutCost"))
            propertyInfoCollection.Add(type.GetProperty("ClosingStockValue"))
            Return propertyInfoCollection
        End Function

        ''' --------------------------------------------------------------------------------------
        ''' <summary>
        ''' Override to include parent properties.
        ''' </summary>
        ''' --------------------------------------------------------------------------------------
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

            ' Currently returns PropertyInformation unchanged.
            Return PropertyInformation()    ' Add parent properties here
        End Function

#End Region

    End Class

#End Region 'InventoryActivitySummary

#Region "InventoryShrinkage"

#End Region 'InventoryShrinkage

#Region "InventoryControlDetail"

#End Region 'InventoryControlDetail

End Namespace
