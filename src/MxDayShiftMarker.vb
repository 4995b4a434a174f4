' Models day and shift boundary markers and simple event messages as entities, plus lists that
' bulk-load them. A marker can be built from a DataRow, a positioned IDataReader, an IDictionary,
' an XmlNode or another marker. Every property setter clears a cached name-to-value dictionary, so
' Items is rebuilt from the current fields the next time it is read. The list types fill
' themselves by looping over their source and calling the matching per-item constructor, with the
' reader left open until the loop ends. A marker list can also be exposed as a data reader whose
' columns come from the reflected property list. MxEvent and MxEventList follow the same caching
' and reader-loading pattern for a type and text pair.
Imports System.Xml
Imports System.Collections
Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Linq
Imports RENVATEC.Utilities

''' <summary>
''' Each backing field has an Overridable property that raises OnPropertyChanged only when the value
''' differs. The loading constructors write the fields directly and raise no notifications. The copy
''' constructor and the Empty property go through the setters instead.
''' </summary>
<Serializable()> _
Public Class MxDayShiftMarker
    Inherits EntityBase

    ''' <summary>
    ''' DebuggerBrowsable Never hides these backing fields from debugger views, so only the
    ''' properties are shown there.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mXDayShiftMarkerID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _markerType As Byte
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _markerDateTime As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _posCalendarDay As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _source As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _registerID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dayType As MxDayRule.DayType = MxDayRule.DayType.TradingDay

    ''' <summary>
    ''' Filled lazily by the Empty property, and after that the same instance is handed to every
    ''' caller.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As MxDayShiftMarker

    Public Enum MxMarkerSource As Integer
        Generated = 0
        POS = 1
        WorkFlow = 2
        ServerManager = 3
    End Enum

    ''' <summary>
    ''' MarkerType is stored as a raw Byte, so these members are matched by number. A byte outside 0
    ''' to 5 can still be stored, and it matches none of them.
    ''' </summary>
    Public Enum MxMarkerType As Byte
        DayClose = 0
        DayShift = 1
        DayShiftEnd = 2
        DayOpen = 3
        DayOpenInfoOnly = 4
        DayCloseInfoOnly = 5
    End Enum

    Public ReadOnly Property IsDayMarkerType() As Boolean
        Get
            ' True only for DayOpen (3) and DayClose (0). DayShift, DayShiftEnd and the two
            ' InfoOnly variants (4 and 5) all return False.
            Return (_markerType = MxMarkerType.DayOpen OrElse _
                    _markerType = MxMarkerType.DayClose)
        End Get
    End Property

    Public Overridable Property MXDayShiftMarkerID() As Long
        Get
            Return _mXDayShiftMarkerID
        End Get
        Set(ByVal value As Long)
            ' Boxing a Long never yields Nothing, so only the Not Equals test decides here.
            ' Assigning the value already held neither clears the cache nor raises a notification.
            If (CObj(_mXDayShiftMarkerID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _mXDayShiftMarkerID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_mXDayShiftMarkerID) IsNot Nothing) Then
                _mXDayShiftMarkerID = value
                ' Without this reset, Items would keep returning the old value until something
                ' else cleared it.
                _items = Nothing
                OnPropertyChanged("MXDayShiftMarkerID")
            End If
        End Set
    End Property

    Public Overridable Property MarkerType() As Byte
        Get
            Return _markerType
        End Get
        Set(ByVal value As Byte)
            If (CObj(_markerType) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _markerType.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_markerType) IsNot Nothing) Then
                _markerType = value
                _items = Nothing
                OnPropertyChanged("MarkerType")
            End If
        End Set
    End Property

    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            ' For strings the three clauses cover Nothing to value, value to a different value,
            ' and value to Nothing. The first clause short-circuits before Equals is ever called
            ' on a Nothing _description, and Nothing to Nothing counts as no change.
            If (_description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _description.Equals(value) OrElse value Is Nothing AndAlso _description IsNot Nothing) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property MarkerDateTime() As Date
        Get
            Return _markerDateTime
        End Get
        Set(ByVal value As Date)
            ' Date.Equals compares ticks, so any difference, even a fraction of a second, counts
            ' as a change and raises a notification.
            If (CObj(_markerDateTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _markerDateTime.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_markerDateTime) IsNot Nothing) Then
                _markerDateTime = value
                _items = Nothing
                OnPropertyChanged("MarkerDateTime")
            End If
        End Set
    End Property

    Public Overridable Property PosCalendarDay() As Date
        Get
            Return _posCalendarDay
        End Get
        Set(ByVal value As Date)
            If (CObj(_posCalendarDay) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _posCalendarDay.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_posCalendarDay) IsNot Nothing) Then
                _posCalendarDay = value
                _items = Nothing
                OnPropertyChanged("PosCalendarDay")
            End If
        End Set
    End Property

    Public Overridable Property Source() As String
        Get
            Return _source
        End Get
        Set(ByVal value As String)
            If (_source Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _source.Equals(value) OrElse value Is Nothing AndAlso _source IsNot Nothing) Then
                _source = value
                _items = Nothing
                OnPropertyChanged("Source")
            End If
        End Set
    End Property

    Public Overridable Property RegisterID() As Integer
        Get
            Return _registerID
        End Get
        Set(ByVal value As Integer)
            If (CObj(_registerID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _registerID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_registerID) IsNot Nothing) Then
                _registerID = value
                _items = Nothing
                OnPropertyChanged("RegisterID")
            End If
        End Set
    End Property

    Public Overridable Property DayType() As MxDayRule.DayType
        Get
            Return _dayType
        End Get
        Set(ByVal value As MxDayRule.DayType)
            If (CObj(_dayType) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _dayType.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_dayType) IsNot Nothing) Then
                _dayType = value
                _items = Nothing
                OnPropertyChanged("DayType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' DayType is always set to TradingDay here; use the overload that takes dayType to choose
    ''' another value.
    ''' </summary>
    Public Sub New(ByVal mXDayShiftMarkerID As Long, ByVal markerType As Byte, ByVal entityID As Long, ByVal description As String, ByVal markerDateTime As Date, ByVal posCalendarDay As Date, ByVal source As String, ByVal registerID As Integer)
        _mXDayShiftMarkerID = mXDayShiftMarkerID
        _markerType = markerType
        _entityID = entityID
        _description = description
        _markerDateTime = markerDateTime
        _posCalendarDay = posCalendarDay
        _source = source
        _registerID = registerID
        _dayType = MxDayRule.DayType.TradingDay
    End Sub

    ''' <summary>
    ''' Fields keep their language defaults: zero numbers, Nothing strings, default Date values and
    ''' TradingDay. These differ from the sentinels used by the loaders and by Empty.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal mXDayShiftMarkerID As Long, ByVal markerType As Byte, ByVal entityID As Long, ByVal description As String, ByVal markerDateTime As Date, ByVal posCalendarDay As Date, ByVal source As String, ByVal registerID As Integer, ByVal dayType As MxDayRule.DayType)
        _mXDayShiftMarkerID = mXDayShiftMarkerID
        _markerType = markerType
        _entityID = entityID
        _description = description
        _markerDateTime = markerDateTime
        _posCalendarDay = posCalendarDay
        _source = source
        _registerID = registerID
        _dayType = dayType
    End Sub

    ''' <summary>
    ''' The third argument of each helper call is the fallback. IDs fall back to Long.MinValue or
    ''' Integer.MinValue, MarkerType to 0, strings to Nothing, and both dates to the library's
    ''' null-date constant.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        _mXDayShiftMarkerID = DataHelper.TryGetValueFromRow(row, "MXDayShiftMarkerID", Long.MinValue)
        _markerType = DataHelper.TryGetValueFromRow(row, "MarkerType", CByte(0))
        _entityID = DataHelper.TryGetValueFromRow(row, "EntityID", Long.MinValue)
        _description = DataHelper.TryGetValueFromRow(row, "Description", CStr(Nothing))
        _markerDateTime = DataHelper.TryGetValueFromRow(row, "MarkerDateTime", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _posCalendarDay = DataHelper.TryGetValueFromRow(row, "PosCalendarDay", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _source = DataHelper.TryGetValueFromRow(row, "Source", CStr(Nothing))
        _registerID = DataHelper.TryGetValueFromRow(row, "RegisterID", Integer.MinValue)
        ' The generic argument is given explicitly so the helper returns the enum type directly
        ' instead of relying on conversion from the fallback.
        _dayType = DataHelper.TryGetValueFromRow(Of MxDayRule.DayType)(row, "DayType", CType(1, MxDayRule.DayType))
    End Sub

    ''' <summary>
    ''' Reads only the reader's current record, because Read is never called here, so the caller
    ''' must position the reader first. This overload then closes the reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _mXDayShiftMarkerID = DataHelper.TryGetValueFromReader(reader, "MXDayShiftMarkerID", Long.MinValue)
        _markerType = DataHelper.TryGetValueFromReader(reader, "MarkerType", CByte(0))
        _entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        _description = DataHelper.TryGetValueFromReader(reader, "Description", CStr(Nothing))
        _markerDateTime = DataHelper.TryGetValueFromReader(reader, "MarkerDateTime", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _posCalendarDay = DataHelper.TryGetValueFromReader(reader, "PosCalendarDay", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _source = DataHelper.TryGetValueFromReader(reader, "Source", CStr(Nothing))
        _registerID = DataHelper.TryGetValueFromReader(reader, "RegisterID", Integer.MinValue)
        _dayType = DataHelper.TryGetValueFromReader(Of MxDayRule.DayType)(reader, "DayType", CType(1, MxDayRule.DayType))

        ' Closing here stops any further reads, which is why MxDayShiftMarkerList passes False so
        ' its loop can continue.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the row and reader constructors, a missing Description or Source becomes String.Empty
    ''' here, as it also does in the XmlNode constructor.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _mXDayShiftMarkerID = DataHelper.TryGetValueFromDictionary(dictionary, "MXDayShiftMarkerID", Long.MinValue)
        _markerType = DataHelper.TryGetValueFromDictionary(dictionary, "MarkerType", CByte(0))
        _entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        _description = DataHelper.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        _markerDateTime = DataHelper.TryGetValueFromDictionary(dictionary, "MarkerDateTime", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _posCalendarDay = DataHelper.TryGetValueFromDictionary(dictionary, "PosCalendarDay", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _source = DataHelper.TryGetValueFromDictionary(dictionary, "Source", String.Empty)
        _registerID = DataHelper.TryGetValueFromDictionary(dictionary, "RegisterID", Integer.MinValue)
        _dayType = DataHelper.TryGetValueFromDictionary(Of MxDayRule.DayType)(dictionary, "DayType", CType(1, MxDayRule.DayType))
    End Sub

    Public Sub New(ByVal node As XmlNode)
        _mXDayShiftMarkerID = DataHelper.TryGetValueFromNode(node, "MXDayShiftMarkerID", Long.MinValue)
        _markerType = DataHelper.TryGetValueFromNode(node, "MarkerType", CByte(0))
        _entityID = DataHelper.TryGetValueFromNode(node, "EntityID", Long.MinValue)
        _description = DataHelper.TryGetValueFromNode(node, "Description", String.Empty)
        _markerDateTime = DataHelper.TryGetValueFromNode(node, "MarkerDateTime", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _posCalendarDay = DataHelper.TryGetValueFromNode(node, "PosCalendarDay", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _source = DataHelper.TryGetValueFromNode(node, "Source", String.Empty)
        _registerID = DataHelper.TryGetValueFromNode(node, "RegisterID", Integer.MinValue)
        _dayType = DataHelper.TryGetValueFromNode(Of MxDayRule.DayType)(node, "DayType", CType(1, MxDayRule.DayType))
    End Sub

    ''' <summary>
    ''' Starts from the default field values and copies through the setters. OnPropertyChanged
    ''' therefore fires only for properties whose source value differs from the default; a source
    ''' DayType of TradingDay, for example, raises nothing. The copy shares the source's string
    ''' instances.
    ''' </summary>
    Public Sub New(ByVal source As MxDayShiftMarker)
        MXDayShiftMarkerID = source.MXDayShiftMarkerID
        MarkerType = source.MarkerType
        EntityID = source.EntityID
        Description = source.Description
        MarkerDateTime = source.MarkerDateTime
        PosCalendarDay = source.PosCalendarDay
        Me.Source = source.Source
        RegisterID = source.RegisterID
        DayType = source.DayType
    End Sub

    ''' <summary>
    ''' Caches the Items snapshot; every setter of this class resets it to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilt on the first read after construction or after any setter has run, holding
            ' the field values at that moment keyed by property name. The same dictionary is
            ' returned until the next reset, so a caller's edits to it persist until then.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("MXDayShiftMarkerID", _mXDayShiftMarkerID)
                _items.Add("MarkerType", _markerType)
                _items.Add("EntityID", _entityID)
                _items.Add("Description", _description)
                _items.Add("MarkerDateTime", _markerDateTime)
                _items.Add("PosCalendarDay", _posCalendarDay)
                _items.Add("Source", _source)
                _items.Add("RegisterID", _registerID)
                _items.Add("DayType", _dayType)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Creates an xml representation of this object
    ''' </summary>
    ''' <param name="xml">The Xml document</param>
    ''' <param name="nodeName">The node name</param>
    Public Function ToXmlNode(ByVal xml As XmlDocument, ByVal nodeName As String, Optional ByVal dateTimeFormat As String = "g") As XmlElement
        ' Each property becomes an attribute on a new element created by xml. CreateElement does
        ' not attach the element, so the caller must append it where it belongs.
        Dim ret As XmlElement = xml.CreateElement(nodeName)

        ret.Attributes.Append(XmlUtilities.CreateAttribute(xml, "MXDayShiftMarkerID", Me.MXDayShiftMarkerID.ToString()))
        ' MarkerType is written as its number, for example 3 for DayOpen, while DayType further
        ' down is written as its enum member name.
        ret.Attributes.Append(XmlUtilities.CreateAttribute(xml, "MarkerType", Me.MarkerType.ToString()))
        ret.Attributes.Append(XmlUtilities.CreateAttribute(xml, "EntityID", Me.EntityID.ToString()))
        ret.Attributes.Append(XmlUtilities.CreateAttribute(xml, "Description", Me.Description))
        ' The invariant culture keeps the text independent of machine settings. The default "g"
        ' format drops seconds, so a time of 14:05:37 is written as 14:05.
        ret.Attributes.Append(XmlUtilities.CreateAttribute(xml, "MarkerDateTime", Me.MarkerDateTime.ToString(dateTimeFormat, System.Globalization.CultureInfo.InvariantCulture)))
        ret.Attributes.Append(XmlUtilities.CreateAttribute(xml, "PosCalendarDay", Me.PosCalendarDay.ToString(dateTimeFormat, System.Globalization.CultureInfo.InvariantCulture)))
        ret.Attributes.Append(XmlUtilities.CreateAttribute(xml, "Source", Me.Source))
        ret.Attributes.Append(XmlUtilities.CreateAttribute(xml, "RegisterID", Me.RegisterID.ToString()))
        ret.Attributes.Append(XmlUtilities.CreateAttribute(xml, "DayType", Me.DayType.ToString()))

        Return ret
    End Function

    ''' <summary>The DayShiftMarker with .Empty values.</summary>
    Public Shared ReadOnly Property [Empty]() As MxDayShiftMarker
        Get
            ' Created once, through the setters, on first access. Strings are String.Empty rather
            ' than Nothing, so Empty does not equal a marker loaded from a row that lacks those
            ' columns.
            If _empty Is Nothing Then
                Dim emptyInstance As New MxDayShiftMarker()
                With emptyInstance
                    .MXDayShiftMarkerID = Long.MinValue
                    .MarkerType = CByte(0)
                    .EntityID = Long.MinValue
                    .Description = String.Empty
                    .MarkerDateTime = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .PosCalendarDay = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .Source = String.Empty
                    .RegisterID = Integer.MinValue
                    .DayType = MxDayRule.DayType.TradingDay
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>Provides information about object properties.</summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' The order of these calls sets the column order exposed by CreateReader. GetProperty
        ' returns Nothing for a name that no longer matches a public property, so any rename must
        ' be made here too.
        Dim ret As New PropertyInfoCollection

        With GetType(MxDayShiftMarker)
            ret.Add(.GetProperty("MXDayShiftMarkerID"))
            ret.Add(.GetProperty("MarkerType"))
            ret.Add(.GetProperty("EntityID"))
            ret.Add(.GetProperty("Description"))
            ret.Add(.GetProperty("MarkerDateTime"))
            ret.Add(.GetProperty("PosCalendarDay"))
            ret.Add(.GetProperty("Source"))
            ret.Add(.GetProperty("RegisterID"))
            ret.Add(.GetProperty("DayType"))
        End With

        Return ret
    End Function

    ''' <summary>Provides information about object properties supported by data readers.</summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' The reader columns are exactly the full property list, with nothing excluded.
        Return PropertyInformation()
    End Function


End Class


''' <summary>
''' A typed list of markers that adds filtering, copying, and construction from readers, tables and
''' XML node lists.
''' </summary>
<Serializable()> _
Public Class MxDayShiftMarkerList
    Inherits List(Of MxDayShiftMarker)

    ''' <summary>
    ''' Keeps each marker whose MarkerType equals any of the given types, preserving list order, and
    ''' returns an empty list when no types are passed. For example, markers typed 0, 1, 3, 2
    ''' filtered by DayOpen and DayClose yield the first and the third.
    ''' </summary>
    Public Function FindByType(ParamArray types As MxDayShiftMarker.MxMarkerType()) As MxDayShiftMarkerList
        Dim ret As New MxDayShiftMarkerList

        For Each s As MxDayShiftMarker In Me
            Dim matchingType As Boolean = False

            For Each t As MxDayShiftMarker.MxMarkerType In types
                If s.MarkerType = t Then
                    matchingType = True
                    Exit For
                End If
            Next

            If matchingType Then
                ret.Add(s)
            End If
        Next

        Return ret
    End Function


    ''' <summary>Creates a new instance of MxDayShiftMarkerList.</summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>Creates a new instance of MxDayShiftMarkerList from an existing MxDayShiftMarkerList.</summary>
    Public Sub New(ByVal collection As IEnumerable(Of MxDayShiftMarker))
        MyBase.New(collection)
    End Sub
    ''' <summary>Creates a new instance of MxDayShiftMarkerList from a data reader.</summary>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>Creates a new instance of MxDayShiftMarkerList from a data reader.</summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        ' Each item is built with False, so the per-item constructor never closes the reader
        ' mid-loop. The Finally closes it even if a row throws, but only when closeAfterRead is
        ' True and the reader is still open.
        Try
            Do While (reader.Read)
                Me.Add(New MxDayShiftMarker(reader, False))
            Loop
        Finally
            If Not (reader.IsClosed) Then
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
    ''' <summary>Creates a new instance of MxDayShiftMarkerList from a datatable.</summary>
    Public Sub New(ByVal table As System.Data.DataTable)
        ' Adds one marker per row, in the table's row order.
        For Each row As System.Data.DataRow In table.Rows
            Me.Add(New MxDayShiftMarker(row))
        Next
    End Sub
    Public Sub New(ByVal nodes As Xml.XmlNodeList)
        For Each node As Xml.XmlNode In nodes
            Me.Add(New MxDayShiftMarker(node))
        Next
    End Sub


    ''' <summary>
    ''' Copies the references into a new list typed by the base class; the markers themselves are
    ''' shared, not cloned.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    ''' <summary>Creates a data reader containing the list's items.</summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of MxDayShiftMarker)
        ' The returned reader walks this list using the properties from ReaderPropertyInformation,
        ' in the order PropertyInformation adds them.
        Return New MxBusinessObjectDataReader(Of MxDayShiftMarker)(Me, MxDayShiftMarker.ReaderPropertyInformation)
    End Function

    ''' <summary>Creates a shallow copy of this MxDayShiftMarkerList</summary>
    Public Function Copy() As MxDayShiftMarkerList
        ' Each element is rebuilt through the copy constructor, so the result holds new marker
        ' instances with equal field values that still share string instances with the originals.
        Dim ret As New MxDayShiftMarkerList

        For Each item As MxDayShiftMarker In Me
            ret.Add(New MxDayShiftMarker(item))
        Next

        Return ret
    End Function

End Class

''' <summary>
''' Unlike MxDayShiftMarker, these setters compare nothing and raise no notification; they only
''' clear the Items cache.
''' </summary>
Public Class MxEvent
    Inherits MxBusinessObject


    ''' <summary>
    ''' Many names share the three underlying values. ToString on a stored value may therefore
    ''' return any name with that number rather than the one assigned, so compare by value, not by
    ''' name.
    ''' </summary>
    Public Enum EventType As Byte
        <EnumDescription("LogEvent")> _
        LogEvent = 1
        <EnumDescription("Error")> _
        ErrorEvent = 2
        <EnumDescription("Warning")> _
        WarningEvent = 3
        ' The names the importers use, each equal to the kind it means
        InformationEvent = LogEvent
        [Error] = ErrorEvent : Errors = ErrorEvent : eError = ErrorEvent : ERROR_OCCURRED = ErrorEvent : Add = ErrorEvent
        Fatal = ErrorEvent : FatalEvent = ErrorEvent : Critical = ErrorEvent : Exception = ErrorEvent : Failed = ErrorEvent
        DataError = ErrorEvent : ValidationError = ErrorEvent : ImportValidationError = ErrorEvent : BusinessRuleViolation = ErrorEvent
        Warning = WarningEvent
    End Enum

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _type As EventType
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _text As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As MxEvent

    Public ReadOnly Property EventTypePrefix() As String
        Get
            Dim ret As String = String.Empty
            ' Alias members equal one of the three base values, so they land in these cases. Any
            ' other value, such as the 0 used as the reader and dictionary fallback, leaves the
            ' prefix empty.
            Select Case Type
                Case EventType.LogEvent
                    ret = "   Event"
                Case EventType.WarningEvent
                    ret = "-- Warning"
                Case EventType.ErrorEvent
                    ret = "** Error"
            End Select

            Return ret
        End Get
    End Property

    Public Property Type() As EventType
        Get
            Return _type
        End Get
        Set(ByVal value As EventType)
            _type = value
            _items = Nothing
        End Set
    End Property
    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = value
            _items = Nothing
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Sub New(ByVal type As EventType, ByVal text As String)
        _type = type
        _text = text
    End Sub

    ''' <summary>
    ''' Reads only the current record, and by default closes the reader afterwards; MxEventList
    ''' passes False while it loops.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _type = MxDataUtility.TryGetValueFromReader(reader, "Type", CType(0, EventType))
        _text = MxDataUtility.TryGetValueFromReader(reader, "Text", CStr(Nothing))

        If (closeAfterRead) Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _type = MxDataUtility.TryGetValueFromDictionary(dictionary, "Type", CType(0, EventType))
        ' A missing Text becomes String.Empty here, while the reader constructor yields Nothing.
        _text = MxDataUtility.TryGetValueFromDictionary(dictionary, "Text", String.Empty)
    End Sub

    ''' <summary>Creates a new instance of MxEvent as a copy of an existing instance.</summary>
    ''' <param name="source">The MxEvent to copy.</param>
    Public Sub New(ByVal source As MxEvent)
        ' Copies through the setters, which only reset the cache, so no notification is raised.
        Type = source.Type
        Text = source.Text
    End Sub

    Private _items As Dictionary(Of String, Object)
    ''' <summary>A dictionary of object properties where key = propertyname and value = propertyvalue.</summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Same lazy snapshot as in MxDayShiftMarker, rebuilt after either setter runs.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("Type", _type)
                _items.Add("Text", _text)
            End If
            Return _items
        End Get
    End Property

End Class

''' <summary>
''' Typed list of events that can be filled from a data reader.
''' </summary>
Public Class MxEventList
    Inherits List(Of MxEvent)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Loops until Read returns False, building each event with False so the reader stays open.
    ''' Afterwards the reader is closed whenever it is still open, and no overload keeps it open.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        Do While (reader.Read)
            Me.Add(New MxEvent(reader, False))
        Loop
        If Not (reader.IsClosed) Then
            reader.Close()
        End If
    End Sub
End Class
