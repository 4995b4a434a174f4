' Carries seventeen budget, sales, fiscal-year, variance, status and comment values, loaded from a
' data reader, a dictionary, direct arguments or another instance. Every setter stores its value
' and discards the cached Items dictionary without comparing values or raising change
' notifications. The next Items read then rebuilds all seventeen name-value pairs. Empty provides
' one shared sentinel whose values match the third arguments the dictionary constructor passes.
Option Strict On
Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports System.ComponentModel

<Serializable()> _
Public Class TransactionBudget
    Inherits MxBusinessObject
#Region " Private Declarations "
    ''' <summary>
    ''' Backing fields for the seventeen properties; the setters write them without validation, so
    ''' any value, including the MinValue sentinels used by Empty, can be stored.
    ''' </summary>
    Private _periodNo As Integer
    Private _endDate As Date
    Private _budget As Decimal
    ''' <summary>
    ''' Adjust is a Double while the budget, sales and variance fields are Decimal, so storing a
    ''' result computed with Adjust back into a Decimal field needs CDec under Option Strict On.
    ''' </summary>
    Private _adjust As Double
    Private _comment As String
    Private _budgetStatus As String
    Private _entityID As Long
    Private _transactionBudgetID As Long
    Private _sales_Current As Decimal
    Private _sales_Prev1 As Decimal
    Private _sales_Prev2 As Decimal
    Private _fiscalYear As String
    Private _fiscalYear_Prev1 As String
    Private _fiscalYear_Prev2 As String
    Private _varianceBudget As Decimal
    Private _varianceCurrent As Decimal
    Private _variancePrev1 As Decimal
    ''' <summary>
    ''' Cache for Items; Nothing means it must be rebuilt, and every setter sets it back to Nothing.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)
#End Region

#Region " Properties "

    ''' <summary>
    ''' Unlike TaxCode, the setters make no equality check and raise no change notification, so
    ''' assigning the value a field already holds still drops the Items cache.
    ''' </summary>
    Public Property PeriodNo() As Integer
        Get
            Return _periodNo
        End Get
        Set(ByVal value As Integer)
            _periodNo = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' EndDate uses MxConstants.DATETIME_NULL rather than Nothing as its sentinel, both in Empty
    ''' and in both loading constructors.
    ''' </summary>
    Public Property EndDate() As Date
        Get
            Return _endDate
        End Get
        Set(ByVal value As Date)
            _endDate = value
            _items = Nothing
        End Set
    End Property

    Public Property Budget() As Decimal
        Get
            Return _budget
        End Get
        Set(ByVal value As Decimal)
            _budget = value
            _items = Nothing
        End Set
    End Property

    Public Property Adjust() As Double
        Get
            Return _adjust
        End Get
        Set(ByVal value As Double)
            _adjust = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Comment is Nothing after reader loading when the reader helper returns its third argument,
    ''' but String.Empty after dictionary loading or in Empty, so a missing-comment check must
    ''' handle both.
    ''' </summary>
    Public Property Comment() As String
        Get
            Return _comment
        End Get
        Set(ByVal value As String)
            _comment = value
            _items = Nothing
        End Set
    End Property

    Public Property BudgetStatus() As String
        Get
            Return _budgetStatus
        End Get
        Set(ByVal value As String)
            _budgetStatus = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' EntityID and TransactionBudgetID are Long, and both use Long.MinValue as the sentinel in
    ''' Empty and in both loaders.
    ''' </summary>
    Public Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            _entityID = value
            _items = Nothing
        End Set
    End Property

    Public Property TransactionBudgetID() As Long
        Get
            Return _transactionBudgetID
        End Get
        Set(ByVal value As Long)
            _transactionBudgetID = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' The Sales_ values are stored as given; nothing in this class computes or checks one from
    ''' another or against the FiscalYear_ strings.
    ''' </summary>
    Public Property Sales_Current() As Decimal
        Get
            Return _sales_Current
        End Get
        Set(ByVal value As Decimal)
            _sales_Current = value
            _items = Nothing
        End Set
    End Property

    Public Property Sales_Prev1() As Decimal
        Get
            Return _sales_Prev1
        End Get
        Set(ByVal value As Decimal)
            _sales_Prev1 = value
            _items = Nothing
        End Set
    End Property

    Public Property Sales_Prev2() As Decimal
        Get
            Return _sales_Prev2
        End Get
        Set(ByVal value As Decimal)
            _sales_Prev2 = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Fiscal-year values are plain strings stored without any format check.
    ''' </summary>
    Public Property FiscalYear() As String
        Get
            Return _fiscalYear
        End Get
        Set(ByVal value As String)
            _fiscalYear = value
            _items = Nothing
        End Set
    End Property

    Public Property FiscalYear_Prev1() As String
        Get
            Return _fiscalYear_Prev1
        End Get
        Set(ByVal value As String)
            _fiscalYear_Prev1 = value
            _items = Nothing
        End Set
    End Property

    Public Property FiscalYear_Prev2() As String
        Get
            Return _fiscalYear_Prev2
        End Get
        Set(ByVal value As String)
            _fiscalYear_Prev2 = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' The variance values are stored as given; no code here derives them from Budget or the Sales_
    ''' values.
    ''' </summary>
    Public Property VarianceBudget() As Decimal
        Get
            Return _varianceBudget
        End Get
        Set(ByVal value As Decimal)
            _varianceBudget = value
            _items = Nothing
        End Set
    End Property

    Public Property VarianceCurrent() As Decimal
        Get
            Return _varianceCurrent
        End Get
        Set(ByVal value As Decimal)
            _varianceCurrent = value
            _items = Nothing
        End Set
    End Property

    Public Property VariancePrev1() As Decimal
        Get
            Return _variancePrev1
        End Get
        Set(ByVal value As Decimal)
            _variancePrev1 = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Constructors "

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly, bypassing the setters, so _items stays Nothing and the first
    ''' Items read builds the cache; every argument is stored unchecked.
    ''' </summary>
    Public Sub New( _
       ByVal periodNo As Integer, _
       ByVal endDate As Date, _
       ByVal budget As Decimal, _
       ByVal adjust As Double, _
       ByVal comment As String, _
       ByVal budgetStatus As String, _
       ByVal entityID As Long, _
       ByVal transactionBudgetID As Long, _
       ByVal sales_Current As Decimal, _
       ByVal sales_Prev1 As Decimal, _
       ByVal sales_Prev2 As Decimal, _
       ByVal fiscalYear As String, _
       ByVal fiscalYear_Prev1 As String, _
       ByVal fiscalYear_Prev2 As String, _
       ByVal varianceBudget As Decimal, _
       ByVal varianceCurrent As Decimal, _
       ByVal variancePrev1 As Decimal)

        _periodNo = periodNo
        _endDate = endDate
        _budget = budget
        _adjust = adjust
        _comment = comment
        _budgetStatus = budgetStatus
        _entityID = entityID
        _transactionBudgetID = transactionBudgetID
        _sales_Current = sales_Current
        _sales_Prev1 = sales_Prev1
        _sales_Prev2 = sales_Prev2
        _fiscalYear = fiscalYear
        _fiscalYear_Prev1 = fiscalYear_Prev1
        _fiscalYear_Prev2 = fiscalYear_Prev2
        _varianceBudget = varianceBudget
        _varianceCurrent = varianceCurrent
        _variancePrev1 = variancePrev1

    End Sub

    ''' <summary>
    ''' Reads the reader's current row; TransactionBudgetList calls Read first and passes False,
    ''' while the default True closes the reader after this single row. Each third argument equals
    ''' the value the field takes in Empty, except that strings use Nothing here instead of
    ''' String.Empty.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _periodNo = MxDataUtility.TryGetValueFromReader(reader, "PeriodNo", Integer.MinValue)
        _endDate = MxDataUtility.TryGetValueFromReader(reader, "EndDate", MxConstants.DATETIME_NULL)
        _budget = MxDataUtility.TryGetValueFromReader(reader, "Budget", Decimal.MinValue)
        _adjust = MxDataUtility.TryGetValueFromReader(reader, "Adjust", Double.MinValue)
        _comment = MxDataUtility.TryGetValueFromReader(reader, "Comment", CType(Nothing, String))
        _budgetStatus = MxDataUtility.TryGetValueFromReader(reader, "BudgetStatus", CType(Nothing, String))
        _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        _transactionBudgetID = MxDataUtility.TryGetValueFromReader(reader, "TransactionBudgetID", Long.MinValue)
        _sales_Current = MxDataUtility.TryGetValueFromReader(reader, "Sales_Current", Decimal.MinValue)
        _sales_Prev1 = MxDataUtility.TryGetValueFromReader(reader, "Sales_Prev1", Decimal.MinValue)
        _sales_Prev2 = MxDataUtility.TryGetValueFromReader(reader, "Sales_Prev2", Decimal.MinValue)
        _fiscalYear = MxDataUtility.TryGetValueFromReader(reader, "FiscalYear", CType(Nothing, String))
        _fiscalYear_Prev1 = MxDataUtility.TryGetValueFromReader(reader, "FiscalYear_Prev1", CType(Nothing, String))
        _fiscalYear_Prev2 = MxDataUtility.TryGetValueFromReader(reader, "FiscalYear_Prev2", CType(Nothing, String))
        _varianceBudget = MxDataUtility.TryGetValueFromReader(reader, "VarianceBudget", Decimal.MinValue)
        _varianceCurrent = MxDataUtility.TryGetValueFromReader(reader, "VarianceCurrent", Decimal.MinValue)
        _variancePrev1 = MxDataUtility.TryGetValueFromReader(reader, "VariancePrev1", Decimal.MinValue)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same keys as the reader constructor's column names, but the string fields' third
    ''' argument is String.Empty instead of Nothing, matching Empty.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _periodNo = MxDataUtility.TryGetValueFromDictionary(dictionary, "PeriodNo", Integer.MinValue)
        _endDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "EndDate", MxConstants.DATETIME_NULL)
        _budget = MxDataUtility.TryGetValueFromDictionary(dictionary, "Budget", Decimal.MinValue)
        _adjust = MxDataUtility.TryGetValueFromDictionary(dictionary, "Adjust", Double.MinValue)
        _comment = MxDataUtility.TryGetValueFromDictionary(dictionary, "Comment", String.Empty)
        _budgetStatus = MxDataUtility.TryGetValueFromDictionary(dictionary, "BudgetStatus", String.Empty)
        _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        _transactionBudgetID = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionBudgetID", Long.MinValue)
        _sales_Current = MxDataUtility.TryGetValueFromDictionary(dictionary, "Sales_Current", Decimal.MinValue)
        _sales_Prev1 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Sales_Prev1", Decimal.MinValue)
        _sales_Prev2 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Sales_Prev2", Decimal.MinValue)
        _fiscalYear = MxDataUtility.TryGetValueFromDictionary(dictionary, "FiscalYear", String.Empty)
        _fiscalYear_Prev1 = MxDataUtility.TryGetValueFromDictionary(dictionary, "FiscalYear_Prev1", String.Empty)
        _fiscalYear_Prev2 = MxDataUtility.TryGetValueFromDictionary(dictionary, "FiscalYear_Prev2", String.Empty)
        _varianceBudget = MxDataUtility.TryGetValueFromDictionary(dictionary, "VarianceBudget", Decimal.MinValue)
        _varianceCurrent = MxDataUtility.TryGetValueFromDictionary(dictionary, "VarianceCurrent", Decimal.MinValue)
        _variancePrev1 = MxDataUtility.TryGetValueFromDictionary(dictionary, "VariancePrev1", Decimal.MinValue)

    End Sub

    ''' <summary>
    ''' Copies through the property setters rather than the fields; each setter clears _items, which
    ''' is already Nothing on a new object, so the copy builds its own Items cache on first read. A
    ''' Nothing source throws NullReferenceException on the first assignment.
    ''' </summary>
    Public Sub New(ByVal source As TransactionBudget)
        PeriodNo = source.PeriodNo
        EndDate = source.EndDate
        Budget = source.Budget
        Adjust = source.Adjust
        Comment = source.Comment
        BudgetStatus = source.BudgetStatus
        EntityID = source.EntityID
        TransactionBudgetID = source.TransactionBudgetID
        Sales_Current = source.Sales_Current
        Sales_Prev1 = source.Sales_Prev1
        Sales_Prev2 = source.Sales_Prev2
        FiscalYear = source.FiscalYear
        FiscalYear_Prev1 = source.FiscalYear_Prev1
        FiscalYear_Prev2 = source.FiscalYear_Prev2
        VarianceBudget = source.VarianceBudget
        VarianceCurrent = source.VarianceCurrent
        VariancePrev1 = source.VariancePrev1
    End Sub

#End Region

#Region " Generated Properties "

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                _items.Add("PeriodNo", _periodNo)
                _items.Add("EndDate", _endDate)
                _items.Add("Budget", _budget)
                _items.Add("Adjust", _adjust)
                _items.Add("Comment", _comment)
                _items.Add("BudgetStatus", _budgetStatus)
                _items.Add("EntityID", _entityID)
                _items.Add("TransactionBudgetID", _transactionBudgetID)
                _items.Add("Sales_Current", _sales_Current)
                _items.Add("Sales_Prev1", _sales_Prev1)
                _items.Add("Sales_Prev2", _sales_Prev2)
                _items.Add("FiscalYear", _fiscalYear)
                _items.Add("FiscalYear_Prev1", _fiscalYear_Prev1)
                _items.Add("FiscalYear_Prev2", _fiscalYear_Prev2)
                _items.Add("VarianceBudget", _varianceBudget)
                _items.Add("VarianceCurrent", _varianceCurrent)
                _items.Add("VariancePrev1", _variancePrev1)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Creates one shared instance on first access and returns it to every caller; its setters are
    ''' public, so a change made through one reference is seen through all of them.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As TransactionBudget
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New TransactionBudget
                With emptyInstance
                    .PeriodNo = Integer.MinValue
                    .EndDate = MxConstants.DATETIME_NULL
                    .Budget = Decimal.MinValue
                    .Adjust = Double.MinValue
                    .Comment = String.Empty
                    .BudgetStatus = String.Empty
                    .EntityID = Long.MinValue
                    .TransactionBudgetID = Long.MinValue
                    .Sales_Current = Decimal.MinValue
                    .Sales_Prev1 = Decimal.MinValue
                    .Sales_Prev2 = Decimal.MinValue
                    .FiscalYear = String.Empty
                    .FiscalYear_Prev1 = String.Empty
                    .FiscalYear_Prev2 = String.Empty
                    .VarianceBudget = Decimal.MinValue
                    .VarianceCurrent = Decimal.MinValue
                    .VariancePrev1 = Decimal.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    ''' <summary>
    ''' Holds the instance Empty returns; it is Nothing until Empty is first read.
    ''' </summary>
    Private Shared _empty As TransactionBudget

#End Region

End Class
