' Carries one record of 33 named values, eight strings and twenty-five Doubles, and exposes each
' as an overridable property. Each setter stores its value only when it really changes, then
' clears the cached Items dictionary and calls OnPropertyChanged with the property name. Instances
' are filled from a DataRow, an IDataReader, an IDictionary, a full argument list or another
' instance. Only the copy constructor goes through the setters; the others write fields directly
' and raise no notifications. Every source is read by the same 33 names that Items uses as keys
' and PropertyInformation looks up by reflection, so renaming a property means changing it in each
' of those places. Items is rebuilt lazily from the fields, and the shared Empty instance is built
' once on first access and reused afterwards.
Imports System.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data.AdoHelpers
Imports Brinofen.Common.Data
Imports Brinofen.Common.Data.DataHelper
Imports Brinofen.Configuration
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.PropertyInfoCollection

''' <summary>
''' Marked Serializable, so binary serialization copies every instance field, including the _items
''' cache declared further down. The XmlIgnore on Items affects XML serialization only.
''' </summary>
<Serializable()> _
Public Class WeeklySellThroughBySeason
  Inherits EntityBase

#Region " Constructors "

  ''' <summary>
  ''' Leaves every string field Nothing and every Double at 0. Empty differs: it starts from this
  ''' constructor and then sets String.Empty and Double.MinValue through the setters. A public
  ''' parameterless constructor is also what XmlSerializer needs to create instances.
  ''' </summary>
  Public Sub New()

  End Sub

#End Region

#Region " Property Declarations "

  ''' <summary>
  ''' The 33 backing fields are read and written directly by the constructors, by Items and by the
  ''' property accessors. DebuggerBrowsable Never hides each one from debugger windows, so only the
  ''' properties appear there. The order declared here is the order every later list in the class
  ''' follows.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _brandName As String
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
  ''' Every measure is held as a Double, including counts of units and stores, which is why each
  ''' loader asks its helper for Of Double on these columns.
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
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _unitsSold1st4Weeks As Double
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _unitsRec1st4Weeks As Double

#End Region

#Region " Public Properties "

  ''' <summary>
  ''' All properties are Overridable, but Items and the constructors work on the fields directly. An
  ''' override that keeps its value elsewhere would therefore not be reflected in Items or filled by
  ''' the loaders.
  ''' </summary>
  Public Overridable Property BrandName() As String
    Get
      Return _brandName
    End Get
    Set(ByVal value As String)
      ' AndAlso binds tighter than OrElse, so this is three alternatives: Nothing to a value, a
      ' value to a different value, or a value to Nothing. The first alternative short-circuits
      ' the second, so _brandName.Equals is only reached when _brandName is not Nothing. Example:
      ' Nothing to "X" passes the first test, "X" to "X" fails all three and nothing happens, and
      ' "X" to Nothing passes the third.
      If _brandName Is Nothing AndAlso Not value Is Nothing OrElse _
         Not value Is Nothing AndAlso Not _brandName.Equals(value) OrElse _
         value Is Nothing AndAlso Not _brandName Is Nothing Then
        ' The field is written before the cache is cleared and the event is raised. Moving the
        ' event earlier would let handlers read the old value through the property.
        _brandName = value
        ' Items caches boxed copies of the field values, so every successful set must drop the
        ' cache or Items would keep returning old values. The cache is cleared before the event
        ' is raised. A handler that reads Items during PropertyChanged therefore sees the
        ' new values.
        _items = Nothing
        OnPropertyChanged("BrandName")
      End If
    End Set
  End Property


  Public Overridable Property Department() As String
    Get
      Return _department
    End Get
    Set(ByVal value As String)
      ' String.Equals compares ordinally and is case-sensitive. Changing "Abc" to "abc" therefore
      ' counts as a change, clears Items and raises the event.
      If _department Is Nothing AndAlso Not value Is Nothing OrElse _
         Not value Is Nothing AndAlso Not _department.Equals(value) OrElse _
         value Is Nothing AndAlso Not _department Is Nothing Then
        _department = value
        _items = Nothing
        OnPropertyChanged("Department")
      End If
    End Set
  End Property


  Public Overridable Property Category() As String
    Get
      Return _category
    End Get
    Set(ByVal value As String)
      If _category Is Nothing AndAlso Not value Is Nothing OrElse _
         Not value Is Nothing AndAlso Not _category.Equals(value) OrElse _
         value Is Nothing AndAlso Not _category Is Nothing Then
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
      ' Whitespace counts too, because no trimming or normalisation happens before the comparison.
      ' "A100" and "A100 " are different values and trigger a notification.
      If _styleNumber Is Nothing AndAlso Not value Is Nothing OrElse _
         Not value Is Nothing AndAlso Not _styleNumber.Equals(value) OrElse _
         value Is Nothing AndAlso Not _styleNumber Is Nothing Then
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
      If _styleName Is Nothing AndAlso Not value Is Nothing OrElse _
         Not value Is Nothing AndAlso Not _styleName.Equals(value) OrElse _
         value Is Nothing AndAlso Not _styleName Is Nothing Then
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
      ' Nothing and String.Empty are different values here. Setting "" over a Nothing field, as
      ' Empty does for every string, clears Items and raises the event.
      If _colour Is Nothing AndAlso Not value Is Nothing OrElse _
         Not value Is Nothing AndAlso Not _colour.Equals(value) OrElse _
         value Is Nothing AndAlso Not _colour Is Nothing Then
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
      If _season Is Nothing AndAlso Not value Is Nothing OrElse _
         Not value Is Nothing AndAlso Not _season.Equals(value) OrElse _
         value Is Nothing AndAlso Not _season Is Nothing Then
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
      If _range Is Nothing AndAlso Not value Is Nothing OrElse _
         Not value Is Nothing AndAlso Not _range.Equals(value) OrElse _
         value Is Nothing AndAlso Not _range Is Nothing Then
        _range = value
        _items = Nothing
        OnPropertyChanged("Range")
      End If
    End Set
  End Property


  ''' <summary>
  ''' Numeric properties reuse the string pattern, but CObj boxes the Double into an object that is
  ''' never Nothing. The first and third alternatives are therefore always false, and only the
  ''' Equals test decides whether the value is stored.
  ''' </summary>
  Public Overridable Property ItemCost() As Double
    Get
      Return _itemCost
    End Get
    Set(ByVal value As Double)
      If CObj(_itemCost) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
         Not CObj(value) Is Nothing AndAlso Not _itemCost.Equals(value) OrElse _
         CObj(value) Is Nothing AndAlso Not CObj(_itemCost) Is Nothing Then
        ' Example: with _itemCost at 12.5, assigning 12.5 leaves the field, the cache and the
        ' listeners untouched. Assigning 13 stores 13, drops Items and raises ItemCost.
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
      ' Double.Equals treats NaN as equal to NaN, so assigning NaN to a field that already holds
      ' NaN raises nothing, even though the = operator would say NaN = NaN is False.
      If CObj(_originalRetailPrice) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
         Not CObj(value) Is Nothing AndAlso Not _originalRetailPrice.Equals(value) OrElse _
         CObj(value) Is Nothing AndAlso Not CObj(_originalRetailPrice) Is Nothing Then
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
      ' Double.Equals also treats 0.0 and -0.0 as equal. Switching between them stores nothing and
      ' raises no event, and the field keeps its previous sign.
      If CObj(_inputMarkup) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
         Not CObj(value) Is Nothing AndAlso Not _inputMarkup.Equals(value) OrElse _
         CObj(value) Is Nothing AndAlso Not CObj(_inputMarkup) Is Nothing Then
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
      If CObj(_unitsReceived) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
         Not CObj(value) Is Nothing AndAlso Not _unitsReceived.Equals(value) OrElse _
         CObj(value) Is Nothing AndAlso Not CObj(_unitsReceived) Is Nothing Then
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
      If CObj(_storesReceivedIn) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
         Not CObj(value) Is Nothing AndAlso Not _storesReceivedIn.Equals(value) OrElse _
         CObj(value) Is Nothing AndAlso Not CObj(_storesReceivedIn) Is Nothing Then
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
      If CObj(_storesSoldIn) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
         Not CObj(value) Is Nothing AndAlso Not _storesSoldIn.Equals(value) OrElse _
         CObj(value) Is Nothing AndAlso Not CObj(_storesSoldIn) Is Nothing Then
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
      If CObj(_warehouseStockOnHand) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
         Not CObj(value) Is Nothing AndAlso Not _warehouseStockOnHand.Equals(value) OrElse _
         CObj(value) Is Nothing AndAlso Not CObj(_warehouseStockOnHand) Is Nothing Then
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
      If CObj(_weeksInStore) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
         Not CObj(value) Is Nothing AndAlso Not _weeksInStore.Equals(value) OrElse _
         CObj(value) Is Nothing AndAlso Not CObj(_weeksInStore) Is Nothing Then
        ' No numeric setter checks ranges. Negative values, Double.MinValue and infinities are
        ' stored like any other value, and only an exactly equal value is skipped.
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
      If CObj(_weekQtySold) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
         Not CObj(value) Is Nothing AndAlso Not _weekQtySold.Equals(value) OrElse _
         CObj(value) Is Nothing AndAlso Not CObj(_weekQtySold) Is Nothing Then
        _weekQtySold = value
        _items = Nothing
        OnPropertyChanged("WeekQtySold")
      End If
    End Set
  End Property


  Public Overridable Property WeekQtySoldLastWeek() As Double
    Get
      Return _weekQtySoldLastWeek
    End Get
    Set(ByVal value As Double)
      If CObj(_weekQtySoldLastWeek) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
         Not CObj(value) Is Nothing AndAlso Not _weekQtySoldLastWeek.Equals(value) OrElse _
         CObj(value) Is Nothing AndAlso Not CObj(_weekQtySoldLastWeek) Is Nothing Then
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
      If CObj(_weekQtySoldTwoWeeksAgo) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
         Not CObj(value) Is Nothing AndAlso Not _weekQtySoldTwoWeeksAgo.Equals(value) OrElse _
         CObj(value) Is Nothing AndAlso Not CObj(_weekQtySoldTwoWeeksAgo) Is Nothing Then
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
      If CObj(_weekNetSales) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
         Not CObj(value) Is Nothing AndAlso Not _weekNetSales.Equals(value) OrElse _
         CObj(value) Is Nothing AndAlso Not CObj(_weekNetSales) Is Nothing Then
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
      ' The comparison has no tolerance: 2.0 and 2.0000000001 are different, so recalculated
      ' values that differ only by rounding still clear Items and notify listeners.
      If CObj(_weekClosingSONH) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
         Not CObj(value) Is Nothing AndAlso Not _weekClosingSONH.Equals(value) OrElse _
         CObj(value) Is Nothing AndAlso Not CObj(_weekClosingSONH) Is Nothing Then
        _weekClosingSONH = value
        _items = Nothing
        OnPropertyChanged("WeekClosingSONH")
      End If
    End Set
  End Property


  Public Overridable Property WeeksOfCover() As Double
    Get
      Return _weeksOfCover
    End Get
    Set(ByVal value As Double)
      If CObj(_weeksOfCover) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
         Not CObj(value) Is Nothing AndAlso Not _weeksOfCover.Equals(value) OrElse _
         CObj(value) Is Nothing AndAlso Not CObj(_weeksOfCover) Is Nothing Then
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
      If CObj(_weekSellThrough) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
         Not CObj(value) Is Nothing AndAlso Not _weekSellThrough.Equals(value) OrElse _
         CObj(value) Is Nothing AndAlso Not CObj(_weekSellThrough) Is Nothing Then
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
      If CObj(_weekSellThroughLastWeek) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
         Not CObj(value) Is Nothing AndAlso Not _weekSellThroughLastWeek.Equals(value) OrElse _
         CObj(value) Is Nothing AndAlso Not CObj(_weekSellThroughLastWeek) Is Nothing Then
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
      If CObj(_weekSellThroughTwoWeeksAgo) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
         Not CObj(value) Is Nothing AndAlso Not _weekSellThroughTwoWeeksAgo.Equals(value) OrElse _
         CObj(value) Is Nothing AndAlso Not CObj(_weekSellThroughTwoWeeksAgo) Is Nothing Then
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
      If CObj(_seasonCurrentPrice) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
         Not CObj(value) Is Nothing AndAlso Not _seasonCurrentPrice.Equals(value) OrElse _
         CObj(value) Is Nothing AndAlso Not CObj(_seasonCurrentPrice) Is Nothing Then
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
      If CObj(_seasonQtySold) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
         Not CObj(value) Is Nothing AndAlso Not _seasonQtySold.Equals(value) OrElse _
         CObj(value) Is Nothing AndAlso Not CObj(_seasonQtySold) Is Nothing Then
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
      If CObj(_seasonNetSales) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
         Not CObj(value) Is Nothing AndAlso Not _seasonNetSales.Equals(value) OrElse _
         CObj(value) Is Nothing AndAlso Not CObj(_seasonNetSales) Is Nothing Then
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
      If CObj(_seasonSellThrough) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
         Not CObj(value) Is Nothing AndAlso Not _seasonSellThrough.Equals(value) OrElse _
         CObj(value) Is Nothing AndAlso Not CObj(_seasonSellThrough) Is Nothing Then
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
      If CObj(_seasonAvgSellThrough) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
         Not CObj(value) Is Nothing AndAlso Not _seasonAvgSellThrough.Equals(value) OrElse _
         CObj(value) Is Nothing AndAlso Not CObj(_seasonAvgSellThrough) Is Nothing Then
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
      If CObj(_seasonGP) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
         Not CObj(value) Is Nothing AndAlso Not _seasonGP.Equals(value) OrElse _
         CObj(value) Is Nothing AndAlso Not CObj(_seasonGP) Is Nothing Then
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
      If CObj(_unitsSold1st4Weeks) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
         Not CObj(value) Is Nothing AndAlso Not _unitsSold1st4Weeks.Equals(value) OrElse _
         CObj(value) Is Nothing AndAlso Not CObj(_unitsSold1st4Weeks) Is Nothing Then
        _unitsSold1st4Weeks = value
        _items = Nothing
        OnPropertyChanged("UnitsSold1st4Weeks")
      End If
    End Set
  End Property


  ''' <summary>
  ''' The last of the 33 properties. A new property needs a field, this accessor pattern, a slot in
  ''' each constructor, an Items entry and a PropertyInformation line, all under the same name.
  ''' </summary>
  Public Overridable Property UnitsRec1st4Weeks() As Double
    Get
      Return _unitsRec1st4Weeks
    End Get
    Set(ByVal value As Double)
      If CObj(_unitsRec1st4Weeks) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
         Not CObj(value) Is Nothing AndAlso Not _unitsRec1st4Weeks.Equals(value) OrElse _
         CObj(value) Is Nothing AndAlso Not CObj(_unitsRec1st4Weeks) Is Nothing Then
        _unitsRec1st4Weeks = value
        _items = Nothing
        OnPropertyChanged("UnitsRec1st4Weeks")
      End If
    End Set
  End Property


#End Region

#Region " Constructors "
  ''' <summary>
  ''' Assigns every field straight from its argument without going through the setters, so no change
  ''' events are raised. The Items cache is still Nothing on a new object and needs no clearing.
  ''' Arguments are positional in field order, and 25 of them share the Double type, so two numeric
  ''' arguments passed in swapped order still compile.
  ''' </summary>
  Public Sub New(ByVal brandName As String, _
           ByVal department As String, _
           ByVal category As String, _
           ByVal styleNumber As String, _
           ByVal styleName As String, _
           ByVal colour As String, _
           ByVal season As String, _
           ByVal range As String, _
           ByVal itemCost As Double, _
           ByVal originalRetailPrice As Double, _
           ByVal inputMarkup As Double, _
           ByVal unitsReceived As Double, _
           ByVal storesReceivedIn As Double, _
           ByVal storesSoldIn As Double, _
           ByVal warehouseStockOnHand As Double, _
           ByVal weeksInStore As Double, _
           ByVal weekQtySold As Double, _
           ByVal weekQtySoldLastWeek As Double, _
           ByVal weekQtySoldTwoWeeksAgo As Double, _
           ByVal weekNetSales As Double, _
           ByVal weekClosingSONH As Double, _
           ByVal weeksOfCover As Double, _
           ByVal weekSellThrough As Double, _
           ByVal weekSellThroughLastWeek As Double, _
           ByVal weekSellThroughTwoWeeksAgo As Double, _
           ByVal seasonCurrentPrice As Double, _
           ByVal seasonQtySold As Double, _
           ByVal seasonNetSales As Double, _
           ByVal seasonSellThrough As Double, _
           ByVal seasonAvgSellThrough As Double, _
           ByVal seasonGP As Double, _
           ByVal unitsSold1st4Weeks As Double, _
           ByVal unitsRec1st4Weeks As Double)

    ' Other constructors reach the base constructor implicitly. Here it is written out, and in
    ' every case base initialisation finishes before any field below is assigned.
    MyBase.New()

    ' Values are stored exactly as given, Nothing included, with no trimming or validation of any
    ' string or number.
    _brandName = brandName
    _department = department
    _category = category
    _styleNumber = styleNumber
    _styleName = styleName
    _colour = colour
    _season = season
    _range = range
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
    ' Once every field is set, the first read of Items builds its snapshot from these values.
    _unitsRec1st4Weeks = unitsRec1st4Weeks

  End Sub

  ''' <summary>
  ''' Fills each field from the column with the same name as its property, through
  ''' TryGetValueFromRow. The helper's third argument is Nothing for strings and Double.MinValue for
  ''' numbers. Fields are written directly, so no change events fire.
  ''' </summary>
  Public Sub New(ByVal row As DataRow)
    _brandName = TryGetValueFromRow(Of String)(row, "BrandName", Nothing)
    _department = TryGetValueFromRow(Of String)(row, "Department", Nothing)
    _category = TryGetValueFromRow(Of String)(row, "Category", Nothing)
    _styleNumber = TryGetValueFromRow(Of String)(row, "StyleNumber", Nothing)
    _styleName = TryGetValueFromRow(Of String)(row, "StyleName", Nothing)
    _colour = TryGetValueFromRow(Of String)(row, "Colour", Nothing)
    _season = TryGetValueFromRow(Of String)(row, "Season", Nothing)
    _range = TryGetValueFromRow(Of String)(row, "Range", Nothing)
    ' The numeric third argument matches the value Empty assigns to every Double. The string third
    ' argument, Nothing, differs from Empty's String.Empty.
    _itemCost = TryGetValueFromRow(Of Double)(row, "ItemCost", Double.MinValue)
    _originalRetailPrice = TryGetValueFromRow(Of Double)(row, "OriginalRetailPrice", Double.MinValue)
    _inputMarkup = TryGetValueFromRow(Of Double)(row, "InputMarkup", Double.MinValue)
    _unitsReceived = TryGetValueFromRow(Of Double)(row, "UnitsReceived", Double.MinValue)
    _storesReceivedIn = TryGetValueFromRow(Of Double)(row, "StoresReceivedIn", Double.MinValue)
    _storesSoldIn = TryGetValueFromRow(Of Double)(row, "StoresSoldIn", Double.MinValue)
    _warehouseStockOnHand = TryGetValueFromRow(Of Double)(row, "WarehouseStockOnHand", Double.MinValue)
    _weeksInStore = TryGetValueFromRow(Of Double)(row, "WeeksInStore", Double.MinValue)
    _weekQtySold = TryGetValueFromRow(Of Double)(row, "WeekQtySold", Double.MinValue)
    _weekQtySoldLastWeek = TryGetValueFromRow(Of Double)(row, "WeekQtySoldLastWeek", Double.MinValue)
    _weekQtySoldTwoWeeksAgo = TryGetValueFromRow(Of Double)(row, "WeekQtySoldTwoWeeksAgo", Double.MinValue)
    _weekNetSales = TryGetValueFromRow(Of Double)(row, "WeekNetSales", Double.MinValue)
    _weekClosingSONH = TryGetValueFromRow(Of Double)(row, "WeekClosingSONH", Double.MinValue)
    _weeksOfCover = TryGetValueFromRow(Of Double)(row, "WeeksOfCover", Double.MinValue)
    _weekSellThrough = TryGetValueFromRow(Of Double)(row, "WeekSellThrough", Double.MinValue)
    _weekSellThroughLastWeek = TryGetValueFromRow(Of Double)(row, "WeekSellThroughLastWeek", Double.MinValue)
    _weekSellThroughTwoWeeksAgo = TryGetValueFromRow(Of Double)(row, "WeekSellThroughTwoWeeksAgo", Double.MinValue)
    _seasonCurrentPrice = TryGetValueFromRow(Of Double)(row, "SeasonCurrentPrice", Double.MinValue)
    _seasonQtySold = TryGetValueFromRow(Of Double)(row, "SeasonQtySold", Double.MinValue)
    _seasonNetSales = TryGetValueFromRow(Of Double)(row, "SeasonNetSales", Double.MinValue)
    _seasonSellThrough = TryGetValueFromRow(Of Double)(row, "SeasonSellThrough", Double.MinValue)
    _seasonAvgSellThrough = TryGetValueFromRow(Of Double)(row, "SeasonAvgSellThrough", Double.MinValue)
    _seasonGP = TryGetValueFromRow(Of Double)(row, "SeasonGP", Double.MinValue)
    _unitsSold1st4Weeks = TryGetValueFromRow(Of Double)(row, "UnitsSold1st4Weeks", Double.MinValue)
    _unitsRec1st4Weeks = TryGetValueFromRow(Of Double)(row, "UnitsRec1st4Weeks", Double.MinValue)

  End Sub

  ''' <summary>
  ''' Delegates with closeAfterRead set to True, so this overload closes the reader after reading
  ''' one record. A caller looping over several rows must use the two-argument form and pass False.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Reads each column by property name through TryGetValueFromReader. It uses the same third
  ''' arguments as the DataRow constructor, Nothing for strings and Double.MinValue for numbers, and
  ''' writes fields directly without events.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    _brandName = TryGetValueFromReader(Of String)(reader, "BrandName", Nothing)
    _department = TryGetValueFromReader(Of String)(reader, "Department", Nothing)
    _category = TryGetValueFromReader(Of String)(reader, "Category", Nothing)
    _styleNumber = TryGetValueFromReader(Of String)(reader, "StyleNumber", Nothing)
    _styleName = TryGetValueFromReader(Of String)(reader, "StyleName", Nothing)
    _colour = TryGetValueFromReader(Of String)(reader, "Colour", Nothing)
    _season = TryGetValueFromReader(Of String)(reader, "Season", Nothing)
    _range = TryGetValueFromReader(Of String)(reader, "Range", Nothing)
    _itemCost = TryGetValueFromReader(Of Double)(reader, "ItemCost", Double.MinValue)
    _originalRetailPrice = TryGetValueFromReader(Of Double)(reader, "OriginalRetailPrice", Double.MinValue)
    _inputMarkup = TryGetValueFromReader(Of Double)(reader, "InputMarkup", Double.MinValue)
    _unitsReceived = TryGetValueFromReader(Of Double)(reader, "UnitsReceived", Double.MinValue)
    _storesReceivedIn = TryGetValueFromReader(Of Double)(reader, "StoresReceivedIn", Double.MinValue)
    _storesSoldIn = TryGetValueFromReader(Of Double)(reader, "StoresSoldIn", Double.MinValue)
    _warehouseStockOnHand = TryGetValueFromReader(Of Double)(reader, "WarehouseStockOnHand", Double.MinValue)
    _weeksInStore = TryGetValueFromReader(Of Double)(reader, "WeeksInStore", Double.MinValue)
    _weekQtySold = TryGetValueFromReader(Of Double)(reader, "WeekQtySold", Double.MinValue)
    _weekQtySoldLastWeek = TryGetValueFromReader(Of Double)(reader, "WeekQtySoldLastWeek", Double.MinValue)
    _weekQtySoldTwoWeeksAgo = TryGetValueFromReader(Of Double)(reader, "WeekQtySoldTwoWeeksAgo", Double.MinValue)
    _weekNetSales = TryGetValueFromReader(Of Double)(reader, "WeekNetSales", Double.MinValue)
    _weekClosingSONH = TryGetValueFromReader(Of Double)(reader, "WeekClosingSONH", Double.MinValue)
    _weeksOfCover = TryGetValueFromReader(Of Double)(reader, "WeeksOfCover", Double.MinValue)
    _weekSellThrough = TryGetValueFromReader(Of Double)(reader, "WeekSellThrough", Double.MinValue)
    _weekSellThroughLastWeek = TryGetValueFromReader(Of Double)(reader, "WeekSellThroughLastWeek", Double.MinValue)
    _weekSellThroughTwoWeeksAgo = TryGetValueFromReader(Of Double)(reader, "WeekSellThroughTwoWeeksAgo", Double.MinValue)
    _seasonCurrentPrice = TryGetValueFromReader(Of Double)(reader, "SeasonCurrentPrice", Double.MinValue)
    _seasonQtySold = TryGetValueFromReader(Of Double)(reader, "SeasonQtySold", Double.MinValue)
    _seasonNetSales = TryGetValueFromReader(Of Double)(reader, "SeasonNetSales", Double.MinValue)
    _seasonSellThrough = TryGetValueFromReader(Of Double)(reader, "SeasonSellThrough", Double.MinValue)
    _seasonAvgSellThrough = TryGetValueFromReader(Of Double)(reader, "SeasonAvgSellThrough", Double.MinValue)
    _seasonGP = TryGetValueFromReader(Of Double)(reader, "SeasonGP", Double.MinValue)
    _unitsSold1st4Weeks = TryGetValueFromReader(Of Double)(reader, "UnitsSold1st4Weeks", Double.MinValue)
    _unitsRec1st4Weeks = TryGetValueFromReader(Of Double)(reader, "UnitsRec1st4Weeks", Double.MinValue)

    ' Close is reached only after all 33 reads return. If a read throws, control leaves before
    ' this point and closing the reader falls to the caller. With closeAfterRead False, the reader
    ' is always left open.
    If closeAfterRead Then
      reader.Close()
    End If
  End Sub

  ''' <summary>
  ''' Unlike the row and reader constructors, this one passes String.Empty rather than Nothing as
  ''' the string third argument. Code that tests these strings for Nothing can therefore behave
  ''' differently depending on which constructor built the object. The keys are the same property
  ''' names used throughout the class.
  ''' </summary>
  Public Sub New(ByVal dictionary As IDictionary)
    _brandName = TryGetValueFromDictionary(Of String)(dictionary, "BrandName", String.Empty)
    _department = TryGetValueFromDictionary(Of String)(dictionary, "Department", String.Empty)
    _category = TryGetValueFromDictionary(Of String)(dictionary, "Category", String.Empty)
    _styleNumber = TryGetValueFromDictionary(Of String)(dictionary, "StyleNumber", String.Empty)
    _styleName = TryGetValueFromDictionary(Of String)(dictionary, "StyleName", String.Empty)
    _colour = TryGetValueFromDictionary(Of String)(dictionary, "Colour", String.Empty)
    _season = TryGetValueFromDictionary(Of String)(dictionary, "Season", String.Empty)
    _range = TryGetValueFromDictionary(Of String)(dictionary, "Range", String.Empty)
    _itemCost = TryGetValueFromDictionary(Of Double)(dictionary, "ItemCost", Double.MinValue)
    _originalRetailPrice = TryGetValueFromDictionary(Of Double)(dictionary, "OriginalRetailPrice", Double.MinValue)
    _inputMarkup = TryGetValueFromDictionary(Of Double)(dictionary, "InputMarkup", Double.MinValue)
    _unitsReceived = TryGetValueFromDictionary(Of Double)(dictionary, "UnitsReceived", Double.MinValue)
    _storesReceivedIn = TryGetValueFromDictionary(Of Double)(dictionary, "StoresReceivedIn", Double.MinValue)
    _storesSoldIn = TryGetValueFromDictionary(Of Double)(dictionary, "StoresSoldIn", Double.MinValue)
    _warehouseStockOnHand = TryGetValueFromDictionary(Of Double)(dictionary, "WarehouseStockOnHand", Double.MinValue)
    _weeksInStore = TryGetValueFromDictionary(Of Double)(dictionary, "WeeksInStore", Double.MinValue)
    _weekQtySold = TryGetValueFromDictionary(Of Double)(dictionary, "WeekQtySold", Double.MinValue)
    _weekQtySoldLastWeek = TryGetValueFromDictionary(Of Double)(dictionary, "WeekQtySoldLastWeek", Double.MinValue)
    _weekQtySoldTwoWeeksAgo = TryGetValueFromDictionary(Of Double)(dictionary, "WeekQtySoldTwoWeeksAgo", Double.MinValue)
    _weekNetSales = TryGetValueFromDictionary(Of Double)(dictionary, "WeekNetSales", Double.MinValue)
    _weekClosingSONH = TryGetValueFromDictionary(Of Double)(dictionary, "WeekClosingSONH", Double.MinValue)
    _weeksOfCover = TryGetValueFromDictionary(Of Double)(dictionary, "WeeksOfCover", Double.MinValue)
    _weekSellThrough = TryGetValueFromDictionary(Of Double)(dictionary, "WeekSellThrough", Double.MinValue)
    _weekSellThroughLastWeek = TryGetValueFromDictionary(Of Double)(dictionary, "WeekSellThroughLastWeek", Double.MinValue)
    _weekSellThroughTwoWeeksAgo = TryGetValueFromDictionary(Of Double)(dictionary, "WeekSellThroughTwoWeeksAgo", Double.MinValue)
    _seasonCurrentPrice = TryGetValueFromDictionary(Of Double)(dictionary, "SeasonCurrentPrice", Double.MinValue)
    _seasonQtySold = TryGetValueFromDictionary(Of Double)(dictionary, "SeasonQtySold", Double.MinValue)
    _seasonNetSales = TryGetValueFromDictionary(Of Double)(dictionary, "SeasonNetSales", Double.MinValue)
    _seasonSellThrough = TryGetValueFromDictionary(Of Double)(dictionary, "SeasonSellThrough", Double.MinValue)
    _seasonAvgSellThrough = TryGetValueFromDictionary(Of Double)(dictionary, "SeasonAvgSellThrough", Double.MinValue)
    _seasonGP = TryGetValueFromDictionary(Of Double)(dictionary, "SeasonGP", Double.MinValue)
    _unitsSold1st4Weeks = TryGetValueFromDictionary(Of Double)(dictionary, "UnitsSold1st4Weeks", Double.MinValue)
    _unitsRec1st4Weeks = TryGetValueFromDictionary(Of Double)(dictionary, "UnitsRec1st4Weeks", Double.MinValue)

  End Sub

  ''' <summary>
  ''' The only constructor that goes through the setters. Each setter compares against the fresh
  ''' defaults, Nothing and 0, so OnPropertyChanged runs during construction for every property
  ''' whose source value differs. Copying an ItemCost of 0 raises nothing, while copying 4.2 raises
  ''' ItemCost. A source of Nothing throws NullReferenceException at the first read.
  ''' </summary>
  Public Sub New(ByVal source As WeeklySellThroughBySeason)

    ' Strings are immutable and Doubles are values, so copying each property yields an independent
    ' object. The source's Items cache is not shared, and the copy builds its own on demand.
    Me.BrandName = source.BrandName
    Me.Department = source.Department
    Me.Category = source.Category
    Me.StyleNumber = source.StyleNumber
    Me.StyleName = source.StyleName
    Me.Colour = source.Colour
    Me.Season = source.Season
    Me.Range = source.Range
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
    Me.UnitsRec1st4Weeks = source.UnitsRec1st4Weeks

  End Sub
#End Region

#Region " Accessor Overrides "

  ''' <summary>
  ''' Lazy cache behind Items, where Nothing means it must be rebuilt. Every setter resets it, and
  ''' constructors leave it at its default of Nothing.
  ''' </summary>
  Private _items As Dictionary(Of String, Object)

  ''' <summary>
  ''' XmlIgnore keeps Items out of XML serialization. XmlSerializer cannot handle a Dictionary, so
  ''' serializing this type to XML depends on the attribute.
  ''' </summary>
  <Xml.Serialization.XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
    Get
      ' The dictionary is built on the first read after construction or after any setter. Until
      ' the next setter runs, every read returns the same instance. Entries a caller adds or
      ' changes alter that shared instance, never reach the fields, and are lost at the next
      ' setter call.
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)

        ' Values are snapshots of the fields at build time, keyed by property name, and strings
        ' still Nothing are stored as Nothing values. Dictionary.Add throws ArgumentException on a
        ' repeated key, so each name may appear only once.
        _items.Add("BrandName", _brandName)
        _items.Add("Department", _department)
        _items.Add("Category", _category)
        _items.Add("StyleNumber", _styleNumber)
        _items.Add("StyleName", _styleName)
        _items.Add("Colour", _colour)
        _items.Add("Season", _season)
        _items.Add("Range", _range)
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
        ' The Add calls follow field order, but a Dictionary does not guarantee enumeration order.
        ' Consumers should look entries up by key.
        _items.Add("UnitsRec1st4Weeks", _unitsRec1st4Weeks)
      End If

      Return _items
    End Get
  End Property

  '''<summary>
  ''' This is a helper function for creating an empty object.
  ''' It is provided as shorthand for calling "new" and passing in the primary key value of the empty object.
  ''' The static Empty property allows for something like the following: 
  ''' If someObject = SomeObject.Empty
  ''' instead of hardcoding a value like this:
  ''' If someObject = 0
  '''</summary>
  Public Shared ReadOnly Property Empty() As WeeklySellThroughBySeason
    Get
      ' Created on the first read and kept in the shared _empty field. Every later call returns
      ' the same object for the life of the application domain.
      If _empty Is Nothing Then
        ' Built with the parameterless constructor and then filled through the setters. Every
        ' value below differs from that constructor's defaults, so each setter fires
        ' OnPropertyChanged on this still-private instance before it is stored.
        Dim emptyInstance As New WeeklySellThroughBySeason()
        With emptyInstance
          ' Strings become String.Empty. This matches the dictionary constructor's string third
          ' argument but not the Nothing used by the row and reader constructors.
          .BrandName = String.Empty
          .Department = String.Empty
          .Category = String.Empty
          .StyleNumber = String.Empty
          .StyleName = String.Empty
          .Colour = String.Empty
          .Season = String.Empty
          .Range = String.Empty
          ' Every numeric property is set to Double.MinValue, the same third argument the row,
          ' reader and dictionary constructors pass for numbers.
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
        ' The instance is stored only after all 33 values are set. It is returned by reference and
        ' stays mutable, so assigning a property on Empty changes it for every caller.
        _empty = emptyInstance
      End If

      Return _empty
    End Get
  End Property

  ''' <summary>
  ''' Shared backing for Empty, one for the whole type rather than one per instance. It stays
  ''' Nothing until Empty is first read.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private Shared _empty As WeeklySellThroughBySeason

#End Region

#Region " Property Information "

  ''' <summary>
  ''' Builds a new collection on each call, listing the 33 public properties in field order. Each
  ''' property is found by name through reflection, so callers can change the returned collection
  ''' without affecting later calls.
  ''' </summary>
  Public Overloads Shared Function PropertyInformation() As PropertyInfoCollection

    Dim pc As New PropertyInfoCollection
    ' The type is fixed to this class, so calling this through a derived type still lists only
    ' these 33 properties.
    Dim t As Type = GetType(WeeklySellThroughBySeason)

    ' Type.GetProperty returns Nothing when no public property has the given name. A renamed
    ' property must be renamed here too, or Add receives Nothing.
    pc.Add(t.GetProperty("BrandName"))
    pc.Add(t.GetProperty("Department"))
    pc.Add(t.GetProperty("Category"))
    pc.Add(t.GetProperty("StyleNumber"))
    pc.Add(t.GetProperty("StyleName"))
    pc.Add(t.GetProperty("Colour"))
    pc.Add(t.GetProperty("Season"))
    pc.Add(t.GetProperty("Range"))
    pc.Add(t.GetProperty("ItemCost"))
    pc.Add(t.GetProperty("OriginalRetailPrice"))
    pc.Add(t.GetProperty("InputMarkup"))
    pc.Add(t.GetProperty("UnitsReceived"))
    pc.Add(t.GetProperty("StoresReceivedIn"))
    pc.Add(t.GetProperty("StoresSoldIn"))
    pc.Add(t.GetProperty("WarehouseStockOnHand"))
    pc.Add(t.GetProperty("WeeksInStore"))
    pc.Add(t.GetProperty("WeekQtySold"))
    pc.Add(t.GetProperty("WeekQtySoldLastWeek"))
    pc.Add(t.GetProperty("WeekQtySoldTwoWeeksAgo"))
    pc.Add(t.GetProperty("WeekNetSales"))
    pc.Add(t.GetProperty("WeekClosingSONH"))
    pc.Add(t.GetProperty("WeeksOfCover"))
    pc.Add(t.GetProperty("WeekSellThrough"))
    pc.Add(t.GetProperty("WeekSellThroughLastWeek"))
    pc.Add(t.GetProperty("WeekSellThroughTwoWeeksAgo"))
    pc.Add(t.GetProperty("SeasonCurrentPrice"))
    pc.Add(t.GetProperty("SeasonQtySold"))
    pc.Add(t.GetProperty("SeasonNetSales"))
    pc.Add(t.GetProperty("SeasonSellThrough"))
    pc.Add(t.GetProperty("SeasonAvgSellThrough"))
    pc.Add(t.GetProperty("SeasonGP"))
    pc.Add(t.GetProperty("UnitsSold1st4Weeks"))
    pc.Add(t.GetProperty("UnitsRec1st4Weeks"))


    Return pc

  End Function

  ''' <summary>
  ''' Delegates to PropertyInformation, so both return the same 33 properties in the same order.
  ''' Each call gets a freshly built collection.
  ''' </summary>
  Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    Return WeeklySellThroughBySeason.PropertyInformation()
  End Function

#End Region


End Class
