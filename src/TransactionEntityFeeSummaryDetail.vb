' Holds one fee summary row: a date range and date, the base the fee applies to, the fee as a
' number and as text, concession markers, and the net, tax and total amounts. Instances come from
' explicit values, a data reader, a dictionary or another instance, and two can be combined with
' the + operator. Each property setter clears the cached Items dictionary, so the next read of
' Items rebuilds it from the current fields. Empty hands out one shared instance set to the same
' defaults the dictionary constructor uses for absent keys, and PropertyInformation lists the
' thirteen data properties by reflection.
Imports System
Imports RENVATEC.Utilities
Imports System.Collections

<Serializable()> _
Public Class TransactionEntityFeeSummaryDetail
    Inherits MxBusinessObject

    ''' <summary>
    ''' Builds a fresh instance that carries only the four amounts; IDs, dates, rate, text and the
    ''' concession flag keep their type defaults. Net, tax and total are plain sums, but b's base is
    ''' added only when positive, so the operator is not symmetric: base 100 + base -30 gives 100,
    ''' while base -30 + base 100 gives 70. Passing Nothing for either side throws a
    ''' NullReferenceException when its fields are read.
    ''' </summary>
    Public Shared Operator +(ByVal a As TransactionEntityFeeSummaryDetail, ByVal b As TransactionEntityFeeSummaryDetail) As TransactionEntityFeeSummaryDetail
        Return New TransactionEntityFeeSummaryDetail With {.FeeApplyBase = (a.FeeApplyBase + Math.Max(b.FeeApplyBase, 0)) _
                                                           , .FeeNetTotal = (a.FeeNetTotal + b.FeeNetTotal) _
                                                           , .FeeTax = (a.FeeTax + b.FeeTax) _
                                                           , .FeeTotal = (a.FeeTotal + b.FeeTotal)}
    End Operator

    ''' <summary>
    ''' Sets nine fields; EntityFeeID, StartDate and EndDate stay at their type defaults and
    ''' FeeString stays Nothing, not the defaults the reader and dictionary constructors apply to
    ''' missing values.
    ''' </summary>
    Public Sub New(ByVal [date] As DateTime, ByVal feeapplyBase As Decimal, ByVal fee As Double, ByVal isInConcession As Boolean, ByVal concessionEntityFeeID As Long, ByVal concessionStartDate As DateTime, ByVal feeNetTotal As Decimal, ByVal feeTax As Decimal, ByVal feeTotal As Decimal)
        MyBase.New()
        Me._date = [date]
        Me._feeApplyBase = feeapplyBase
        Me._fee = fee
        Me._isInConcession = isInConcession
        Me._concessionEntityFeeID = concessionEntityFeeID
        Me._concessionStartDate = concessionStartDate
        Me._feeNetTotal = feeNetTotal
        Me._feeTax = feeTax
        Me._feeTotal = feeTotal
    End Sub

    Public Property EntityFeeID As Long
        Get
            Return _entityFeeID
        End Get
        Set(value As Long)
            _entityFeeID = value
            ' Discards the cached dictionary so Items cannot return a value recorded before this
            ' change; every setter below does the same.
            _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Hides the backing field in the debugger so only the property shows; the same attribute is
    ''' used on each backing field.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityFeeID As Long

    Public Property StartDate As DateTime
        Get
            Return _startDate
        End Get
        Set(value As DateTime)
            _startDate = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _startDate As DateTime

    Public Property EndDate As DateTime
        Get
            Return _endDate
        End Get
        Set(value As DateTime)
            _endDate = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _endDate As DateTime

    Public Property [Date] As DateTime
        Get
            Return _date
        End Get
        Set(value As DateTime)
            _date = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _date As DateTime

    Public Property FeeApplyBase As Decimal
        Get
            Return _feeApplyBase
        End Get
        Set(value As Decimal)
            _feeApplyBase = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _feeApplyBase As Decimal = 0

    Public Property Fee As Double
        Get
            Return _fee
        End Get
        Set(value As Double)
            _fee = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fee As Double

    Public Property FeeString As String
        Get
            Return _feeString
        End Get
        Set(value As String)
            _feeString = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _feeString As String

    Public Property IsInConcession As Boolean
        Get
            Return _isInConcession
        End Get
        Set(value As Boolean)
            _isInConcession = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _isInConcession As Boolean

    Public Property ConcessionEntityFeeID As Long
        Get
            Return _concessionEntityFeeID
        End Get
        Set(value As Long)
            _concessionEntityFeeID = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _concessionEntityFeeID As Long

    Public Property ConcessionStartDate As DateTime
        Get
            Return _concessionStartDate
        End Get
        Set(value As DateTime)
            _concessionStartDate = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _concessionStartDate As DateTime

    Public Property FeeNetTotal As Decimal
        Get
            Return _feeNetTotal
        End Get
        Set(value As Decimal)
            _feeNetTotal = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _feeNetTotal As Decimal = 0

    Public Property FeeTax As Decimal
        Get
            Return _feeTax
        End Get
        Set(value As Decimal)
            _feeTax = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _feeTax As Decimal = 0

    Public Property FeeTotal As Decimal
        Get
            Return _feeTotal
        End Get
        Set(value As Decimal)
            _feeTotal = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _feeTotal As Decimal = 0

    ''' <summary>
    ''' Leaves every field at its type default; Empty starts from this and then assigns its defaults
    ''' through the setters.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Writes the fields directly instead of through the setters, which is fine here because _items
    ''' is still Nothing in a new instance.
    ''' </summary>
    Public Sub New(ByVal entityFeeID As Long, ByVal startDate As DateTime, ByVal endDate As DateTime, ByVal [date] As DateTime, ByVal feeApplyBase As Decimal, ByVal fee As Double, ByVal feeString As String, ByVal isInConcession As Boolean, ByVal concessionEntityFeeID As Long, ByVal concessionStartDate As DateTime, ByVal feeNetTotal As Decimal, ByVal feeTax As Decimal, ByVal feeTotal As Decimal)
        MyBase.New()

        Me._entityFeeID = entityFeeID
        Me._startDate = startDate
        Me._endDate = endDate
        Me._date = [date]
        Me._feeApplyBase = feeApplyBase
        Me._fee = fee
        Me._feeString = feeString
        Me._isInConcession = isInConcession
        Me._concessionEntityFeeID = concessionEntityFeeID
        Me._concessionStartDate = concessionStartDate
        Me._feeNetTotal = feeNetTotal
        Me._feeTax = feeTax
        Me._feeTotal = feeTotal
    End Sub

    ''' <summary>
    ''' Each column falls back to a default when it cannot be read: Long.MinValue for the two IDs,
    ''' Double.MinValue for Fee, MxConstants.DATETIME_NULL for the dates, 0 for the amounts, False
    ''' for the flag and Nothing for FeeString.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()

        Me._entityFeeID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityFeeID", Long.MinValue)
        Me._startDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "StartDate", MxConstants.DATETIME_NULL)
        Me._endDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "EndDate", MxConstants.DATETIME_NULL)
        Me._date = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "Date", MxConstants.DATETIME_NULL)
        Me._feeApplyBase = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "FeeApplyBase", 0)
        Me._fee = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Fee", Double.MinValue)
        Me._feeString = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FeeString", Nothing)
        Me._isInConcession = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "IsInConcession", False)
        Me._concessionEntityFeeID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ConcessionEntityFeeID", Long.MinValue)
        Me._concessionStartDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "ConcessionStartDate", MxConstants.DATETIME_NULL)
        Me._feeNetTotal = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "FeeNetTotal", 0)
        Me._feeTax = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "FeeTax", 0)
        Me._feeTotal = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "FeeTotal", 0)

        ' With the default of True the reader is closed after this one row, so a caller building
        ' several objects from one reader must pass False and close it itself.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same defaults as the reader constructor except FeeString, which falls back to String.Empty.
    ''' The keys looked up here are the same names Items writes, so an instance's Items can be
    ''' passed back in to rebuild an equal instance.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()

        Me._entityFeeID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityFeeID", Long.MinValue)
        Me._startDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "StartDate", MxConstants.DATETIME_NULL)
        Me._endDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "EndDate", MxConstants.DATETIME_NULL)
        Me._date = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "Date", MxConstants.DATETIME_NULL)
        Me._feeApplyBase = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "FeeApplyBase", 0)
        Me._fee = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Fee", Double.MinValue)
        Me._feeString = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "FeeString", String.Empty)
        Me._isInConcession = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsInConcession", False)
        Me._concessionEntityFeeID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ConcessionEntityFeeID", Long.MinValue)
        Me._concessionStartDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "ConcessionStartDate", MxConstants.DATETIME_NULL)
        Me._feeNetTotal = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "FeeNetTotal", 0)
        Me._feeTax = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "FeeTax", 0)
        Me._feeTotal = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "FeeTotal", 0)
    End Sub

    ''' <summary>
    ''' Copies through the setters, so the copy never takes the source's cached dictionary and
    ''' builds its own Items on first read. A Nothing source throws on the first property read.
    ''' </summary>
    Public Sub New(ByVal source As TransactionEntityFeeSummaryDetail)
        MyBase.New()

        Me.EntityFeeID = source.EntityFeeID
        Me.StartDate = source.StartDate
        Me.EndDate = source.EndDate
        Me.Date = source.Date
        Me.FeeApplyBase = source.FeeApplyBase
        Me.Fee = source.Fee
        Me.FeeString = source.FeeString
        Me.IsInConcession = source.IsInConcession
        Me.ConcessionEntityFeeID = source.ConcessionEntityFeeID
        Me.ConcessionStartDate = source.ConcessionStartDate
        Me.FeeNetTotal = source.FeeNetTotal
        Me.FeeTax = source.FeeTax
        Me.FeeTotal = source.FeeTotal
    End Sub

    ''' <summary>
    ''' Built on first read and reused until any setter sets it back to Nothing. The values are
    ''' boxed when the dictionary is built, so editing the returned dictionary does not change the
    ''' fields. XmlIgnore keeps this derived view out of XML serialization.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items As Generic.Dictionary(Of String, Object)
        Get
            ' Key order follows the field order, and PropertyInformation lists the properties in
            ' the same order.
            If Me._items Is Nothing Then
                Me._items = New Generic.Dictionary(Of String, Object)
                Me._items.Add("EntityFeeID", Me._entityFeeID)
                Me._items.Add("StartDate", Me._startDate)
                Me._items.Add("EndDate", Me._endDate)
                Me._items.Add("Date", Me._date)
                Me._items.Add("FeeApplyBase", Me._feeApplyBase)
                Me._items.Add("Fee", Me._fee)
                Me._items.Add("FeeString", Me._feeString)
                Me._items.Add("IsInConcession", Me._isInConcession)
                Me._items.Add("ConcessionEntityFeeID", Me._concessionEntityFeeID)
                Me._items.Add("ConcessionStartDate", Me._concessionStartDate)
                Me._items.Add("FeeNetTotal", Me._feeNetTotal)
                Me._items.Add("FeeTax", Me._feeTax)
                Me._items.Add("FeeTotal", Me._feeTotal)
            End If

            Return Me._items
        End Get
    End Property
    ''' <summary>
    ''' Nothing means no cached view exists yet or the last one is out of date.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)

    ''' <summary>
    ''' Created on the first read and then shared by all callers. Because its setters are public, a
    ''' change made through this instance is seen by every later caller of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty As TransactionEntityFeeSummaryDetail
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New TransactionEntityFeeSummaryDetail
                With emptyInstance
                    ' These mirror the dictionary constructor's defaults, so an instance read from
                    ' an empty dictionary holds the same values as Empty.
                    .EntityFeeID = Long.MinValue
                    .StartDate = MxConstants.DATETIME_NULL
                    .EndDate = MxConstants.DATETIME_NULL
                    .Date = MxConstants.DATETIME_NULL
                    ' A base of 0 adds nothing under the + operator. Starting a running sum from
                    ' Empty therefore leaves the base at the sum of the positive bases, and the
                    ' amounts at their plain sums.
                    .FeeApplyBase = 0
                    .Fee = Double.MinValue
                    .FeeString = String.Empty
                    .IsInConcession = False
                    .ConcessionEntityFeeID = Long.MinValue
                    .ConcessionStartDate = MxConstants.DATETIME_NULL
                    .FeeNetTotal = 0
                    .FeeTax = 0
                    .FeeTotal = 0
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As TransactionEntityFeeSummaryDetail

    ''' <summary>
    ''' Returns a new collection on each call, so callers may change it without affecting later
    ''' calls.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim info As New PropertyInfoCollection

        ' The names are plain strings, so they must match the property names; GetProperty returns
        ' Nothing for a name that no longer exists, and that Nothing is what gets added.
        With GetType(TransactionEntityFeeSummaryDetail)
            info.Add(.GetProperty("EntityFeeID"))
            info.Add(.GetProperty("StartDate"))
            info.Add(.GetProperty("EndDate"))
            info.Add(.GetProperty("Date"))
            info.Add(.GetProperty("FeeApplyBase"))
            info.Add(.GetProperty("Fee"))
            info.Add(.GetProperty("FeeString"))
            info.Add(.GetProperty("IsInConcession"))
            info.Add(.GetProperty("ConcessionEntityFeeID"))
            info.Add(.GetProperty("ConcessionStartDate"))
            info.Add(.GetProperty("FeeNetTotal"))
            info.Add(.GetProperty("FeeTax"))
            info.Add(.GetProperty("FeeTotal"))
        End With

        Return info
    End Function

End Class
