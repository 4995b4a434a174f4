' Models till float movement data. FloatMovementSummary holds one trading day's float figures for
' an entity, FloatMovementSummaryList loads those summaries from a data reader, and
' FloatMovementRecord pairs a summary with a FloatMovementList. Each type exposes its fields
' through a lazily built Items dictionary cached in _items, and every setter clears that cache.
' Summaries fall back to MinValue sentinels for missing numeric fields and to Guid.Empty for
' SyncId, and their Empty instance carries the same sentinels. The record keeps references to its
' list and summary, not copies.
Imports RENVATEC.Utilities

<Serializable()> _
Public Class FloatMovementRecord
    Inherits MxBusinessObject

    Private _movements As FloatMovementList
    Private _summary As FloatMovementSummary
    
    Public Property Movements() As FloatMovementList
        Get
            Return _movements
        End Get
        Set(ByVal value As FloatMovementList)
            ' Replacing the list clears _items, but adding or removing movements inside the same
            ' list does not. Items holds a reference to the list, so such changes still show
            ' through it.
            _movements = value
            _items = Nothing
        End Set
    End Property

    Public Property Summary() As FloatMovementSummary
        Get
            Return _summary
        End Get
        Set(ByVal value As FloatMovementSummary)
            _summary = value
            _items = Nothing
        End Set
    End Property

#Region " Constructors "
    Public Sub New()
        ' Do nothing!
    End Sub

    ''' <summary>
    ''' Stores both references as given, with no checks, so either may be Nothing.
    ''' </summary>
    Public Sub New(movements As FloatMovementList, summary As FloatMovementSummary)
        _movements = movements
        _summary = summary
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        ' Expects the dictionary to hold the objects themselves under the keys that Items uses. A
        ' dictionary taken from Items therefore gives a record that shares the same list and
        ' summary.
        _movements = MxDataUtility.TryGetValueFromDictionary(dictionary, "Movements", CType(Nothing, FloatMovementList))
        _summary = MxDataUtility.TryGetValueFromDictionary(dictionary, "Summary", CType(Nothing, FloatMovementSummary))
    End Sub
#End Region

#Region " Dictionary Functionality "
    Private _items As Dictionary(Of String, Object)
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Stores the two references, not copies, so the snapshot only goes stale when a setter
            ' replaces one of them.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)()
                _items.Add("Movements", _movements)
                _items.Add("Summary", _summary)
            End If

            Return _items
        End Get
    End Property
#End Region

    Shared _empty As FloatMovementRecord
    Public Shared ReadOnly Property Empty() As FloatMovementRecord
        Get
            ' Both members are set to Nothing, which matches a freshly constructed record. The
            ' instance is built once and shared, so assigning to its properties changes Empty for
            ' every caller.
            If _empty Is Nothing Then
                Dim emptyInstance As New FloatMovementRecord()

                With emptyInstance
                    .Movements = Nothing
                    .Summary = Nothing
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property
End Class

<Serializable()> _
Public Class FloatMovementSummary
    Inherits MxBusinessObject

    Public Property FloatMovementSummaryID() As Long
        Get
            Return _floatMovementSummaryID
        End Get
        Set(ByVal value As Long)
            _floatMovementSummaryID = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _floatMovementSummaryID As Long

    ''' <summary>
    ''' EntityID is an Integer in this type, so its sentinel is Int32.MinValue rather than the
    ''' Long.MinValue used for FloatMovementSummaryID.
    ''' </summary>
    Public Property EntityID() As Integer
        Get
            Return _entityID
        End Get
        Set(ByVal value As Integer)
            _entityID = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Integer

    Public Property TradingDay() As Date
        Get
            Return _tradingDay
        End Get
        Set(ByVal value As Date)
            _tradingDay = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _tradingDay As Date

    Public Property LastClosing() As Decimal
        Get
            Return _lastClosing
        End Get
        Set(ByVal value As Decimal)
            _lastClosing = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lastClosing As Decimal

    Public Property TillTopup() As Decimal
        Get
            Return _tillTopup
        End Get
        Set(ByVal value As Decimal)
            _tillTopup = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _tillTopup As Decimal

    Public Property TillSkim() As Decimal
        Get
            Return _tillSkim
        End Get
        Set(ByVal value As Decimal)
            _tillSkim = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _tillSkim As Decimal

    Public Property NotesBanking() As Decimal
        Get
            Return _notesBanking
        End Get
        Set(ByVal value As Decimal)
            _notesBanking = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _notesBanking As Decimal

    Public Property ChangeReceived() As Decimal
        Get
            Return _changeReceived
        End Get
        Set(ByVal value As Decimal)
            _changeReceived = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _changeReceived As Decimal

    Public Property OtherAdjustment() As Decimal
        Get
            Return _otherAdjustment
        End Get
        Set(ByVal value As Decimal)
            _otherAdjustment = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _otherAdjustment As Decimal

    Public Property ExpectedCount() As Decimal
        Get
            Return _expectedCount
        End Get
        Set(ByVal value As Decimal)
            _expectedCount = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _expectedCount As Decimal

    Public Property ActualCount() As Decimal
        Get
            Return _actualCount
        End Get
        Set(ByVal value As Decimal)
            _actualCount = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _actualCount As Decimal

    ''' <summary>
    ''' Reads back as Guid.Empty when no value was supplied, both from the reader and dictionary
    ''' fallbacks and from Empty.
    ''' </summary>
    Public Property SyncId() As Guid
        Get
            Return _syncId
        End Get
        Set(ByVal value As Guid)
            _syncId = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _syncId As Guid

#Region " Constructors "
    ''' <summary>
    ''' Creates a new FloatMovementSummary object.
    ''' </summary>
    Public Sub New()
        ' This function intentionally left blank
    End Sub

    ''' <summary>
    ''' Creates a new FloatMovementSummary object and populates the members with the given values.
    ''' </summary>
    Public Sub New( _
           ByVal floatMovementSummaryID As Long, _
           ByVal entityID As Integer, _
           ByVal tradingDay As Date, _
           ByVal lastClosing As Decimal, _
           ByVal tillTopup As Decimal, _
           ByVal tillSkim As Decimal, _
           ByVal notesBanking As Decimal, _
           ByVal changeReceived As Decimal, _
           ByVal otherAdjustment As Decimal, _
           ByVal expectedCount As Decimal, _
           ByVal actualCount As Decimal, _
           ByVal syncId As Guid _
       )
        ' The fields are assigned directly; _items is still Nothing in a new object, so no cache
        ' needs clearing.
        _floatMovementSummaryID = floatMovementSummaryID
        _entityID = entityID
        _tradingDay = tradingDay
        _lastClosing = lastClosing
        _tillTopup = tillTopup
        _tillSkim = tillSkim
        _notesBanking = notesBanking
        _changeReceived = changeReceived
        _otherAdjustment = otherAdjustment
        _expectedCount = expectedCount
        _actualCount = actualCount
        _syncId = syncId
    End Sub

    ''' <summary>
    ''' Populates this FloatMovementSummary with information retrieved from
    ''' the supplied IDataReader instance.
    ''' </summary>
    ''' <remarks>This constructor expects all fields to be present.</remarks>
    ''' <param name="closeAfterRead">True to close the supplied
    ''' <see cref="IDataReader" /> instance after read.</param>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Visual Basic is case-insensitive, so Reader here is the reader parameter. Only the
        ' current row is read, so Read must already have been called. The monetary fields fall
        ' back to Decimal.MinValue, which keeps a missing value distinct from a real 0.
        _floatMovementSummaryID = MxDataUtility.TryGetValueFromReader(Reader, "FloatMovementSummaryID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromReader(Reader, "EntityID", Int32.MinValue)
        _tradingDay = MxDataUtility.TryGetValueFromReader(Reader, "TradingDay", MxConstants.DATETIME_NULL)
        _lastClosing = MxDataUtility.TryGetValueFromReader(Reader, "LastClosing", Decimal.MinValue)
        _tillTopup = MxDataUtility.TryGetValueFromReader(Reader, "TillTopup", Decimal.MinValue)
        _tillSkim = MxDataUtility.TryGetValueFromReader(Reader, "TillSkim", Decimal.MinValue)
        _notesBanking = MxDataUtility.TryGetValueFromReader(Reader, "NotesBanking", Decimal.MinValue)
        _changeReceived = MxDataUtility.TryGetValueFromReader(Reader, "ChangeReceived", Decimal.MinValue)
        _otherAdjustment = MxDataUtility.TryGetValueFromReader(Reader, "OtherAdjustment", Decimal.MinValue)
        _expectedCount = MxDataUtility.TryGetValueFromReader(Reader, "ExpectedCount", Decimal.MinValue)
        _actualCount = MxDataUtility.TryGetValueFromReader(Reader, "ActualCount", Decimal.MinValue)
        _syncId = MxDataUtility.TryGetValueFromReader(Reader, "SyncId", Guid.Empty)

        ' The list constructor passes False so the reader stays open for the following rows.
        If closeAfterRead Then
            Reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Creates a new FloatMovementSummary from the values in the supplied dictionary.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Mirrors the reader constructor's keys and fallbacks, and the keys match those in Items,
        ' so a dictionary taken from Items rebuilds an equal summary.
        _floatMovementSummaryID = MxDataUtility.TryGetValueFromDictionary(dictionary, "FloatMovementSummaryID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Int32.MinValue)
        _tradingDay = MxDataUtility.TryGetValueFromDictionary(dictionary, "TradingDay", MxConstants.DATETIME_NULL)
        _lastClosing = MxDataUtility.TryGetValueFromDictionary(dictionary, "LastClosing", Decimal.MinValue)
        _tillTopup = MxDataUtility.TryGetValueFromDictionary(dictionary, "TillTopup", Decimal.MinValue)
        _tillSkim = MxDataUtility.TryGetValueFromDictionary(dictionary, "TillSkim", Decimal.MinValue)
        _notesBanking = MxDataUtility.TryGetValueFromDictionary(dictionary, "NotesBanking", Decimal.MinValue)
        _changeReceived = MxDataUtility.TryGetValueFromDictionary(dictionary, "ChangeReceived", Decimal.MinValue)
        _otherAdjustment = MxDataUtility.TryGetValueFromDictionary(dictionary, "OtherAdjustment", Decimal.MinValue)
        _expectedCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "ExpectedCount", Decimal.MinValue)
        _actualCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "ActualCount", Decimal.MinValue)
        _syncId = MxDataUtility.TryGetValueFromDictionary(dictionary, "SyncId", Guid.Empty)
    End Sub
#End Region

#Region " Dictionary Functionality "
    Private _items As Dictionary(Of String, Object)
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' All twelve values are boxed copies taken at this moment. Editing the returned
            ' dictionary does not change the summary, and any setter call discards the snapshot.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)()
                _items.Add("FloatMovementSummaryID", _floatMovementSummaryID)
                _items.Add("EntityID", _entityID)
                _items.Add("TradingDay", _tradingDay)
                _items.Add("LastClosing", _lastClosing)
                _items.Add("TillTopup", _tillTopup)
                _items.Add("TillSkim", _tillSkim)
                _items.Add("NotesBanking", _notesBanking)
                _items.Add("ChangeReceived", _changeReceived)
                _items.Add("OtherAdjustment", _otherAdjustment)
                _items.Add("ExpectedCount", _expectedCount)
                _items.Add("ActualCount", _actualCount)
                _items.Add("SyncId", _syncId)
            End If

            Return _items
        End Get
    End Property
#End Region

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Shared _empty As FloatMovementSummary
    Public Shared ReadOnly Property Empty() As FloatMovementSummary
        Get
            ' Built once and shared, so every caller gets the same mutable instance. Its values
            ' equal the fallbacks the reader and dictionary constructors use, so a summary built
            ' from a source with no values compares field by field with Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New FloatMovementSummary()

                With emptyInstance
                    .FloatMovementSummaryID = Long.MinValue
                    .EntityID = Int32.MinValue
                    .TradingDay = MxConstants.DATETIME_NULL
                    .LastClosing = Decimal.MinValue
                    .TillTopup = Decimal.MinValue
                    .TillSkim = Decimal.MinValue
                    .NotesBanking = Decimal.MinValue
                    .ChangeReceived = Decimal.MinValue
                    .OtherAdjustment = Decimal.MinValue
                    .ExpectedCount = Decimal.MinValue
                    .ActualCount = Decimal.MinValue
                    ' Nothing assigned to a Guid gives Guid.Empty, the same value the constructors
                    ' use as their SyncId fallback.
                    .SyncId = Nothing
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

End Class

<Serializable()> _
   Public Class FloatMovementSummaryList
    Inherits List(Of FloatMovementSummary)

#Region " Constructors "
    Public Sub New()

    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Each Read moves to the next row, and passing False keeps the reader open for it. An
        ' empty result set leaves the list empty, and the reader is closed after the loop either
        ' way.
        While reader.Read()
            Add(New FloatMovementSummary(reader, False))
        End While

        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub

#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Returns a shallow copy of this collection as a List(Of MxBusinessObject).
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' ToArray copies only the references, so both lists point at the same summary objects.
        Return New List(Of MxBusinessObject)(ToArray)
    End Function

#End Region
End Class
