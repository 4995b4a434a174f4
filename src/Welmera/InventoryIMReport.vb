Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Namespace Welmera
  ''' <summary>
  ''' Class to hold a value
  ''' </summary>
  <Serializable()> _
  Public Class InventoryIMReport
    Inherits Brinofen.Common.Domain.EntityBase

#Region " Constructors "

    ''' <summary>
    ''' Holds one row of the store or region summary. Constructors assign fields directly, so
    ''' loading never raises PropertyChanged. Each setter raises it only on a real change and clears
    ''' the cached Items dictionary so the next read rebuilds it.
    ''' </summary>
    Public Sub New()
        ' The base constructor runs first. Every field then keeps its .NET default until a caller
        ' sets it: strings are Nothing, numbers are 0 and dates are DateTime.MinValue. These
        ' defaults are not the MinValue and DATETIME_NULL markers that the other constructors use.
        ' Code that tests for "absent" therefore gets a different answer for an instance made
        ' here.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Many adjacent parameters share a type, so two swapped arguments still compile; check call
    ''' sites against this order when adding a field.
    ''' </summary>
    Public Sub New(ByVal reportLevel As String,
                   ByVal reportLevelName As String,
                   ByVal entityId As Int64,
                   ByVal entity1 As String,
                   ByVal entity2 As String,
                   ByVal entity3 As String,
                   ByVal entity4 As String,
                   ByVal storeNumber As String,
                   ByVal areaManager As String,
                   ByVal sales As Decimal,
                   ByVal foodSales As Decimal,
                   ByVal foodMarkout As Decimal,
                   ByVal storeLevel As Int32,
                   ByVal storeDays As Int32,
                   ByVal storeClosedDays As Int32,
                   ByVal supplyOrder As Int32,
                   ByVal supplyOrderCreditNotes As Int32,
                   ByVal supplyOrderAutoReceive As Int32,
                   ByVal supplyOrderAutoSubmit As Int32,
                   ByVal supplyOrderDeclined As Int32,
                   ByVal supplyOrderPastCutOff As Int32,
                   ByVal transferIn As Int32,
                   ByVal transferOut As Int32,
                   ByVal startDate As DateTime,
                   ByVal endDate As DateTime)
           ' The base constructor is called before any field is written. Because the assignments
           ' below skip the setters, _items stays Nothing and the first read of Items builds its
           ' dictionary from exactly these arguments.
           MyBase.New()
           
           ' Each argument is stored as given, with no range, null or consistency check. For
           ' example, storeClosedDays = 40 with storeDays = 30 is accepted unchanged, and so is a
           ' Nothing reportLevel.
           _reportLevel = reportLevel
           _reportLevelName = reportLevelName
           ' Only the id is Int64; the counts below are Int32. Passing a Long where an Int32
           ' parameter is expected needs a narrowing conversion, which Option Strict rejects at
           ' compile time.
           _entityId = entityId
           _entity1 = entity1
           _entity2 = entity2
           _entity3 = entity3
           _entity4 = entity4
           _storeNumber = storeNumber
           _areaManager = areaManager
           ' A Decimal keeps the caller's scale. An amount passed as 12.50 is stored as 12.50, and
           ' ToString later prints "12.50", not "12.5".
           _sales = sales
           _foodSales = foodSales
           _foodMarkout = foodMarkout
           ' storeLevel through transferOut are nine consecutive Int32 parameters. Swapping any
           ' two of them at a call site gives no compile error, only wrong counts.
           _storeLevel = storeLevel
           _storeDays = storeDays
           _storeClosedDays = storeClosedDays
           _supplyOrder = supplyOrder
           _supplyOrderCreditNotes = supplyOrderCreditNotes
           _supplyOrderAutoReceive = supplyOrderAutoReceive
           _supplyOrderAutoSubmit = supplyOrderAutoSubmit
           _supplyOrderDeclined = supplyOrderDeclined
           _supplyOrderPastCutOff = supplyOrderPastCutOff
           _transferIn = transferIn
           _transferOut = transferOut
           ' A startDate later than endDate is not rejected. Any ordering rule between the two
           ' dates has to be enforced by the caller.
           _startDate = startDate
           _endDate = endDate
    End Sub

    ''' <summary>
    ''' The last argument of each call is the fallback for an absent value. Text falls back to
    ''' Nothing here, but to String.Empty in the dictionary constructor and in Empty, so a test for
    ''' missing text has to accept both.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)

      ' This constructor has no explicit base call, so VB runs the parameterless base constructor
      ' before this line. Fields are filled without the setters, so no PropertyChanged is raised
      ' and _items stays Nothing.
      _reportLevel = DataHelper.TryGetValueFromRow(Of String)(row, "ReportLevel", Nothing)
      _reportLevelName = DataHelper.TryGetValueFromRow(Of String)(row, "ReportLevelName", Nothing)
      ' The marker for an absent EntityId is Int64.MinValue, which is -9223372036854775808. Code
      ' that looks rows up by id must treat that number as "no id", not as a real key.
      _entityId = DataHelper.TryGetValueFromRow(Of Int64)(row, "EntityId", Int64.MinValue)
      _entity1 = DataHelper.TryGetValueFromRow(Of String)(row, "Entity1", Nothing)
      _entity2 = DataHelper.TryGetValueFromRow(Of String)(row, "Entity2", Nothing)
      _entity3 = DataHelper.TryGetValueFromRow(Of String)(row, "Entity3", Nothing)
      _entity4 = DataHelper.TryGetValueFromRow(Of String)(row, "Entity4", Nothing)
      _storeNumber = DataHelper.TryGetValueFromRow(Of String)(row, "StoreNumber", Nothing)
      _areaManager = DataHelper.TryGetValueFromRow(Of String)(row, "AreaManager", Nothing)
      ' An absent Sales becomes Decimal.MinValue. Adding that to any negative running total
      ' overflows with OverflowException, and a positive total turns hugely negative. Rows
      ' carrying the marker have to be filtered out before summing or averaging.
      _sales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Sales", Decimal.MinValue)
      _foodSales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "FoodSales", Decimal.MinValue)
      _foodMarkout = DataHelper.TryGetValueFromRow(Of Decimal)(row, "FoodMarkout", Decimal.MinValue)
      ' The Int32 marker is Int32.MinValue, which is -2147483648. Summing StoreDays over ten rows
      ' where one is absent gives a large negative number instead of a day count, so test for the
      ' marker first.
      _storeLevel = DataHelper.TryGetValueFromRow(Of Int32)(row, "StoreLevel", Int32.MinValue)
      _storeDays = DataHelper.TryGetValueFromRow(Of Int32)(row, "StoreDays", Int32.MinValue)
      _storeClosedDays = DataHelper.TryGetValueFromRow(Of Int32)(row, "StoreClosedDays", Int32.MinValue)
      ' The column names here are the same strings used as Items keys, as the dictionary
      ' constructor keys and in PropertyInformation. Renaming one means changing all four places,
      ' or values silently fall back to the marker.
      _supplyOrder = DataHelper.TryGetValueFromRow(Of Int32)(row, "SupplyOrder", Int32.MinValue)
      _supplyOrderCreditNotes = DataHelper.TryGetValueFromRow(Of Int32)(row, "SupplyOrderCreditNotes", Int32.MinValue)
      _supplyOrderAutoReceive = DataHelper.TryGetValueFromRow(Of Int32)(row, "SupplyOrderAutoReceive", Int32.MinValue)
      _supplyOrderAutoSubmit = DataHelper.TryGetValueFromRow(Of Int32)(row, "SupplyOrderAutoSubmit", Int32.MinValue)
      _supplyOrderDeclined = DataHelper.TryGetValueFromRow(Of Int32)(row, "SupplyOrderDeclined", Int32.MinValue)
      _supplyOrderPastCutOff = DataHelper.TryGetValueFromRow(Of Int32)(row, "SupplyOrderPastCutOff", Int32.MinValue)
      _transferIn = DataHelper.TryGetValueFromRow(Of Int32)(row, "TransferIn", Int32.MinValue)
      ' TransferIn and TransferOut are read separately. When only one column exists, the other
      ' takes Int32.MinValue while its partner holds a real count.
      _transferOut = DataHelper.TryGetValueFromRow(Of Int32)(row, "TransferOut", Int32.MinValue)
      ' Missing dates take the shared DATETIME_NULL constant, so compare against that constant
      ' rather than assuming a particular date.
      _startDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "StartDate", MxConstants.DATETIME_NULL)
      _endDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "EndDate", MxConstants.DATETIME_NULL)

    End Sub

    ''' <summary>
    ''' Reads the same key names that Items writes, so another instance's Items dictionary can be
    ''' passed in to copy its values.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
      ' Passing Empty.Items here copies its markers: String.Empty for text, MinValue for numbers
      ' and DATETIME_NULL for dates. Because these equal this constructor's fallbacks, a missing
      ' key and a key copied from Empty leave the same field value.
      _reportLevel = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReportLevel", String.Empty)
      _reportLevelName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReportLevelName", String.Empty)
      ' Items stores EntityId boxed as an Int64, matching the type requested here. A dictionary
      ' from Items therefore supplies the expected type for this key.
      _entityId = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityId", Int64.MinValue)
      _entity1 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity1", String.Empty)
      _entity2 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity2", String.Empty)
      _entity3 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity3", String.Empty)
      _entity4 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity4", String.Empty)
      _storeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
      _areaManager = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AreaManager", String.Empty)
      ' The three Decimal fields use Decimal.MinValue as their fallback, the same marker the
      ' DataRow constructor uses. A field absent from either source looks identical afterwards.
      _sales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales", Decimal.MinValue)
      _foodSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "FoodSales", Decimal.MinValue)
      _foodMarkout = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "FoodMarkout", Decimal.MinValue)
      _storeLevel = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "StoreLevel", Int32.MinValue)
      _storeDays = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "StoreDays", Int32.MinValue)
      _storeClosedDays = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "StoreClosedDays", Int32.MinValue)
      _supplyOrder = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "SupplyOrder", Int32.MinValue)
      _supplyOrderCreditNotes = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "SupplyOrderCreditNotes", Int32.MinValue)
      _supplyOrderAutoReceive = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "SupplyOrderAutoReceive", Int32.MinValue)
      _supplyOrderAutoSubmit = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "SupplyOrderAutoSubmit", Int32.MinValue)
      _supplyOrderDeclined = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "SupplyOrderDeclined", Int32.MinValue)
      _supplyOrderPastCutOff = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "SupplyOrderPastCutOff", Int32.MinValue)
      _transferIn = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "TransferIn", Int32.MinValue)
      _transferOut = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "TransferOut", Int32.MinValue)
      ' Dates fall back to the shared DATETIME_NULL constant, as in the DataRow constructor. A
      ' date missing from a dictionary matches one missing from a row.
      _startDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "StartDate", MxConstants.DATETIME_NULL)
      _endDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "EndDate", MxConstants.DATETIME_NULL)
    End Sub

#End Region

#Region " Methods "

#Region " Properties "

    ''' <summary>
    ''' The property is Overridable, but _items is Private. An override that stores its value
    ''' without calling this setter cannot clear the cache, so Items would keep serving the old
    ''' value.
    ''' </summary>
    Public Overridable Property ReportLevel() As String
      Get
        Return _reportLevel
      End Get
      Set(value As String)
        ' The clause order keeps this from failing on null. Equals is reached only when value is
        ' not Nothing, and if _reportLevel is Nothing the first clause has already matched. String
        ' Equals is ordinal and case-sensitive, so "a" to "A" counts as a change. Assigning the
        ' current value does nothing.
        If (_reportLevel Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _reportLevel.Equals(value)) OrElse (value Is Nothing AndAlso _reportLevel IsNot Nothing) Then
          ' The field is written before the cache is cleared and before the event. A
          ' PropertyChanged handler that reads ReportLevel or Items therefore sees the new value,
          ' not the old one.
          _reportLevel = value
          ' Drops the cached dictionary so Items picks up the new value on its next read.
          _items = Nothing
          ' The event name is a plain string. A typo still compiles, and listeners that match on
          ' the property name would not recognise the event.
          OnPropertyChanged("ReportLevel")
        End If
      End Set
    End Property

    Public Overridable Property ReportLevelName() As String
      Get
        Return _reportLevelName
      End Get
      Set(value As String)
        ' Same three-way test as ReportLevel. An identical value raises no event and keeps the
        ' cache.
        If (_reportLevelName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _reportLevelName.Equals(value)) OrElse (value Is Nothing AndAlso _reportLevelName IsNot Nothing) Then
          ' Worked case: Nothing to String.Empty matches the first clause and raises the event.
          ' String.Empty to String.Empty matches no clause, so nothing is stored.
          _reportLevelName = value
          _items = Nothing
          OnPropertyChanged("ReportLevelName")
        End If
      End Set
    End Property

    Public Overridable Property EntityId() As Int64
      Get
        Return _entityId
      End Get
      Set(value As Int64)
        ' CObj boxes the Int64, and a boxed value is never Nothing. Only the Equals clause decides
        ' here, and the null clauses never match for value types.
        If (CObj(_entityId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityId) IsNot Nothing) Then
          ' Setting 42 while the field already holds 42 fails the Equals clause. Nothing is
          ' stored, no event fires and the cached Items stays valid.
          _entityId = value
          _items = Nothing
          OnPropertyChanged("EntityId")
        End If
      End Set
    End Property

    Public Overridable Property Entity1() As String
      Get
        Return _entity1
      End Get
      Set(value As String)
        ' The comparison is exact. Changing "North" to "north", or "North" to "North " with a
        ' trailing space, counts as a change, clears Items and raises Entity1.
        If (_entity1 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _entity1.Equals(value)) OrElse (value Is Nothing AndAlso _entity1 IsNot Nothing) Then
          _entity1 = value
          _items = Nothing
          OnPropertyChanged("Entity1")
        End If
      End Set
    End Property

    Public Overridable Property Entity2() As String
      Get
        Return _entity2
      End Get
      Set(value As String)
        ' This uses the same three-way null-safe test, so clearing Entity2 from any text to
        ' Nothing matches the third clause and raises the event.
        If (_entity2 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _entity2.Equals(value)) OrElse (value Is Nothing AndAlso _entity2 IsNot Nothing) Then
          _entity2 = value
          _items = Nothing
          OnPropertyChanged("Entity2")
        End If
      End Set
    End Property

    Public Overridable Property Entity3() As String
      Get
        Return _entity3
      End Get
      Set(value As String)
        ' Each Entity setter is independent. Changing Entity3 alone leaves Entity1, Entity2 and
        ' Entity4 as they were, with no check on how the four relate.
        If (_entity3 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _entity3.Equals(value)) OrElse (value Is Nothing AndAlso _entity3 IsNot Nothing) Then
          _entity3 = value
          _items = Nothing
          OnPropertyChanged("Entity3")
        End If
      End Set
    End Property

    Public Overridable Property Entity4() As String
      Get
        Return _entity4
      End Get
      Set(value As String)
        ' Setting Entity4 from Nothing to Nothing matches none of the three clauses, so no event
        ' fires.
        If (_entity4 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _entity4.Equals(value)) OrElse (value Is Nothing AndAlso _entity4 IsNot Nothing) Then
          _entity4 = value
          _items = Nothing
          OnPropertyChanged("Entity4")
        End If
      End Set
    End Property

    Public Overridable Property StoreNumber() As String
      Get
        Return _storeNumber
      End Get
      Set(value As String)
        ' StoreNumber is compared as text, so "0012" and "12" are different values. Changing only
        ' the leading zeros raises StoreNumber and resets Items.
        If (_storeNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _storeNumber.Equals(value)) OrElse (value Is Nothing AndAlso _storeNumber IsNot Nothing) Then
          _storeNumber = value
          _items = Nothing
          OnPropertyChanged("StoreNumber")
        End If
      End Set
    End Property

    Public Overridable Property AreaManager() As String
      Get
        Return _areaManager
      End Get
      Set(value As String)
        ' Case and whitespace count here as in the other text setters. For example, "A" to "A " is
        ' a change, but assigning the same string again is not.
        If (_areaManager Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _areaManager.Equals(value)) OrElse (value Is Nothing AndAlso _areaManager IsNot Nothing) Then
          _areaManager = value
          _items = Nothing
          OnPropertyChanged("AreaManager")
        End If
      End Set
    End Property

    Public Overridable Property Sales() As Decimal
      Get
        Return _sales
      End Get
      Set(value As Decimal)
        ' Decimal.Equals compares numeric value, not scale. Changing 1.0 to 1.00 raises no event,
        ' and the stored scale stays 1.0.
        If (CObj(_sales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _sales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sales) IsNot Nothing) Then
          _sales = value
          _items = Nothing
          OnPropertyChanged("Sales")
        End If
      End Set
    End Property

    Public Overridable Property FoodSales() As Decimal
      Get
        Return _foodSales
      End Get
      Set(value As Decimal)
        ' Moving FoodSales from the absent marker Decimal.MinValue to 0 is a real change and
        ' raises the event. After that, the instance no longer shows that the value was originally
        ' absent.
        If (CObj(_foodSales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _foodSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_foodSales) IsNot Nothing) Then
          _foodSales = value
          _items = Nothing
          OnPropertyChanged("FoodSales")
        End If
      End Set
    End Property

    Public Overridable Property FoodMarkout() As Decimal
      Get
        Return _foodMarkout
      End Get
      Set(value As Decimal)
        ' FoodMarkout is not checked against FoodSales or Sales. Each Decimal setter accepts any
        ' value, including negatives, on its own.
        If (CObj(_foodMarkout) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _foodMarkout.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_foodMarkout) IsNot Nothing) Then
          _foodMarkout = value
          _items = Nothing
          OnPropertyChanged("FoodMarkout")
        End If
      End Set
    End Property

    Public Overridable Property StoreLevel() As Int32
      Get
        Return _storeLevel
      End Get
      Set(value As Int32)
        ' As with EntityId, the CObj null clauses never match an Int32, so only Equals decides.
        ' Setting 3 over 3 does nothing, and 3 to 4 clears Items and raises StoreLevel.
        If (CObj(_storeLevel) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _storeLevel.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_storeLevel) IsNot Nothing) Then
          _storeLevel = value
          _items = Nothing
          OnPropertyChanged("StoreLevel")
        End If
      End Set
    End Property

    Public Overridable Property StoreDays() As Int32
      Get
        Return _storeDays
      End Get
      Set(value As Int32)
        ' The StoreDays and StoreClosedDays setters do not check each other. A caller can set them
        ' in either order without an intermediate value being refused.
        If (CObj(_storeDays) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _storeDays.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_storeDays) IsNot Nothing) Then
          _storeDays = value
          _items = Nothing
          OnPropertyChanged("StoreDays")
        End If
      End Set
    End Property

    Public Overridable Property StoreClosedDays() As Int32
      Get
        Return _storeClosedDays
      End Get
      Set(value As Int32)
        If (CObj(_storeClosedDays) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _storeClosedDays.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_storeClosedDays) IsNot Nothing) Then
          _storeClosedDays = value
          _items = Nothing
          OnPropertyChanged("StoreClosedDays")
        End If
      End Set
    End Property

    Public Overridable Property SupplyOrder() As Int32
      Get
        Return _supplyOrder
      End Get
      Set(value As Int32)
        ' Setting SupplyOrder from 5 to Int32.MinValue counts as a change, so the absent marker
        ' can be written back through the setter like any other number.
        If (CObj(_supplyOrder) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _supplyOrder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_supplyOrder) IsNot Nothing) Then
          _supplyOrder = value
          _items = Nothing
          OnPropertyChanged("SupplyOrder")
        End If
      End Set
    End Property

    Public Overridable Property SupplyOrderCreditNotes() As Int32
      Get
        Return _supplyOrderCreditNotes
      End Get
      Set(value As Int32)
        ' Each of the supply-order counters raises its own event. Updating all six raises six
        ' events and clears _items six times, but Items is rebuilt only once, on its next read.
        If (CObj(_supplyOrderCreditNotes) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _supplyOrderCreditNotes.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_supplyOrderCreditNotes) IsNot Nothing) Then
          _supplyOrderCreditNotes = value
          _items = Nothing
          OnPropertyChanged("SupplyOrderCreditNotes")
        End If
      End Set
    End Property

    Public Overridable Property SupplyOrderAutoReceive() As Int32
      Get
        Return _supplyOrderAutoReceive
      End Get
      Set(value As Int32)
        If (CObj(_supplyOrderAutoReceive) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _supplyOrderAutoReceive.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_supplyOrderAutoReceive) IsNot Nothing) Then
          _supplyOrderAutoReceive = value
          _items = Nothing
          OnPropertyChanged("SupplyOrderAutoReceive")
        End If
      End Set
    End Property

    Public Overridable Property SupplyOrderAutoSubmit() As Int32
      Get
        Return _supplyOrderAutoSubmit
      End Get
      Set(value As Int32)
        If (CObj(_supplyOrderAutoSubmit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _supplyOrderAutoSubmit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_supplyOrderAutoSubmit) IsNot Nothing) Then
          _supplyOrderAutoSubmit = value
          _items = Nothing
          OnPropertyChanged("SupplyOrderAutoSubmit")
        End If
      End Set
    End Property

    Public Overridable Property SupplyOrderDeclined() As Int32
      Get
        Return _supplyOrderDeclined
      End Get
      Set(value As Int32)
        If (CObj(_supplyOrderDeclined) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _supplyOrderDeclined.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_supplyOrderDeclined) IsNot Nothing) Then
          _supplyOrderDeclined = value
          _items = Nothing
          OnPropertyChanged("SupplyOrderDeclined")
        End If
      End Set
    End Property

    Public Overridable Property SupplyOrderPastCutOff() As Int32
      Get
        Return _supplyOrderPastCutOff
      End Get
      Set(value As Int32)
        ' The rule is the same as for the other counters. Only a different Int32 value is stored,
        ' and an equal one leaves both the field and the cache untouched.
        If (CObj(_supplyOrderPastCutOff) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _supplyOrderPastCutOff.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_supplyOrderPastCutOff) IsNot Nothing) Then
          _supplyOrderPastCutOff = value
          _items = Nothing
          OnPropertyChanged("SupplyOrderPastCutOff")
        End If
      End Set
    End Property

    Public Overridable Property TransferIn() As Int32
      Get
        Return _transferIn
      End Get
      Set(value As Int32)
        ' TransferIn and TransferOut change independently. Setting both fires two events, and a
        ' handler running after the first one sees the new TransferIn alongside the old
        ' TransferOut.
        If (CObj(_transferIn) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _transferIn.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transferIn) IsNot Nothing) Then
          _transferIn = value
          _items = Nothing
          OnPropertyChanged("TransferIn")
        End If
      End Set
    End Property

    Public Overridable Property TransferOut() As Int32
      Get
        Return _transferOut
      End Get
      Set(value As Int32)
        ' An equal value leaves the cached Items reference unchanged. A caller holding the
        ' dictionary keeps seeing the same object until some real change happens.
        If (CObj(_transferOut) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _transferOut.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transferOut) IsNot Nothing) Then
          _transferOut = value
          _items = Nothing
          OnPropertyChanged("TransferOut")
        End If
      End Set
    End Property

    Public Overridable Property StartDate() As DateTime
      Get
        Return _startDate
      End Get
      Set(value As DateTime)
        ' DateTime.Equals compares ticks only. A value that differs from the stored one only in
        ' Kind is not treated as a change, and the old Kind is kept.
        If (CObj(_startDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _startDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_startDate) IsNot Nothing) Then
          ' StartDate is not compared with EndDate. A start later than the end is stored as given.
          _startDate = value
          _items = Nothing
          OnPropertyChanged("StartDate")
        End If
      End Set
    End Property

    Public Overridable Property EndDate() As DateTime
      Get
        Return _endDate
      End Get
      Set(value As DateTime)
        ' EndDate follows the same ticks-only comparison as StartDate, so a value that differs
        ' only in Kind leaves the stored Kind as it was.
        If (CObj(_endDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _endDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_endDate) IsNot Nothing) Then
          _endDate = value
          _items = Nothing
          OnPropertyChanged("EndDate")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Built on first read and cached until a setter clears it. Values are copied from the fields
    ''' at build time. Callers receive the cached instance itself, so edits to it are seen by later
    ''' readers until the next property change. Dictionary.Add throws on a repeated key, so each
    ''' name may appear only once. XmlIgnore keeps this out of XML serialization.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
      Get
        ' The dictionary is built only when the cache is empty. Every later read returns the same
        ' reference until a setter stores a different value.
        If _items Is Nothing Then
          ' Generic.Dictionary uses the default String comparer, which is case-sensitive.
          ' Items("Sales") finds the entry, while Items("sales") throws KeyNotFoundException.
          _items = New Generic.Dictionary(Of String, Object)
          ' The 25 keys are added in the same order as the constructor parameters, so the
          ' dictionary, the constructors and PropertyInformation list the fields alike.
          _items.Add("ReportLevel", _reportLevel)
          _items.Add("ReportLevelName", _reportLevelName)
          ' Value-type fields are boxed as they are added. A reader must unbox to the exact type:
          ' DirectCast(Items("EntityId"), Int64) works, but DirectCast to Int32 throws
          ' InvalidCastException, whereas CLng or CInt convert.
          _items.Add("EntityId", _entityId)
          _items.Add("Entity1", _entity1)
          _items.Add("Entity2", _entity2)
          _items.Add("Entity3", _entity3)
          _items.Add("Entity4", _entity4)
          _items.Add("StoreNumber", _storeNumber)
          _items.Add("AreaManager", _areaManager)
          ' Sales, FoodSales and FoodMarkout are boxed as Decimal. Editing an entry in the
          ' returned dictionary never changes _sales or the other fields.
          _items.Add("Sales", _sales)
          _items.Add("FoodSales", _foodSales)
          _items.Add("FoodMarkout", _foodMarkout)
          _items.Add("StoreLevel", _storeLevel)
          _items.Add("StoreDays", _storeDays)
          _items.Add("StoreClosedDays", _storeClosedDays)
          _items.Add("SupplyOrder", _supplyOrder)
          _items.Add("SupplyOrderCreditNotes", _supplyOrderCreditNotes)
          _items.Add("SupplyOrderAutoReceive", _supplyOrderAutoReceive)
          _items.Add("SupplyOrderAutoSubmit", _supplyOrderAutoSubmit)
          _items.Add("SupplyOrderDeclined", _supplyOrderDeclined)
          _items.Add("SupplyOrderPastCutOff", _supplyOrderPastCutOff)
          _items.Add("TransferIn", _transferIn)
          _items.Add("TransferOut", _transferOut)
          ' Dates are boxed as DateTime. A date that was absent at load appears here as
          ' DATETIME_NULL, not as Nothing.
          _items.Add("StartDate", _startDate)
          _items.Add("EndDate", _endDate)
        End If
        Return _items
      End Get
    End Property

    ''' <summary>
    ''' One shared instance is created on first access and returned every time, so a property set on
    ''' it is seen by every later caller. It is filled through the setters, and its text values are
    ''' String.Empty, not Nothing as in the DataRow constructor.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As InventoryIMReport
      Get
        ' _empty is Shared, so this check and the build below run once per application domain.
        ' Every later call goes straight to the Return.
        If _empty Is Nothing Then
          ' The instance starts from the parameterless constructor's defaults, so each setter
          ' below changes a field and raises its event. This happens before the instance is stored
          ' in _empty, so no outside caller can have attached a handler yet.
          Dim emptyInstance As New InventoryIMReport()
          With emptyInstance
            .ReportLevel = String.Empty
            .ReportLevelName = String.Empty
            ' EntityId moves from its default 0 to Int64.MinValue, which is a change, so the
            ' setter clears _items even though it is already Nothing.
            .EntityId = Int64.MinValue
            .Entity1 = String.Empty
            .Entity2 = String.Empty
            .Entity3 = String.Empty
            .Entity4 = String.Empty
            .StoreNumber = String.Empty
            .AreaManager = String.Empty
            ' The numeric markers set here are the same as the DataRow and dictionary fallbacks.
            ' Only the text fields differ from the DataRow constructor.
            .Sales = Decimal.MinValue
            .FoodSales = Decimal.MinValue
            .FoodMarkout = Decimal.MinValue
            .StoreLevel = Int32.MinValue
            .StoreDays = Int32.MinValue
            .StoreClosedDays = Int32.MinValue
            .SupplyOrder = Int32.MinValue
            .SupplyOrderCreditNotes = Int32.MinValue
            .SupplyOrderAutoReceive = Int32.MinValue
            .SupplyOrderAutoSubmit = Int32.MinValue
            .SupplyOrderDeclined = Int32.MinValue
            .SupplyOrderPastCutOff = Int32.MinValue
            .TransferIn = Int32.MinValue
            .TransferOut = Int32.MinValue
            .StartDate = MxConstants.DATETIME_NULL
            .EndDate = MxConstants.DATETIME_NULL
          End With
          ' The instance is stored only after every setter has run, so callers reaching the Return
          ' get a fully filled Empty.
          _empty = emptyInstance
        End If
        ' An "Is Empty" reference test matches only this shared object. A copy made with New
        ' InventoryIMReport(Empty.Items) holds the same values but is a different instance.
        Return _empty
      End Get
    End Property

#End Region

#Region " Reflection "

    ''' <summary>
    ''' Type.GetProperty returns Nothing for an unknown name. Renaming a property without updating
    ''' its string here adds Nothing to the collection instead of failing to compile. Order follows
    ''' the constructors and Items.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' A new collection is created on each call, so callers never share one list.
        Dim colPropertyInfo As New PropertyInfoCollection
        ' The type is fixed to InventoryIMReport. Called for a subclass, the list still holds only
        ' these 25 properties, and Items and Empty are not among them.
        Dim t As Type = GetType(InventoryIMReport)
        ' GetProperty(name) matches names case-sensitively and returns only public members.
        ' "reportLevel" would return Nothing, as would a property made non-public.
        colPropertyInfo.Add(t.GetProperty("ReportLevel"))
        colPropertyInfo.Add(t.GetProperty("ReportLevelName"))
        colPropertyInfo.Add(t.GetProperty("EntityId"))
        colPropertyInfo.Add(t.GetProperty("Entity1"))
        colPropertyInfo.Add(t.GetProperty("Entity2"))
        colPropertyInfo.Add(t.GetProperty("Entity3"))
        colPropertyInfo.Add(t.GetProperty("Entity4"))
        colPropertyInfo.Add(t.GetProperty("StoreNumber"))
        colPropertyInfo.Add(t.GetProperty("AreaManager"))
        colPropertyInfo.Add(t.GetProperty("Sales"))
        colPropertyInfo.Add(t.GetProperty("FoodSales"))
        colPropertyInfo.Add(t.GetProperty("FoodMarkout"))
        colPropertyInfo.Add(t.GetProperty("StoreLevel"))
        colPropertyInfo.Add(t.GetProperty("StoreDays"))
        colPropertyInfo.Add(t.GetProperty("StoreClosedDays"))
        colPropertyInfo.Add(t.GetProperty("SupplyOrder"))
        colPropertyInfo.Add(t.GetProperty("SupplyOrderCreditNotes"))
        colPropertyInfo.Add(t.GetProperty("SupplyOrderAutoReceive"))
        colPropertyInfo.Add(t.GetProperty("SupplyOrderAutoSubmit"))
        colPropertyInfo.Add(t.GetProperty("SupplyOrderDeclined"))
        colPropertyInfo.Add(t.GetProperty("SupplyOrderPastCutOff"))
        colPropertyInfo.Add(t.GetProperty("TransferIn"))
        colPropertyInfo.Add(t.GetProperty("TransferOut"))
        colPropertyInfo.Add(t.GetProperty("StartDate"))
        ' The list ends with EndDate, the last constructor parameter and the last Items key, so
        ' position n describes the same field in all of them.
        colPropertyInfo.Add(t.GetProperty("EndDate"))
        Return colPropertyInfo
    End Function

    ''' <summary>
    ''' Builds a new collection on every call through PropertyInformation, so a caller may change
    ''' the result without affecting others.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
      ' This delegates to PropertyInformation, so any change to that list or its order also
      ' changes what this returns.
      Return PropertyInformation()
    End Function

#End Region

#End Region

#Region " Private Class Members "

    ''' <summary>
    ''' Hidden from the debugger so each value shows once, through its property.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reportLevel As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reportLevelName As String
    ''' <summary>
    ''' This is the only Int64 field. Its marker is Int64.MinValue, while the Int32 counters below
    ''' use Int32.MinValue.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityId As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entity1 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entity2 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entity3 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entity4 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _areaManager As String
    ''' <summary>
    ''' Like every value-type field here, the Decimal fields hold the absent marker only after the
    ''' DataRow or dictionary constructor, or through Empty. After New() they hold 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sales As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _foodSales As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _foodMarkout As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeLevel As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeDays As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeClosedDays As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _supplyOrder As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _supplyOrderCreditNotes As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _supplyOrderAutoReceive As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _supplyOrderAutoSubmit As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _supplyOrderDeclined As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _supplyOrderPastCutOff As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferIn As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferOut As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _startDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _endDate As DateTime
    ''' <summary>
    ''' Backing store for Empty, shared by every caller.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As InventoryIMReport
    ''' <summary>
    ''' Nothing until Items is first read, and again after any setter changes a value.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)

#End Region

  End Class
End Namespace
