' Holds one entity record with its currency, open date and current fiscal year and period, and a
' list type that loads many such records from a data reader. EntityAndStatus fills its ten fields
' in one of three ways: from constructor arguments, from named reader columns or from dictionary
' keys. The reader and dictionary paths use fallback values such as Int64.MinValue or
' MxConstants.DATETIME_NULL. Items builds a name-to-value dictionary from those fields only when
' it is first read, and every property setter discards that dictionary on a real change so the
' next read rebuilds it. EntityAndStatusList reads rows one at a time into EntityAndStatus objects
' and can expose itself as a MxBusinessObjectDataReader described by ReaderPropertyInformation.
Imports RENVATEC.Utilities, Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Data
Imports System.Collections.Generic
Imports System.reflection

''' <summary>
''' The reader constructor falls back to Nothing for the two string fields, while the dictionary
''' constructor and Empty use String.Empty, so the same missing value can arrive in either form
''' depending on the source.
''' </summary>
<Serializable()> _
Public Class EntityAndStatus
  Inherits EntityBase

  ''' <summary>
  ''' Leaves every field at its language default (0, Nothing, DateTime.MinValue) rather than the
  ''' MinValue/DATETIME_NULL fallbacks; Empty starts from this constructor and then assigns those
  ''' fallbacks through the setters.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>This contructor is expected to be used by Business Logic to ceate a NEW object. </summary> 
  Public Sub New(ByVal entityID As Int64, _
                 ByVal entity As String, _
                 ByVal entityTypeID As Int64, _
                 ByVal ownerEntityID As Int64, _
                 ByVal currency As Int64, _
                 ByVal openDate As DateTime, _
                 ByVal currentFiscalYear As String, _
                 ByVal currentStartDate As DateTime, _
                 ByVal currentEndDate As DateTime, _
                 ByVal currentPeriodNo As Integer)
      ' Fields are written directly rather than through the properties, so no OnPropertyChanged is
      ' raised here and _items stays Nothing until Items is first read.
      _entityID = entityID
      _entity = entity
      _entityTypeID = entityTypeID
      _ownerEntityID = ownerEntityID
      _currency = currency
      _openDate = openDate
      _currentFiscalYear = currentFiscalYear
      _currentStartDate = currentStartDate
      _currentEndDate = currentEndDate
      _currentPeriodNo = currentPeriodNo
  End Sub

  ''' <summary>
  ''' This contructor is expected to be used by Business Logic to Select the object from the DATABASE. 
  ''' </summary>  	  		
  Public Sub New(ByVal reader As IDataReader)
      ' Passes True, so the reader is closed right after this one row is read; code that loops
      ' over several rows must use the two-argument form with False, as EntityAndStatusList does.
      Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Reads only the reader's current row and never calls Read itself, so the caller must already
  ''' have advanced the reader onto a row; each column is looked up by name with the third argument
  ''' as its fallback.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
      _entityID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "EntityID", Int64.MinValue)
      ' Falls back to Nothing here, whereas the dictionary constructor falls back to String.Empty
      ' for the same key.
      _entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
      _entityTypeID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "EntityTypeID", Int64.MinValue)
      _ownerEntityID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "OwnerEntityID", Int64.MinValue)
      _currency = DataHelper.TryGetValueFromReader(Of Int64)(reader, "Currency", Int64.MinValue)
      _openDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "OpenDate", MxConstants.DATETIME_NULL)
      _currentFiscalYear = DataHelper.TryGetValueFromReader(Of String)(reader, "CurrentFiscalYear", Nothing)
      _currentStartDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "CurrentStartDate", MxConstants.DATETIME_NULL)
      _currentEndDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "CurrentEndDate", MxConstants.DATETIME_NULL)
      ' CurrentPeriodNo is an Integer, so its fallback is Int32.MinValue while the ID and Currency
      ' fields use Int64.MinValue.
      _currentPeriodNo = DataHelper.TryGetValueFromReader(Of Integer)(reader, "CurrentPeriodNo", Int32.MinValue)
      ' Closing happens only after all ten columns have been read, so the row is fully consumed
      ' first.
      If (closeAfterRead) Then
          reader.Close()
      End If
  End Sub
  ''' <summary>
  ''' Looks up the same key names that Items writes, so a dictionary taken from Items carries
  ''' exactly the keys this constructor reads.
  ''' </summary>
  Public Sub New(ByVal dictionary As IDictionary)
      _entityID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", Int64.MinValue)
      _entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
      _entityTypeID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityTypeID", Int64.MinValue)
      _ownerEntityID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "OwnerEntityID", Int64.MinValue)
    _currency = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "Currency", Int64.MinValue)
      _openDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "OpenDate", MxConstants.DATETIME_NULL)
      _currentFiscalYear = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CurrentFiscalYear", String.Empty)
      _currentStartDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "CurrentStartDate", MxConstants.DATETIME_NULL)
      _currentEndDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "CurrentEndDate", MxConstants.DATETIME_NULL)
      _currentPeriodNo = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "CurrentPeriodNo", Int32.MinValue)
  End Sub

  ''' <summary>
  ''' Keeps the computed Items dictionary out of XML serialization.
  ''' </summary>
  <System.Xml.Serialization.XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
      Get
          ' Builds the cache on first access, with keys in the same order as PropertyInformation.
          ' For example, after EntityID is set to 5, the next call builds a new dictionary holding
          ' "EntityID" -> 5; a dictionary obtained before that set keeps the old value.
          If (_items Is Nothing) Then
              _items = New Generic.Dictionary(Of String, Object)
              _items.Add("EntityID", _entityID)
              _items.Add("Entity", _entity)
          _items.Add("EntityTypeID", _entityTypeID)
          _items.Add("OwnerEntityID", _ownerEntityID)
          _items.Add("Currency", _currency)
              _items.Add("OpenDate", _openDate)
              _items.Add("CurrentFiscalYear", _currentFiscalYear)
              _items.Add("CurrentStartDate", _currentStartDate)
              _items.Add("CurrentEndDate", _currentEndDate)
              _items.Add("CurrentPeriodNo", _currentPeriodNo)
          End If
          Return _items
      End Get
  End Property

  ''' <summary>
  ''' Cached result of Items; Nothing means it must be rebuilt on the next read, which every setter
  ''' forces after a change.
  ''' </summary>
  Private _items As Collections.Generic.Dictionary(Of String, Object)

  'private member variables:
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _entityID As Int64
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _entity As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _entityTypeID As Int64
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _ownerEntityID As Int64
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _currency As Int64
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _openDate As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _currentFiscalYear As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _currentStartDate As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _currentEndDate As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _currentPeriodNo As Integer

  Public Overridable Property EntityID() As Int64
      Get
          Return _entityID
      End Get
      Set(ByVal Value As Int64)
          ' Assigning the value already held does nothing: no event is raised and the cached Items
          ' dictionary is kept.
          If (_entityID <> Value) Then
              _entityID = Value
              _items = Nothing
              OnPropertyChanged("EntityID")
          End If
      End Set
  End Property

  Public Overridable Property Entity() As String
      Get
          Return _entity
      End Get
      Set(ByVal Value As String)
          ' The shared String.Equals accepts Nothing on either side and compares ordinally, so
          ' Nothing versus "" counts as a change, and so does "abc" versus "ABC".
          If Not String.Equals(_entity, Value) Then
              _entity = Value
              _items = Nothing
              OnPropertyChanged("Entity")
          End If
      End Set
  End Property

  Public Overridable Property EntityTypeID() As Int64
      Get
          Return _entityTypeID
      End Get
      Set(ByVal Value As Int64)
          If (_entityTypeID <> Value) Then
              _entityTypeID = Value
              _items = Nothing
              OnPropertyChanged("EntityTypeID")
          End If
      End Set
  End Property

  Public Overridable Property OwnerEntityID() As Int64
      Get
          Return _ownerEntityID
      End Get
      Set(ByVal Value As Int64)
          If (_ownerEntityID <> Value) Then
              _ownerEntityID = Value
              _items = Nothing
              OnPropertyChanged("OwnerEntityID")
          End If
      End Set
  End Property

  Public Overridable Property Currency() As Int64
      Get
          Return _currency
      End Get
      Set(ByVal Value As Int64)
          ' Currency is compared as a plain Int64, so any different number, including the
          ' Int64.MinValue fallback, raises the change.
          If (_currency <> Value) Then
              _currency = Value
              _items = Nothing
              OnPropertyChanged("Currency")
          End If
      End Set
  End Property

      Public Overridable Property OpenDate() As DateTime
          Get
              Return _openDate
          End Get
          Set(ByVal Value As DateTime)
              ' DateTime inequality compares ticks only, so two values that differ only in Kind
              ' are treated as equal and nothing changes.
              If (_openDate <> Value) Then
                  _openDate = Value
                  _items = Nothing
                  OnPropertyChanged("OpenDate")
              End If
          End Set
      End Property

      Public Overridable Property CurrentFiscalYear() As String
          Get
              Return _currentFiscalYear
          End Get
          Set(ByVal Value As String)
              If Not String.Equals(_currentFiscalYear, Value) Then
                  _currentFiscalYear = Value
                  _items = Nothing
                  OnPropertyChanged("CurrentFiscalYear")
              End If
          End Set
      End Property

      Public Overridable Property CurrentStartDate() As DateTime
          Get
              Return _currentStartDate
          End Get
          Set(ByVal Value As DateTime)
              ' Start and end dates are set independently; nothing here checks that
              ' CurrentStartDate comes before CurrentEndDate.
              If (_currentStartDate <> Value) Then
                  _currentStartDate = Value
                  _items = Nothing
                  OnPropertyChanged("CurrentStartDate")
              End If
          End Set
      End Property

      Public Overridable Property CurrentEndDate() As DateTime
          Get
              Return _currentEndDate
          End Get
          Set(ByVal Value As DateTime)
              If (_currentEndDate <> Value) Then
                  _currentEndDate = Value
                  _items = Nothing
                  OnPropertyChanged("CurrentEndDate")
              End If
          End Set
      End Property

      Public Overridable Property CurrentPeriodNo() As Integer
          Get
              Return _currentPeriodNo
          End Get
          Set(ByVal Value As Integer)
              If (_currentPeriodNo <> Value) Then
                  _currentPeriodNo = Value
                  _items = Nothing
                  OnPropertyChanged("CurrentPeriodNo")
              End If
          End Set
      End Property

#Region " Empty "

  ''' <summary>
  ''' Creates one shared instance on first access and returns that same object on every later call,
  ''' so setting properties on the result changes what all later callers of Empty see.
  ''' </summary>
  Public Shared ReadOnly Property Empty() As EntityAndStatus
      Get
          If (_empty Is Nothing) Then
              Dim emptyInstance As New EntityAndStatus
              With emptyInstance
                  'set starting empty values:
                  .EntityID = Int64.MinValue
                  ' String.Empty differs from the Nothing default left by the parameterless
                  ' constructor, so this setter does store it and raises its change event.
                  .Entity = String.Empty
              .EntityTypeID = Int64.MinValue
              .OwnerEntityID = Int64.MinValue
              .Currency = Int64.MinValue
                  .OpenDate = MxConstants.DATETIME_NULL
                  .CurrentFiscalYear = String.Empty
                  .CurrentStartDate = MxConstants.DATETIME_NULL
                  .CurrentEndDate = MxConstants.DATETIME_NULL
                  ' Each assignment goes through its setter on the fresh instance, so
                  ' OnPropertyChanged fires once per field while Empty is being built.
                  .CurrentPeriodNo = Int32.MinValue

              End With
              _empty = emptyInstance
          End If
          Return _empty
      End Get
  End Property
  ''' <summary>
  ''' Shared by every caller of Empty and stays Nothing until Empty is first read.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private Shared _empty As EntityAndStatus

#End Region

#Region "AllProperties Helper Info"

  ''' <summary>
  ''' Builds a new collection through reflection on every call, in the same order as the Items keys;
  ''' renaming a property without updating its string here makes GetProperty return Nothing for that
  ''' entry.
  ''' </summary>
  Public Shared Function PropertyInformation() As PropertyInfoCollection
      Dim info As New PropertyInfoCollection
      Dim objectType As Type = GetType(EntityAndStatus)

      ' Looks up each property by its exact name string.
      info.Add(objectType.GetProperty("EntityID"))
      info.Add(objectType.GetProperty("Entity"))
      info.Add(objectType.GetProperty("EntityTypeID"))
      info.Add(objectType.GetProperty("OwnerEntityID"))
      info.Add(objectType.GetProperty("Currency"))
      info.Add(objectType.GetProperty("OpenDate"))
      info.Add(objectType.GetProperty("CurrentFiscalYear"))
      info.Add(objectType.GetProperty("CurrentStartDate"))
      info.Add(objectType.GetProperty("CurrentEndDate"))
      info.Add(objectType.GetProperty("CurrentPeriodNo"))
      Return info
  End Function

  ''' <summary>
  ''' Returns exactly what PropertyInformation returns; CreateReader uses this member to describe
  ''' the reader's columns.
  ''' </summary>
  Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
      Return PropertyInformation()
  End Function

#End Region

End Class

''' <summary>
''' Plain generic list of EntityAndStatus with constructors that load it from a data reader.
''' </summary>
<Serializable()> _
Public Class EntityAndStatusList
  Inherits List(Of EntityAndStatus)

  'default constructor:
  Public Sub New()
    MyBase.New()
  End Sub

  'default list constructor:
  Public Sub New(ByVal collection As IEnumerable(Of EntityAndStatus))
    MyBase.new(collection)
  End Sub

  Public Sub New(ByVal reader As IDataReader)
    ' Passes True, so the reader is closed once all rows have been read.
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Each row is read with closeAfterRead False so the shared reader stays open across the loop. A
  ''' reader with no rows yields an empty list.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    Try
      While reader.Read
        Add(New EntityAndStatus(reader, False))
      End While
    Finally
      ' Finally runs even if a row constructor throws; the IsClosed check avoids closing a reader
      ' that is already closed, and the close happens only when closeAfterRead is True.
      If Not reader.IsClosed Then
        If closeAfterRead Then reader.Close()
      End If
    End Try
  End Sub

  ''' <summary>
  ''' ToArray snapshots the elements and array covariance lets that array serve as IEnumerable(Of
  ''' EntityBase), giving a new list that holds the same element objects.
  ''' </summary>
  Public Function ToBaseList() As List(Of EntityBase)
    Return New List(Of EntityBase)(ToArray)
  End Function

  ''' <summary>
  ''' Passes this list itself along with ReaderPropertyInformation, which supplies the property list
  ''' for the returned reader.
  ''' </summary>
  Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityAndStatus)
    Return New MxBusinessObjectDataReader(Of EntityAndStatus)(Me, EntityAndStatus.ReaderPropertyInformation)
  End Function

End Class
