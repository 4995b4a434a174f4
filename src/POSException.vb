' Defines a serializable entity for one POS exception record with seventeen values, plus a list
' and a keyed collection that hold many of them. An instance is filled from explicit arguments,
' from the current row of a data reader, or from a dictionary; a missing numeric value becomes its
' type's MinValue, and a missing string becomes Nothing from a reader or an empty string from a
' dictionary. Each property setter acts only when the value really changes: it drops the cached
' Items dictionary so the next read rebuilds it, then raises a change notification. The list and
' collection constructors read rows until the reader is exhausted, and both can be wrapped back
' into a data reader using the shared property list.
Option Strict On
Option Explicit On
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports System.Collections.Generic


''' <summary>
''' Entity for one exception row; the seventeen private fields below back the overridable properties
''' one to one, and Key exposes ExceptionCode for use by POSExceptionCollection.
''' </summary>
<Serializable()> _
Public Class POSException
    Inherits EntityBase

#Region " Member Variables "
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _exceptionID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _exceptionName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _exceptionDescription As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _inUse As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _exceptionCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _exceptionAmount As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _exceptionPercent As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _useSetAmount As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _usePercent As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _useEMail As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _eMail As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _criteria As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _autoCheck As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _exceptionReport As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _previousDay As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _notifyHO As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _notifyStores As Boolean
    ''' <summary>
    ''' Lazily built snapshot of all field values keyed by column name; Nothing means it must be
    ''' rebuilt, and every setter resets it to Nothing when its value changes.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)
#End Region

#Region " Public Events"
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Leaves every field at the language default (0, Nothing, False), not the MinValue sentinels
    ''' used by the other constructors and by Empty.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Constructor to accept all property values
    ''' </summary>
Public Sub New(exceptionID As long, exceptionName As string, exceptionDescription As string, inUse As integer, exceptionCode As string, exceptionAmount As double, exceptionPercent As double, useSetAmount As integer, usePercent As integer, useEMail As integer, eMail As string, criteria As integer, autoCheck As integer, exceptionReport As string, previousDay As integer, notifyHO As boolean, notifyStores As boolean)
' Assigns fields directly, so no change notifications are raised and Items starts unbuilt.
MyBase.New()
_exceptionID = exceptionID
_exceptionName = exceptionName
_exceptionDescription = exceptionDescription
_inUse = inUse
_exceptionCode = exceptionCode
_exceptionAmount = exceptionAmount
_exceptionPercent = exceptionPercent
_useSetAmount = useSetAmount
_usePercent = usePercent
_useEMail = useEMail
_eMail = eMail
_criteria = criteria
_autoCheck = autoCheck
_exceptionReport = exceptionReport
_previousDay = previousDay
_notifyHO = notifyHO
_notifyStores = notifyStores
    End Sub
    ''' <summary>
    ''' Constructor to initialize the object with a DataReader value
    ''' </summary>
    ''' <param name="reader">Active Datareader positioned at a record to initialize from</param>
    ''' <remarks>The reader is closed after reading</remarks>
    Public Sub New(reader As IDataReader)
        ' Delegates with closeAfterRead True, so the caller's reader is closed after this one row
        ' is read.
        Me.New(reader, True)
    End Sub


    ''' <summary>
    ''' Constructor to initialize the object with a DataReader value
    ''' </summary>
    ''' <param name="reader">Active Datareader positioned at a record to initialize from</param>
    ''' <remarks>The reader may optionally be closed</remarks>
Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
' Reads the reader's current row without calling Read; each call is given a default, so an absent
' ExceptionID becomes Long.MinValue, which other code can test as a "no value" sentinel.
_exceptionID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ExceptionID", Long.MinValue)
' Missing strings here default to Nothing, whereas the dictionary constructor and Empty use
' String.Empty; code comparing against either must allow for both.
_exceptionName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ExceptionName", Nothing)
_exceptionDescription = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ExceptionDescription", Nothing)
_inUse = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "InUse", Integer.MinValue)
_exceptionCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ExceptionCode", Nothing)
_exceptionAmount = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "ExceptionAmount", Double.MinValue)
_exceptionPercent = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "ExceptionPercent", Double.MinValue)
_useSetAmount = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "UseSetAmount", Integer.MinValue)
_usePercent = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "UsePercent", Integer.MinValue)
_useEMail = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "UseEMail", Integer.MinValue)
_eMail = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EMail", Nothing)
_criteria = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "Criteria", Integer.MinValue)
_autoCheck = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "AutoCheck", Integer.MinValue)
_exceptionReport = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ExceptionReport", Nothing)
_previousDay = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "PreviousDay", Integer.MinValue)
' Flags default to False, so a missing NotifyHO or NotifyStores cannot be told apart from a stored
' False.
_notifyHO = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "NotifyHO", False)
_notifyStores = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "NotifyStores", False)
' Closes only when asked; the list and collection constructors pass False so they can keep calling
' Read for later rows.
If closeAfterRead Then reader.Close()
End Sub
    
''' <summary>
''' Same field mapping as the reader constructor, keyed by the same names that Items produces, so a
''' dictionary taken from Items rebuilds an equal set of values.
''' </summary>
Public Sub New(dictionary As IDictionary)
_exceptionID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ExceptionID", Long.MinValue)
' String defaults are String.Empty here, unlike Nothing in the reader constructor.
_exceptionName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ExceptionName", String.Empty)
_exceptionDescription = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ExceptionDescription", String.Empty)
_inUse = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "InUse", Integer.MinValue)
_exceptionCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ExceptionCode", String.Empty)
_exceptionAmount = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "ExceptionAmount", Double.MinValue)
_exceptionPercent = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "ExceptionPercent", Double.MinValue)
_useSetAmount = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "UseSetAmount", Integer.MinValue)
_usePercent = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "UsePercent", Integer.MinValue)
_useEMail = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "UseEMail", Integer.MinValue)
_eMail = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EMail", String.Empty)
_criteria = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "Criteria", Integer.MinValue)
_autoCheck = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "AutoCheck", Integer.MinValue)
_exceptionReport = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ExceptionReport", String.Empty)
_previousDay = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "PreviousDay", Integer.MinValue)
_notifyHO = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "NotifyHO", False)
_notifyStores = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "NotifyStores", False)
End Sub

#End Region

#Region " Public Properties "
   ''' <summary>
   ''' Excluded from XML serialization; being derived from the fields, it is rebuilt on demand
   ''' rather than stored.
   ''' </summary>
   <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Builds the dictionary once and reuses it until a setter clears _items; any change
            ' made directly to the fields would not show here until then.
            If _items is Nothing then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
	' Value-type fields are boxed into the dictionary, so editing a dictionary entry does not
	' change the field or its property.
	_items.Add("ExceptionID", _exceptionID)
	_items.Add("ExceptionName", _exceptionName)
	_items.Add("ExceptionDescription", _exceptionDescription)
	_items.Add("InUse", _inUse)
	_items.Add("ExceptionCode", _exceptionCode)
	_items.Add("ExceptionAmount", _exceptionAmount)
	_items.Add("ExceptionPercent", _exceptionPercent)
	_items.Add("UseSetAmount", _useSetAmount)
	_items.Add("UsePercent", _usePercent)
	_items.Add("UseEMail", _useEMail)
	_items.Add("EMail", _eMail)
	_items.Add("Criteria", _criteria)
	_items.Add("AutoCheck", _autoCheck)
	_items.Add("ExceptionReport", _exceptionReport)
	_items.Add("PreviousDay", _previousDay)
	_items.Add("NotifyHO", _notifyHO)
	_items.Add("NotifyStores", _notifyStores)
            End If
            Return _items
        End Get
    End Property

Public Overridable Property ExceptionID() As Long
Get
' Visual Basic names are case-insensitive, so _ExceptionID here is the same field declared as
' _exceptionID.
Return _ExceptionID
End Get
Set(value As Long)
' Object.Equals compares the boxed values, so assigning the current value again leaves Items
' cached and raises no event.
If Not System.Object.Equals(_ExceptionID, value) Then
	_ExceptionID = value
	_items = Nothing
	OnPropertyChanged("ExceptionID")
End If
End Set
End Property

Public Overridable Property ExceptionName() As String
Get
Return _ExceptionName
End Get
Set(value As String)
If Not System.Object.Equals(_ExceptionName, value) Then
	_ExceptionName = value
	_items = Nothing
	OnPropertyChanged("ExceptionName")
End If
End Set
End Property

Public Overridable Property ExceptionDescription() As String
Get
Return _ExceptionDescription
End Get
Set(value As String)
If Not System.Object.Equals(_ExceptionDescription, value) Then
	_ExceptionDescription = value
	_items = Nothing
	OnPropertyChanged("ExceptionDescription")
End If
End Set
End Property

Public Overridable Property InUse() As Integer
Get
Return _InUse
End Get
Set(value As Integer)
If Not System.Object.Equals(_InUse, value) Then
	_InUse = value
	_items = Nothing
	OnPropertyChanged("InUse")
End If
End Set
End Property

Public Overridable Property ExceptionCode() As String
Get
Return _ExceptionCode
End Get
Set(value As String)
If Not System.Object.Equals(_ExceptionCode, value) Then
	_ExceptionCode = value
	_items = Nothing
	OnPropertyChanged("ExceptionCode")
End If
End Set
End Property

Public Overridable Property ExceptionAmount() As Double
Get
Return _ExceptionAmount
End Get
Set(value As Double)
' Boxed Double equality treats NaN as equal to NaN, so repeatedly setting NaN raises only the
' first notification.
If Not System.Object.Equals(_ExceptionAmount, value) Then
	_ExceptionAmount = value
	_items = Nothing
	OnPropertyChanged("ExceptionAmount")
End If
End Set
End Property

Public Overridable Property ExceptionPercent() As Double
Get
Return _ExceptionPercent
End Get
Set(value As Double)
If Not System.Object.Equals(_ExceptionPercent, value) Then
	_ExceptionPercent = value
	_items = Nothing
	OnPropertyChanged("ExceptionPercent")
End If
End Set
End Property

Public Overridable Property UseSetAmount() As Integer
Get
Return _UseSetAmount
End Get
Set(value As Integer)
If Not System.Object.Equals(_UseSetAmount, value) Then
	_UseSetAmount = value
	_items = Nothing
	OnPropertyChanged("UseSetAmount")
End If
End Set
End Property

Public Overridable Property UsePercent() As Integer
Get
Return _UsePercent
End Get
Set(value As Integer)
If Not System.Object.Equals(_UsePercent, value) Then
	_UsePercent = value
	_items = Nothing
	OnPropertyChanged("UsePercent")
End If
End Set
End Property

Public Overridable Property UseEMail() As Integer
Get
Return _UseEMail
End Get
Set(value As Integer)
If Not System.Object.Equals(_UseEMail, value) Then
	_UseEMail = value
	_items = Nothing
	OnPropertyChanged("UseEMail")
End If
End Set
End Property

Public Overridable Property EMail() As String
Get
Return _EMail
End Get
Set(value As String)
' Nothing and String.Empty are not equal here, so changing Nothing to an empty string counts as a
' change and raises an event.
If Not System.Object.Equals(_EMail, value) Then
	_EMail = value
	_items = Nothing
	OnPropertyChanged("EMail")
End If
End Set
End Property

Public Overridable Property Criteria() As Integer
Get
Return _Criteria
End Get
Set(value As Integer)
If Not System.Object.Equals(_Criteria, value) Then
	_Criteria = value
	_items = Nothing
	OnPropertyChanged("Criteria")
End If
End Set
End Property

Public Overridable Property AutoCheck() As Integer
Get
Return _AutoCheck
End Get
Set(value As Integer)
If Not System.Object.Equals(_AutoCheck, value) Then
	_AutoCheck = value
	_items = Nothing
	OnPropertyChanged("AutoCheck")
End If
End Set
End Property

Public Overridable Property ExceptionReport() As String
Get
Return _ExceptionReport
End Get
Set(value As String)
If Not System.Object.Equals(_ExceptionReport, value) Then
	_ExceptionReport = value
	_items = Nothing
	OnPropertyChanged("ExceptionReport")
End If
End Set
End Property

Public Overridable Property PreviousDay() As Integer
Get
Return _PreviousDay
End Get
Set(value As Integer)
If Not System.Object.Equals(_PreviousDay, value) Then
	_PreviousDay = value
	_items = Nothing
	OnPropertyChanged("PreviousDay")
End If
End Set
End Property

Public Overridable Property NotifyHO() As Boolean
Get
Return _NotifyHO
End Get
Set(value As Boolean)
' Boolean fields start False, so setting False on a fresh instance is not a change and raises
' nothing.
If Not System.Object.Equals(_NotifyHO, value) Then
	_NotifyHO = value
	_items = Nothing
	OnPropertyChanged("NotifyHO")
End If
End Set
End Property

Public Overridable Property NotifyStores() As Boolean
Get
Return _NotifyStores
End Get
Set(value As Boolean)
If Not System.Object.Equals(_NotifyStores, value) Then
	_NotifyStores = value
	_items = Nothing
	OnPropertyChanged("NotifyStores")
End If
End Set
End Property

#End Region

#Region " Public Methods "

#End Region

#Region " Shared Methods and Functions "
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _Empty As POSException
    Public Shared ReadOnly Property Empty() As POSException
        Get
            ' Created once per process; every later call returns the same object, so comparing by
            ' reference with Empty identifies the sentinel.
            If _Empty Is Nothing Then
                Dim emptyInstance As new POSException
                With emptyInstance
	    ' Goes through the setters rather than the fields, so each value that differs from the
	    ' default raises a change event on the new instance before it is published.
	    .ExceptionID = Long.MinValue
	    .ExceptionName = String.Empty
	    .ExceptionDescription = String.Empty
	    .InUse = Integer.MinValue
	    .ExceptionCode = String.Empty
	    .ExceptionAmount = Double.MinValue
	    .ExceptionPercent = Double.MinValue
	    .UseSetAmount = Integer.MinValue
	    .UsePercent = Integer.MinValue
	    .UseEMail = Integer.MinValue
	    .EMail = String.Empty
	    .Criteria = Integer.MinValue
	    .AutoCheck = Integer.MinValue
	    .ExceptionReport = String.Empty
	    .PreviousDay = Integer.MinValue
	    .NotifyHO = False
	    .NotifyStores = False
                End With
                ' Assigned only after all values are set, so the shared field never points to a
                ' half-filled instance.
                _Empty = emptyInstance
            End If
            Return _Empty
        End get
    End Property

    ''' <summary>
    ''' Builds a new collection on every call, in the order the properties are added below;
    ''' Type.GetProperty yields Nothing for a name that matches no public property, so each string
    ''' must track its property's name.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection()
        Dim t As Type = GetType(POSException)
  properties.Add(t.GetProperty("ExceptionID"))
  properties.Add(t.GetProperty("ExceptionName"))
  properties.Add(t.GetProperty("ExceptionDescription"))
  properties.Add(t.GetProperty("InUse"))
  properties.Add(t.GetProperty("ExceptionCode"))
  properties.Add(t.GetProperty("ExceptionAmount"))
  properties.Add(t.GetProperty("ExceptionPercent"))
  properties.Add(t.GetProperty("UseSetAmount"))
  properties.Add(t.GetProperty("UsePercent"))
  properties.Add(t.GetProperty("UseEMail"))
  properties.Add(t.GetProperty("EMail"))
  properties.Add(t.GetProperty("Criteria"))
  properties.Add(t.GetProperty("AutoCheck"))
  properties.Add(t.GetProperty("ExceptionReport"))
  properties.Add(t.GetProperty("PreviousDay"))
  properties.Add(t.GetProperty("NotifyHO"))
  properties.Add(t.GetProperty("NotifyStores"))
        Return properties
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Returns the same property list; the readers built by CreateReader in both collection
        ' types use it to describe their columns.
        Return PropertyInformation()
    End Function

#End Region

#Region " Implementation "
    ''' <summary>
    ''' The collection key; items whose ExceptionCode is equal share one key, and an item with a
    ''' Nothing code is kept but cannot be found by key.
    ''' </summary>
    Public ReadOnly Property Key() As String
        Get
            Return ExceptionCode
        End Get
    End Property
#End Region
End Class

#Region " Typed Collection "
<Serializable()> _
Public Class POSExceptionList
    Inherits List(Of POSException)
#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructor to load all values from a DataReader
    ''' </summary>
    ''' <param name="reader">Datareader to load from . Must have a Read() method that returns a boolean</param>
    ''' <remarks>The reader is closed when complete.</remarks>
    Public Sub New(reader As IDataReader)
        Me.New(reader, True)
    End Sub


    ''' <summary>
    ''' Constructor to load all values from a DataReader
    ''' </summary>
    ''' <remarks>The Read() method Is called until it returns False.  </remarks>
    Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
        ' Try/Finally ensures the reader is closed when requested even if building a row throws
        ' part way through.
        Try
            Do While reader.Read()
                ' Passes False so a row never closes the shared reader; only the Finally block
                ' below closes it.
                Add(New POSException(reader, False))
            Loop
        Finally
            ' Checks IsClosed first so an already closed reader is not closed again.
            If Not reader.IsClosed AndAlso closeAfterRead Then reader.Close()
        End Try
    End Sub
#End Region

    Public Function ToBaseList() As List(Of EntityBase)
        ' ToArray copies the elements, and array covariance lets them seed a List(Of EntityBase);
        ' adding or removing items in that new list does not alter this one.
        Return New List(Of EntityBase)(ToArray())
    End Function

Public Function CreateReader() As MxBusinessObjectDataReader(Of POSException)
' Wraps this list, in its current order, as a data reader whose columns come from
' ReaderPropertyInformation.
Return New MxBusinessObjectDataReader(Of POSException)(Me, POSException.ReaderPropertyInformation)
End Function


End Class

<Serializable()> _
Public Class POSExceptionCollection
    Inherits System.Collections.ObjectModel.KeyedCollection(Of String, POSException)
#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' KeyedCollection calls this on every insert or replace; a duplicate ExceptionCode makes Add
    ''' throw ArgumentException.
    ''' </summary>
    Protected Overrides Function GetKeyForItem(item As POSException) As String
        Return item.Key
    End Function

    ''' <summary>
    ''' Constructor to load all values from a DataReader
    ''' </summary>
    ''' <param name="reader">Datareader to load from . Must have a Read() method that returns a boolean</param>
    ''' <remarks>The reader is closed when complete.</remarks>
    Public Sub New(reader As IDataReader)
        Me.New(reader, True)
    End Sub


    ''' <summary>
    ''' Constructor to load all values from a DataReader
    ''' </summary>
    ''' <remarks>The Read() method Is called until it returns False.  </remarks>
    Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
        Try
            Do While reader.Read()
                ' Unlike the list, a second row with an ExceptionCode already present makes Add
                ' throw, and the Finally block still closes the reader.
                Add(New POSException(reader, False))
            Loop
        Finally
            If Not reader.IsClosed AndAlso closeAfterRead Then reader.Close()
        End Try
    End Sub
#End Region

Public Function CreateReader() As MxBusinessObjectDataReader(Of POSException)
Return New MxBusinessObjectDataReader(Of POSException)(Me, POSException.ReaderPropertyInformation)
End Function


    ''' <summary>
    ''' Skips any item whose key is already present, so the first item with a given ExceptionCode
    ''' wins instead of Add throwing.
    ''' </summary>
    Public Sub AddRange(rangeToAdd As IList(Of POSException))
        For Each item As POSException In rangeToAdd
            If Not Contains(item.Key) Then
                Add(item)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sub with a ByRef output rather than a Boolean function; on a missing key the caller receives
    ''' defaultValue, which is Nothing when omitted.
    ''' </summary>
    Public Sub TryGetValue(key as String, byref value as POSException, Optional defaultValue as POSException = Nothing)
        If Me.Contains(key) Then
            value = Item(key)
        Else
            value = defaultValue
        End If
    End Sub

    ''' <summary>
    ''' Replaces by position through SetItem, which also updates the key lookup for the new item.
    ''' </summary>
    Public Sub ChangeItem(index As Integer, item As POSException)
        MyBase.SetItem(index, item)
    End Sub

    Public Sub ChangeItem(item As POSException)
        ' IndexOf uses the item's equality; if the item is not in the collection it returns -1,
        ' and SetItem then rejects that index with an ArgumentOutOfRangeException.
        Dim idx As Integer = Items.IndexOf(item)
        MyBase.SetItem(idx, item)
    End Sub

End Class
#End Region
