' Defines a serializable record holding two Int64 counters, an Int32 register number, a trading
' date, and string fields for entity, cashier, fiscal week, fiscal year, day segment and hour
' part, plus a list type over it. Values come in through direct arguments, a DataRow, the current
' IDataReader row or an IDictionary. They go out through the typed properties, the lazily built
' Items dictionary, or a data reader made by the list. Setters act only on a real change, and in
' that order they store the value, clear the Items cache and raise OnPropertyChanged. The list
' reads a whole reader or table into records and can re-expose them as EntityBase items or as a
' reader.
Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Namespace Sales.Reporting

  ''' <summary>
  ''' Compared with the per-day record, this one adds FiscalWeek, FiscalYear and HourPart and has no
  ''' weekday field. The fiscal fields are strings, so they are stored and compared as text, not
  ''' numbers.
  ''' </summary>
  <Serializable()> Public Class SOSByStoreByHour
    Inherits EntityBase


#Region " Fields "

    ''' <summary>
    ''' Neither Int64 nor Int32 can be Nothing, so Int64.MinValue and Int32.MinValue serve as the
    ''' absent-value markers wherever this class supplies a default.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _serviceEvents As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _serviceTime As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entity As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _registerID As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _cashierName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fiscalWeek As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fiscalYear As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _tradingDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _daySegment As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _hourPart As String

    ''' <summary>
    ''' Name-to-value snapshot behind Items, filled on first read. Any setter that stores a new
    ''' value resets it to Nothing.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#End Region

#Region " Properties "

    Public Overridable Property ServiceEvents() As Int64
      Get
        Return _serviceEvents
      End Get
      Set(ByVal value As Int64)
        ' The Is Nothing tests on CObj of a value type are never true, because boxing an Int64
        ' always yields an object, so the effective rule is a plain Equals comparison. For
        ' example, if the field holds 0 and value is Int64.MinValue, Equals is False, so the value
        ' is stored and the cache is dropped.
        If (CObj(_serviceEvents) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _serviceEvents.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_serviceEvents) IsNot Nothing)) Then
          _serviceEvents = value
          _items = Nothing
          OnPropertyChanged("ServiceEvents")
        End If
      End Set
    End Property

    Public Overridable Property ServiceTime() As Int64
      Get
        Return _serviceTime
      End Get
      Set(ByVal value As Int64)
        If (CObj(_serviceTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _serviceTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_serviceTime) IsNot Nothing)) Then
          _serviceTime = value
          _items = Nothing
          OnPropertyChanged("ServiceTime")
        End If
      End Set
    End Property

    Public Overridable Property Entity() As String
      Get
        Return _entity
      End Get
      Set(ByVal value As String)
        ' With _entity Nothing, the first clause short-circuits before Equals could be called on
        ' Nothing. With value Nothing, the third clause catches the change from text to Nothing,
        ' which the second clause skips.
        If (_entity Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso _entity IsNot Nothing)) Then
          _entity = value
          _items = Nothing
          OnPropertyChanged("Entity")
        End If
      End Set
    End Property

    Public Overridable Property RegisterID() As Int32
      Get
        Return _registerID
      End Get
      Set(ByVal value As Int32)
        If (CObj(_registerID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _registerID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_registerID) IsNot Nothing)) Then
          _registerID = value
          _items = Nothing
          OnPropertyChanged("RegisterID")
        End If
      End Set
    End Property

    Public Overridable Property CashierName() As String
      Get
        Return _cashierName
      End Get
      Set(ByVal value As String)
        If (_cashierName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _cashierName.Equals(value)) OrElse (value Is Nothing AndAlso _cashierName IsNot Nothing)) Then
          _cashierName = value
          _items = Nothing
          OnPropertyChanged("CashierName")
        End If
      End Set
    End Property

    Public Overridable Property FiscalWeek() As String
      Get
        Return _fiscalWeek
      End Get
      Set(ByVal value As String)
        ' The comparison is on text, so "7" and "07" are different values and switching between
        ' them raises a change.
        If (_fiscalWeek Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _fiscalWeek.Equals(value)) OrElse (value Is Nothing AndAlso _fiscalWeek IsNot Nothing)) Then
          _fiscalWeek = value
          _items = Nothing
          OnPropertyChanged("FiscalWeek")
        End If
      End Set
    End Property

    Public Overridable Property FiscalYear() As String
      Get
        Return _fiscalYear
      End Get
      Set(ByVal value As String)
        ' The value is neither parsed nor trimmed, so " 2020" and "2020" are distinct and an
        ' assignment between them clears the cache and raises FiscalYear.
        If (_fiscalYear Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _fiscalYear.Equals(value)) OrElse (value Is Nothing AndAlso _fiscalYear IsNot Nothing)) Then
          _fiscalYear = value
          _items = Nothing
          OnPropertyChanged("FiscalYear")
        End If
      End Set
    End Property

    Public Overridable Property TradingDate() As DateTime
      Get
        Return _tradingDate
      End Get
      Set(ByVal value As DateTime)
        ' Ticks alone decide equality here, so a value differing only in DateTimeKind leaves the
        ' field, cache and listeners untouched.
        If (CObj(_tradingDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _tradingDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_tradingDate) IsNot Nothing)) Then
          _tradingDate = value
          _items = Nothing
          OnPropertyChanged("TradingDate")
        End If
      End Set
    End Property

    Public Overridable Property DaySegment() As String
      Get
        Return _daySegment
      End Get
      Set(ByVal value As String)
        If (_daySegment Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _daySegment.Equals(value)) OrElse (value Is Nothing AndAlso _daySegment IsNot Nothing)) Then
          _daySegment = value
          _items = Nothing
          OnPropertyChanged("DaySegment")
        End If
      End Set
    End Property

    Public Overridable Property HourPart() As String
      Get
        Return _hourPart
      End Get
      Set(ByVal value As String)
        ' HourPart is kept as text exactly as supplied. Nothing here checks it against TradingDate
        ' or limits it to an hour range.
        If (_hourPart Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _hourPart.Equals(value)) OrElse (value Is Nothing AndAlso _hourPart IsNot Nothing)) Then
          _hourPart = value
          _items = Nothing
          OnPropertyChanged("HourPart")
        End If
      End Set
    End Property

#End Region

#Region " Constructors "
    ''' <summary>
    ''' Fields start at their type defaults (0, Nothing and the default DateTime), which differ from
    ''' the markers Empty assigns.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New( _
           ByVal serviceEvents As Int64 _
         , ByVal serviceTime As Int64 _
         , ByVal entity As String _
         , ByVal registerID As Int32 _
         , ByVal cashierName As String _
         , ByVal fiscalWeek As String _
         , ByVal fiscalYear As String _
         , ByVal tradingDate As DateTime _
         , ByVal daySegment As String _
         , ByVal hourPart As String _
         )
      ' Arguments are stored without validation or change events, and Nothing is accepted for any
      ' string field.
      Me._serviceEvents = serviceEvents
      Me._serviceTime = serviceTime
      Me._entity = entity
      Me._registerID = registerID
      Me._cashierName = cashierName
      Me._fiscalWeek = fiscalWeek
      Me._fiscalYear = fiscalYear
      Me._tradingDate = tradingDate
      Me._daySegment = daySegment
      Me._hourPart = hourPart
    End Sub

    Public Sub New(ByVal row As DataRow)
      ' Each column is looked up by the same name as its property. String columns get Nothing as
      ' the default argument and numeric columns get MinValue.
      Me._serviceEvents = DataHelper.TryGetValueFromRow(Of Int64)(row, "ServiceEvents", Int64.MinValue)
      Me._serviceTime = DataHelper.TryGetValueFromRow(Of Int64)(row, "ServiceTime", Int64.MinValue)
      Me._entity = DataHelper.TryGetValueFromRow(Of String)(row, "Entity", Nothing)
      Me._registerID = DataHelper.TryGetValueFromRow(Of Int32)(row, "RegisterID", Int32.MinValue)
      Me._cashierName = DataHelper.TryGetValueFromRow(Of String)(row, "CashierName", Nothing)
      Me._fiscalWeek = DataHelper.TryGetValueFromRow(Of String)(row, "FiscalWeek", Nothing)
      Me._fiscalYear = DataHelper.TryGetValueFromRow(Of String)(row, "FiscalYear", Nothing)
      Me._tradingDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "TradingDate", MxConstants.DATETIME_NULL)
      Me._daySegment = DataHelper.TryGetValueFromRow(Of String)(row, "DaySegment", Nothing)
      Me._hourPart = DataHelper.TryGetValueFromRow(Of String)(row, "HourPart", Nothing)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
      ' Closes the reader after reading its current row, which fits a single-row result but not a
      ' loop over Read.
      Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
      ' Works on whichever row the reader currently points at and never advances it, so
      ' positioning the reader is the caller's job.
      Me._serviceEvents = DataHelper.TryGetValueFromReader(Of Int64)(reader, "ServiceEvents", Int64.MinValue)
      Me._serviceTime = DataHelper.TryGetValueFromReader(Of Int64)(reader, "ServiceTime", Int64.MinValue)
      Me._entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
      Me._registerID = DataHelper.TryGetValueFromReader(Of Int32)(reader, "RegisterID", Int32.MinValue)
      Me._cashierName = DataHelper.TryGetValueFromReader(Of String)(reader, "CashierName", Nothing)
      Me._fiscalWeek = DataHelper.TryGetValueFromReader(Of String)(reader, "FiscalWeek", Nothing)
      Me._fiscalYear = DataHelper.TryGetValueFromReader(Of String)(reader, "FiscalYear", Nothing)
      Me._tradingDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "TradingDate", MxConstants.DATETIME_NULL)
      Me._daySegment = DataHelper.TryGetValueFromReader(Of String)(reader, "DaySegment", Nothing)
      Me._hourPart = DataHelper.TryGetValueFromReader(Of String)(reader, "HourPart", Nothing)
      If closeAfterRead Then
        reader.Close()
      End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
      Me._serviceEvents = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ServiceEvents", Int64.MinValue)
      Me._serviceTime = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ServiceTime", Int64.MinValue)
      ' String defaults are String.Empty here, while the DataRow path passes Nothing for the same
      ' fields. The string setters treat Nothing and String.Empty as different values, so records
      ' built from the two sources may not compare equal field by field.
      Me._entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
      Me._registerID = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "RegisterID", Int32.MinValue)
      Me._cashierName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CashierName", String.Empty)
      Me._fiscalWeek = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FiscalWeek", String.Empty)
      Me._fiscalYear = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FiscalYear", String.Empty)
      Me._tradingDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "TradingDate", MxConstants.DATETIME_NULL)
      Me._daySegment = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DaySegment", String.Empty)
      Me._hourPart = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "HourPart", String.Empty)
    End Sub
#End Region

#Region " Item "
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
      Get
        ' Keys follow the property names in declaration order, and value-type fields are boxed
        ' when added. A caller holding an earlier Items reference keeps the old RegisterID after
        ' the property changes, because the setter replaces the cache rather than updating it.
        If _items Is Nothing Then
          _items = New Dictionary(Of String, Object)
          _items.Add("ServiceEvents", Me._serviceEvents)
          _items.Add("ServiceTime", Me._serviceTime)
          _items.Add("Entity", Me._entity)
          _items.Add("RegisterID", Me._registerID)
          _items.Add("CashierName", Me._cashierName)
          _items.Add("FiscalWeek", Me._fiscalWeek)
          _items.Add("FiscalYear", Me._fiscalYear)
          _items.Add("TradingDate", Me._tradingDate)
          _items.Add("DaySegment", Me._daySegment)
          _items.Add("HourPart", Me._hourPart)
        End If
        Return _items
      End Get
    End Property
#End Region

#Region " Empty "
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As SOSByStoreByHour

    Public Shared ReadOnly Property Empty() As SOSByStoreByHour
      Get
        ' The Shared field keeps the first instance built, and the same object is returned on
        ' every later call for the life of the AppDomain.
        If _empty Is Nothing Then
          Dim emptyInstance As New SOSByStoreByHour
          With emptyInstance
            .ServiceEvents = Int64.MinValue
            .ServiceTime = Int64.MinValue
            .Entity = String.Empty
            .RegisterID = Int32.MinValue
            .CashierName = String.Empty
            .FiscalWeek = String.Empty
            .FiscalYear = String.Empty
            .TradingDate = MxConstants.DATETIME_NULL
            .DaySegment = String.Empty
            .HourPart = String.Empty
          End With
          _empty = emptyInstance
        End If
        Return _empty
      End Get
    End Property
#End Region

#Region " Property Info Collection Factory Methods "

    ''' <summary>
    ''' Returns a fresh collection on each call, listing all ten properties in declaration order.
    ''' Renaming a property without updating its string here makes GetProperty return Nothing for
    ''' that entry.
    ''' </summary>
    Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
      Dim retVal As New PropertyInfoCollection
      Dim t As Type = GetType(SOSByStoreByHour)
      retVal.Add(t.GetProperty("ServiceEvents"))
      retVal.Add(t.GetProperty("ServiceTime"))
      retVal.Add(t.GetProperty("Entity"))
      retVal.Add(t.GetProperty("RegisterID"))
      retVal.Add(t.GetProperty("CashierName"))
      retVal.Add(t.GetProperty("FiscalWeek"))
      retVal.Add(t.GetProperty("FiscalYear"))
      retVal.Add(t.GetProperty("TradingDate"))
      retVal.Add(t.GetProperty("DaySegment"))
      retVal.Add(t.GetProperty("HourPart"))

      Return retVal
    End Function

    ''' <summary>
    ''' Supplies CreateReader's column list by deferring entirely to PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
      Return PropertyInformation()
    End Function
#End Region

  End Class


  ''' <summary>
  ''' Adds conversion constructors to List(Of SOSByStoreByHour), and each one keeps the elements in
  ''' source order.
  ''' </summary>
  <Serializable()> Public Class SOSByStoreByHourList
    Inherits System.Collections.Generic.List(Of SOSByStoreByHour)

#Region " Constructors "

    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of SOSByStoreByHour))
      MyBase.New(collection)
    End Sub
    Public Sub New(ByVal reader As IDataReader)
      Me.New(reader, True)
    End Sub
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
      Try
        While reader.Read
          ' Passing False stops the record constructor from closing the reader partway through the
          ' loop.
          Me.Add(New SOSByStoreByHour(reader, False))
        End While
      Finally
        ' The Finally block also runs when a record constructor throws. With closeAfterRead False,
        ' the reader is left open for the caller to close or dispose.
        If Not reader.IsClosed Then
          If closeAfterRead Then
            reader.Close()
          End If
        End If
      End Try
    End Sub

    Public Sub New(ByVal table As DataTable)
      Dim row As DataRow
      ' An empty table yields an empty list, while a Nothing table fails on table.Rows with a
      ' NullReferenceException.
      For Each row In table.Rows
        Me.Add(New SOSByStoreByHour(row))
      Next
    End Sub

#End Region

#Region "Base List"
    Public Function ToBaseList() As System.Collections.Generic.List(Of EntityBase)
      ' Widens the element type to EntityBase by copying references through an array, so the
      ' records themselves stay shared with this list.
      Return New System.Collections.Generic.List(Of EntityBase)(Me.ToArray)
    End Function
#End Region

#Region " Create Reader "
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of SOSByStoreByHour)
      ' The reader is built over this list instance rather than a copy, with columns taken from
      ' ReaderPropertyInformation.
      Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of SOSByStoreByHour)(Me, SOSByStoreByHour.ReaderPropertyInformation)
    End Function
#End Region

  End Class

End Namespace
