' Holds one scorecard row per entity as a set of decimal day and week-to-date figures, and gives a
' list and a keyed collection of such rows. Each row can be filled from the current row of a data
' reader, from a dictionary, from explicit values, or by copying another row. Every property
' setter clears a cached name-to-value dictionary, which Items rebuilds on its next read. The list
' and collection constructors step through every reader row, build a row object without closing
' the reader, and close it once at the end. Both can expose their rows again as a data reader
' whose columns come from PropertyInformation.
Imports System.Data.SqlTypes
Imports Brinofen.Common
Imports Brinofen.Common.Utils
Imports System.Collections.ObjectModel
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

''' <summary>
''' One entity's scorecard figures; the Serializable attribute lets the whole object, including its
''' fields, go through binary serialization.
''' </summary>
<Serializable()> _
Public Class DailyScorecardReport
  Inherits MxBusinessObject

  ''' <summary>
  ''' Backing fields are hidden from debugger variable windows so that only the public properties
  ''' show there.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entity As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netSales As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netSalesWTD As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _forecastNetSales As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _forecastTicketAvg As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _ticketAvg As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _ticketAvgWTD As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netSalesActVsLY As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _ticketAvgActVsLY As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netSalesActVsForecast As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _ticketAvgActVsForecast As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cashOverShort As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cashOverShortWTD As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _paidOuts As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _paidOutsWTD As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalGap As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalGapWTD As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wasteGap As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wasteGapWTD As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _missingGap As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _missingGapWTD As Decimal

  ''' <summary>
  ''' EntityID is also the key used by DailyScorecardReportCollection. KeyedCollection records the
  ''' key when the item is added, so setting this afterwards does not move the item to the new key.
  ''' </summary>
  Public Property EntityID As Long
    Get
      Return _entityID
    End Get
    Set(value As Long)
      _entityID = value
      ' Clearing the cache makes the next Items read rebuild it with the new value. Without this,
      ' Items would keep returning the value it captured before.
      _items = Nothing
    End Set
  End Property

  Public Property Entity As String
    Get
      Return _entity
    End Get
    Set(value As String)
      _entity = value
      _items = Nothing
    End Set
  End Property

  ''' <summary>
  ''' Each remaining property follows the same pattern: store the value, then drop the Items cache.
  ''' </summary>
  Public Property NetSales As Decimal
    Get
      Return _netSales
    End Get
    Set(value As Decimal)
      _netSales = value
      _items = Nothing
    End Set
  End Property

  Public Property NetSalesWTD As Decimal
    Get
      Return _netSalesWTD
    End Get
    Set(value As Decimal)
      _netSalesWTD = value
      _items = Nothing
    End Set
  End Property

  Public Property ForecastNetSales As Decimal
    Get
      Return _forecastNetSales
    End Get
    Set(value As Decimal)
      _forecastNetSales = value
      _items = Nothing
    End Set
  End Property

  Public Property ForecastTicketAvg As Decimal
    Get
      Return _forecastTicketAvg
    End Get
    Set(value As Decimal)
      _forecastTicketAvg = value
      _items = Nothing
    End Set
  End Property

  Public Property TicketAvg As Decimal
    Get
      Return _ticketAvg
    End Get
    Set(value As Decimal)
      _ticketAvg = value
      _items = Nothing
    End Set
  End Property

  Public Property TicketAvgWTD As Decimal
    Get
      Return _ticketAvgWTD
    End Get
    Set(value As Decimal)
      _ticketAvgWTD = value
      _items = Nothing
    End Set
  End Property

  Public Property NetSalesActVsLY As Decimal
    Get
      Return _netSalesActVsLY
    End Get
    Set(value As Decimal)
      _netSalesActVsLY = value
      _items = Nothing
    End Set
  End Property

  Public Property TicketAvgActVsLY As Decimal
    Get
      Return _ticketAvgActVsLY
    End Get
    Set(value As Decimal)
      _ticketAvgActVsLY = value
      _items = Nothing
    End Set
  End Property

  Public Property NetSalesActVsForecast As Decimal
    Get
      Return _netSalesActVsForecast
    End Get
    Set(value As Decimal)
      _netSalesActVsForecast = value
      _items = Nothing
    End Set
  End Property

  Public Property TicketAvgActVsForecast As Decimal
    Get
      Return _ticketAvgActVsForecast
    End Get
    Set(value As Decimal)
      _ticketAvgActVsForecast = value
      _items = Nothing
    End Set
  End Property

  Public Property CashOverShort As Decimal
    Get
      Return _cashOverShort
    End Get
    Set(value As Decimal)
      _cashOverShort = value
      _items = Nothing
    End Set
  End Property

  Public Property CashOverShortWTD As Decimal
    Get
      Return _cashOverShortWTD
    End Get
    Set(value As Decimal)
      _cashOverShortWTD = value
      _items = Nothing
    End Set
  End Property

  Public Property PaidOuts As Decimal
    Get
      Return _paidOuts
    End Get
    Set(value As Decimal)
      _paidOuts = value
      _items = Nothing
    End Set
  End Property

  Public Property PaidOutsWTD As Decimal
    Get
      Return _paidOutsWTD
    End Get
    Set(value As Decimal)
      _paidOutsWTD = value
      _items = Nothing
    End Set
  End Property

  Public Property TotalGap As Decimal
    Get
      Return _totalGap
    End Get
    Set(value As Decimal)
      _totalGap = value
      _items = Nothing
    End Set
  End Property

  Public Property TotalGapWTD As Decimal
    Get
      Return _totalGapWTD
    End Get
    Set(value As Decimal)
      _totalGapWTD = value
      _items = Nothing
    End Set
  End Property

  Public Property WasteGap As Decimal
    Get
      Return _wasteGap
    End Get
    Set(value As Decimal)
      _wasteGap = value
      _items = Nothing
    End Set
  End Property

  Public Property WasteGapWTD As Decimal
    Get
      Return _wasteGapWTD
    End Get
    Set(value As Decimal)
      _wasteGapWTD = value
      _items = Nothing
    End Set
  End Property

  Public Property MissingGap As Decimal
    Get
      Return _missingGap
    End Get
    Set(value As Decimal)
      _missingGap = value
      _items = Nothing
    End Set
  End Property

  Public Property MissingGapWTD As Decimal
    Get
      Return _missingGapWTD
    End Get
    Set(value As Decimal)
      _missingGapWTD = value
      _items = Nothing
    End Set
  End Property

  ''' <summary>
  ''' Leaves every field at its type default (0 or Nothing), not at the MinValue markers that Empty
  ''' and the reader and dictionary constructors use.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Arguments are positional and nearly all Decimal, so swapping two of them still compiles.
  ''' Fields are written directly, bypassing the setters; that is harmless here because _items is
  ''' still Nothing in a new object.
  ''' </summary>
  Public Sub New(entityID As Long, entity As String, _
                 netSales As Decimal, netSalesWTD As Decimal, _
                 forecastNetSales As Decimal, forecastTicketAvg As Decimal, _
                 ticketAvg As Decimal, ticketAvgWTD As Decimal, _
                 netSalesActVsLY As Decimal, ticketAvgActVsLY As Decimal, _
                 netSalesActVsForecast As Decimal, ticketAvgActVsForecast As Decimal, _
                 cashOverShort As Decimal, cashOverShortWTD As Decimal, _
                 paidOuts As Decimal, paidOutsWTD As Decimal, _
                 totalGap As Decimal, totalGapWTD As Decimal, _
                 wasteGap As Decimal, wasteGapWTD As Decimal, _
                 missingGap As Decimal, missingGapWTD As Decimal)
    Me._entityID = entityID
    Me._entity = entity
    Me._netSales = netSales
    Me._netSalesWTD = netSalesWTD
    Me._forecastNetSales = forecastNetSales
    Me._forecastTicketAvg = forecastTicketAvg
    Me._ticketAvg = ticketAvg
    Me._ticketAvgWTD = ticketAvgWTD
    Me._netSalesActVsLY = netSalesActVsLY
    Me._ticketAvgActVsLY = ticketAvgActVsLY
    Me._netSalesActVsForecast = netSalesActVsForecast
    Me._ticketAvgActVsForecast = ticketAvgActVsForecast
    Me._cashOverShort = cashOverShort
    Me._cashOverShortWTD = cashOverShortWTD
    Me._paidOuts = paidOuts
    Me._paidOutsWTD = paidOutsWTD
    Me._totalGap = totalGap
    Me._totalGapWTD = totalGapWTD
    Me._wasteGap = wasteGap
    Me._wasteGapWTD = wasteGapWTD
    Me._missingGap = missingGap
    Me._missingGapWTD = missingGapWTD
  End Sub

  ''' <summary>
  ''' Reads only the reader's current row and never calls Read itself, so the caller must already
  ''' have moved the reader onto a row. With the default closeAfterRead of True the reader is closed
  ''' afterwards, which suits a one-row read. The list and collection pass False so they can keep
  ''' stepping through rows.
  ''' </summary>
  Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
    ' Each column is looked up by name, with Long.MinValue or Decimal.MinValue passed as the
    ' fallback value.
    Me._entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
    ' The fallback for Entity here is Nothing, while the dictionary constructor and Empty use
    ' String.Empty. Code that checks for a missing name must handle both.
    Me._entity = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)

    Me._netSales = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "NetSales", Decimal.MinValue)
    Me._netSalesWTD = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "NetSalesWTD", Decimal.MinValue)
    Me._forecastNetSales = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "ForecastNetSales", Decimal.MinValue)
    Me._forecastTicketAvg = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "ForecastTicketAvg", Decimal.MinValue)
    Me._ticketAvg = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TicketAvg", Decimal.MinValue)
    Me._ticketAvgWTD = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TicketAvgWTD", Decimal.MinValue)
    Me._netSalesActVsLY = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "NetSalesActVsLY", Decimal.MinValue)
    Me._ticketAvgActVsLY = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TicketAvgActVsLY", Decimal.MinValue)
    Me._netSalesActVsForecast = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "NetSalesActVsForecast", Decimal.MinValue)
    Me._ticketAvgActVsForecast = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TicketAvgActVsForecast", Decimal.MinValue)
    Me._cashOverShort = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "CashOverShort", Decimal.MinValue)
    Me._cashOverShortWTD = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "CashOverShortWTD", Decimal.MinValue)
    Me._paidOuts = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "PaidOuts", Decimal.MinValue)
    Me._paidOutsWTD = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "PaidOutsWTD", Decimal.MinValue)
    Me._totalGap = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TotalGap", Decimal.MinValue)
    Me._totalGapWTD = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TotalGapWTD", Decimal.MinValue)
    Me._wasteGap = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "WasteGap", Decimal.MinValue)
    Me._wasteGapWTD = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "WasteGapWTD", Decimal.MinValue)
    Me._missingGap = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "MissingGap", Decimal.MinValue)
    Me._missingGapWTD = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "MissingGapWTD", Decimal.MinValue)

    ' The reader is closed only when asked, so a reader the caller still needs stays open when
    ' False is passed.
    If (closeAfterRead) Then
      reader.Close()
    End If
  End Sub

  ''' <summary>
  ''' Uses the same key names that Items produces. A dictionary taken from Items on one row can
  ''' therefore rebuild an equal row through this constructor.
  ''' </summary>
  Public Sub New(dictionary As IDictionary)
    Me._entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
    ' The fallback is String.Empty, unlike the Nothing used by the reader constructor.
    Me._entity = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)

    Me._netSales = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSales", Decimal.MinValue)
    Me._netSalesWTD = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSalesWTD", Decimal.MinValue)
    Me._forecastNetSales = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "ForecastNetSales", Decimal.MinValue)
    Me._forecastTicketAvg = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "ForecastTicketAvg", Decimal.MinValue)
    Me._ticketAvg = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TicketAvg", Decimal.MinValue)
    Me._ticketAvgWTD = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TicketAvgWTD", Decimal.MinValue)
    Me._netSalesActVsLY = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSalesActVsLY", Decimal.MinValue)
    Me._ticketAvgActVsLY = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TicketAvgActVsLY", Decimal.MinValue)
    Me._netSalesActVsForecast = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSalesActVsForecast", Decimal.MinValue)
    Me._ticketAvgActVsForecast = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TicketAvgActVsForecast", Decimal.MinValue)
    Me._cashOverShort = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "CashOverShort", Decimal.MinValue)
    Me._cashOverShortWTD = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "CashOverShortWTD", Decimal.MinValue)
    Me._paidOuts = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "PaidOuts", Decimal.MinValue)
    Me._paidOutsWTD = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "PaidOutsWTD", Decimal.MinValue)
    Me._totalGap = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalGap", Decimal.MinValue)
    Me._totalGapWTD = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalGapWTD", Decimal.MinValue)
    Me._wasteGap = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "WasteGap", Decimal.MinValue)
    Me._wasteGapWTD = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "WasteGapWTD", Decimal.MinValue)
    Me._missingGap = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "MissingGap", Decimal.MinValue)
    Me._missingGapWTD = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "MissingGapWTD", Decimal.MinValue)
  End Sub

  ''' <summary>
  ''' Copies through the public properties, so each assignment also clears _items, which is Nothing
  ''' anyway in a new object. Passing Nothing as source throws NullReferenceException on the first
  ''' property read.
  ''' </summary>
  Public Sub New(source As DailyScorecardReport)
    Me.EntityID = source.EntityID
    Me.Entity = source.Entity
    Me.NetSales = source.NetSales
    Me.NetSalesWTD = source.NetSalesWTD
    Me.ForecastNetSales = source.ForecastNetSales
    Me.ForecastTicketAvg = source.ForecastTicketAvg
    Me.TicketAvg = source.TicketAvg
    Me.TicketAvgWTD = source.TicketAvgWTD
    Me.NetSalesActVsLY = source.NetSalesActVsLY
    Me.TicketAvgActVsLY = source.TicketAvgActVsLY
    Me.NetSalesActVsForecast = source.NetSalesActVsForecast
    Me.TicketAvgActVsForecast = source.TicketAvgActVsForecast
    Me.CashOverShort = source.CashOverShort
    Me.CashOverShortWTD = source.CashOverShortWTD
    Me.PaidOuts = source.PaidOuts
    Me.PaidOutsWTD = source.PaidOutsWTD
    Me.TotalGap = source.TotalGap
    Me.TotalGapWTD = source.TotalGapWTD
    Me.WasteGap = source.WasteGap
    Me.WasteGapWTD = source.WasteGapWTD
    Me.MissingGap = source.MissingGap
    Me.MissingGapWTD = source.MissingGapWTD
  End Sub

  ''' <summary>
  ''' Lazily built name-to-value cache; Nothing means it must be rebuilt on the next Items read.
  ''' </summary>
  Private _items As Dictionary(Of String, Object)

  ''' <summary>
  ''' XmlIgnore keeps this computed view out of XML serialization, where the same values already
  ''' appear through the individual properties.
  ''' </summary>
  <XmlIgnore()> _
  Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of String, Object)
    Get
      ' The dictionary is built only when the cache is empty. The cached instance itself is
      ' returned, so a caller who changes it changes what later reads see, until a setter clears
      ' it.
      If (Me._items Is Nothing) Then
        Me._items = New Dictionary(Of String, Object)
        ' Values are boxed into the dictionary when it is built. A later field change shows up
        ' here only because the setters drop the cache.
        Me._items.Add("EntityID", Me._entityID)
        Me._items.Add("Entity", Me._entity)
        Me._items.Add("NetSales", Me._netSales)
        Me._items.Add("NetSalesWTD", Me._netSalesWTD)
        Me._items.Add("ForecastNetSales", Me._forecastNetSales)
        Me._items.Add("ForecastTicketAvg", Me._forecastTicketAvg)
        Me._items.Add("TicketAvg", Me._ticketAvg)
        Me._items.Add("TicketAvgWTD", Me._ticketAvgWTD)
        Me._items.Add("NetSalesActVsLY", Me._netSalesActVsLY)
        Me._items.Add("TicketAvgActVsLY", Me._ticketAvgActVsLY)
        Me._items.Add("NetSalesActVsForecast", Me._netSalesActVsForecast)
        Me._items.Add("TicketAvgActVsForecast", Me._ticketAvgActVsForecast)
        Me._items.Add("CashOverShort", Me._cashOverShort)
        Me._items.Add("CashOverShortWTD", Me._cashOverShortWTD)
        Me._items.Add("PaidOuts", Me._paidOuts)
        Me._items.Add("PaidOutsWTD", Me._paidOutsWTD)
        Me._items.Add("TotalGap", Me._totalGap)
        Me._items.Add("TotalGapWTD", Me._totalGapWTD)
        Me._items.Add("WasteGap", Me._wasteGap)
        Me._items.Add("WasteGapWTD", Me._wasteGapWTD)
        Me._items.Add("MissingGap", Me._missingGap)
        Me._items.Add("MissingGapWTD", Me._missingGapWTD)
      End If
      Return Me._items
    End Get
  End Property

#Region "Properties"

  ''' <summary>
  ''' Shared cache for Empty, created on the first read and reused after that.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As DailyScorecardReport
  ''' <summary>
  ''' Every caller gets the same instance, so setting a property on Empty changes it for all later
  ''' users.
  ''' </summary>
  Public Shared ReadOnly Property Empty As DailyScorecardReport
    Get
      If (_empty Is Nothing) Then
        ' Unlike the parameterless constructor, this marks every field with Long.MinValue,
        ' String.Empty or Decimal.MinValue rather than zero.
        Dim emptyInstance As New DailyScorecardReport
        With emptyInstance
          .EntityID = Long.MinValue
          .Entity = String.Empty
          .NetSales = Decimal.MinValue
          .NetSalesWTD = Decimal.MinValue
          .ForecastNetSales = Decimal.MinValue
          .ForecastTicketAvg = Decimal.MinValue
          .TicketAvg = Decimal.MinValue
          .TicketAvgWTD = Decimal.MinValue
          .NetSalesActVsLY = Decimal.MinValue
          .TicketAvgActVsLY = Decimal.MinValue
          .NetSalesActVsForecast = Decimal.MinValue
          .TicketAvgActVsForecast = Decimal.MinValue
          .CashOverShort = Decimal.MinValue
          .CashOverShortWTD = Decimal.MinValue
          .PaidOuts = Decimal.MinValue
          .PaidOutsWTD = Decimal.MinValue
          .TotalGap = Decimal.MinValue
          .TotalGapWTD = Decimal.MinValue
          .WasteGap = Decimal.MinValue
          .WasteGapWTD = Decimal.MinValue
          .MissingGap = Decimal.MinValue
          .MissingGapWTD = Decimal.MinValue
        End With
        ' The shared field is assigned only after all properties are set, so Empty is never
        ' returned half filled.
        _empty = emptyInstance
      End If
      Return _empty
    End Get
  End Property

  ''' <summary>
  ''' Builds a new collection on each call. It lists the 22 public properties in a fixed order, and
  ''' CreateReader uses that order as the reader's column order.
  ''' </summary>
  Public Shared Function PropertyInformation() As PropertyInfoCollection
    Dim pic As PropertyInfoCollection = New PropertyInfoCollection()
    ' GetProperty returns Nothing for a name that does not exist, so each string below must match
    ' a property name exactly.
    Dim t As Type = GetType(DailyScorecardReport)

    pic.Add(t.GetProperty("EntityID"))
    pic.Add(t.GetProperty("Entity"))

    pic.Add(t.GetProperty("NetSales"))
    pic.Add(t.GetProperty("NetSalesWTD"))
    pic.Add(t.GetProperty("ForecastNetSales"))
    pic.Add(t.GetProperty("ForecastTicketAvg"))
    pic.Add(t.GetProperty("TicketAvg"))
    pic.Add(t.GetProperty("TicketAvgWTD"))
    pic.Add(t.GetProperty("NetSalesActVsLY"))
    pic.Add(t.GetProperty("TicketAvgActVsLY"))
    pic.Add(t.GetProperty("NetSalesActVsForecast"))
    pic.Add(t.GetProperty("TicketAvgActVsForecast"))
    pic.Add(t.GetProperty("CashOverShort"))
    pic.Add(t.GetProperty("CashOverShortWTD"))
    pic.Add(t.GetProperty("PaidOuts"))
    pic.Add(t.GetProperty("PaidOutsWTD"))
    pic.Add(t.GetProperty("TotalGap"))
    pic.Add(t.GetProperty("TotalGapWTD"))
    pic.Add(t.GetProperty("WasteGap"))
    pic.Add(t.GetProperty("WasteGapWTD"))
    pic.Add(t.GetProperty("MissingGap"))
    pic.Add(t.GetProperty("MissingGapWTD"))

    Return pic
  End Function

#End Region

End Class

''' <summary>
''' Ordered list of scorecard rows. Unlike the keyed collection it accepts duplicate EntityIDs.
''' </summary>
<Serializable()> _
Public Class DailyScorecardReportList
  Inherits List(Of DailyScorecardReport)

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Reads until Read returns False, so an empty reader gives an empty list. Each row constructor
  ''' gets False so the reader stays open between rows.
  ''' </summary>
  Public Sub New(reader As IDataReader)
    Do While reader.Read
      Me.Add(New DailyScorecardReport(reader, False))
    Loop
    ' Closes the reader once after the last row, unless it was already closed.
    If Not reader.IsClosed Then reader.Close()
  End Sub

  ''' <summary>
  ''' The new list holds the same row objects as this list, typed as the base class.
  ''' </summary>
  Public Function ToBusinessObjectList() As Generic.List(Of MxBusinessObject)
    Return New Generic.List(Of MxBusinessObject)(Me.ToArray)
  End Function

  ''' <summary>
  ''' Exposes the rows as a data reader whose columns follow the order given by PropertyInformation.
  ''' </summary>
  Public Function CreateReader() As MxBusinessObjectDataReader(Of DailyScorecardReport)
    Return New MxBusinessObjectDataReader(Of DailyScorecardReport)(DirectCast(Me, Generic.IList(Of DailyScorecardReport)), DailyScorecardReport.PropertyInformation)
  End Function

End Class

''' <summary>
''' Rows keyed by EntityID, so an item can be looked up by its ID as well as by position.
''' </summary>
<Serializable()> _
Public Class DailyScorecardReportCollection
  Inherits KeyedCollection(Of Long, DailyScorecardReport)

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Adding a second row with an EntityID already present throws ArgumentException. Rows that fell
  ''' back to Long.MinValue all share that key.
  ''' </summary>
  Protected Overrides Function GetKeyForItem(item As DailyScorecardReport) As Long
    Return item.EntityID
  End Function

  ''' <summary>
  ''' Reads every reader row in order, keeping the reader open between rows by passing False.
  ''' </summary>
  Public Sub New(reader As IDataReader)

    Do While reader.Read()
      Me.Add(New DailyScorecardReport(reader, False))
    Loop

    ' Closes the reader after the loop, unless it was already closed.
    If Not reader.IsClosed Then reader.Close()

  End Sub

  ''' <summary>
  ''' DirectCast works because KeyedCollection derives from Collection, which implements IList(Of
  ''' T). The reader sees the rows in insertion order.
  ''' </summary>
  Public Function CreateReader() As MxBusinessObjectDataReader(Of DailyScorecardReport)
    Return New MxBusinessObjectDataReader(Of DailyScorecardReport)(DirectCast(Me, Generic.IList(Of DailyScorecardReport)), DailyScorecardReport.PropertyInformation)
  End Function

End Class
