' Holds one row of a production guide: an item at an entity for a day of the week and a time
' interval, with its average, projected, sold and stock-required quantities. The DataRow
' constructor fills most fields from like-named columns and uses "", 0 or the DateTime default
' when a value is absent; the remaining properties are set only through their setters. Variance is
' the one derived value and is computed on each read from ActualSold and AvgQty.
Imports RENVATEC.Utilities

Public Class ProductionGuide

    Private _dayOfWeek As String
    Private _interval As String
    ''' <summary>
    ''' _avgQty and _actualSold are the two inputs to Variance; both default to 0, so a row missing
    ''' one of them gives a variance equal to the other value or its negation.
    ''' </summary>
    Private _avgQty As Double = 0
    Private _itemDescription As String
    Private _itemCode As String
    Private _itemUnit As String
    Private _currentDateTime As DateTime
    Private _intervalStart As DateTime
    Private _intervalEnd As DateTime
    Private _nextIntervalQty As Double = 0
    Private _upt As Double = 0
    Private _entityName As String
    Private _sortOrder As Integer = 0
    ''' <summary>
    ''' ReportDisplayType, MpcItemDetailId, TotalProjQty and TotalStockRequiredQty have no column
    ''' read in the DataRow constructor, so they hold their type defaults until a caller assigns
    ''' them.
    ''' </summary>
    Private _reportDisplayType As Byte
    Private _actualSold As Double = 0
    Private _mpcItemDetailId As Long
    ''' <summary>
    ''' Has no initializer, but as a Double it starts at 0, like the quantities above.
    ''' </summary>
    Private _totalProjQty As Double
    Private _totalStockRequiredQty As Double
    Private _stockRequiredQty As Double = 0

    Public Overridable Property DayOfWeek() As String
        Get
            Return Me._dayOfWeek
        End Get
        Set(ByVal value As String)
            Me._dayOfWeek = value
        End Set
    End Property

    Public Overridable Property Interval() As String
        Get
            Return Me._interval
        End Get
        Set(ByVal value As String)
            Me._interval = value
        End Set
    End Property

    Public Overridable Property AvgQty() As Double
        Get
            Return Me._avgQty
        End Get
        Set(ByVal value As Double)
            Me._avgQty = value
        End Set
    End Property

    Public Overridable Property ItemDescription() As String
        Get
            Return Me._itemDescription
        End Get
        Set(ByVal value As String)
            Me._itemDescription = value
        End Set
    End Property

    Public Overridable Property ItemCode() As String
        Get
            Return Me._itemCode
        End Get
        Set(ByVal value As String)
            Me._itemCode = value
        End Set
    End Property

    Public Overridable Property ItemUnit() As String
        Get
            Return Me._itemUnit
        End Get
        Set(ByVal value As String)
            Me._itemUnit = value
        End Set
    End Property

    Public Overridable Property CurrentDateTime() As DateTime
        Get
            Return Me._currentDateTime
        End Get
        Set(ByVal value As DateTime)
            Me._currentDateTime = value
        End Set
    End Property

    Public Overridable Property IntervalStart() As DateTime
        Get
            Return Me._intervalStart
        End Get
        Set(ByVal value As DateTime)
            Me._intervalStart = value
        End Set
    End Property

    Public Overridable Property IntervalEnd() As DateTime
        Get
            Return Me._intervalEnd
        End Get
        Set(ByVal value As DateTime)
            Me._intervalEnd = value
        End Set
    End Property

    Public Overridable Property NextIntervalQty() As Double
        Get
            Return Me._nextIntervalQty
        End Get
        Set(ByVal value As Double)
            Me._nextIntervalQty = value
        End Set
    End Property

    Public Overridable Property UPT() As Double
        Get
            Return Me._upt
        End Get
        Set(ByVal value As Double)
            Me._upt = value
        End Set
    End Property

    Public Overridable Property EntityName() As String
        Get
            Return Me._entityName
        End Get
        Set(ByVal value As String)
            Me._entityName = value
        End Set
    End Property

    Public Overridable Property SortOrder() As Integer
        Get
            Return Me._sortOrder
        End Get
        Set(ByVal value As Integer)
            Me._sortOrder = value
        End Set
    End Property

    Public Overridable Property ReportDisplayType() As Byte
        Get
            Return Me._reportDisplayType
        End Get
        Set(ByVal value As Byte)
            Me._reportDisplayType = value
        End Set
    End Property

    Public Overridable Property ActualSold() As Double
        Get
            Return Me._actualSold
        End Get
        Set(ByVal value As Double)
            Me._actualSold = value
        End Set
    End Property

    Public Overridable Property MpcItemDetailId() As Long
        Get
            Return Me._mpcItemDetailId
        End Get
        Set(ByVal value As Long)
            Me._mpcItemDetailId = value
        End Set
    End Property

    Public Overridable Property TotalProjQty() As Double
        Get
            Return Me._totalProjQty
        End Get
        Set(ByVal value As Double)
            Me._totalProjQty = value
        End Set
    End Property

    Public Overridable Property StockRequiredQty() As Double
        Get
            Return Me._stockRequiredQty
        End Get
        Set(ByVal value As Double)
            Me._stockRequiredQty = value
        End Set
    End Property

    Public Overridable Property TotalStockRequiredQty() As Double
        Get
            Return Me._totalStockRequiredQty
        End Get
        Set(ByVal value As Double)
            Me._totalStockRequiredQty = value
        End Set
    End Property

    ''' <summary>
    ''' Computed on each read and never stored: ActualSold 12 with AvgQty 15 gives -3, and a
    ''' positive result means more was sold than the average.
    ''' </summary>
    Public Overridable ReadOnly Property Variance() As Double
        Get
            Return Me._actualSold - Me._avgQty
        End Get
    End Property

    Public Sub New(ByVal row As DataRow)
        ' The third argument is the fallback passed to MxDataUtility.TryGetValueFromRow; text
        ' fields use "" and numeric fields use 0.
        Me._dayOfWeek = MxDataUtility.TryGetValueFromRow(Of String)(row, "DayOfWeek", "")
        Me._interval = MxDataUtility.TryGetValueFromRow(Of String)(row, "Interval", "")
        Me._avgQty = MxDataUtility.TryGetValueFromRow(Of Double)(row, "AvgQty", 0)
        Me._itemDescription = MxDataUtility.TryGetValueFromRow(Of String)(row, "ItemDescription", "")
        Me._itemCode = MxDataUtility.TryGetValueFromRow(Of String)(row, "ItemCode", "")
        Me._itemUnit = MxDataUtility.TryGetValueFromRow(Of String)(row, "ItemUnit", "")
        ' For a DateTime, Nothing is DateTime.MinValue, so a missing time column reads as that
        ' value rather than as a null.
        Me._currentDateTime = MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "CurrentDateTime", Nothing)
        Me._intervalStart = MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "IntervalStart", Nothing)
        Me._intervalEnd = MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "IntervalEnd", Nothing)
        Me._nextIntervalQty = MxDataUtility.TryGetValueFromRow(Of Double)(row, "NextIntervalQty", 0)
        Me._upt = MxDataUtility.TryGetValueFromRow(Of Double)(row, "UPT", 0)
        Me._entityName = MxDataUtility.TryGetValueFromRow(Of String)(row, "EntityName", "")
        ' SortOrder keeps the value from the row; this class applies no ordering of its own.
        Me._sortOrder = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "SortOrder", 0)
        Me._actualSold = MxDataUtility.TryGetValueFromRow(Of Double)(row, "ActualSold", 0)
        ' The column is named "StockRequired", not "StockRequiredQty" like the property, so
        ' renaming either side means keeping this string in step.
        Me._stockRequiredQty = MxDataUtility.TryGetValueFromRow(Of Double)(row, "StockRequired", 0)
    End Sub

    ''' <summary>
    ''' Leaves every field at its initializer or type default, so strings stay Nothing here, unlike
    ''' the "" the DataRow constructor gives them.
    ''' </summary>
    Public Sub New()
        ' Intentionally left blank
    End Sub

End Class
