' A serializable business object that summarises one entity fee over a period: its dates, title,
' rates, concession state, net/tax/total amounts, payment and a list of detail entries. Instances
' come from the field-by-field constructor, an IDataReader, an IDictionary, or a copy of another
' summary. Every backed property setter clears the cached Items dictionary, so the next read of
' Items rebuilds it from the current fields. The + operator adds only the three fee amounts.
' PeriodConcessionRate derives one rate from the detail list, and Empty lazily builds a shared
' instance holding sentinel values.
Option Strict On

Imports System.Collections.Generic
Imports System.Linq
Imports System
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports System.Data

''' <summary>
''' Overrides Items from MxBusinessObject, exposing its fields as a name-to-value dictionary keyed
''' by the property names.
''' </summary>
<Serializable()> _
Public Class TransactionEntityFeeSummary
    Inherits MxBusinessObject


    ''' <summary>
    ''' Add a += operator.
    ''' </summary>
    Public Shared Operator +(ByVal a As TransactionEntityFeeSummary, ByVal b As TransactionEntityFeeSummary) As TransactionEntityFeeSummary
        ' The result is a fresh instance in which only FeeNetTotal, FeeTax and FeeTotal are set;
        ' every other field keeps the parameterless-constructor default (EntityFeeID 0, Title
        ' Nothing, no detail list). For example, a = (100, 10, 110) and b = (50, 5, 55) give (150,
        ' 15, 165). In VB, x += y uses this operator and rebinds x to the new object. Passing
        ' Nothing for either operand throws.
        Return New TransactionEntityFeeSummary() With {.FeeNetTotal = (a.FeeNetTotal + b.FeeNetTotal),
                                                       .FeeTax = (a.FeeTax + b.FeeTax),
                                                       .FeeTotal = (a.FeeTotal + b.FeeTotal)
                                                       }
    End Operator

#Region "Properties"
    ''' <summary>
    ''' Period Concession Rate, represented as a percentage
    ''' If it is nothing, then it means there has NO concession happens in every month.
    ''' If return the first concession rate in the list, then it means the fee has been
    '''  in concesions in every month
    ''' </summary>
    Public ReadOnly Property PeriodConcessionRate As Double?
        Get
            ' Stays Nothing unless the detail list is non-empty and its first entry is in
            ' concession. Otherwise it takes the first Fee as the candidate and scans every entry,
            ' including the first again.
            Dim firstConcessionRate As Double? = Nothing
            If Me.TransactionEntityFeeSummaryDetailList IsNot Nothing AndAlso Me.TransactionEntityFeeSummaryDetailList.Count > 0 Then
                ' If the first detail is not in concession, the scan is skipped and Nothing is
                ' returned.
                If Me.TransactionEntityFeeSummaryDetailList(0).IsInConcession Then
                    firstConcessionRate = Me.TransactionEntityFeeSummaryDetailList(0).Fee
                    For Each summaryDetail As TransactionEntityFeeSummaryDetail In Me.TransactionEntityFeeSummaryDetailList
                        If summaryDetail.IsInConcession Then
                            ' Any in-concession Fee that differs from the first one means the rate
                            ' was not uniform. For example, Fees 5, 5, 4 return Nothing, while 5,
                            ' 5, 5 return 5.
                            If firstConcessionRate <> summaryDetail.Fee Then
                                Return Nothing
                            End If
                        Else
                            ' A single detail outside concession makes the whole period
                            ' non-uniform, even if all the concession Fees match.
                            Return Nothing
                        End If
                    Next
                End If
            End If

            ' Reached only when the list is Nothing or empty, the first detail is not in
            ' concession, or every detail is in concession with the same Fee.
            Return firstConcessionRate
        End Get
    End Property


    ''' <summary>
    ''' Unlike the other properties, this auto-property is absent from Items, PropertyInformation,
    ''' every constructor and the copy, and setting it does not reset the Items cache.
    ''' </summary>
    Public Property EntityId As Nullable(Of Int64)

    ''' <summary>
    ''' Each setter in this region stores the value and then drops _items, so a later Items read
    ''' reflects the change. Key also returns this value.
    ''' </summary>
    Public Overridable Property EntityFeeID() As Int64
        Get
            Return _entityFeeID
        End Get
        Set(ByVal value As Int64)
            _entityFeeID = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' StartDate and EndDate default to MxConstants.DATETIME_NULL when loaded from a reader or
    ''' dictionary and in Empty.
    ''' </summary>
    Public Overridable Property StartDate() As DateTime
        Get
            Return _startDate
        End Get
        Set(ByVal value As DateTime)
            _startDate = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property EndDate() As DateTime
        Get
            Return _endDate
        End Get
        Set(ByVal value As DateTime)
            _endDate = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            _title = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Defaults to Double.MinValue when the column or key is missing, so that value rather than 0
    ''' marks an absent rate.
    ''' </summary>
    Public Overridable Property DefaultRate() As Double
        Get
            Return _defaultRate
        End Get
        Set(ByVal value As Double)
            _defaultRate = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Stored exactly as supplied; nothing in this class derives it from DefaultRate.
    ''' </summary>
    Public Overridable Property DefaultRateString() As String
        Get
            Return _defaultRateString
        End Get
        Set(ByVal value As String)
            _defaultRateString = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Stored exactly as supplied and not computed from the PeriodConcessionRate property.
    ''' </summary>
    Public Overridable Property PeriodConcessionRateString() As String
        Get
            Return _periodConcessionRateString
        End Get
        Set(ByVal value As String)
            _periodConcessionRateString = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property FeeApplyFormula() As String
        Get
            Return _feeApplyFormula
        End Get
        Set(ByVal value As String)
            _feeApplyFormula = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property FeeApplyObjectName() As String
        Get
            Return _feeApplyObjectName
        End Get
        Set(ByVal value As String)
            _feeApplyObjectName = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' A stored flag that is separate from the per-detail IsInConcession values checked by
    ''' PeriodConcessionRate.
    ''' </summary>
    Public Overridable Property IsInConcession() As Boolean
        Get
            Return _isInConcession
        End Get
        Set(ByVal value As Boolean)
            _isInConcession = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' FeeNetTotal, FeeTax and FeeTotal default to 0 on load, and these are the only fields that
    ''' the + operator combines.
    ''' </summary>
    Public Overridable Property FeeNetTotal() As Decimal
        Get
            Return _feeNetTotal
        End Get
        Set(ByVal value As Decimal)
            _feeNetTotal = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property FeeTax() As Decimal
        Get
            Return _feeTax
        End Get
        Set(ByVal value As Decimal)
            _feeTax = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property FeeTotal() As Decimal
        Get
            Return _feeTotal
        End Get
        Set(ByVal value As Decimal)
            _feeTotal = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Unlike the fee amounts, a missing PayAmount loads as Decimal.MinValue, not 0.
    ''' </summary>
    Public Overridable Property PayAmount() As Decimal
        Get
            Return _payAmount
        End Get
        Set(ByVal value As Decimal)
            _payAmount = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property PayDifferenceReason() As String
        Get
            Return _payDifferenceReason
        End Get
        Set(ByVal value As String)
            _payDifferenceReason = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Holds a reference to the list; assigning it does not copy the entries, and the copy
    ''' constructor shares the same list.
    ''' </summary>
    Public Overridable Property TransactionEntityFeeSummaryDetailList() As TransactionEntityFeeSummaryDetailList
        Get
            Return _transactionEntityFeeSummaryDetailList
        End Get
        Set(ByVal value As TransactionEntityFeeSummaryDetailList)
            _transactionEntityFeeSummaryDetailList = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Leaves every field at its type default (0, Nothing, False), not at the sentinels used by
    ''' Empty and the loading constructors.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Writes the fields directly, bypassing the setters; no cache reset is needed because _items
    ''' is still Nothing in a new instance.
    ''' </summary>
    Public Sub New(ByVal entityFeeID As Int64, _
                    ByVal startDate As DateTime, _
                    ByVal endDate As DateTime, _
                    ByVal title As String, _
                    ByVal defaultRate As Double, _
                    ByVal defaultRateString As String, _
                    ByVal periodConcessionRateString As String, _
                    ByVal feeApplyFormula As String, _
                    ByVal feeApplyObjectName As String, _
                    ByVal isInConcession As Boolean, _
                    ByVal feeNetTotal As Decimal, _
                    ByVal feeTax As Decimal, _
                    ByVal feeTotal As Decimal, _
                    ByVal payAmount As Decimal, _
                    ByVal payDifferenceReason As String, _
                    ByVal transactionEntityFeeSummaryDetailList As TransactionEntityFeeSummaryDetailList)

        Me._entityFeeID = entityFeeID
        Me._startDate = startDate
        Me._endDate = endDate
        Me._title = title
        Me._defaultRate = defaultRate
        Me._defaultRateString = defaultRateString
        Me._periodConcessionRateString = periodConcessionRateString
        Me._feeApplyFormula = feeApplyFormula
        Me._feeApplyObjectName = feeApplyObjectName
        Me._isInConcession = isInConcession
        Me._feeNetTotal = feeNetTotal
        Me._feeTax = feeTax
        Me._feeTotal = feeTotal
        Me._payAmount = payAmount
        Me._payDifferenceReason = payDifferenceReason
        Me._transactionEntityFeeSummaryDetailList = transactionEntityFeeSummaryDetailList

    End Sub


    ''' <summary>
    ''' Create a new TransactionEntityFeeSummary from a DataReader
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        ' Each missing value falls back to the given default: strings become Nothing here, whereas
        ' the dictionary constructor uses String.Empty.
        Me._entityFeeID = MxDataUtility.TryGetValueFromReader(reader, "EntityFeeID", Long.MinValue)
        Me._startDate = MxDataUtility.TryGetValueFromReader(reader, "StartDate", MxConstants.DATETIME_NULL)
        Me._endDate = MxDataUtility.TryGetValueFromReader(reader, "EndDate", MxConstants.DATETIME_NULL)
        Me._title = MxDataUtility.TryGetValueFromReader(reader, "Title", CType(Nothing, String))
        Me._defaultRate = MxDataUtility.TryGetValueFromReader(reader, "DefaultRate", Double.MinValue)
        Me._defaultRateString = MxDataUtility.TryGetValueFromReader(reader, "DefaultRateString", CType(Nothing, String))
        Me._periodConcessionRateString = MxDataUtility.TryGetValueFromReader(reader, "PeriodConcessionRateString", CType(Nothing, String))
        Me._feeApplyFormula = MxDataUtility.TryGetValueFromReader(reader, "FeeApplyFormula", CType(Nothing, String))
        Me._feeApplyObjectName = MxDataUtility.TryGetValueFromReader(reader, "FeeApplyObjectName", CType(Nothing, String))
        Me._isInConcession = MxDataUtility.TryGetValueFromReader(reader, "IsInConcession", False)
        Me._feeNetTotal = MxDataUtility.TryGetValueFromReader(reader, "FeeNetTotal", 0D)
        Me._feeTax = MxDataUtility.TryGetValueFromReader(reader, "FeeTax", 0D)
        Me._feeTotal = MxDataUtility.TryGetValueFromReader(reader, "FeeTotal", 0D)
        Me._payAmount = MxDataUtility.TryGetValueFromReader(reader, "PayAmount", Decimal.MinValue)
        Me._payDifferenceReason = MxDataUtility.TryGetValueFromReader(reader, "PayDifferenceReason", CType(Nothing, String))
        Me._transactionEntityFeeSummaryDetailList = MxDataUtility.TryGetValueFromReader(reader, "TransactionEntityFeeSummaryDetailList", CType(Nothing, TransactionEntityFeeSummaryDetailList))
        ' The reader is closed by default; pass False when the caller still needs the reader
        ' afterwards, for example to read further rows.
        If closeAfterRead Then reader.Close()

    End Sub

    ''' <summary>
    ''' Create a new TransactionEntityFeeSummary from a Dictionary
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        ' Same fields and numeric or date defaults as the reader constructor, except that missing
        ' strings become String.Empty.
        Me._entityFeeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityFeeID", Long.MinValue)
        Me._startDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "StartDate", MxConstants.DATETIME_NULL)
        Me._endDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "EndDate", MxConstants.DATETIME_NULL)
        Me._title = MxDataUtility.TryGetValueFromDictionary(dictionary, "Title", String.Empty)
        Me._defaultRate = MxDataUtility.TryGetValueFromDictionary(dictionary, "DefaultRate", Double.MinValue)
        Me._defaultRateString = MxDataUtility.TryGetValueFromDictionary(dictionary, "DefaultRateString", String.Empty)
        Me._periodConcessionRateString = MxDataUtility.TryGetValueFromDictionary(dictionary, "PeriodConcessionRateString", String.Empty)
        Me._feeApplyFormula = MxDataUtility.TryGetValueFromDictionary(dictionary, "FeeApplyFormula", String.Empty)
        Me._feeApplyObjectName = MxDataUtility.TryGetValueFromDictionary(dictionary, "FeeApplyObjectName", String.Empty)
        Me._isInConcession = MxDataUtility.TryGetValueFromDictionary(dictionary, "IsInConcession", False)
        Me._feeNetTotal = MxDataUtility.TryGetValueFromDictionary(dictionary, "FeeNetTotal", 0D)
        Me._feeTax = MxDataUtility.TryGetValueFromDictionary(dictionary, "FeeTax", 0D)
        Me._feeTotal = MxDataUtility.TryGetValueFromDictionary(dictionary, "FeeTotal", 0D)
        Me._payAmount = MxDataUtility.TryGetValueFromDictionary(dictionary, "PayAmount", Decimal.MinValue)
        Me._payDifferenceReason = MxDataUtility.TryGetValueFromDictionary(dictionary, "PayDifferenceReason", String.Empty)
        Me._transactionEntityFeeSummaryDetailList = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionEntityFeeSummaryDetailList", CType(Nothing, TransactionEntityFeeSummaryDetailList))

    End Sub

    ''' <summary>
    ''' Copies through the setters, so each assignment clears _items; the detail list reference is
    ''' shared rather than duplicated. A Nothing source throws.
    ''' </summary>
    Public Sub New(ByVal source As TransactionEntityFeeSummary)
        Me.EntityFeeID = source.EntityFeeID
        Me.StartDate = source.StartDate
        Me.EndDate = source.EndDate
        Me.Title = source.Title
        Me.DefaultRate = source.DefaultRate
        Me.DefaultRateString = source.DefaultRateString
        Me.PeriodConcessionRateString = source.PeriodConcessionRateString
        Me.FeeApplyFormula = source.FeeApplyFormula
        Me.FeeApplyObjectName = source.FeeApplyObjectName
        Me.IsInConcession = source.IsInConcession
        Me.FeeNetTotal = source.FeeNetTotal
        Me.FeeTax = source.FeeTax
        Me.FeeTotal = source.FeeTotal
        Me.PayAmount = source.PayAmount
        Me.PayDifferenceReason = source.PayDifferenceReason
        Me.TransactionEntityFeeSummaryDetailList = source.TransactionEntityFeeSummaryDetailList
    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Lazily built cache for Items. It is Nothing until first read and is reset to Nothing by
    ''' every backed setter.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
        Get
            ' Built once from the current field values and returned as the same dictionary on each
            ' read until a setter clears it. Editing the returned dictionary does not change the
            ' fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("EntityFeeID", _entityFeeID)
                _items.Add("StartDate", _startDate)
                _items.Add("EndDate", _endDate)
                _items.Add("Title", _title)
                _items.Add("DefaultRate", _defaultRate)
                _items.Add("DefaultRateString", _defaultRateString)
                _items.Add("PeriodConcessionRateString", _periodConcessionRateString)
                _items.Add("FeeApplyFormula", _feeApplyFormula)
                _items.Add("FeeApplyObjectName", _feeApplyObjectName)
                _items.Add("IsInConcession", _isInConcession)
                _items.Add("FeeNetTotal", _feeNetTotal)
                _items.Add("FeeTax", _feeTax)
                _items.Add("FeeTotal", _feeTotal)
                _items.Add("PayAmount", _payAmount)
                _items.Add("PayDifferenceReason", _payDifferenceReason)
                _items.Add("TransactionEntityFeeSummaryDetailList", _transactionEntityFeeSummaryDetailList)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region "Public Shared Methods"

    ''' <summary>
    ''' Return an "Empty" TransactionEntityFeeSummary
    ''' </summary>
    Public Shared ReadOnly Property Empty() As TransactionEntityFeeSummary
        Get
            ' Created on first access and then returned as the same shared instance. Numeric and
            ' date fields use the same sentinels as the loaders, and strings use String.Empty as
            ' in the dictionary constructor.
            If _empty Is Nothing Then
                Dim emptyInstance As New TransactionEntityFeeSummary()
                With emptyInstance
                    .EntityFeeID = Long.MinValue
                    .StartDate = MxConstants.DATETIME_NULL
                    .EndDate = MxConstants.DATETIME_NULL
                    .Title = String.Empty
                    .DefaultRate = Double.MinValue
                    .DefaultRateString = String.Empty
                    .PeriodConcessionRateString = String.Empty
                    .FeeApplyFormula = String.Empty
                    .FeeApplyObjectName = String.Empty
                    .IsInConcession = False
                    .FeeNetTotal = 0D
                    .FeeTax = 0D
                    .FeeTotal = 0D
                    .PayAmount = Decimal.MinValue
                    .PayDifferenceReason = String.Empty
                    .TransactionEntityFeeSummaryDetailList = Nothing
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Lists the properties in the same order as the Items keys; EntityId and PeriodConcessionRate
    ''' are not included. Properties are looked up by name, so renaming one means GetProperty adds
    ''' Nothing for it.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim coll As New PropertyInfoCollection
        Dim type As Type = GetType(TransactionEntityFeeSummary)
        coll.Add(type.GetProperty("EntityFeeID"))
        coll.Add(type.GetProperty("StartDate"))
        coll.Add(type.GetProperty("EndDate"))
        coll.Add(type.GetProperty("Title"))
        coll.Add(type.GetProperty("DefaultRate"))
        coll.Add(type.GetProperty("DefaultRateString"))
        coll.Add(type.GetProperty("PeriodConcessionRateString"))
        coll.Add(type.GetProperty("FeeApplyFormula"))
        coll.Add(type.GetProperty("FeeApplyObjectName"))
        coll.Add(type.GetProperty("IsInConcession"))
        coll.Add(type.GetProperty("FeeNetTotal"))
        coll.Add(type.GetProperty("FeeTax"))
        coll.Add(type.GetProperty("FeeTotal"))
        coll.Add(type.GetProperty("PayAmount"))
        coll.Add(type.GetProperty("PayDifferenceReason"))
        coll.Add(type.GetProperty("TransactionEntityFeeSummaryDetailList"))

        Return coll
    End Function

    ''' <summary>
    ''' Builds a new collection that is identical to the one from PropertyInformation on each call.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

#Region "Private/Internal Data"
    Private _entityFeeID As Long
    Private _startDate As DateTime
    Private _endDate As DateTime
    Private _title As String
    Private _defaultRate As Double
    Private _defaultRateString As String
    Private _periodConcessionRateString As String
    Private _feeApplyFormula As String
    Private _feeApplyObjectName As String
    Private _isInConcession As Boolean
    ''' <summary>
    ''' The three fee amounts are explicitly initialised to 0, which matches their load defaults.
    ''' </summary>
    Private _feeNetTotal As Decimal = 0D
    Private _feeTax As Decimal = 0D
    Private _feeTotal As Decimal = 0D
    Private _payAmount As Decimal
    Private _payDifferenceReason As String
    Private _transactionEntityFeeSummaryDetailList As TransactionEntityFeeSummaryDetailList
    ''' <summary>
    ''' Backing field for Empty, shared by all instances and filled on first access.
    ''' </summary>
    Private Shared _empty As TransactionEntityFeeSummary
#End Region

#Region "Key"

    ''' <summary>
    ''' Identifies the summary by EntityFeeID, which is Long.MinValue for a row or dictionary that
    ''' lacked that value and 0 for a parameterless or + result.
    ''' </summary>
    Public ReadOnly Property Key() As Long
        Get
            Return Me.EntityFeeID
        End Get
    End Property

#End Region


End Class
