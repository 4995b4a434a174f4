' Represents one labour cost entry, a job and its pay on a trading date within a fiscal year,
' period and week, plus a list type that can be filled from a data reader or a DataTable. Setters
' discard the cached dictionary behind Items so it is rebuilt from current values.
' PropertyInformation uses reflection to describe the six properties by name, and
' LabourCostList.CreateReader passes that description and the list to MxBusinessObjectDataReader.
' Empty returns one shared sentinel instance.
Imports System.Collections.Generic
Imports System.Data
Imports System.Linq
Imports System.Reflection
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

<Serializable()> _
Public Class LabourCost
	Inherits MxBusinessObject

#Region " Properties "

	''' <summary>
	''' Hides the backing field from the debugger's variable windows, so only the property shows
	''' there.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _fiscalYear As String
	Public Property FiscalYear As String
		Get
			Return Me._fiscalYear
		End Get
		Set(ByVal value As String)
			Me._fiscalYear = value
			Me._items = Nothing
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _fiscalPeriod As String
	Public Property FiscalPeriod As String
		Get
			Return Me._fiscalPeriod
		End Get
		Set(ByVal value As String)
			Me._fiscalPeriod = value
			Me._items = Nothing
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _fiscalWeekofYear As String
	Public Property FiscalWeekofYear As String
		Get
			Return Me._fiscalWeekofYear
		End Get
		Set(ByVal value As String)
			Me._fiscalWeekofYear = value
			Me._items = Nothing
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _tradingDate As Date
	Public Property TradingDate As Date
		Get
			Return Me._tradingDate
		End Get
		Set(ByVal value As Date)
			Me._tradingDate = value
			Me._items = Nothing
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _job As String
	Public Property Job As String
		Get
			Return Me._job
		End Get
		Set(ByVal value As String)
			Me._job = value
			Me._items = Nothing
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _pay As Decimal
	Public Property Pay As Decimal
		Get
			Return Me._pay
		End Get
		Set(ByVal value As Decimal)
			Me._pay = value
			Me._items = Nothing
		End Set
	End Property

#End Region

#Region " Constructors "

	Public Sub New()

	End Sub

	Public Sub New(ByVal fiscalYear As String, _
								 ByVal fiscalPeriod As String, _
								 ByVal fiscalWeekofYear As String, _
								 ByVal tradingDate As Date, _
								 ByVal job As String, _
								 ByVal pay As Decimal)
		Me._fiscalYear = fiscalYear
		Me._fiscalPeriod = fiscalPeriod
		Me._fiscalWeekofYear = fiscalWeekofYear
		Me._tradingDate = tradingDate
		Me._job = job
		Me._pay = pay
	End Sub

	''' <summary>
	''' Builds from a DataRow and is used by the DataTable list constructor. The date falls back to
	''' MxConstants.DATETIME_NULL and Pay to Decimal.MinValue, while strings fall back to Nothing.
	''' </summary>
	Public Sub New(ByVal row As DataRow)
		Me._fiscalYear = MxDataUtility.TryGetValueFromRow(Of String)(row, "FiscalYear", Nothing)
		Me._fiscalPeriod = MxDataUtility.TryGetValueFromRow(Of String)(row, "FiscalPeriod", Nothing)
		Me._fiscalWeekofYear = MxDataUtility.TryGetValueFromRow(Of String)(row, "FiscalWeekofYear", Nothing)
		Me._tradingDate = MxDataUtility.TryGetValueFromRow(Of Date)(row, "TradingDate", MxConstants.DATETIME_NULL)
		Me._job = MxDataUtility.TryGetValueFromRow(Of String)(row, "Job", Nothing)
		Me._pay = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "Pay", Decimal.MinValue)
	End Sub

	''' <summary>
	''' Reads the reader's current row with the same fallbacks as the DataRow constructor, and
	''' closes the reader afterwards unless closeAfterRead is False.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		Me._fiscalYear = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FiscalYear", Nothing)
		Me._fiscalPeriod = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FiscalPeriod", Nothing)
		Me._fiscalWeekofYear = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FiscalWeekofYear", Nothing)
		Me._tradingDate = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "TradingDate", MxConstants.DATETIME_NULL)
		Me._job = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Job", Nothing)
		Me._pay = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Pay", Decimal.MinValue)
		If (closeAfterRead) Then
			reader.Close()
		End If
	End Sub

	''' <summary>
	''' Unlike the row and reader constructors, missing string keys give String.Empty here; the Date
	''' and Decimal fallbacks are the same.
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)
		Me._fiscalYear = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "FiscalYear", String.Empty)
		Me._fiscalPeriod = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "FiscalPeriod", String.Empty)
		Me._fiscalWeekofYear = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "FiscalWeekofYear", String.Empty)
		Me._tradingDate = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "TradingDate", MxConstants.DATETIME_NULL)
		Me._job = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Job", String.Empty)
		Me._pay = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Pay", Decimal.MinValue)
	End Sub

#End Region

#Region " Methods "

	Private _items As Dictionary(Of String, Object)
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
		Get
			' TradingDate and Pay are boxed into the dictionary, so it holds the values current
			' when it was built; setters reset it so the next read rebuilds it.
			If (Me._items Is Nothing) Then
				Me._items = New Dictionary(Of String, Object)()
				Me._items.Add("FiscalYear", Me._fiscalYear)
				Me._items.Add("FiscalPeriod", Me._fiscalPeriod)
				Me._items.Add("FiscalWeekofYear", Me._fiscalWeekofYear)
				Me._items.Add("TradingDate", Me._tradingDate)
				Me._items.Add("Job", Me._job)
				Me._items.Add("Pay", Me._pay)
			End If
			Return Me._items
		End Get
	End Property

#End Region

#Region " Empty Property & Property Information "

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As LabourCost
	Public Shared ReadOnly Property Empty As LabourCost
		Get
			' Created on the first call and shared afterwards; because the properties are
			' writable, changing this instance changes what every caller of Empty sees.
			If (_empty Is Nothing) Then
				Dim emptyInstance As New LabourCost()
				With emptyInstance
					.FiscalYear = String.Empty
					.FiscalPeriod = String.Empty
					.FiscalWeekofYear = String.Empty
					.TradingDate = MxConstants.DATETIME_NULL
					.Job = String.Empty
					.Pay = Decimal.MinValue
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

	''' <summary>
	''' Builds a new collection on each call. GetProperty looks up by exact name and returns Nothing
	''' when no public property matches, so renaming a property without updating its string here
	''' would add Nothing to the collection.
	''' </summary>
	Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		Dim propertyInfos As New RENVATEC.Utilities.PropertyInfoCollection
		With propertyInfos
			Dim labourCostType As Type = GetType(LabourCost)
			.Add(labourCostType.GetProperty("FiscalYear"))
			.Add(labourCostType.GetProperty("FiscalPeriod"))
			.Add(labourCostType.GetProperty("FiscalWeekofYear"))
			.Add(labourCostType.GetProperty("TradingDate"))
			.Add(labourCostType.GetProperty("Job"))
			.Add(labourCostType.GetProperty("Pay"))
		End With
		Return propertyInfos
	End Function

#End Region

End Class

<Serializable()> _
Public Class LabourCostList
	Inherits List(Of LabourCost)

#Region " Constructors "

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Passes closeAfterRead False so the loop can keep reading, then closes the reader if it is
	''' still open.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader)
		MyBase.New()
		While (reader.Read())
			MyBase.Add(New LabourCost(reader, False))
		End While
		If (Not reader.IsClosed) Then
			reader.Close()
		End If
	End Sub

	''' <summary>
	''' A DataTable is already fully loaded, so there is nothing to close; each row goes through the
	''' DataRow constructor.
	''' </summary>
	Public Sub New(ByVal table As DataTable)
		MyBase.New()
		For Each row As DataRow In table.Rows
			MyBase.Add(New LabourCost(row))
		Next
	End Sub

#End Region

#Region " Methods "

	Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
		Return New List(Of MxBusinessObject)(MyBase.ToArray())
	End Function

	''' <summary>
	''' Hands over this list itself, not a copy, together with a fresh PropertyInformation
	''' collection.
	''' </summary>
	Public Function CreateReader() As MxBusinessObjectDataReader(Of LabourCost)
		Return New MxBusinessObjectDataReader(Of LabourCost)(Me, LabourCost.PropertyInformation())
	End Function

#End Region

End Class
