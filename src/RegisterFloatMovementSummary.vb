' Holds one set of register float figures (identifiers, trading day, last-used time, and the
' opening, top-up, skim and closing amounts) as a serializable business object. An instance is
' built from direct arguments, from the current row of an IDataReader, or from a dictionary keyed
' by column name. The reader and dictionary paths pass a type-specific minimum value or a null
' date constant as the default for each field. The Items property exposes the same fields as a
' name-to-value dictionary that is built on first read and discarded by every setter. A shared
' Empty instance carries the same sentinel values that those loading paths pass as defaults.
#Region "Namespaces"

Imports System
Imports System.Collections.Generic
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Brinofen.Common.Domain
Imports System.Data

Imports System.Xml.Serialization
Imports RENVATEC.Utilities

#End Region



''' <summary>
''' Setters neither compare old and new values nor raise any change notification; their only side
''' effect besides storing the value is dropping the Items cache.
''' </summary>
<Serializable> _
Public Class RegisterFloatMovementSummary
    Inherits MxBusinessObject

#Region "Class Level Variables"

    ''' <summary>
    ''' Constructors write these backing fields directly, which skips the cache reset the setters
    ''' perform; that is harmless only while _items is still Nothing.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _registerFloatMovementSummaryID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _floatNumber As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tradingDay As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastClosingCount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastUsed As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _openingCount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _topup As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _skim As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _closingCount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _syncId As Guid

#End Region

#Region "Properties"

    Public Property RegisterFloatMovementSummaryID() As Long
        Get
            Return _registerFloatMovementSummaryID
        End Get
        Set(ByVal Value As Long)
            _registerFloatMovementSummaryID = Value
            ' Every setter clears the cached dictionary so the next Items read rebuilds it; for
            ' example, after FloatNumber changes from 1 to 3, Items reports 3 rather than the
            ' cached 1.
            _items = Nothing
        End Set
    End Property

    Public Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal Value As Long)
            _entityID = Value
            _items = Nothing
        End Set
    End Property

    Public Property FloatNumber() As Integer
        Get
            Return _floatNumber
        End Get
        Set(ByVal Value As Integer)
            _floatNumber = Value
            _items = Nothing
        End Set
    End Property

    Public Property TradingDay() As DateTime
        Get
            Return _tradingDay
        End Get
        Set(ByVal Value As DateTime)
            _tradingDay = Value
            _items = Nothing
        End Set
    End Property

    Public Property LastClosingCount() As Decimal
        Get
            Return _lastClosingCount
        End Get
        Set(ByVal Value As Decimal)
            _lastClosingCount = Value
            _items = Nothing
        End Set
    End Property

    Public Property LastUsed() As DateTime
        Get
            Return _lastUsed
        End Get
        Set(ByVal Value As DateTime)
            _lastUsed = Value
            _items = Nothing
        End Set
    End Property

    Public Property OpeningCount() As Decimal
        Get
            Return _openingCount
        End Get
        Set(ByVal Value As Decimal)
            _openingCount = Value
            _items = Nothing
        End Set
    End Property

    Public Property Topup() As Decimal
        Get
            Return _topup
        End Get
        Set(ByVal Value As Decimal)
            _topup = Value
            _items = Nothing
        End Set
    End Property

    Public Property Skim() As Decimal
        Get
            Return _skim
        End Get
        Set(ByVal Value As Decimal)
            _skim = Value
            _items = Nothing
        End Set
    End Property

    Public Property ClosingCount() As Decimal
        Get
            Return _closingCount
        End Get
        Set(ByVal Value As Decimal)
            _closingCount = Value
            _items = Nothing
        End Set
    End Property

    Public Property SyncId() As Guid
        Get
            Return _syncId
        End Get
        Set(ByVal Value As Guid)
            _syncId = Value
            _items = Nothing
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Leaves each field at its language default (0 for numbers, DateTime.MinValue for dates), not
    ''' the MinValue sentinels that Empty and the loading constructors use.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Fields are assigned directly rather than through the setters; _items has never been built at
    ''' this point, so the first Items read reflects these values.
    ''' </summary>
    Public Sub New(ByVal registerFloatMovementSummaryID As Long, ByVal entityID As Long, ByVal floatNumber As Integer, ByVal tradingDay As DateTime, ByVal lastClosingCount As Decimal, ByVal lastUsed As DateTime, ByVal openingCount As Decimal, ByVal topup As Decimal, ByVal skim As Decimal, ByVal closingCount As Decimal, ByVal syncId As Guid)
        _registerFloatMovementSummaryID = registerFloatMovementSummaryID
        _entityID = entityID
        _floatNumber = floatNumber
        _tradingDay = tradingDay
        _lastClosingCount = lastClosingCount
        _lastUsed = lastUsed
        _openingCount = openingCount
        _topup = topup
        _skim = skim
        _closingCount = closingCount
        _syncId = syncId
    End Sub

    ''' <summary>
    ''' Reads only the reader's current row and never calls Read, so the caller must position the
    ''' reader first. With closeAfterRead left at True, the reader is closed after this single row,
    ''' so code looping over several rows must pass False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _registerFloatMovementSummaryID = MxDataUtility.TryGetValueFromReader(reader, "RegisterFloatMovementSummaryID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        _floatNumber = MxDataUtility.TryGetValueFromReader(reader, "FloatNumber", Int32.MinValue)
        _tradingDay = MxDataUtility.TryGetValueFromReader(reader, "TradingDay", MxConstants.DATETIME_NULL)
        _lastClosingCount = MxDataUtility.TryGetValueFromReader(reader, "LastClosingCount", Decimal.MinValue)
        _lastUsed = MxDataUtility.TryGetValueFromReader(reader, "LastUsed", MxConstants.DATETIME_NULL)
        _openingCount = MxDataUtility.TryGetValueFromReader(reader, "OpeningCount", Decimal.MinValue)
        _topup = MxDataUtility.TryGetValueFromReader(reader, "Topup", Decimal.MinValue)
        _skim = MxDataUtility.TryGetValueFromReader(reader, "Skim", Decimal.MinValue)
        _closingCount = MxDataUtility.TryGetValueFromReader(reader, "ClosingCount", Decimal.MinValue)
        ' The Of Guid type argument is written out because a bare Nothing default gives the
        ' compiler no type to infer from.
        _syncId = MxDataUtility.TryGetValueFromReader(Of Guid)(reader, "SyncId", Nothing)
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Uses the same keys and sentinel defaults as the reader constructor, and the keys match the
    ''' ones Items writes, so an Items dictionary has an entry for every field read here.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _registerFloatMovementSummaryID = MxDataUtility.TryGetValueFromDictionary(dictionary, "RegisterFloatMovementSummaryID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        _floatNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "FloatNumber", Int32.MinValue)
        _tradingDay = MxDataUtility.TryGetValueFromDictionary(dictionary, "TradingDay", MxConstants.DATETIME_NULL)
        _lastClosingCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "LastClosingCount", Decimal.MinValue)
        _lastUsed = MxDataUtility.TryGetValueFromDictionary(dictionary, "LastUsed", MxConstants.DATETIME_NULL)
        _openingCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "OpeningCount", Decimal.MinValue)
        _topup = MxDataUtility.TryGetValueFromDictionary(dictionary, "Topup", Decimal.MinValue)
        _skim = MxDataUtility.TryGetValueFromDictionary(dictionary, "Skim", Decimal.MinValue)
        _closingCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "ClosingCount", Decimal.MinValue)
        _syncId = MxDataUtility.TryGetValueFromDictionary(Of Guid)(dictionary, "SyncId", Nothing)
    End Sub

    ''' <summary>
    ''' Built lazily on first read in field order, then reused until a setter sets _items back to
    ''' Nothing; XmlIgnore keeps this derived view out of XML serialization. Callers get the cached
    ''' dictionary object itself.
    ''' </summary>
    <XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("RegisterFloatMovementSummaryID", _registerFloatMovementSummaryID)
                _items.Add("EntityID", _entityID)
                _items.Add("FloatNumber", _floatNumber)
                _items.Add("TradingDay", _tradingDay)
                _items.Add("LastClosingCount", _lastClosingCount)
                _items.Add("LastUsed", _lastUsed)
                _items.Add("OpeningCount", _openingCount)
                _items.Add("Topup", _topup)
                _items.Add("Skim", _skim)
                _items.Add("ClosingCount", _closingCount)
                _items.Add("SyncId", _syncId)
            End If

            Return _items
        End Get
    End Property

#End Region

#Region "Shared"

    ''' <summary>
    ''' Created on first access through the property setters, then the same shared instance is
    ''' returned on every later call. Its values match the defaults the loading constructors pass,
    ''' so a loaded field holding, say, Long.MinValue equals what Empty holds.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As RegisterFloatMovementSummary
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New RegisterFloatMovementSummary()

                With emptyInstance
                    .RegisterFloatMovementSummaryID = Long.MinValue
                    .EntityID = Long.MinValue
                    .FloatNumber = Int32.MinValue
                    .TradingDay = MxConstants.DATETIME_NULL
                    .LastClosingCount = Decimal.MinValue
                    .LastUsed = MxConstants.DATETIME_NULL
                    .OpeningCount = Decimal.MinValue
                    .Topup = Decimal.MinValue
                    .Skim = Decimal.MinValue
                    .ClosingCount = Decimal.MinValue
                    .SyncId = Nothing

                End With
                ' Stored in the shared field only after every property has been set.
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

#End Region

#Region "Class Level Variables"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As RegisterFloatMovementSummary
    ''' <summary>
    ''' Cache behind Items; Nothing means it is rebuilt on the next read.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

End Class
