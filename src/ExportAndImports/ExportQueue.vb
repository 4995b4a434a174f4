' Defines a change-notifying parameter object and a list type that loads many of them from a data
' reader. Each parameter carries vendor and entity ids, a business day, a start and end date,
' entity type and ownership, accounting system and export entity ids, a flag to skip an entity
' check, and three optional keys. Values enter through the field constructor, a reader row or a
' dictionary. After that, a setter writes only when the new value differs, then clears the Items
' cache and calls OnPropertyChanged. PropertyInformation names the thirteen properties that the
' list's CreateReader passes on.
Imports System.Reflection

Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Logging
Imports Brinofen.Common.Utility
Imports System.Collections.ObjectModel
Imports RENVATEC.Utilities

Namespace ExportAndImports
''' <summary>
''' Derives from EntityBase and overrides its Items. Only the setters call OnPropertyChanged; the
''' field, reader and dictionary constructors write fields directly and raise nothing.
''' </summary>
<Serializable()> _
Public Class ExportQueueParameter
    Inherits EntityBase

#Region " Private fields "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorId As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityId As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _businessDay As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _startDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _endDate As Date
    ''' <summary>
    ''' EntityTypeId starts at 0, and both loaders default it to 0, unlike the other numeric ids,
    ''' which default to MinValue.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityTypeId As Short = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityOwnershipId As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _accSystemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _exportEntityId As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _ignoreEntityCheck As Boolean = False
    ''' <summary>
    ''' The two numeric keys are nullable, so "no key" is Nothing rather than a MinValue value.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _integerKey As Integer?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _longKey As Long?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _stringKey As String

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ExportQueueParameter

    ''' <summary>
    ''' Snapshot built by Items and cleared by every setter that actually changes a value.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#End Region

#Region " Constructors "

    Public Sub New()
    End Sub

    Public Sub New(vendorId As Long,entityId As Long,businessDay As Date,startDate As Date,endDate As Date,entityTypeId As Short,entityOwnershipId As Short,accSystemID As Long,exportEntityId As Long,ignoreEntityCheck As Boolean,integerKey As Integer?,longKey As Long?,stringKey As String)
        _vendorId = vendorId
        _entityId = entityId
        _businessDay = businessDay
        _startDate = startDate
        _endDate = endDate
        _entityTypeId = entityTypeId
        _entityOwnershipId = entityOwnershipId
        _accSystemID = accSystemID
        _exportEntityId = exportEntityId
        _ignoreEntityCheck = ignoreEntityCheck
        _integerKey = integerKey
        _longKey = longKey
        _stringKey = stringKey
    End Sub

    ''' <summary>
    ''' Closes the reader after reading the current row; use the two-argument form with False when
    ''' iterating over rows.
    ''' </summary>
    Public Sub New(reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the current row, so Read must already have returned True. The dates default to
    ''' MxConstants.DATETIME_NULL, the numeric ids to MinValue except EntityTypeId (0), and the
    ''' nullable keys and StringKey to Nothing.
    ''' </summary>
    Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
        _vendorId = DataHelper.TryGetValueFromReader(Of Long)(reader, "VendorId", Long.MinValue)
        _entityId = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityId", Long.MinValue)
        _businessDay = DataHelper.TryGetValueFromReader(Of Date)(reader, "BusinessDay", MxConstants.DATETIME_NULL)
        _startDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "EndDate", MxConstants.DATETIME_NULL)
        _entityTypeId = DataHelper.TryGetValueFromReader(Of Short)(reader, "EntityTypeId", 0)
        _entityOwnershipId = DataHelper.TryGetValueFromReader(Of Short)(reader, "EntityOwnershipId", Short.MinValue)
        _accSystemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "AccSystemID", Long.MinValue)
        _exportEntityId = DataHelper.TryGetValueFromReader(Of Long)(reader, "ExportEntityId", Long.MinValue)
        _ignoreEntityCheck = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IgnoreEntityCheck", False)
        _integerKey = DataHelper.TryGetValueFromReader(Of Integer?)(reader, "IntegerKey", Nothing)
        _longKey = DataHelper.TryGetValueFromReader(Of Long?)(reader, "LongKey", Nothing)
        _stringKey = DataHelper.TryGetValueFromReader(Of String)(reader, "StringKey", Nothing)


        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same keys as the reader constructor, except that StringKey gets String.Empty as its
    ''' default here, where the reader constructor gives Nothing.
    ''' </summary>
    Public Sub New(dictionary As IDictionary)


        _vendorId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "VendorId", Long.MinValue)
        _entityId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityId", Long.MinValue)
        _businessDay = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "BusinessDay", MxConstants.DATETIME_NULL)
        _startDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "EndDate", MxConstants.DATETIME_NULL)
        _entityTypeId = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "EntityTypeId", 0)
        _entityOwnershipId = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "EntityOwnershipId", Short.MinValue)
        _accSystemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "AccSystemID", Long.MinValue)
        _exportEntityId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ExportEntityId", Long.MinValue)
        _ignoreEntityCheck = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IgnoreEntityCheck", False)
        _integerKey = DataHelper.TryGetValueFromDictionary(Of Integer?)(dictionary, "IntegerKey", Nothing)
        _longKey = DataHelper.TryGetValueFromDictionary(Of Long?)(dictionary, "LongKey", Nothing)
        _stringKey = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StringKey", String.Empty)

    End Sub

#End Region

#Region " Mapped Properties "

    Public Overridable Property VendorId As Long
        Get
            Return _vendorId
        End Get
        Set
            ' For a Long, CObj always boxes to a non-Nothing object, so the Nothing tests never
            ' match and the check reduces to Not _vendorId.Equals(value). Example: when the value
            ' is 5 and 5 is assigned, Equals is True, so nothing is stored and no notification is
            ' raised; assigning 6 stores it, clears the cache and notifies.
            If (CObj(_vendorId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _vendorId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vendorId) IsNot Nothing)) Then
                _vendorId = value
                ' The cache is cleared before the notification, so during the event Items already
                ' holds the new values.
                _items = Nothing
                OnPropertyChanged("VendorId")
            End If
        End Set
    End Property

    Public Overridable Property EntityId As Long
        Get
            Return _entityId
        End Get
        Set
            If (CObj(_entityId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _entityId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityId) IsNot Nothing)) Then
                _entityId = value
                _items = Nothing
                OnPropertyChanged("EntityId")
            End If
        End Set
    End Property

    Public Overridable Property BusinessDay As Date
        Get
            Return _businessDay
        End Get
        Set
            ' DateTime.Equals compares ticks only, so a value with the same ticks but a different
            ' Kind is treated as unchanged and raises no notification.
            If (CObj(_businessDay) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _businessDay.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_businessDay) IsNot Nothing)) Then
                _businessDay = value
                _items = Nothing
                OnPropertyChanged("BusinessDay")
            End If
        End Set
    End Property

    Public Overridable Property StartDate As Date
        Get
            Return _startDate
        End Get
        Set
            If (CObj(_startDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _startDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_startDate) IsNot Nothing)) Then
                _startDate = value
                _items = Nothing
                OnPropertyChanged("StartDate")
            End If
        End Set
    End Property

    Public Overridable Property EndDate As Date
        Get
            Return _endDate
        End Get
        Set
            If (CObj(_endDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _endDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_endDate) IsNot Nothing)) Then
                _endDate = value
                _items = Nothing
                OnPropertyChanged("EndDate")
            End If
        End Set
    End Property

    Public Overridable Property EntityTypeId As Short
        Get
            Return _entityTypeId
        End Get
        Set
            If (CObj(_entityTypeId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _entityTypeId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityTypeId) IsNot Nothing)) Then
                _entityTypeId = value
                _items = Nothing
                OnPropertyChanged("EntityTypeId")
            End If
        End Set
    End Property

    Public Overridable Property EntityOwnershipId As Short
        Get
            Return _entityOwnershipId
        End Get
        Set
            If (CObj(_entityOwnershipId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _entityOwnershipId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityOwnershipId) IsNot Nothing)) Then
                _entityOwnershipId = value
                _items = Nothing
                OnPropertyChanged("EntityOwnershipId")
            End If
        End Set
    End Property

    Public Overridable Property AccSystemID As Long
        Get
            Return _accSystemID
        End Get
        Set
            If (CObj(_accSystemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _accSystemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_accSystemID) IsNot Nothing)) Then
                _accSystemID = value
                _items = Nothing
                OnPropertyChanged("AccSystemID")
            End If
        End Set
    End Property

    Public Overridable Property ExportEntityId As Long
        Get
            Return _exportEntityId
        End Get
        Set
            If (CObj(_exportEntityId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _exportEntityId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_exportEntityId) IsNot Nothing)) Then
                _exportEntityId = value
                _items = Nothing
                OnPropertyChanged("ExportEntityId")
            End If
        End Set
    End Property

    Public Overridable Property IgnoreEntityCheck As Boolean
        Get
            Return _ignoreEntityCheck
        End Get
        Set
            ' On a new instance, setting False raises nothing, because the field already starts
            ' False.
            If (CObj(_ignoreEntityCheck) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _ignoreEntityCheck.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_ignoreEntityCheck) IsNot Nothing)) Then
                _ignoreEntityCheck = value
                _items = Nothing
                OnPropertyChanged("IgnoreEntityCheck")
            End If
        End Set
    End Property

    Public Overridable Property IntegerKey As Integer?
        Get
            Return _integerKey
        End Get
        Set
            ' Nothing to 7 matches the first test. 7 to 8 and 7 to Nothing match the second,
            ' because CObj of an empty nullable is Nothing and Integer.Equals(Nothing) is False. 7
            ' to 7 and Nothing to Nothing match neither, so there is no write and no notification.
            If (Not _integerKey.HasValue AndAlso value.HasValue) OrElse (_integerKey.HasValue AndAlso Not _integerKey.Value.Equals(CObj(value))) Then
                _integerKey = value
                _items = Nothing
                OnPropertyChanged("IntegerKey")
            End If
        End Set
    End Property

    Public Overridable Property LongKey As Long?
        Get
            Return _longKey
        End Get
        Set
            ' Follows the same change rules as IntegerKey, applied to Long values.
            If (Not _longKey.HasValue AndAlso value.HasValue) OrElse (_longKey.HasValue AndAlso Not _longKey.Value.Equals(CObj(value))) Then
                _longKey = value
                _items = Nothing
                OnPropertyChanged("LongKey")
            End If
        End Set
    End Property

    Public Overridable Property StringKey As String
        Get
            Return _stringKey
        End Get
        Set
            ' _stringKey.Equals runs only when both values are non-Nothing, because the first test
            ' short-circuits the Nothing-to-value case. String.Equals is ordinal and
            ' case-sensitive, so "abc" to "ABC" counts as a change.
            If (_stringKey Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _stringKey.Equals(value)) OrElse (value Is Nothing AndAlso _stringKey IsNot Nothing)) Then
                _stringKey = value
                _items = Nothing
                OnPropertyChanged("StringKey")
            End If
        End Set
    End Property

#End Region

#Region " Un-mapped Properties "

    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilt only after a setter cleared it. Boxing an empty nullable yields Nothing, so
            ' an unset IntegerKey or LongKey appears in the dictionary as Nothing.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("VendorId", _vendorId)
                _items.Add("EntityId", _entityId)
                _items.Add("BusinessDay", _businessDay)
                _items.Add("StartDate", _startDate)
                _items.Add("EndDate", _endDate)
                _items.Add("EntityTypeId", _entityTypeId)
                _items.Add("EntityOwnershipId", _entityOwnershipId)
                _items.Add("AccSystemID", _accSystemID)
                _items.Add("ExportEntityId", _exportEntityId)
                _items.Add("IgnoreEntityCheck", _ignoreEntityCheck)
                _items.Add("IntegerKey", _integerKey)
                _items.Add("LongKey", _longKey)
                _items.Add("StringKey", _stringKey)

            End If
            Return _items
        End Get
    End Property

    Public Shared ReadOnly Property Empty() As ExportQueueParameter
        Get
            ' Built through the setters, so on the fresh instance only values that differ from the
            ' starting state call OnPropertyChanged. VendorId going from 0 to Long.MinValue does,
            ' and so does StringKey going from Nothing to String.Empty. EntityTypeId 0,
            ' IgnoreEntityCheck False and the Nothing keys do not. The result is cached and shared
            ' by all later calls.
            If _empty Is Nothing Then
                Dim emptyInstance As New ExportQueueParameter()
                With emptyInstance
                    .VendorId = Long.MinValue
                    .EntityId = Long.MinValue
                    .BusinessDay = MxConstants.DATETIME_NULL
                    .StartDate = MxConstants.DATETIME_NULL
                    .EndDate = MxConstants.DATETIME_NULL
                    .EntityTypeId = 0
                    .EntityOwnershipId = Short.MinValue
                    .AccSystemID = Long.MinValue
                    .ExportEntityId = Long.MinValue
                    .IgnoreEntityCheck = False
                    .IntegerKey = Nothing
                    .LongKey = Nothing
                    .StringKey = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " Shared Methods "

    ''' <summary>
    ''' Follows the same order as the Items keys. The strings must match the property names exactly,
    ''' including the capitalisation of AccSystemID and ExportEntityId, since GetProperty returns
    ''' Nothing for an unknown name.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim result As New PropertyInfoCollection
        Dim t As Type = GetType(ExportQueueParameter)
        result.Add(t.GetProperty("VendorId"))
        result.Add(t.GetProperty("EntityId"))
        result.Add(t.GetProperty("BusinessDay"))
        result.Add(t.GetProperty("StartDate"))
        result.Add(t.GetProperty("EndDate"))
        result.Add(t.GetProperty("EntityTypeId"))
        result.Add(t.GetProperty("EntityOwnershipId"))
        result.Add(t.GetProperty("AccSystemID"))
        result.Add(t.GetProperty("ExportEntityId"))
        result.Add(t.GetProperty("IgnoreEntityCheck"))
        result.Add(t.GetProperty("IntegerKey"))
        result.Add(t.GetProperty("LongKey"))
        result.Add(t.GetProperty("StringKey"))
        Return result

    End Function

    ''' <summary>
    ''' Returns the same set as PropertyInformation; the list's CreateReader goes through this one.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class

''' <summary>
''' Holds parameters loaded row by row from a reader, or wraps an existing sequence.
''' </summary>
<Serializable()> _
Public Class ExportQueueParameterList
    Inherits List(Of ExportQueueParameter)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Copies the references from the sequence into the new list; the parameter objects are shared
    ''' with the source, not cloned.
    ''' </summary>
    Public Sub New(collection As IEnumerable(Of ExportQueueParameter))
        MyBase.New(collection)
    End Sub


    ''' <summary>
    ''' By default, closes the reader once every row has been read.
    ''' </summary>
    Public Sub New(reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
        ' Each row is built with closeAfterRead False so the loop can keep reading. The Finally
        ' block closes the reader only when asked and when it is still open, and it also runs when
        ' a row throws.
        Try
            While reader.Read()
                Me.Add(New ExportQueueParameter(reader,False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns a new list holding the same objects typed as EntityBase, so changes made to an item
    ''' show through both lists.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Passes this list and the thirteen properties from ReaderPropertyInformation to a new
    ''' MxBusinessObjectDataReader.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of ExportQueueParameter)
        Return New MxBusinessObjectDataReader(Of ExportQueueParameter)(Me, ExportQueueParameter.ReaderPropertyInformation)
    End Function


End Class
End Namespace
