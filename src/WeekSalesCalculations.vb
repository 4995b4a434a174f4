' Holds one record of weekly sales figures (principal, territory, fiscal week, current and
' week-to-date sales, target and growth ratios, last-year comparisons and the last trading date)
' as an EntityBase entity. It can be filled from a DataRow, an IDataReader, an IDictionary,
' explicit arguments or another instance. Each property setter writes its backing field only when
' the value differs, then discards the cached Items dictionary and raises OnPropertyChanged, so
' Items is rebuilt from the current fields on its next read. Missing numeric values fall back to
' their type's MinValue and missing dates to MxConstants.DATETIME_NULL, the same sentinels the
' shared Empty instance carries, while PropertyInformation lists the properties by name through
' reflection.
Imports System.Xml.Serialization
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports System.Reflection

Imports System.Security
Imports System.Security.Permissions
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain


''' <summary>
''' Constructors write the backing fields directly, while the public properties add change detection
''' and events, so the two paths differ in whether PropertyChanged fires and whether _items is
''' reset.
''' </summary>
<Serializable()> _
Public Class WeekSalesCalculations
	Inherits EntityBase

    #Region "Variable Declaration"

	''' <summary>
	''' Backing fields are hidden from the debugger so only the properties appear. Numeric fields
	''' mix Double and Decimal (SalesVsTarget is Decimal while SalesVsTargetWTD is Double), and the
	''' constructors, Empty and Items each keep the field's own type, so changing one field's type
	''' means changing it in all of those places.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _principal As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _territory As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _fiscalWeek As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _netSales As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _salesVsTarget As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _salesGrowth As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _comp As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _salesWTD As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _salesVsTargetWTD As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _salesGrowthWTD As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _compWTD As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _salesLY As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _netSalesComp As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _compSalesLY As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _salesWTD_LY As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _compSalesWTD As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _compSalesWTDLY As Decimal
	''' <summary>
	''' A missing trading date is held as MxConstants.DATETIME_NULL rather than Nothing because
	''' DateTime is a value type.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _lastTradingDate As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _lastFiscalWeek As String
	''' <summary>
	''' Shared cache behind the Empty property; it stays Nothing until Empty is first read.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As WeekSalesCalculations

    #End Region

    #Region "Properties"

	Public Overridable Property Principal() As String
		Get
			Return _principal
		End Get
		Set(ByVal Value As String)
			' The condition is true when exactly one side is Nothing or when both are set and
			' differ, so assigning the same string, or Nothing over Nothing, changes nothing and
			' raises no event. AndAlso binds tighter than OrElse, so each pair is tested as a
			' unit; String.Equals here is ordinal and case-sensitive, so "a" to "A" counts as a
			' change.
			If _principal Is Nothing AndAlso Value IsNot Nothing OrElse (Value IsNot Nothing AndAlso _principal.Equals(Value) = False) OrElse (Value Is Nothing AndAlso _principal IsNot Nothing) Then
				_principal = Value
				' Clearing _items makes the next read of Items rebuild the dictionary from the new
				' field values; without it Items would keep reporting the old value.
				_items = nothing
				' Raised after the field is updated, so a listener that reads the property back
				' sees the new value.
				OnPropertyChanged("Principal")
			End If
		End Set
	End Property

	Public Overridable Property Territory() As String
		Get
			Return _territory
		End Get
		Set(ByVal Value As String)
			If _territory Is Nothing AndAlso Value IsNot Nothing OrElse (Value IsNot Nothing AndAlso _territory.Equals(Value) = False) OrElse (Value Is Nothing AndAlso _territory IsNot Nothing) Then
				_territory = Value
				_items = nothing
				OnPropertyChanged("Territory")
			End If
		End Set
	End Property

	Public Overridable Property FiscalWeek() As String
		Get
			Return _fiscalWeek
		End Get
		Set(ByVal Value As String)
			If _fiscalWeek Is Nothing AndAlso Value IsNot Nothing OrElse (Value IsNot Nothing AndAlso _fiscalWeek.Equals(Value) = False) OrElse (Value Is Nothing AndAlso _fiscalWeek IsNot Nothing) Then
				_fiscalWeek = Value
				_items = nothing
				OnPropertyChanged("FiscalWeek")
			End If
		End Set
	End Property

	Public Overridable Property NetSales() As Double
		Get
			Return _netSales
		End Get
		Set(ByVal Value As Double)
			' For value types CObj boxes the value and a boxed value is never Nothing, so of the
			' three clauses only the Equals test decides: 5.0 to 5.0 raises no event, 5.0 to 6.0
			' does. Double.Equals treats NaN as equal to NaN, so assigning NaN twice raises only
			' once.
			If CObj(_netSales) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso _netSales.Equals(Value) = False) OrElse (CObj(Value) Is Nothing AndAlso CObj(_netSales) IsNot Nothing) Then
				_netSales = Value
				_items = nothing
				OnPropertyChanged("NetSales")
			End If
		End Set
	End Property

	Public Overridable Property SalesVsTarget() As Decimal
		Get
			Return _salesVsTarget
		End Get
		Set(ByVal Value As Decimal)
			' Decimal.Equals compares numeric value only, so assigning 1.00D over 1.0D counts as
			' unchanged and the old scale is kept.
			If CObj(_salesVsTarget) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso _salesVsTarget.Equals(Value) = False) OrElse (CObj(Value) Is Nothing AndAlso CObj(_salesVsTarget) IsNot Nothing) Then
				_salesVsTarget = Value
				_items = nothing
				OnPropertyChanged("SalesVsTarget")
			End If
		End Set
	End Property

	Public Overridable Property SalesGrowth() As Double
		Get
			Return _salesGrowth
		End Get
		Set(ByVal Value As Double)
			If CObj(_salesGrowth) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso _salesGrowth.Equals(Value) = False) OrElse (CObj(Value) Is Nothing AndAlso CObj(_salesGrowth) IsNot Nothing) Then
				_salesGrowth = Value
				_items = nothing
				OnPropertyChanged("SalesGrowth")
			End If
		End Set
	End Property

	Public Overridable Property Comp() As Double
		Get
			Return _comp
		End Get
		Set(ByVal Value As Double)
			If CObj(_comp) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso _comp.Equals(Value) = False) OrElse (CObj(Value) Is Nothing AndAlso CObj(_comp) IsNot Nothing) Then
				_comp = Value
				_items = nothing
				OnPropertyChanged("Comp")
			End If
		End Set
	End Property

	Public Overridable Property SalesWTD() As Double
		Get
			Return _salesWTD
		End Get
		Set(ByVal Value As Double)
			If CObj(_salesWTD) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso _salesWTD.Equals(Value) = False) OrElse (CObj(Value) Is Nothing AndAlso CObj(_salesWTD) IsNot Nothing) Then
				_salesWTD = Value
				_items = nothing
				OnPropertyChanged("SalesWTD")
			End If
		End Set
	End Property

	Public Overridable Property SalesVsTargetWTD() As Double
		Get
			Return _salesVsTargetWTD
		End Get
		Set(ByVal Value As Double)
			If CObj(_salesVsTargetWTD) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso _salesVsTargetWTD.Equals(Value) = False) OrElse (CObj(Value) Is Nothing AndAlso CObj(_salesVsTargetWTD) IsNot Nothing) Then
				_salesVsTargetWTD = Value
				_items = nothing
				OnPropertyChanged("SalesVsTargetWTD")
			End If
		End Set
	End Property

	Public Overridable Property SalesGrowthWTD() As Decimal
		Get
			Return _salesGrowthWTD
		End Get
		Set(ByVal Value As Decimal)
			If CObj(_salesGrowthWTD) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso _salesGrowthWTD.Equals(Value) = False) OrElse (CObj(Value) Is Nothing AndAlso CObj(_salesGrowthWTD) IsNot Nothing) Then
				_salesGrowthWTD = Value
				_items = nothing
				OnPropertyChanged("SalesGrowthWTD")
			End If
		End Set
	End Property

	Public Overridable Property CompWTD() As Decimal
		Get
			Return _compWTD
		End Get
		Set(ByVal Value As Decimal)
			If CObj(_compWTD) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso _compWTD.Equals(Value) = False) OrElse (CObj(Value) Is Nothing AndAlso CObj(_compWTD) IsNot Nothing) Then
				_compWTD = Value
				_items = nothing
				OnPropertyChanged("CompWTD")
			End If
		End Set
	End Property

	Public Overridable Property SalesLY() As Decimal
		Get
			Return _salesLY
		End Get
		Set(ByVal Value As Decimal)
			If CObj(_salesLY) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso _salesLY.Equals(Value) = False) OrElse (CObj(Value) Is Nothing AndAlso CObj(_salesLY) IsNot Nothing) Then
				_salesLY = Value
				_items = nothing
				OnPropertyChanged("SalesLY")
			End If
		End Set
	End Property

	Public Overridable Property NetSalesComp() As Decimal
		Get
			Return _netSalesComp
		End Get
		Set(ByVal Value As Decimal)
			If CObj(_netSalesComp) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso _netSalesComp.Equals(Value) = False) OrElse (CObj(Value) Is Nothing AndAlso CObj(_netSalesComp) IsNot Nothing) Then
				_netSalesComp = Value
				_items = nothing
				OnPropertyChanged("NetSalesComp")
			End If
		End Set
	End Property

	Public Overridable Property CompSalesLY() As Decimal
		Get
			Return _compSalesLY
		End Get
		Set(ByVal Value As Decimal)
			If CObj(_compSalesLY) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso _compSalesLY.Equals(Value) = False) OrElse (CObj(Value) Is Nothing AndAlso CObj(_compSalesLY) IsNot Nothing) Then
				_compSalesLY = Value
				_items = nothing
				OnPropertyChanged("CompSalesLY")
			End If
		End Set
	End Property

	Public Overridable Property SalesWTD_LY() As Decimal
		Get
			Return _salesWTD_LY
		End Get
		Set(ByVal Value As Decimal)
			If CObj(_salesWTD_LY) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso _salesWTD_LY.Equals(Value) = False) OrElse (CObj(Value) Is Nothing AndAlso CObj(_salesWTD_LY) IsNot Nothing) Then
				_salesWTD_LY = Value
				_items = nothing
				OnPropertyChanged("SalesWTD_LY")
			End If
		End Set
	End Property

	Public Overridable Property CompSalesWTD() As Decimal
		Get
			Return _compSalesWTD
		End Get
		Set(ByVal Value As Decimal)
			If CObj(_compSalesWTD) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso _compSalesWTD.Equals(Value) = False) OrElse (CObj(Value) Is Nothing AndAlso CObj(_compSalesWTD) IsNot Nothing) Then
				_compSalesWTD = Value
				_items = nothing
				OnPropertyChanged("CompSalesWTD")
			End If
		End Set
	End Property

	Public Overridable Property CompSalesWTDLY() As Decimal
		Get
			Return _compSalesWTDLY
		End Get
		Set(ByVal Value As Decimal)
			If CObj(_compSalesWTDLY) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso _compSalesWTDLY.Equals(Value) = False) OrElse (CObj(Value) Is Nothing AndAlso CObj(_compSalesWTDLY) IsNot Nothing) Then
				_compSalesWTDLY = Value
				_items = nothing
				OnPropertyChanged("CompSalesWTDLY")
			End If
		End Set
	End Property

	''' <summary>
	''' DateTime.Equals compares ticks only, so a value that differs just in Kind counts as
	''' unchanged and the old Kind is kept.
	''' </summary>
	Public Overridable Property LastTradingDate() As DateTime
		Get
			Return _lastTradingDate
		End Get
		Set(ByVal Value As DateTime)
			If CObj(_lastTradingDate) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso _lastTradingDate.Equals(Value) = False) OrElse (CObj(Value) Is Nothing AndAlso CObj(_lastTradingDate) IsNot Nothing) Then
				_lastTradingDate = Value
				_items = nothing
				OnPropertyChanged("LastTradingDate")
			End If
		End Set
	End Property

	Public Overridable Property LastFiscalWeek() As String
		Get
			Return _lastFiscalWeek
		End Get
		Set(ByVal Value As String)
			If _lastFiscalWeek Is Nothing AndAlso Value IsNot Nothing OrElse (Value IsNot Nothing AndAlso _lastFiscalWeek.Equals(Value) = False) OrElse (Value Is Nothing AndAlso _lastFiscalWeek IsNot Nothing) Then
				_lastFiscalWeek = Value
				_items = nothing
				OnPropertyChanged("LastFiscalWeek")
			End If
		End Set
	End Property

    #End Region

    #Region "Constructors"

	''' <summary>
	''' Leaves every field at its type default (Nothing, 0, default DateTime), not at the MinValue
	''' sentinels the data constructors and Empty use.
	''' </summary>
	Public Sub New()
	    MyBase.New()
	End Sub

	''' <summary>
	''' Assigns every field directly, bypassing the setters, so no PropertyChanged events fire and
	''' _items stays Nothing until Items is first read. Arguments are positional and many adjacent
	''' ones share a type, so swapping two Decimal arguments compiles without complaint.
	''' </summary>
	Public Sub New(
			principal As String, 
			territory As String, 
			fiscalWeek As String, 
			netSales As Double, 
			salesVsTarget As Decimal, 
			salesGrowth As Double, 
			comp As Double, 
			salesWTD As Double, 
			salesVsTargetWTD As Double, 
			salesGrowthWTD As Decimal, 
			compWTD As Decimal, 
			salesLY As Decimal, 
			netSalesComp As Decimal, 
			compSalesLY As Decimal, 
			salesWTD_LY As Decimal, 
			compSalesWTD As Decimal, 
			compSalesWTDLY As Decimal, 
			lastTradingDate As DateTime, 
			lastFiscalWeek As String
		)
	    MyBase.New
	    _principal = principal
	    _territory = territory
	    _fiscalWeek = fiscalWeek
	    _netSales = netSales
	    _salesVsTarget = salesVsTarget
	    _salesGrowth = salesGrowth
	    _comp = comp
	    _salesWTD = salesWTD
	    _salesVsTargetWTD = salesVsTargetWTD
	    _salesGrowthWTD = salesGrowthWTD
	    _compWTD = compWTD
	    _salesLY = salesLY
	    _netSalesComp = netSalesComp
	    _compSalesLY = compSalesLY
	    _salesWTD_LY = salesWTD_LY
	    _compSalesWTD = compSalesWTD
	    _compSalesWTDLY = compSalesWTDLY
	    _lastTradingDate = lastTradingDate
	    _lastFiscalWeek = lastFiscalWeek
	End Sub

	''' <summary>
	''' Each field is read from the column with the same name as its property, and the third
	''' argument is the fallback value: Nothing for strings, the type's MinValue for numbers and
	''' MxConstants.DATETIME_NULL for the date. Renaming a column or property means updating the
	''' string here too.
	''' </summary>
	Public Sub New(row As DataRow)
	    MyBase.New()
	    _principal = DataHelper.TryGetValueFromRow(Of String)(row, "Principal", Nothing)
	    _territory = DataHelper.TryGetValueFromRow(Of String)(row, "Territory", Nothing)
	    _fiscalWeek = DataHelper.TryGetValueFromRow(Of String)(row, "FiscalWeek", Nothing)
	    ' To tell a missing NetSales from a real zero, compare against Double.MinValue, not 0.
	    _netSales = DataHelper.TryGetValueFromRow(Of Double)(row, "NetSales", Double.MinValue)
	    _salesVsTarget = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesVsTarget", Decimal.MinValue)
	    _salesGrowth = DataHelper.TryGetValueFromRow(Of Double)(row, "SalesGrowth", Double.MinValue)
	    _comp = DataHelper.TryGetValueFromRow(Of Double)(row, "Comp", Double.MinValue)
	    _salesWTD = DataHelper.TryGetValueFromRow(Of Double)(row, "SalesWTD", Double.MinValue)
	    _salesVsTargetWTD = DataHelper.TryGetValueFromRow(Of Double)(row, "SalesVsTargetWTD", Double.MinValue)
	    _salesGrowthWTD = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesGrowthWTD", Decimal.MinValue)
	    _compWTD = DataHelper.TryGetValueFromRow(Of Decimal)(row, "CompWTD", Decimal.MinValue)
	    _salesLY = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesLY", Decimal.MinValue)
	    _netSalesComp = DataHelper.TryGetValueFromRow(Of Decimal)(row, "NetSalesComp", Decimal.MinValue)
	    _compSalesLY = DataHelper.TryGetValueFromRow(Of Decimal)(row, "CompSalesLY", Decimal.MinValue)
	    _salesWTD_LY = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesWTD_LY", Decimal.MinValue)
	    _compSalesWTD = DataHelper.TryGetValueFromRow(Of Decimal)(row, "CompSalesWTD", Decimal.MinValue)
	    _compSalesWTDLY = DataHelper.TryGetValueFromRow(Of Decimal)(row, "CompSalesWTDLY", Decimal.MinValue)
	    _lastTradingDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "LastTradingDate", MxConstants.DATETIME_NULL)
	    _lastFiscalWeek = DataHelper.TryGetValueFromRow(Of String)(row, "LastFiscalWeek", Nothing)
	End Sub

	''' <summary>
	''' Reads the reader's current record and then closes the reader, so the caller must already
	''' have called Read, and this overload cannot be used while looping over several records.
	''' </summary>
	Public Sub New(reader As IDataReader)
	    Me.New(reader, True)
	End Sub

	''' <summary>
	''' Passing closeAfterRead as False leaves the reader open so a caller looping over records can
	''' keep calling Read and close it itself.
	''' </summary>
	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
	    MyBase.New()
	    _principal = DataHelper.TryGetValueFromReader(Of String)(reader, "Principal", Nothing)
	    _territory = DataHelper.TryGetValueFromReader(Of String)(reader, "Territory", Nothing)
	    _fiscalWeek = DataHelper.TryGetValueFromReader(Of String)(reader, "FiscalWeek", Nothing)
	    _netSales = DataHelper.TryGetValueFromReader(Of Double)(reader, "NetSales", Double.MinValue)
	    _salesVsTarget = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "SalesVsTarget", Decimal.MinValue)
	    _salesGrowth = DataHelper.TryGetValueFromReader(Of Double)(reader, "SalesGrowth", Double.MinValue)
	    _comp = DataHelper.TryGetValueFromReader(Of Double)(reader, "Comp", Double.MinValue)
	    _salesWTD = DataHelper.TryGetValueFromReader(Of Double)(reader, "SalesWTD", Double.MinValue)
	    _salesVsTargetWTD = DataHelper.TryGetValueFromReader(Of Double)(reader, "SalesVsTargetWTD", Double.MinValue)
	    _salesGrowthWTD = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "SalesGrowthWTD", Decimal.MinValue)
	    _compWTD = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CompWTD", Decimal.MinValue)
	    _salesLY = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "SalesLY", Decimal.MinValue)
	    _netSalesComp = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "NetSalesComp", Decimal.MinValue)
	    _compSalesLY = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CompSalesLY", Decimal.MinValue)
	    _salesWTD_LY = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "SalesWTD_LY", Decimal.MinValue)
	    _compSalesWTD = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CompSalesWTD", Decimal.MinValue)
	    _compSalesWTDLY = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CompSalesWTDLY", Decimal.MinValue)
	    _lastTradingDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "LastTradingDate", MxConstants.DATETIME_NULL)
	    _lastFiscalWeek = DataHelper.TryGetValueFromReader(Of String)(reader, "LastFiscalWeek", Nothing)
		' Closing happens only after every field has been read; an exception from any read leaves
		' the reader open for the caller to clean up.
		If closeAfterRead = True Then
			reader.Close
		End If
	End Sub

	''' <summary>
	''' Unlike the row and reader constructors, string fallbacks here are String.Empty instead of
	''' Nothing, so a test for Nothing gives different answers depending on which constructor built
	''' the object.
	''' </summary>
	Public Sub New(dictionary As IDictionary)
	    MyBase.New()
	    _principal = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Principal", String.Empty)
	    _territory = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Territory", String.Empty)
	    _fiscalWeek = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FiscalWeek", String.Empty)
	    _netSales = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "NetSales", Double.MinValue)
	    _salesVsTarget = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesVsTarget", Decimal.MinValue)
	    _salesGrowth = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SalesGrowth", Double.MinValue)
	    _comp = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Comp", Double.MinValue)
	    _salesWTD = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SalesWTD", Double.MinValue)
	    _salesVsTargetWTD = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SalesVsTargetWTD", Double.MinValue)
	    _salesGrowthWTD = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesGrowthWTD", Decimal.MinValue)
	    _compWTD = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CompWTD", Decimal.MinValue)
	    _salesLY = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesLY", Decimal.MinValue)
	    _netSalesComp = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSalesComp", Decimal.MinValue)
	    _compSalesLY = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CompSalesLY", Decimal.MinValue)
	    _salesWTD_LY = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesWTD_LY", Decimal.MinValue)
	    _compSalesWTD = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CompSalesWTD", Decimal.MinValue)
	    _compSalesWTDLY = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CompSalesWTDLY", Decimal.MinValue)
	    _lastTradingDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "LastTradingDate", MxConstants.DATETIME_NULL)
	    _lastFiscalWeek = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LastFiscalWeek", String.Empty)
	End Sub

	''' <summary>
	''' Copies through the public setters, so each value that differs from the fresh instance's
	''' default raises PropertyChanged on the new object and clears its _items; a source NetSales of
	''' 0 equals the default 0 and raises nothing. A Nothing source throws NullReferenceException on
	''' the first read.
	''' </summary>
	Public Sub New(source As WeekSalesCalculations)
	    MyBase.New()
	    Principal = source.Principal
	    Territory = source.Territory
	    FiscalWeek = source.FiscalWeek
	    NetSales = source.NetSales
	    SalesVsTarget = source.SalesVsTarget
	    SalesGrowth = source.SalesGrowth
	    Comp = source.Comp
	    SalesWTD = source.SalesWTD
	    SalesVsTargetWTD = source.SalesVsTargetWTD
	    SalesGrowthWTD = source.SalesGrowthWTD
	    CompWTD = source.CompWTD
	    SalesLY = source.SalesLY
	    NetSalesComp = source.NetSalesComp
	    CompSalesLY = source.CompSalesLY
	    SalesWTD_LY = source.SalesWTD_LY
	    CompSalesWTD = source.CompSalesWTD
	    CompSalesWTDLY = source.CompSalesWTDLY
	    LastTradingDate = source.LastTradingDate
	    LastFiscalWeek = source.LastFiscalWeek
	End Sub

    #End Region

    #Region "Shared Methods And Properties"

	''' <summary>
	''' Built once on first access and cached in _empty; every later call returns that same object,
	''' so changing a property on it changes what all later callers of Empty see. Its fields hold
	''' String.Empty, each numeric type's MinValue and MxConstants.DATETIME_NULL, the sentinels the
	''' data constructors use for missing values.
	''' </summary>
	Public Shared ReadOnly Property Empty() As WeekSalesCalculations
		Get
			If _empty is Nothing Then
				Dim emptyInstance As New WeekSalesCalculations
				emptyInstance.Principal = String.Empty
				emptyInstance.Territory = String.Empty
				emptyInstance.FiscalWeek = String.Empty
				emptyInstance.NetSales = Double.MinValue
				emptyInstance.SalesVsTarget = Decimal.MinValue
				emptyInstance.SalesGrowth = Double.MinValue
				emptyInstance.Comp = Double.MinValue
				emptyInstance.SalesWTD = Double.MinValue
				emptyInstance.SalesVsTargetWTD = Double.MinValue
				emptyInstance.SalesGrowthWTD = Decimal.MinValue
				emptyInstance.CompWTD = Decimal.MinValue
				emptyInstance.SalesLY = Decimal.MinValue
				emptyInstance.NetSalesComp = Decimal.MinValue
				emptyInstance.CompSalesLY = Decimal.MinValue
				emptyInstance.SalesWTD_LY = Decimal.MinValue
				emptyInstance.CompSalesWTD = Decimal.MinValue
				emptyInstance.CompSalesWTDLY = Decimal.MinValue
				emptyInstance.LastTradingDate = MxConstants.DATETIME_NULL
				emptyInstance.LastFiscalWeek = String.Empty
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

	''' <summary>
	''' Builds a new collection on each call, looking up properties by name through reflection in
	''' the same order as the Items keys. Type.GetProperty returns Nothing for a name with no
	''' matching public property, so renaming a property without updating its string here adds
	''' Nothing to the collection.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim collection As PropertyInfoCollection = New PropertyInfoCollection
		Dim objectType As Type = GetType(WeekSalesCalculations)
		collection.Add(objectType.GetProperty("Principal"))
		collection.Add(objectType.GetProperty("Territory"))
		collection.Add(objectType.GetProperty("FiscalWeek"))
		collection.Add(objectType.GetProperty("NetSales"))
		collection.Add(objectType.GetProperty("SalesVsTarget"))
		collection.Add(objectType.GetProperty("SalesGrowth"))
		collection.Add(objectType.GetProperty("Comp"))
		collection.Add(objectType.GetProperty("SalesWTD"))
		collection.Add(objectType.GetProperty("SalesVsTargetWTD"))
		collection.Add(objectType.GetProperty("SalesGrowthWTD"))
		collection.Add(objectType.GetProperty("CompWTD"))
		collection.Add(objectType.GetProperty("SalesLY"))
		collection.Add(objectType.GetProperty("NetSalesComp"))
		collection.Add(objectType.GetProperty("CompSalesLY"))
		collection.Add(objectType.GetProperty("SalesWTD_LY"))
		collection.Add(objectType.GetProperty("CompSalesWTD"))
		collection.Add(objectType.GetProperty("CompSalesWTDLY"))
		collection.Add(objectType.GetProperty("LastTradingDate"))
		collection.Add(objectType.GetProperty("LastFiscalWeek"))
		Return collection
	End Function

	''' <summary>
	''' Delegates to PropertyInformation, so any change to that list changes this result too.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
	    Return PropertyInformation()	
	End Function

    #End Region

    #Region "NonSerialized Values"

	''' <summary>
	''' Cache behind Items; Nothing means it was never built or a setter has since changed a field.
	''' </summary>
	Private _items As Dictionary(Of String, Object)

	''' <summary>
	''' XmlIgnore keeps this derived view out of XML serialization, since it only repeats the field
	''' values.
	''' </summary>
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Built from the backing fields rather than the properties, keyed by property name.
			' Value-type fields are boxed into the dictionary, so editing an entry does not change
			' the entity. Values set by constructors are picked up because _items is still Nothing
			' after construction.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				' Dictionary.Add throws on a duplicate key, so each key must stay unique when
				' fields are added.
				_items.Add("Principal", _principal)
				_items.Add("Territory", _territory)
				_items.Add("FiscalWeek", _fiscalWeek)
				_items.Add("NetSales", _netSales)
				_items.Add("SalesVsTarget", _salesVsTarget)
				_items.Add("SalesGrowth", _salesGrowth)
				_items.Add("Comp", _comp)
				_items.Add("SalesWTD", _salesWTD)
				_items.Add("SalesVsTargetWTD", _salesVsTargetWTD)
				_items.Add("SalesGrowthWTD", _salesGrowthWTD)
				_items.Add("CompWTD", _compWTD)
				_items.Add("SalesLY", _salesLY)
				_items.Add("NetSalesComp", _netSalesComp)
				_items.Add("CompSalesLY", _compSalesLY)
				_items.Add("SalesWTD_LY", _salesWTD_LY)
				_items.Add("CompSalesWTD", _compSalesWTD)
				_items.Add("CompSalesWTDLY", _compSalesWTDLY)
				_items.Add("LastTradingDate", _lastTradingDate)
				_items.Add("LastFiscalWeek", _lastFiscalWeek)
			End If
			Return _items
		End Get
	End Property

    #End Region

End Class
