' Holds one row of a daily scorecard report: an entity ID, entity and description text, and three
' decimal measures (gap, waste, missing), each paired with a value. Instances come from explicit
' arguments, the current row of a data reader, a dictionary, or a copy of another instance. Every
' property setter clears the cached Items dictionary, so it is rebuilt from the current fields the
' next time it is read. The list and keyed collection classes read every row of a reader into
' instances and can expose themselves as a data reader, using the property order that
' PropertyInformation gives.
Option Strict On
Option Explicit On

Imports System.Data
Imports System.Diagnostics
Imports System.Collections.ObjectModel
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

<Serializable()> _
Public Class DailyScorecardReport_2
    Inherits MxBusinessObject

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entity As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _gap As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _gapValue As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _waste As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _wasteValue As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _missing As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _missingValue As Decimal
    ''' <summary>
    ''' One instance is shared by every caller of Empty. It is created on first access and kept for
    ''' the life of the process.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As DailyScorecardReport_2
    ''' <summary>
    ''' Name-to-value snapshot of the fields that Items builds. Nothing means it must be rebuilt, so
    ''' every setter resets it.
    ''' </summary>
    Private _Items As System.Collections.Generic.Dictionary(Of String, Object)

    Public Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            _entityID = value
            ' Without this reset, Items would keep returning the values it captured before the
            ' change.
            _Items = Nothing
        End Set
    End Property

    Public Property Entity() As String
        Get
            Return _entity
        End Get
        Set(ByVal value As String)
            _entity = value
            _Items = Nothing
        End Set
    End Property

    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
            _Items = Nothing
        End Set
    End Property

    Public Property Gap() As Decimal
        Get
            Return _gap
        End Get
        Set(ByVal value As Decimal)
            _gap = value
            _Items = Nothing
        End Set
    End Property

    Public Property GapValue() As Decimal
        Get
            Return _gapValue
        End Get
        Set(ByVal value As Decimal)
            _gapValue = value
            _Items = Nothing
        End Set
    End Property

    Public Property Waste() As Decimal
        Get
            Return _waste
        End Get
        Set(ByVal value As Decimal)
            _waste = value
            _Items = Nothing
        End Set
    End Property

    Public Property WasteValue() As Decimal
        Get
            Return _wasteValue
        End Get
        Set(ByVal value As Decimal)
            _wasteValue = value
            _Items = Nothing
        End Set
    End Property

    Public Property Missing() As Decimal
        Get
            Return _missing
        End Get
        Set(ByVal value As Decimal)
            _missing = value
            _Items = Nothing
        End Set
    End Property

    Public Property MissingValue() As Decimal
        Get
            Return _missingValue
        End Get
        Set(ByVal value As Decimal)
            _missingValue = value
            _Items = Nothing
        End Set
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Writes the fields directly. _Items stays Nothing until Items is first read, so no cache
    ''' reset is needed.
    ''' </summary>
    Public Sub New(ByVal entityID As Long, ByVal [entity] As String, ByVal description As String, ByVal gap As Decimal, ByVal gapValue As Decimal, ByVal waste As Decimal, ByVal wasteValue As Decimal, ByVal missing As Decimal, ByVal missingValue As Decimal)
        _entityID = entityID
        _entity = [entity]
        _description = description
        _gap = gap
        _gapValue = gapValue
        _waste = waste
        _wasteValue = wasteValue
        _missing = missing
        _missingValue = missingValue
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is positioned on and never calls Read. If a column is missing,
    ''' the field gets the given fallback: Long.MinValue for the ID, Nothing for text, and
    ''' Decimal.MinValue for the measures.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _entity = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
        _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _gap = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Gap", Decimal.MinValue)
        _gapValue = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "GapValue", Decimal.MinValue)
        _waste = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Waste", Decimal.MinValue)
        _wasteValue = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "WasteValue", Decimal.MinValue)
        _missing = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Missing", Decimal.MinValue)
        _missingValue = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "MissingValue", Decimal.MinValue)
        ' The list and collection constructors pass False here so the reader stays open for the
        ' next row. A direct caller gets the reader closed by default.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same numeric fallbacks as the reader constructor, but missing text becomes
    ''' String.Empty rather than Nothing. This matches the text values of the Empty instance.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _entity = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
        _description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _gap = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Gap", Decimal.MinValue)
        _gapValue = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "GapValue", Decimal.MinValue)
        _waste = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Waste", Decimal.MinValue)
        _wasteValue = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "WasteValue", Decimal.MinValue)
        _missing = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Missing", Decimal.MinValue)
        _missingValue = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "MissingValue", Decimal.MinValue)
    End Sub

    ''' <summary>
    ''' Copies through the property setters, so each assignment also clears _Items. If source is
    ''' Nothing, the first line throws a NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal source As DailyScorecardReport_2)
        EntityID = source.EntityID
        Entity = source.Entity
        Description = source.Description
        Gap = source.Gap
        GapValue = source.GapValue
        Waste = source.Waste
        WasteValue = source.WasteValue
        Missing = source.Missing
        MissingValue = source.MissingValue
    End Sub

    <XmlIgnoreAttribute()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built lazily. The keys match the names and order in PropertyInformation. The values
            ' are taken from the fields when the dictionary is built, so later changes are only
            ' seen because the setters discard it.
            If _Items Is Nothing Then
                _Items = New Dictionary(Of String, Object)
                _Items.Add("EntityID", _entityID)
                _Items.Add("Entity", _entity)
                _Items.Add("Description", _description)
                _Items.Add("Gap", _gap)
                _Items.Add("GapValue", _gapValue)
                _Items.Add("Waste", _waste)
                _Items.Add("WasteValue", _wasteValue)
                _Items.Add("Missing", _missing)
                _Items.Add("MissingValue", _missingValue)
            End If
            Return _Items
        End Get
    End Property

    Public Shared ReadOnly Property Empty() As DailyScorecardReport_2
        Get
            ' Long.MinValue, Decimal.MinValue and empty strings mark fields that carry no data.
            ' They are the same values the dictionary constructor falls back to.
            If _empty Is Nothing Then
                Dim emptyInstance As New DailyScorecardReport_2
                With emptyInstance
                    .EntityID = Long.MinValue
                    .Entity = String.Empty
                    .Description = String.Empty
                    .Gap = Decimal.MinValue
                    .GapValue = Decimal.MinValue
                    .Waste = Decimal.MinValue
                    .WasteValue = Decimal.MinValue
                    .Missing = Decimal.MinValue
                    .MissingValue = Decimal.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on each call by looking up each property by name through reflection.
    ''' If a property is renamed without changing its string here, GetProperty returns Nothing. The
    ''' order here is what CreateReader passes to MxBusinessObjectDataReader.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim piCol As New PropertyInfoCollection
        Dim tt As Type = GetType(DailyScorecardReport_2)
        piCol.Add(tt.GetProperty("EntityID"))
        piCol.Add(tt.GetProperty("Entity"))
        piCol.Add(tt.GetProperty("Description"))
        piCol.Add(tt.GetProperty("Gap"))
        piCol.Add(tt.GetProperty("GapValue"))
        piCol.Add(tt.GetProperty("Waste"))
        piCol.Add(tt.GetProperty("WasteValue"))
        piCol.Add(tt.GetProperty("Missing"))
        piCol.Add(tt.GetProperty("MissingValue"))
        Return piCol
    End Function

End Class
<Serializable()> _
Public Class DailyScorecardReport_2List
    Inherits List(Of DailyScorecardReport_2)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Calls Read until it returns False and creates one instance per row. A reader with no rows
    ''' gives an empty list and is still closed afterwards.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Do While reader.Read
            Me.Add(New DailyScorecardReport_2(reader, False))
        Loop
        ' The check is needed because the row constructor was told not to close the reader, while
        ' other code may already have closed it.
        If Not reader.IsClosed Then reader.Close()
    End Sub

    ''' <summary>
    ''' The new list is a separate list, so adding or removing entries does not affect this one. The
    ''' items themselves are the same object references.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(MyBase.ToArray())
    End Function

    ''' <summary>
    ''' Wraps this list together with the fixed property order, so the rows can be read back through
    ''' the IDataReader interface.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of DailyScorecardReport_2)
        Return New MxBusinessObjectDataReader(Of DailyScorecardReport_2)(Me, DailyScorecardReport_2.PropertyInformation)
    End Function

End Class
<Serializable()> _
Public Class DailyScorecardReport_2Collection
    Inherits KeyedCollection(Of Long, DailyScorecardReport_2)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Items are keyed by EntityID, and KeyedCollection rejects duplicate keys with an
    ''' ArgumentException. For example, two rows with EntityID 7 make the second Add throw. Two rows
    ''' that both lack an EntityID column both get Long.MinValue and collide the same way.
    ''' </summary>
    Protected Overrides Function GetKeyForItem(ByVal item As DailyScorecardReport_2) As Long
        Return item.EntityID
    End Function

    ''' <summary>
    ''' Uses the same read loop as the list constructor. The difference is that a repeated EntityID
    ''' stops construction at that row with an exception, and the reader is then not closed here.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Do While reader.Read
            Me.Add(New DailyScorecardReport_2(reader, False))
        Loop
        If Not reader.IsClosed Then reader.Close()
    End Sub

    ''' <summary>
    ''' Gives the same reader view as the list type, with rows enumerated in the order they were
    ''' added.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of DailyScorecardReport_2)
        Return New MxBusinessObjectDataReader(Of DailyScorecardReport_2)(Me, DailyScorecardReport_2.PropertyInformation)
    End Function

End Class
