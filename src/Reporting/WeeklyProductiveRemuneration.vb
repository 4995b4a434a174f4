' Holds one report record: location columns (country, state, area, entity), a report level, and
' weekly and month-to-date figures for sales, budget, crew pay, management pay and totals. It is
' built from positional arguments, a DataRow, the current IDataReader record or an IDictionary
' keyed by property name, and each of these writes the backing fields directly, so no notification
' fires during construction. Afterwards a setter acts only on a real change: it writes the field,
' discards the cached Items dictionary and raises OnPropertyChanged. Items rebuilds that
' dictionary on its next read, Empty supplies one shared sentinel-filled instance, and
' PropertyInformation lists the same properties by reflection in the same order.
Imports System.Xml.Serialization
Imports System.Reflection

Imports RENVATEC.Utilities

Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

Namespace Reporting
	''' <summary>
	''' Marking the class Serializable lets the runtime formatters include every instance field
	''' declared here, both the 41 private backing fields and the _items cache. The Shared _empty
	''' belongs to the type rather than to an instance, so it is never part of an instance's
	''' serialized data.
	''' </summary>
	<Serializable()> _
	Public Class WeeklyProductiveRemuneration
		Inherits EntityBase

#Region " Constructors "
		''' <summary>
		''' Leaves every field at its language default: strings are Nothing and numbers are 0. That
		''' differs from Empty, whose numbers are MinValue sentinels and whose strings are "", so
		''' New() and Empty are not interchangeable; for example, New().Sales is 0 while Empty.Sales
		''' is Decimal.MinValue. XmlSerializer also needs a public parameterless constructor to
		''' create instances, and this class uses its XmlIgnore attribute.
		''' </summary>
		Public Sub New()
		End Sub
		
       ''' <summary>
       ''' Takes all 41 values positionally, in the same order as the fields, the Items keys and the
       ''' PropertyInformation list. Neighbouring parameters often share a type, such as crewHours
       ''' and crewVsRR (both Double) or sales and budget (both Decimal). Two swapped arguments
       ''' therefore still compile and silently land in the wrong fields, and named arguments at the
       ''' call site avoid that.
       ''' </summary>
       Public Sub New ( _
ByVal country As String, ByVal state As String, ByVal area As String, ByVal entity As String, ByVal reportLevel As Int32, ByVal sales As Decimal, ByVal budget As Decimal, ByVal budgetValueVar As Decimal, ByVal budgetPercVar As Double, ByVal salesMonthToDate As Decimal, ByVal budgetMonthToDate As Decimal, ByVal budgetMonthToDateValueVar As Decimal, ByVal budgetMonthToDatePercVar As Decimal, ByVal crewAmountPaid As Decimal, ByVal crewHours As Double, ByVal crewVsRR As Double, ByVal crewAvgRate As Decimal, ByVal crewAmountPaidMonthToDate As Decimal, ByVal crewHoursMonthToDate As Double, ByVal crewVsRRMonthToDate As Double, ByVal crewAvgRateMonthToDate As Decimal, _
  ByVal mgtAmountPaid As Decimal, ByVal mgtHours As Double, ByVal mgtVsRR As Double, ByVal mgtAvgRate As Decimal, ByVal mgtAmountPaidMonthToDate As Decimal, ByVal mgtHoursMonthToDate As Double, ByVal mgtVsRRMonthToDate As Double, ByVal mgtAvgRateMonthToDate As Decimal, ByVal totalAmountPaid As Decimal, ByVal totalBudgetAmount As Decimal, ByVal totalBudgetValueVar As Decimal, ByVal totalRemPerc As Double, ByVal totalRemBudgetPerc As Double, ByVal totalBudgetPercVar As Double, ByVal totalAmountPaidMonthToDate As Decimal, ByVal totalBudgetAmountPaidMonthToDate As Decimal, ByVal totalBudgetValueVarMonthToDate As Decimal, ByVal totalRemPercMonthToDate As Double, ByVal totalRemBudgetPercMonthToDate As Double, ByVal totalBudgetPercVarMonthToDate As Double)
			' Fields are assigned directly rather than through the Overridable properties, so no
			' OnPropertyChanged call fires and no derived override runs while the object is only
			' half built. _items is still Nothing at this point, so there is no cache to discard.
			_country = country
			_state = state
			_area = area
			_entity = entity
			_reportLevel = reportLevel
			_sales = sales
			_budget = budget
			_budgetValueVar = budgetValueVar
			_budgetPercVar = budgetPercVar
			_salesMonthToDate = salesMonthToDate
			_budgetMonthToDate = budgetMonthToDate
			_budgetMonthToDateValueVar = budgetMonthToDateValueVar
			' The month-to-date budget percentage is held as Decimal, while the weekly
			' _budgetPercVar and every total percentage are Double. All constructors, the property
			' and Empty keep that split, so a Double value has to be converted before it is passed
			' here.
			_budgetMonthToDatePercVar = budgetMonthToDatePercVar
			_crewAmountPaid = crewAmountPaid
			_crewHours = crewHours
			_crewVsRR = crewVsRR
			_crewAvgRate = crewAvgRate
			_crewAmountPaidMonthToDate = crewAmountPaidMonthToDate
			_crewHoursMonthToDate = crewHoursMonthToDate
			_crewVsRRMonthToDate = crewVsRRMonthToDate
			_crewAvgRateMonthToDate = crewAvgRateMonthToDate
			' The management figures mirror the crew block field for field: amount paid, hours,
			' the VsRR value and average rate, each weekly and then month-to-date, with the same
			' Decimal and Double types.
			_mgtAmountPaid = mgtAmountPaid
			_mgtHours = mgtHours
			_mgtVsRR = mgtVsRR
			_mgtAvgRate = mgtAvgRate
			_mgtAmountPaidMonthToDate = mgtAmountPaidMonthToDate
			_mgtHoursMonthToDate = mgtHoursMonthToDate
			_mgtVsRRMonthToDate = mgtVsRRMonthToDate
			_mgtAvgRateMonthToDate = mgtAvgRateMonthToDate
			' The total columns are stored exactly as given. Nothing here checks that
			' _totalAmountPaid equals crew plus management pay, or that a variance matches its
			' budget, so such relations hold only if whoever computes the arguments keeps them.
			_totalAmountPaid = totalAmountPaid
			_totalBudgetAmount = totalBudgetAmount
			_totalBudgetValueVar = totalBudgetValueVar
			_totalRemPerc = totalRemPerc
			_totalRemBudgetPerc = totalRemBudgetPerc
			_totalBudgetPercVar = totalBudgetPercVar
			_totalAmountPaidMonthToDate = totalAmountPaidMonthToDate
			_totalBudgetAmountPaidMonthToDate = totalBudgetAmountPaidMonthToDate
			_totalBudgetValueVarMonthToDate = totalBudgetValueVarMonthToDate
			_totalRemPercMonthToDate = totalRemPercMonthToDate
			_totalRemBudgetPercMonthToDate = totalRemBudgetPercMonthToDate
			_totalBudgetPercVarMonthToDate = totalBudgetPercVarMonthToDate
		End Sub

		''' <summary>
		''' Reads each field from the column with the same name as its property, so a column renamed
		''' in the query must be renamed in these strings too. The third argument to each helper
		''' call is Nothing for strings and the type's MinValue for numbers, which are the same
		''' numeric sentinels Empty assigns. How a missing or DBNull column is handled is decided
		''' inside DataHelper.
		''' </summary>
		Public Sub New(ByVal row As DataRow)
			' Strings get Nothing as the third argument here and in the IDataReader constructor,
			' but String.Empty in the IDictionary constructor and in Empty. Wherever the helper
			' does fall back to that argument, the same gap therefore yields Nothing from a row
			' and "" from a dictionary, and the setters treat those two as different values.
			_country = DataHelper.TryGetValueFromRow(Of String)(row, "Country", Nothing)
			_state = DataHelper.TryGetValueFromRow(Of String)(row, "State", Nothing)
			_area = DataHelper.TryGetValueFromRow(Of String)(row, "Area", Nothing)
			_entity = DataHelper.TryGetValueFromRow(Of String)(row, "Entity", Nothing)
			' Assigning Nothing to an Int32 gives 0, which could not be told apart from a real
			' level of zero. The value passed is therefore Int32.MinValue, the same number
			' Empty.ReportLevel holds.
			_reportLevel = DataHelper.TryGetValueFromRow(Of Int32)(row, "ReportLevel", Int32.MinValue)
			_sales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Sales", Decimal.MinValue)
			_budget = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Budget", Decimal.MinValue)
			_budgetValueVar = DataHelper.TryGetValueFromRow(Of Decimal)(row, "BudgetValueVar", Decimal.MinValue)
			' Double.MinValue is the most negative finite Double, about -1.8E308, not the smallest
			' positive one. Code looking for this sentinel has to test equality with it rather
			' than treat it as a value near zero.
			_budgetPercVar = DataHelper.TryGetValueFromRow(Of Double)(row, "BudgetPercVar", Double.MinValue)
			_salesMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesMonthToDate", Decimal.MinValue)
			_budgetMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "BudgetMonthToDate", Decimal.MinValue)
			_budgetMonthToDateValueVar = DataHelper.TryGetValueFromRow(Of Decimal)(row, "BudgetMonthToDateValueVar", Decimal.MinValue)
			_budgetMonthToDatePercVar = DataHelper.TryGetValueFromRow(Of Decimal)(row, "BudgetMonthToDatePercVar", Decimal.MinValue)
			_crewAmountPaid = DataHelper.TryGetValueFromRow(Of Decimal)(row, "CrewAmountPaid", Decimal.MinValue)
			_crewHours = DataHelper.TryGetValueFromRow(Of Double)(row, "CrewHours", Double.MinValue)
			_crewVsRR = DataHelper.TryGetValueFromRow(Of Double)(row, "CrewVsRR", Double.MinValue)
			_crewAvgRate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "CrewAvgRate", Decimal.MinValue)
			_crewAmountPaidMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "CrewAmountPaidMonthToDate", Decimal.MinValue)
			_crewHoursMonthToDate = DataHelper.TryGetValueFromRow(Of Double)(row, "CrewHoursMonthToDate", Double.MinValue)
			_crewVsRRMonthToDate = DataHelper.TryGetValueFromRow(Of Double)(row, "CrewVsRRMonthToDate", Double.MinValue)
			_crewAvgRateMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "CrewAvgRateMonthToDate", Decimal.MinValue)
			_mgtAmountPaid = DataHelper.TryGetValueFromRow(Of Decimal)(row, "MgtAmountPaid", Decimal.MinValue)
			_mgtHours = DataHelper.TryGetValueFromRow(Of Double)(row, "MgtHours", Double.MinValue)
			_mgtVsRR = DataHelper.TryGetValueFromRow(Of Double)(row, "MgtVsRR", Double.MinValue)
			_mgtAvgRate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "MgtAvgRate", Decimal.MinValue)
			_mgtAmountPaidMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "MgtAmountPaidMonthToDate", Decimal.MinValue)
			_mgtHoursMonthToDate = DataHelper.TryGetValueFromRow(Of Double)(row, "MgtHoursMonthToDate", Double.MinValue)
			_mgtVsRRMonthToDate = DataHelper.TryGetValueFromRow(Of Double)(row, "MgtVsRRMonthToDate", Double.MinValue)
			_mgtAvgRateMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "MgtAvgRateMonthToDate", Decimal.MinValue)
			_totalAmountPaid = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TotalAmountPaid", Decimal.MinValue)
			_totalBudgetAmount = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TotalBudgetAmount", Decimal.MinValue)
			_totalBudgetValueVar = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TotalBudgetValueVar", Decimal.MinValue)
			_totalRemPerc = DataHelper.TryGetValueFromRow(Of Double)(row, "TotalRemPerc", Double.MinValue)
			_totalRemBudgetPerc = DataHelper.TryGetValueFromRow(Of Double)(row, "TotalRemBudgetPerc", Double.MinValue)
			_totalBudgetPercVar = DataHelper.TryGetValueFromRow(Of Double)(row, "TotalBudgetPercVar", Double.MinValue)
			_totalAmountPaidMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TotalAmountPaidMonthToDate", Decimal.MinValue)
			_totalBudgetAmountPaidMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TotalBudgetAmountPaidMonthToDate", Decimal.MinValue)
			_totalBudgetValueVarMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TotalBudgetValueVarMonthToDate", Decimal.MinValue)
			_totalRemPercMonthToDate = DataHelper.TryGetValueFromRow(Of Double)(row, "TotalRemPercMonthToDate", Double.MinValue)
			_totalRemBudgetPercMonthToDate = DataHelper.TryGetValueFromRow(Of Double)(row, "TotalRemBudgetPercMonthToDate", Double.MinValue)
			_totalBudgetPercVarMonthToDate = DataHelper.TryGetValueFromRow(Of Double)(row, "TotalBudgetPercVarMonthToDate", Double.MinValue)
		End Sub

		''' <summary>
		''' Delegates with closeAfterRead True, so the reader is closed after this one record. That
		''' suits a query returning a single row. A caller looping with While reader.Read() must use
		''' the two-argument overload with False, or the loop's next Read runs against a closed
		''' reader.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader)
			' Me.New must be the first statement of a constructor, so this overload does no work
			' of its own; all reading and the close happen in the two-argument overload.
			Me.New(reader, True)
		End Sub
		
		''' <summary>
		''' Reads only the record the reader is already positioned on. Nothing here calls Read, so
		''' the caller advances the reader first and keeps ownership of it when closeAfterRead is
		''' False. The column names and third arguments are the same as in the DataRow constructor.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			_country = DataHelper.TryGetValueFromReader(Of String)(reader, "Country", Nothing)
			_state = DataHelper.TryGetValueFromReader(Of String)(reader, "State", Nothing)
			_area = DataHelper.TryGetValueFromReader(Of String)(reader, "Area", Nothing)
			_entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
			_reportLevel = DataHelper.TryGetValueFromReader(Of Int32)(reader, "ReportLevel", Int32.MinValue)
			_sales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Sales", Decimal.MinValue)
			_budget = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Budget", Decimal.MinValue)
			_budgetValueVar = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "BudgetValueVar", Decimal.MinValue)
			_budgetPercVar = DataHelper.TryGetValueFromReader(Of Double)(reader, "BudgetPercVar", Double.MinValue)
			_salesMonthToDate = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "SalesMonthToDate", Decimal.MinValue)
			_budgetMonthToDate = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "BudgetMonthToDate", Decimal.MinValue)
			_budgetMonthToDateValueVar = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "BudgetMonthToDateValueVar", Decimal.MinValue)
			_budgetMonthToDatePercVar = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "BudgetMonthToDatePercVar", Decimal.MinValue)
			_crewAmountPaid = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CrewAmountPaid", Decimal.MinValue)
			_crewHours = DataHelper.TryGetValueFromReader(Of Double)(reader, "CrewHours", Double.MinValue)
			_crewVsRR = DataHelper.TryGetValueFromReader(Of Double)(reader, "CrewVsRR", Double.MinValue)
			_crewAvgRate = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CrewAvgRate", Decimal.MinValue)
			_crewAmountPaidMonthToDate = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CrewAmountPaidMonthToDate", Decimal.MinValue)
			_crewHoursMonthToDate = DataHelper.TryGetValueFromReader(Of Double)(reader, "CrewHoursMonthToDate", Double.MinValue)
			_crewVsRRMonthToDate = DataHelper.TryGetValueFromReader(Of Double)(reader, "CrewVsRRMonthToDate", Double.MinValue)
			_crewAvgRateMonthToDate = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CrewAvgRateMonthToDate", Decimal.MinValue)
			_mgtAmountPaid = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "MgtAmountPaid", Decimal.MinValue)
			_mgtHours = DataHelper.TryGetValueFromReader(Of Double)(reader, "MgtHours", Double.MinValue)
			_mgtVsRR = DataHelper.TryGetValueFromReader(Of Double)(reader, "MgtVsRR", Double.MinValue)
			_mgtAvgRate = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "MgtAvgRate", Decimal.MinValue)
			_mgtAmountPaidMonthToDate = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "MgtAmountPaidMonthToDate", Decimal.MinValue)
			_mgtHoursMonthToDate = DataHelper.TryGetValueFromReader(Of Double)(reader, "MgtHoursMonthToDate", Double.MinValue)
			_mgtVsRRMonthToDate = DataHelper.TryGetValueFromReader(Of Double)(reader, "MgtVsRRMonthToDate", Double.MinValue)
			_mgtAvgRateMonthToDate = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "MgtAvgRateMonthToDate", Decimal.MinValue)
			_totalAmountPaid = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TotalAmountPaid", Decimal.MinValue)
			_totalBudgetAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TotalBudgetAmount", Decimal.MinValue)
			_totalBudgetValueVar = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TotalBudgetValueVar", Decimal.MinValue)
			_totalRemPerc = DataHelper.TryGetValueFromReader(Of Double)(reader, "TotalRemPerc", Double.MinValue)
			_totalRemBudgetPerc = DataHelper.TryGetValueFromReader(Of Double)(reader, "TotalRemBudgetPerc", Double.MinValue)
			_totalBudgetPercVar = DataHelper.TryGetValueFromReader(Of Double)(reader, "TotalBudgetPercVar", Double.MinValue)
			_totalAmountPaidMonthToDate = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TotalAmountPaidMonthToDate", Decimal.MinValue)
			_totalBudgetAmountPaidMonthToDate = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TotalBudgetAmountPaidMonthToDate", Decimal.MinValue)
			_totalBudgetValueVarMonthToDate = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TotalBudgetValueVarMonthToDate", Decimal.MinValue)
			_totalRemPercMonthToDate = DataHelper.TryGetValueFromReader(Of Double)(reader, "TotalRemPercMonthToDate", Double.MinValue)
			_totalRemBudgetPercMonthToDate = DataHelper.TryGetValueFromReader(Of Double)(reader, "TotalRemBudgetPercMonthToDate", Double.MinValue)
			_totalBudgetPercVarMonthToDate = DataHelper.TryGetValueFromReader(Of Double)(reader, "TotalBudgetPercVarMonthToDate", Double.MinValue)
			' Close comes last, after all 41 reads. If any helper call above throws, this line is
			' not reached and the reader stays open, so the caller's own Using or Finally block
			' still has to close it in that case.
			If closeAfterRead Then reader.Close()
		End Sub
		
		''' <summary>
		''' Looks up the same 41 keys that Items writes. Dictionary(Of String, Object) implements
		''' the non-generic IDictionary, so the Items of one instance can be passed straight in here
		''' to build another instance from the same keys. How each stored object is converted back
		''' to the field type is left to DataHelper.
		''' </summary>
		Public Sub New(ByVal dictionary As IDictionary)
			' Unlike the DataRow and IDataReader constructors, this one passes String.Empty as the
			' third argument for strings, which matches the strings Empty assigns.
			_country = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Country", String.Empty)
			_state = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "State", String.Empty)
			_area = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Area", String.Empty)
			_entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
			' This is the same Int32.MinValue passed by the other two lookup constructors, so all
			' three sources give ReportLevel one sentinel.
			_reportLevel = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "ReportLevel", Int32.MinValue)
			_sales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales", Decimal.MinValue)
			_budget = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Budget", Decimal.MinValue)
			_budgetValueVar = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "BudgetValueVar", Decimal.MinValue)
			_budgetPercVar = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "BudgetPercVar", Double.MinValue)
			_salesMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesMonthToDate", Decimal.MinValue)
			_budgetMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "BudgetMonthToDate", Decimal.MinValue)
			_budgetMonthToDateValueVar = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "BudgetMonthToDateValueVar", Decimal.MinValue)
			_budgetMonthToDatePercVar = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "BudgetMonthToDatePercVar", Decimal.MinValue)
			_crewAmountPaid = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CrewAmountPaid", Decimal.MinValue)
			_crewHours = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CrewHours", Double.MinValue)
			_crewVsRR = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CrewVsRR", Double.MinValue)
			_crewAvgRate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CrewAvgRate", Decimal.MinValue)
			_crewAmountPaidMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CrewAmountPaidMonthToDate", Decimal.MinValue)
			_crewHoursMonthToDate = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CrewHoursMonthToDate", Double.MinValue)
			_crewVsRRMonthToDate = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CrewVsRRMonthToDate", Double.MinValue)
			_crewAvgRateMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CrewAvgRateMonthToDate", Decimal.MinValue)
			_mgtAmountPaid = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "MgtAmountPaid", Decimal.MinValue)
			_mgtHours = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MgtHours", Double.MinValue)
			_mgtVsRR = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MgtVsRR", Double.MinValue)
			_mgtAvgRate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "MgtAvgRate", Decimal.MinValue)
			_mgtAmountPaidMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "MgtAmountPaidMonthToDate", Decimal.MinValue)
			_mgtHoursMonthToDate = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MgtHoursMonthToDate", Double.MinValue)
			_mgtVsRRMonthToDate = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MgtVsRRMonthToDate", Double.MinValue)
			_mgtAvgRateMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "MgtAvgRateMonthToDate", Decimal.MinValue)
			_totalAmountPaid = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalAmountPaid", Decimal.MinValue)
			_totalBudgetAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalBudgetAmount", Decimal.MinValue)
			_totalBudgetValueVar = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalBudgetValueVar", Decimal.MinValue)
			_totalRemPerc = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TotalRemPerc", Double.MinValue)
			_totalRemBudgetPerc = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TotalRemBudgetPerc", Double.MinValue)
			_totalBudgetPercVar = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TotalBudgetPercVar", Double.MinValue)
			_totalAmountPaidMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalAmountPaidMonthToDate", Decimal.MinValue)
			_totalBudgetAmountPaidMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalBudgetAmountPaidMonthToDate", Decimal.MinValue)
			_totalBudgetValueVarMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalBudgetValueVarMonthToDate", Decimal.MinValue)
			_totalRemPercMonthToDate = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TotalRemPercMonthToDate", Double.MinValue)
			_totalRemBudgetPercMonthToDate = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TotalRemBudgetPercMonthToDate", Double.MinValue)
			_totalBudgetPercVarMonthToDate = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TotalBudgetPercVarMonthToDate", Double.MinValue)
		End Sub

#End Region

#Region " Properties "
		
		''' <summary>
		''' Each backing field is hidden from debugger variable windows, so a value shows only once,
		''' under its property. _items has no such attribute and does show, which lets a debugging
		''' session see whether the cache is currently built.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _country As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _state As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _area As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _entity As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _reportLevel As Int32
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _sales As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _budget As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _budgetValueVar As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _budgetPercVar As Double
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _salesMonthToDate As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _budgetMonthToDate As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _budgetMonthToDateValueVar As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _budgetMonthToDatePercVar As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _crewAmountPaid As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _crewHours As Double
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _crewVsRR As Double
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _crewAvgRate As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _crewAmountPaidMonthToDate As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _crewHoursMonthToDate As Double
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _crewVsRRMonthToDate As Double
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _crewAvgRateMonthToDate As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _mgtAmountPaid As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _mgtHours As Double
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _mgtVsRR As Double
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _mgtAvgRate As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _mgtAmountPaidMonthToDate As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _mgtHoursMonthToDate As Double
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _mgtVsRRMonthToDate As Double
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _mgtAvgRateMonthToDate As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _totalAmountPaid As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _totalBudgetAmount As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _totalBudgetValueVar As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _totalRemPerc As Double
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _totalRemBudgetPerc As Double
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _totalBudgetPercVar As Double
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _totalAmountPaidMonthToDate As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _totalBudgetAmountPaidMonthToDate As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _totalBudgetValueVarMonthToDate As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _totalRemPercMonthToDate As Double
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _totalRemBudgetPercMonthToDate As Double
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _totalBudgetPercVarMonthToDate As Double
		''' <summary>
		''' Cache filled by Items and shared by every setter. Nothing means it has to be rebuilt,
		''' and each setter that sees a real change sets it back to Nothing. No constructor assigns
		''' it, so it starts as Nothing.
		''' </summary>
		Private _items As Dictionary(Of String, Object)

		''' <summary>
		''' Every property follows this pattern: the getter returns the field, and the setter does
		''' nothing unless the new value differs. Assigning the current value again therefore raises
		''' no OnPropertyChanged and keeps the cached Items. The properties are Overridable, but the
		''' constructors and Items read and write the fields, not the properties, so an override
		''' changes neither.
		''' </summary>
		Public Overridable Property Country As String
			Get
				Return _country 
			End Get
			Set(ByVal value As String)
				' The three OrElse clauses cover Nothing to a value, a value to a different value,
				' and a value to Nothing. Their order matters: the first clause short-circuits
				' whenever _country is Nothing and value is not, so _country.Equals in the second
				' clause runs only on a non-Nothing field. String.Equals compares ordinally, so
				' "abc" to "ABC" counts as a change. Nothing to "" also counts, even though VB's =
				' operator treats Nothing and "" as equal.
				If ((_country Is Nothing) AndAlso Not (value Is Nothing)) OrElse _
				   ((Not value Is Nothing) AndAlso Not _country.Equals(value)) OrElse _
				   ((value Is Nothing) AndAlso Not _country Is Nothing) Then
					' The field is written and the cache is cleared before the notification. Anything
					' run from OnPropertyChanged that reads Items gets the new value.
					_country = value
					' Items hands back the same dictionary until _items is Nothing, so without
					' this line Items("Country") would keep returning the old value after the set.
					_items = Nothing
					' The name is a literal the compiler does not check. Renaming the property
					' means updating this string together with the matching column name in each
					' constructor, the Items key and the PropertyInformation entry.
					OnPropertyChanged("Country")
				End If
			End Set
		End Property

		''' <summary>
		''' State, Area and Entity repeat the Country setter exactly, including its ordinal,
		''' case-sensitive comparison and the distinction between Nothing and "".
		''' </summary>
		Public Overridable Property State As String
			Get
				Return _state 
			End Get
			Set(ByVal value As String)
				If ((_state Is Nothing) AndAlso Not (value Is Nothing)) OrElse _
				   ((Not value Is Nothing) AndAlso Not _state.Equals(value)) OrElse _
				   ((value Is Nothing) AndAlso Not _state Is Nothing) Then
					_state = value
					_items = Nothing
					OnPropertyChanged("State")
				End If
			End Set
		End Property

		Public Overridable Property Area As String
			Get
				Return _area 
			End Get
			Set(ByVal value As String)
				If ((_area Is Nothing) AndAlso Not (value Is Nothing)) OrElse _
				   ((Not value Is Nothing) AndAlso Not _area.Equals(value)) OrElse _
				   ((value Is Nothing) AndAlso Not _area Is Nothing) Then
					_area = value
					_items = Nothing
					OnPropertyChanged("Area")
				End If
			End Set
		End Property

		Public Overridable Property Entity As String
			Get
				Return _entity 
			End Get
			Set(ByVal value As String)
				If ((_entity Is Nothing) AndAlso Not (value Is Nothing)) OrElse _
				   ((Not value Is Nothing) AndAlso Not _entity.Equals(value)) OrElse _
				   ((value Is Nothing) AndAlso Not _entity Is Nothing) Then
					_entity = value
					_items = Nothing
					OnPropertyChanged("Entity")
				End If
			End Set
		End Property

		''' <summary>
		''' ReportLevel is an Int32 compared by value, and the setter accepts any Int32, including
		''' negative numbers and the Int32.MinValue sentinel.
		''' </summary>
		Public Overridable Property ReportLevel As Int32
			Get
				Return _reportLevel 
			End Get
			Set(ByVal value As Int32)
				' Value-type properties keep the same pattern, but CObj boxes the value and a
				' boxed Int32 is never Nothing. The first and third clauses are therefore always
				' False, and the decision rests on Equals alone: setting 3 when 3 is stored does
				' nothing, while setting 4 writes the field, clears _items and notifies.
				If ((CObj(_reportLevel) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _reportLevel.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_reportLevel) Is Nothing) Then
					_reportLevel = value
					_items = Nothing
					OnPropertyChanged("ReportLevel")
				End If
			End Set
		End Property

		Public Overridable Property Sales As Decimal
			Get
				Return _sales 
			End Get
			Set(ByVal value As Decimal)
				' Decimal.Equals compares numeric value and ignores scale, so setting 1.00 when
				' the field holds 1.0 is not a change. The field keeps 1.0 with its single decimal
				' place and no notification fires, which becomes visible if the value is later
				' formatted with its own scale.
				If ((CObj(_sales) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _sales.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_sales) Is Nothing) Then
					_sales = value
					_items = Nothing
					OnPropertyChanged("Sales")
				End If
			End Set
		End Property

		Public Overridable Property Budget As Decimal
			Get
				Return _budget 
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(_budget) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _budget.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_budget) Is Nothing) Then
					_budget = value
					_items = Nothing
					OnPropertyChanged("Budget")
				End If
			End Set
		End Property

		Public Overridable Property BudgetValueVar As Decimal
			Get
				Return _budgetValueVar 
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(_budgetValueVar) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _budgetValueVar.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_budgetValueVar) Is Nothing) Then
					_budgetValueVar = value
					_items = Nothing
					OnPropertyChanged("BudgetValueVar")
				End If
			End Set
		End Property

		Public Overridable Property BudgetPercVar As Double
			Get
				Return _budgetPercVar 
			End Get
			Set(ByVal value As Double)
				' Double.Equals, unlike the = operator, treats NaN as equal to NaN, so assigning
				' NaN twice notifies only the first time. It also treats 0.0 and -0.0 as equal, so
				' flipping the sign of a zero is not seen as a change.
				If ((CObj(_budgetPercVar) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _budgetPercVar.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_budgetPercVar) Is Nothing) Then
					_budgetPercVar = value
					_items = Nothing
					OnPropertyChanged("BudgetPercVar")
				End If
			End Set
		End Property

		Public Overridable Property SalesMonthToDate As Decimal
			Get
				Return _salesMonthToDate 
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(_salesMonthToDate) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _salesMonthToDate.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_salesMonthToDate) Is Nothing) Then
					_salesMonthToDate = value
					_items = Nothing
					OnPropertyChanged("SalesMonthToDate")
				End If
			End Set
		End Property

		Public Overridable Property BudgetMonthToDate As Decimal
			Get
				Return _budgetMonthToDate 
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(_budgetMonthToDate) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _budgetMonthToDate.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_budgetMonthToDate) Is Nothing) Then
					_budgetMonthToDate = value
					_items = Nothing
					OnPropertyChanged("BudgetMonthToDate")
				End If
			End Set
		End Property

		Public Overridable Property BudgetMonthToDateValueVar As Decimal
			Get
				Return _budgetMonthToDateValueVar 
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(_budgetMonthToDateValueVar) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _budgetMonthToDateValueVar.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_budgetMonthToDateValueVar) Is Nothing) Then
					_budgetMonthToDateValueVar = value
					_items = Nothing
					OnPropertyChanged("BudgetMonthToDateValueVar")
				End If
			End Set
		End Property

		Public Overridable Property BudgetMonthToDatePercVar As Decimal
			Get
				Return _budgetMonthToDatePercVar 
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(_budgetMonthToDatePercVar) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _budgetMonthToDatePercVar.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_budgetMonthToDatePercVar) Is Nothing) Then
					_budgetMonthToDatePercVar = value
					_items = Nothing
					OnPropertyChanged("BudgetMonthToDatePercVar")
				End If
			End Set
		End Property

		Public Overridable Property CrewAmountPaid As Decimal
			Get
				Return _crewAmountPaid 
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(_crewAmountPaid) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _crewAmountPaid.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_crewAmountPaid) Is Nothing) Then
					_crewAmountPaid = value
					_items = Nothing
					OnPropertyChanged("CrewAmountPaid")
				End If
			End Set
		End Property

		Public Overridable Property CrewHours As Double
			Get
				Return _crewHours 
			End Get
			Set(ByVal value As Double)
				If ((CObj(_crewHours) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _crewHours.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_crewHours) Is Nothing) Then
					_crewHours = value
					_items = Nothing
					OnPropertyChanged("CrewHours")
				End If
			End Set
		End Property

		Public Overridable Property CrewVsRR As Double
			Get
				Return _crewVsRR 
			End Get
			Set(ByVal value As Double)
				If ((CObj(_crewVsRR) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _crewVsRR.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_crewVsRR) Is Nothing) Then
					_crewVsRR = value
					_items = Nothing
					OnPropertyChanged("CrewVsRR")
				End If
			End Set
		End Property

		Public Overridable Property CrewAvgRate As Decimal
			Get
				Return _crewAvgRate 
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(_crewAvgRate) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _crewAvgRate.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_crewAvgRate) Is Nothing) Then
					_crewAvgRate = value
					_items = Nothing
					OnPropertyChanged("CrewAvgRate")
				End If
			End Set
		End Property

		''' <summary>
		''' Month-to-date values are stored independently of the weekly ones. Nothing in this class
		''' adds weekly crew pay into CrewAmountPaidMonthToDate, so the source must supply both.
		''' </summary>
		Public Overridable Property CrewAmountPaidMonthToDate As Decimal
			Get
				Return _crewAmountPaidMonthToDate 
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(_crewAmountPaidMonthToDate) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _crewAmountPaidMonthToDate.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_crewAmountPaidMonthToDate) Is Nothing) Then
					_crewAmountPaidMonthToDate = value
					_items = Nothing
					OnPropertyChanged("CrewAmountPaidMonthToDate")
				End If
			End Set
		End Property

		Public Overridable Property CrewHoursMonthToDate As Double
			Get
				Return _crewHoursMonthToDate 
			End Get
			Set(ByVal value As Double)
				If ((CObj(_crewHoursMonthToDate) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _crewHoursMonthToDate.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_crewHoursMonthToDate) Is Nothing) Then
					_crewHoursMonthToDate = value
					_items = Nothing
					OnPropertyChanged("CrewHoursMonthToDate")
				End If
			End Set
		End Property

		Public Overridable Property CrewVsRRMonthToDate As Double
			Get
				Return _crewVsRRMonthToDate 
			End Get
			Set(ByVal value As Double)
				If ((CObj(_crewVsRRMonthToDate) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _crewVsRRMonthToDate.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_crewVsRRMonthToDate) Is Nothing) Then
					_crewVsRRMonthToDate = value
					_items = Nothing
					OnPropertyChanged("CrewVsRRMonthToDate")
				End If
			End Set
		End Property

		Public Overridable Property CrewAvgRateMonthToDate As Decimal
			Get
				Return _crewAvgRateMonthToDate 
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(_crewAvgRateMonthToDate) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _crewAvgRateMonthToDate.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_crewAvgRateMonthToDate) Is Nothing) Then
					_crewAvgRateMonthToDate = value
					_items = Nothing
					OnPropertyChanged("CrewAvgRateMonthToDate")
				End If
			End Set
		End Property

		''' <summary>
		''' The management setters behave like the crew ones, and each clears _items on its own.
		''' Setting all eight management values in a row discards the cache eight times, but if
		''' nothing reads Items in between (including code run from OnPropertyChanged), the cache is
		''' rebuilt only once, on the next read.
		''' </summary>
		Public Overridable Property MgtAmountPaid As Decimal
			Get
				Return _mgtAmountPaid 
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(_mgtAmountPaid) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _mgtAmountPaid.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_mgtAmountPaid) Is Nothing) Then
					_mgtAmountPaid = value
					_items = Nothing
					OnPropertyChanged("MgtAmountPaid")
				End If
			End Set
		End Property

		Public Overridable Property MgtHours As Double
			Get
				Return _mgtHours 
			End Get
			Set(ByVal value As Double)
				If ((CObj(_mgtHours) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _mgtHours.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_mgtHours) Is Nothing) Then
					_mgtHours = value
					_items = Nothing
					OnPropertyChanged("MgtHours")
				End If
			End Set
		End Property

		Public Overridable Property MgtVsRR As Double
			Get
				Return _mgtVsRR 
			End Get
			Set(ByVal value As Double)
				If ((CObj(_mgtVsRR) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _mgtVsRR.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_mgtVsRR) Is Nothing) Then
					_mgtVsRR = value
					_items = Nothing
					OnPropertyChanged("MgtVsRR")
				End If
			End Set
		End Property

		Public Overridable Property MgtAvgRate As Decimal
			Get
				Return _mgtAvgRate 
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(_mgtAvgRate) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _mgtAvgRate.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_mgtAvgRate) Is Nothing) Then
					_mgtAvgRate = value
					_items = Nothing
					OnPropertyChanged("MgtAvgRate")
				End If
			End Set
		End Property

		Public Overridable Property MgtAmountPaidMonthToDate As Decimal
			Get
				Return _mgtAmountPaidMonthToDate 
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(_mgtAmountPaidMonthToDate) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _mgtAmountPaidMonthToDate.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_mgtAmountPaidMonthToDate) Is Nothing) Then
					_mgtAmountPaidMonthToDate = value
					_items = Nothing
					OnPropertyChanged("MgtAmountPaidMonthToDate")
				End If
			End Set
		End Property

		Public Overridable Property MgtHoursMonthToDate As Double
			Get
				Return _mgtHoursMonthToDate 
			End Get
			Set(ByVal value As Double)
				If ((CObj(_mgtHoursMonthToDate) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _mgtHoursMonthToDate.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_mgtHoursMonthToDate) Is Nothing) Then
					_mgtHoursMonthToDate = value
					_items = Nothing
					OnPropertyChanged("MgtHoursMonthToDate")
				End If
			End Set
		End Property

		Public Overridable Property MgtVsRRMonthToDate As Double
			Get
				Return _mgtVsRRMonthToDate 
			End Get
			Set(ByVal value As Double)
				If ((CObj(_mgtVsRRMonthToDate) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _mgtVsRRMonthToDate.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_mgtVsRRMonthToDate) Is Nothing) Then
					_mgtVsRRMonthToDate = value
					_items = Nothing
					OnPropertyChanged("MgtVsRRMonthToDate")
				End If
			End Set
		End Property

		Public Overridable Property MgtAvgRateMonthToDate As Decimal
			Get
				Return _mgtAvgRateMonthToDate 
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(_mgtAvgRateMonthToDate) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _mgtAvgRateMonthToDate.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_mgtAvgRateMonthToDate) Is Nothing) Then
					_mgtAvgRateMonthToDate = value
					_items = Nothing
					OnPropertyChanged("MgtAvgRateMonthToDate")
				End If
			End Set
		End Property

		''' <summary>
		''' TotalAmountPaid is not recomputed when CrewAmountPaid or MgtAmountPaid changes, because
		''' each setter touches only its own field. After a crew amount changes, the total has to be
		''' set separately if it should follow.
		''' </summary>
		Public Overridable Property TotalAmountPaid As Decimal
			Get
				Return _totalAmountPaid 
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(_totalAmountPaid) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _totalAmountPaid.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_totalAmountPaid) Is Nothing) Then
					_totalAmountPaid = value
					_items = Nothing
					OnPropertyChanged("TotalAmountPaid")
				End If
			End Set
		End Property

		Public Overridable Property TotalBudgetAmount As Decimal
			Get
				Return _totalBudgetAmount 
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(_totalBudgetAmount) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _totalBudgetAmount.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_totalBudgetAmount) Is Nothing) Then
					_totalBudgetAmount = value
					_items = Nothing
					OnPropertyChanged("TotalBudgetAmount")
				End If
			End Set
		End Property

		Public Overridable Property TotalBudgetValueVar As Decimal
			Get
				Return _totalBudgetValueVar 
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(_totalBudgetValueVar) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _totalBudgetValueVar.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_totalBudgetValueVar) Is Nothing) Then
					_totalBudgetValueVar = value
					_items = Nothing
					OnPropertyChanged("TotalBudgetValueVar")
				End If
			End Set
		End Property

		''' <summary>
		''' Percentages are stored as given with no range check, so both 0.25 and 25 are accepted.
		''' Which scale a value uses is decided by whatever produces it.
		''' </summary>
		Public Overridable Property TotalRemPerc As Double
			Get
				Return _totalRemPerc 
			End Get
			Set(ByVal value As Double)
				If ((CObj(_totalRemPerc) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _totalRemPerc.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_totalRemPerc) Is Nothing) Then
					_totalRemPerc = value
					_items = Nothing
					OnPropertyChanged("TotalRemPerc")
				End If
			End Set
		End Property

		Public Overridable Property TotalRemBudgetPerc As Double
			Get
				Return _totalRemBudgetPerc 
			End Get
			Set(ByVal value As Double)
				If ((CObj(_totalRemBudgetPerc) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _totalRemBudgetPerc.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_totalRemBudgetPerc) Is Nothing) Then
					_totalRemBudgetPerc = value
					_items = Nothing
					OnPropertyChanged("TotalRemBudgetPerc")
				End If
			End Set
		End Property

		Public Overridable Property TotalBudgetPercVar As Double
			Get
				Return _totalBudgetPercVar 
			End Get
			Set(ByVal value As Double)
				If ((CObj(_totalBudgetPercVar) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _totalBudgetPercVar.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_totalBudgetPercVar) Is Nothing) Then
					_totalBudgetPercVar = value
					_items = Nothing
					OnPropertyChanged("TotalBudgetPercVar")
				End If
			End Set
		End Property

		Public Overridable Property TotalAmountPaidMonthToDate As Decimal
			Get
				Return _totalAmountPaidMonthToDate 
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(_totalAmountPaidMonthToDate) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _totalAmountPaidMonthToDate.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_totalAmountPaidMonthToDate) Is Nothing) Then
					_totalAmountPaidMonthToDate = value
					_items = Nothing
					OnPropertyChanged("TotalAmountPaidMonthToDate")
				End If
			End Set
		End Property

		Public Overridable Property TotalBudgetAmountPaidMonthToDate As Decimal
			Get
				Return _totalBudgetAmountPaidMonthToDate 
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(_totalBudgetAmountPaidMonthToDate) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _totalBudgetAmountPaidMonthToDate.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_totalBudgetAmountPaidMonthToDate) Is Nothing) Then
					_totalBudgetAmountPaidMonthToDate = value
					_items = Nothing
					OnPropertyChanged("TotalBudgetAmountPaidMonthToDate")
				End If
			End Set
		End Property

		Public Overridable Property TotalBudgetValueVarMonthToDate As Decimal
			Get
				Return _totalBudgetValueVarMonthToDate 
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(_totalBudgetValueVarMonthToDate) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _totalBudgetValueVarMonthToDate.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_totalBudgetValueVarMonthToDate) Is Nothing) Then
					_totalBudgetValueVarMonthToDate = value
					_items = Nothing
					OnPropertyChanged("TotalBudgetValueVarMonthToDate")
				End If
			End Set
		End Property

		Public Overridable Property TotalRemPercMonthToDate As Double
			Get
				Return _totalRemPercMonthToDate 
			End Get
			Set(ByVal value As Double)
				If ((CObj(_totalRemPercMonthToDate) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _totalRemPercMonthToDate.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_totalRemPercMonthToDate) Is Nothing) Then
					_totalRemPercMonthToDate = value
					_items = Nothing
					OnPropertyChanged("TotalRemPercMonthToDate")
				End If
			End Set
		End Property

		Public Overridable Property TotalRemBudgetPercMonthToDate As Double
			Get
				Return _totalRemBudgetPercMonthToDate 
			End Get
			Set(ByVal value As Double)
				If ((CObj(_totalRemBudgetPercMonthToDate) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _totalRemBudgetPercMonthToDate.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_totalRemBudgetPercMonthToDate) Is Nothing) Then
					_totalRemBudgetPercMonthToDate = value
					_items = Nothing
					OnPropertyChanged("TotalRemBudgetPercMonthToDate")
				End If
			End Set
		End Property

		''' <summary>
		''' Adding a column means changing every list in step: a field, a positional parameter and
		''' an assignment in each of the four constructors, a property with its own name string, an
		''' Items key, an Empty assignment and a PropertyInformation line. The names must match in
		''' all of them, and a repeated Items key would make Items throw.
		''' </summary>
		Public Overridable Property TotalBudgetPercVarMonthToDate As Double
			Get
				Return _totalBudgetPercVarMonthToDate 
			End Get
			Set(ByVal value As Double)
				If ((CObj(_totalBudgetPercVarMonthToDate) Is Nothing) AndAlso Not (CObj(value) Is Nothing)) OrElse _
				   ((Not CObj(value) Is Nothing) AndAlso Not _totalBudgetPercVarMonthToDate.Equals(value)) OrElse _
				   ((CObj(value) Is Nothing) AndAlso Not CObj(_totalBudgetPercVarMonthToDate) Is Nothing) Then
					_totalBudgetPercVarMonthToDate = value
					_items = Nothing
					OnPropertyChanged("TotalBudgetPercVarMonthToDate")
				End If
			End Set
		End Property

#End Region

		''' <summary>
		''' XmlSerializer skips this property, so XML written for an instance holds only the
		''' settable properties, and the cache is never read back from XML. Because Items overrides
		''' the EntityBase member, code holding the base type still receives this dictionary.
		''' </summary>
		<XmlIgnore()> _
		Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
			Get
				' The dictionary is built lazily. The first read after construction, or after any
				' real change, creates it, and later reads return that same instance until a
				' setter clears it. For example, reading Items, setting Sales to 10 and then
				' reading Items again gives a new dictionary whose "Sales" entry is 10.
				If _items Is Nothing Then
					' A new dictionary is created instead of the old one being cleared, so a
					' caller still holding the earlier dictionary keeps its old values as a
					' snapshot.
					_items = New Dictionary(Of String, Object)
					' Values are taken from the fields, not through the Overridable getters. They
					' are boxed copies or immutable strings, so replacing an entry changes nothing
					' in the instance, although the edited entry stays in the cache until a setter
					' discards it. Dictionary.Add throws ArgumentException on a repeated key, so
					' every key here must be unique.
					_items.Add("Country", _country)
					_items.Add("State", _state)
					_items.Add("Area", _area)
					_items.Add("Entity", _entity)
					_items.Add("ReportLevel", _reportLevel)
					_items.Add("Sales", _sales)
					_items.Add("Budget", _budget)
					_items.Add("BudgetValueVar", _budgetValueVar)
					_items.Add("BudgetPercVar", _budgetPercVar)
					_items.Add("SalesMonthToDate", _salesMonthToDate)
					_items.Add("BudgetMonthToDate", _budgetMonthToDate)
					_items.Add("BudgetMonthToDateValueVar", _budgetMonthToDateValueVar)
					_items.Add("BudgetMonthToDatePercVar", _budgetMonthToDatePercVar)
					_items.Add("CrewAmountPaid", _crewAmountPaid)
					_items.Add("CrewHours", _crewHours)
					_items.Add("CrewVsRR", _crewVsRR)
					_items.Add("CrewAvgRate", _crewAvgRate)
					_items.Add("CrewAmountPaidMonthToDate", _crewAmountPaidMonthToDate)
					_items.Add("CrewHoursMonthToDate", _crewHoursMonthToDate)
					_items.Add("CrewVsRRMonthToDate", _crewVsRRMonthToDate)
					_items.Add("CrewAvgRateMonthToDate", _crewAvgRateMonthToDate)
					_items.Add("MgtAmountPaid", _mgtAmountPaid)
					_items.Add("MgtHours", _mgtHours)
					_items.Add("MgtVsRR", _mgtVsRR)
					_items.Add("MgtAvgRate", _mgtAvgRate)
					_items.Add("MgtAmountPaidMonthToDate", _mgtAmountPaidMonthToDate)
					_items.Add("MgtHoursMonthToDate", _mgtHoursMonthToDate)
					_items.Add("MgtVsRRMonthToDate", _mgtVsRRMonthToDate)
					_items.Add("MgtAvgRateMonthToDate", _mgtAvgRateMonthToDate)
					_items.Add("TotalAmountPaid", _totalAmountPaid)
					_items.Add("TotalBudgetAmount", _totalBudgetAmount)
					_items.Add("TotalBudgetValueVar", _totalBudgetValueVar)
					_items.Add("TotalRemPerc", _totalRemPerc)
					_items.Add("TotalRemBudgetPerc", _totalRemBudgetPerc)
					_items.Add("TotalBudgetPercVar", _totalBudgetPercVar)
					_items.Add("TotalAmountPaidMonthToDate", _totalAmountPaidMonthToDate)
					_items.Add("TotalBudgetAmountPaidMonthToDate", _totalBudgetAmountPaidMonthToDate)
					_items.Add("TotalBudgetValueVarMonthToDate", _totalBudgetValueVarMonthToDate)
					_items.Add("TotalRemPercMonthToDate", _totalRemPercMonthToDate)
					_items.Add("TotalRemBudgetPercMonthToDate", _totalRemBudgetPercMonthToDate)
					_items.Add("TotalBudgetPercVarMonthToDate", _totalBudgetPercVarMonthToDate)
				End If
				' The cached dictionary itself is returned, not a copy, so every caller between
				' two changes shares one instance.
				Return _items
			End Get
		End Property

		''' <summary>
		''' One instance shared by the whole type; it is created on the first read of Empty and
		''' never replaced afterwards.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private Shared _empty As WeeklyProductiveRemuneration
		''' <summary>
		''' Returns the same object on every call. Its setters are public, so assigning a property
		''' on Empty changes what every later reader of Empty sees, and callers comparing against it
		''' should only read it.
		''' </summary>
		Public Shared ReadOnly Property Empty As WeeklyProductiveRemuneration
			Get
				' _empty is stored only after every property has been assigned, so this path never
				' returns Empty half filled.
				If _empty Is Nothing Then
					Dim emptyInstance As New WeeklyProductiveRemuneration()
					' Values go through the property setters, not the fields, so each assignment
					' runs the full setter. Starting from New()'s defaults, every value differs;
					' for example, Country goes from Nothing to "", which the first clause of the
					' Country test counts as a change. Each line therefore raises
					' OnPropertyChanged and discards _items.
					With emptyInstance
						.Country = String.Empty
						.State = String.Empty
						.Area = String.Empty
						.Entity = String.Empty
						' Each numeric sentinel equals the third argument the constructors pass
						' for that field. A number can therefore be compared with Empty's, as in
						' row.Sales = Empty.Sales, when checking for Decimal.MinValue.
						.ReportLevel = Int32.MinValue
						.Sales = Decimal.MinValue
						.Budget = Decimal.MinValue
						.BudgetValueVar = Decimal.MinValue
						.BudgetPercVar = Double.MinValue
						.SalesMonthToDate = Decimal.MinValue
						.BudgetMonthToDate = Decimal.MinValue
						.BudgetMonthToDateValueVar = Decimal.MinValue
						.BudgetMonthToDatePercVar = Decimal.MinValue
						.CrewAmountPaid = Decimal.MinValue
						.CrewHours = Double.MinValue
						.CrewVsRR = Double.MinValue
						.CrewAvgRate = Decimal.MinValue
						.CrewAmountPaidMonthToDate = Decimal.MinValue
						.CrewHoursMonthToDate = Double.MinValue
						.CrewVsRRMonthToDate = Double.MinValue
						.CrewAvgRateMonthToDate = Decimal.MinValue
						.MgtAmountPaid = Decimal.MinValue
						.MgtHours = Double.MinValue
						.MgtVsRR = Double.MinValue
						.MgtAvgRate = Decimal.MinValue
						.MgtAmountPaidMonthToDate = Decimal.MinValue
						.MgtHoursMonthToDate = Double.MinValue
						.MgtVsRRMonthToDate = Double.MinValue
						.MgtAvgRateMonthToDate = Decimal.MinValue
						.TotalAmountPaid = Decimal.MinValue
						.TotalBudgetAmount = Decimal.MinValue
						.TotalBudgetValueVar = Decimal.MinValue
						.TotalRemPerc = Double.MinValue
						.TotalRemBudgetPerc = Double.MinValue
						.TotalBudgetPercVar = Double.MinValue
						.TotalAmountPaidMonthToDate = Decimal.MinValue
						.TotalBudgetAmountPaidMonthToDate = Decimal.MinValue
						.TotalBudgetValueVarMonthToDate = Decimal.MinValue
						.TotalRemPercMonthToDate = Double.MinValue
						.TotalRemBudgetPercMonthToDate = Double.MinValue
						.TotalBudgetPercVarMonthToDate = Double.MinValue
					End With
					_empty = emptyInstance
				End If
				Return _empty
			End Get
		End Property

		''' <summary>
		''' Looks up every property by name through reflection and returns a new
		''' PropertyInfoCollection on each call, in the same order as the constructors and Items.
		''' Changing one returned collection does not affect the next, and each call repeats all 41
		''' lookups.
		''' </summary>
		Public Shared Function PropertyInformation() As PropertyInfoCollection
			Dim _propertyInfo As New PropertyInfoCollection()
			' GetType names this class itself rather than the runtime type of an instance, so
			' properties added by a derived class never appear in the list.
			Dim _objectType As Type = GetType(WeeklyProductiveRemuneration)
			' Type.GetProperty with only a name matches public properties case-sensitively and
			' returns Nothing when none matches. A property renamed without updating its string
			' therefore puts Nothing into the collection instead of failing here.
			_propertyInfo.Add(_objectType.GetProperty("Country"))
			_propertyInfo.Add(_objectType.GetProperty("State"))
			_propertyInfo.Add(_objectType.GetProperty("Area"))
			_propertyInfo.Add(_objectType.GetProperty("Entity"))
			_propertyInfo.Add(_objectType.GetProperty("ReportLevel"))
			_propertyInfo.Add(_objectType.GetProperty("Sales"))
			_propertyInfo.Add(_objectType.GetProperty("Budget"))
			_propertyInfo.Add(_objectType.GetProperty("BudgetValueVar"))
			_propertyInfo.Add(_objectType.GetProperty("BudgetPercVar"))
			_propertyInfo.Add(_objectType.GetProperty("SalesMonthToDate"))
			_propertyInfo.Add(_objectType.GetProperty("BudgetMonthToDate"))
			_propertyInfo.Add(_objectType.GetProperty("BudgetMonthToDateValueVar"))
			_propertyInfo.Add(_objectType.GetProperty("BudgetMonthToDatePercVar"))
			_propertyInfo.Add(_objectType.GetProperty("CrewAmountPaid"))
			_propertyInfo.Add(_objectType.GetProperty("CrewHours"))
			_propertyInfo.Add(_objectType.GetProperty("CrewVsRR"))
			_propertyInfo.Add(_objectType.GetProperty("CrewAvgRate"))
			_propertyInfo.Add(_objectType.GetProperty("CrewAmountPaidMonthToDate"))
			_propertyInfo.Add(_objectType.GetProperty("CrewHoursMonthToDate"))
			_propertyInfo.Add(_objectType.GetProperty("CrewVsRRMonthToDate"))
			_propertyInfo.Add(_objectType.GetProperty("CrewAvgRateMonthToDate"))
			_propertyInfo.Add(_objectType.GetProperty("MgtAmountPaid"))
			_propertyInfo.Add(_objectType.GetProperty("MgtHours"))
			_propertyInfo.Add(_objectType.GetProperty("MgtVsRR"))
			_propertyInfo.Add(_objectType.GetProperty("MgtAvgRate"))
			_propertyInfo.Add(_objectType.GetProperty("MgtAmountPaidMonthToDate"))
			_propertyInfo.Add(_objectType.GetProperty("MgtHoursMonthToDate"))
			_propertyInfo.Add(_objectType.GetProperty("MgtVsRRMonthToDate"))
			_propertyInfo.Add(_objectType.GetProperty("MgtAvgRateMonthToDate"))
			_propertyInfo.Add(_objectType.GetProperty("TotalAmountPaid"))
			_propertyInfo.Add(_objectType.GetProperty("TotalBudgetAmount"))
			_propertyInfo.Add(_objectType.GetProperty("TotalBudgetValueVar"))
			_propertyInfo.Add(_objectType.GetProperty("TotalRemPerc"))
			_propertyInfo.Add(_objectType.GetProperty("TotalRemBudgetPerc"))
			_propertyInfo.Add(_objectType.GetProperty("TotalBudgetPercVar"))
			_propertyInfo.Add(_objectType.GetProperty("TotalAmountPaidMonthToDate"))
			_propertyInfo.Add(_objectType.GetProperty("TotalBudgetAmountPaidMonthToDate"))
			_propertyInfo.Add(_objectType.GetProperty("TotalBudgetValueVarMonthToDate"))
			_propertyInfo.Add(_objectType.GetProperty("TotalRemPercMonthToDate"))
			_propertyInfo.Add(_objectType.GetProperty("TotalRemBudgetPercMonthToDate"))
			_propertyInfo.Add(_objectType.GetProperty("TotalBudgetPercVarMonthToDate"))
			Return _propertyInfo
		End Function

		''' <summary>
		''' Returns exactly the PropertyInformation list. The IDataReader constructor reads a column
		''' named after every property in that list, so the reader-mapped set and the full set are
		''' the same.
		''' </summary>
		Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
			' Calls PropertyInformation again rather than sharing a stored list, so each caller
			' receives its own collection.
			Return PropertyInformation()
		End Function

	End Class
End Namespace
