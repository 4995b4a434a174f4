' Holds one row of a comparable-store report: a sequence number, fiscal year, business day, row
' message type and format, and twenty-one string columns running from Last20 down to Last01 and
' then Current. An instance is filled in one of three ways: directly from constructor arguments,
' from the current row of an IDataReader, or from an IDictionary, and in each case the property
' name is used as the key. Property setters raise change notification and discard the cached Items
' dictionary, which the Items getter rebuilds on its next read. SetItemValue lets a caller fill
' the period columns by position in a loop. The shared Empty instance and PropertyInformation list
' the columns in the same order as Items and the constructors.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Diagnostics
Imports System.Reflection
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Welmera

''' <summary>
''' The class is serializable, and OnPropertyChanged and the overridable Items property come from
''' EntityBase; the fields below are the only state Items reflects.
''' </summary>
<Serializable()> _
Public Class ComparableStoreAnalysisReport
    Inherits EntityBase

#Region " Class Member Declarations "
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _sequence As Integer
	''' <summary>
	''' These string fields hold one value per report column, and every period column is stored as
	''' text even when it is filled from a number through SetItemValue.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _fiscalYear, _rowMessageType, _rowFormat, _last20, _last19, _last18, _last17, _last16, _last15, _last14, _last13, _last12, _last11, _last10, _last09, _last08, _last07, _last06, _last05, _last04, _last03, _last02, _last01, _current As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _businessDay As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Shared _empty As ComparableStoreAnalysisReport
	''' <summary>
	''' A lazily built name-to-value snapshot of the fields. It is Nothing until Items is first
	''' read. Each setter that changes a value sets it back to Nothing, but the constructors write
	''' the fields directly, so it has not yet been built when they run.
	''' </summary>
	Private _items As Dictionary(Of String, Object)
#End Region

    ''' <summary>
    ''' Rounds to four decimal places with Math.Round's default midpoint rule and converts the
    ''' result with the current culture's ToString. For example, 12.345678 becomes "12.3457" and 3
    ''' becomes "3". A null input gives an empty string, not Nothing.
    ''' </summary>
    Private Function FormatVal(ByVal val As Nullable(Of Double)) As String
        If val.HasValue Then Return Math.Round(val.Value, 4).ToString() Else Return ""
    End Function
    ''' <summary>
    ''' Converts the number with FormatVal and then uses the string overload. A null input therefore
    ''' stores "" in the column, which the setters treat as a change when the column was previously
    ''' Nothing.
    ''' </summary>
    Public Sub SetItemValue(ByVal index As Integer, ByVal value As Nullable(Of Double))
        SetItemValue(index, FormatVal(value))
    End Sub
    ''' <summary>
    ''' Maps a zero-based position to a period column as Last(20 - index): 0 goes to Last20, 5 to
    ''' Last15, 19 to Last01 and 20 to Current. An index outside 0 to 20 matches no Case and is
    ''' ignored without error. The value is assigned through the property, so notification and the
    ''' cache reset both happen.
    ''' </summary>
    Public Sub SetItemValue(ByVal index As Integer, ByVal value As String)
        Select Case index
            Case 0
                Me.Last20 = value
            Case 1
                Me.Last19 = value
            Case 2
                Me.Last18 = value
            Case 3
                Me.Last17 = value
            Case 4
                Me.Last16 = value
            Case 5
                Me.Last15 = value
            Case 6
                Me.Last14 = value
            Case 7
                Me.Last13 = value
            Case 8
                Me.Last12 = value
            Case 9
                Me.Last11 = value
            Case 10
                Me.Last10 = value
            Case 11
                Me.Last09 = value
            Case 12
                Me.Last08 = value
            Case 13
                Me.Last07 = value
            Case 14
                Me.Last06 = value
            Case 15
                Me.Last05 = value
            Case 16
                Me.Last04 = value
            Case 17
                Me.Last03 = value
            Case 18
                Me.Last02 = value
            Case 19
                Me.Last01 = value
            Case 20
                Me.Current = value
        End Select
    End Sub
#Region " Class Property Declarations "
	Public Overridable Property Sequence() As Integer
		Get
			Return _sequence
		End Get
		Set(ByVal Value As Integer)
			' Assigning the current value again raises no notification and keeps the cached Items.
			' The cache is cleared before OnPropertyChanged runs. A handler that reads
			' Items during the notification therefore sees the new values. Every setter
			' in this region uses the same order.
			If Not _sequence = value Then
				_sequence = value
				_items = Nothing
				OnPropertyChanged("Sequence")
			End If
		End Set
	End Property
	''' <summary>
	''' The three-part test treats a value as changed when it goes from Nothing to a string, from
	''' one string to a different one, or from a string to Nothing. Equals is only reached when both
	''' values are non-Nothing, because the first clause has already handled the case where the old
	''' value is Nothing. String.Equals compares ordinally and is case-sensitive, and Nothing and ""
	''' count as different values.
	''' </summary>
	Public Overridable Property FiscalYear() As String
		Get
			Return _fiscalYear
		End Get
		Set(ByVal Value As String)
			If (_fiscalYear Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _fiscalYear.Equals(value)) OrElse (value Is Nothing AndAlso _fiscalYear IsNot Nothing) Then
				_fiscalYear = value
				_items = Nothing
				OnPropertyChanged("FiscalYear")
			End If
		End Set
	End Property
	''' <summary>
	''' DateTime equality compares ticks only, so assigning the same instant with a different Kind
	''' raises no notification and keeps the stored Kind.
	''' </summary>
	Public Overridable Property BusinessDay() As DateTime
		Get
			Return _businessDay
		End Get
		Set(ByVal Value As DateTime)
			If Not _businessDay = value Then
				_businessDay = value
				_items = Nothing
				OnPropertyChanged("BusinessDay")
			End If
		End Set
	End Property
	''' <summary>
	''' Uses the same Nothing-aware, case-sensitive change test as FiscalYear.
	''' </summary>
	Public Overridable Property RowMessageType() As String
		Get
			Return _rowMessageType
		End Get
		Set(ByVal Value As String)
			If (_rowMessageType Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _rowMessageType.Equals(value)) OrElse (value Is Nothing AndAlso _rowMessageType IsNot Nothing) Then
				_rowMessageType = value
				_items = Nothing
				OnPropertyChanged("RowMessageType")
			End If
		End Set
	End Property
	Public Overridable Property RowFormat() As String
		Get
			Return _rowFormat
		End Get
		Set(ByVal Value As String)
			If (_rowFormat Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _rowFormat.Equals(value)) OrElse (value Is Nothing AndAlso _rowFormat IsNot Nothing) Then
				_rowFormat = value
				_items = Nothing
				OnPropertyChanged("RowFormat")
			End If
		End Set
	End Property
	''' <summary>
	''' This is the column that SetItemValue fills for index 0, the first position in the period
	''' sequence.
	''' </summary>
	Public Overridable Property Last20() As String
		Get
			Return _last20
		End Get
		Set(ByVal Value As String)
			If (_last20 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _last20.Equals(value)) OrElse (value Is Nothing AndAlso _last20 IsNot Nothing) Then
				_last20 = value
				_items = Nothing
				OnPropertyChanged("Last20")
			End If
		End Set
	End Property
	Public Overridable Property Last19() As String
		Get
			Return _last19
		End Get
		Set(ByVal Value As String)
			If (_last19 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _last19.Equals(value)) OrElse (value Is Nothing AndAlso _last19 IsNot Nothing) Then
				_last19 = value
				_items = Nothing
				OnPropertyChanged("Last19")
			End If
		End Set
	End Property
	Public Overridable Property Last18() As String
		Get
			Return _last18
		End Get
		Set(ByVal Value As String)
			If (_last18 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _last18.Equals(value)) OrElse (value Is Nothing AndAlso _last18 IsNot Nothing) Then
				_last18 = value
				_items = Nothing
				OnPropertyChanged("Last18")
			End If
		End Set
	End Property
	Public Overridable Property Last17() As String
		Get
			Return _last17
		End Get
		Set(ByVal Value As String)
			If (_last17 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _last17.Equals(value)) OrElse (value Is Nothing AndAlso _last17 IsNot Nothing) Then
				_last17 = value
				_items = Nothing
				OnPropertyChanged("Last17")
			End If
		End Set
	End Property
	Public Overridable Property Last16() As String
		Get
			Return _last16
		End Get
		Set(ByVal Value As String)
			If (_last16 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _last16.Equals(value)) OrElse (value Is Nothing AndAlso _last16 IsNot Nothing) Then
				_last16 = value
				_items = Nothing
				OnPropertyChanged("Last16")
			End If
		End Set
	End Property
	Public Overridable Property Last15() As String
		Get
			Return _last15
		End Get
		Set(ByVal Value As String)
			If (_last15 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _last15.Equals(value)) OrElse (value Is Nothing AndAlso _last15 IsNot Nothing) Then
				_last15 = value
				_items = Nothing
				OnPropertyChanged("Last15")
			End If
		End Set
	End Property
	Public Overridable Property Last14() As String
		Get
			Return _last14
		End Get
		Set(ByVal Value As String)
			If (_last14 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _last14.Equals(value)) OrElse (value Is Nothing AndAlso _last14 IsNot Nothing) Then
				_last14 = value
				_items = Nothing
				OnPropertyChanged("Last14")
			End If
		End Set
	End Property
	Public Overridable Property Last13() As String
		Get
			Return _last13
		End Get
		Set(ByVal Value As String)
			If (_last13 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _last13.Equals(value)) OrElse (value Is Nothing AndAlso _last13 IsNot Nothing) Then
				_last13 = value
				_items = Nothing
				OnPropertyChanged("Last13")
			End If
		End Set
	End Property
	Public Overridable Property Last12() As String
		Get
			Return _last12
		End Get
		Set(ByVal Value As String)
			If (_last12 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _last12.Equals(value)) OrElse (value Is Nothing AndAlso _last12 IsNot Nothing) Then
				_last12 = value
				_items = Nothing
				OnPropertyChanged("Last12")
			End If
		End Set
	End Property
	Public Overridable Property Last11() As String
		Get
			Return _last11
		End Get
		Set(ByVal Value As String)
			If (_last11 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _last11.Equals(value)) OrElse (value Is Nothing AndAlso _last11 IsNot Nothing) Then
				_last11 = value
				_items = Nothing
				OnPropertyChanged("Last11")
			End If
		End Set
	End Property
	''' <summary>
	''' SetItemValue writes index 10 here, which is the midpoint between Last20 at index 0 and
	''' Current at index 20.
	''' </summary>
	Public Overridable Property Last10() As String
		Get
			Return _last10
		End Get
		Set(ByVal Value As String)
			If (_last10 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _last10.Equals(value)) OrElse (value Is Nothing AndAlso _last10 IsNot Nothing) Then
				_last10 = value
				_items = Nothing
				OnPropertyChanged("Last10")
			End If
		End Set
	End Property
	Public Overridable Property Last09() As String
		Get
			Return _last09
		End Get
		Set(ByVal Value As String)
			If (_last09 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _last09.Equals(value)) OrElse (value Is Nothing AndAlso _last09 IsNot Nothing) Then
				_last09 = value
				_items = Nothing
				OnPropertyChanged("Last09")
			End If
		End Set
	End Property
	Public Overridable Property Last08() As String
		Get
			Return _last08
		End Get
		Set(ByVal Value As String)
			If (_last08 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _last08.Equals(value)) OrElse (value Is Nothing AndAlso _last08 IsNot Nothing) Then
				_last08 = value
				_items = Nothing
				OnPropertyChanged("Last08")
			End If
		End Set
	End Property
	Public Overridable Property Last07() As String
		Get
			Return _last07
		End Get
		Set(ByVal Value As String)
			If (_last07 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _last07.Equals(value)) OrElse (value Is Nothing AndAlso _last07 IsNot Nothing) Then
				_last07 = value
				_items = Nothing
				OnPropertyChanged("Last07")
			End If
		End Set
	End Property
	Public Overridable Property Last06() As String
		Get
			Return _last06
		End Get
		Set(ByVal Value As String)
			If (_last06 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _last06.Equals(value)) OrElse (value Is Nothing AndAlso _last06 IsNot Nothing) Then
				_last06 = value
				_items = Nothing
				OnPropertyChanged("Last06")
			End If
		End Set
	End Property
	Public Overridable Property Last05() As String
		Get
			Return _last05
		End Get
		Set(ByVal Value As String)
			If (_last05 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _last05.Equals(value)) OrElse (value Is Nothing AndAlso _last05 IsNot Nothing) Then
				_last05 = value
				_items = Nothing
				OnPropertyChanged("Last05")
			End If
		End Set
	End Property
	Public Overridable Property Last04() As String
		Get
			Return _last04
		End Get
		Set(ByVal Value As String)
			If (_last04 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _last04.Equals(value)) OrElse (value Is Nothing AndAlso _last04 IsNot Nothing) Then
				_last04 = value
				_items = Nothing
				OnPropertyChanged("Last04")
			End If
		End Set
	End Property
	Public Overridable Property Last03() As String
		Get
			Return _last03
		End Get
		Set(ByVal Value As String)
			If (_last03 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _last03.Equals(value)) OrElse (value Is Nothing AndAlso _last03 IsNot Nothing) Then
				_last03 = value
				_items = Nothing
				OnPropertyChanged("Last03")
			End If
		End Set
	End Property
	Public Overridable Property Last02() As String
		Get
			Return _last02
		End Get
		Set(ByVal Value As String)
			If (_last02 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _last02.Equals(value)) OrElse (value Is Nothing AndAlso _last02 IsNot Nothing) Then
				_last02 = value
				_items = Nothing
				OnPropertyChanged("Last02")
			End If
		End Set
	End Property
	''' <summary>
	''' This is the column that SetItemValue fills for index 19, the one just before Current.
	''' </summary>
	Public Overridable Property Last01() As String
		Get
			Return _last01
		End Get
		Set(ByVal Value As String)
			If (_last01 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _last01.Equals(value)) OrElse (value Is Nothing AndAlso _last01 IsNot Nothing) Then
				_last01 = value
				_items = Nothing
				OnPropertyChanged("Last01")
			End If
		End Set
	End Property
	''' <summary>
	''' This is the column that SetItemValue fills for index 20, the last valid position. It is read
	''' and written under the key "Current".
	''' </summary>
	Public Overridable Property Current() As String
		Get
			Return _current
		End Get
		Set(ByVal Value As String)
			If (_current Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _current.Equals(value)) OrElse (value Is Nothing AndAlso _current IsNot Nothing) Then
				_current = value
				_items = Nothing
				OnPropertyChanged("Current")
			End If
		End Set
	End Property
#End Region

#Region " Constructors "
	''' <summary>
	''' Leaves Sequence at 0, BusinessDay at DateTime.MinValue and every string at Nothing. These
	''' values differ from the sentinels that Empty and the reader constructor use. XmlSerializer
	''' needs a public parameterless constructor like this one.
	''' </summary>
	Public Sub New()
	End Sub
	''' <summary>
	''' Assigns the fields directly and bypasses the setters, so no change notification is raised.
	''' Items is built fresh on its first read.
	''' </summary>
	Public Sub New ( _
              ByVal sequence As Integer _
			, ByVal fiscalYear As String _
			, ByVal businessDay As DateTime _
			, ByVal rowMessageType As String _
			, ByVal rowFormat As String _
			, ByVal last20 As String _
			, ByVal last19 As String _
			, ByVal last18 As String _
			, ByVal last17 As String _
			, ByVal last16 As String _
			, ByVal last15 As String _
			, ByVal last14 As String _
			, ByVal last13 As String _
			, ByVal last12 As String _
			, ByVal last11 As String _
			, ByVal last10 As String _
			, ByVal last09 As String _
			, ByVal last08 As String _
			, ByVal last07 As String _
			, ByVal last06 As String _
			, ByVal last05 As String _
			, ByVal last04 As String _
			, ByVal last03 As String _
			, ByVal last02 As String _
			, ByVal last01 As String _
			, ByVal current As String _
			)
			_sequence = sequence
			_fiscalYear = fiscalYear
			_businessDay = businessDay
			_rowMessageType = rowMessageType
			_rowFormat = rowFormat
			_last20 = last20
			_last19 = last19
			_last18 = last18
			_last17 = last17
			_last16 = last16
			_last15 = last15
			_last14 = last14
			_last13 = last13
			_last12 = last12
			_last11 = last11
			_last10 = last10
			_last09 = last09
			_last08 = last08
			_last07 = last07
			_last06 = last06
			_last05 = last05
			_last04 = last04
			_last03 = last03
			_last02 = last02
			_last01 = last01
			_current = current
	End Sub
    ''' <summary>
    ''' Closes the reader after taking one row, so a caller that needs further rows from the same
    ''' reader must use the two-argument overload with False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Reads each column by its property name from the reader's current row. No Read call is made
    ''' here, so the reader must already be positioned on the wanted row. The defaults passed are
    ''' Integer.MinValue, MxConstants.DATETIME_NULL and Nothing for strings, whereas the dictionary
    ''' constructor passes String.Empty for strings.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _sequence = DataHelper.TryGetValueFromReader(reader, "Sequence", Integer.MinValue)
        _fiscalYear = DataHelper.TryGetValueFromReader(reader, "FiscalYear", CType(Nothing, String))
        _businessDay = DataHelper.TryGetValueFromReader(reader, "BusinessDay", MxConstants.DATETIME_NULL)
        _rowMessageType = DataHelper.TryGetValueFromReader(reader, "RowMessageType", CType(Nothing, String))
        _rowFormat = DataHelper.TryGetValueFromReader(reader, "RowFormat", CType(Nothing, String))
        _last20 = DataHelper.TryGetValueFromReader(reader, "Last20", CType(Nothing, String))
        _last19 = DataHelper.TryGetValueFromReader(reader, "Last19", CType(Nothing, String))
        _last18 = DataHelper.TryGetValueFromReader(reader, "Last18", CType(Nothing, String))
        _last17 = DataHelper.TryGetValueFromReader(reader, "Last17", CType(Nothing, String))
        _last16 = DataHelper.TryGetValueFromReader(reader, "Last16", CType(Nothing, String))
        _last15 = DataHelper.TryGetValueFromReader(reader, "Last15", CType(Nothing, String))
        _last14 = DataHelper.TryGetValueFromReader(reader, "Last14", CType(Nothing, String))
        _last13 = DataHelper.TryGetValueFromReader(reader, "Last13", CType(Nothing, String))
        _last12 = DataHelper.TryGetValueFromReader(reader, "Last12", CType(Nothing, String))
        _last11 = DataHelper.TryGetValueFromReader(reader, "Last11", CType(Nothing, String))
        _last10 = DataHelper.TryGetValueFromReader(reader, "Last10", CType(Nothing, String))
        _last09 = DataHelper.TryGetValueFromReader(reader, "Last09", CType(Nothing, String))
        _last08 = DataHelper.TryGetValueFromReader(reader, "Last08", CType(Nothing, String))
        _last07 = DataHelper.TryGetValueFromReader(reader, "Last07", CType(Nothing, String))
        _last06 = DataHelper.TryGetValueFromReader(reader, "Last06", CType(Nothing, String))
        _last05 = DataHelper.TryGetValueFromReader(reader, "Last05", CType(Nothing, String))
        _last04 = DataHelper.TryGetValueFromReader(reader, "Last04", CType(Nothing, String))
        _last03 = DataHelper.TryGetValueFromReader(reader, "Last03", CType(Nothing, String))
        _last02 = DataHelper.TryGetValueFromReader(reader, "Last02", CType(Nothing, String))
        _last01 = DataHelper.TryGetValueFromReader(reader, "Last01", CType(Nothing, String))
        _current = DataHelper.TryGetValueFromReader(reader, "Current", CType(Nothing, String))
        ' The reader is closed only after every field has been read; closing it earlier would
        ' leave the remaining columns unreadable.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub
    ''' <summary>
    ''' Looks up each field under its property name. Strings get String.Empty as their default,
    ''' which matches Empty rather than the reader constructor. The dictionary is only read, never
    ''' changed or kept.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _sequence = DataHelper.TryGetValueFromDictionary(dictionary, "Sequence", Integer.MinValue)
        _fiscalYear = DataHelper.TryGetValueFromDictionary(dictionary, "FiscalYear", String.Empty)
        _businessDay = DataHelper.TryGetValueFromDictionary(dictionary, "BusinessDay", MxConstants.DATETIME_NULL)
        _rowMessageType = DataHelper.TryGetValueFromDictionary(dictionary, "RowMessageType", String.Empty)
        _rowFormat = DataHelper.TryGetValueFromDictionary(dictionary, "RowFormat", String.Empty)
        _last20 = DataHelper.TryGetValueFromDictionary(dictionary, "Last20", String.Empty)
        _last19 = DataHelper.TryGetValueFromDictionary(dictionary, "Last19", String.Empty)
        _last18 = DataHelper.TryGetValueFromDictionary(dictionary, "Last18", String.Empty)
        _last17 = DataHelper.TryGetValueFromDictionary(dictionary, "Last17", String.Empty)
        _last16 = DataHelper.TryGetValueFromDictionary(dictionary, "Last16", String.Empty)
        _last15 = DataHelper.TryGetValueFromDictionary(dictionary, "Last15", String.Empty)
        _last14 = DataHelper.TryGetValueFromDictionary(dictionary, "Last14", String.Empty)
        _last13 = DataHelper.TryGetValueFromDictionary(dictionary, "Last13", String.Empty)
        _last12 = DataHelper.TryGetValueFromDictionary(dictionary, "Last12", String.Empty)
        _last11 = DataHelper.TryGetValueFromDictionary(dictionary, "Last11", String.Empty)
        _last10 = DataHelper.TryGetValueFromDictionary(dictionary, "Last10", String.Empty)
        _last09 = DataHelper.TryGetValueFromDictionary(dictionary, "Last09", String.Empty)
        _last08 = DataHelper.TryGetValueFromDictionary(dictionary, "Last08", String.Empty)
        _last07 = DataHelper.TryGetValueFromDictionary(dictionary, "Last07", String.Empty)
        _last06 = DataHelper.TryGetValueFromDictionary(dictionary, "Last06", String.Empty)
        _last05 = DataHelper.TryGetValueFromDictionary(dictionary, "Last05", String.Empty)
        _last04 = DataHelper.TryGetValueFromDictionary(dictionary, "Last04", String.Empty)
        _last03 = DataHelper.TryGetValueFromDictionary(dictionary, "Last03", String.Empty)
        _last02 = DataHelper.TryGetValueFromDictionary(dictionary, "Last02", String.Empty)
        _last01 = DataHelper.TryGetValueFromDictionary(dictionary, "Last01", String.Empty)
        _current = DataHelper.TryGetValueFromDictionary(dictionary, "Current", String.Empty)
    End Sub
#End Region

#Region " IEntity Implementation "
	''' <summary>
	''' Builds the dictionary once and returns the same instance until a setter clears it. Sequence
	''' and BusinessDay are boxed copies made at build time. A caller that edits the returned
	''' dictionary changes only the cache, not the fields, and those edits are lost when the next
	''' setter change discards it. XmlIgnore keeps this view out of XML serialization.
	''' </summary>
	<XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                ' The keys are added in the same order as PropertyInformation, and each name is
                ' added only once, so Add never meets a duplicate key here.
                _items = New Dictionary(Of String, Object)
                _items.Add("Sequence", _sequence)
                _items.Add("FiscalYear", _fiscalYear)
                _items.Add("BusinessDay", _businessDay)
                _items.Add("RowMessageType", _rowMessageType)
                _items.Add("RowFormat", _rowFormat)
                _items.Add("Last20", _last20)
                _items.Add("Last19", _last19)
                _items.Add("Last18", _last18)
                _items.Add("Last17", _last17)
                _items.Add("Last16", _last16)
                _items.Add("Last15", _last15)
                _items.Add("Last14", _last14)
                _items.Add("Last13", _last13)
                _items.Add("Last12", _last12)
                _items.Add("Last11", _last11)
                _items.Add("Last10", _last10)
                _items.Add("Last09", _last09)
                _items.Add("Last08", _last08)
                _items.Add("Last07", _last07)
                _items.Add("Last06", _last06)
                _items.Add("Last05", _last05)
                _items.Add("Last04", _last04)
                _items.Add("Last03", _last03)
                _items.Add("Last02", _last02)
                _items.Add("Last01", _last01)
                _items.Add("Current", _current)
            End If
            Return _items
        End Get
    End Property
#End Region

#Region " Empty Singleton Instance "
	''' <summary>
	''' Sets each value through its setter on a fresh instance. At that point nothing can yet be
	''' listening, so the notifications reach no handler. The values are Integer.MinValue,
	''' MxConstants.DATETIME_NULL and String.Empty, the same defaults used by the reader and
	''' dictionary constructors for Sequence and BusinessDay. Because the instance is shared,
	''' setting a property on Empty changes it for every caller.
	''' </summary>
	Public Shared ReadOnly Property Empty() As ComparableStoreAnalysisReport
		Get
			' Checks for the cached instance and builds it only on the first call.
			If _empty Is Nothing Then
				Dim emptyInstance As New ComparableStoreAnalysisReport
				With emptyInstance
					.Sequence = Integer.MinValue
					.FiscalYear = String.Empty
					.BusinessDay = MxConstants.DATETIME_NULL
					.RowMessageType = String.Empty
					.RowFormat = String.Empty
					.Last20 = String.Empty
					.Last19 = String.Empty
					.Last18 = String.Empty
					.Last17 = String.Empty
					.Last16 = String.Empty
					.Last15 = String.Empty
					.Last14 = String.Empty
					.Last13 = String.Empty
					.Last12 = String.Empty
					.Last11 = String.Empty
					.Last10 = String.Empty
					.Last09 = String.Empty
					.Last08 = String.Empty
					.Last07 = String.Empty
					.Last06 = String.Empty
					.Last05 = String.Empty
					.Last04 = String.Empty
					.Last03 = String.Empty
					.Last02 = String.Empty
					.Last01 = String.Empty
					.Current = String.Empty
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property 
#End Region
	
#Region " Class Property Declarations for Metadata "
    ''' <summary>
    ''' Builds a new collection on every call by looking up each public property by name, in the
    ''' same order as Items and the constructors. Type.GetProperty returns Nothing for a name with
    ''' no matching public property, so a renamed property would add Nothing here unless its string
    ''' is updated too.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim props As New PropertyInfoCollection
        With props
            Dim t As Type = GetType(ComparableStoreAnalysisReport)
            .Add(t.GetProperty("Sequence"))
            .Add(t.GetProperty("FiscalYear"))
            .Add(t.GetProperty("BusinessDay"))
            .Add(t.GetProperty("RowMessageType"))
            .Add(t.GetProperty("RowFormat"))
            .Add(t.GetProperty("Last20"))
            .Add(t.GetProperty("Last19"))
            .Add(t.GetProperty("Last18"))
            .Add(t.GetProperty("Last17"))
            .Add(t.GetProperty("Last16"))
            .Add(t.GetProperty("Last15"))
            .Add(t.GetProperty("Last14"))
            .Add(t.GetProperty("Last13"))
            .Add(t.GetProperty("Last12"))
            .Add(t.GetProperty("Last11"))
            .Add(t.GetProperty("Last10"))
            .Add(t.GetProperty("Last09"))
            .Add(t.GetProperty("Last08"))
            .Add(t.GetProperty("Last07"))
            .Add(t.GetProperty("Last06"))
            .Add(t.GetProperty("Last05"))
            .Add(t.GetProperty("Last04"))
            .Add(t.GetProperty("Last03"))
            .Add(t.GetProperty("Last02"))
            .Add(t.GetProperty("Last01"))
            .Add(t.GetProperty("Current"))
        End With
        Return props
    End Function
    ''' <summary>
    ''' Returns the same list as PropertyInformation, because the reader constructor uses the
    ''' property names as its column names.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region

End Class

End Namespace
