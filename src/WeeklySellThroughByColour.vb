Imports System.Reflection
Imports System.Data
Imports RENVATEC.Utilities
Imports System.Collections.Generic
Imports Brinofen.Common.Domain

''' <summary>
''' Sell-through figures for one style and colour. Property setters raise PropertyChanged only on an
''' actual change and drop the cached Items. The loading constructors write fields directly and
''' raise nothing.
''' </summary>
<Serializable()> _
Public Class WeeklySellThroughByColour
    Inherits EntityBase

    ''' <summary>
    ''' Hides the backing field in the debugger so only the public properties show; every backing
    ''' field below carries the same attribute.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _brandName As String
    ''' <summary>
    ''' Text field. Its value before any setter call depends on the constructor. The default
    ''' constructor leaves Nothing, a loader that falls back stores its third argument (Nothing or
    ''' String.Empty), and Empty holds String.Empty. The eight string fields up to _range all follow
    ''' this rule.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _department As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _category As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _styleNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _styleName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _colour As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _season As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _range As String
    ''' <summary>
    ''' _itemCost is the first of the 25 Double fields. A Double cannot hold Nothing, so an unset
    ''' value reads as 0 after the default constructor. Only a loader fallback or Empty leaves the
    ''' marker Double.MinValue, which can be told apart from a real 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCost As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _originalRetailPrice As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _inputMarkup As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _unitsReceived As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _storesReceivedIn As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _storesSoldIn As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _warehouseStockOnHand As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _weeksInStore As Double
    ''' <summary>
    ''' _weekQtySold, _weekQtySoldLastWeek and _weekQtySoldTwoWeeksAgo are independent fields. No
    ''' code in this class shifts one week's figure into the next, so each is loaded or set on its
    ''' own.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _weekQtySold As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _weekQtySoldLastWeek As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _weekQtySoldTwoWeeksAgo As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _weekNetSales As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _weekClosingSONH As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _weeksOfCover As Double
    ''' <summary>
    ''' The sell-through, cover and GP fields are stored as given. The class never computes them
    ''' from quantities, stock or prices, so changing WeekQtySold leaves WeekSellThrough exactly as
    ''' it was.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _weekSellThrough As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _weekSellThroughLastWeek As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _weekSellThroughTwoWeeksAgo As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _seasonCurrentPrice As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _seasonQtySold As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _seasonNetSales As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _seasonSellThrough As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _seasonAvgSellThrough As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _seasonGP As Double
    ''' <summary>
    ''' The two first-four-weeks fields are loaded, copied and cached like the rest. No method here
    ''' relates them to WeeksInStore or to the weekly fields.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _unitsSold1st4Weeks As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _unitsRec1st4Weeks As Double

    ''' <summary>
    ''' Holds the shared Empty instance, which is created on first use.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As WeeklySellThroughByColour


    Public Overridable Property BrandName() As String
      Get
        ' Returns the field, not the Items cache. A value a caller wrote into Items is never
        ' returned here.
        Return _brandName
      End Get
      Set(ByVal value As String)

        ' AndAlso binds tighter than OrElse, so this is three alternatives: a first value on a
        ' Nothing field, a different non-Nothing value, or clearing back to Nothing. The Nothing
        ' checks keep Equals from being called on a Nothing field. String.Equals is ordinal and
        ' case-sensitive, so setting "Red" over "Red" does nothing while "red" over "Red" raises
        ' the event. Every string setter below uses the same test.
        If _brandName Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _brandName.Equals(value)) OrElse (value Is Nothing AndAlso Not _brandName Is Nothing) Then
          ' No validation or trimming happens before storing. Nothing, "" and " A " are all kept
          ' exactly as passed.
          _brandName = value
          ' The compiler does not check this name, so renaming the property means updating this
          ' string as well.
            ' Drops the cached Items dictionary so the next read rebuilds it from the fields.
            ' Without this, Items would keep returning the values from before the change. Every
            ' setter must do this after storing the new value.
          _items = Nothing
            ' Raised last. Any code run from this call that reads Items gets a dictionary rebuilt
            ' from the new field value, because _items was cleared just above. Raising it before
            ' the clear would hand that code the stale cache.
            OnPropertyChanged("BrandName")
        End If
      End Set
    End Property

    Public Overridable Property Department() As String
      Get
        Return _department
      End Get
      Set(ByVal value As String)

        ' Worked case: a record loaded from a row whose Department fell back to Nothing is then
        ' set to "". That matches the first alternative and raises PropertyChanged, even though
        ' both values read as blank.
        If _department Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _department.Equals(value)) OrElse (value Is Nothing AndAlso Not _department Is Nothing) Then
          _department = value
          _items = Nothing
            ' Renaming Department means changing this string, the Items key, the
            ' PropertyInformation string and the column or key name in all three loaders. Each of
            ' these is matched by text, not checked by the compiler.
            OnPropertyChanged("Department")
        End If
      End Set
    End Property

    Public Overridable Property Category() As String
      Get
        Return _category
      End Get
      Set(ByVal value As String)

        ' Worked case: on the Empty instance Category is "". Setting Nothing matches the third
        ' alternative and raises PropertyChanged, while setting "" again matches none and leaves
        ' the cache.
        If _category Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _category.Equals(value)) OrElse (value Is Nothing AndAlso Not _category Is Nothing) Then
          _category = value
          _items = Nothing
            OnPropertyChanged("Category")
        End If
      End Set
    End Property

    Public Overridable Property StyleNumber() As String
      Get
        Return _styleNumber
      End Get
      Set(ByVal value As String)

        ' Equals is reached only when the first alternative is false and value is not Nothing,
        ' which means _styleNumber is not Nothing. OrElse stops before that call when the field is
        ' Nothing, so no NullReferenceException arises.
        If _styleNumber Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _styleNumber.Equals(value)) OrElse (value Is Nothing AndAlso Not _styleNumber Is Nothing) Then
          _styleNumber = value
          _items = Nothing
            OnPropertyChanged("StyleNumber")
        End If
      End Set
    End Property

    Public Overridable Property StyleName() As String
      Get
        Return _styleName
      End Get
      Set(ByVal value As String)

        ' Nothing over Nothing makes all three alternatives false. A fresh or row-loaded record
        ' with no StyleName therefore raises nothing when set to Nothing.
        If _styleName Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _styleName.Equals(value)) OrElse (value Is Nothing AndAlso Not _styleName Is Nothing) Then
          _styleName = value
          _items = Nothing
            OnPropertyChanged("StyleName")
        End If
      End Set
    End Property

    Public Overridable Property Colour() As String
      Get
        Return _colour
      End Get
      Set(ByVal value As String)

        ' No trimming or case folding happens before the comparison. "Red " over "Red" raises
        ' PropertyChanged and is stored with its trailing space.
        If _colour Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _colour.Equals(value)) OrElse (value Is Nothing AndAlso Not _colour Is Nothing) Then
          _colour = value
          _items = Nothing
            OnPropertyChanged("Colour")
        End If
      End Set
    End Property

    Public Overridable Property Season() As String
      Get
        Return _season
      End Get
      Set(ByVal value As String)

        ' The test compares against _season, not against Items. A value a caller wrote into Items
        ' neither blocks nor triggers a change here.
        If _season Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _season.Equals(value)) OrElse (value Is Nothing AndAlso Not _season Is Nothing) Then
          _season = value
          _items = Nothing
            OnPropertyChanged("Season")
        End If
      End Set
    End Property

    Public Overridable Property Range() As String
      Get
        Return _range
      End Get
      Set(ByVal value As String)

        ' Length and content are not limited. Any string, including one of only spaces, is
        ' accepted, and it reaches Items unchanged on the next rebuild.
        If _range Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _range.Equals(value)) OrElse (value Is Nothing AndAlso Not _range Is Nothing) Then
          _range = value
          _items = Nothing
            OnPropertyChanged("Range")
        End If
      End Set
    End Property

    Public Overridable Property ItemCost() As Double
      Get
        Return _itemCost
      End Get
      Set(ByVal value As Double)

        ' Boxing a Double with CObj never gives Nothing, so only the Equals test decides whether
        ' the value changed. Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0.
        ' Assigning NaN over NaN, or -0.0 over 0.0, therefore raises no PropertyChanged and keeps
        ' the cached Items. Every numeric setter below follows this rule.
        If CObj(_itemCost) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _itemCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_itemCost) Is Nothing) Then
          ' Stored exactly, with no rounding to currency precision. 1.005 stays the nearest Double
          ' to 1.005.
          _itemCost = value
          _items = Nothing
            OnPropertyChanged("ItemCost")
        End If
      End Set
    End Property

    Public Overridable Property OriginalRetailPrice() As Double
      Get
        Return _originalRetailPrice
      End Get
      Set(ByVal value As Double)

        ' The CObj tests never hold for a Double, so this reduces to Not
        ' _originalRetailPrice.Equals(value). Setting 20.0 over 20.0 does nothing, while 19.99
        ' over 20.0 raises PropertyChanged.
        If CObj(_originalRetailPrice) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _originalRetailPrice.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_originalRetailPrice) Is Nothing) Then
          _originalRetailPrice = value
          _items = Nothing
            OnPropertyChanged("OriginalRetailPrice")
        End If
      End Set
    End Property

    Public Overridable Property InputMarkup() As Double
      Get
        Return _inputMarkup
      End Get
      Set(ByVal value As Double)

        ' Equality is exact, with no tolerance. 0.1 + 0.2 evaluates to 0.30000000000000004, so
        ' assigning that sum over a stored 0.3 raises PropertyChanged and clears Items.
        If CObj(_inputMarkup) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _inputMarkup.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_inputMarkup) Is Nothing) Then
          _inputMarkup = value
          _items = Nothing
            OnPropertyChanged("InputMarkup")
        End If
      End Set
    End Property

    Public Overridable Property UnitsReceived() As Double
      Get
        Return _unitsReceived
      End Get
      Set(ByVal value As Double)

        ' Worked case: on the Empty instance UnitsReceived holds Double.MinValue, so setting 0
        ' raises PropertyChanged. On a default-constructed instance the same 0 raises nothing.
        If CObj(_unitsReceived) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _unitsReceived.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_unitsReceived) Is Nothing) Then
          _unitsReceived = value
          _items = Nothing
            OnPropertyChanged("UnitsReceived")
        End If
      End Set
    End Property

    Public Overridable Property StoresReceivedIn() As Double
      Get
        Return _storesReceivedIn
      End Get
      Set(ByVal value As Double)

        ' Assigning Double.MinValue over a loader's fallback Double.MinValue matches nothing and
        ' keeps the cache. Any other value, including 0, counts as a change.
        If CObj(_storesReceivedIn) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _storesReceivedIn.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_storesReceivedIn) Is Nothing) Then
          _storesReceivedIn = value
          _items = Nothing
            OnPropertyChanged("StoresReceivedIn")
        End If
      End Set
    End Property

    Public Overridable Property StoresSoldIn() As Double
      Get
        Return _storesSoldIn
      End Get
      Set(ByVal value As Double)

        ' Infinities compare equal to themselves, so PositiveInfinity over PositiveInfinity raises
        ' nothing, just as NaN over NaN does.
        If CObj(_storesSoldIn) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _storesSoldIn.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_storesSoldIn) Is Nothing) Then
          _storesSoldIn = value
          _items = Nothing
            OnPropertyChanged("StoresSoldIn")
        End If
      End Set
    End Property

    Public Overridable Property WarehouseStockOnHand() As Double
      Get
        Return _warehouseStockOnHand
      End Get
      Set(ByVal value As Double)

        ' Negative values pass the test and are stored like any other. The setter applies no range
        ' check.
        If CObj(_warehouseStockOnHand) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _warehouseStockOnHand.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_warehouseStockOnHand) Is Nothing) Then
          _warehouseStockOnHand = value
          _items = Nothing
            OnPropertyChanged("WarehouseStockOnHand")
        End If
      End Set
    End Property

    Public Overridable Property WeeksInStore() As Double
      Get
        Return _weeksInStore
      End Get
      Set(ByVal value As Double)

        ' Fractional values are stored and compared exactly. 2.5 over 2.5 does nothing, and 2.5
        ' over 2 raises PropertyChanged.
        If CObj(_weeksInStore) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _weeksInStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_weeksInStore) Is Nothing) Then
          _weeksInStore = value
          _items = Nothing
            OnPropertyChanged("WeeksInStore")
        End If
      End Set
    End Property

    Public Overridable Property WeekQtySold() As Double
      Get
        Return _weekQtySold
      End Get
      Set(ByVal value As Double)

        If CObj(_weekQtySold) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _weekQtySold.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_weekQtySold) Is Nothing) Then
          _weekQtySold = value
          _items = Nothing
            ' Exactly one notification per effective change, naming only WeekQtySold. Nothing is
            ' raised for other figures, since none is derived from this one here.
            OnPropertyChanged("WeekQtySold")
        End If
      End Set
    End Property

    Public Overridable Property WeekQtySoldLastWeek() As Double
      Get
        Return _weekQtySoldLastWeek
      End Get
      Set(ByVal value As Double)

        If CObj(_weekQtySoldLastWeek) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _weekQtySoldLastWeek.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_weekQtySoldLastWeek) Is Nothing) Then
          _weekQtySoldLastWeek = value
          _items = Nothing
            OnPropertyChanged("WeekQtySoldLastWeek")
        End If
      End Set
    End Property

    Public Overridable Property WeekQtySoldTwoWeeksAgo() As Double
      Get
        Return _weekQtySoldTwoWeeksAgo
      End Get
      Set(ByVal value As Double)

        If CObj(_weekQtySoldTwoWeeksAgo) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _weekQtySoldTwoWeeksAgo.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_weekQtySoldTwoWeeksAgo) Is Nothing) Then
          _weekQtySoldTwoWeeksAgo = value
          _items = Nothing
            OnPropertyChanged("WeekQtySoldTwoWeeksAgo")
        End If
      End Set
    End Property

    Public Overridable Property WeekNetSales() As Double
      Get
        Return _weekNetSales
      End Get
      Set(ByVal value As Double)

        ' A value equal to the field but reached another way, such as 100.0 from 10 * 10, is the
        ' same Double. It raises nothing.
        If CObj(_weekNetSales) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _weekNetSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_weekNetSales) Is Nothing) Then
          _weekNetSales = value
          _items = Nothing
            OnPropertyChanged("WeekNetSales")
        End If
      End Set
    End Property

    Public Overridable Property WeekClosingSONH() As Double
      Get
        Return _weekClosingSONH
      End Get
      Set(ByVal value As Double)

        ' -0.0 over 0.0 counts as equal, so the block is skipped. The stored value keeps the sign
        ' of the earlier 0.0.
        If CObj(_weekClosingSONH) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _weekClosingSONH.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_weekClosingSONH) Is Nothing) Then
          _weekClosingSONH = value
          _items = Nothing
            ' "WeekClosingSONH" must match the Items key and the PropertyInformation entry letter
            ' for letter, including case. Both Dictionary lookups and Type.GetProperty are
            ' case-sensitive by default.
            OnPropertyChanged("WeekClosingSONH")
        End If
      End Set
    End Property

    Public Overridable Property WeeksOfCover() As Double
      Get
        Return _weeksOfCover
      End Get
      Set(ByVal value As Double)

        ' Nothing here divides, so an infinite or NaN value arrives only from a caller or loader
        ' and is stored as given.
        If CObj(_weeksOfCover) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _weeksOfCover.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_weeksOfCover) Is Nothing) Then
          _weeksOfCover = value
          _items = Nothing
            OnPropertyChanged("WeeksOfCover")
        End If
      End Set
    End Property

    Public Overridable Property WeekSellThrough() As Double
      Get
        Return _weekSellThrough
      End Get
      Set(ByVal value As Double)

        ' The setter imposes no scale or range on this figure. 1 and 100 are both accepted, so the
        ' caller's convention decides what the number means.
        If CObj(_weekSellThrough) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _weekSellThrough.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_weekSellThrough) Is Nothing) Then
          _weekSellThrough = value
          _items = Nothing
            OnPropertyChanged("WeekSellThrough")
        End If
      End Set
    End Property

    Public Overridable Property WeekSellThroughLastWeek() As Double
      Get
        Return _weekSellThroughLastWeek
      End Get
      Set(ByVal value As Double)

        ' Assigning this never updates WeekSellThrough or WeekSellThroughTwoWeeksAgo. Each of the
        ' three fields raises its own PropertyChanged only when its own value changes.
        If CObj(_weekSellThroughLastWeek) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _weekSellThroughLastWeek.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_weekSellThroughLastWeek) Is Nothing) Then
          _weekSellThroughLastWeek = value
          _items = Nothing
            OnPropertyChanged("WeekSellThroughLastWeek")
        End If
      End Set
    End Property

    Public Overridable Property WeekSellThroughTwoWeeksAgo() As Double
      Get
        Return _weekSellThroughTwoWeeksAgo
      End Get
      Set(ByVal value As Double)

        If CObj(_weekSellThroughTwoWeeksAgo) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _weekSellThroughTwoWeeksAgo.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_weekSellThroughTwoWeeksAgo) Is Nothing) Then
          _weekSellThroughTwoWeeksAgo = value
          _items = Nothing
            OnPropertyChanged("WeekSellThroughTwoWeeksAgo")
        End If
      End Set
    End Property

    Public Overridable Property SeasonCurrentPrice() As Double
      Get
        Return _seasonCurrentPrice
      End Get
      Set(ByVal value As Double)

        ' Compared only with _seasonCurrentPrice. OriginalRetailPrice is not consulted, so any
        ' current price is accepted, including one above the original.
        If CObj(_seasonCurrentPrice) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _seasonCurrentPrice.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_seasonCurrentPrice) Is Nothing) Then
          _seasonCurrentPrice = value
          _items = Nothing
            OnPropertyChanged("SeasonCurrentPrice")
        End If
      End Set
    End Property

    Public Overridable Property SeasonQtySold() As Double
      Get
        Return _seasonQtySold
      End Get
      Set(ByVal value As Double)

        ' Setting 12 and then 12 again raises once. On the second call _seasonQtySold.Equals(12)
        ' is true, so the whole block is skipped.
        If CObj(_seasonQtySold) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _seasonQtySold.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_seasonQtySold) Is Nothing) Then
          _seasonQtySold = value
          _items = Nothing
            OnPropertyChanged("SeasonQtySold")
        End If
      End Set
    End Property

    Public Overridable Property SeasonNetSales() As Double
      Get
        Return _seasonNetSales
      End Get
      Set(ByVal value As Double)

        If CObj(_seasonNetSales) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _seasonNetSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_seasonNetSales) Is Nothing) Then
          _seasonNetSales = value
          _items = Nothing
            OnPropertyChanged("SeasonNetSales")
        End If
      End Set
    End Property

    Public Overridable Property SeasonSellThrough() As Double
      Get
        Return _seasonSellThrough
      End Get
      Set(ByVal value As Double)

        If CObj(_seasonSellThrough) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _seasonSellThrough.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_seasonSellThrough) Is Nothing) Then
          _seasonSellThrough = value
          _items = Nothing
            OnPropertyChanged("SeasonSellThrough")
        End If
      End Set
    End Property

    Public Overridable Property SeasonAvgSellThrough() As Double
      Get
        Return _seasonAvgSellThrough
      End Get
      Set(ByVal value As Double)

        If CObj(_seasonAvgSellThrough) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _seasonAvgSellThrough.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_seasonAvgSellThrough) Is Nothing) Then
          _seasonAvgSellThrough = value
          _items = Nothing
            OnPropertyChanged("SeasonAvgSellThrough")
        End If
      End Set
    End Property

    Public Overridable Property SeasonGP() As Double
      Get
        Return _seasonGP
      End Get
      Set(ByVal value As Double)

        If CObj(_seasonGP) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _seasonGP.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_seasonGP) Is Nothing) Then
          _seasonGP = value
          _items = Nothing
            OnPropertyChanged("SeasonGP")
        End If
      End Set
    End Property

    Public Overridable Property UnitsSold1st4Weeks() As Double
      Get
        Return _unitsSold1st4Weeks
      End Get
      Set(ByVal value As Double)

        If CObj(_unitsSold1st4Weeks) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _unitsSold1st4Weeks.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_unitsSold1st4Weeks) Is Nothing) Then
          _unitsSold1st4Weeks = value
          _items = Nothing
            OnPropertyChanged("UnitsSold1st4Weeks")
        End If
      End Set
    End Property

    Public Overridable Property UnitsRec1st4Weeks() As Double
      Get
        Return _unitsRec1st4Weeks
      End Get
      Set(ByVal value As Double)

        If CObj(_unitsRec1st4Weeks) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _unitsRec1st4Weeks.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_unitsRec1st4Weeks) Is Nothing) Then
          _unitsRec1st4Weeks = value
          _items = Nothing
            ' This is the last of the 33 setters. A new property needs this same body, plus a
            ' field, a line in every constructor, an Items entry and a PropertyInformation entry.
            OnPropertyChanged("UnitsRec1st4Weeks")
        End If
      End Set
    End Property

    'Default Constructor
    Public Sub New()
    End Sub


    ''' <summary>
    ''' Assigns the fields directly, so no PropertyChanged is raised. _items is still Nothing on a
    ''' new instance, so Items is built from these values on its first read.
    ''' </summary>
    Public Sub New(ByVal brandName As String, ByVal department As String, ByVal category As String, ByVal styleNumber As String, ByVal styleName As String, ByVal colour As String, ByVal season As String, ByVal range As String, ByVal itemCost As Double, ByVal originalRetailPrice As Double, ByVal inputMarkup As Double, ByVal unitsReceived As Double, ByVal storesReceivedIn As Double, ByVal storesSoldIn As Double, ByVal warehouseStockOnHand As Double, ByVal weeksInStore As Double, ByVal weekQtySold As Double, ByVal weekQtySoldLastWeek As Double, ByVal weekQtySoldTwoWeeksAgo As Double, ByVal weekNetSales As Double, ByVal weekClosingSONH As Double, ByVal weeksOfCover As Double, ByVal weekSellThrough As Double, ByVal weekSellThroughLastWeek As Double, ByVal weekSellThroughTwoWeeksAgo As Double, ByVal seasonCurrentPrice As Double, ByVal seasonQtySold As Double, ByVal seasonNetSales As Double, ByVal seasonSellThrough As Double, ByVal seasonAvgSellThrough As Double, ByVal seasonGP As Double, ByVal unitsSold1st4Weeks As Double, ByVal unitsRec1st4Weeks As Double)
      ' Arguments are positional and 25 of them are Double, so a call that swaps two numeric
      ' arguments still compiles and fills the wrong fields. The order here follows the field
      ' declarations, Items and PropertyInformation.
      _brandName = brandName
      _department = department
      _category = category
      _styleNumber = styleNumber
      _styleName = styleName
      _colour = colour
      _season = season
      _range = range
      ' No fallback applies here. Unlike in the loaders, Nothing strings and NaN or negative
      ' numbers are stored exactly as passed.
      _itemCost = itemCost
      _originalRetailPrice = originalRetailPrice
      _inputMarkup = inputMarkup
      _unitsReceived = unitsReceived
      _storesReceivedIn = storesReceivedIn
      _storesSoldIn = storesSoldIn
      _warehouseStockOnHand = warehouseStockOnHand
      _weeksInStore = weeksInStore
      _weekQtySold = weekQtySold
      _weekQtySoldLastWeek = weekQtySoldLastWeek
      _weekQtySoldTwoWeeksAgo = weekQtySoldTwoWeeksAgo
      _weekNetSales = weekNetSales
      _weekClosingSONH = weekClosingSONH
      _weeksOfCover = weeksOfCover
      _weekSellThrough = weekSellThrough
      _weekSellThroughLastWeek = weekSellThroughLastWeek
      _weekSellThroughTwoWeeksAgo = weekSellThroughTwoWeeksAgo
      _seasonCurrentPrice = seasonCurrentPrice
      _seasonQtySold = seasonQtySold
      _seasonNetSales = seasonNetSales
      _seasonSellThrough = seasonSellThrough
      _seasonAvgSellThrough = seasonAvgSellThrough
      _seasonGP = seasonGP
      _unitsSold1st4Weeks = unitsSold1st4Weeks
      _unitsRec1st4Weeks = unitsRec1st4Weeks

    End Sub


    'Value Type Constructor - DataRow
    Public Sub New(ByVal row As DataRow)
      ' Strings pass Nothing and numbers pass Double.MinValue as the third argument. The reader
      ' constructor does the same, the dictionary constructor passes String.Empty for strings, and
      ' the default constructor leaves numbers at 0. A number holding Double.MinValue must be
      ' filtered out before arithmetic: 10 + Double.MinValue is still Double.MinValue, so a single
      ' such record swamps a total.
      _brandName = MxDataUtility.TryGetValueFromRow(Of String)(row, "BrandName", Nothing)
      ' Column names are the property names written as literal strings. Renaming a source column
      ' or a property requires changing this text as well.
      _department = MxDataUtility.TryGetValueFromRow(Of String)(row, "Department", Nothing)
      _category = MxDataUtility.TryGetValueFromRow(Of String)(row, "Category", Nothing)
      _styleNumber = MxDataUtility.TryGetValueFromRow(Of String)(row, "StyleNumber", Nothing)
      _styleName = MxDataUtility.TryGetValueFromRow(Of String)(row, "StyleName", Nothing)
      _colour = MxDataUtility.TryGetValueFromRow(Of String)(row, "Colour", Nothing)
      _season = MxDataUtility.TryGetValueFromRow(Of String)(row, "Season", Nothing)
      _range = MxDataUtility.TryGetValueFromRow(Of String)(row, "Range", Nothing)
      _itemCost = MxDataUtility.TryGetValueFromRow(Of Double)(row, "ItemCost", Double.MinValue)
      _originalRetailPrice = MxDataUtility.TryGetValueFromRow(Of Double)(row, "OriginalRetailPrice", Double.MinValue)
      _inputMarkup = MxDataUtility.TryGetValueFromRow(Of Double)(row, "InputMarkup", Double.MinValue)
      _unitsReceived = MxDataUtility.TryGetValueFromRow(Of Double)(row, "UnitsReceived", Double.MinValue)
      _storesReceivedIn = MxDataUtility.TryGetValueFromRow(Of Double)(row, "StoresReceivedIn", Double.MinValue)
      _storesSoldIn = MxDataUtility.TryGetValueFromRow(Of Double)(row, "StoresSoldIn", Double.MinValue)
      _warehouseStockOnHand = MxDataUtility.TryGetValueFromRow(Of Double)(row, "WarehouseStockOnHand", Double.MinValue)
      _weeksInStore = MxDataUtility.TryGetValueFromRow(Of Double)(row, "WeeksInStore", Double.MinValue)
      _weekQtySold = MxDataUtility.TryGetValueFromRow(Of Double)(row, "WeekQtySold", Double.MinValue)
      _weekQtySoldLastWeek = MxDataUtility.TryGetValueFromRow(Of Double)(row, "WeekQtySoldLastWeek", Double.MinValue)
      _weekQtySoldTwoWeeksAgo = MxDataUtility.TryGetValueFromRow(Of Double)(row, "WeekQtySoldTwoWeeksAgo", Double.MinValue)
      _weekNetSales = MxDataUtility.TryGetValueFromRow(Of Double)(row, "WeekNetSales", Double.MinValue)
      _weekClosingSONH = MxDataUtility.TryGetValueFromRow(Of Double)(row, "WeekClosingSONH", Double.MinValue)
      _weeksOfCover = MxDataUtility.TryGetValueFromRow(Of Double)(row, "WeeksOfCover", Double.MinValue)
      _weekSellThrough = MxDataUtility.TryGetValueFromRow(Of Double)(row, "WeekSellThrough", Double.MinValue)
      _weekSellThroughLastWeek = MxDataUtility.TryGetValueFromRow(Of Double)(row, "WeekSellThroughLastWeek", Double.MinValue)
      _weekSellThroughTwoWeeksAgo = MxDataUtility.TryGetValueFromRow(Of Double)(row, "WeekSellThroughTwoWeeksAgo", Double.MinValue)
      _seasonCurrentPrice = MxDataUtility.TryGetValueFromRow(Of Double)(row, "SeasonCurrentPrice", Double.MinValue)
      _seasonQtySold = MxDataUtility.TryGetValueFromRow(Of Double)(row, "SeasonQtySold", Double.MinValue)
      _seasonNetSales = MxDataUtility.TryGetValueFromRow(Of Double)(row, "SeasonNetSales", Double.MinValue)
      _seasonSellThrough = MxDataUtility.TryGetValueFromRow(Of Double)(row, "SeasonSellThrough", Double.MinValue)
      _seasonAvgSellThrough = MxDataUtility.TryGetValueFromRow(Of Double)(row, "SeasonAvgSellThrough", Double.MinValue)
      _seasonGP = MxDataUtility.TryGetValueFromRow(Of Double)(row, "SeasonGP", Double.MinValue)
      _unitsSold1st4Weeks = MxDataUtility.TryGetValueFromRow(Of Double)(row, "UnitsSold1st4Weeks", Double.MinValue)
      ' A column not named in this list is never read. Adding a property means adding a line here,
      ' in the reader and dictionary constructors and in the copy constructor.
      _unitsRec1st4Weeks = MxDataUtility.TryGetValueFromRow(Of Double)(row, "UnitsRec1st4Weeks", Double.MinValue)

    End Sub


    'Value Type Constructor - DataReader
    Public Sub New(ByVal reader As IDataReader)
      ' This overload always closes the reader after taking one record. It cannot be used while
      ' looping over a multi-row reader; for that, pass False to the other overload.
      Me.New(reader, True)
    End Sub


    ''' <summary>
    ''' Reads only the record the reader is currently on, so the caller positions it first. Fields
    ''' are written directly from the reader, so no change events are raised.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
      ' If any read below throws, execution never reaches the Close at the end. The reader is then
      ' left open for the caller, even when closeAfterRead is True.
      _brandName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "BrandName", Nothing)
      _department = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Department", Nothing)
      _category = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Category", Nothing)
      _styleNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "StyleNumber", Nothing)
      _styleName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "StyleName", Nothing)
      _colour = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Colour", Nothing)
      _season = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Season", Nothing)
      _range = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Range", Nothing)
      _itemCost = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "ItemCost", Double.MinValue)
      _originalRetailPrice = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "OriginalRetailPrice", Double.MinValue)
      _inputMarkup = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "InputMarkup", Double.MinValue)
      _unitsReceived = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "UnitsReceived", Double.MinValue)
      _storesReceivedIn = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "StoresReceivedIn", Double.MinValue)
      _storesSoldIn = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "StoresSoldIn", Double.MinValue)
      _warehouseStockOnHand = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "WarehouseStockOnHand", Double.MinValue)
      _weeksInStore = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "WeeksInStore", Double.MinValue)
      _weekQtySold = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "WeekQtySold", Double.MinValue)
      _weekQtySoldLastWeek = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "WeekQtySoldLastWeek", Double.MinValue)
      _weekQtySoldTwoWeeksAgo = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "WeekQtySoldTwoWeeksAgo", Double.MinValue)
      _weekNetSales = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "WeekNetSales", Double.MinValue)
      _weekClosingSONH = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "WeekClosingSONH", Double.MinValue)
      _weeksOfCover = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "WeeksOfCover", Double.MinValue)
      _weekSellThrough = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "WeekSellThrough", Double.MinValue)
      _weekSellThroughLastWeek = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "WeekSellThroughLastWeek", Double.MinValue)
      _weekSellThroughTwoWeeksAgo = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "WeekSellThroughTwoWeeksAgo", Double.MinValue)
      _seasonCurrentPrice = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "SeasonCurrentPrice", Double.MinValue)
      _seasonQtySold = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "SeasonQtySold", Double.MinValue)
      _seasonNetSales = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "SeasonNetSales", Double.MinValue)
      _seasonSellThrough = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "SeasonSellThrough", Double.MinValue)
      _seasonAvgSellThrough = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "SeasonAvgSellThrough", Double.MinValue)
      _seasonGP = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "SeasonGP", Double.MinValue)
      _unitsSold1st4Weeks = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "UnitsSold1st4Weeks", Double.MinValue)
      ' These are the same 33 names in the same order as the row constructor. Each read passes a
      ' column name, not an ordinal.
      _unitsRec1st4Weeks = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "UnitsRec1st4Weeks", Double.MinValue)

      ' With closeAfterRead False the reader stays open, and whoever owns it must close it.
      If closeAfterRead Then reader.Close()
    End Sub


    'Value Type Constructor - IDictionary
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
      ' Strings pass String.Empty here, not the Nothing used by the row and reader constructors.
      ' The same absent value can therefore load as either, depending on the source. Checks for a
      ' blank string must allow for both.
      _brandName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "BrandName", String.Empty)
      ' A dictionary taken from another instance's Items supplies every key read here, since Items
      ' uses these same 33 names.
      _department = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Department", String.Empty)
      _category = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Category", String.Empty)
      _styleNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "StyleNumber", String.Empty)
      _styleName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "StyleName", String.Empty)
      _colour = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Colour", String.Empty)
      _season = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Season", String.Empty)
      _range = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Range", String.Empty)
      _itemCost = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "ItemCost", Double.MinValue)
      _originalRetailPrice = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "OriginalRetailPrice", Double.MinValue)
      _inputMarkup = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "InputMarkup", Double.MinValue)
      _unitsReceived = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "UnitsReceived", Double.MinValue)
      _storesReceivedIn = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "StoresReceivedIn", Double.MinValue)
      _storesSoldIn = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "StoresSoldIn", Double.MinValue)
      _warehouseStockOnHand = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "WarehouseStockOnHand", Double.MinValue)
      _weeksInStore = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "WeeksInStore", Double.MinValue)
      _weekQtySold = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "WeekQtySold", Double.MinValue)
      _weekQtySoldLastWeek = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "WeekQtySoldLastWeek", Double.MinValue)
      _weekQtySoldTwoWeeksAgo = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "WeekQtySoldTwoWeeksAgo", Double.MinValue)
      _weekNetSales = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "WeekNetSales", Double.MinValue)
      _weekClosingSONH = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "WeekClosingSONH", Double.MinValue)
      _weeksOfCover = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "WeeksOfCover", Double.MinValue)
      _weekSellThrough = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "WeekSellThrough", Double.MinValue)
      _weekSellThroughLastWeek = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "WeekSellThroughLastWeek", Double.MinValue)
      _weekSellThroughTwoWeeksAgo = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "WeekSellThroughTwoWeeksAgo", Double.MinValue)
      _seasonCurrentPrice = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "SeasonCurrentPrice", Double.MinValue)
      _seasonQtySold = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "SeasonQtySold", Double.MinValue)
      _seasonNetSales = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "SeasonNetSales", Double.MinValue)
      _seasonSellThrough = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "SeasonSellThrough", Double.MinValue)
      _seasonAvgSellThrough = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "SeasonAvgSellThrough", Double.MinValue)
      _seasonGP = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "SeasonGP", Double.MinValue)
      _unitsSold1st4Weeks = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "UnitsSold1st4Weeks", Double.MinValue)
      _unitsRec1st4Weeks = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "UnitsRec1st4Weeks", Double.MinValue)

    End Sub


    'Copy Constructor
    Public Sub New(ByVal source As WeeklySellThroughByColour)
      ' Goes through the setters rather than the fields. Each value that differs from a fresh
      ' instance therefore raises OnPropertyChanged and clears _items. A Nothing string or a 0
      ' number raises nothing, because the new field already holds it. The properties are
      ' Overridable, so a derived class's overrides run here before that class's own constructor
      ' body. A Nothing source throws NullReferenceException at this line.
      Me.BrandName = source.BrandName
      ' Worked case: copying Empty into a new instance calls 33 setters, and each raises
      ' PropertyChanged. "" differs from the new instance's Nothing strings, and Double.MinValue
      ' differs from its 0 numbers.
      Me.Department = source.Department
      Me.Category = source.Category
      Me.StyleNumber = source.StyleNumber
      Me.StyleName = source.StyleName
      Me.Colour = source.Colour
      Me.Season = source.Season
      Me.Range = source.Range
      ' Values come from source's properties, not its cache. A caller's writes into source.Items
      ' are not copied, and the new instance builds its own Items on first read.
      Me.ItemCost = source.ItemCost
      Me.OriginalRetailPrice = source.OriginalRetailPrice
      Me.InputMarkup = source.InputMarkup
      Me.UnitsReceived = source.UnitsReceived
      Me.StoresReceivedIn = source.StoresReceivedIn
      Me.StoresSoldIn = source.StoresSoldIn
      Me.WarehouseStockOnHand = source.WarehouseStockOnHand
      Me.WeeksInStore = source.WeeksInStore
      Me.WeekQtySold = source.WeekQtySold
      Me.WeekQtySoldLastWeek = source.WeekQtySoldLastWeek
      Me.WeekQtySoldTwoWeeksAgo = source.WeekQtySoldTwoWeeksAgo
      Me.WeekNetSales = source.WeekNetSales
      Me.WeekClosingSONH = source.WeekClosingSONH
      Me.WeeksOfCover = source.WeeksOfCover
      Me.WeekSellThrough = source.WeekSellThrough
      Me.WeekSellThroughLastWeek = source.WeekSellThroughLastWeek
      Me.WeekSellThroughTwoWeeksAgo = source.WeekSellThroughTwoWeeksAgo
      Me.SeasonCurrentPrice = source.SeasonCurrentPrice
      Me.SeasonQtySold = source.SeasonQtySold
      Me.SeasonNetSales = source.SeasonNetSales
      Me.SeasonSellThrough = source.SeasonSellThrough
      Me.SeasonAvgSellThrough = source.SeasonAvgSellThrough
      Me.SeasonGP = source.SeasonGP
      Me.UnitsSold1st4Weeks = source.UnitsSold1st4Weeks
      ' Nothing here copies _items from source or writes a field directly. Every value passes the
      ' same change test as a caller's assignment.
      Me.UnitsRec1st4Weeks = source.UnitsRec1st4Weeks

    End Sub

#Region "Items Collection"
    ''' <summary>
    ''' Cache behind Items; Nothing means it must be rebuilt on the next read. Each setter resets it
    ''' whenever a value actually changes.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Kept out of XML serialization because it only repeats the property values.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
      Get
        ' Built once and then cached until a setter clears _items. Values are copied from the
        ' fields when the dictionary is built, so writing to it never changes the record. Such
        ' writes stay visible to later callers only until the next effective property change. Keys
        ' are the property names, in the same order as PropertyInformation.
        If _items Is Nothing Then
          ' Created with the default comparer, so keys are case-sensitive. Items("brandname")
          ' throws KeyNotFoundException, while Items("BrandName") succeeds.
          _items = New Dictionary(Of String, Object)
          ' Add throws ArgumentException on a repeated key, so each name may appear only once. The
          ' list holds 33 entries: the eight strings first, then the 25 Doubles.
          _items.Add("BrandName", _brandName)
          _items.Add("Department", _department)
          _items.Add("Category", _category)
          _items.Add("StyleNumber", _styleNumber)
          _items.Add("StyleName", _styleName)
          _items.Add("Colour", _colour)
          _items.Add("Season", _season)
          _items.Add("Range", _range)
          ' Each Double is boxed into the dictionary, and later changes to _itemCost do not reach
          ' that box. This is why setters discard the whole cache rather than patch it.
          _items.Add("ItemCost", _itemCost)
          _items.Add("OriginalRetailPrice", _originalRetailPrice)
          _items.Add("InputMarkup", _inputMarkup)
          _items.Add("UnitsReceived", _unitsReceived)
          _items.Add("StoresReceivedIn", _storesReceivedIn)
          _items.Add("StoresSoldIn", _storesSoldIn)
          _items.Add("WarehouseStockOnHand", _warehouseStockOnHand)
          _items.Add("WeeksInStore", _weeksInStore)
          _items.Add("WeekQtySold", _weekQtySold)
          _items.Add("WeekQtySoldLastWeek", _weekQtySoldLastWeek)
          _items.Add("WeekQtySoldTwoWeeksAgo", _weekQtySoldTwoWeeksAgo)
          _items.Add("WeekNetSales", _weekNetSales)
          _items.Add("WeekClosingSONH", _weekClosingSONH)
          _items.Add("WeeksOfCover", _weeksOfCover)
          _items.Add("WeekSellThrough", _weekSellThrough)
          _items.Add("WeekSellThroughLastWeek", _weekSellThroughLastWeek)
          _items.Add("WeekSellThroughTwoWeeksAgo", _weekSellThroughTwoWeeksAgo)
          _items.Add("SeasonCurrentPrice", _seasonCurrentPrice)
          _items.Add("SeasonQtySold", _seasonQtySold)
          _items.Add("SeasonNetSales", _seasonNetSales)
          _items.Add("SeasonSellThrough", _seasonSellThrough)
          _items.Add("SeasonAvgSellThrough", _seasonAvgSellThrough)
          _items.Add("SeasonGP", _seasonGP)
          _items.Add("UnitsSold1st4Weeks", _unitsSold1st4Weeks)
          _items.Add("UnitsRec1st4Weeks", _unitsRec1st4Weeks)
        End If
        ' Returns the cached dictionary itself, not a copy. Two reads between effective changes
        ' give the same object.
        Return _items
      End Get
    End Property
#End Region

#Region "Empty Property"
    ''' <summary>
    ''' Every call builds or returns a plain WeeklySellThroughByColour. A derived class reaching
    ''' Empty through its own name still gets this base instance.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As WeeklySellThroughByColour
      Get
        ' Created on first access and reused afterwards. Every call returns the same instance, so
        ' a change made through its setters is seen by every later caller of Empty.
        If _empty Is Nothing Then
          ' Built on a local and stored in _empty only after every field is set. On this path
          ' _empty never refers to a half-filled instance.
          Dim emptyInstance As New WeeklySellThroughByColour
          ' Going through the setters raises PropertyChanged on this local instance for all 33
          ' fields, since every value differs from a fresh one. This happens before the instance
          ' is reachable from outside this getter.
          With emptyInstance
          ' Strings use String.Empty, which matches the dictionary constructor's fallback but not
          ' the Nothing passed by the row and reader constructors.
          .BrandName = String.Empty
          .Department = String.Empty
          .Category = String.Empty
          .StyleNumber = String.Empty
          .StyleName = String.Empty
          .Colour = String.Empty
          .Season = String.Empty
          .Range = String.Empty
          ' Numbers use Double.MinValue, the same value all three loading constructors pass for
          ' numbers. A test against Double.MinValue therefore treats Empty's fields and those
          ' fallbacks alike.
          .ItemCost = Double.MinValue
          .OriginalRetailPrice = Double.MinValue
          .InputMarkup = Double.MinValue
          .UnitsReceived = Double.MinValue
          .StoresReceivedIn = Double.MinValue
          .StoresSoldIn = Double.MinValue
          .WarehouseStockOnHand = Double.MinValue
          .WeeksInStore = Double.MinValue
          .WeekQtySold = Double.MinValue
          .WeekQtySoldLastWeek = Double.MinValue
          .WeekQtySoldTwoWeeksAgo = Double.MinValue
          .WeekNetSales = Double.MinValue
          .WeekClosingSONH = Double.MinValue
          .WeeksOfCover = Double.MinValue
          .WeekSellThrough = Double.MinValue
          .WeekSellThroughLastWeek = Double.MinValue
          .WeekSellThroughTwoWeeksAgo = Double.MinValue
          .SeasonCurrentPrice = Double.MinValue
          .SeasonQtySold = Double.MinValue
          .SeasonNetSales = Double.MinValue
          .SeasonSellThrough = Double.MinValue
          .SeasonAvgSellThrough = Double.MinValue
          .SeasonGP = Double.MinValue
          .UnitsSold1st4Weeks = Double.MinValue
          .UnitsRec1st4Weeks = Double.MinValue

          End With
          _empty = emptyInstance
        End If
        Return _empty
      End Get
    End Property
#End Region

    ''' <summary>
    ''' Builds a new collection on every call. Type.GetProperty returns Nothing when no public
    ''' property has the given name, so these strings must change along with any property rename.
    ''' The order matches the Items keys.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
      ' A fresh collection is built on every call, so one caller adding or removing entries does
      ' not affect the next caller.
      Dim pic As New PropertyInfoCollection
      ' Fixed to this type even when the method is called through a derived class name. Properties
      ' a derived class adds are never listed.
      Dim t As Type = GetType(WeeklySellThroughByColour)

      ' This order is also the constructor's parameter order and the Items order, so position i in
      ' all three refers to the same property.
      pic.Add(t.GetProperty("BrandName"))
      pic.Add(t.GetProperty("Department"))
      pic.Add(t.GetProperty("Category"))
      pic.Add(t.GetProperty("StyleNumber"))
      pic.Add(t.GetProperty("StyleName"))
      pic.Add(t.GetProperty("Colour"))
      pic.Add(t.GetProperty("Season"))
      pic.Add(t.GetProperty("Range"))
      ' The first Double property. Entries before it describe String properties, and entries from
      ' here on describe Double ones.
      pic.Add(t.GetProperty("ItemCost"))
      pic.Add(t.GetProperty("OriginalRetailPrice"))
      pic.Add(t.GetProperty("InputMarkup"))
      pic.Add(t.GetProperty("UnitsReceived"))
      pic.Add(t.GetProperty("StoresReceivedIn"))
      pic.Add(t.GetProperty("StoresSoldIn"))
      pic.Add(t.GetProperty("WarehouseStockOnHand"))
      pic.Add(t.GetProperty("WeeksInStore"))
      pic.Add(t.GetProperty("WeekQtySold"))
      pic.Add(t.GetProperty("WeekQtySoldLastWeek"))
      pic.Add(t.GetProperty("WeekQtySoldTwoWeeksAgo"))
      pic.Add(t.GetProperty("WeekNetSales"))
      pic.Add(t.GetProperty("WeekClosingSONH"))
      pic.Add(t.GetProperty("WeeksOfCover"))
      pic.Add(t.GetProperty("WeekSellThrough"))
      pic.Add(t.GetProperty("WeekSellThroughLastWeek"))
      pic.Add(t.GetProperty("WeekSellThroughTwoWeeksAgo"))
      pic.Add(t.GetProperty("SeasonCurrentPrice"))
      pic.Add(t.GetProperty("SeasonQtySold"))
      pic.Add(t.GetProperty("SeasonNetSales"))
      pic.Add(t.GetProperty("SeasonSellThrough"))
      pic.Add(t.GetProperty("SeasonAvgSellThrough"))
      pic.Add(t.GetProperty("SeasonGP"))
      pic.Add(t.GetProperty("UnitsSold1st4Weeks"))
      pic.Add(t.GetProperty("UnitsRec1st4Weeks"))
      ' Holds one entry per Add call above, 33 in all, whatever GetProperty returned for each
      ' name.
      Return pic
    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation, because each loading constructor reads columns
    ''' named exactly as the properties.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
      ' Because this delegates, editing PropertyInformation changes both results. The two lists
      ' stay identical as long as this body is unchanged.
      Return PropertyInformation()
    End Function
End Class
