Imports Brinofen.Common.Utils
Imports RENVATEC.Utilities

''' <summary>
''' Data Assurance Object
''' </summary>
Public Class DataAssurance
    ''' <summary>
    ''' Entity ID
    ''' </summary>
    Private _entityId As Long

    ''' <summary>
    ''' Entity Name either LBX,Variant or Item name
    ''' </summary>
    Private _entityName As String

    ''' <summary>
    ''' Date and time range
    ''' </summary>
    Private _range As DateTimeRange

    ''' <summary>
    ''' This will have the total sum of Net sales of the entity for the range
    ''' </summary>
    Private _netSales As Decimal

    ''' <summary>
    ''' Validation status of FANE
    ''' </summary>
    Private _validationStatus As Boolean

    ''' <summary>
    '''Entity ID wise net sales 
    ''' </summary>
    Private _childList As List(Of DataAssurance)

    ''' <summary>
    ''' This will hold the date format. Used while exporting data to excel
    ''' </summary>
    Private _dateFormat As String

    ''' <summary>
    ''' Locked or Not locked Period
    ''' </summary>
    Private _lockedPeriod As Boolean

    ''' <summary>
    ''' Data Assurance Results
    ''' </summary>
    Private _assuranceResults As List(Of DataAssuranceResult)

    ''' <summary>
    ''' Gets entity Id
    ''' </summary>
    ''' <value>
    ''' The entity id.
    ''' </value>
    Public Overridable Property EntityId() As Long
        Get
            Return _entityId
        End Get
        Set(ByVal value As Long)
            _entityId = value
        End Set
    End Property

    ''' <summary>
    ''' Gets entity name
    ''' </summary>
    ''' <value>
    ''' Name of the entity.
    ''' </value>
    Public Overridable Property EntityName() As String
        Get
            Return _entityName
        End Get
        Set(ByVal value As String)
            _entityName = value
        End Set
    End Property

    ''' <summary>
    ''' Gets the range.
    ''' </summary>
    ''' <value>
    ''' The range.
    ''' </value>
    Public Overridable Property Range() As DateTimeRange
        Get
            Return _range
        End Get
        Set(ByVal value As DateTimeRange)
            _range = value
        End Set
    End Property

    ''' <summary>
    ''' Gets net sales
    ''' </summary>
    ''' <value>
    ''' Net sales amount.
    ''' </value>
    Public Overridable Property NetSales() As Decimal
        Get
            Return _netSales
        End Get
        Set(ByVal value As Decimal)
            _netSales = value
        End Set
    End Property

    ''' <summary>
    ''' Gets net sales with currency symbol
    ''' </summary>
    ''' <value>
    ''' Net Sales with $ sign.
    ''' </value>
    Public Overridable ReadOnly Property NetSalesDisplay() As String
        Get
            ' Uses the current thread's culture, so the symbol, separators and negative pattern
            ' follow the exporting thread rather than always a dollar sign, e.g. 1234.5 under
            ' en-US gives "$1,234.50".
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentCulture, "{0:C}", _netSales)
        End Get
    End Property

    ''' <summary>
    ''' Gets validation status
    ''' </summary>
    ''' <value>
    ''' If the validation Status passes the return True, else False.
    ''' </value>
    Public Overridable Property ValidationStatus() As Boolean
        Get
            Return _validationStatus
        End Get
        Set(ByVal value As Boolean)
            _validationStatus = value
        End Set
    End Property

    ''' <summary>
    ''' Gets if the data assurance is valid. If it is, return Y. Else If the needs more action, return N
    ''' </summary>
    ''' <value>
    '''  If Valid, return Y. Else If the needs more action, return N
    ''' </value>
    Public Overridable ReadOnly Property ValidationStatusDisplay() As String
        Get
            ' Only two outputs exist, so any failed or unset status shows as "N".
            If Not _validationStatus Then
                Return "N"
            End If
            Return "Y"
        End Get
    End Property

    ''' <summary>
    ''' Gets the child list.
    ''' </summary>
    ''' <value>
    ''' The child list.
    ''' </value>
    Public Overridable Property ChildList() As List(Of DataAssurance)
        Get
            ' Unlike AssuranceResults, this list is not created on demand and stays Nothing until
            ' set, so callers must check it before adding children.
            Return _childList
        End Get
        Set(ByVal value As List(Of DataAssurance))
            _childList = value
        End Set
    End Property

    ''' <summary>
    ''' Gets calculates total net sales from child list.
    ''' </summary>
    ''' <value>
    ''' The Gets calculates net sales from child list.
    ''' </value>
    Public ReadOnly Property TotalNetSales() As Decimal
        Get
            ' Sums each child's NetSales and ignores this record's own _netSales. A missing or
            ' empty child list gives 0, and the sum is recomputed on every read, e.g. children of
            ' 10.50 and 4.25 give 14.75.
            Return If(_childList Is Nothing OrElse _childList.Count = 0, 0D, _childList.Sum(Function(x) x.NetSales))
        End Get

    End Property

    ''' <summary>
    ''' Gets the date format.
    ''' </summary>
    ''' <value>
    ''' The date format.
    ''' </value>
    Public Overridable Property DateFormat() As String
        Get
            Return _dateFormat
        End Get
        Set(ByVal value As String)
            _dateFormat = value
        End Set
    End Property

    ''' <summary>
    ''' Gets the assurance results.
    ''' </summary>
    ''' <value>
    ''' The assurance results.
    ''' </value>
    Public Property AssuranceResults() As List(Of DataAssuranceResult)
        Get
            ' Created on first read so callers can add results without a null check. Setting
            ' Nothing is allowed, and the next read replaces it with a new empty list.
            If _assuranceResults Is Nothing Then
                _assuranceResults = New List(Of DataAssuranceResult)
            End If
            Return _assuranceResults
        End Get
        Set(ByVal value As List(Of DataAssuranceResult))
            _assuranceResults = value
        End Set
    End Property

    ''' <summary>
    ''' Gens dispaly date
    ''' </summary>
    ''' <value>
    ''' Dispaly date.
    ''' </value>
    Public ReadOnly Property DisplayDate() As String
        Get
            ' DayOfWeek is formatted as its enum name, so the weekday is always English whatever
            ' the date format or culture, e.g. "Monday " followed by the formatted start date.
            Return String.Format("{0} {1}", Me.Range.Start.DayOfWeek, Format(Me.Range.Start, Me.DateFormat))
        End Get
    End Property

    ''' <summary>
    ''' Gets the range start
    ''' </summary>
    ''' <value>
    ''' The range start.
    ''' </value>
    Public ReadOnly Property RangeStart() As String
        Get
            ' A Nothing or empty DateFormat makes ToString fall back to the culture's general date
            ' and time pattern.
            Return Me.Range.Start.ToString(Me.DateFormat)
        End Get
    End Property

    ''' <summary>
    ''' Gets the range end
    ''' </summary>
    ''' <value>
    ''' The range end.
    ''' </value>
    Public ReadOnly Property RangeEnd() As String
        Get
            Return Me.Range.End.ToString(Me.DateFormat)
        End Get
    End Property

    ''' <summary>
    ''' Gets the locked period.
    ''' </summary>
    ''' <value>
    ''' The locked period.
    ''' </value>
    Public Property LockedPeriod() As Boolean
        Get
            Return _lockedPeriod
        End Get
        Set(ByVal value As Boolean)
            _lockedPeriod = value
        End Set
    End Property

    ''' <summary>
    ''' Initializes a new instance of the <see cref="DataAssurance" /> class.
    ''' </summary>
    ''' <param name="entityId">Entity Id</param>
    ''' <param name="entityName">Entity Name</param>
    ''' <param name="tradingDate">The trading date.</param>
    Public Sub New(ByVal entityId As Long, ByVal entityName As String, ByVal tradingDate As Date)
        _entityId = entityId
        _entityName = entityName
        ' A single trading date becomes a range whose start and end are the same value, including
        ' its time part.
        _range = New DateTimeRange(tradingDate, tradingDate)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="DataAssurance" /> class.
    ''' </summary>
    ''' <param name="entityId">Entity Id</param>
    ''' <param name="entityName">Entity Name</param>
    ''' <param name="range">The range.</param>
    Public Sub New(ByVal entityId As Long, ByVal entityName As String, ByVal range As DateTimeRange)
        _entityId = entityId
        _entityName = entityName
        _range = range
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="DataAssurance" /> class.
    ''' Default constructor when no args are needed.
    ''' </summary>
    Public Sub New()
        'Nothing to do
    End Sub

    Public Enum InventoryGroupEnum
        <EnumDescription("Group")> Group = 0
        <EnumDescription("SubGroup")> SubGroup = 1
    End Enum

End Class
