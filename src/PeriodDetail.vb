' Represents one fiscal period: fiscal year text, begin and end dates, period and month numbers, a
' 64-bit sequence code and a month name. Values come in through a data reader, a dictionary or the
' positional constructor, and each of these writes the backing fields without raising change
' events. The seven writable properties store only differing values, clear the cached Items
' dictionary and raise OnPropertyChanged under their own names. FiscalYear, StartDate and EndDate
' are read-only views over three of them. Items, Empty, PropertyInformation and both loading
' constructors key on the same seven names, so a rename must touch each one.
Option Explicit On

Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports Brinofen.Common.Domain
Imports Brinofen.Common
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.MxConstants
<System.SerializableAttribute()> _
Public Class PeriodDetail
Inherits EntityBase
#Region " Private members for properties "

<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _sFiscalyear As System.String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _iPeriodBegin_dt As System.DateTime
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _iPeriodEnd_dt As System.DateTime
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _periodNo As System.Int32
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _monthNo As System.Int32
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _sequenceCode As System.Int64
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _monthName As System.String

#End Region

#Region " Public Properties "
	''' <summary>
	''' Reads through the overridable sFiscalyear property rather than the field, so a subclass
	''' override also changes what this returns. This alias is absent from Items and
	''' PropertyInformation, and a change made through sFiscalyear is announced as "sFiscalyear",
	''' not "FiscalYear".
	''' </summary>
	Public ReadOnly Property FiscalYear() As String
		Get
        	Return sFiscalyear
		End Get
    End Property
	Public ReadOnly Property StartDate() As Date 
		Get
        	Return iPeriodBegin_dt
		End Get
    End Property
	Public ReadOnly Property EndDate() As Date 
		Get
        	Return iPeriodEnd_dt
		End Get
    End Property
Public Overridable Property sFiscalyear() As System.String
    Get
        Return _sFiscalyear
    End Get
    Set (ByVal value As System.String)
        ' _sFiscalyear.Equals runs only when both old and new are non-Nothing: Nothing-to-text
        ' succeeds at the first clause, and Nothing-to-Nothing fails before Equals. The comparison
        ' is ordinal and case-sensitive, so "FY1" to "fy1" raises a change.
        If _sFiscalyear Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _sFiscalyear.Equals(value)) OrElse (value Is Nothing AndAlso Not _sFiscalyear Is Nothing) Then
            _sFiscalyear = value
            _items = Nothing
            OnPropertyChanged("sFiscalyear")
        End If
    End Set
End Property

Public Overridable Property iPeriodBegin_dt() As System.DateTime
    Get
        Return _iPeriodBegin_dt
    End Get
    Set (ByVal value As System.DateTime)
        ' A boxed DateTime is never Nothing, so only the Equals clause can be True.
        ' DateTime.Equals compares ticks and ignores Kind, so assigning the same ticks with a
        ' different Kind raises nothing.
        If CObj(_iPeriodBegin_dt) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _iPeriodBegin_dt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_iPeriodBegin_dt) Is Nothing) Then
            _iPeriodBegin_dt = value
            _items = Nothing
            OnPropertyChanged("iPeriodBegin_dt")
        End If
    End Set
End Property

Public Overridable Property iPeriodEnd_dt() As System.DateTime
    Get
        Return _iPeriodEnd_dt
    End Get
    Set (ByVal value As System.DateTime)
        If CObj(_iPeriodEnd_dt) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _iPeriodEnd_dt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_iPeriodEnd_dt) Is Nothing) Then
            _iPeriodEnd_dt = value
            _items = Nothing
            OnPropertyChanged("iPeriodEnd_dt")
        End If
    End Set
End Property

Public Overridable Property PeriodNo() As System.Int32
    Get
        Return _periodNo
    End Get
    Set (ByVal value As System.Int32)
        ' Only Equals decides here, as in the date setters: PeriodNo from 3 to 3 does nothing, and
        ' 3 to 4 clears Items and raises "PeriodNo".
        If CObj(_periodNo) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _periodNo.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_periodNo) Is Nothing) Then
            _periodNo = value
            _items = Nothing
            OnPropertyChanged("PeriodNo")
        End If
    End Set
End Property

Public Overridable Property MonthNo() As System.Int32
    Get
        Return _monthNo
    End Get
    Set (ByVal value As System.Int32)
        If CObj(_monthNo) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _monthNo.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_monthNo) Is Nothing) Then
            _monthNo = value
            _items = Nothing
            OnPropertyChanged("MonthNo")
        End If
    End Set
End Property

Public Overridable Property SequenceCode() As System.Int64
    Get
        Return _sequenceCode
    End Get
    Set (ByVal value As System.Int64)
        If CObj(_sequenceCode) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _sequenceCode.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_sequenceCode) Is Nothing) Then
            _sequenceCode = value
            _items = Nothing
            OnPropertyChanged("SequenceCode")
        End If
    End Set
End Property

Public Overridable Property MonthName() As System.String
    Get
        Return _monthName
    End Get
    Set (ByVal value As System.String)
        If _monthName Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _monthName.Equals(value)) OrElse (value Is Nothing AndAlso Not _monthName Is Nothing) Then
            _monthName = value
            _items = Nothing
            OnPropertyChanged("MonthName")
        End If
    End Set
End Property

#End Region


#Region " Constructors "
Public Sub New()
End Sub

''' <summary>
''' Writes fields directly, so no OnPropertyChanged fires and _items stays Nothing until Items is
''' first read.
''' </summary>
Public Sub New(ByVal sFiscalyear As System.String, ByVal iPeriodBegin_dt As System.DateTime, ByVal iPeriodEnd_dt As System.DateTime, ByVal periodNo As System.Int32, ByVal monthNo As System.Int32, ByVal sequenceCode As System.Int64, ByVal monthName As System.String)
    _sFiscalyear = sFiscalyear
    _iPeriodBegin_dt = iPeriodBegin_dt
    _iPeriodEnd_dt = iPeriodEnd_dt
    _periodNo = periodNo
    _monthNo = monthNo
    _sequenceCode = sequenceCode
    _monthName = monthName
End Sub

''' <summary>
''' Initializes a new instance using values from the reader
''' </summary>
Public Sub New(ByVal reader As IDataReader)
    ' Closes the reader after one row, so this overload suits a single-row read; a loop over many
    ' rows needs the two-argument form with False, or the reader closes after the first row.
    Me.New(reader, True)
End Sub

''' <summary>
''' Initializes a new instance using values from the reader
''' </summary>
Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    ' Reads the current row only and never calls Read, so the caller must already have moved the
    ' reader onto a row. String columns get Nothing as the third argument here, while the
    ' dictionary constructor and Empty use String.Empty, so the two paths pass different defaults
    ' for the same columns.
    _sFiscalyear = DataHelper.TryGetValueFromReader(reader, "sFiscalyear", CType(Nothing, String))
    _iPeriodBegin_dt = DataHelper.TryGetValueFromReader(reader, "iPeriodBegin_dt", MxConstants.DATETIME_NULL)
    _iPeriodEnd_dt = DataHelper.TryGetValueFromReader(reader, "iPeriodEnd_dt", MxConstants.DATETIME_NULL)
    _periodNo = DataHelper.TryGetValueFromReader(reader, "PeriodNo", Int32.MinValue)
    _monthNo = DataHelper.TryGetValueFromReader(reader, "MonthNo", Int32.MinValue)
    _sequenceCode = DataHelper.TryGetValueFromReader(reader, "SequenceCode", Int64.MinValue)
    _monthName = DataHelper.TryGetValueFromReader(reader, "MonthName", CType(Nothing, String))
    If closeAfterRead = True Then reader.Close()
End Sub

''' <summary>
''' Initializes a new instance using the values in the dictionary
''' </summary>
Public Sub New(ByVal dictionary As IDictionary)
	' Uses the same column names as the reader constructor; the third arguments match what Empty
	' assigns.
	_sFiscalyear = DataHelper.TryGetValueFromDictionary(dictionary, "sFiscalyear", String.Empty)
    _iPeriodBegin_dt = DataHelper.TryGetValueFromDictionary(dictionary, "iPeriodBegin_dt", MxConstants.DATETIME_NULL)
    _iPeriodEnd_dt = DataHelper.TryGetValueFromDictionary(dictionary, "iPeriodEnd_dt", MxConstants.DATETIME_NULL)
    _periodNo = DataHelper.TryGetValueFromDictionary(dictionary, "PeriodNo", Int32.MinValue)
    _monthNo = DataHelper.TryGetValueFromDictionary(dictionary, "MonthNo", Int32.MinValue)
    _sequenceCode = DataHelper.TryGetValueFromDictionary(dictionary, "SequenceCode", Int64.MinValue)
    _monthName = DataHelper.TryGetValueFromDictionary(dictionary, "MonthName", String.Empty)

End Sub
#End Region


#Region " Methods "
Private _items As Dictionary(Of String, Object)
''' <summary>
''' Gets a dictionary of key/value pairs representing the properties
''' </summary>
<System.Xml.Serialization.XmlIgnoreAttribute()> _
Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
    Get
    ' Keys are the seven underlying property names, never the FiscalYear, StartDate or EndDate
    ' aliases; the dictionary stays cached until any setter clears _items.
    If _items Is Nothing Then
        _items = new Dictionary(Of String, Object)
        _items.Add("sFiscalyear", _sFiscalyear)
        _items.Add("iPeriodBegin_dt", _iPeriodBegin_dt)
        _items.Add("iPeriodEnd_dt", _iPeriodEnd_dt)
        _items.Add("PeriodNo", _periodNo)
        _items.Add("MonthNo", _monthNo)
        _items.Add("SequenceCode", _sequenceCode)
        _items.Add("MonthName", _monthName)
    End If
    Return _items
    End Get
End Property
#End Region

#Region " Shared Methods "

''' <summary>
''' Property for returning an empty instance, it's unique per instance
''' </summary>
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private Shared _empty As PeriodDetail
Public Shared ReadOnly Property Empty() As PeriodDetail
    Get
        ' Built once on first access, then shared by every caller, so changing it through its
        ' setters alters Empty for all later callers. Building it goes through the setters and
        ' fires events; for example, PeriodNo goes from 0 to Int32.MinValue and raises "PeriodNo".
        If _empty Is Nothing Then
            Dim emptyInstance As New PeriodDetail
            With emptyInstance
                .sFiscalyear = String.Empty
                .iPeriodBegin_dt = MxConstants.DATETIME_NULL
                .iPeriodEnd_dt = MxConstants.DATETIME_NULL
                .PeriodNo = Int32.MinValue
                .MonthNo = Int32.MinValue
                .SequenceCode = Int64.MinValue
                .MonthName = String.Empty
            End With
            _empty = emptyInstance
        End If
        
        Return _empty
    End Get
End Property

''' <summary>
''' Creates a collection of information about the properties of Type PeriodDetail
''' </summary>
Public Shared Function PropertyInformation() As PropertyInfoCollection
    ' Keeps the same order as Items and the constructors. Type.GetProperty returns Nothing for a
    ' misspelled name, so each string must match a declared property exactly.
    Dim pic As New PropertyInfoCollection
    Dim t As Type = GetType(PeriodDetail)
	pic.Add(t.GetProperty("sFiscalyear"))
    pic.Add(t.GetProperty("iPeriodBegin_dt"))
    pic.Add(t.GetProperty("iPeriodEnd_dt"))
    pic.Add(t.GetProperty("PeriodNo"))
    pic.Add(t.GetProperty("MonthNo"))
    pic.Add(t.GetProperty("SequenceCode"))
    pic.Add(t.GetProperty("MonthName"))

    Return pic
End Function

''' <summary>
''' Creates a collection of information on the various fields available from the reader. This is 
''' used when loading a list of PeriodDetail rows.
''' </summary>
Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
' Returns a fresh copy of PropertyInformation, so reader columns are the seven writable properties
' and never the read-only aliases.
Return PeriodDetail.PropertyInformation()
End Function
#End Region
End Class
