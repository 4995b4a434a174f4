' Holds one row of weekly operations figures as twenty typed fields, and provides a list type and
' a date-keyed collection type for groups of these rows. A report can be built from explicit
' values, from a DataRow, from a dictionary, or by copying another report. The Items property
' lazily builds a name-to-value dictionary from the fields, and every property setter discards
' that cached dictionary so it is rebuilt from current values. The list and the collection both
' fill themselves from a DataTable one row at a time, expose a data reader built from the same
' twenty-property description, and copy themselves item by item through the copy constructor.
Imports System
Imports RENVATEC.Utilities
Imports System.ComponentModel
Imports System.Reflection
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Data
Imports System.Xml.Serialization

#Region "WeeklyOpsReport Class"
''' <summary>
''' Serializable business object whose twenty public properties each map one-to-one to a private
''' field, a DataRow column, a dictionary key and an Items entry, all under the same name.
''' </summary>
<Serializable()> _
Public Class WeeklyOpsReport
    Inherits MxBusinessObject

#Region " Public Properties "

#Region " Private Fields "
    ''' <summary>
    ''' Backing fields for the twenty properties; outside the constructors each one is written only
    ''' by its matching setter, which also clears _items.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _tradingDay As String

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _tradingDate As Date

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _netSales As Decimal = 0.0

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _waste As Double = 0.0

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _labourSpend As Decimal = 0.0

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _labourPercentage As Double = 0.0

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _actualHours As Double = 0.0

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _projectedHours As Double = 0.0

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _labourRate As Double = 0.0

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionCount As Integer = 0

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _averageCheque As Decimal = 0.0

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesPerCrewHour As Decimal = 0.0

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionsPerCrewHour As Double = 0.0

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bankedCashVariance As Decimal = 0.0

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _projectedSales As Decimal = 0.0

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _budget As Decimal = 0.0

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _wasteAmount As Decimal = 0.0

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _orderedAmount As Decimal = 0.0

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _weekEndingDate As Date

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _costOfGoodsSold As Decimal = 0.0

    ''' <summary>
    ''' Backing store for the shared Empty instance; it stays Nothing until Empty is first read.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As WeeklyOpsReport

    ''' <summary>
    ''' Cache behind Items; Nothing means it must be rebuilt from the fields on the next read.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region


#End Region


#Region " Constructors "

    ''' <summary>
    ''' Leaves every field at its initializer: numbers are zero, TradingDay is Nothing and both
    ''' dates hold Date's default value, which is not the MxConstants.DATETIME_NULL value that Empty
    ''' uses.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Stores each argument directly in its field with no checks and no cross-field calculation, so
    ''' values that look related, such as the per-hour and average figures, are kept exactly as
    ''' passed.
    ''' </summary>
    Public Sub New( _
                    ByVal tradingDay As String, _
                    ByVal tradingDate As Date, _
                    ByVal netSales As Decimal, _
                    ByVal waste As Double, _
                    ByVal labourSpend As Decimal, _
                    ByVal labourPercentage As Double, _
                    ByVal actualHours As Double, _
                    ByVal projectedHours As Double, _
                    ByVal labourRate As Double, _
                    ByVal transactionCount As Integer, _
                    ByVal averageCheque As Decimal, _
                    ByVal salesPerCrewHour As Decimal, _
                    ByVal transactionsPerCrewHour As Double, _
                    ByVal bankedCashVariance As Decimal, _
                    ByVal projectedSales As Decimal, _
                    ByVal budget As Decimal, _
                    ByVal wasteAmount As Decimal, _
                    ByVal orderedAmount As Decimal, _
                    ByVal weekEndingDate As Date, _
                    ByVal costOfGoodsSold As Decimal _
                  )
        MyBase.New()
        _tradingDay = tradingDay
        _tradingDate = tradingDate
        _netSales = netSales
        _waste = waste
        _labourSpend = labourSpend
        _labourPercentage = labourPercentage
        _actualHours = actualHours
        _projectedHours = projectedHours
        _labourRate = labourRate
        _transactionCount = transactionCount
        _averageCheque = averageCheque
        _salesPerCrewHour = salesPerCrewHour
        _transactionsPerCrewHour = transactionsPerCrewHour
        _bankedCashVariance = bankedCashVariance
        _projectedSales = projectedSales
        _budget = budget
        _wasteAmount = wasteAmount
        _orderedAmount = orderedAmount
        _weekEndingDate = weekEndingDate
        _costOfGoodsSold = costOfGoodsSold
    End Sub

    ''' <summary>
    ''' Reads each field from the row column with the same name as its property, passing a typed
    ''' default as the third argument; the TradingDay default here is Nothing, whereas the
    ''' dictionary constructor and Empty use String.Empty.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        MyBase.New()
        _tradingDay = MxDataUtility.TryGetValueFromRow(Of String)(row, "TradingDay", Nothing)
        _tradingDate = MxDataUtility.TryGetValueFromRow(Of Date)(row, "TradingDate", MxConstants.DATETIME_NULL)
        _netSales = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "NetSales", Decimal.Zero)
        _waste = MxDataUtility.TryGetValueFromRow(Of Double)(row, "Waste", 0.0)
        _labourSpend = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "LabourSpend", Decimal.Zero)
        _labourPercentage = MxDataUtility.TryGetValueFromRow(Of Double)(row, "LabourPercentage", 0.0)
        _actualHours = MxDataUtility.TryGetValueFromRow(Of Double)(row, "ActualHours", 0.0)
        _projectedHours = MxDataUtility.TryGetValueFromRow(Of Double)(row, "ProjectedHours", 0.0)
        _labourRate = MxDataUtility.TryGetValueFromRow(Of Double)(row, "LabourRate", 0.0)
        _transactionCount = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "TransactionCount", 0)
        _averageCheque = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "AverageCheque", Decimal.Zero)
        _salesPerCrewHour = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "SalesPerCrewHour", Decimal.Zero)
        _transactionsPerCrewHour = MxDataUtility.TryGetValueFromRow(Of Double)(row, "TransactionsPerCrewHour", 0.0)
        _bankedCashVariance = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "BankedCashVariance", Decimal.Zero)
        _projectedSales = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "ProjectedSales", Decimal.Zero)
        _budget = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "Budget", Decimal.Zero)
        _wasteAmount = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "WasteAmount", Decimal.Zero)
        _orderedAmount = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "OrderedAmount", Decimal.Zero)
        _weekEndingDate = MxDataUtility.TryGetValueFromRow(Of Date)(row, "WeekEndingDate", MxConstants.DATETIME_NULL)
        _costOfGoodsSold = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "CostOfGoodsSold", Decimal.Zero)
    End Sub

    ''' <summary>
    ''' Same mapping as the DataRow constructor but from dictionary keys, so a dictionary produced
    ''' by Items can be fed back in to rebuild an equal report.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        _tradingDay = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "TradingDay", String.Empty)
        _tradingDate = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "TradingDate", MxConstants.DATETIME_NULL)
        _netSales = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSales", Decimal.Zero)
        _waste = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Waste", 0.0)
        _labourSpend = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "LabourSpend", Decimal.Zero)
        _labourPercentage = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "LabourPercentage", 0.0)
        _actualHours = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "ActualHours", 0.0)
        _projectedHours = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "ProjectedHours", 0.0)
        _labourRate = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "LabourRate", 0.0)
        _transactionCount = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "TransactionCount", 0)
        _averageCheque = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "AverageCheque", Decimal.Zero)
        _salesPerCrewHour = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesPerCrewHour", Decimal.Zero)
        _transactionsPerCrewHour = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "TransactionsPerCrewHour", 0.0)
        _bankedCashVariance = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "BankedCashVariance", Decimal.Zero)
        _projectedSales = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "ProjectedSales", Decimal.Zero)
        _budget = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Budget", Decimal.Zero)
        _wasteAmount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "WasteAmount", Decimal.Zero)
        _orderedAmount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "OrderedAmount", Decimal.Zero)
        _weekEndingDate = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "WeekEndingDate", MxConstants.DATETIME_NULL)
        _costOfGoodsSold = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "CostOfGoodsSold", Decimal.Zero)
    End Sub

    ''' <summary>
    ''' Copies through the overridable property setters rather than the fields, so a subclass
    ''' override of any setter runs during the copy; each setter also clears _items, which is still
    ''' Nothing here. A Nothing source throws NullReferenceException on the first read.
    ''' </summary>
    Public Sub New(ByVal source As WeeklyOpsReport)
        MyBase.New()
        TradingDay = source.TradingDay
        TradingDate = source.TradingDate
        NetSales = source.NetSales
        Waste = source.Waste
        LabourSpend = source.LabourSpend
        LabourPercentage = source.LabourPercentage
        ActualHours = source.ActualHours
        ProjectedHours = source.ProjectedHours
        LabourRate = source.LabourRate
        TransactionCount = source.TransactionCount
        AverageCheque = source.AverageCheque
        SalesPerCrewHour = source.SalesPerCrewHour
        TransactionsPerCrewHour = source.TransactionsPerCrewHour
        BankedCashVariance = source.BankedCashVariance
        ProjectedSales = source.ProjectedSales
        Budget = source.Budget
        WasteAmount = source.WasteAmount
        OrderedAmount = source.OrderedAmount
        WeekEndingDate = source.WeekEndingDate
        CostOfGoodsSold = source.CostOfGoodsSold
    End Sub

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Every property below follows the same pattern: the getter returns the field, and the setter
    ''' stores the value and then drops the Items cache.
    ''' </summary>
    Public Overridable Property TradingDay() As String
        Get
            Return _tradingDay
        End Get
        Set(ByVal value As String)
            _tradingDay = value
            ' Dropping the cache means the next Items read rebuilds it, so Items never returns a
            ' value older than the latest setter call made through these setters.
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' TradingDate is also the Key used by WeeklyOpsReportCollection; changing it on an item
    ''' already held in that collection leaves the item filed under its old date, because
    ''' KeyedCollection does not re-read the key.
    ''' </summary>
    Public Overridable Property TradingDate() As Date
        Get
            Return _tradingDate
        End Get
        Set(ByVal value As Date)
            _tradingDate = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property NetSales() As Decimal
        Get
            Return _netSales
        End Get
        Set(ByVal value As Decimal)
            _netSales = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Waste() As Double
        Get
            Return _waste
        End Get
        Set(ByVal value As Double)
            _waste = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property LabourSpend() As Decimal
        Get
            Return _labourSpend
        End Get
        Set(ByVal value As Decimal)
            _labourSpend = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property LabourPercentage() As Double
        Get
            Return _labourPercentage
        End Get
        Set(ByVal value As Double)
            _labourPercentage = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ActualHours() As Double
        Get
            Return _actualHours
        End Get
        Set(ByVal value As Double)
            _actualHours = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ProjectedHours() As Double
        Get
            Return _projectedHours
        End Get
        Set(ByVal value As Double)
            _projectedHours = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property LabourRate() As Double
        Get
            Return _labourRate
        End Get
        Set(ByVal value As Double)
            _labourRate = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property TransactionCount() As Integer
        Get
            Return _transactionCount
        End Get
        Set(ByVal value As Integer)
            _transactionCount = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property AverageCheque() As Decimal
        Get
            Return _averageCheque
        End Get
        Set(ByVal value As Decimal)
            _averageCheque = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesPerCrewHour() As Decimal
        Get
            Return _salesPerCrewHour
        End Get
        Set(ByVal value As Decimal)
            _salesPerCrewHour = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property TransactionsPerCrewHour() As Double
        Get
            Return _transactionsPerCrewHour
        End Get
        Set(ByVal value As Double)
            _transactionsPerCrewHour = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property BankedCashVariance() As Decimal
        Get
            Return _bankedCashVariance
        End Get
        Set(ByVal value As Decimal)
            _bankedCashVariance = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ProjectedSales() As Decimal
        Get
            Return _projectedSales
        End Get
        Set(ByVal value As Decimal)
            _projectedSales = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Budget() As Decimal
        Get
            Return _budget
        End Get
        Set(ByVal value As Decimal)
            _budget = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property WasteAmount() As Decimal
        Get
            Return _wasteAmount
        End Get
        Set(ByVal value As Decimal)
            _wasteAmount = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property OrderedAmount() As Decimal
        Get
            Return _orderedAmount
        End Get
        Set(ByVal value As Decimal)
            _orderedAmount = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Second date field; unlike TradingDate it plays no part in Key.
    ''' </summary>
    Public Overridable Property WeekEndingDate() As Date
        Get
            Return _weekEndingDate
        End Get
        Set(ByVal value As Date)
            _weekEndingDate = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property CostOfGoodsSold() As Decimal
        Get
            Return _costOfGoodsSold
        End Get
        Set(ByVal value As Decimal)
            _costOfGoodsSold = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Overloaded Methods "

    ''' <summary>
    ''' XmlIgnore keeps XmlSerializer from writing the dictionary, since every value in it already
    ''' reaches XML through its own public property.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built only on the first read after construction or after any setter; later reads
            ' reuse the same instance until a setter clears it.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Keys are added in the same order as PropertyInformation lists the properties;
                ' Dictionary.Add throws on a repeated key, so every name here must stay distinct.
                _items.Add("TradingDay", _tradingDay)
                _items.Add("TradingDate", _tradingDate)
                ' Value-type fields are boxed into the dictionary, so editing a dictionary entry
                ' never changes the field it came from.
                _items.Add("NetSales", _netSales)
                _items.Add("Waste", _waste)
                _items.Add("LabourSpend", _labourSpend)
                _items.Add("LabourPercentage", _labourPercentage)
                _items.Add("ActualHours", _actualHours)
                _items.Add("ProjectedHours", _projectedHours)
                _items.Add("LabourRate", _labourRate)
                _items.Add("TransactionCount", _transactionCount)
                _items.Add("AverageCheque", _averageCheque)
                _items.Add("SalesPerCrewHour", _salesPerCrewHour)
                _items.Add("TransactionsPerCrewHour", _transactionsPerCrewHour)
                _items.Add("BankedCashVariance", _bankedCashVariance)
                _items.Add("ProjectedSales", _projectedSales)
                _items.Add("Budget", _budget)
                _items.Add("WasteAmount", _wasteAmount)
                _items.Add("OrderedAmount", _orderedAmount)
                _items.Add("WeekEndingDate", _weekEndingDate)
                _items.Add("CostOfGoodsSold", _costOfGoodsSold)
            End If
            ' Returns the cached instance itself; a caller that edits it will see those edits on
            ' later reads until a setter runs and forces a rebuild.
            Return _items
        End Get
    End Property
#End Region

#Region " Other Members "

    ''' <summary>
    ''' One shared instance for the whole application, created on first read and returned on every
    ''' later read; setting a property on it changes what every subsequent caller of Empty sees.
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As WeeklyOpsReport
        Get
            ' Lazy creation: only the first read allocates and fills the instance, and the Is
            ' Nothing check is the sole guard around it.
            If _empty Is Nothing Then
                _empty = New WeeklyOpsReport
                With _empty
                    ' Values are assigned through the setters, so TradingDay becomes String.Empty
                    ' and both dates become MxConstants.DATETIME_NULL, unlike a plain New() where
                    ' TradingDay is Nothing and the dates keep Date's default.
                    .TradingDay = String.Empty
                    .TradingDate = MxConstants.DATETIME_NULL
                    .NetSales = Decimal.Zero
                    .Waste = 0.0
                    .LabourSpend = Decimal.Zero
                    .LabourPercentage = 0.0
                    .ActualHours = 0.0
                    .ProjectedHours = 0.0
                    .LabourRate = 0.0
                    .TransactionCount = 0
                    .AverageCheque = Decimal.Zero
                    .SalesPerCrewHour = Decimal.Zero
                    .TransactionsPerCrewHour = 0.0
                    .BankedCashVariance = Decimal.Zero
                    .ProjectedSales = Decimal.Zero
                    .Budget = Decimal.Zero
                    .WasteAmount = Decimal.Zero
                    .OrderedAmount = Decimal.Zero
                    .WeekEndingDate = MxConstants.DATETIME_NULL
                    .CostOfGoodsSold = Decimal.Zero
                End With
            End If
            Return _empty
        End Get
    End Property


    ''' <summary>
    ''' Builds a fresh collection on each call with the twenty public properties in declaration
    ''' order; Type.GetProperty returns Nothing for a name it cannot find, so renaming a property
    ''' without updating this list adds a Nothing entry here.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim pic As New PropertyInfoCollection
        With GetType(WeeklyOpsReport)
            pic.Add(.GetProperty("TradingDay"))
            pic.Add(.GetProperty("TradingDate"))
            pic.Add(.GetProperty("NetSales"))
            pic.Add(.GetProperty("Waste"))
            pic.Add(.GetProperty("LabourSpend"))
            pic.Add(.GetProperty("LabourPercentage"))
            pic.Add(.GetProperty("ActualHours"))
            pic.Add(.GetProperty("ProjectedHours"))
            pic.Add(.GetProperty("LabourRate"))
            pic.Add(.GetProperty("TransactionCount"))
            pic.Add(.GetProperty("AverageCheque"))
            pic.Add(.GetProperty("SalesPerCrewHour"))
            pic.Add(.GetProperty("TransactionsPerCrewHour"))
            pic.Add(.GetProperty("BankedCashVariance"))
            pic.Add(.GetProperty("ProjectedSales"))
            pic.Add(.GetProperty("Budget"))
            pic.Add(.GetProperty("WasteAmount"))
            pic.Add(.GetProperty("OrderedAmount"))
            pic.Add(.GetProperty("WeekEndingDate"))
            pic.Add(.GetProperty("CostOfGoodsSold"))
        End With
        Return pic
    End Function

    ''' <summary>
    ''' Same twenty properties in the same order as PropertyInformation; this is the list that both
    ''' CreateReader methods pass to MxBusinessObjectDataReader, so removing a name here drops it
    ''' from those readers only.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Dim pic As New PropertyInfoCollection
        With GetType(WeeklyOpsReport)
            pic.Add(.GetProperty("TradingDay"))
            pic.Add(.GetProperty("TradingDate"))
            pic.Add(.GetProperty("NetSales"))
            pic.Add(.GetProperty("Waste"))
            pic.Add(.GetProperty("LabourSpend"))
            pic.Add(.GetProperty("LabourPercentage"))
            pic.Add(.GetProperty("ActualHours"))
            pic.Add(.GetProperty("ProjectedHours"))
            pic.Add(.GetProperty("LabourRate"))
            pic.Add(.GetProperty("TransactionCount"))
            pic.Add(.GetProperty("AverageCheque"))
            pic.Add(.GetProperty("SalesPerCrewHour"))
            pic.Add(.GetProperty("TransactionsPerCrewHour"))
            pic.Add(.GetProperty("BankedCashVariance"))
            pic.Add(.GetProperty("ProjectedSales"))
            pic.Add(.GetProperty("Budget"))
            pic.Add(.GetProperty("WasteAmount"))
            pic.Add(.GetProperty("OrderedAmount"))
            pic.Add(.GetProperty("WeekEndingDate"))
            pic.Add(.GetProperty("CostOfGoodsSold"))
        End With
        Return pic
    End Function

    ''' <summary>
    ''' Identity used by WeeklyOpsReportCollection; it is simply TradingDate, so two reports with
    ''' the same trading date share one key.
    ''' </summary>
    Public ReadOnly Property Key() As Date
        Get
            Return TradingDate
        End Get
    End Property
#End Region

End Class

''' <summary>
''' Plain ordered list of reports that allows duplicates, including several reports with the same
''' TradingDate, unlike WeeklyOpsReportCollection.
''' </summary>
<Serializable()> _
Public Class WeeklyOpsReportList
    Inherits List(Of WeeklyOpsReport)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Adds one report per row in table row order; a Nothing table throws when Rows is read.
    ''' </summary>
    Public Sub New(ByVal table As DataTable)
        MyBase.New()
        For Each row As DataRow In table.Rows
            Add(New WeeklyOpsReport(row))
        Next
    End Sub

    ''' <summary>
    ''' ToArray takes a snapshot of the references, which the new list then holds as
    ''' MxBusinessObject; the reports themselves are shared with this list, not copied.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Hands this list and the ReaderPropertyInformation description to a new
    ''' MxBusinessObjectDataReader, so the reader works over the live list rather than a copy of it.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of WeeklyOpsReport)
        Return New MxBusinessObjectDataReader(Of WeeklyOpsReport)(Me, WeeklyOpsReport.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Assigning to the function name sets the return value; each item goes through the copy
    ''' constructor, so editing a copied report leaves the original untouched.
    ''' </summary>
    Public Function Copy() As WeeklyOpsReportList
        Copy = New WeeklyOpsReportList
        For Each source As WeeklyOpsReport In Me
            Copy.Add(New WeeklyOpsReport(source))
        Next
    End Function

End Class

''' <summary>
''' Collection keyed by Key (TradingDate), so it can hold at most one report per trading date and
''' supports lookup by date.
''' </summary>
<Serializable()> _
Public Class WeeklyOpsReportCollection
    Inherits KeyedCollection(Of Date, WeeklyOpsReport)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' KeyedCollection calls this on every Add to get the key it files the item under; Add throws
    ''' ArgumentException when that key is already present.
    ''' </summary>
    Protected Overrides Function GetKeyForItem(ByVal item As WeeklyOpsReport) As Date
        Return item.Key
    End Function

    ''' <summary>
    ''' Adds one report per row in table row order. Two rows with the same TradingDate make the
    ''' second Add throw ArgumentException, which aborts construction of the whole collection.
    ''' </summary>
    Public Sub New(ByVal table As DataTable)
        For Each row As DataRow In table.Rows
            Add(New WeeklyOpsReport(row))
        Next
    End Sub

    ''' <summary>
    ''' Same reader setup as WeeklyOpsReportList.CreateReader, over the items in this collection's
    ''' order.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of WeeklyOpsReport)
        Return New MxBusinessObjectDataReader(Of WeeklyOpsReport)(Me, WeeklyOpsReport.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Unlike a plain Add, this skips any item whose date is already present instead of throwing,
    ''' and the check runs before each add, so duplicates within rangeToAdd are also skipped and the
    ''' first one wins. For example, with date A already held and a range of A, B, then a second B,
    ''' only the first B is added. Items are added by reference, not copied.
    ''' </summary>
    Public Overloads Sub AddRange(ByVal rangeToAdd As IList(Of WeeklyOpsReport))
        For Each item As WeeklyOpsReport In rangeToAdd
            If Not Me.Contains(item.Key) Then
                Add(item)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each report is copied through the copy constructor, so keys match the originals one for one
    ''' and no duplicate-key exception can occur while filling the new collection.
    ''' </summary>
    Public Function Copy() As WeeklyOpsReportCollection
        Copy = New WeeklyOpsReportCollection
        For Each source As WeeklyOpsReport In Me
            Copy.Add(New WeeklyOpsReport(source))
        Next
    End Function

End Class

#End Region
