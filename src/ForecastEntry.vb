' Holds one forecast entry record as a business object and builds lists of them from query
' results. A ForecastEntry can be filled from the current row of an IDataReader, from an
' IDictionary, from another instance or from explicit values. Every property setter clears the
' cached Items dictionary so that the base class reads current values. ForecastEntryList walks a
' reader row by row, asks each item to leave it open, and closes it once at the end. A shared
' Empty instance holds the marker values used for "no value".
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities


<Serializable()>
Public Class ForecastEntry
    Inherits MxBusinessObject

#Region " Enumerations "
#End Region

#Region " Member Variables "

    ''' <summary>
    ''' Ids use Long.MinValue, not zero, as the no-value marker in the reader, dictionary and Empty
    ''' paths. The parameterless constructor leaves them at 0.
    ''' </summary>
    Private _forecastEntryId As Long
    Private _name As String
    Private _entityId As Long
    Private _forecastRuleId As Long
    Private _copyEntityId As Long
    ''' <summary>
    ''' The reader fallback, the dictionary fallback and Empty all use this same date literal, so a
    ''' change here must be made in all four places.
    ''' </summary>
    Private _copyDateEnd As DateTime = #1/1/2000#
    Private _forecastRuleName As String
    Private _copyEntityName As String
    Private Shared _empty As ForecastEntry

#End Region


#Region " Constructors and basic properties "
    Public Property ForecastEntryId() As Long
        Get
            Return _forecastEntryId
        End Get
        Set(ByVal value As Long)
            _forecastEntryId = value
            ' Clearing _items makes Items rebuild from the fields on its next read, so the cache
            ' never shows stale values. Every setter follows this rule, and any new property must
            ' as well.
            _items = Nothing
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
            _items = Nothing
        End Set
    End Property
    Public Property EntityId() As Long
        Get
            Return _entityId
        End Get
        Set(ByVal value As Long)
            _entityId = value
            _items = Nothing
        End Set
    End Property

    Public Property ForecastRuleId() As Long
        Get
            Return _forecastRuleId
        End Get
        Set(ByVal value As Long)
            _forecastRuleId = value
            _items = Nothing
        End Set
    End Property
    Public Property CopyEntityId() As Long
        Get
            Return _copyEntityId
        End Get
        Set(ByVal value As Long)
            _copyEntityId = value
            _items = Nothing
        End Set
    End Property
    Public Property CopyDateEnd() As DateTime
        Get
            Return _copyDateEnd
        End Get
        Set(ByVal value As DateTime)
            _copyDateEnd = value
            _items = Nothing
        End Set
    End Property

    Public Property ForecastRuleName() As String
        Get
            Return _forecastRuleName
        End Get
        Set(value As String)
            _forecastRuleName = value
            _items = Nothing
        End Set
    End Property
    Public Property CopyEntityName() As String
        Get
            Return _copyEntityName
        End Get
        Set(value As String)
            _copyEntityName = value
            _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Leaves the fields at .NET defaults (0, Nothing), except CopyDateEnd, which keeps its
    ''' initializer. This is not the same state as Empty.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(
        forecastEntryId As Long, name As String, entityId As Long, forecastRuleId As Long, copyEntityId As Long, copyDateEnd As DateTime, forecastRuleName As String, copyEntityName As String)

        ' Assigns the fields directly instead of through the setters. On a new object _items is
        ' still Nothing, so no cache reset is needed.
        _forecastEntryId = forecastEntryId
        _name = name
        _entityId = entityId
        _forecastRuleId = forecastRuleId
        _copyEntityId = copyEntityId
        _copyDateEnd = copyDateEnd
        _forecastRuleName = forecastRuleName
        _copyEntityName = copyEntityName
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is already on and never calls Read, so the caller must advance
    ''' the reader first. If closeAfterRead is left True, the reader closes after this single row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _forecastEntryId = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ForecastEntryId", Long.MinValue)
        ' Strings fall back to Nothing here but to String.Empty in the dictionary constructor and
        ' in Empty, so blank-name checks must handle both.
        _name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
        _entityId = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityId", Long.MinValue)
        _forecastRuleId = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ForecastRuleId", Long.MinValue)
        _copyEntityId = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "CopyEntityId", Long.MinValue)
        _copyDateEnd = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "CopyDateEnd", #1/1/2000#)
        _forecastRuleName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ForecastRuleName", Nothing)
        _copyEntityName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "CopyEntityName", Nothing)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _forecastEntryId = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ForecastEntryId", Long.MinValue)
        _name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
        _entityId = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityId", Long.MinValue)
        _forecastRuleId = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ForecastRuleId", Long.MinValue)
        _copyEntityId = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "CopyEntityId", Long.MinValue)
        _copyDateEnd = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "CopyDateEnd", #1/1/2000#)
        _forecastRuleName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ForecastRuleName", String.Empty)
        _copyEntityName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "CopyEntityName", String.Empty)
    End Sub

    ''' <summary>
    ''' Copies through the setters, so each assignment also clears _items, and the copy builds its
    ''' own cache on first use.
    ''' </summary>
    Public Sub New(ByVal source As ForecastEntry)
        ForecastEntryId = source.ForecastEntryId
        Name = source.Name
        EntityId = source.EntityId
        ForecastRuleId = source.ForecastRuleId
        CopyEntityId = source.CopyEntityId
        CopyDateEnd = source.CopyDateEnd
        ForecastRuleName = source.ForecastRuleName
        CopyEntityName = source.CopyEntityName
    End Sub
#End Region

#Region " Base Class Overrides "
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlIgnore leaves this out of XML output. The dictionary holds boxed snapshots of the fields,
    ''' so editing it does not change the object. The same instance is returned until a setter
    ''' clears it.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()>
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ForecastEntryId", _forecastEntryId)
                _items.Add("Name", _name)
                _items.Add("EntityId", _entityId)
                _items.Add("ForecastRuleId", _forecastRuleId)
                _items.Add("CopyEntityId", _copyEntityId)
                _items.Add("CopyDateEnd", _copyDateEnd)
                _items.Add("ForecastRuleName", _forecastRuleName)
                _items.Add("CopyEntityName", _copyEntityName)
            End If
            Return _items
        End Get
    End Property
#End Region

#Region " Empty Item "
    Public Shared ReadOnly Property Empty() As ForecastEntry
        Get
            ' Built on first access and then shared by all callers. Its setters are public, so
            ' changing a property on Empty changes it for everyone.
            If _empty Is Nothing Then
                Dim emptyInstance As New ForecastEntry()
                With emptyInstance
                    .ForecastEntryId = Long.MinValue
                    .Name = String.Empty
                    .EntityId = Long.MinValue
                    .ForecastRuleId = Long.MinValue
                    .CopyEntityId = Long.MinValue
                    .CopyDateEnd = #1/1/2000#
                    .ForecastRuleName = String.Empty
                    .CopyEntityName = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region
End Class

<Serializable()>
Public Class ForecastEntryList
    Inherits List(Of ForecastEntry)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passing False keeps the reader open between rows. An empty result gives an empty list. The
    ''' IsClosed check avoids closing twice.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()
        While reader.Read()
            Me.Add(New ForecastEntry(reader, False))
        End While

        If reader.IsClosed = False Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' The new list holds the same ForecastEntry objects typed as MxBusinessObject. Adding or
    ''' removing items on one list does not affect the other, but edits to an item show in both.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

End Class
