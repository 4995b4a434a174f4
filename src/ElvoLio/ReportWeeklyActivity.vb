' Defines two report row types, each with a List subclass. The larger type holds ten Int32 counts,
' five Decimal amounts and a trading-date string. The smaller type holds four of the same Decimal
' amounts. A row object can be filled from explicit values, from a DataRow, from the current
' record of an IDataReader or from an IDictionary; all but the first look up column or key names
' equal to the property names. Every setter stores its value and discards a cached name-to-value
' dictionary, which Items rebuilds on demand. The list classes build rows from a whole reader or
' DataTable, and can hand the rows back as a base-type list or as a data reader described by
' PropertyInformation.
Imports RENVATEC.Utilities
Imports System.Reflection
Imports System.Xml.Serialization

Namespace ElvoLio
  ''' <summary>
  ''' Holds one row of the larger report. Each field is private, and its Overridable property setter
  ''' also sets _items to Nothing, so Items never reports a value older than the last assignment
  ''' made through a property.
  ''' </summary>
  <Serializable()> _
  Public Class ReportWeeklyActivityds7
    Inherits MxBusinessObject

#Region "Constructors"
    ''' <summary>
    ''' The numeric fields already start at 0 from their initializers, so these assignments change
    ''' nothing. _tradingDate is not set here and stays Nothing, whereas Empty gives it
    ''' String.Empty.
    ''' </summary>
    Public Sub New()
      MyBase.New()
      _counterCount = 0
      _pizzaCount = 0
      _totalOnlinePickupCount = 0
      _totalPickupCount = 0
      _totalOnlineDelCount = 0
      _totalDeliveryCount = 0
      _ready2GoCount = 0
      _other = 0
      _salesTotal = 0
      _canceledDockets = 0
      _noSale = 0
      _grossATV = 0
      _netATV = 0
      _onlineATV = 0
      _offlineATV = 0
    End Sub

    ''' <summary>
    ''' Arguments go straight into the fields without passing through the setters. That is harmless
    ''' because _items is still Nothing on a new object. SalesTotal sits between Other and
    ''' CanceledDockets, so positional callers must keep that order.
    ''' </summary>
    Public Sub New(ByVal counterCount As Int32, _
                   ByVal pizzaCount As Int32, _
                   ByVal totalOnlinePickupCount As Int32, _
                   ByVal totalPickupCount As Int32, _
                   ByVal totalOnlineDelCount As Int32, _
                   ByVal totalDeliveryCount As Int32, _
                   ByVal ready2GoCount As Int32, _
                   ByVal other As Int32, _
                   ByVal salesTotal As Decimal, _
                   ByVal canceledDockets As Int32, _
                   ByVal noSale As Int32, _
                   ByVal grossATV As Decimal, _
                   ByVal netATV As Decimal, _
                   ByVal onlineATV As Decimal, _
                   ByVal offlineATV As Decimal, _
                   ByVal tradingDate As String)
      MyBase.New()
      _counterCount = counterCount
      _pizzaCount = pizzaCount
      _totalOnlinePickupCount = totalOnlinePickupCount
      _totalPickupCount = totalPickupCount
      _totalOnlineDelCount = totalOnlineDelCount
      _totalDeliveryCount = totalDeliveryCount
      _ready2GoCount = ready2GoCount
      _other = other
      _salesTotal = salesTotal
      _canceledDockets = canceledDockets
      _noSale = noSale
      _grossATV = grossATV
      _netATV = netATV
      _onlineATV = onlineATV
      _offlineATV = offlineATV
      _tradingDate = tradingDate
    End Sub

    Public Sub New(ByVal row As DataRow)
      MyBase.New()
      ' Each field is read from the column whose name matches its property, with 0 passed as the
      ' default for both the Int32 and the Decimal columns.
      _counterCount = MxDataUtility.TryGetValueFromRow(Of Int32)(row, "CounterCount", 0)
      _pizzaCount = MxDataUtility.TryGetValueFromRow(Of Int32)(row, "PizzaCount", 0)
      _totalOnlinePickupCount = MxDataUtility.TryGetValueFromRow(Of Int32)(row, "TotalOnlinePickupCount", 0)
      _totalPickupCount = MxDataUtility.TryGetValueFromRow(Of Int32)(row, "TotalPickupCount", 0)
      _totalOnlineDelCount = MxDataUtility.TryGetValueFromRow(Of Int32)(row, "TotalOnlineDelCount", 0)
      _totalDeliveryCount = MxDataUtility.TryGetValueFromRow(Of Int32)(row, "TotalDeliveryCount", 0)
      _ready2GoCount = MxDataUtility.TryGetValueFromRow(Of Int32)(row, "Ready2GoCount", 0)
      _other = MxDataUtility.TryGetValueFromRow(Of Int32)(row, "Other", 0)
      _salesTotal = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "SalesTotal", 0)
      _canceledDockets = MxDataUtility.TryGetValueFromRow(Of Int32)(row, "CanceledDockets", 0)
      _noSale = MxDataUtility.TryGetValueFromRow(Of Int32)(row, "NoSale", 0)
      _grossATV = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "GrossATV", 0)
      _netATV = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "NetATV", 0)
      _onlineATV = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "OnlineATV", 0)
      _offlineATV = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "OfflineATV", 0)
      ' Here and in the reader constructor the TradingDate default is Nothing, but the dictionary
      ' constructor uses String.Empty. Code testing for a missing date must therefore allow for
      ' both values.
      _tradingDate = MxDataUtility.TryGetValueFromRow(Of String)(row, "TradingDate", Nothing)
    End Sub

    ''' <summary>
    ''' Reads only the record the reader is already positioned on, because Read is never called
    ''' here, so the caller must advance the reader first. By default the reader is closed
    ''' afterwards, which ends any further reading.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
      MyBase.New()
      _counterCount = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "CounterCount", 0)
      _pizzaCount = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "PizzaCount", 0)
      _totalOnlinePickupCount = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "TotalOnlinePickupCount", 0)
      _totalPickupCount = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "TotalPickupCount", 0)
      _totalOnlineDelCount = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "TotalOnlineDelCount", 0)
      _totalDeliveryCount = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "TotalDeliveryCount", 0)
      _ready2GoCount = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "Ready2GoCount", 0)
      _other = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "Other", 0)
      _salesTotal = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "SalesTotal", 0)
      _canceledDockets = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "CanceledDockets", 0)
      _noSale = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "NoSale", 0)
      _grossATV = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "GrossATV", 0)
      _netATV = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "NetATV", 0)
      _onlineATV = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "OnlineATV", 0)
      _offlineATV = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "OfflineATV", 0)
      _tradingDate = MxDataUtility.TryGetValueFromReader(Of String)(reader, "TradingDate", Nothing)

      ' A caller that loops over several records must pass False, as ReportWeeklyActivityds7List
      ' does. Otherwise the reader is closed after the first object is built.
      If closeAfterRead Then
        reader.Close()
      End If
    End Sub

    ''' <summary>
    ''' The keys are the same strings that Items uses, so a dictionary built from one object's Items
    ''' names every value this constructor looks for.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
      MyBase.New()
      _counterCount = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "CounterCount", 0)
      _pizzaCount = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "PizzaCount", 0)
      _totalOnlinePickupCount = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "TotalOnlinePickupCount", 0)
      _totalPickupCount = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "TotalPickupCount", 0)
      _totalOnlineDelCount = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "TotalOnlineDelCount", 0)
      _totalDeliveryCount = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "TotalDeliveryCount", 0)
      _ready2GoCount = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "Ready2GoCount", 0)
      _other = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "Other", 0)
      _salesTotal = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesTotal", 0)
      _canceledDockets = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "CanceledDockets", 0)
      _noSale = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "NoSale", 0)
      _grossATV = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "GrossATV", 0)
      _netATV = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetATV", 0)
      _onlineATV = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "OnlineATV", 0)
      _offlineATV = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "OfflineATV", 0)
      _tradingDate = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "TradingDate", String.Empty)
    End Sub
#End Region

#Region "Properties"

    ''' <summary>
    ''' Each new field needs a matching setter that clears _items, plus entries in every
    ''' constructor, in Items and in PropertyInformation. Without those entries it is missing from
    ''' those views.
    ''' </summary>
    Private _counterCount As Int32 = 0
    Public Overridable Property CounterCount() As Int32
      Get
        Return _counterCount
      End Get
      Set(ByVal value As Int32)
        Me._counterCount = value
        ' Dropping the cache makes the next Items read rebuild from the current fields.
        Me._items = Nothing
      End Set
    End Property
    Private _pizzaCount As Int32 = 0
    Public Overridable Property PizzaCount() As Int32
      Get
        Return _pizzaCount
      End Get
      Set(ByVal value As Int32)
        Me._pizzaCount = value
        ' Example: with PizzaCount = 5, a read of Items reports 5. Setting PizzaCount = 7 clears
        ' the cache, and the next read builds a new dictionary that reports 7. A dictionary
        ' fetched before the change still reports 5.
        Me._items = Nothing
      End Set
    End Property
    Private _totalOnlinePickupCount As Int32 = 0
    Public Overridable Property TotalOnlinePickupCount() As Int32
      Get
        Return _totalOnlinePickupCount
      End Get
      Set(ByVal value As Int32)
        Me._totalOnlinePickupCount = value
        Me._items = Nothing
      End Set
    End Property
    Private _totalPickupCount As Int32 = 0
    Public Overridable Property TotalPickupCount() As Int32
      Get
        Return _totalPickupCount
      End Get
      Set(ByVal value As Int32)
        Me._totalPickupCount = value
        Me._items = Nothing
      End Set
    End Property
    Private _totalOnlineDelCount As Int32 = 0
    Public Overridable Property TotalOnlineDelCount() As Int32
      Get
        Return _totalOnlineDelCount
      End Get
      Set(ByVal value As Int32)
        Me._totalOnlineDelCount = value
        Me._items = Nothing
      End Set
    End Property
    Private _totalDeliveryCount As Int32 = 0
    Public Overridable Property TotalDeliveryCount() As Int32
      Get
        Return _totalDeliveryCount
      End Get
      Set(ByVal value As Int32)
        Me._totalDeliveryCount = value
        Me._items = Nothing
      End Set
    End Property
    Private _ready2GoCount As Int32 = 0
    Public Overridable Property Ready2GoCount() As Int32
      Get
        Return _ready2GoCount
      End Get
      Set(ByVal value As Int32)
        Me._ready2GoCount = value
        Me._items = Nothing
      End Set
    End Property
    Private _other As Int32 = 0
    Public Overridable Property Other() As Int32
      Get
        Return _other
      End Get
      Set(ByVal value As Int32)
        Me._other = value
        Me._items = Nothing
      End Set
    End Property
    Private _salesTotal As Decimal = 0
    Public Overridable Property SalesTotal() As Decimal
      Get
        Return _salesTotal
      End Get
      Set(ByVal value As Decimal)
        Me._salesTotal = value
        Me._items = Nothing
      End Set
    End Property
    Private _canceledDockets As Int32 = 0
    Public Overridable Property CanceledDockets() As Int32
      Get
        Return _canceledDockets
      End Get
      Set(ByVal value As Int32)
        Me._canceledDockets = value
        Me._items = Nothing
      End Set
    End Property
    Private _noSale As Int32 = 0
    Public Overridable Property NoSale() As Int32
      Get
        Return _noSale
      End Get
      Set(ByVal value As Int32)
        Me._noSale = value
        Me._items = Nothing
      End Set
    End Property
    Private _grossATV As Decimal = 0
    Public Overridable Property GrossATV() As Decimal
      Get
        Return _grossATV
      End Get
      Set(ByVal value As Decimal)
        Me._grossATV = value
        Me._items = Nothing
      End Set
    End Property
    Private _netATV As Decimal = 0
    Public Overridable Property NetATV() As Decimal
      Get
        Return _netATV
      End Get
      Set(ByVal value As Decimal)
        Me._netATV = value
        Me._items = Nothing
      End Set
    End Property
    Private _onlineATV As Decimal = 0
    Public Overridable Property OnlineATV() As Decimal
      Get
        Return _onlineATV
      End Get
      Set(ByVal value As Decimal)
        Me._onlineATV = value
        Me._items = Nothing
      End Set
    End Property
    Private _offlineATV As Decimal = 0
    Public Overridable Property OfflineATV() As Decimal
      Get
        Return _offlineATV
      End Get
      Set(ByVal value As Decimal)
        Me._offlineATV = value
        Me._items = Nothing
      End Set
    End Property
    ''' <summary>
    ''' This field has no initializer, so it is Nothing until a constructor or the setter assigns
    ''' it.
    ''' </summary>
    Private _tradingDate As String
    Public Overridable Property TradingDate() As String
      Get
        Return _tradingDate
      End Get
      Set(ByVal value As String)
        Me._tradingDate = value
        Me._items = Nothing
      End Set
    End Property
#End Region

    ''' <summary>
    ''' Lazily built name-to-value snapshot. Nothing means it has not been built yet or a setter has
    ''' changed a value since it was built.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' XmlIgnore keeps the dictionary out of XML serialization. The same values are already written
    ''' through the individual properties.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
      Get
        ' Built only on the first read after creation or after a setter change. The numeric values
        ' are boxed copies taken at build time. Keys are added in the same order that
        ' PropertyInformation lists the properties.
        If _items Is Nothing Then
          _items = New System.Collections.Generic.Dictionary(Of String, Object)
          _items.Add("CounterCount", Me._counterCount)
          _items.Add("PizzaCount", Me._pizzaCount)
          _items.Add("TotalOnlinePickupCount", Me._totalOnlinePickupCount)
          _items.Add("TotalPickupCount", Me._totalPickupCount)
          _items.Add("TotalOnlineDelCount", Me._totalOnlineDelCount)
          _items.Add("TotalDeliveryCount", Me._totalDeliveryCount)
          _items.Add("Ready2GoCount", Me._ready2GoCount)
          _items.Add("Other", Me._other)
          _items.Add("SalesTotal", Me._salesTotal)
          _items.Add("CanceledDockets", Me._canceledDockets)
          _items.Add("NoSale", Me._noSale)
          _items.Add("GrossATV", Me._grossATV)
          _items.Add("NetATV", Me._netATV)
          _items.Add("OnlineATV", Me._onlineATV)
          _items.Add("OfflineATV", Me._offlineATV)
          _items.Add("TradingDate", Me._tradingDate)
        End If
        ' Returns the cached dictionary itself rather than a copy. Entries a caller adds or
        ' changes in it are seen by later callers until a setter clears the cache.
        Return _items
      End Get
    End Property

#Region "Empty"
    ''' <summary>
    ''' One shared instance for the whole type, created on first access.
    ''' </summary>
    Private Shared _empty As ReportWeeklyActivityds7
    ''' <summary>
    ''' Every call after the first returns the same object. Anything assigned through it is
    ''' therefore seen by every other user of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ReportWeeklyActivityds7
      Get
        If _empty Is Nothing Then
          Dim emptyInstance As New ReportWeeklyActivityds7()
          With emptyInstance
            .CounterCount = 0
            .PizzaCount = 0
            .TotalOnlinePickupCount = 0
            .TotalPickupCount = 0
            .TotalOnlineDelCount = 0
            .TotalDeliveryCount = 0
            .Ready2GoCount = 0
            .Other = 0
            .SalesTotal = Decimal.Zero
            .CanceledDockets = 0
            .NoSale = 0
            .GrossATV = Decimal.Zero
            .NetATV = Decimal.Zero
            .OnlineATV = Decimal.Zero
            .OfflineATV = Decimal.Zero
            ' Empty's TradingDate is String.Empty, not the Nothing left by the parameterless
            ' constructor.
            .TradingDate = String.Empty
          End With
          _empty = emptyInstance
        End If
        Return _empty
      End Get
    End Property
#End Region

#Region "PropertyInformation"
    ''' <summary>
    ''' Builds a new list by reflection on each call, in the same order as the Items keys.
    ''' GetProperty returns Nothing for a name with no matching public property, so renaming a
    ''' property without updating its string here adds a Nothing entry instead of raising an error.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
      Dim list As PropertyInfoCollection = New PropertyInfoCollection
      Dim objType As Type = GetType(ReportWeeklyActivityds7)
      list.Add(objType.GetProperty("CounterCount"))
      list.Add(objType.GetProperty("PizzaCount"))
      list.Add(objType.GetProperty("TotalOnlinePickupCount"))
      list.Add(objType.GetProperty("TotalPickupCount"))
      list.Add(objType.GetProperty("TotalOnlineDelCount"))
      list.Add(objType.GetProperty("TotalDeliveryCount"))
      list.Add(objType.GetProperty("Ready2GoCount"))
      list.Add(objType.GetProperty("Other"))
      list.Add(objType.GetProperty("SalesTotal"))
      list.Add(objType.GetProperty("CanceledDockets"))
      list.Add(objType.GetProperty("NoSale"))
      list.Add(objType.GetProperty("GrossATV"))
      list.Add(objType.GetProperty("NetATV"))
      list.Add(objType.GetProperty("OnlineATV"))
      list.Add(objType.GetProperty("OfflineATV"))
      list.Add(objType.GetProperty("TradingDate"))
      Return list
    End Function

    ''' <summary>
    ''' Delegates to PropertyInformation, so the reader built by CreateReader exposes the same
    ''' properties in the same order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
      Return PropertyInformation()
    End Function
#End Region
  End Class

  ''' <summary>
  ''' Collection of the larger report rows, with constructors that load a whole result set.
  ''' </summary>
  <Serializable()> _
  Public Class ReportWeeklyActivityds7List
    Inherits System.Collections.Generic.List(Of ReportWeeklyActivityds7)
    Public Sub New()
      MyBase.New()
    End Sub
    ''' <summary>
    ''' Reads every remaining record and builds one object per record. It passes False so the
    ''' per-row constructor does not close the reader partway through the loop. Example: with two
    ''' records, Read returns True twice and two objects are added; the third Read returns False and
    ''' the loop ends.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
      Try
        While reader.Read()
          Me.Add(New ReportWeeklyActivityds7(reader, False))
        End While
      Finally
        ' Runs even when building a row throws, and the exception then propagates. The IsClosed
        ' check avoids a second Close. When closeAfterRead is False, the reader stays open for the
        ' caller.
        If Not reader.IsClosed Then
          If closeAfterRead Then reader.Close()
        End If
      End Try
    End Sub

    ''' <summary>
    ''' Builds one object per row, in table order, and leaves the table unchanged. An empty table
    ''' gives an empty list.
    ''' </summary>
    Public Sub New(ByVal table As DataTable)
      For Each row As DataRow In table.Rows
        Me.Add(New ReportWeeklyActivityds7(row))
      Next
    End Sub
    ''' <summary>
    ''' Copies into an array first, so the result is a separate list holding the same object
    ''' references. Later adds or removes on this list do not affect it, but property changes on the
    ''' shared objects show through both.
    ''' </summary>
    Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of MxBusinessObject)
      Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Passes this list instance and the ordered property list from ReaderPropertyInformation to
    ''' the library reader.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ReportWeeklyActivityds7)
      Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ReportWeeklyActivityds7)(Me, ReportWeeklyActivityds7.ReaderPropertyInformation)
    End Function
  End Class

  ''' <summary>
  ''' Holds one row of the smaller report: the four Decimal amounts that share names with the last
  ''' four Decimal properties of the larger type. There is no TradingDate field. It follows the same
  ''' cache-clearing pattern.
  ''' </summary>
  <Serializable()> _
  Public Class ReportWeeklyActivityds8
    Inherits MxBusinessObject

#Region "Constructors"
    ''' <summary>
    ''' The fields are already 0 from their initializers, so these assignments change nothing.
    ''' </summary>
    Public Sub New()
      MyBase.New()
      _grossATV = 0
      _netATV = 0
      _onlineATV = 0
      _offlineATV = 0
    End Sub

    ''' <summary>
    ''' Parameters follow the same gross, net, online, offline order as the matching properties of
    ''' the larger type.
    ''' </summary>
    Public Sub New(ByVal grossATV As Decimal, _
                   ByVal netATV As Decimal, _
                   ByVal onlineATV As Decimal, _
                   ByVal offlineATV As Decimal)
      MyBase.New()
      _grossATV = grossATV
      _netATV = netATV
      _onlineATV = onlineATV
      _offlineATV = offlineATV
    End Sub

    ''' <summary>
    ''' Each value is read from the column named like its property, with 0 passed as the default.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
      MyBase.New()
      _grossATV = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "GrossATV", 0)
      _netATV = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "NetATV", 0)
      _onlineATV = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "OnlineATV", 0)
      _offlineATV = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "OfflineATV", 0)
    End Sub

    ''' <summary>
    ''' The same positioning and closing rules apply as for the larger type.
    ''' ReportWeeklyActivityds8List passes False so the loop can keep reading.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
      MyBase.New()
      _grossATV = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "GrossATV", 0)
      _netATV = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "NetATV", 0)
      _onlineATV = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "OnlineATV", 0)
      _offlineATV = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "OfflineATV", 0)

      If closeAfterRead Then
        reader.Close()
      End If
    End Sub

    ''' <summary>
    ''' The keys match the strings Items uses, so another instance's Items dictionary supplies every
    ''' value.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
      MyBase.New()
      _grossATV = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "GrossATV", 0)
      _netATV = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetATV", 0)
      _onlineATV = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "OnlineATV", 0)
      _offlineATV = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "OfflineATV", 0)
    End Sub
#End Region

#Region "Properties"

    Private _grossATV As Decimal = 0
    Public Overridable Property GrossATV() As Decimal
      Get
        Return _grossATV
      End Get
      Set(ByVal value As Decimal)
        Me._grossATV = value
        ' Each setter here clears _items in the same way, so the next Items read reflects the new
        ' amount.
        Me._items = Nothing
      End Set
    End Property
    Private _netATV As Decimal = 0
    Public Overridable Property NetATV() As Decimal
      Get
        Return _netATV
      End Get
      Set(ByVal value As Decimal)
        Me._netATV = value
        Me._items = Nothing
      End Set
    End Property
    Private _onlineATV As Decimal = 0
    Public Overridable Property OnlineATV() As Decimal
      Get
        Return _onlineATV
      End Get
      Set(ByVal value As Decimal)
        Me._onlineATV = value
        Me._items = Nothing
      End Set
    End Property
    Private _offlineATV As Decimal = 0
    Public Overridable Property OfflineATV() As Decimal
      Get
        Return _offlineATV
      End Get
      Set(ByVal value As Decimal)
        Me._offlineATV = value
        Me._items = Nothing
      End Set
    End Property
#End Region

    ''' <summary>
    ''' Nothing until Items is first read, and again after any setter runs.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
      Get
        ' Rebuilt from the four fields in PropertyInformation order. The returned dictionary is
        ' the cached one itself, so caller edits persist until the next setter call.
        If _items Is Nothing Then
          _items = New System.Collections.Generic.Dictionary(Of String, Object)
          _items.Add("GrossATV", Me._grossATV)
          _items.Add("NetATV", Me._netATV)
          _items.Add("OnlineATV", Me._onlineATV)
          _items.Add("OfflineATV", Me._offlineATV)
        End If
        Return _items
      End Get
    End Property

#Region "Empty"
    ''' <summary>
    ''' The same single shared instance pattern as the larger type: every caller receives one
    ''' object, and changes made through it are visible to all.
    ''' </summary>
    Private Shared _empty As ReportWeeklyActivityds8
    Public Shared ReadOnly Property Empty() As ReportWeeklyActivityds8
      Get
        If _empty Is Nothing Then
          Dim emptyInstance As New ReportWeeklyActivityds8()
          With emptyInstance
            .GrossATV = Decimal.Zero
            .NetATV = Decimal.Zero
            .OnlineATV = Decimal.Zero
            .OfflineATV = Decimal.Zero
          End With
          _empty = emptyInstance
        End If
        Return _empty
      End Get
    End Property
#End Region

#Region "PropertyInformation"
    ''' <summary>
    ''' Reflection lookup by name, so a renamed property whose string is not updated here yields a
    ''' Nothing entry in the list.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
      Dim list As PropertyInfoCollection = New PropertyInfoCollection
      Dim objType As Type = GetType(ReportWeeklyActivityds8)
      list.Add(objType.GetProperty("GrossATV"))
      list.Add(objType.GetProperty("NetATV"))
      list.Add(objType.GetProperty("OnlineATV"))
      list.Add(objType.GetProperty("OfflineATV"))
      Return list
    End Function

    ''' <summary>
    ''' Delegates to PropertyInformation, which gives CreateReader its column set and order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
      Return PropertyInformation()
    End Function
#End Region
  End Class

  ''' <summary>
  ''' Collection of the smaller report rows.
  ''' </summary>
  <Serializable()> _
  Public Class ReportWeeklyActivityds8List
    Inherits System.Collections.Generic.List(Of ReportWeeklyActivityds8)
    Public Sub New()
      MyBase.New()
    End Sub
    ''' <summary>
    ''' Builds one object per remaining record, passing False so the reader stays open between rows.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
      Try
        While reader.Read()
          Me.Add(New ReportWeeklyActivityds8(reader, False))
        End While
      Finally
        ' Runs even when a row fails. The reader is closed only when asked and only if it is not
        ' already closed.
        If Not reader.IsClosed Then
          If closeAfterRead Then reader.Close()
        End If
      End Try
    End Sub

    ''' <summary>
    ''' One object per DataRow in table order. An empty table gives an empty list.
    ''' </summary>
    Public Sub New(ByVal table As DataTable)
      For Each row As DataRow In table.Rows
        Me.Add(New ReportWeeklyActivityds8(row))
      Next
    End Sub
    ''' <summary>
    ''' A new list of the same object references, taken through an array snapshot of this list.
    ''' </summary>
    Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of MxBusinessObject)
      Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Hands this list and the four-property description from ReaderPropertyInformation to the
    ''' library reader.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ReportWeeklyActivityds8)
      Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ReportWeeklyActivityds8)(Me, ReportWeeklyActivityds8.ReaderPropertyInformation)
    End Function
  End Class

End Namespace
