' Defines a serializable record made of two Int64 counters, an Int32 register number, a trading
' date and string fields for entity, cashier, day segment and weekday. It also defines a list type
' over that record. A record can be built from direct values, a DataRow, the current row of an
' IDataReader or an IDictionary. Its property setters store a new value, clear the cached Items
' dictionary and then raise OnPropertyChanged, so the next Items read rebuilds from the fields.
' The list fills itself with one record per reader row or table row. CreateReader turns the list
' back into a data reader, using the property order from PropertyInformation.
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
  ''' Each field can be read through its typed property and also through the Items override of
  ''' EntityBase, which exposes a dictionary keyed by property name.
  ''' </summary>
  <Serializable()> Public Class SOSByStoreByDay
    Inherits EntityBase


#Region " Fields "

    ''' <summary>
    ''' Int64 and Int32 fields cannot hold Nothing, so Int64.MinValue and Int32.MinValue are the
    ''' absent-value markers used by the row, reader and dictionary constructors and by Empty.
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
    Private _tradingDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _daySegment As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _tradingDayOfWeek As String

    ''' <summary>
    ''' Lazily built snapshot returned by Items. Nothing means it must be rebuilt, and every setter
    ''' that stores a different value resets it.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#End Region

#Region " Properties "

    Public Overridable Property ServiceEvents() As Int64
      Get
        Return _serviceEvents
      End Get
      Set(ByVal value As Int64)
        ' Int64 is a value type, so CObj always yields a boxed, non-Nothing object and only the
        ' middle test can be true. The check therefore reduces to Not
        ' _serviceEvents.Equals(value). Setting 5 when the field already holds 5 does nothing: no
        ' event is raised and the cached Items stays valid.
        If (CObj(_serviceEvents) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _serviceEvents.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_serviceEvents) IsNot Nothing)) Then
          _serviceEvents = value
          ' The snapshot is dropped before the change is raised, so Items rebuilds from the current
          ' fields.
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
        ' For strings all three branches matter. Nothing to "A" passes the first, "A" to "B" the
        ' second, and "A" to Nothing the third. The first clause also keeps Equals from being
        ' called on a Nothing field. String.Equals is ordinal and case-sensitive, so "A" to "a"
        ' counts as a change.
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

    Public Overridable Property TradingDate() As DateTime
      Get
        Return _tradingDate
      End Get
      Set(ByVal value As DateTime)
        ' DateTime.Equals compares ticks only, so assigning the same instant with a different Kind
        ' is treated as unchanged and raises no event.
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

    Public Overridable Property TradingDayOfWeek() As String
      Get
        Return _tradingDayOfWeek
      End Get
      Set(ByVal value As String)
        If (_tradingDayOfWeek Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _tradingDayOfWeek.Equals(value)) OrElse (value Is Nothing AndAlso _tradingDayOfWeek IsNot Nothing)) Then
          _tradingDayOfWeek = value
          _items = Nothing
          OnPropertyChanged("TradingDayOfWeek")
        End If
      End Set
    End Property

#End Region

#Region " Constructors "
    ''' <summary>
    ''' Leaves numeric fields at zero and strings at Nothing, not the MinValue and String.Empty
    ''' markers. Empty starts from this constructor and then overwrites every field through the
    ''' setters.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New( _
           ByVal serviceEvents As Int64 _
         , ByVal serviceTime As Int64 _
         , ByVal entity As String _
         , ByVal registerID As Int32 _
         , ByVal cashierName As String _
         , ByVal tradingDate As DateTime _
         , ByVal daySegment As String _
         , ByVal tradingDayOfWeek As String _
         )
      ' Fields are written directly rather than through the setters, so no change event fires
      ' during construction. _items is still Nothing, so Items builds from these values on its
      ' first read.
      Me._serviceEvents = serviceEvents
      Me._serviceTime = serviceTime
      Me._entity = entity
      Me._registerID = registerID
      Me._cashierName = cashierName
      Me._tradingDate = tradingDate
      Me._daySegment = daySegment
      Me._tradingDayOfWeek = tradingDayOfWeek
    End Sub

    Public Sub New(ByVal row As DataRow)
      ' The third argument is the default handed to DataHelper. String columns pass Nothing here,
      ' while the IDictionary constructor passes String.Empty, so the two sources are given
      ' different empty-string defaults.
      Me._serviceEvents = DataHelper.TryGetValueFromRow(Of Int64)(row, "ServiceEvents", Int64.MinValue)
      Me._serviceTime = DataHelper.TryGetValueFromRow(Of Int64)(row, "ServiceTime", Int64.MinValue)
      Me._entity = DataHelper.TryGetValueFromRow(Of String)(row, "Entity", Nothing)
      Me._registerID = DataHelper.TryGetValueFromRow(Of Int32)(row, "RegisterID", Int32.MinValue)
      Me._cashierName = DataHelper.TryGetValueFromRow(Of String)(row, "CashierName", Nothing)
      Me._tradingDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "TradingDate", MxConstants.DATETIME_NULL)
      Me._daySegment = DataHelper.TryGetValueFromRow(Of String)(row, "DaySegment", Nothing)
      Me._tradingDayOfWeek = DataHelper.TryGetValueFromRow(Of String)(row, "TradingDayOfWeek", Nothing)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
      ' Delegates with closeAfterRead set to True, so the reader is closed right after this one
      ' row is read. Code that keeps reading rows must use the two-argument overload with False,
      ' as the list does.
      Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is already positioned on and never calls Read, so the caller
    ''' must advance the reader first.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
      Me._serviceEvents = DataHelper.TryGetValueFromReader(Of Int64)(reader, "ServiceEvents", Int64.MinValue)
      Me._serviceTime = DataHelper.TryGetValueFromReader(Of Int64)(reader, "ServiceTime", Int64.MinValue)
      Me._entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
      Me._registerID = DataHelper.TryGetValueFromReader(Of Int32)(reader, "RegisterID", Int32.MinValue)
      Me._cashierName = DataHelper.TryGetValueFromReader(Of String)(reader, "CashierName", Nothing)
      Me._tradingDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "TradingDate", MxConstants.DATETIME_NULL)
      Me._daySegment = DataHelper.TryGetValueFromReader(Of String)(reader, "DaySegment", Nothing)
      Me._tradingDayOfWeek = DataHelper.TryGetValueFromReader(Of String)(reader, "TradingDayOfWeek", Nothing)
      If closeAfterRead Then
        reader.Close()
      End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
      Me._serviceEvents = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ServiceEvents", Int64.MinValue)
      Me._serviceTime = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ServiceTime", Int64.MinValue)
      ' Unlike the row and reader paths, string defaults here are String.Empty, the same values
      ' Empty assigns.
      Me._entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
      Me._registerID = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "RegisterID", Int32.MinValue)
      Me._cashierName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CashierName", String.Empty)
      Me._tradingDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "TradingDate", MxConstants.DATETIME_NULL)
      Me._daySegment = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DaySegment", String.Empty)
      Me._tradingDayOfWeek = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TradingDayOfWeek", String.Empty)
    End Sub
#End Region

#Region " Item "
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
      Get
        ' Builds the dictionary once and returns the same instance until a setter clears _items.
        ' For example, Items("RegisterID") yields the boxed Int32 field. Edits made to the
        ' returned dictionary do not reach the fields and are lost at the next rebuild.
        If _items Is Nothing Then
          _items = New Dictionary(Of String, Object)
          _items.Add("ServiceEvents", Me._serviceEvents)
          _items.Add("ServiceTime", Me._serviceTime)
          _items.Add("Entity", Me._entity)
          _items.Add("RegisterID", Me._registerID)
          _items.Add("CashierName", Me._cashierName)
          _items.Add("TradingDate", Me._tradingDate)
          _items.Add("DaySegment", Me._daySegment)
          _items.Add("TradingDayOfWeek", Me._tradingDayOfWeek)
        End If
        Return _items
      End Get
    End Property
#End Region

#Region " Empty "
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As SOSByStoreByDay

    Public Shared ReadOnly Property Empty() As SOSByStoreByDay
      Get
        ' Creates one shared instance on first use and returns that same object to every caller,
        ' so a change made through one reference is seen by all. Because it is filled through the
        ' setters, each assignment that differs from the constructor defaults raises
        ' OnPropertyChanged on the fresh instance, for example ServiceEvents going from 0 to
        ' Int64.MinValue.
        If _empty Is Nothing Then
          Dim emptyInstance As New SOSByStoreByDay
          With emptyInstance
            .ServiceEvents = Int64.MinValue
            .ServiceTime = Int64.MinValue
            .Entity = String.Empty
            .RegisterID = Int32.MinValue
            .CashierName = String.Empty
            .TradingDate = MxConstants.DATETIME_NULL
            .DaySegment = String.Empty
            .TradingDayOfWeek = String.Empty
          End With
          _empty = emptyInstance
        End If
        Return _empty
      End Get
    End Property
#End Region

#Region " Property Info Collection Factory Methods "

    ''' <summary>
    ''' Shadows the base method and builds a new collection by reflection on every call. GetProperty
    ''' returns Nothing for a name that no longer exists, so these strings must track the property
    ''' names. The order added here is the column order handed to MxBusinessObjectDataReader through
    ''' ReaderPropertyInformation.
    ''' </summary>
    Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
      Dim retVal As New PropertyInfoCollection
      Dim t As Type = GetType(SOSByStoreByDay)
      retVal.Add(t.GetProperty("ServiceEvents"))
      retVal.Add(t.GetProperty("ServiceTime"))
      retVal.Add(t.GetProperty("Entity"))
      retVal.Add(t.GetProperty("RegisterID"))
      retVal.Add(t.GetProperty("CashierName"))
      retVal.Add(t.GetProperty("TradingDate"))
      retVal.Add(t.GetProperty("DaySegment"))
      retVal.Add(t.GetProperty("TradingDayOfWeek"))

      Return retVal
    End Function

    ''' <summary>
    ''' Entry point used by CreateReader; it returns exactly what PropertyInformation builds.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
      Return PropertyInformation()
    End Function
#End Region

  End Class


  ''' <summary>
  ''' List subclass whose extra constructors convert data sources into records and whose
  ''' CreateReader turns the records back into a data reader.
  ''' </summary>
  <Serializable()> Public Class SOSByStoreByDayList
    Inherits System.Collections.Generic.List(Of SOSByStoreByDay)

#Region " Constructors "

    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of SOSByStoreByDay))
      MyBase.New(collection)
    End Sub
    Public Sub New(ByVal reader As IDataReader)
      Me.New(reader, True)
    End Sub
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
      Try
        ' Each record is built with closeAfterRead set to False, so the per-row constructor leaves
        ' the reader open for the next Read. The loop ends when Read returns False.
        While reader.Read
          Me.Add(New SOSByStoreByDay(reader, False))
        End While
      Finally
        ' Runs even if a record constructor throws. The reader is closed only when closeAfterRead
        ' is set and the reader is not already closed.
        If Not reader.IsClosed Then
          If closeAfterRead Then
            reader.Close()
          End If
        End If
      End Try
    End Sub

    Public Sub New(ByVal table As DataTable)
      Dim row As DataRow
      ' Adds one record per row in table.Rows order, so the DataRow constructor's defaults apply
      ' to any missing value.
      For Each row In table.Rows
        Me.Add(New SOSByStoreByDay(row))
      Next
    End Sub

#End Region

#Region "Base List"
    Public Function ToBaseList() As System.Collections.Generic.List(Of EntityBase)
      ' ToArray copies the element references into a new array. The returned list holds the same
      ' record objects, but adding or removing items there does not affect this list.
      Return New System.Collections.Generic.List(Of EntityBase)(Me.ToArray)
    End Function
#End Region

#Region " Create Reader "
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of SOSByStoreByDay)
      ' Passes this list itself, together with the ordered property list, to
      ' MxBusinessObjectDataReader.
      Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of SOSByStoreByDay)(Me, SOSByStoreByDay.ReaderPropertyInformation)
    End Function
#End Region

  End Class

End Namespace
