' Maps one table row of per-day period data into a serializable business object with eighteen
' typed properties, plus a list type that holds many of them. Fields are filled in one of four
' ways: from explicit values, from a DataRow, from the current record of an IDataReader, or from
' an IDictionary. Each of the last three supplies a fallback per field: MinValue for numbers,
' DATETIME_NULL for dates, and Nothing or String.Empty for strings. Every property setter clears
' the cached _items dictionary, so Items is rebuilt from the current fields the next time it is
' read. PeriodDayList builds instances from a reader or table and exposes them again as a data
' reader described by ReaderPropertyInformation.
Imports System.Collections.Generic
Imports System.Reflection

#Region " Table-Specific Business Object Class "
''' <summary>
''' PeriodDay Class
''' </summary>
<System.Serializable()> _
Public Class PeriodDay
    Inherits Brinofen.BusinessObjects.MxBusinessObject

#Region " Property Declarations "
    '''<summary>
    ''' 
    '''</summary>
    '''<remarks>
    ''' Data Type: BIGINT
    '''</remarks>
    Public Overridable Property PeriodDayID() As Long
        Get
            Return _periodDayID
        End Get
        Set(ByVal value As Long)
            _periodDayID = value
            ' Clearing the cached Items dictionary forces the next Items read to rebuild it from
            ' the fields. Every setter in this class does the same. A new or changed setter that
            ' skipped this step would let Items keep returning the old value.
            _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Backing fields are read directly by Items and the constructors, so any renamed or added
    ''' field must be mirrored in Items, Empty, PropertyInformation and all four filling
    ''' constructors.
    ''' </summary>
    Private _periodDayID As Long

    '''<summary>
    ''' 
    '''</summary>
    '''<remarks>
    ''' Data Type: NVARCHAR(8)
    '''</remarks>
    Public Overridable Property sFiscalYear() As String
        Get
            Return _sFiscalYear
        End Get
        Set(ByVal value As String)
            _sFiscalYear = value
            _items = Nothing
        End Set
    End Property
    Private _sFiscalYear As String

    '''<summary>
    ''' 
    '''</summary>
    '''<remarks>
    ''' Data Type: FLOAT
    '''</remarks>
    Public Overridable Property iDetail_num() As Double
        Get
            Return _iDetail_num
        End Get
        Set(ByVal value As Double)
            _iDetail_num = value
            _items = Nothing
        End Set
    End Property
    Private _iDetail_num As Double

    '''<summary>
    ''' 
    '''</summary>
    '''<remarks>
    ''' Data Type: DATETIME
    '''</remarks>
    Public Overridable Property iPeriodBegin_dt() As DateTime
        Get
            Return _iPeriodBegin_dt
        End Get
        Set(ByVal value As DateTime)
            _iPeriodBegin_dt = value
            _items = Nothing
        End Set
    End Property
    Private _iPeriodBegin_dt As DateTime

    '''<summary>
    ''' 
    '''</summary>
    '''<remarks>
    ''' Data Type: DATETIME
    '''</remarks>
    Public Overridable Property iPeriodEnd_dt() As DateTime
        Get
            Return _iPeriodEnd_dt
        End Get
        Set(ByVal value As DateTime)
            _iPeriodEnd_dt = value
            _items = Nothing
        End Set
    End Property
    Private _iPeriodEnd_dt As DateTime

    '''<summary>
    ''' 
    '''</summary>
    '''<remarks>
    ''' Data Type: FLOAT
    '''</remarks>
    Public Overridable Property iPeriod_typ() As Double
        Get
            Return _iPeriod_typ
        End Get
        Set(ByVal value As Double)
            _iPeriod_typ = value
            _items = Nothing
        End Set
    End Property
    Private _iPeriod_typ As Double

    '''<summary>
    ''' 
    '''</summary>
    '''<remarks>
    ''' Data Type: NVARCHAR(30)
    '''</remarks>
    Public Overridable Property sPeriod_nam() As String
        Get
            Return _sPeriod_nam
        End Get
        Set(ByVal value As String)
            _sPeriod_nam = value
            _items = Nothing
        End Set
    End Property
    Private _sPeriod_nam As String

    '''<summary>
    ''' 
    '''</summary>
    '''<remarks>
    ''' Data Type: FLOAT
    '''</remarks>
    Public Overridable Property iQuarter() As Double
        Get
            Return _iQuarter
        End Get
        Set(ByVal value As Double)
            _iQuarter = value
            _items = Nothing
        End Set
    End Property
    Private _iQuarter As Double

    '''<summary>
    ''' 
    '''</summary>
    '''<remarks>
    ''' Data Type: FLOAT
    '''</remarks>
    Public Overridable Property iQuarter_typ() As Double
        Get
            Return _iQuarter_typ
        End Get
        Set(ByVal value As Double)
            _iQuarter_typ = value
            _items = Nothing
        End Set
    End Property
    Private _iQuarter_typ As Double

    '''<summary>
    ''' 
    '''</summary>
    '''<remarks>
    ''' Data Type: FLOAT
    '''</remarks>
    Public Overridable Property iStatus_typ() As Double
        Get
            Return _iStatus_typ
        End Get
        Set(ByVal value As Double)
            _iStatus_typ = value
            _items = Nothing
        End Set
    End Property
    Private _iStatus_typ As Double

    '''<summary>
    ''' 
    '''</summary>
    '''<remarks>
    ''' Data Type: INT
    '''</remarks>
    Public Overridable Property PeriodNo() As Integer
        Get
            Return _periodNo
        End Get
        Set(ByVal value As Integer)
            _periodNo = value
            _items = Nothing
        End Set
    End Property
    Private _periodNo As Integer

    '''<summary>
    ''' 
    '''</summary>
    '''<remarks>
    ''' Data Type: NVARCHAR(10)
    '''</remarks>
    Public Overridable Property MonthName() As String
        Get
            Return _monthName
        End Get
        Set(ByVal value As String)
            _monthName = value
            _items = Nothing
        End Set
    End Property
    Private _monthName As String

    '''<summary>
    ''' 
    '''</summary>
    '''<remarks>
    ''' Data Type: INT
    '''</remarks>
    Public Overridable Property MonthNo() As Integer
        Get
            Return _monthNo
        End Get
        Set(ByVal value As Integer)
            _monthNo = value
            _items = Nothing
        End Set
    End Property
    Private _monthNo As Integer

    '''<summary>
    ''' 
    '''</summary>
    '''<remarks>
    ''' Data Type: BIGINT
    '''</remarks>
    Public Overridable Property SequenceCode() As Long
        Get
            Return _sequenceCode
        End Get
        Set(ByVal value As Long)
            _sequenceCode = value
            _items = Nothing
        End Set
    End Property
    Private _sequenceCode As Long

    '''<summary>
    ''' 
    '''</summary>
    '''<remarks>
    ''' Data Type: NVARCHAR(20)
    '''</remarks>
    Public Overridable Property WeekOfMonth() As String
        Get
            Return _weekOfMonth
        End Get
        Set(ByVal value As String)
            _weekOfMonth = value
            _items = Nothing
        End Set
    End Property
    Private _weekOfMonth As String

    '''<summary>
    ''' 
    '''</summary>
    '''<remarks>
    ''' Data Type: DATETIME
    '''</remarks>
    Public Overridable Property DayDate() As DateTime
        Get
            Return _dayDate
        End Get
        Set(ByVal value As DateTime)
            _dayDate = value
            _items = Nothing
        End Set
    End Property
    Private _dayDate As DateTime

    '''<summary>
    ''' 
    '''</summary>
    '''<remarks>
    ''' Data Type: NTEXT
    '''</remarks>
    Public Overridable Property DayName() As String
        Get
            Return _dayName
        End Get
        Set(ByVal value As String)
            _dayName = value
            _items = Nothing
        End Set
    End Property
    Private _dayName As String

    '''<summary>
    ''' 
    '''</summary>
    '''<remarks>
    ''' Data Type: NTEXT
    '''</remarks>
    Public Overridable Property CalendarMonth() As String
        Get
            Return _calendarMonth
        End Get
        Set(ByVal value As String)
            _calendarMonth = value
            _items = Nothing
        End Set
    End Property
    Private _calendarMonth As String

#End Region

#Region " Constructor Implementations "
    '''<summary>
    ''' Initializes a new instance of the <see cref="PeriodDay">PeriodDay</see> class.
    '''</summary>
    Public Sub New()
    End Sub

    '''<summary>
    ''' Initialiezs a new instance of the <see cref="PeriodDay">PeriodDay</see> class.
    '''</summary>
    Public Sub New(ByVal periodDayID As Long, ByVal sFiscalYear As String, ByVal iDetail_num As Double, ByVal iPeriodBegin_dt As DateTime, ByVal iPeriodEnd_dt As DateTime, ByVal iPeriod_typ As Double, ByVal sPeriod_nam As String, ByVal iQuarter As Double, ByVal iQuarter_typ As Double, ByVal iStatus_typ As Double, ByVal periodNo As Integer, ByVal monthName As String, ByVal monthNo As Integer, ByVal sequenceCode As Long, ByVal weekOfMonth As String, ByVal dayDate As DateTime, ByVal dayName As String, ByVal calendarMonth As String)
        ' Fields are assigned directly rather than through the setters. That is enough here
        ' because _items is still Nothing in a new instance, so the first Items read builds from
        ' these values.
        _periodDayID = periodDayID
        _sFiscalYear = sFiscalYear
        _iDetail_num = iDetail_num
        _iPeriodBegin_dt = iPeriodBegin_dt
        _iPeriodEnd_dt = iPeriodEnd_dt
        _iPeriod_typ = iPeriod_typ
        _sPeriod_nam = sPeriod_nam
        _iQuarter = iQuarter
        _iQuarter_typ = iQuarter_typ
        _iStatus_typ = iStatus_typ
        _periodNo = periodNo
        _monthName = monthName
        _monthNo = monthNo
        _sequenceCode = sequenceCode
        _weekOfMonth = weekOfMonth
        _dayDate = dayDate
        _dayName = dayName
        _calendarMonth = calendarMonth
    End Sub

    '''<summary>
    ''' Initialiezs a new instance of the <see cref="PeriodDay">PeriodDay</see> class.
    '''</summary>
    Public Sub New(ByVal row As System.Data.DataRow)
        ' Column names must match the strings here exactly. Each read passes its own fallback:
        ' Long.MinValue, Double.MinValue or Integer.MinValue for numbers, DATETIME_NULL for dates,
        ' and Nothing for strings. The numeric and date fallbacks are the same sentinels that
        ' Empty uses.
        _periodDayID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Long)(row, "PeriodDayID", Long.MinValue)
        _sFiscalYear = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of String)(row, "sFiscalYear", Nothing)
        _iDetail_num = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Double)(row, "iDetail_num", Double.MinValue)
        _iPeriodBegin_dt = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "iPeriodBegin_dt", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _iPeriodEnd_dt = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "iPeriodEnd_dt", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _iPeriod_typ = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Double)(row, "iPeriod_typ", Double.MinValue)
        _sPeriod_nam = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of String)(row, "sPeriod_nam", Nothing)
        _iQuarter = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Double)(row, "iQuarter", Double.MinValue)
        _iQuarter_typ = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Double)(row, "iQuarter_typ", Double.MinValue)
        _iStatus_typ = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Double)(row, "iStatus_typ", Double.MinValue)
        _periodNo = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Integer)(row, "PeriodNo", Integer.MinValue)
        _monthName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of String)(row, "MonthName", Nothing)
        _monthNo = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Integer)(row, "MonthNo", Integer.MinValue)
        _sequenceCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Long)(row, "SequenceCode", Long.MinValue)
        _weekOfMonth = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of String)(row, "WeekOfMonth", Nothing)
        _dayDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "DayDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _dayName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of String)(row, "DayName", Nothing)
        _calendarMonth = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of String)(row, "CalendarMonth", Nothing)
    End Sub

    '''<summary>
    ''' Initializes a new instance of the <see cref="PeriodDay">PeriodDay</see> class.
    '''</summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Reads only the record the reader is already positioned on. This constructor never calls
        ' Read, so the caller must have advanced the reader first; PeriodDayList does that in its
        ' loop. Strings fall back to Nothing, as in the DataRow constructor.
        _periodDayID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "PeriodDayID", Long.MinValue)
        _sFiscalYear = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "sFiscalYear", Nothing)
        _iDetail_num = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "iDetail_num", Double.MinValue)
        _iPeriodBegin_dt = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "iPeriodBegin_dt", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _iPeriodEnd_dt = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "iPeriodEnd_dt", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _iPeriod_typ = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "iPeriod_typ", Double.MinValue)
        _sPeriod_nam = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "sPeriod_nam", Nothing)
        _iQuarter = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "iQuarter", Double.MinValue)
        _iQuarter_typ = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "iQuarter_typ", Double.MinValue)
        _iStatus_typ = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "iStatus_typ", Double.MinValue)
        _periodNo = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "PeriodNo", Integer.MinValue)
        _monthName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "MonthName", Nothing)
        _monthNo = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "MonthNo", Integer.MinValue)
        _sequenceCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "SequenceCode", Long.MinValue)
        _weekOfMonth = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "WeekOfMonth", Nothing)
        _dayDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "DayDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _dayName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "DayName", Nothing)
        _calendarMonth = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "CalendarMonth", Nothing)
        ' With the default True, the reader is closed after one record, so a caller that wants to
        ' read more records must pass False. PeriodDayList does this and closes the reader itself.
        If closeAfterRead Then reader.Close()
    End Sub

    '''<summary>
    ''' Initializes a new instance of the <see cref="PeriodDay">PeriodDay</see> class.
    '''</summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        ' Unlike the DataRow and reader constructors, string fields here fall back to String.Empty
        ' rather than Nothing. This matches Empty, but the same missing value can therefore arrive
        ' as Nothing or as an empty string depending on which constructor built the object.
        _periodDayID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "PeriodDayID", Long.MinValue)
        _sFiscalYear = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "sFiscalYear", String.Empty)
        _iDetail_num = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "iDetail_num", Double.MinValue)
        _iPeriodBegin_dt = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "iPeriodBegin_dt", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _iPeriodEnd_dt = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "iPeriodEnd_dt", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _iPeriod_typ = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "iPeriod_typ", Double.MinValue)
        _sPeriod_nam = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "sPeriod_nam", String.Empty)
        _iQuarter = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "iQuarter", Double.MinValue)
        _iQuarter_typ = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "iQuarter_typ", Double.MinValue)
        _iStatus_typ = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "iStatus_typ", Double.MinValue)
        _periodNo = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "PeriodNo", Integer.MinValue)
        _monthName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "MonthName", String.Empty)
        _monthNo = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "MonthNo", Integer.MinValue)
        _sequenceCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "SequenceCode", Long.MinValue)
        _weekOfMonth = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "WeekOfMonth", String.Empty)
        _dayDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "DayDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _dayName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "DayName", String.Empty)
        _calendarMonth = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "CalendarMonth", String.Empty)
    End Sub

#End Region

#Region " Custom Properties "
    ''' <summary>
    ''' Lazily built snapshot of field values keyed by property name. It is reset to Nothing by
    ''' every setter and rebuilt on demand by Items.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Excluded from XML serialization because the dictionary is derived entirely from the fields
    ''' and can be rebuilt after deserialization.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Builds the dictionary only when no cached one exists, adding one entry per field
            ' under its property name and in the same order as PropertyInformation. Value-type
            ' fields are boxed when added, so assigning to an entry in the returned dictionary
            ' does not change the field. Such an edit stays visible through Items only until the
            ' next setter call discards the dictionary.
            If (_items Is Nothing) Then
                _items = New Dictionary(Of String, Object)
                _items.Add("PeriodDayID", _periodDayID)
                _items.Add("sFiscalYear", _sFiscalYear)
                _items.Add("iDetail_num", _iDetail_num)
                _items.Add("iPeriodBegin_dt", _iPeriodBegin_dt)
                _items.Add("iPeriodEnd_dt", _iPeriodEnd_dt)
                _items.Add("iPeriod_typ", _iPeriod_typ)
                _items.Add("sPeriod_nam", _sPeriod_nam)
                _items.Add("iQuarter", _iQuarter)
                _items.Add("iQuarter_typ", _iQuarter_typ)
                _items.Add("iStatus_typ", _iStatus_typ)
                _items.Add("PeriodNo", _periodNo)
                _items.Add("MonthName", _monthName)
                _items.Add("MonthNo", _monthNo)
                _items.Add("SequenceCode", _sequenceCode)
                _items.Add("WeekOfMonth", _weekOfMonth)
                _items.Add("DayDate", _dayDate)
                _items.Add("DayName", _dayName)
                _items.Add("CalendarMonth", _calendarMonth)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Iterator and MetaData Access "
    ''' <summary>
    ''' Shared cache for the Empty instance; it starts as Nothing and is filled on first access.
    ''' </summary>
    Private Shared _empty As PeriodDay

    Public Shared ReadOnly Property Empty() As PeriodDay
        Get
            ' The instance is created on the first call and the same object is returned
            ' afterwards. Because every caller receives that one object, a change made through its
            ' setters is seen by all later callers of Empty.
            If (_empty Is Nothing) Then
                Dim emptyInstance As New PeriodDay
                With emptyInstance
                    ' Unlike the constructors, this uses the setters; each one clears _items on
                    ' the new instance, which is harmless because nothing has been cached yet.
                    .PeriodDayID = Long.MinValue
                    ' Strings use String.Empty here, matching the dictionary constructor but not
                    ' the DataRow and reader constructors, which fall back to Nothing.
                    .sFiscalYear = String.Empty
                    .iDetail_num = Double.MinValue
                    .iPeriodBegin_dt = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .iPeriodEnd_dt = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .iPeriod_typ = Double.MinValue
                    .sPeriod_nam = String.Empty
                    .iQuarter = Double.MinValue
                    .iQuarter_typ = Double.MinValue
                    .iStatus_typ = Double.MinValue
                    .PeriodNo = Integer.MinValue
                    .MonthName = String.Empty
                    .MonthNo = Integer.MinValue
                    .SequenceCode = Long.MinValue
                    .WeekOfMonth = String.Empty
                    .DayDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .DayName = String.Empty
                    .CalendarMonth = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on each call by looking up each property by name through reflection.
    ''' Type.GetProperty returns Nothing for a name it cannot find, so renaming a property without
    ''' updating the matching string here would add Nothing to the collection instead of failing.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim propInfo As New RENVATEC.Utilities.PropertyInfoCollection()
        With GetType(PeriodDay)
            propInfo.Add(.GetProperty("PeriodDayID"))
            propInfo.Add(.GetProperty("sFiscalYear"))
            propInfo.Add(.GetProperty("iDetail_num"))
            propInfo.Add(.GetProperty("iPeriodBegin_dt"))
            propInfo.Add(.GetProperty("iPeriodEnd_dt"))
            propInfo.Add(.GetProperty("iPeriod_typ"))
            propInfo.Add(.GetProperty("sPeriod_nam"))
            propInfo.Add(.GetProperty("iQuarter"))
            propInfo.Add(.GetProperty("iQuarter_typ"))
            propInfo.Add(.GetProperty("iStatus_typ"))
            propInfo.Add(.GetProperty("PeriodNo"))
            propInfo.Add(.GetProperty("MonthName"))
            propInfo.Add(.GetProperty("MonthNo"))
            propInfo.Add(.GetProperty("SequenceCode"))
            propInfo.Add(.GetProperty("WeekOfMonth"))
            propInfo.Add(.GetProperty("DayDate"))
            propInfo.Add(.GetProperty("DayName"))
            propInfo.Add(.GetProperty("CalendarMonth"))
        End With
        Return propInfo
    End Function

    ''' <summary>
    ''' CreateReader in PeriodDayList passes this to MxBusinessObjectDataReader, so the reader it
    ''' returns is described by the same eighteen properties as PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' The reader doesn't return everything - so, just return the same
        Return PropertyInformation()
    End Function

#End Region

End Class
#End Region

#Region " Table-Specific BusinessObjectList Class "
'''<summary>
''' PeriodDayList Class
'''</summary>
<System.Serializable()> _
Public Class PeriodDayList
    Inherits System.Collections.Generic.List(Of PeriodDay)

    '''<summary>
    ''' Creates a new <see cref="PeriodDayList">PeriodDayList</see> instance.
    '''</summary>
    Public Sub New()
    End Sub

    '''<summary>
    ''' Creates a new <see cref="PeriodDayList">PeriodDayList</see> instance.
    '''</summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Each record is built with closeAfterRead False so the PeriodDay constructor does not
        ' close the reader between Read calls. The Finally block then runs even if a constructor
        ' throws partway through, so closing is still honoured. A reader with no records yields an
        ' empty list.
        Try
            While reader.Read
                Me.Add(New PeriodDay(reader, False))
            End While
        Finally
            ' The IsClosed check avoids a second Close on a reader that is already closed. With
            ' closeAfterRead False the reader is left open and remains the caller's to close.
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    '''<summary>
    ''' Creates a new <see cref="PeriodDayList">PeriodDayList</see> instance.
    '''</summary>
    Public Sub New(ByVal table As DataTable)
        ' Adds one PeriodDay per row in table order, using the DataRow constructor. No closing is
        ' needed because a DataTable holds no open connection.
        Dim row As DataRow
        For Each row In table.Rows
            Me.Add(New PeriodDay(row))
        Next
    End Sub

    ''' <summary>
    ''' ToArray yields a PeriodDay array, which VB array covariance lets the List constructor take
    ''' as MxBusinessObject items. The new list holds the same object references, so adding or
    ''' removing entries in it leaves this list unchanged, while property changes on its items are
    ''' shared.
    ''' </summary>
    Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of MxBusinessObject)
        Return New System.Collections.Generic.List(Of MxBusinessObject)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Wraps this list in a data reader whose columns come from
    ''' PeriodDay.ReaderPropertyInformation. The list itself is passed, so the reader sees whatever
    ''' the list contains when it is consumed.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of PeriodDay)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of PeriodDay)(Me, PeriodDay.ReaderPropertyInformation)
    End Function

End Class
#End Region
