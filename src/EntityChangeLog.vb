' Defines a business object that holds one entity change-log record, where each tracked value
' (open, close, temporary close and reopen dates, gross and selling area, traffic counter ID) is
' paired with its own stored HasChanged flag, plus a list type for collections of these records.
' Records can be built from explicit values, a DataRow, the current row of an IDataReader or a
' dictionary. Every property setter clears a cached name/value dictionary, which Items rebuilds on
' its next read. A shared Empty instance carries the same sentinel values the loading constructors
' pass as fallbacks. PropertyInformation supplies the ordered property metadata that
' EntityChangeLogList.CreateReader uses to expose a list as a data reader.
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Data

''' <summary>
''' The Entity Change Log business object.
''' </summary>
<Serializable()> _
Public Class EntityChangeLog
  Inherits MxBusinessObject

#Region " Properties "

  ''' <summary>
  ''' Hiding the backing field from the debugger leaves only the property visible. Every setter in
  ''' this region follows the same two steps: store the value, then clear _items so that Items
  ''' cannot return stale values.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _entityID As Long
  ''' <summary>
  ''' Entity ID
  ''' </summary>
  Public Overridable Property EntityID As Long
    Get
      Return _entityID
    End Get
    Set(value As Long)
      _entityID = value
      ' Without this reset, Items would keep returning the snapshot built before the change, for
      ' example the old EntityID.
      _items = Nothing
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _openDate As DateTime
  ''' <summary>
  ''' Open date
  ''' </summary>
  Public Overridable Property OpenDate As DateTime
    Get
      Return _openDate
    End Get
    Set(value As DateTime)
      _openDate = value
      _items = Nothing
    End Set
  End Property

  ''' <summary>
  ''' The HasChanged flags are plain stored booleans. Nothing in this class sets them when the
  ''' paired value changes, so assigning OpenDate leaves OpenDateHasChanged as it was.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _openDateHasChanged As Boolean
  ''' <summary>
  ''' Open date has changed
  ''' </summary>
  Public Overridable Property OpenDateHasChanged As Boolean
    Get
      Return _openDateHasChanged
    End Get
    Set(value As Boolean)
      _openDateHasChanged = value
      _items = Nothing
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _closeDate As DateTime
  ''' <summary>
  ''' Close date
  ''' </summary>
  Public Overridable Property CloseDate As DateTime
    Get
      Return _closeDate
    End Get
    Set(value As DateTime)
      _closeDate = value
      _items = Nothing
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _closeDateHasChanged As Boolean
  ''' <summary>
  ''' Close date has changed
  ''' </summary>
  Public Overridable Property CloseDateHasChanged As Boolean
    Get
      Return _closeDateHasChanged
    End Get
    Set(value As Boolean)
      _closeDateHasChanged = value
      _items = Nothing
    End Set
  End Property

  ''' <summary>
  ''' The area values are Integer. Integer.MinValue is the sentinel used when a value is absent, not
  ''' a real area.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _grossArea As Integer
  ''' <summary>
  ''' Gross area
  ''' </summary>
  Public Overridable Property GrossArea As Integer
    Get
      Return _grossArea
    End Get
    Set(value As Integer)
      _grossArea = value
      _items = Nothing
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _grossAreaHasChanged As Boolean
  ''' <summary>
  ''' Gross area has changed
  ''' </summary>
  Public Overridable Property GrossAreaHasChanged As Boolean
    Get
      Return _grossAreaHasChanged
    End Get
    Set(value As Boolean)
      _grossAreaHasChanged = value
      _items = Nothing
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _sellingArea As Integer
  ''' <summary>
  ''' Selling area
  ''' </summary>
  Public Overridable Property SellingArea As Integer
    Get
      Return _sellingArea
    End Get
    Set(value As Integer)
      _sellingArea = value
      _items = Nothing
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _sellingAreaHasChanged As Boolean
  ''' <summary>
  ''' Selling area has changed
  ''' </summary>
  Public Overridable Property SellingAreaHasChanged As Boolean
    Get
      Return _sellingAreaHasChanged
    End Get
    Set(value As Boolean)
      _sellingAreaHasChanged = value
      _items = Nothing
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _tempCloseDate As DateTime
  ''' <summary>
  ''' Temporary closed date
  ''' </summary>
  Public Overridable Property TempCloseDate As DateTime
    Get
      Return _tempCloseDate
    End Get
    Set(value As DateTime)
      _tempCloseDate = value
      _items = Nothing
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _tempCloseDateHasChanged As Boolean
  ''' <summary>
  ''' Temporary closed date has changed
  ''' </summary>
  Public Overridable Property TempCloseDateHasChanged As Boolean
    Get
      Return _tempCloseDateHasChanged
    End Get
    Set(value As Boolean)
      _tempCloseDateHasChanged = value
      _items = Nothing
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _reopenDate As DateTime
  ''' <summary>
  ''' Re-open date
  ''' </summary>
  Public Overridable Property ReopenDate As DateTime
    Get
      Return _reopenDate
    End Get
    Set(value As DateTime)
      _reopenDate = value
      _items = Nothing
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _reopenDateHasChanged As Boolean
  ''' <summary>
  ''' Re-open date has changed
  ''' </summary>
  Public Overridable Property ReopenDateHasChanged As Boolean
    Get
      Return _reopenDateHasChanged
    End Get
    Set(value As Boolean)
      _reopenDateHasChanged = value
      _items = Nothing
    End Set
  End Property

  ''' <summary>
  ''' TrafficCounterID is an Integer, unlike the Long EntityID, so its sentinel is Integer.MinValue.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _trafficCounterID As Integer
  ''' <summary>
  ''' Traffic counter ID
  ''' </summary>
  Public Overridable Property TrafficCounterID As Integer
    Get
      Return _trafficCounterID
    End Get
    Set(value As Integer)
      _trafficCounterID = value
      _items = Nothing
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _trafficCounterIDHasChanged As Boolean
  ''' <summary>
  ''' Traffic counter ID has changed
  ''' </summary>
  Public Overridable Property TrafficCounterIDHasChanged As Boolean
    Get
      Return _trafficCounterIDHasChanged
    End Get
    Set(value As Boolean)
      _trafficCounterIDHasChanged = value
      _items = Nothing
    End Set
  End Property


#End Region

  ''' <summary>
  ''' Creates a new instance of the EntityChangeLog class.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Creates a new instance of the EntityChangeLog class.
  ''' </summary>
  Public Sub New(entityID As Long, openDate As DateTime, openDateHasChanged As Boolean, _
    closeDate As DateTime, closeDateHasChanged As Boolean, grossArea As Integer, _
    grossAreaHasChanged As Boolean, sellingArea As Integer, sellingAreaHasChanged As Boolean, _
    tempCloseDate As DateTime, tempCloseDateHasChanged As Boolean, reopenDate As DateTime, _
    reopenDateHasChanged As Boolean, trafficCounterID As Integer, trafficCounterIDHasChanged As Boolean)

    ' The fields are assigned directly and the setters are bypassed. That is harmless here because
    ' _items is still Nothing in a new instance.
    _entityID = entityID
    _openDate = openDate
    _openDateHasChanged = openDateHasChanged
    _closeDate = closeDate
    _closeDateHasChanged = closeDateHasChanged
    _grossArea = grossArea
    _grossAreaHasChanged = grossAreaHasChanged
    _sellingArea = sellingArea
    _sellingAreaHasChanged = sellingAreaHasChanged
    _tempCloseDate = tempCloseDate
    _tempCloseDateHasChanged = tempCloseDateHasChanged
    _reopenDate = reopenDate
    _reopenDateHasChanged = reopenDateHasChanged
    _trafficCounterID = trafficCounterID
    _trafficCounterIDHasChanged = trafficCounterIDHasChanged
  End Sub

  ''' <summary>
  ''' Creates a new instance of the EntityChangeLog class.
  ''' </summary>
  Public Sub New(ByVal row As DataRow)
    ' Each column is passed a fallback: Long.MinValue or Integer.MinValue for numbers,
    ' MxConstants.DATETIME_NULL for dates and False for flags. These are the same values Empty
    ' assigns.
    _entityID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "EntityID", Long.MinValue)
    _openDate = MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "OpenDate", MxConstants.DATETIME_NULL)
    _openDateHasChanged = MxDataUtility.TryGetValueFromRow(Of Boolean)(row, "OpenDateHasChanged", False)
    _closeDate = MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "CloseDate", MxConstants.DATETIME_NULL)
    _closeDateHasChanged = MxDataUtility.TryGetValueFromRow(Of Boolean)(row, "CloseDateHasChanged", False)
    _grossArea = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "GrossArea", Integer.MinValue)
    _grossAreaHasChanged = MxDataUtility.TryGetValueFromRow(Of Boolean)(row, "GrossAreaHasChanged", False)
    _sellingArea = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "SellingArea", Integer.MinValue)
    _sellingAreaHasChanged = MxDataUtility.TryGetValueFromRow(Of Boolean)(row, "SellingAreaHasChanged", False)
    _tempCloseDate = MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "TempCloseDate", MxConstants.DATETIME_NULL)
    _tempCloseDateHasChanged = MxDataUtility.TryGetValueFromRow(Of Boolean)(row, "TempCloseDateHasChanged", False)
    _reopenDate = MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "ReopenDate", MxConstants.DATETIME_NULL)
    _reopenDateHasChanged = MxDataUtility.TryGetValueFromRow(Of Boolean)(row, "ReopenDateHasChanged", False)
    _trafficCounterID = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "TrafficCounterID", Integer.MinValue)
    _trafficCounterIDHasChanged = MxDataUtility.TryGetValueFromRow(Of Boolean)(row, "TrafficCounterIDHasChanged", False)
  End Sub

  ''' <summary>
  ''' Creates a new EntityChangeLog from a data reader.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
    ' Only the reader's current row is read and Read is never called, so the caller must already
    ' have advanced the reader onto a row.
    _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
    _openDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "OpenDate", MxConstants.DATETIME_NULL)
    _openDateHasChanged = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "OpenDateHasChanged", False)
    _closeDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "CloseDate", MxConstants.DATETIME_NULL)
    _closeDateHasChanged = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "CloseDateHasChanged", False)
    _grossArea = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "GrossArea", Integer.MinValue)
    _grossAreaHasChanged = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "GrossAreaHasChanged", False)
    _sellingArea = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "SellingArea", Integer.MinValue)
    _sellingAreaHasChanged = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "SellingAreaHasChanged", False)
    _tempCloseDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "TempCloseDate", MxConstants.DATETIME_NULL)
    _tempCloseDateHasChanged = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "TempCloseDateHasChanged", False)
    _reopenDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "ReopenDate", MxConstants.DATETIME_NULL)
    _reopenDateHasChanged = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "ReopenDateHasChanged", False)
    _trafficCounterID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "TrafficCounterID", Integer.MinValue)
    _trafficCounterIDHasChanged = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "TrafficCounterIDHasChanged", False)
    ' With the default of True, the reader is closed after this single row. EntityChangeLogList
    ' passes False so its loop can keep reading.
    If closeAfterRead Then reader.Close()
  End Sub

  ''' <summary>
  ''' Creates a new EntityChangeLog from a dictionary.
  ''' </summary>
  Public Sub New(dictionary As IDictionary)
    ' The keys match the keys that Items produces. For example, passing one instance's Items to
    ' this constructor yields an instance with the same fifteen values.
    _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
    _openDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "OpenDate", MxConstants.DATETIME_NULL)
    _openDateHasChanged = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "OpenDateHasChanged", False)
    _closeDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "CloseDate", MxConstants.DATETIME_NULL)
    _closeDateHasChanged = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "CloseDateHasChanged", False)
    _grossArea = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "GrossArea", Integer.MinValue)
    _grossAreaHasChanged = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "GrossAreaHasChanged", False)
    _sellingArea = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "SellingArea", Integer.MinValue)
    _sellingAreaHasChanged = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "SellingAreaHasChanged", False)
    _tempCloseDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "TempCloseDate", MxConstants.DATETIME_NULL)
    _tempCloseDateHasChanged = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "TempCloseDateHasChanged", False)
    _reopenDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "ReopenDate", MxConstants.DATETIME_NULL)
    _reopenDateHasChanged = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "ReopenDateHasChanged", False)
    _trafficCounterID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "TrafficCounterID", Integer.MinValue)
    _trafficCounterIDHasChanged = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "TrafficCounterIDHasChanged", False)
  End Sub

  ''' <summary>
  ''' Lazily built cache of property names to boxed values. Each property setter resets it to
  ''' Nothing.
  ''' </summary>
  Private _items As Dictionary(Of String, Object)
  ''' <summary>
  ''' Dictionary of properties of the class.
  ''' </summary>
  <XmlIgnore()> _
  Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of String, Object)
    Get
      ' The cache is built only on first access, or after a setter has cleared it. It holds boxed
      ' copies of the current field values in the same order as PropertyInformation.
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)
        _items.Add("EntityID", _entityID)
        _items.Add("OpenDate", _openDate)
        _items.Add("OpenDateHasChanged", _openDateHasChanged)
        _items.Add("CloseDate", _closeDate)
        _items.Add("CloseDateHasChanged", _closeDateHasChanged)
        _items.Add("GrossArea", _grossArea)
        _items.Add("GrossAreaHasChanged", _grossAreaHasChanged)
        _items.Add("SellingArea", _sellingArea)
        _items.Add("SellingAreaHasChanged", _sellingAreaHasChanged)
        _items.Add("TempCloseDate", _tempCloseDate)
        _items.Add("TempCloseDateHasChanged", _tempCloseDateHasChanged)
        _items.Add("ReopenDate", _reopenDate)
        _items.Add("ReopenDateHasChanged", _reopenDateHasChanged)
        _items.Add("TrafficCounterID", _trafficCounterID)
        _items.Add("TrafficCounterIDHasChanged", _trafficCounterIDHasChanged)
      End If
      ' The same dictionary instance is returned on every read until a setter clears it. Edits
      ' made to it by a caller change only this cache, not the fields.
      Return _items
    End Get
  End Property

  ''' <summary>
  ''' A single instance is shared across the whole type and holds the sentinel values.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private Shared _empty As EntityChangeLog
  ''' <summary>
  ''' Empty entity change log.
  ''' </summary>
  Public Shared ReadOnly Property Empty() As EntityChangeLog
    Get
      ' The instance is created on the first access, and later calls return the stored one.
      If _empty Is Nothing Then
        Dim emptyInstance As New EntityChangeLog
        With emptyInstance
          ' Assigning through the properties clears _items each time. The values match the
          ' fallbacks used by the row, reader and dictionary constructors.
          .EntityID = Long.MinValue
          .OpenDate = MxConstants.DATETIME_NULL
          .OpenDateHasChanged = False
          .CloseDate = MxConstants.DATETIME_NULL
          .CloseDateHasChanged = False
          .GrossArea = Integer.MinValue
          .GrossAreaHasChanged = False
          .SellingArea = Integer.MinValue
          .SellingAreaHasChanged = False
          .TempCloseDate = MxConstants.DATETIME_NULL
          .TempCloseDateHasChanged = False
          .ReopenDate = MxConstants.DATETIME_NULL
          .ReopenDateHasChanged = False
          .TrafficCounterID = Integer.MinValue
          .TrafficCounterIDHasChanged = False
        End With
        ' The shared field is assigned only after every value has been set, so it never refers to
        ' a half-initialised object.
        _empty = emptyInstance
      End If
      Return _empty
    End Get
  End Property

  ''' <summary>
  ''' Gets a list of properties and descriptions for the EntityChangeLog object
  ''' </summary>
  Public Shared Function PropertyInformation() As PropertyInfoCollection
    ' Builds the ordered property metadata that CreateReader uses to describe the columns of the
    ' list's data reader.
    Dim propList As New PropertyInfoCollection
    Dim objType As Type = GetType(EntityChangeLog)

    ' The names are looked up by reflection, so they must match the property names exactly. For a
    ' name that does not exist, GetProperty returns Nothing, and that Nothing is what gets added.
    propList.Add(objType.GetProperty("EntityID"))
    propList.Add(objType.GetProperty("OpenDate"))
    propList.Add(objType.GetProperty("OpenDateHasChanged"))
    propList.Add(objType.GetProperty("CloseDate"))
    propList.Add(objType.GetProperty("CloseDateHasChanged"))
    propList.Add(objType.GetProperty("GrossArea"))
    propList.Add(objType.GetProperty("GrossAreaHasChanged"))
    propList.Add(objType.GetProperty("SellingArea"))
    propList.Add(objType.GetProperty("SellingAreaHasChanged"))
    propList.Add(objType.GetProperty("TempCloseDate"))
    propList.Add(objType.GetProperty("TempCloseDateHasChanged"))
    propList.Add(objType.GetProperty("ReopenDate"))
    propList.Add(objType.GetProperty("ReopenDateHasChanged"))
    propList.Add(objType.GetProperty("TrafficCounterID"))
    propList.Add(objType.GetProperty("TrafficCounterIDHasChanged"))

    ' The order follows the property declarations and the keys in Items: EntityID first and
    ' TrafficCounterIDHasChanged last.
    Return propList
  End Function

  ''' <summary>
  ''' Gets a list of properties for the EntityChangeLog object.
  ''' </summary>
  Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    ' Reader columns are therefore the full set of fifteen properties. A column added to or
    ' removed from PropertyInformation changes the reader as well.
    Return PropertyInformation()
  End Function


End Class

''' <summary>
''' List of EntityChangeLog objects.
''' </summary>
<Serializable()> _
Public Class EntityChangeLogList
  Inherits List(Of EntityChangeLog)

  ''' <summary>
  ''' Creates a new empty instance of the EntityChangeLogList class.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Creates a new instance of the EntityChangeLogList class.
  ''' </summary>
  Public Sub New(reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
    ' The Finally block closes the reader, when requested, even if building an item throws partway
    ' through; the exception still propagates.
    Try
      ' Each call advances to the next row. A result set with no rows leaves the list empty.
      Do While reader.Read
        ' Passing False stops the item constructor from closing the reader after the first row,
        ' which would end the loop.
        Me.Add(New EntityChangeLog(reader, False))
      Loop
    Finally
      ' The IsClosed check avoids closing a reader that is already closed.
      If Not reader.IsClosed Then
        If closeAfterRead Then reader.Close()
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Creates a new instance of the EntityChangeLogList class.
  ''' </summary>
  Public Sub New(table As DataTable)
    ' One item is added per row, in the table's row order. An empty table gives an empty list.
    Dim row As DataRow
    For Each row In table.Rows
      Me.Add(New EntityChangeLog(row))
    Next
  End Sub

  ''' <summary>
  ''' Converts the list of EntityChangeLogs into a list of MxBusinessObject
  ''' </summary>
  Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
    ' ToArray copies the references, so the new list holds the same EntityChangeLog instances.
    ' Adding or removing items changes only one list, but edits to an item show in both.
    Return New List(Of MxBusinessObject)(Me.ToArray())
  End Function

  ''' <summary>
  ''' Creates a data reader for the list of objects.
  ''' </summary>
  Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityChangeLog)
    ' The resulting reader reads from this list and takes its columns from
    ' ReaderPropertyInformation.
    Return New MxBusinessObjectDataReader(Of EntityChangeLog)(Me, EntityChangeLog.ReaderPropertyInformation())
  End Function

End Class
