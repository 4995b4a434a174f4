' Carries one row of daily sales figures and derives ratios from them. The figures are current
' gross and net sales, budget, target, forecast and transaction counts, their last-week and
' last-year counterparts, and store, period and report date. Instances are built from explicit
' values, a DataRow, the current record of an IDataReader, or an IDictionary, and each source
' reads the same sixteen keys. Setters store a value only when it differs, then clear the lazily
' built Items dictionary before calling OnPropertyChanged, so Items is rebuilt from the latest
' values. The computed ticket and ratio properties are read-only, read through the stored
' properties, return zero instead of dividing by zero, and appear in neither Items nor
' PropertyInformation.
Option Strict On

Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Namespace Sales

    ''' <summary>
    ''' Binary serialization under this attribute includes every field, the cached _items dictionary
    ''' among them.
    ''' </summary>
    <Serializable()> _
    Public Class DailyDashboardSales
        Inherits EntityBase

        ''' <summary>
        ''' Leaves both strings as Nothing, the numbers at zero and ReportDate at Date's default
        ''' rather than MxConstants.DATETIME_NULL; Empty starts from this and then fills values
        ''' through the setters.
        ''' </summary>
        Sub New()
        End Sub

        ''' <summary>
        ''' Assigns each field directly, bypassing the setters, so no OnPropertyChanged call is made
        ''' and Items is built from these values on first read. The arguments are stored as given
        ''' and none is checked.
        ''' </summary>
        Sub New(ByVal rowHeading As String, ByVal grossSales As Decimal, ByVal netSales As Decimal, ByVal budget As Decimal, ByVal salesLW As Decimal, ByVal salesLY As Decimal, ByVal salesLWNet As Decimal, ByVal salesLYNet As Decimal, ByVal target As Decimal, ByVal forecast As Decimal, ByVal transactionCount As Decimal, ByVal transLW As Decimal, ByVal transLY As Decimal, ByVal storeName As String, ByVal periodNo As Integer, ByVal reportDate As Date)
            _rowHeading = rowHeading
            _grossSales = grossSales
            _netSales = netSales
            _budget = budget
            _salesLW = salesLW
            _salesLY = salesLY
            _salesLWNet = salesLWNet
            _salesLYNet = salesLYNet
            _target = target
            _forecast = forecast
            _transactionCount = transactionCount
            _transLW = transLW
            _transLY = transLY
            _storeName = storeName
            _periodNo = periodNo
            _reportDate = reportDate
        End Sub


        ''' <summary>
        ''' Reads each field by column name from row, passing a fallback per field: Nothing for the
        ''' two strings, zero for the numbers and MxConstants.DATETIME_NULL for ReportDate. Fields
        ''' are written directly, so no change notification is raised.
        ''' </summary>
        Sub New(ByVal row As System.Data.DataRow)
            _rowHeading = DataHelper.TryGetValueFromRow(row, "RowHeading", CType(Nothing, String))
            _grossSales = DataHelper.TryGetValueFromRow(row, "GrossSales", CType(0, Decimal))
            _netSales = DataHelper.TryGetValueFromRow(row, "NetSales", CType(0, Decimal))
            _budget = DataHelper.TryGetValueFromRow(row, "Budget", CType(0, Decimal))
            _salesLW = DataHelper.TryGetValueFromRow(row, "SalesLW", CType(0, Decimal))
            _salesLY = DataHelper.TryGetValueFromRow(row, "SalesLY", CType(0, Decimal))
            _salesLWNet = DataHelper.TryGetValueFromRow(row, "SalesLWNet", CType(0, Decimal))
            _salesLYNet = DataHelper.TryGetValueFromRow(row, "SalesLYNet", CType(0, Decimal))
            _target = DataHelper.TryGetValueFromRow(row, "Target", CType(0, Decimal))
            _forecast = DataHelper.TryGetValueFromRow(row, "Forecast", CType(0, Decimal))
            _transactionCount = DataHelper.TryGetValueFromRow(row, "TransactionCount", CType(0, Decimal))
            _transLW = DataHelper.TryGetValueFromRow(row, "TransLW", CType(0, Decimal))
            _transLY = DataHelper.TryGetValueFromRow(row, "TransLY", CType(0, Decimal))
            _storeName = DataHelper.TryGetValueFromRow(row, "StoreName", CType(Nothing, String))
            _periodNo = DataHelper.TryGetValueFromRow(row, "PeriodNo", 0)
            ' The fallback here is the same MxConstants.DATETIME_NULL that Empty uses, not the
            ' Date default left by the parameterless constructor.
            _reportDate = DataHelper.TryGetValueFromRow(row, "ReportDate", MxConstants.DATETIME_NULL)
        End Sub

        ''' <summary>
        ''' Reads only the record the reader is already positioned on and never advances it, so the
        ''' caller must have called Read and got True first. It uses the same column names and
        ''' fallbacks as the DataRow constructor.
        ''' </summary>
        Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()
            _rowHeading = DataHelper.TryGetValueFromReader(reader, "RowHeading", CType(Nothing, String))
            _grossSales = DataHelper.TryGetValueFromReader(reader, "GrossSales", CType(0, Decimal))
            _netSales = DataHelper.TryGetValueFromReader(reader, "NetSales", CType(0, Decimal))
            _budget = DataHelper.TryGetValueFromReader(reader, "Budget", CType(0, Decimal))
            _salesLW = DataHelper.TryGetValueFromReader(reader, "SalesLW", CType(0, Decimal))
            _salesLY = DataHelper.TryGetValueFromReader(reader, "SalesLY", CType(0, Decimal))
            _salesLWNet = DataHelper.TryGetValueFromReader(reader, "SalesLWNet", CType(0, Decimal))
            _salesLYNet = DataHelper.TryGetValueFromReader(reader, "SalesLYNet", CType(0, Decimal))
            _target = DataHelper.TryGetValueFromReader(reader, "Target", CType(0, Decimal))
            _forecast = DataHelper.TryGetValueFromReader(reader, "Forecast", CType(0, Decimal))
            _transactionCount = DataHelper.TryGetValueFromReader(reader, "TransactionCount", CType(0, Decimal))
            _transLW = DataHelper.TryGetValueFromReader(reader, "TransLW", CType(0, Decimal))
            _transLY = DataHelper.TryGetValueFromReader(reader, "TransLY", CType(0, Decimal))
            _storeName = DataHelper.TryGetValueFromReader(reader, "StoreName", CType(Nothing, String))
            _periodNo = DataHelper.TryGetValueFromReader(reader, "PeriodNo", 0)
            _reportDate = DataHelper.TryGetValueFromReader(reader, "ReportDate", MxConstants.DATETIME_NULL)
            ' Closing here ends the reader for the caller as well, so pass False when more records
            ' or result sets are still to be read from it.
            If closeAfterRead Then reader.Close()
        End Sub

        ''' <summary>
        ''' Always closes the reader after one record. Use this overload for a query expected to
        ''' yield a single row; a loop over many rows needs the two-argument form with False.
        ''' </summary>
        Public Sub New(ByVal reader As System.Data.IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' The fallback passed for RowHeading and StoreName is String.Empty here, whereas the
        ''' DataRow and reader constructors pass Nothing. Code that compares these strings should
        ''' allow for both.
        ''' </summary>
        Sub New(ByVal dictionary As System.Collections.IDictionary)
            _rowHeading = DataHelper.TryGetValueFromDictionary(dictionary, "RowHeading", String.Empty)
            _grossSales = DataHelper.TryGetValueFromDictionary(dictionary, "GrossSales", CType(0, Decimal))
            _netSales = DataHelper.TryGetValueFromDictionary(dictionary, "NetSales", CType(0, Decimal))
            _budget = DataHelper.TryGetValueFromDictionary(dictionary, "Budget", CType(0, Decimal))
            _salesLW = DataHelper.TryGetValueFromDictionary(dictionary, "SalesLW", CType(0, Decimal))
            _salesLY = DataHelper.TryGetValueFromDictionary(dictionary, "SalesLY", CType(0, Decimal))
            _salesLWNet = DataHelper.TryGetValueFromDictionary(dictionary, "SalesLWNet", CType(0, Decimal))
            _salesLYNet = DataHelper.TryGetValueFromDictionary(dictionary, "SalesLYNet", CType(0, Decimal))
            _target = DataHelper.TryGetValueFromDictionary(dictionary, "Target", CType(0, Decimal))
            _forecast = DataHelper.TryGetValueFromDictionary(dictionary, "Forecast", CType(0, Decimal))
            _transactionCount = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionCount", CType(0, Decimal))
            _transLW = DataHelper.TryGetValueFromDictionary(dictionary, "TransLW", CType(0, Decimal))
            _transLY = DataHelper.TryGetValueFromDictionary(dictionary, "TransLY", CType(0, Decimal))
            _storeName = DataHelper.TryGetValueFromDictionary(dictionary, "StoreName", String.Empty)
            _periodNo = DataHelper.TryGetValueFromDictionary(dictionary, "PeriodNo", 0)
            _reportDate = DataHelper.TryGetValueFromDictionary(dictionary, "ReportDate", MxConstants.DATETIME_NULL)
        End Sub

        ''' <summary>
        ''' Cache behind Items, where Nothing means it must be rebuilt; every setter resets it
        ''' whenever the stored value actually changes.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        ''' <summary>
        ''' XmlIgnore keeps this dictionary out of XML serialization; the stored properties already
        ''' carry the same values.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Built on the first read after construction or after any change, so repeated
                ' reads return the same dictionary instance. Value-type fields are boxed as they
                ' are added, so writing into the dictionary does not alter the properties. The
                ' keys match the names used by the constructors and PropertyInformation and must
                ' be kept in step with them.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)()
                    _items.Add("RowHeading", _rowHeading)
                    _items.Add("GrossSales", _grossSales)
                    _items.Add("NetSales", _netSales)
                    _items.Add("Budget", _budget)
                    _items.Add("SalesLW", _salesLW)
                    _items.Add("SalesLY", _salesLY)
                    _items.Add("SalesLWNet", _salesLWNet)
                    _items.Add("SalesLYNet", _salesLYNet)
                    _items.Add("Target", _target)
                    _items.Add("Forecast", _forecast)
                    _items.Add("TransactionCount", _transactionCount)
                    _items.Add("TransLW", _transLW)
                    _items.Add("TransLY", _transLY)
                    _items.Add("StoreName", _storeName)
                    _items.Add("PeriodNo", _periodNo)
                    _items.Add("ReportDate", _reportDate)
                End If
                Return _items
            End Get
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As DailyDashboardSales
        ''' <summary>
        ''' Created on first read and then handed to every caller, so all callers share one
        ''' instance, and setting a property on it changes what later readers of Empty see. Unlike
        ''' the parameterless constructor, it gives its strings String.Empty and its date
        ''' MxConstants.DATETIME_NULL.
        ''' </summary>
        Public Shared ReadOnly Property Empty As DailyDashboardSales
            Get
                If _empty Is Nothing Then
                    ' Values go through the setters, so each one that differs from the constructor
                    ' defaults raises OnPropertyChanged on this instance before it is stored in
                    ' _empty.
                    Dim emptyInstance As New DailyDashboardSales()
                    With emptyInstance
                        .RowHeading = String.Empty
                        .GrossSales = Decimal.Zero
                        .NetSales = Decimal.Zero
                        .Budget = Decimal.Zero
                        .SalesLW = Decimal.Zero
                        .SalesLY = Decimal.Zero
                        .SalesLWNet = Decimal.Zero
                        .SalesLYNet = Decimal.Zero
                        .Target = Decimal.Zero
                        .Forecast = Decimal.Zero
                        .TransactionCount = Decimal.Zero
                        .TransLW = Decimal.Zero
                        .TransLY = Decimal.Zero
                        .StoreName = String.Empty
                        .PeriodNo = 0
                        .ReportDate = MxConstants.DATETIME_NULL
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Builds a new collection on each call, holding reflection data for the sixteen stored
        ''' properties in the same order as the constructors and Items; the computed ratios are left
        ''' out. Type.GetProperty returns Nothing for a name that does not exist, so a renamed
        ''' property must be renamed here too.
        ''' </summary>
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Dim pic As New PropertyInfoCollection
            Dim type As Type = GetType(DailyDashboardSales)
            pic.Add(type.GetProperty("RowHeading"))
            pic.Add(type.GetProperty("GrossSales"))
            pic.Add(type.GetProperty("NetSales"))
            pic.Add(type.GetProperty("Budget"))
            pic.Add(type.GetProperty("SalesLW"))
            pic.Add(type.GetProperty("SalesLY"))
            pic.Add(type.GetProperty("SalesLWNet"))
            pic.Add(type.GetProperty("SalesLYNet"))
            pic.Add(type.GetProperty("Target"))
            pic.Add(type.GetProperty("Forecast"))
            pic.Add(type.GetProperty("TransactionCount"))
            pic.Add(type.GetProperty("TransLW"))
            pic.Add(type.GetProperty("TransLY"))
            pic.Add(type.GetProperty("StoreName"))
            pic.Add(type.GetProperty("PeriodNo"))
            pic.Add(type.GetProperty("ReportDate"))
            Return pic
        End Function

        ''' <summary>
        ''' Returns exactly what PropertyInformation returns, so reader-based mapping sees the same
        ''' sixteen properties.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Return PropertyInformation()
        End Function

#Region "Data Property"

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _rowHeading As String
        Public Overridable Property RowHeading() As String
            Get
                Return _rowHeading
            End Get
            Set(ByVal value As String)
                ' AndAlso binds tighter than OrElse, so this reads as three cases: Nothing to a
                ' string, a string to a different string, or a string to Nothing. When _rowHeading
                ' is Nothing and value is not, the first case is already true, so Equals is never
                ' called on Nothing. String.Equals is ordinal and case-sensitive, so "North" to
                ' "NORTH" counts as a change.
                If _rowHeading Is Nothing AndAlso value IsNot Nothing OrElse _
                    value IsNot Nothing AndAlso Not _rowHeading.Equals(value) OrElse _
                    value Is Nothing AndAlso _rowHeading IsNot Nothing Then
                    _rowHeading = value
                    ' The cache is cleared before OnPropertyChanged, so reading Items from within
                    ' that call gives the new value.
                    _items = Nothing
                    OnPropertyChanged("RowHeading")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _grossSales As Decimal = 0
        Public Overridable Property GrossSales() As Decimal
            Get
                Return _grossSales
            End Get
            Set(ByVal value As Decimal)
                ' CObj boxes the Decimal, and a boxed value is never Nothing, so only the middle
                ' case can hold and the test reduces to whether the values differ. Decimal.Equals
                ' compares numeric value and ignores scale, so setting 1.00 while 1.0 is stored
                ' raises no change and keeps 1.0.
                If CObj(_grossSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    CObj(value) IsNot Nothing AndAlso Not _grossSales.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_grossSales) IsNot Nothing Then
                    _grossSales = value
                    _items = Nothing
                    OnPropertyChanged("GrossSales")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _netSales As Decimal = 0
        Public Overridable Property NetSales() As Decimal
            Get
                Return _netSales
            End Get
            Set(ByVal value As Decimal)
                If CObj(_netSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    CObj(value) IsNot Nothing AndAlso Not _netSales.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_netSales) IsNot Nothing Then
                    _netSales = value
                    _items = Nothing
                    OnPropertyChanged("NetSales")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _budget As Decimal = 0
        Public Overridable Property Budget() As Decimal
            Get
                Return _budget
            End Get
            Set(ByVal value As Decimal)
                If CObj(_budget) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    CObj(value) IsNot Nothing AndAlso Not _budget.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_budget) IsNot Nothing Then
                    _budget = value
                    _items = Nothing
                    OnPropertyChanged("Budget")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Divisor of VarianceSalesLW and numerator of TicketLW; a zero here makes both return
        ''' zero.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesLW As Decimal = 0
        Public Overridable Property SalesLW() As Decimal
            Get
                Return _salesLW
            End Get
            Set(ByVal value As Decimal)
                If CObj(_salesLW) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    CObj(value) IsNot Nothing AndAlso Not _salesLW.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_salesLW) IsNot Nothing Then
                    _salesLW = value
                    _items = Nothing
                    OnPropertyChanged("SalesLW")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesLY As Decimal = 0
        Public Overridable Property SalesLY() As Decimal
            Get
                Return _salesLY
            End Get
            Set(ByVal value As Decimal)
                If CObj(_salesLY) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    CObj(value) IsNot Nothing AndAlso Not _salesLY.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_salesLY) IsNot Nothing Then
                    _salesLY = value
                    _items = Nothing
                    OnPropertyChanged("SalesLY")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Divisor of VarianceSalesLWNet and numerator of TicketLWNet; a zero here makes both
        ''' return zero.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesLWNet As Decimal = 0
        Public Overridable Property SalesLWNet() As Decimal
            Get
                Return _salesLWNet
            End Get
            Set(ByVal value As Decimal)
                If CObj(_salesLWNet) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    CObj(value) IsNot Nothing AndAlso Not _salesLWNet.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_salesLWNet) IsNot Nothing Then
                    _salesLWNet = value
                    _items = Nothing
                    OnPropertyChanged("SalesLWNet")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesLYNet As Decimal = 0
        Public Overridable Property SalesLYNet() As Decimal
            Get
                Return _salesLYNet
            End Get
            Set(ByVal value As Decimal)
                If CObj(_salesLYNet) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    CObj(value) IsNot Nothing AndAlso Not _salesLYNet.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_salesLYNet) IsNot Nothing Then
                    _salesLYNet = value
                    _items = Nothing
                    OnPropertyChanged("SalesLYNet")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Divisor for TargetAchieved, TargetAchievedNet, TargetRemaining, TargetRemainingNet and
        ''' ForecastPercentage. The net variants divide by this same Target as the gross ones, and
        ''' all five return 0.0 when it is zero.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _target As Decimal = 0
        Public Overridable Property Target() As Decimal
            Get
                Return _target
            End Get
            Set(ByVal value As Decimal)
                If CObj(_target) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    CObj(value) IsNot Nothing AndAlso Not _target.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_target) IsNot Nothing Then
                    _target = value
                    _items = Nothing
                    OnPropertyChanged("Target")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _forecast As Decimal = 0
        Public Overridable Property Forecast() As Decimal
            Get
                Return _forecast
            End Get
            Set(ByVal value As Decimal)
                If CObj(_forecast) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    CObj(value) IsNot Nothing AndAlso Not _forecast.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_forecast) IsNot Nothing Then
                    _forecast = value
                    _items = Nothing
                    OnPropertyChanged("Forecast")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Held as Decimal, so AvgTicket and AvgTicketNet divide without conversion; a zero count
        ''' makes both return 0.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionCount As Decimal = 0
        Public Overridable Property TransactionCount() As Decimal
            Get
                Return _transactionCount
            End Get
            Set(ByVal value As Decimal)
                If CObj(_transactionCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    CObj(value) IsNot Nothing AndAlso Not _transactionCount.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_transactionCount) IsNot Nothing Then
                    _transactionCount = value
                    _items = Nothing
                    OnPropertyChanged("TransactionCount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Divisor for TicketLW, TicketLWNet and VarianceTransactionLW, each of which returns zero
        ''' when it is zero.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transLW As Decimal = 0
        Public Overridable Property TransLW() As Decimal
            Get
                Return _transLW
            End Get
            Set(ByVal value As Decimal)
                If CObj(_transLW) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    CObj(value) IsNot Nothing AndAlso Not _transLW.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_transLW) IsNot Nothing Then
                    _transLW = value
                    _items = Nothing
                    OnPropertyChanged("TransLW")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Divisor for TicketLY, TicketLYNet and VarianceTransactionLY, each of which returns zero
        ''' when it is zero.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transLY As Decimal = 0
        Public Overridable Property TransLY() As Decimal
            Get
                Return _transLY
            End Get
            Set(ByVal value As Decimal)
                If CObj(_transLY) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    CObj(value) IsNot Nothing AndAlso Not _transLY.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_transLY) IsNot Nothing Then
                    _transLY = value
                    _items = Nothing
                    OnPropertyChanged("TransLY")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Fractional change of GrossSales against SalesLW, not a percentage: 1100 against 1000
        ''' gives 0.1, and 900 gives -0.1. A zero SalesLW returns 0.0 instead of letting Decimal
        ''' division throw DivideByZeroException, so 0.0 can mean either no change or no prior
        ''' figure. The Decimal quotient is then converted to Double, which keeps about 15
        ''' significant digits.
        ''' </summary>
        Public ReadOnly Property VarianceSalesLW As Double
            Get
                If SalesLW = 0 Then
                    Return 0.0
                Else
                    Return Convert.ToDouble((GrossSales - SalesLW) / SalesLW)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Same formula against last year: GrossSales 1500 with SalesLY 1200 gives 300 / 1200 =
        ''' 0.25.
        ''' </summary>
        Public ReadOnly Property VarianceSalesLY As Double
            Get
                If SalesLY = 0 Then
                    Return 0.0
                Else
                    Return Convert.ToDouble((GrossSales - SalesLY) / SalesLY)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Keeps net against net, comparing NetSales with SalesLWNet rather than with the gross
        ''' SalesLW.
        ''' </summary>
        Public ReadOnly Property VarianceSalesLWNet As Double
            Get
                If SalesLWNet = 0 Then
                    Return 0.0
                Else
                    Return Convert.ToDouble((NetSales - SalesLWNet) / SalesLWNet)
                End If
            End Get
        End Property

        ''' <summary>
        ''' NetSales 950 against SalesLYNet 1000 gives -50 / 1000 = -0.05; a zero SalesLYNet gives
        ''' 0.0.
        ''' </summary>
        Public ReadOnly Property VarianceSalesLYNet As Double
            Get
                If SalesLYNet = 0 Then
                    Return 0.0
                Else
                    Return Convert.ToDouble((NetSales - SalesLYNet) / SalesLYNet)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Transaction count change: 44 against TransLW 40 gives 4 / 40 = 0.1.
        ''' </summary>
        Public ReadOnly Property VarianceTransactionLW As Double
            Get
                If TransLW = 0 Then
                    Return 0.0
                Else
                    Return Convert.ToDouble((TransactionCount - TransLW) / TransLW)
                End If
            End Get
        End Property

        Public ReadOnly Property VarianceTransactionLY As Double
            Get
                If TransLY = 0 Then
                    Return 0.0
                Else
                    Return Convert.ToDouble((TransactionCount - TransLY) / TransLY)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Average sale per current transaction: GrossSales 1000 over 40 transactions gives 25.
        ''' Decimal division can still throw OverflowException when the quotient leaves the Decimal
        ''' range, such as a large amount over a tiny fractional count.
        ''' </summary>
        Public ReadOnly Property AvgTicket As Decimal
            Get
                If TransactionCount = 0 Then
                    Return 0
                Else
                    Return (GrossSales / TransactionCount)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Net counterpart, dividing NetSales by the same TransactionCount used for the gross
        ''' ticket.
        ''' </summary>
        Public ReadOnly Property AvgTicketNet As Decimal
            Get
                If TransactionCount = 0 Then
                    Return 0
                Else
                    Return (NetSales / TransactionCount)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Last week's average ticket: SalesLW 800 over TransLW 40 gives 20. It is 0 when TransLW
        ''' is zero and also when SalesLW is zero, and either way VarianceAvgTicketLW then returns
        ''' 0.0.
        ''' </summary>
        Public ReadOnly Property TicketLW As Decimal
            Get
                If TransLW = 0 Then
                    Return 0
                Else
                    Return (SalesLW / TransLW)
                End If
            End Get
        End Property

        ''' <summary>
        ''' SalesLY over TransLY, with the same zero handling as TicketLW.
        ''' </summary>
        Public ReadOnly Property TicketLY As Decimal
            Get
                If TransLY = 0 Then
                    Return 0
                Else
                    Return (SalesLY / TransLY)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Pairs SalesLWNet with the same TransLW count that the gross TicketLW uses.
        ''' </summary>
        Public ReadOnly Property TicketLWNet As Decimal
            Get
                If TransLW = 0 Then
                    Return 0
                Else
                    Return (SalesLWNet / TransLW)
                End If
            End Get
        End Property

        Public ReadOnly Property TicketLYNet As Decimal
            Get
                If TransLY = 0 Then
                    Return 0
                Else
                    Return (SalesLYNet / TransLY)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Compares two derived tickets: AvgTicket 25 against TicketLW 20 gives 5 / 20 = 0.25. The
        ''' zero test is on TicketLW, so a nonzero TransLW with zero SalesLW still returns 0.0.
        ''' </summary>
        Public ReadOnly Property VarianceAvgTicketLW As Double
            Get
                If TicketLW = 0 Then
                    Return 0.0
                Else
                    Return Convert.ToDouble((AvgTicket - TicketLW) / TicketLW)
                End If
            End Get
        End Property

        Public ReadOnly Property VarianceAvgTicketLY As Double
            Get
                If TicketLY = 0 Then
                    Return 0.0
                Else
                    Return Convert.ToDouble((AvgTicket - TicketLY) / TicketLY)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Net version, comparing AvgTicketNet with TicketLWNet; both draw on the transaction
        ''' counts shared with the gross tickets.
        ''' </summary>
        Public ReadOnly Property VarianceAvgTicketLWNet As Double
            Get
                If TicketLWNet = 0 Then
                    Return 0.0
                Else
                    Return Convert.ToDouble((AvgTicketNet - TicketLWNet) / TicketLWNet)
                End If
            End Get
        End Property

        Public ReadOnly Property VarianceAvgTicketLYNet As Double
            Get
                If TicketLYNet = 0 Then
                    Return 0.0
                Else
                    Return Convert.ToDouble((AvgTicketNet - TicketLYNet) / TicketLYNet)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Fraction of Target reached: GrossSales 800 against Target 1000 gives 0.8, and 1200 gives
        ''' 1.2.
        ''' </summary>
        Public ReadOnly Property TargetAchieved As Double
            Get
                If Target = 0 Then
                    Return 0.0
                Else
                    Return Convert.ToDouble(GrossSales / Target)
                End If
            End Get
        End Property

        Public ReadOnly Property TargetAchievedNet As Double
            Get
                If Target = 0 Then
                    Return 0.0
                Else
                    Return Convert.ToDouble(NetSales / Target)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Complement of TargetAchieved whenever Target is nonzero: 800 against 1000 gives 0.2, and
        ''' overshooting to 1200 gives -0.2. With Target zero both return 0.0, so the pair no longer
        ''' sums to 1.
        ''' </summary>
        Public ReadOnly Property TargetRemaining As Double
            Get
                If Target = 0 Then
                    Return 0.0
                Else
                    Return Convert.ToDouble((Target - GrossSales) / Target)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Net complement of TargetAchievedNet, still measured against the single Target.
        ''' </summary>
        Public ReadOnly Property TargetRemainingNet As Double
            Get
                If Target = 0 Then
                    Return 0.0
                Else
                    Return Convert.ToDouble((Target - NetSales) / Target)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Forecast as a fraction of Target: 1100 against 1000 gives 1.1; no sales figure takes
        ''' part.
        ''' </summary>
        Public ReadOnly Property ForecastPercentage As Double
            Get
                If Target = 0 Then
                    Return 0.0
                Else
                    Return Convert.ToDouble(Forecast / Target)
                End If
            End Get
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _storeName As String
        Public Overridable Property StoreName() As String
            Get
                Return _storeName
            End Get
            Set(ByVal value As String)
                ' Uses the same three-case, ordinal and case-sensitive test as RowHeading. Note
                ' that the DataRow and reader constructors pass Nothing as the fallback here,
                ' while the dictionary constructor and Empty use String.Empty.
                If _storeName Is Nothing AndAlso value IsNot Nothing OrElse _
                    value IsNot Nothing AndAlso Not _storeName.Equals(value) OrElse _
                    value Is Nothing AndAlso _storeName IsNot Nothing Then
                    _storeName = value
                    _items = Nothing
                    OnPropertyChanged("StoreName")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _periodNo As Integer = 0
        Public Overridable Property PeriodNo() As Integer
            Get
                Return _periodNo
            End Get
            Set(ByVal value As Integer)
                ' Boxing an Integer never yields Nothing, so this is a plain inequality test on
                ' the period number.
                If CObj(_periodNo) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    CObj(value) IsNot Nothing AndAlso Not _periodNo.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_periodNo) IsNot Nothing Then
                    _periodNo = value
                    _items = Nothing
                    OnPropertyChanged("PeriodNo")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _reportDate As Date
        Public Overridable Property ReportDate() As Date
            Get
                Return _reportDate
            End Get
            Set(ByVal value As Date)
                ' DateTime.Equals compares ticks only, so assigning the same instant with a
                ' different Kind raises no change and keeps the stored Kind.
                If CObj(_reportDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    CObj(value) IsNot Nothing AndAlso Not _reportDate.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_reportDate) IsNot Nothing Then
                    _reportDate = value
                    _items = Nothing
                    OnPropertyChanged("ReportDate")
                End If
            End Set
        End Property

#End Region

    End Class

End Namespace
