' Holds one row of a daily dashboard report as 39 values: four text fields, and the rest counts
' and amounts for day, WTD, LY, food and comp figures. An instance can be filled positionally,
' from a DataRow, from the current record of an IDataReader, or from an IDictionary, and the last
' three use the same column names. Each public setter stores a new value only when it differs from
' the old one, then clears the cached Items dictionary, then raises OnPropertyChanged. Items is
' therefore rebuilt from the fields on its next read. The shared Empty instance and the
' PropertyInformation list are static helpers built from the same 39 names.
#Region "Using directives"
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Data
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
#End Region

Namespace Welmera

''' <summary>
''' Serializable lets the binary serializer copy the instance fields directly. XmlSerializer works
''' through the public read/write properties instead, and Items is kept out of that path by its
''' XmlIgnore attribute.
''' </summary>
<Serializable()> _
Public Class DailyDashboardDMReportData
	Inherits EntityBase

  ''' <summary>
  ''' DebuggerBrowsableState.Never hides these backing fields from the debugger's variable windows,
  ''' so only the matching public properties appear there. The four text fields start as Nothing,
  ''' and only the dictionary constructor and Empty turn them into String.Empty.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityName As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _ownerEntityName As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _areaName As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fiscalWeek As String
  ''' <summary>
  ''' Each numeric field starts at 0. That is also the value a numeric setter treats as "Nothing",
  ''' so the first assignment of a non-zero value always counts as a change and raises an event.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dayTrxCount As Long = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _daySales As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _daySalesGross As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionAvg As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dayBudget As Double = 0
  ''' <summary>
  ''' Stored as Int16, so any value kept here must fit in -32768 to 32767. The same limit applies to
  ''' _compDayStore and _compWTDStore.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _daysSoFar As Int16 = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wTDSales As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wTDSalesGross As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wTDBudget As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _weekBudget As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _daySalesLY As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _daySalesLYGross As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dayTrxCountLY As Long = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wTDSalesLY As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wTDSalesLYGross As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wTDTrxCountLY As Long = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _foodDaySales As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _foodDaySalesGross As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _foodDaySalesQty As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _foodDayUPT As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _foodWTDSales As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _foodWTDSalesGross As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _foodWTDSalesQty As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _foodMarkoutQty As Double = 0
  ''' <summary>
  ''' Food quantities and costs are kept as Double, like the sales amounts, so fractional quantities
  ''' are stored unchanged.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _foodMarkoutAndSampleCOGS As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _foodWTDMarkoutQty As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _foodWTDMarkoutAndSampleCOGS As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compDayStore As Int16 = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compDaySales As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compDaySalesGross As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compDayTrxCount As Long = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compWTDStore As Int16 = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compWTDSales As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compWTDSalesGross As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compWTDTrxCount As Long = 0

  ''' <summary>
  ''' Cache behind the Items property. It stays Nothing until Items is first read, and every setter
  ''' that changes a value sets it back to Nothing so the next read rebuilds it from the current
  ''' fields.
  ''' </summary>
  Private _items As Dictionary(Of String, Object)

  ''' <summary>
  ''' Leaves every field at its initializer: the strings stay Nothing and the numbers stay 0. Empty
  ''' builds on this constructor and then overwrites the values through the setters.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Arguments are taken by position in the same order as the field declarations. Long runs of
  ''' Double parameters sit next to each other, so two swapped amounts still compile and are stored
  ''' without any check. The parameterless base constructor is called implicitly before the
  ''' assignments.
  ''' </summary>
  Public Sub New(ByVal entityName As String, _
    ByVal ownerEntityName As String, _
    ByVal areaName As String, _
    ByVal fiscalWeek As String, _
    ByVal dayTrxCount As Long, _
    ByVal daySales As Double, _
    ByVal daySalesGross As Double, _
    ByVal transactionAvg As Double, _
    ByVal dayBudget As Double, _
    ByVal daysSoFar As Int16, _
    ByVal wTDSales As Double, _
    ByVal wTDSalesGross As Double, _
    ByVal wTDBudget As Double, _
    ByVal weekBudget As Double, _
    ByVal daySalesLY As Double, _
    ByVal daySalesLYGross As Double, _
    ByVal dayTrxCountLY As Long, _
    ByVal wTDSalesLY As Double, _
    ByVal wTDSalesLYGross As Double, _
    ByVal wTDTrxCountLY As Long, _
    ByVal foodDaySales As Double, _
    ByVal foodDaySalesGross As Double, _
    ByVal foodDaySalesQty As Double, _
    ByVal foodDayUPT As Double, _
    ByVal foodWTDSales As Double, _
    ByVal foodWTDSalesGross As Double, _
    ByVal foodWTDSalesQty As Double, _
    ByVal foodMarkoutQty As Double, _
    ByVal foodMarkoutAndSampleCOGS As Double, _
    ByVal foodWTDMarkoutQty As Double, _
    ByVal foodWTDMarkoutAndSampleCOGS As Double, _
    ByVal compDayStore As Int16, _
    ByVal compDaySales As Double, _
    ByVal compDaySalesGross As Double, _
    ByVal compDayTrxCount As Long, _
    ByVal compWTDStore As Int16, _
    ByVal compWTDSales As Double, _
    ByVal compWTDSalesGross As Double, _
    ByVal compWTDTrxCount As Long)
      
    ' The fields are written directly rather than through the properties. No OnPropertyChanged
    ' fires during construction, and _items stays Nothing until Items is first read.
    Me._entityName = entityName
    Me._ownerEntityName = ownerEntityName
    Me._areaName = areaName
    Me._fiscalWeek = fiscalWeek
    Me._dayTrxCount = dayTrxCount
    Me._daySales = daySales
    Me._daySalesGross = daySalesGross
    Me._transactionAvg = transactionAvg
    Me._dayBudget = dayBudget
    Me._daysSoFar = daysSoFar
    Me._wTDSales = wTDSales
    Me._wTDSalesGross = wTDSalesGross
    Me._wTDBudget = wTDBudget
    Me._weekBudget = weekBudget
    Me._daySalesLY = daySalesLY
    Me._daySalesLYGross = daySalesLYGross
    Me._dayTrxCountLY = dayTrxCountLY
    Me._wTDSalesLY = wTDSalesLY
    Me._wTDSalesLYGross = wTDSalesLYGross
    Me._wTDTrxCountLY = wTDTrxCountLY
    Me._foodDaySales = foodDaySales
    Me._foodDaySalesGross = foodDaySalesGross
    Me._foodDaySalesQty = foodDaySalesQty
    Me._foodDayUPT = foodDayUPT
    Me._foodWTDSales = foodWTDSales
    Me._foodWTDSalesGross = foodWTDSalesGross
    Me._foodWTDSalesQty = foodWTDSalesQty
    Me._foodMarkoutQty = foodMarkoutQty
    Me._foodMarkoutAndSampleCOGS = foodMarkoutAndSampleCOGS
    Me._foodWTDMarkoutQty = foodWTDMarkoutQty
    Me._foodWTDMarkoutAndSampleCOGS = foodWTDMarkoutAndSampleCOGS
    Me._compDayStore = compDayStore
    Me._compDaySales = compDaySales
    Me._compDaySalesGross = compDaySalesGross
    Me._compDayTrxCount = compDayTrxCount
    Me._compWTDStore = compWTDStore
    Me._compWTDSales = compWTDSales
    Me._compWTDSalesGross = compWTDSalesGross
    Me._compWTDTrxCount = compWTDTrxCount

  End Sub

  ''' <summary>
  ''' Builds an instance from one DataRow, reading each of the 39 columns by name through
  ''' DataHelper. The column names are the same strings used as keys in Items, so a row produced
  ''' from this data maps back field for field.
  ''' </summary>
  Public Sub New(ByVal row As DataRow)
    MyBase.New()

      ' Text columns pass Nothing as the third argument to TryGetValueFromRow. The dictionary
      ' constructor passes String.Empty there instead.
      Me._entityName = DataHelper.TryGetValueFromRow(Of String)(row, "EntityName", Nothing)
      Me._ownerEntityName = DataHelper.TryGetValueFromRow(Of String)(row, "OwnerEntityName", Nothing)
      Me._areaName = DataHelper.TryGetValueFromRow(Of String)(row, "AreaName", Nothing)
      Me._fiscalWeek = DataHelper.TryGetValueFromRow(Of String)(row, "FiscalWeek", Nothing)
      ' Numeric columns pass 0 as the third argument. The generic type argument (Long here, Double
      ' or Int16 elsewhere) decides the type requested from the helper for that column.
      Me._dayTrxCount = DataHelper.TryGetValueFromRow(Of Long)(row, "DayTrxCount", 0)
      Me._daySales = DataHelper.TryGetValueFromRow(Of Double)(row, "DaySales", 0)
      Me._daySalesGross = DataHelper.TryGetValueFromRow(Of Double)(row, "DaySalesGross", 0)
      Me._transactionAvg = DataHelper.TryGetValueFromRow(Of Double)(row, "TransactionAvg", 0)
      Me._dayBudget = DataHelper.TryGetValueFromRow(Of Double)(row, "DayBudget", 0)
      ' DaysSoFar is requested as Int16 to match its field. CompDayStore and CompWTDStore below
      ' follow the same pattern.
      Me._daysSoFar = DataHelper.TryGetValueFromRow(Of Int16)(row, "DaysSoFar", 0)
      Me._wTDSales = DataHelper.TryGetValueFromRow(Of Double)(row, "WTDSales", 0)
      Me._wTDSalesGross = DataHelper.TryGetValueFromRow(Of Double)(row, "WTDSalesGross", 0)
      Me._wTDBudget = DataHelper.TryGetValueFromRow(Of Double)(row, "WTDBudget", 0)
      Me._weekBudget = DataHelper.TryGetValueFromRow(Of Double)(row, "WeekBudget", 0)
      Me._daySalesLY = DataHelper.TryGetValueFromRow(Of Double)(row, "DaySalesLY", 0)
      Me._daySalesLYGross = DataHelper.TryGetValueFromRow(Of Double)(row, "DaySalesLYGross", 0)
      Me._dayTrxCountLY = DataHelper.TryGetValueFromRow(Of Long)(row, "DayTrxCountLY", 0)
      Me._wTDSalesLY = DataHelper.TryGetValueFromRow(Of Double)(row, "WTDSalesLY", 0)
      Me._wTDSalesLYGross = DataHelper.TryGetValueFromRow(Of Double)(row, "WTDSalesLYGross", 0)
      Me._wTDTrxCountLY = DataHelper.TryGetValueFromRow(Of Long)(row, "WTDTrxCountLY", 0)
      Me._foodDaySales = DataHelper.TryGetValueFromRow(Of Double)(row, "FoodDaySales", 0)
      Me._foodDaySalesGross = DataHelper.TryGetValueFromRow(Of Double)(row, "FoodDaySalesGross", 0)
      Me._foodDaySalesQty = DataHelper.TryGetValueFromRow(Of Double)(row, "FoodDaySalesQty", 0)
      Me._foodDayUPT = DataHelper.TryGetValueFromRow(Of Double)(row, "FoodDayUPT", 0)
      Me._foodWTDSales = DataHelper.TryGetValueFromRow(Of Double)(row, "FoodWTDSales", 0)
      Me._foodWTDSalesGross = DataHelper.TryGetValueFromRow(Of Double)(row, "FoodWTDSalesGross", 0)
      Me._foodWTDSalesQty = DataHelper.TryGetValueFromRow(Of Double)(row, "FoodWTDSalesQty", 0)
      Me._foodMarkoutQty = DataHelper.TryGetValueFromRow(Of Double)(row, "FoodMarkoutQty", 0)
      Me._foodMarkoutAndSampleCOGS = DataHelper.TryGetValueFromRow(Of Double)(row, "FoodMarkoutAndSampleCOGS", 0)
      Me._foodWTDMarkoutQty = DataHelper.TryGetValueFromRow(Of Double)(row, "FoodWTDMarkoutQty", 0)
      Me._foodWTDMarkoutAndSampleCOGS = DataHelper.TryGetValueFromRow(Of Double)(row, "FoodWTDMarkoutAndSampleCOGS", 0)
      Me._compDayStore = DataHelper.TryGetValueFromRow(Of Int16)(row, "CompDayStore", 0)
      Me._compDaySales = DataHelper.TryGetValueFromRow(Of Double)(row, "CompDaySales", 0)
      Me._compDaySalesGross = DataHelper.TryGetValueFromRow(Of Double)(row, "CompDaySalesGross", 0)
      Me._compDayTrxCount = DataHelper.TryGetValueFromRow(Of Long)(row, "CompDayTrxCount", 0)
      Me._compWTDStore = DataHelper.TryGetValueFromRow(Of Int16)(row, "CompWTDStore", 0)
      Me._compWTDSales = DataHelper.TryGetValueFromRow(Of Double)(row, "CompWTDSales", 0)
      Me._compWTDSalesGross = DataHelper.TryGetValueFromRow(Of Double)(row, "CompWTDSalesGross", 0)
      Me._compWTDTrxCount = DataHelper.TryGetValueFromRow(Of Long)(row, "CompWTDTrxCount", 0)
  End Sub

  ''' <summary>
  ''' Delegates to the two-argument constructor with closeAfterRead set to True. A caller using this
  ''' overload cannot go on to read further records from the same reader.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Reads the 39 named columns from the reader. Pass closeAfterRead as False when the reader holds
  ''' more records that must still be consumed, for example when building one instance per record in
  ''' a loop.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    MyBase.New()

      ' No Read call is made here, so this constructor never moves the reader forward itself.
      ' Which record the values come from is left to the caller's positioning and to the helper.
      Me._entityName = DataHelper.TryGetValueFromReader(Of String)(reader, "EntityName", Nothing)
      Me._ownerEntityName = DataHelper.TryGetValueFromReader(Of String)(reader, "OwnerEntityName", Nothing)
      Me._areaName = DataHelper.TryGetValueFromReader(Of String)(reader, "AreaName", Nothing)
      Me._fiscalWeek = DataHelper.TryGetValueFromReader(Of String)(reader, "FiscalWeek", Nothing)
      Me._dayTrxCount = DataHelper.TryGetValueFromReader(Of Long)(reader, "DayTrxCount", 0)
      Me._daySales = DataHelper.TryGetValueFromReader(Of Double)(reader, "DaySales", 0)
      Me._daySalesGross = DataHelper.TryGetValueFromReader(Of Double)(reader, "DaySalesGross", 0)
      Me._transactionAvg = DataHelper.TryGetValueFromReader(Of Double)(reader, "TransactionAvg", 0)
      Me._dayBudget = DataHelper.TryGetValueFromReader(Of Double)(reader, "DayBudget", 0)
      Me._daysSoFar = DataHelper.TryGetValueFromReader(Of Int16)(reader, "DaysSoFar", 0)
      Me._wTDSales = DataHelper.TryGetValueFromReader(Of Double)(reader, "WTDSales", 0)
      Me._wTDSalesGross = DataHelper.TryGetValueFromReader(Of Double)(reader, "WTDSalesGross", 0)
      Me._wTDBudget = DataHelper.TryGetValueFromReader(Of Double)(reader, "WTDBudget", 0)
      Me._weekBudget = DataHelper.TryGetValueFromReader(Of Double)(reader, "WeekBudget", 0)
      Me._daySalesLY = DataHelper.TryGetValueFromReader(Of Double)(reader, "DaySalesLY", 0)
      Me._daySalesLYGross = DataHelper.TryGetValueFromReader(Of Double)(reader, "DaySalesLYGross", 0)
      Me._dayTrxCountLY = DataHelper.TryGetValueFromReader(Of Long)(reader, "DayTrxCountLY", 0)
      Me._wTDSalesLY = DataHelper.TryGetValueFromReader(Of Double)(reader, "WTDSalesLY", 0)
      Me._wTDSalesLYGross = DataHelper.TryGetValueFromReader(Of Double)(reader, "WTDSalesLYGross", 0)
      Me._wTDTrxCountLY = DataHelper.TryGetValueFromReader(Of Long)(reader, "WTDTrxCountLY", 0)
      Me._foodDaySales = DataHelper.TryGetValueFromReader(Of Double)(reader, "FoodDaySales", 0)
      Me._foodDaySalesGross = DataHelper.TryGetValueFromReader(Of Double)(reader, "FoodDaySalesGross", 0)
      Me._foodDaySalesQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "FoodDaySalesQty", 0)
      Me._foodDayUPT = DataHelper.TryGetValueFromReader(Of Double)(reader, "FoodDayUPT", 0)
      Me._foodWTDSales = DataHelper.TryGetValueFromReader(Of Double)(reader, "FoodWTDSales", 0)
      Me._foodWTDSalesGross = DataHelper.TryGetValueFromReader(Of Double)(reader, "FoodWTDSalesGross", 0)
      Me._foodWTDSalesQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "FoodWTDSalesQty", 0)
      Me._foodMarkoutQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "FoodMarkoutQty", 0)
      Me._foodMarkoutAndSampleCOGS = DataHelper.TryGetValueFromReader(Of Double)(reader, "FoodMarkoutAndSampleCOGS", 0)
      Me._foodWTDMarkoutQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "FoodWTDMarkoutQty", 0)
      Me._foodWTDMarkoutAndSampleCOGS = DataHelper.TryGetValueFromReader(Of Double)(reader, "FoodWTDMarkoutAndSampleCOGS", 0)
      Me._compDayStore = DataHelper.TryGetValueFromReader(Of Int16)(reader, "CompDayStore", 0)
      Me._compDaySales = DataHelper.TryGetValueFromReader(Of Double)(reader, "CompDaySales", 0)
      Me._compDaySalesGross = DataHelper.TryGetValueFromReader(Of Double)(reader, "CompDaySalesGross", 0)
      Me._compDayTrxCount = DataHelper.TryGetValueFromReader(Of Long)(reader, "CompDayTrxCount", 0)
      Me._compWTDStore = DataHelper.TryGetValueFromReader(Of Int16)(reader, "CompWTDStore", 0)
      Me._compWTDSales = DataHelper.TryGetValueFromReader(Of Double)(reader, "CompWTDSales", 0)
      Me._compWTDSalesGross = DataHelper.TryGetValueFromReader(Of Double)(reader, "CompWTDSalesGross", 0)
      Me._compWTDTrxCount = DataHelper.TryGetValueFromReader(Of Long)(reader, "CompWTDTrxCount", 0)
    ' Close runs only after all 39 reads have returned. If one of the reads above throws, this
    ' line is not reached and the reader's state is left to the caller.
    If closeAfterRead Then
      reader.Close()
    End If
  End Sub

  ''' <summary>
  ''' Builds an instance from an IDictionary keyed by the same names as Items. This constructor has
  ''' no explicit MyBase.New call, so VB calls the base's parameterless constructor implicitly.
  ''' </summary>
  Public Sub New(ByVal dictionary As IDictionary)
    ' Text values pass String.Empty as the third argument, where the row and reader constructors
    ' pass Nothing. The same input source can therefore produce different text defaults depending
    ' on which constructor is used.
    Me._entityName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EntityName", String.Empty)
    Me._ownerEntityName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "OwnerEntityName", String.Empty)
    Me._areaName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AreaName", String.Empty)
    Me._fiscalWeek = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FiscalWeek", String.Empty)
    ' Nothing passed for a Long, Double or Int16 type argument is that type's zero. In effect
    ' these numeric calls pass the same 0 the row and reader constructors pass.
    Me._dayTrxCount = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "DayTrxCount", Nothing)
    Me._daySales = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "DaySales", Nothing)
    Me._daySalesGross = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "DaySalesGross", Nothing)
    Me._transactionAvg = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TransactionAvg", Nothing)
    Me._dayBudget = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "DayBudget", Nothing)
    ' The value requested here is Int16, so the dictionary entry for DaysSoFar must be convertible
    ' to that type by the helper.
    Me._daysSoFar = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "DaysSoFar", Nothing)
    Me._wTDSales = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "WTDSales", Nothing)
    Me._wTDSalesGross = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "WTDSalesGross", Nothing)
    Me._wTDBudget = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "WTDBudget", Nothing)
    Me._weekBudget = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "WeekBudget", Nothing)
    Me._daySalesLY = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "DaySalesLY", Nothing)
    Me._daySalesLYGross = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "DaySalesLYGross", Nothing)
    Me._dayTrxCountLY = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "DayTrxCountLY", Nothing)
    Me._wTDSalesLY = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "WTDSalesLY", Nothing)
    Me._wTDSalesLYGross = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "WTDSalesLYGross", Nothing)
    Me._wTDTrxCountLY = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "WTDTrxCountLY", Nothing)
    Me._foodDaySales = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "FoodDaySales", Nothing)
    Me._foodDaySalesGross = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "FoodDaySalesGross", Nothing)
    Me._foodDaySalesQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "FoodDaySalesQty", Nothing)
    Me._foodDayUPT = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "FoodDayUPT", Nothing)
    Me._foodWTDSales = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "FoodWTDSales", Nothing)
    Me._foodWTDSalesGross = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "FoodWTDSalesGross", Nothing)
    Me._foodWTDSalesQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "FoodWTDSalesQty", Nothing)
    Me._foodMarkoutQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "FoodMarkoutQty", Nothing)
    Me._foodMarkoutAndSampleCOGS = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "FoodMarkoutAndSampleCOGS", Nothing)
    Me._foodWTDMarkoutQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "FoodWTDMarkoutQty", Nothing)
    Me._foodWTDMarkoutAndSampleCOGS = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "FoodWTDMarkoutAndSampleCOGS", Nothing)
    Me._compDayStore = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "CompDayStore", Nothing)
    Me._compDaySales = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CompDaySales", Nothing)
    Me._compDaySalesGross = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CompDaySalesGross", Nothing)
    Me._compDayTrxCount = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "CompDayTrxCount", Nothing)
    Me._compWTDStore = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "CompWTDStore", Nothing)
    Me._compWTDSales = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CompWTDSales", Nothing)
    Me._compWTDSalesGross = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CompWTDSalesGross", Nothing)
    Me._compWTDTrxCount = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "CompWTDTrxCount", Nothing)
  End Sub

  ''' <summary>
  ''' XmlIgnore keeps XmlSerializer from handling this dictionary. The same values are still
  ''' serialized through the individual public properties.
  ''' </summary>
  <XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
    Get
      ' Lazy build: the dictionary is created only on the first read after construction or after a
      ' setter has cleared it. Reads in between return the same instance without copying again.
      If (Me._items Is Nothing) Then
        ' A fresh dictionary is created on each rebuild, so a reference taken before a setter ran
        ' still holds the old values.
        Me._items = New Dictionary(Of String, Object)
        ' Dictionary.Add throws on a duplicate key, so each of the 39 names may appear only once
        ' in this block. The key strings match the column names read by the constructors.
        Me._items.Add("EntityName", Me._entityName)
        Me._items.Add("OwnerEntityName", Me._ownerEntityName)
        Me._items.Add("AreaName", Me._areaName)
        Me._items.Add("FiscalWeek", Me._fiscalWeek)
        ' Numeric fields are boxed when added, so each entry is a snapshot of the value at build
        ' time. That is why every setter clears _items instead of leaving it to pick up the
        ' change.
        Me._items.Add("DayTrxCount", Me._dayTrxCount)
        Me._items.Add("DaySales", Me._daySales)
        Me._items.Add("DaySalesGross", Me._daySalesGross)
        Me._items.Add("TransactionAvg", Me._transactionAvg)
        Me._items.Add("DayBudget", Me._dayBudget)
        Me._items.Add("DaysSoFar", Me._daysSoFar)
        Me._items.Add("WTDSales", Me._wTDSales)
        Me._items.Add("WTDSalesGross", Me._wTDSalesGross)
        Me._items.Add("WTDBudget", Me._wTDBudget)
        Me._items.Add("WeekBudget", Me._weekBudget)
        Me._items.Add("DaySalesLY", Me._daySalesLY)
        Me._items.Add("DaySalesLYGross", Me._daySalesLYGross)
        Me._items.Add("DayTrxCountLY", Me._dayTrxCountLY)
        Me._items.Add("WTDSalesLY", Me._wTDSalesLY)
        Me._items.Add("WTDSalesLYGross", Me._wTDSalesLYGross)
        Me._items.Add("WTDTrxCountLY", Me._wTDTrxCountLY)
        Me._items.Add("FoodDaySales", Me._foodDaySales)
        Me._items.Add("FoodDaySalesGross", Me._foodDaySalesGross)
        Me._items.Add("FoodDaySalesQty", Me._foodDaySalesQty)
        Me._items.Add("FoodDayUPT", Me._foodDayUPT)
        Me._items.Add("FoodWTDSales", Me._foodWTDSales)
        Me._items.Add("FoodWTDSalesGross", Me._foodWTDSalesGross)
        Me._items.Add("FoodWTDSalesQty", Me._foodWTDSalesQty)
        Me._items.Add("FoodMarkoutQty", Me._foodMarkoutQty)
        Me._items.Add("FoodMarkoutAndSampleCOGS", Me._foodMarkoutAndSampleCOGS)
        Me._items.Add("FoodWTDMarkoutQty", Me._foodWTDMarkoutQty)
        Me._items.Add("FoodWTDMarkoutAndSampleCOGS", Me._foodWTDMarkoutAndSampleCOGS)
        Me._items.Add("CompDayStore", Me._compDayStore)
        Me._items.Add("CompDaySales", Me._compDaySales)
        Me._items.Add("CompDaySalesGross", Me._compDaySalesGross)
        Me._items.Add("CompDayTrxCount", Me._compDayTrxCount)
        Me._items.Add("CompWTDStore", Me._compWTDStore)
        Me._items.Add("CompWTDSales", Me._compWTDSales)
        Me._items.Add("CompWTDSalesGross", Me._compWTDSalesGross)
        ' With this line the cache holds 39 entries, one per field, in declaration order.
        Me._items.Add("CompWTDTrxCount", Me._compWTDTrxCount)
      End If
      ' Returns the cached instance itself. Entries a caller adds or changes in it are seen by
      ' later readers until the next setter clears the cache, but they are never written back into
      ' the fields or properties.
      Return Me._items
    End Get
  End Property

  ''' <summary>
  ''' Returns a shared instance whose text fields are String.Empty and whose numbers are all 0.
  ''' Every call returns that same object, so a change made through its public setters is seen by
  ''' all later callers of Empty.
  ''' </summary>
  Public Shared ReadOnly Property Empty() As DailyDashboardDMReportData
    Get
      ' The instance is built on the first call only. Later calls skip straight to the return.
      If (DailyDashboardDMReportData._empty Is Nothing) Then
        DailyDashboardDMReportData._empty = New DailyDashboardDMReportData
        With DailyDashboardDMReportData._empty
          ' The values are assigned through the properties, not the fields. Going from Nothing to
          ' String.Empty counts as a change, so each of the four text setters clears _items and
          ' raises OnPropertyChanged on the new object.
          .EntityName = String.Empty
          .OwnerEntityName = String.Empty
          .AreaName = String.Empty
          .FiscalWeek = String.Empty
          ' The numeric fields already hold 0 from their initializers. Setting 0 over 0 matches
          ' none of the setter conditions, so none of these numeric assignments stores anything or
          ' raises an event.
          .DayTrxCount = 0
          .DaySales = 0
          .DaySalesGross = 0
          .TransactionAvg = 0
          .DayBudget = 0
          .DaysSoFar = 0
          .WTDSales = 0
          .WTDSalesGross = 0
          .WTDBudget = 0
          .WeekBudget = 0
          .DaySalesLY = 0
          .DaySalesLYGross = 0
          .DayTrxCountLY = 0
          .WTDSalesLY = 0
          .WTDSalesLYGross = 0
          .WTDTrxCountLY = 0
          .FoodDaySales = 0
          .FoodDaySalesGross = 0
          .FoodDaySalesQty = 0
          .FoodDayUPT = 0
          .FoodWTDSales = 0
          .FoodWTDSalesGross = 0
          .FoodWTDSalesQty = 0
          .FoodMarkoutQty = 0
          .FoodMarkoutAndSampleCOGS = 0
          .FoodWTDMarkoutQty = 0
          .FoodWTDMarkoutAndSampleCOGS = 0
          .CompDayStore = 0
          .CompDaySales = 0
          .CompDaySalesGross = 0
          .CompDayTrxCount = 0
          .CompWTDStore = 0
          .CompWTDSales = 0
          .CompWTDSalesGross = 0
          .CompWTDTrxCount = 0
        End With
      End If
      ' Reached on both the building call and every later call, always with the one instance held
      ' in _empty.
      Return DailyDashboardDMReportData._empty
    End Get
  End Property

  ''' <summary>
  ''' Backing store for the shared Empty instance. It stays Nothing until Empty is first read.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As DailyDashboardDMReportData

  ''' <summary>
  ''' Collects the PropertyInfo of each of the 39 public properties by reflection, in field
  ''' declaration order. The strings must match the property names exactly.
  ''' </summary>
  Public Shared Function PropertyInformation() As PropertyInfoCollection
    ' A new collection is built on every call, so callers can change their copy without affecting
    ' others. The cost is 39 reflection lookups each time.
    Dim piColl As New PropertyInfoCollection
    Dim entityType As Type = GetType(DailyDashboardDMReportData)
    ' Type.GetProperty returns Nothing when no public property has the given name. Renaming a
    ' property without updating its string here puts Nothing into the collection instead of
    ' raising an error.
    piColl.Add(entityType.GetProperty("EntityName"))
    piColl.Add(entityType.GetProperty("OwnerEntityName"))
    piColl.Add(entityType.GetProperty("AreaName"))
    piColl.Add(entityType.GetProperty("FiscalWeek"))
    piColl.Add(entityType.GetProperty("DayTrxCount"))
    piColl.Add(entityType.GetProperty("DaySales"))
    piColl.Add(entityType.GetProperty("DaySalesGross"))
    piColl.Add(entityType.GetProperty("TransactionAvg"))
    piColl.Add(entityType.GetProperty("DayBudget"))
    piColl.Add(entityType.GetProperty("DaysSoFar"))
    piColl.Add(entityType.GetProperty("WTDSales"))
    piColl.Add(entityType.GetProperty("WTDSalesGross"))
    piColl.Add(entityType.GetProperty("WTDBudget"))
    piColl.Add(entityType.GetProperty("WeekBudget"))
    piColl.Add(entityType.GetProperty("DaySalesLY"))
    piColl.Add(entityType.GetProperty("DaySalesLYGross"))
    piColl.Add(entityType.GetProperty("DayTrxCountLY"))
    piColl.Add(entityType.GetProperty("WTDSalesLY"))
    piColl.Add(entityType.GetProperty("WTDSalesLYGross"))
    piColl.Add(entityType.GetProperty("WTDTrxCountLY"))
    piColl.Add(entityType.GetProperty("FoodDaySales"))
    piColl.Add(entityType.GetProperty("FoodDaySalesGross"))
    piColl.Add(entityType.GetProperty("FoodDaySalesQty"))
    piColl.Add(entityType.GetProperty("FoodDayUPT"))
    piColl.Add(entityType.GetProperty("FoodWTDSales"))
    piColl.Add(entityType.GetProperty("FoodWTDSalesGross"))
    piColl.Add(entityType.GetProperty("FoodWTDSalesQty"))
    piColl.Add(entityType.GetProperty("FoodMarkoutQty"))
    piColl.Add(entityType.GetProperty("FoodMarkoutAndSampleCOGS"))
    piColl.Add(entityType.GetProperty("FoodWTDMarkoutQty"))
    piColl.Add(entityType.GetProperty("FoodWTDMarkoutAndSampleCOGS"))
    piColl.Add(entityType.GetProperty("CompDayStore"))
    piColl.Add(entityType.GetProperty("CompDaySales"))
    piColl.Add(entityType.GetProperty("CompDaySalesGross"))
    piColl.Add(entityType.GetProperty("CompDayTrxCount"))
    piColl.Add(entityType.GetProperty("CompWTDStore"))
    piColl.Add(entityType.GetProperty("CompWTDSales"))
    piColl.Add(entityType.GetProperty("CompWTDSalesGross"))
    piColl.Add(entityType.GetProperty("CompWTDTrxCount"))
    Return piColl
  End Function

  ''' <summary>
  ''' Returns exactly what PropertyInformation returns, a freshly built list of the same 39
  ''' properties. Reader-based and other callers therefore see one shared column order.
  ''' </summary>
  Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    Return DailyDashboardDMReportData.PropertyInformation()
  End Function

  ''' <summary>
  ''' The text setters below all follow one pattern. A value is stored only if it differs from the
  ''' current one, then _items is cleared, then the change event is raised with the property name.
  ''' </summary>
  Public Overridable Property EntityName() As String
    Get
      Return _entityName
    End Get
    Set(ByVal value As String)
      ' The first clause covers Nothing to text and is tested before the second, so Equals is
      ' never called on a Nothing field. String.Equals is ordinal and case-sensitive. Setting
      ' "North" over "north" counts as a change, while setting "North" over "North" does nothing.
      If ((_entityName Is Nothing AndAlso value IsNot Nothing) OrElse _
						(value IsNot Nothing AndAlso Not _entityName.Equals(value)) OrElse _
						(value Is Nothing AndAlso _entityName IsNot Nothing)) Then
        _entityName = value
        ' The cache is cleared before OnPropertyChanged runs. A handler that reads Items
        ' during the event therefore gets the new value.
        _items = Nothing
        OnPropertyChanged("EntityName")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Follows the same change test as EntityName. Nothing and String.Empty count as different, so
  ''' switching between them raises an event.
  ''' </summary>
  Public Overridable Property OwnerEntityName() As String
    Get
      Return _ownerEntityName
    End Get
    Set(ByVal value As String)
      If ((_ownerEntityName Is Nothing AndAlso value IsNot Nothing) OrElse _
						(value IsNot Nothing AndAlso Not _ownerEntityName.Equals(value)) OrElse _
						(value Is Nothing AndAlso _ownerEntityName IsNot Nothing)) Then
        _ownerEntityName = value
        ' Cleared before the event, as in EntityName.
        _items = Nothing
        OnPropertyChanged("OwnerEntityName")
      End If
    End Set
  End Property

  ''' <summary>
  ''' The guard is the same three-clause test as EntityName, applied to _areaName.
  ''' </summary>
  Public Overridable Property AreaName() As String
    Get
      Return _areaName
    End Get
    Set(ByVal value As String)
      If ((_areaName Is Nothing AndAlso value IsNot Nothing) OrElse _
						(value IsNot Nothing AndAlso Not _areaName.Equals(value)) OrElse _
						(value Is Nothing AndAlso _areaName IsNot Nothing)) Then
        _areaName = value
        _items = Nothing
        ' The string passed to OnPropertyChanged must match the property name exactly. A typo here
        ' would not be caught by the compiler.
        OnPropertyChanged("AreaName")
      End If
    End Set
  End Property

  ''' <summary>
  ''' FiscalWeek is stored as free text, and no format is checked by the setter or by any
  ''' constructor.
  ''' </summary>
  Public Overridable Property FiscalWeek() As String
    Get
      Return _fiscalWeek
    End Get
    Set(ByVal value As String)
      If ((_fiscalWeek Is Nothing AndAlso value IsNot Nothing) OrElse _
						(value IsNot Nothing AndAlso Not _fiscalWeek.Equals(value)) OrElse _
						(value Is Nothing AndAlso _fiscalWeek IsNot Nothing)) Then
        _fiscalWeek = value
        _items = Nothing
        OnPropertyChanged("FiscalWeek")
      End If
    End Set
  End Property

  ''' <summary>
  ''' The numeric setters below share one test. In their conditions, Nothing for a Long, Double or
  ''' Int16 is 0. The three clauses together fire exactly when the old and new values differ.
  ''' </summary>
  Public Overridable Property DayTrxCount() As Long
    Get
      Return _dayTrxCount
    End Get
    Set(ByVal value As Long)
      ' Trace with old 0 and new 5: the first clause is true. With old 5 and new 0: only the third
      ' clause is true. With old 5 and new 7: the second clause is true. With old 5 and new 5: no
      ' clause holds, so nothing is stored or raised.
      If ((_dayTrxCount = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _dayTrxCount.Equals(value)) OrElse _
						(value = Nothing And Not _dayTrxCount = Nothing)) Then
        ' Store, then clear the cache, then raise the event. A handler reading the property or
        ' Items therefore sees the new value.
        _dayTrxCount = value
        _items = Nothing
        OnPropertyChanged("DayTrxCount")
      End If
    End Set
  End Property

  ''' <summary>
  ''' For Double, 0.0 and -0.0 compare equal to Nothing. Setting -0.0 over 0.0 matches no clause and
  ''' keeps the stored 0.0. NaN over NaN also matches none, because Double.Equals treats two NaNs as
  ''' equal.
  ''' </summary>
  Public Overridable Property DaySales() As Double
    Get
      Return _daySales
    End Get
    Set(ByVal value As Double)
      If ((_daySales = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _daySales.Equals(value)) OrElse _
						(value = Nothing And Not _daySales = Nothing)) Then
        _daySales = value
        _items = Nothing
        OnPropertyChanged("DaySales")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gross and net amounts are independent fields. Setting DaySales never touches DaySalesGross,
  ''' and the reverse is also true.
  ''' </summary>
  Public Overridable Property DaySalesGross() As Double
    Get
      Return _daySalesGross
    End Get
    Set(ByVal value As Double)
      If ((_daySalesGross = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _daySalesGross.Equals(value)) OrElse _
						(value = Nothing And Not _daySalesGross = Nothing)) Then
        _daySalesGross = value
        _items = Nothing
        OnPropertyChanged("DaySalesGross")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Stored as given and never recomputed. Changing DaySales or DayTrxCount leaves this value as it
  ''' was.
  ''' </summary>
  Public Overridable Property TransactionAvg() As Double
    Get
      Return _transactionAvg
    End Get
    Set(ByVal value As Double)
      If ((_transactionAvg = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _transactionAvg.Equals(value)) OrElse _
						(value = Nothing And Not _transactionAvg = Nothing)) Then
        _transactionAvg = value
        _items = Nothing
        OnPropertyChanged("TransactionAvg")
      End If
    End Set
  End Property

  ''' <summary>
  ''' DayBudget, WTDBudget and WeekBudget are three separate fields with no checks between them. The
  ''' class never derives one from another.
  ''' </summary>
  Public Overridable Property DayBudget() As Double
    Get
      Return _dayBudget
    End Get
    Set(ByVal value As Double)
      If ((_dayBudget = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _dayBudget.Equals(value)) OrElse _
						(value = Nothing And Not _dayBudget = Nothing)) Then
        _dayBudget = value
        _items = Nothing
        OnPropertyChanged("DayBudget")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Int16 comparisons against Nothing work the same way as for Long and Double, with 0 as the
  ''' reference value.
  ''' </summary>
  Public Overridable Property DaysSoFar() As Int16
    Get
      Return _daysSoFar
    End Get
    Set(ByVal value As Int16)
      If ((_daysSoFar = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _daysSoFar.Equals(value)) OrElse _
						(value = Nothing And Not _daysSoFar = Nothing)) Then
        _daysSoFar = value
        _items = Nothing
        OnPropertyChanged("DaysSoFar")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Day and WTD figures are set separately. Updating a day amount does not add it into the
  ''' matching WTD field.
  ''' </summary>
  Public Overridable Property WTDSales() As Double
    Get
      Return _wTDSales
    End Get
    Set(ByVal value As Double)
      If ((_wTDSales = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _wTDSales.Equals(value)) OrElse _
						(value = Nothing And Not _wTDSales = Nothing)) Then
        _wTDSales = value
        _items = Nothing
        OnPropertyChanged("WTDSales")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Same guard and invalidation as DaySalesGross.
  ''' </summary>
  Public Overridable Property WTDSalesGross() As Double
    Get
      Return _wTDSalesGross
    End Get
    Set(ByVal value As Double)
      If ((_wTDSalesGross = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _wTDSalesGross.Equals(value)) OrElse _
						(value = Nothing And Not _wTDSalesGross = Nothing)) Then
        _wTDSalesGross = value
        _items = Nothing
        OnPropertyChanged("WTDSalesGross")
      End If
    End Set
  End Property

  ''' <summary>
  ''' A change here clears _items but leaves WeekBudget and DayBudget unchanged.
  ''' </summary>
  Public Overridable Property WTDBudget() As Double
    Get
      Return _wTDBudget
    End Get
    Set(ByVal value As Double)
      If ((_wTDBudget = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _wTDBudget.Equals(value)) OrElse _
						(value = Nothing And Not _wTDBudget = Nothing)) Then
        _wTDBudget = value
        _items = Nothing
        OnPropertyChanged("WTDBudget")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Same numeric change test as the other budget properties.
  ''' </summary>
  Public Overridable Property WeekBudget() As Double
    Get
      Return _weekBudget
    End Get
    Set(ByVal value As Double)
      If ((_weekBudget = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _weekBudget.Equals(value)) OrElse _
						(value = Nothing And Not _weekBudget = Nothing)) Then
        _weekBudget = value
        _items = Nothing
        OnPropertyChanged("WeekBudget")
      End If
    End Set
  End Property

  ''' <summary>
  ''' The LY fields follow the same pattern, holding the amounts supplied by the caller or data
  ''' source without any link to the current-year fields.
  ''' </summary>
  Public Overridable Property DaySalesLY() As Double
    Get
      Return _daySalesLY
    End Get
    Set(ByVal value As Double)
      If ((_daySalesLY = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _daySalesLY.Equals(value)) OrElse _
						(value = Nothing And Not _daySalesLY = Nothing)) Then
        _daySalesLY = value
        _items = Nothing
        OnPropertyChanged("DaySalesLY")
      End If
    End Set
  End Property

  Public Overridable Property DaySalesLYGross() As Double
    Get
      Return _daySalesLYGross
    End Get
    Set(ByVal value As Double)
      If ((_daySalesLYGross = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _daySalesLYGross.Equals(value)) OrElse _
						(value = Nothing And Not _daySalesLYGross = Nothing)) Then
        _daySalesLYGross = value
        _items = Nothing
        OnPropertyChanged("DaySalesLYGross")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Long, like DayTrxCount, so the comparison with Nothing is against 0L.
  ''' </summary>
  Public Overridable Property DayTrxCountLY() As Long
    Get
      Return _dayTrxCountLY
    End Get
    Set(ByVal value As Long)
      If ((_dayTrxCountLY = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _dayTrxCountLY.Equals(value)) OrElse _
						(value = Nothing And Not _dayTrxCountLY = Nothing)) Then
        _dayTrxCountLY = value
        _items = Nothing
        OnPropertyChanged("DayTrxCountLY")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Invalidates Items so the WTDSalesLY entry is rebuilt on its next read.
  ''' </summary>
  Public Overridable Property WTDSalesLY() As Double
    Get
      Return _wTDSalesLY
    End Get
    Set(ByVal value As Double)
      If ((_wTDSalesLY = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _wTDSalesLY.Equals(value)) OrElse _
						(value = Nothing And Not _wTDSalesLY = Nothing)) Then
        _wTDSalesLY = value
        _items = Nothing
        OnPropertyChanged("WTDSalesLY")
      End If
    End Set
  End Property

  Public Overridable Property WTDSalesLYGross() As Double
    Get
      Return _wTDSalesLYGross
    End Get
    Set(ByVal value As Double)
      If ((_wTDSalesLYGross = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _wTDSalesLYGross.Equals(value)) OrElse _
						(value = Nothing And Not _wTDSalesLYGross = Nothing)) Then
        _wTDSalesLYGross = value
        _items = Nothing
        OnPropertyChanged("WTDSalesLYGross")
      End If
    End Set
  End Property

  ''' <summary>
  ''' The last LY field. Its change test and event order match DayTrxCountLY.
  ''' </summary>
  Public Overridable Property WTDTrxCountLY() As Long
    Get
      Return _wTDTrxCountLY
    End Get
    Set(ByVal value As Long)
      If ((_wTDTrxCountLY = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _wTDTrxCountLY.Equals(value)) OrElse _
						(value = Nothing And Not _wTDTrxCountLY = Nothing)) Then
        _wTDTrxCountLY = value
        _items = Nothing
        OnPropertyChanged("WTDTrxCountLY")
      End If
    End Set
  End Property

  ''' <summary>
  ''' The food amounts are kept apart from DaySales. Setting one never adjusts the other.
  ''' </summary>
  Public Overridable Property FoodDaySales() As Double
    Get
      Return _foodDaySales
    End Get
    Set(ByVal value As Double)
      If ((_foodDaySales = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _foodDaySales.Equals(value)) OrElse _
						(value = Nothing And Not _foodDaySales = Nothing)) Then
        _foodDaySales = value
        _items = Nothing
        OnPropertyChanged("FoodDaySales")
      End If
    End Set
  End Property

  Public Overridable Property FoodDaySalesGross() As Double
    Get
      Return _foodDaySalesGross
    End Get
    Set(ByVal value As Double)
      If ((_foodDaySalesGross = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _foodDaySalesGross.Equals(value)) OrElse _
						(value = Nothing And Not _foodDaySalesGross = Nothing)) Then
        _foodDaySalesGross = value
        _items = Nothing
        OnPropertyChanged("FoodDaySalesGross")
      End If
    End Set
  End Property

  Public Overridable Property FoodDaySalesQty() As Double
    Get
      Return _foodDaySalesQty
    End Get
    Set(ByVal value As Double)
      If ((_foodDaySalesQty = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _foodDaySalesQty.Equals(value)) OrElse _
						(value = Nothing And Not _foodDaySalesQty = Nothing)) Then
        _foodDaySalesQty = value
        _items = Nothing
        OnPropertyChanged("FoodDaySalesQty")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Stored as supplied. It is not recalculated from FoodDaySalesQty or any transaction count when
  ''' those change.
  ''' </summary>
  Public Overridable Property FoodDayUPT() As Double
    Get
      Return _foodDayUPT
    End Get
    Set(ByVal value As Double)
      If ((_foodDayUPT = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _foodDayUPT.Equals(value)) OrElse _
						(value = Nothing And Not _foodDayUPT = Nothing)) Then
        _foodDayUPT = value
        _items = Nothing
        OnPropertyChanged("FoodDayUPT")
      End If
    End Set
  End Property

  Public Overridable Property FoodWTDSales() As Double
    Get
      Return _foodWTDSales
    End Get
    Set(ByVal value As Double)
      If ((_foodWTDSales = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _foodWTDSales.Equals(value)) OrElse _
						(value = Nothing And Not _foodWTDSales = Nothing)) Then
        _foodWTDSales = value
        _items = Nothing
        OnPropertyChanged("FoodWTDSales")
      End If
    End Set
  End Property

  Public Overridable Property FoodWTDSalesGross() As Double
    Get
      Return _foodWTDSalesGross
    End Get
    Set(ByVal value As Double)
      If ((_foodWTDSalesGross = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _foodWTDSalesGross.Equals(value)) OrElse _
						(value = Nothing And Not _foodWTDSalesGross = Nothing)) Then
        _foodWTDSalesGross = value
        _items = Nothing
        OnPropertyChanged("FoodWTDSalesGross")
      End If
    End Set
  End Property

  ''' <summary>
  ''' A Double quantity, so fractional values are kept as given.
  ''' </summary>
  Public Overridable Property FoodWTDSalesQty() As Double
    Get
      Return _foodWTDSalesQty
    End Get
    Set(ByVal value As Double)
      If ((_foodWTDSalesQty = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _foodWTDSalesQty.Equals(value)) OrElse _
						(value = Nothing And Not _foodWTDSalesQty = Nothing)) Then
        _foodWTDSalesQty = value
        _items = Nothing
        OnPropertyChanged("FoodWTDSalesQty")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Day and WTD markout quantities are separate fields with no rollup between them.
  ''' </summary>
  Public Overridable Property FoodMarkoutQty() As Double
    Get
      Return _foodMarkoutQty
    End Get
    Set(ByVal value As Double)
      If ((_foodMarkoutQty = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _foodMarkoutQty.Equals(value)) OrElse _
						(value = Nothing And Not _foodMarkoutQty = Nothing)) Then
        _foodMarkoutQty = value
        _items = Nothing
        OnPropertyChanged("FoodMarkoutQty")
      End If
    End Set
  End Property

  ''' <summary>
  ''' A single combined amount. The class holds no separate markout and sample parts to check it
  ''' against.
  ''' </summary>
  Public Overridable Property FoodMarkoutAndSampleCOGS() As Double
    Get
      Return _foodMarkoutAndSampleCOGS
    End Get
    Set(ByVal value As Double)
      If ((_foodMarkoutAndSampleCOGS = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _foodMarkoutAndSampleCOGS.Equals(value)) OrElse _
						(value = Nothing And Not _foodMarkoutAndSampleCOGS = Nothing)) Then
        _foodMarkoutAndSampleCOGS = value
        _items = Nothing
        OnPropertyChanged("FoodMarkoutAndSampleCOGS")
      End If
    End Set
  End Property

  Public Overridable Property FoodWTDMarkoutQty() As Double
    Get
      Return _foodWTDMarkoutQty
    End Get
    Set(ByVal value As Double)
      If ((_foodWTDMarkoutQty = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _foodWTDMarkoutQty.Equals(value)) OrElse _
						(value = Nothing And Not _foodWTDMarkoutQty = Nothing)) Then
        _foodWTDMarkoutQty = value
        _items = Nothing
        OnPropertyChanged("FoodWTDMarkoutQty")
      End If
    End Set
  End Property

  ''' <summary>
  ''' The last food field. Its change test and event order match the other Double properties.
  ''' </summary>
  Public Overridable Property FoodWTDMarkoutAndSampleCOGS() As Double
    Get
      Return _foodWTDMarkoutAndSampleCOGS
    End Get
    Set(ByVal value As Double)
      If ((_foodWTDMarkoutAndSampleCOGS = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _foodWTDMarkoutAndSampleCOGS.Equals(value)) OrElse _
						(value = Nothing And Not _foodWTDMarkoutAndSampleCOGS = Nothing)) Then
        _foodWTDMarkoutAndSampleCOGS = value
        _items = Nothing
        OnPropertyChanged("FoodWTDMarkoutAndSampleCOGS")
      End If
    End Set
  End Property

  ''' <summary>
  ''' An Int16 like DaysSoFar. The change test treats 0 as Nothing, so going from 0 to any non-zero
  ''' value raises an event.
  ''' </summary>
  Public Overridable Property CompDayStore() As Int16
    Get
      Return _compDayStore
    End Get
    Set(ByVal value As Int16)
      If ((_compDayStore = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _compDayStore.Equals(value)) OrElse _
						(value = Nothing And Not _compDayStore = Nothing)) Then
        _compDayStore = value
        _items = Nothing
        OnPropertyChanged("CompDayStore")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Comp figures sit beside the overall day figures. Nothing in the class keeps them within or
  ''' related to DaySales.
  ''' </summary>
  Public Overridable Property CompDaySales() As Double
    Get
      Return _compDaySales
    End Get
    Set(ByVal value As Double)
      If ((_compDaySales = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _compDaySales.Equals(value)) OrElse _
						(value = Nothing And Not _compDaySales = Nothing)) Then
        _compDaySales = value
        _items = Nothing
        OnPropertyChanged("CompDaySales")
      End If
    End Set
  End Property

  Public Overridable Property CompDaySalesGross() As Double
    Get
      Return _compDaySalesGross
    End Get
    Set(ByVal value As Double)
      If ((_compDaySalesGross = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _compDaySalesGross.Equals(value)) OrElse _
						(value = Nothing And Not _compDaySalesGross = Nothing)) Then
        _compDaySalesGross = value
        _items = Nothing
        OnPropertyChanged("CompDaySalesGross")
      End If
    End Set
  End Property

  ''' <summary>
  ''' A Long count. It is set independently of DayTrxCount and is not checked against it.
  ''' </summary>
  Public Overridable Property CompDayTrxCount() As Long
    Get
      Return _compDayTrxCount
    End Get
    Set(ByVal value As Long)
      If ((_compDayTrxCount = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _compDayTrxCount.Equals(value)) OrElse _
						(value = Nothing And Not _compDayTrxCount = Nothing)) Then
        _compDayTrxCount = value
        _items = Nothing
        OnPropertyChanged("CompDayTrxCount")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Int16, like CompDayStore, and changed independently of it.
  ''' </summary>
  Public Overridable Property CompWTDStore() As Int16
    Get
      Return _compWTDStore
    End Get
    Set(ByVal value As Int16)
      If ((_compWTDStore = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _compWTDStore.Equals(value)) OrElse _
						(value = Nothing And Not _compWTDStore = Nothing)) Then
        _compWTDStore = value
        _items = Nothing
        OnPropertyChanged("CompWTDStore")
      End If
    End Set
  End Property

  Public Overridable Property CompWTDSales() As Double
    Get
      Return _compWTDSales
    End Get
    Set(ByVal value As Double)
      If ((_compWTDSales = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _compWTDSales.Equals(value)) OrElse _
						(value = Nothing And Not _compWTDSales = Nothing)) Then
        _compWTDSales = value
        _items = Nothing
        OnPropertyChanged("CompWTDSales")
      End If
    End Set
  End Property

  Public Overridable Property CompWTDSalesGross() As Double
    Get
      Return _compWTDSalesGross
    End Get
    Set(ByVal value As Double)
      If ((_compWTDSalesGross = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _compWTDSalesGross.Equals(value)) OrElse _
						(value = Nothing And Not _compWTDSalesGross = Nothing)) Then
        _compWTDSalesGross = value
        _items = Nothing
        OnPropertyChanged("CompWTDSalesGross")
      End If
    End Set
  End Property

  ''' <summary>
  ''' The last of the 39 properties. Its name matches the final entry in Items and in
  ''' PropertyInformation.
  ''' </summary>
  Public Overridable Property CompWTDTrxCount() As Long
    Get
      Return _compWTDTrxCount
    End Get
    Set(ByVal value As Long)
      ' The same three-clause test as every other numeric setter: it fires only when the old and
      ' new values differ.
      If ((_compWTDTrxCount = Nothing And Not value = Nothing) OrElse _
						(Not value = Nothing AndAlso Not _compWTDTrxCount.Equals(value)) OrElse _
						(value = Nothing And Not _compWTDTrxCount = Nothing)) Then
        _compWTDTrxCount = value
        ' Like every setter, this clears the whole cache, so one change rebuilds all 39 Items
        ' entries on the next read.
        _items = Nothing
        OnPropertyChanged("CompWTDTrxCount")
      End If
    End Set
  End Property

End Class


End Namespace
