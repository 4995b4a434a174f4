' Represents one fiscal period record: fiscal year, begin and end dates, period, quarter and
' status codes, month and week fields, and totals. It can be built from explicit values, a
' DataRow, an IDataReader or an IDictionary, and the last three read the same sixteen column or
' key names. Every setter clears the cached _items dictionary, so the next read of Items rebuilds
' it from the current field values. Read-only properties format the begin and end dates as
' short-date text for display. Empty supplies one shared instance filled with sentinel values: the
' MinValue of each numeric type, String.Empty and MxConstants.DATETIME_NULL.
Imports System.Collections.Generic
Imports System.Data
Imports Brinofen.Common.Core.MessageNotifier
Imports Brinofen.XsltExports.BusinessObjects
Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.MxDataUtility
Imports System.Collections

<Serializable()> Public Class Period
	Inherits MxBusinessObject

	Private _sFiscalYear As String
	Private _iDetail_num As Double
	Private _iPeriodBegin_dt As System.DateTime
	Private _iPeriodEnd_dt As System.DateTime
	Private _iPeriod_typ As Double
	Private _sPeriod_nam As String
	Private _iQuarter As Double
	Private _iQuarter_typ As Double
	Private _iStatus_typ As Double
	Private _periodNo As Integer
	Private _monthName As String
	Private _monthNo As Integer
	Private _sequenceCode As Long
	Private _weekOfMonth As String
	Private _iTotalPeriods As Double
	Private _iFirstMonth As Double
	''' <summary>
	''' Lazily built name-to-value snapshot of all sixteen fields; Nothing means it must be rebuilt,
	''' and every setter resets it to Nothing.
	''' </summary>
	Private _items As System.Collections.Generic.Dictionary(Of String, Object)

	''' <summary>
	''' Joins MonthName with both dates in the current culture's short-date pattern, giving text of
	''' the form "March: &lt;begin&gt; - &lt;end&gt;"; a Nothing MonthName leaves the part before
	''' the colon empty.
	''' </summary>
	Public ReadOnly Property MonthNameAndSpan() As String
		Get
			Return String.Format("{0}: {1:d} - {2:d}", MonthName, iPeriodBegin_dt, iPeriodEnd_dt)
		End Get
	End Property

	''' <summary>
	''' Uses the culture's "d" short-date pattern; a DATETIME_NULL begin date is formatted like any
	''' other date, not as blank text.
	''' </summary>
	Public ReadOnly Property PeriodBegin() As String
		Get
			Return iPeriodBegin_dt.ToString("d")
		End Get
	End Property

	Public ReadOnly Property PeriodEnd() As String
		Get
			Return iPeriodEnd_dt.ToString("d")
		End Get
	End Property

	Public Property sFiscalYear() As String
		Get
			Return _sFiscalYear
		End Get
		Set(ByVal value As String)
			_sFiscalYear = value
			' Like every setter in this class, dropping _items after storing the value keeps Items
			' from returning a stale snapshot.
			_items = Nothing
		End Set
	End Property

	Public Property iDetail_num() As Double
		Get
			Return _iDetail_num
		End Get
		Set(ByVal value As Double)
			_iDetail_num = value
			_items = Nothing
		End Set
	End Property

	Public Property iPeriodBegin_dt() As System.DateTime
		Get
			Return _iPeriodBegin_dt
		End Get
		Set(ByVal value As System.DateTime)
			_iPeriodBegin_dt = value
			_items = Nothing
		End Set
	End Property

	Public Property iPeriodEnd_dt() As System.DateTime
		Get
			Return _iPeriodEnd_dt
		End Get
		Set(ByVal value As System.DateTime)
			_iPeriodEnd_dt = value
			_items = Nothing
		End Set
	End Property

	Public Property iPeriod_typ() As Double
		Get
			Return _iPeriod_typ
		End Get
		Set(ByVal value As Double)
			_iPeriod_typ = value
			_items = Nothing
		End Set
	End Property

	Public Property sPeriod_nam() As String
		Get
			Return _sPeriod_nam
		End Get
		Set(ByVal value As String)
			_sPeriod_nam = value
			_items = Nothing
		End Set
	End Property

	Public Property iQuarter() As Double
		Get
			Return _iQuarter
		End Get
		Set(ByVal value As Double)
			_iQuarter = value
			_items = Nothing
		End Set
	End Property

	Public Property iQuarter_typ() As Double
		Get
			Return _iQuarter_typ
		End Get
		Set(ByVal value As Double)
			_iQuarter_typ = value
			_items = Nothing
		End Set
	End Property

	Public Property iStatus_typ() As Double
		Get
			Return _iStatus_typ
		End Get
		Set(ByVal value As Double)
			_iStatus_typ = value
			_items = Nothing
		End Set
	End Property

	Public Property PeriodNo() As Integer
		Get
			Return _periodNo
		End Get
		Set(ByVal value As Integer)
			_periodNo = value
			_items = Nothing
		End Set
	End Property

	Public Property MonthName() As String
		Get
			Return _monthName
		End Get
		Set(ByVal value As String)
			_monthName = value
			_items = Nothing
		End Set
	End Property

	Public Property MonthNo() As Integer
		Get
			Return _monthNo
		End Get
		Set(ByVal value As Integer)
			_monthNo = value
			_items = Nothing
		End Set
	End Property

	Public Property SequenceCode() As Long
		Get
			Return _sequenceCode
		End Get
		Set(ByVal value As Long)
			_sequenceCode = value
			_items = Nothing
		End Set
	End Property

	Public Property WeekOfMonth() As String
		Get
			Return _weekOfMonth
		End Get
		Set(ByVal value As String)
			_weekOfMonth = value
			_items = Nothing
		End Set
	End Property

	Public Property iTotalPeriods() As Double
		Get
			Return _iTotalPeriods
		End Get
		Set(ByVal value As Double)
			_iTotalPeriods = value
			_items = Nothing
		End Set
	End Property

	Public Property iFirstMonth() As Double
		Get
			Return _iFirstMonth
		End Get
		Set(ByVal value As Double)
			_iFirstMonth = value
			_items = Nothing
		End Set
	End Property

	Public Sub New()
	End Sub

	''' <summary>
	''' Assigns the fields directly instead of through the setters; _items is still Nothing here, so
	''' there is no cache to clear.
	''' </summary>
	Public Sub New( _
	 ByVal sFiscalYear As String, _
	 ByVal iDetail_num As Double, _
	 ByVal iPeriodBegin_dt As DateTime, _
	 ByVal iPeriodEnd_dt As DateTime, _
	 ByVal iPeriod_typ As Double, _
	 ByVal sPeriod_nam As String, _
	 ByVal iQuarter As Double, _
	 ByVal iQuarter_typ As Double, _
	 ByVal iStatus_typ As Double, _
	 ByVal periodNo As Integer, _
	 ByVal monthName As String, _
	 ByVal monthNo As Integer, _
	 ByVal sequenceCode As Long, _
	 ByVal weekOfMonth As String, _
	 ByVal iTotalPeriods As Double, _
	 ByVal iFirstMonth As Double)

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
		_iTotalPeriods = iTotalPeriods
		_iFirstMonth = iFirstMonth
	End Sub

	''' <summary>
	''' Fetches each column with TryGetValueFromRow, passing a per-type default as the third
	''' argument: Nothing for the four strings, the type's MinValue for numbers and
	''' MxConstants.DATETIME_NULL for both dates. The string default here is Nothing, while Empty
	''' and the dictionary constructor use String.Empty, so a row-built instance and Empty can
	''' differ in their string fields.
	''' </summary>
	Public Sub New(ByVal row As DataRow)
		_sFiscalYear = TryGetValueFromRow(Of String)(row, "sFiscalYear", Nothing)
		_iDetail_num = TryGetValueFromRow(Of Double)(row, "iDetail_num", Double.MinValue)
		_iPeriodBegin_dt = TryGetValueFromRow(Of DateTime)(row, "iPeriodBegin_dt", MxConstants.DATETIME_NULL)
		_iPeriodEnd_dt = TryGetValueFromRow(Of DateTime)(row, "iPeriodEnd_dt", MxConstants.DATETIME_NULL)
		_iPeriod_typ = TryGetValueFromRow(Of Double)(row, "iPeriod_typ", Double.MinValue)
		_sPeriod_nam = TryGetValueFromRow(Of String)(row, "sPeriod_nam", Nothing)
		_iQuarter = TryGetValueFromRow(Of Double)(row, "iQuarter", Double.MinValue)
		_iQuarter_typ = TryGetValueFromRow(Of Double)(row, "iQuarter_typ", Double.MinValue)
		_iStatus_typ = TryGetValueFromRow(Of Double)(row, "iStatus_typ", Double.MinValue)
		_periodNo = TryGetValueFromRow(Of Integer)(row, "PeriodNo", Integer.MinValue)
		_monthName = TryGetValueFromRow(Of String)(row, "MonthName", Nothing)
		_monthNo = TryGetValueFromRow(Of Integer)(row, "MonthNo", Integer.MinValue)
		_sequenceCode = TryGetValueFromRow(Of Long)(row, "SequenceCode", Long.MinValue)
		_weekOfMonth = TryGetValueFromRow(Of String)(row, "WeekOfMonth", Nothing)
		_iTotalPeriods = TryGetValueFromRow(Of Double)(row, "iTotalPeriods", Double.MinValue)
		_iFirstMonth = TryGetValueFromRow(Of Double)(row, "iFirstMonth", Double.MinValue)
	End Sub

	''' <summary>
	''' Reads the reader's current record, using the same per-type defaults as the DataRow
	''' constructor. closeAfterRead defaults to True, so a caller that builds several Periods from
	''' one reader must pass False, or the reader is closed after the first one.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		_sFiscalYear = TryGetValueFromReader(Of String)(reader, "sFiscalYear", Nothing)
		_iDetail_num = TryGetValueFromReader(Of Double)(reader, "iDetail_num", Double.MinValue)
		_iPeriodBegin_dt = TryGetValueFromReader(Of DateTime)(reader, "iPeriodBegin_dt", MxConstants.DATETIME_NULL)
		_iPeriodEnd_dt = TryGetValueFromReader(Of DateTime)(reader, "iPeriodEnd_dt", MxConstants.DATETIME_NULL)
		_iPeriod_typ = TryGetValueFromReader(Of Double)(reader, "iPeriod_typ", Double.MinValue)
		_sPeriod_nam = TryGetValueFromReader(Of String)(reader, "sPeriod_nam", Nothing)
		_iQuarter = TryGetValueFromReader(Of Double)(reader, "iQuarter", Double.MinValue)
		_iQuarter_typ = TryGetValueFromReader(Of Double)(reader, "iQuarter_typ", Double.MinValue)
		_iStatus_typ = TryGetValueFromReader(Of Double)(reader, "iStatus_typ", Double.MinValue)
		_periodNo = TryGetValueFromReader(Of Integer)(reader, "PeriodNo", Integer.MinValue)
		_monthName = TryGetValueFromReader(Of String)(reader, "MonthName", Nothing)
		_monthNo = TryGetValueFromReader(Of Integer)(reader, "MonthNo", Integer.MinValue)
		_sequenceCode = TryGetValueFromReader(Of Long)(reader, "SequenceCode", Long.MinValue)
		_weekOfMonth = TryGetValueFromReader(Of String)(reader, "WeekOfMonth", Nothing)
		_iTotalPeriods = TryGetValueFromReader(Of Double)(reader, "iTotalPeriods", Double.MinValue)
		_iFirstMonth = TryGetValueFromReader(Of Double)(reader, "iFirstMonth", Double.MinValue)

		If closeAfterRead Then reader.Close()
	End Sub

	''' <summary>
	''' Uses the same key names as Items, so the dictionary returned by Items can be passed here to
	''' build a Period with equal values. Unlike the DataRow and reader constructors, the string
	''' default passed here is String.Empty rather than Nothing.
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)
		_sFiscalYear = TryGetValueFromDictionary(Of String)(dictionary, "sFiscalYear", String.Empty)
		_iDetail_num = TryGetValueFromDictionary(Of Double)(dictionary, "iDetail_num", Double.MinValue)
		_iPeriodBegin_dt = TryGetValueFromDictionary(Of DateTime)(dictionary, "iPeriodBegin_dt", MxConstants.DATETIME_NULL)
		_iPeriodEnd_dt = TryGetValueFromDictionary(Of DateTime)(dictionary, "iPeriodEnd_dt", MxConstants.DATETIME_NULL)
		_iPeriod_typ = TryGetValueFromDictionary(Of Double)(dictionary, "iPeriod_typ", Double.MinValue)
		_sPeriod_nam = TryGetValueFromDictionary(Of String)(dictionary, "sPeriod_nam", String.Empty)
		_iQuarter = TryGetValueFromDictionary(Of Double)(dictionary, "iQuarter", Double.MinValue)
		_iQuarter_typ = TryGetValueFromDictionary(Of Double)(dictionary, "iQuarter_typ", Double.MinValue)
		_iStatus_typ = TryGetValueFromDictionary(Of Double)(dictionary, "iStatus_typ", Double.MinValue)
		_periodNo = TryGetValueFromDictionary(Of Integer)(dictionary, "PeriodNo", Integer.MinValue)
		_monthName = TryGetValueFromDictionary(Of String)(dictionary, "MonthName", String.Empty)
		_monthNo = TryGetValueFromDictionary(Of Integer)(dictionary, "MonthNo", Integer.MinValue)
		_sequenceCode = TryGetValueFromDictionary(Of Long)(dictionary, "SequenceCode", Long.MinValue)
		_weekOfMonth = TryGetValueFromDictionary(Of String)(dictionary, "WeekOfMonth", String.Empty)
		_iTotalPeriods = TryGetValueFromDictionary(Of Double)(dictionary, "iTotalPeriods", Double.MinValue)
		_iFirstMonth = TryGetValueFromDictionary(Of Double)(dictionary, "iFirstMonth", Double.MinValue)
	End Sub

       ''' <summary>
       ''' XmlIgnore keeps this cache out of XML serialization. The dictionary is built on first
       ''' read and reused until a setter clears it; values are boxed at build time, so adding or
       ''' changing entries in the returned dictionary does not change the Period's fields.
       ''' </summary>
       <System.Xml.Serialization.XmlIgnore()> _
       Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
           Get
               If _items Is Nothing Then
                   _items = New System.Collections.Generic.Dictionary(Of String, Object)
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
				_items.Add("iTotalPeriods", _iTotalPeriods)
				_items.Add("iFirstMonth", _iFirstMonth)
               End If
               Return _items
           End Get
       End Property

       Private Shared _empty As Period
       ''' <summary>
       ''' Created on first access and kept in the shared _empty field, so every call returns the
       ''' same instance; setting a property on it changes what all later callers receive.
       ''' </summary>
       Public Shared ReadOnly Property Empty() As Period
           Get
               If _empty Is Nothing Then
                   Dim emptyInstance As New Period
				With emptyInstance
					.sFiscalYear = String.Empty
					.iDetail_num = Double.MinValue
					.iPeriodBegin_dt = MxConstants.DATETIME_NULL
					.iPeriodEnd_dt = MxConstants.DATETIME_NULL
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
					.iTotalPeriods = Double.MinValue
					.iFirstMonth = Double.MinValue
				End With
				_empty = emptyInstance
               End If
               Return _empty
           End Get
       End Property
   End Class
