' Holds one sales adjustment record (gross sales, tax, discounts, customer count, reason and
' period dates) as a serializable business object. It can be built from explicit values, from the
' current row of a data reader, or from a dictionary, and missing values fall back to MinValue
' sentinels or the shared null-date constant. Every property setter throws away the cached Items
' dictionary, so the next read of Items rebuilds it from the current fields. Changes compares this
' instance with an earlier copy and lists only the fields whose formatted text differs.
Imports System.Text
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

<Serializable()> _
Public Class TransactionAdjustment
    Inherits MxBusinessObject

    ''' <summary>
    ''' Formats with "ddd" under the current culture, not a caller's provider, so an English culture
    ''' gives "Mon" for a Monday date.
    ''' </summary>
    Public ReadOnly Property WeekDay() As String
        Get
            Return TransactionDate.ToString("ddd")
        End Get
    End Property

    ''' <summary>
    ''' Overloads the parameterless ToString. Currency fields use the given provider ("c" and "C"
    ''' format the same way), and the date is shown as a short date with its time dropped.
    ''' </summary>
    Public Overloads Function ToString(ByVal formatProvider As System.IFormatProvider) As String
        Return String.Format(formatProvider, _
                             "Gross Sales:{0:C}   Tax:{1:c}   Discount:{2:C}   Customer Count:{3}   Reason:{4}   Date:{5:d}", _
                             GrossSales, Tax, Discounts, CustomerCount, Description, TransactionDate.Date)
    End Function

    ''' <summary>
    ''' Fields are compared only after formatting, so a change from 10.001 to 10.004 both shown as
    ''' "$10.00" is not reported. Fields are listed in a fixed order, an unchanged record yields an
    ''' empty string, and a Nothing original throws when its first member is read.
    ''' </summary>
    Public Function Changes(ByVal formatProvider As System.IFormatProvider, ByVal original As TransactionAdjustment) As String
        Dim changeText As New StringBuilder

        DescribeChange(changeText, "Gross Sales", original.GrossSales.ToString("C", formatProvider), GrossSales.ToString("C", formatProvider))
        DescribeChange(changeText, "Tax", original.Tax.ToString("C", formatProvider), Tax.ToString("C", formatProvider))
        DescribeChange(changeText, "Discounts", original.Discounts.ToString("C", formatProvider), Discounts.ToString("C", formatProvider))
        ' CustomerCount and the date below are formatted with the current culture rather than
        ' formatProvider, so only the currency fields follow the caller's provider.
        DescribeChange(changeText, "Customer Count", original.CustomerCount.ToString, CustomerCount.ToString)

        DescribeChange(changeText, "Reason", original.Description, Description)
        ' The "d" short date drops the time of day, so changing only the time of TransactionDate
        ' produces no entry.
        DescribeChange(changeText, "Date", original.TransactionDate.ToString("d"), TransactionDate.ToString("d"))

        Return changeText.ToString
    End Function

    ''' <summary>
    ''' Appends "field: from old to new " with a trailing space so that entries run together, for
    ''' example "Tax: from $1.00 to $2.00 Reason: from A to B ".
    ''' </summary>
    Private Sub DescribeChange(ByVal changeText As StringBuilder, ByVal field As String, ByVal originalValue As String, ByVal changedValue As String)
        ' Visual Basic's string <> treats Nothing and an empty string as equal. A Description that
        ' is Nothing in one record (reader default) and empty in the other (dictionary default)
        ' therefore counts as unchanged.
        If originalValue <> changedValue Then
            changeText.AppendFormat("{0}: from {1} to {2} ", field, originalValue, changedValue)
        End If

    End Sub

    ' Private Member Variables
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionSummaryID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _grossSales As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tax As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _adjustmentReasonID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reasonID As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _startDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _endDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fiscalYear As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _periodNo As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerCount As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _discounts As Decimal
    ''' <summary>
    ''' Shared cache behind the Empty property. It is created on first use and then returned to
    ''' every caller.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As TransactionAdjustment
    ''' <summary>
    ''' Lazy snapshot of the fields in key/value form. It is Nothing until Items is first read, and
    ''' each property setter resets it to Nothing so that the snapshot never shows stale values.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)


    ''' <summary>
    ''' Like every setter below, this one clears _items after storing the value. Any new field needs
    ''' the same line, or Items would keep returning the old snapshot.
    ''' </summary>
    Public Property TransactionSummaryID() As Long
        Get
            Return _transactionSummaryID
        End Get
        Set(ByVal Value As Long)
            _transactionSummaryID = Value
            _items = Nothing
        End Set
    End Property

    Public Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal Value As Long)
            _entityID = Value
            _items = Nothing
        End Set
    End Property

    Public Property TransactionDate() As DateTime
        Get
            Return _transactionDate
        End Get
        Set(ByVal Value As DateTime)
            _transactionDate = Value
            _items = Nothing
        End Set
    End Property

    Public Property GrossSales() As Decimal
        Get
            Return _grossSales
        End Get
        Set(ByVal Value As Decimal)
            _grossSales = Value
            _items = Nothing
        End Set
    End Property

    Public Property Tax() As Decimal
        Get
            Return _tax
        End Get
        Set(ByVal Value As Decimal)
            _tax = Value
            _items = Nothing
        End Set
    End Property

    Public Property AdjustmentReasonID() As Integer
        Get
            Return _adjustmentReasonID
        End Get
        Set(ByVal Value As Integer)
            _adjustmentReasonID = Value
            _items = Nothing
        End Set
    End Property

    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal Value As String)
            _description = Value
            _items = Nothing
        End Set
    End Property

    Public Property ReasonID() As String
        Get
            Return _reasonID
        End Get
        Set(ByVal Value As String)
            _reasonID = Value
            _items = Nothing
        End Set
    End Property

    Public Property StartDate() As DateTime
        Get
            Return _startDate
        End Get
        Set(ByVal Value As DateTime)
            _startDate = Value
            _items = Nothing
        End Set
    End Property

    Public Property EndDate() As DateTime
        Get
            Return _endDate
        End Get
        Set(ByVal Value As DateTime)
            _endDate = Value
            _items = Nothing
        End Set
    End Property

    Public Property FiscalYear() As String
        Get
            Return _fiscalYear
        End Get
        Set(ByVal Value As String)
            _fiscalYear = Value
            _items = Nothing
        End Set
    End Property

    Public Property PeriodNo() As Integer
        Get
            Return _periodNo
        End Get
        Set(ByVal Value As Integer)
            _periodNo = Value
            _items = Nothing
        End Set
    End Property

    Public Property CustomerCount() As Integer
        Get
            Return _customerCount
        End Get
        Set(ByVal Value As Integer)
            _customerCount = Value
            _items = Nothing
        End Set
    End Property

    Public Property Discounts() As Decimal
        Get
            Return _discounts
        End Get
        Set(ByVal Value As Decimal)
            _discounts = Value
            _items = Nothing
        End Set
    End Property


    ''' <summary>
    ''' Leaves every field at its type default (0, Nothing, DateTime.MinValue), not at the MinValue
    ''' and DATETIME_NULL sentinels that Empty and the loading constructors use.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Assigns the backing fields directly and skips the setters. _items is still Nothing here, so
    ''' the first read of Items builds it from these values.
    ''' </summary>
    Public Sub New(ByVal transactionSummaryID As Long, ByVal entityID As Long, ByVal transactionDate As DateTime, ByVal grossSales As Decimal, ByVal tax As Decimal, ByVal adjustmentReasonID As Integer, ByVal description As String, ByVal reasonID As String, ByVal startDate As DateTime, ByVal endDate As DateTime, ByVal fiscalYear As String, ByVal periodNo As Integer, ByVal customerCount As Integer, ByVal discounts As Decimal)
        MyBase.New()
        _transactionSummaryID = transactionSummaryID
        _entityID = entityID
        _transactionDate = transactionDate
        _grossSales = grossSales
        _tax = tax
        _adjustmentReasonID = adjustmentReasonID
        _description = description
        _reasonID = reasonID
        _startDate = startDate
        _endDate = endDate
        _fiscalYear = fiscalYear
        _periodNo = periodNo
        _customerCount = customerCount
        _discounts = discounts
    End Sub

    ''' <summary>
    ''' Reads each column by name from the reader's current position and falls back to a sentinel
    ''' when the value isn't obtained. String columns default to Nothing here, whereas the
    ''' dictionary constructor and Empty use String.Empty.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()

        _transactionSummaryID = MxDataUtility.TryGetValueFromReader(reader, "TransactionSummaryID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        _transactionDate = MxDataUtility.TryGetValueFromReader(reader, "TransactionDate", MxConstants.DATETIME_NULL)
        _grossSales = MxDataUtility.TryGetValueFromReader(reader, "GrossSales", Decimal.MinValue)
        _tax = MxDataUtility.TryGetValueFromReader(reader, "Tax", Decimal.MinValue)
        _adjustmentReasonID = MxDataUtility.TryGetValueFromReader(reader, "AdjustmentReasonID", Integer.MinValue)
        _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _reasonID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ReasonID", Nothing)
        _startDate = MxDataUtility.TryGetValueFromReader(reader, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = MxDataUtility.TryGetValueFromReader(reader, "EndDate", MxConstants.DATETIME_NULL)
        _fiscalYear = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FiscalYear", Nothing)
        _periodNo = MxDataUtility.TryGetValueFromReader(reader, "PeriodNo", Integer.MinValue)
        _customerCount = MxDataUtility.TryGetValueFromReader(reader, "CustomerCount", Integer.MinValue)
        _discounts = MxDataUtility.TryGetValueFromReader(reader, "Discounts", Decimal.MinValue)

        ' With the default of True the reader is closed after this single record, so a caller
        ' looping over several rows must pass False and close the reader itself.
        If (closeAfterRead) Then reader.Close()

    End Sub

    ''' <summary>
    ''' Mirrors the reader constructor key for key, but missing string entries become String.Empty
    ''' instead of Nothing. Nothing is closed or disposed here.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()

        _transactionSummaryID = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionSummaryID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        _transactionDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionDate", MxConstants.DATETIME_NULL)
        _grossSales = MxDataUtility.TryGetValueFromDictionary(dictionary, "GrossSales", Decimal.MinValue)
        _tax = MxDataUtility.TryGetValueFromDictionary(dictionary, "Tax", Decimal.MinValue)
        _adjustmentReasonID = MxDataUtility.TryGetValueFromDictionary(dictionary, "AdjustmentReasonID", Integer.MinValue)
        _description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _reasonID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ReasonID", String.Empty)
        _startDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "EndDate", MxConstants.DATETIME_NULL)
        _fiscalYear = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "FiscalYear", String.Empty)
        _periodNo = MxDataUtility.TryGetValueFromDictionary(dictionary, "PeriodNo", Integer.MinValue)
        _customerCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "CustomerCount", Integer.MinValue)
        _discounts = MxDataUtility.TryGetValueFromDictionary(dictionary, "Discounts", Decimal.MinValue)

    End Sub

    ''' <summary>
    ''' Excluded from XML serialization. The first read adds the 14 fields in declaration order, and
    ''' later reads return that same dictionary until a setter clears it. Edits made to the returned
    ''' dictionary are not written back to the fields and vanish at the next rebuild.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If (_items Is Nothing) Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("TransactionSummaryID", _transactionSummaryID)
                _items.Add("EntityID", _entityID)
                _items.Add("TransactionDate", _transactionDate)
                _items.Add("GrossSales", _grossSales)
                _items.Add("Tax", _tax)
                _items.Add("AdjustmentReasonID", _adjustmentReasonID)
                _items.Add("Description", _description)
                _items.Add("ReasonID", _reasonID)
                _items.Add("StartDate", _startDate)
                _items.Add("EndDate", _endDate)
                _items.Add("FiscalYear", _fiscalYear)
                _items.Add("PeriodNo", _periodNo)
                _items.Add("CustomerCount", _customerCount)
                _items.Add("Discounts", _discounts)

            End If
            Return _items

        End Get
    End Property

    ''' <summary>
    ''' The instance is built through the property setters, so every field holds its "no value"
    ''' sentinel. Because the instance is cached in a Shared field, all callers share one object,
    ''' and setting a property on it changes what later callers of Empty see.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As TransactionAdjustment
        Get
            If (_empty Is Nothing) Then

                Dim emptyInstance As New TransactionAdjustment

                With emptyInstance
                    .TransactionSummaryID = Long.MinValue
                    .EntityID = Long.MinValue
                    .TransactionDate = MxConstants.DATETIME_NULL
                    .GrossSales = Decimal.MinValue
                    .Tax = Decimal.MinValue
                    .AdjustmentReasonID = Integer.MinValue
                    .Description = String.Empty
                    .ReasonID = String.Empty
                    .StartDate = MxConstants.DATETIME_NULL
                    .EndDate = MxConstants.DATETIME_NULL
                    .FiscalYear = String.Empty
                    .PeriodNo = Integer.MinValue
                    .CustomerCount = Integer.MinValue
                    .Discounts = Decimal.MinValue
                End With
                _empty = emptyInstance

            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on each call, with properties in the same order as the Items keys.
    ''' Type.GetProperty returns Nothing for a name that doesn't match, so renaming a property
    ''' without updating its string here adds Nothing to the collection.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim _pic As New PropertyInfoCollection

        Dim t As Type = GetType(TransactionAdjustment)
        _pic.Add(t.GetProperty("TransactionSummaryID"))
        _pic.Add(t.GetProperty("EntityID"))
        _pic.Add(t.GetProperty("TransactionDate"))
        _pic.Add(t.GetProperty("GrossSales"))
        _pic.Add(t.GetProperty("Tax"))
        _pic.Add(t.GetProperty("AdjustmentReasonID"))
        _pic.Add(t.GetProperty("Description"))
        _pic.Add(t.GetProperty("ReasonID"))
        _pic.Add(t.GetProperty("StartDate"))
        _pic.Add(t.GetProperty("EndDate"))
        _pic.Add(t.GetProperty("FiscalYear"))
        _pic.Add(t.GetProperty("PeriodNo"))
        _pic.Add(t.GetProperty("CustomerCount"))
        _pic.Add(t.GetProperty("Discounts"))

        Return _pic

    End Function

End Class
