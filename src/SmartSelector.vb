' Holds one row of smart selector settings: two Long identifiers, seven Integer mode, time and
' offset values, five more Long values, two Booleans and a Byte. An instance can be built from its
' field values, from the current row of a data reader, from a dictionary keyed by column name, or
' by copying another instance. Every setter clears the lazily built Items dictionary, so the next
' read rebuilds it from the fields. Empty gives one shared instance with every field at its
' MinValue or False, and PropertyInformation lists the seventeen public properties in the same
' order as Items.
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports System.Data
Imports Brinofen.Common.Data
Imports Brinofen.Common
Imports Brinofen.Common.Functions
Imports RENVATEC.Utilities

''' <summary>
''' Contains the class definiton and contracts.
''' </summary>
<Serializable()> Public Class SmartSelector
    Inherits MxBusinessObject

#Region " Constructors "

#Region " Custom "
    ''' <summary>
    ''' Default constructor.
    ''' </summary>
    Public Sub New()

        ' Leaves every field at its type default (0 or False), not at the MinValue values that
        ' Empty and the reader defaults use, so a new SmartSelector differs from Empty in each
        ' Long and Integer field.
        MyBase.new()

    End Sub
    ''' <summary>
    ''' Custom constructor.
    ''' </summary>
    Public Sub New( _
        ByVal smartSelectorID As Long, _
        ByVal entityID As Long, _
        ByVal mode As Integer, _
        ByVal startTime As Integer, _
        ByVal changeOverTime As Integer, _
        ByVal endTime As Integer, _
        ByVal startOffSet As Integer, _
        ByVal changeOverOffset As Integer, _
        ByVal closeOffset As Integer, _
        ByVal spot As Long, _
        ByVal daily As Long, _
        ByVal weekly As Long, _
        ByVal monthly As Long, _
        ByVal periodically As Long, _
        ByVal customDateDisplay As Boolean, _
        ByVal applyTimeVisible As Byte, _
        ByVal smartSelectOn As Boolean _
    )
        ' Fields are written directly, not through the setters; _items is still Nothing here, so
        ' Items builds from these values on its first read.
        _smartSelectorID = smartSelectorID
        _entityID = entityID
        _mode = mode
        _startTime = startTime
        _changeOverTime = changeOverTime
        _endTime = endTime
        _startOffSet = startOffSet
        _changeOverOffset = changeOverOffset
        _closeOffset = closeOffset
        _spot = spot
        _daily = daily
        _weekly = weekly
        _monthly = monthly
        _periodically = periodically
        _customDateDisplay = customDateDisplay
        _applyTimeVisible = applyTimeVisible
        _smartSelectOn = smartSelectOn
    End Sub

#End Region

#Region " Default "
    ''' <summary>
    ''' Constructor from a DataReader.
    ''' </summary>
    Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)

        ' This constructor never calls Read itself; SmartSelectorList calls Read before each row.
        ' The third argument of each call is the default given for that column: for the Long and
        ' Integer columns it is the type's MinValue, the same value Empty uses, so a row that
        ' falls back on every column matches Empty field by field.
        _smartSelectorID = MxDataUtility.TryGetValueFromReader(reader, "SmartSelectorID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        _mode = MxDataUtility.TryGetValueFromReader(reader, "Mode", Integer.MinValue)
        _startTime = MxDataUtility.TryGetValueFromReader(reader, "StartTime", Integer.MinValue)
        _changeOverTime = MxDataUtility.TryGetValueFromReader(reader, "ChangeOverTime", Integer.MinValue)
        _endTime = MxDataUtility.TryGetValueFromReader(reader, "EndTime", Integer.MinValue)
        _startOffSet = MxDataUtility.TryGetValueFromReader(reader, "StartOffSet", Integer.MinValue)
        _changeOverOffset = MxDataUtility.TryGetValueFromReader(reader, "ChangeOverOffset", Integer.MinValue)
        _closeOffset = MxDataUtility.TryGetValueFromReader(reader, "CloseOffset", Integer.MinValue)
        _spot = MxDataUtility.TryGetValueFromReader(reader, "Spot", Long.MinValue)
        _daily = MxDataUtility.TryGetValueFromReader(reader, "Daily", Long.MinValue)
        _weekly = MxDataUtility.TryGetValueFromReader(reader, "Weekly", Long.MinValue)
        _monthly = MxDataUtility.TryGetValueFromReader(reader, "Monthly", Long.MinValue)
        _periodically = MxDataUtility.TryGetValueFromReader(reader, "Periodically", Long.MinValue)
        _customDateDisplay = MxDataUtility.TryGetValueFromReader(reader, "CustomDateDisplay", False)
        ' CByte(0) types the default as Byte to match the field; it equals Byte.MinValue, the
        ' value Empty uses.
        _applyTimeVisible = MxDataUtility.TryGetValueFromReader(reader, "ApplyTimeVisible", CByte(0))
        _smartSelectOn = MxDataUtility.TryGetValueFromReader(reader, "SmartSelectOn", False)

        ' closeAfterRead defaults to True, so a caller passing only the reader gets it closed
        ' after this one row and can read no further rows; SmartSelectorList passes False while
        ' looping.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Constructor from an IDictionary.
    ''' </summary>
    Public Sub New(dictionary As IDictionary)

        ' Uses the same key names and defaults as the reader constructor, so a dictionary holding
        ' the same values yields the same object, and there is nothing to close afterwards.
        _smartSelectorID = MxDataUtility.TryGetValueFromDictionary(dictionary, "SmartSelectorID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        _mode = MxDataUtility.TryGetValueFromDictionary(dictionary, "Mode", Integer.MinValue)
        _startTime = MxDataUtility.TryGetValueFromDictionary(dictionary, "StartTime", Integer.MinValue)
        _changeOverTime = MxDataUtility.TryGetValueFromDictionary(dictionary, "ChangeOverTime", Integer.MinValue)
        _endTime = MxDataUtility.TryGetValueFromDictionary(dictionary, "EndTime", Integer.MinValue)
        _startOffSet = MxDataUtility.TryGetValueFromDictionary(dictionary, "StartOffSet", Integer.MinValue)
        _changeOverOffset = MxDataUtility.TryGetValueFromDictionary(dictionary, "ChangeOverOffset", Integer.MinValue)
        _closeOffset = MxDataUtility.TryGetValueFromDictionary(dictionary, "CloseOffset", Integer.MinValue)
        _spot = MxDataUtility.TryGetValueFromDictionary(dictionary, "Spot", Long.MinValue)
        _daily = MxDataUtility.TryGetValueFromDictionary(dictionary, "Daily", Long.MinValue)
        _weekly = MxDataUtility.TryGetValueFromDictionary(dictionary, "Weekly", Long.MinValue)
        _monthly = MxDataUtility.TryGetValueFromDictionary(dictionary, "Monthly", Long.MinValue)
        _periodically = MxDataUtility.TryGetValueFromDictionary(dictionary, "Periodically", Long.MinValue)
        _customDateDisplay = MxDataUtility.TryGetValueFromDictionary(dictionary, "CustomDateDisplay", False)
        _applyTimeVisible = MxDataUtility.TryGetValueFromDictionary(dictionary, "ApplyTimeVisible", CByte(0))
        _smartSelectOn = MxDataUtility.TryGetValueFromDictionary(dictionary, "SmartSelectOn", False)

    End Sub

    ''' <summary>
    ''' Copy constructor.
    ''' </summary>
    Public Sub New(ByVal source As SmartSelector)

        ' Copies through the public setters rather than the fields; each setter clears _items,
        ' which on a new object only means Items is built fresh on first read. Because the
        ' properties are Overridable, a derived class's setters run here too.
        SmartSelectorID = source.SmartSelectorID
        EntityID = source.EntityID
        Mode = source.Mode
        StartTime = source.StartTime
        ChangeOverTime = source.ChangeOverTime
        EndTime = source.EndTime
        StartOffSet = source.StartOffSet
        ChangeOverOffset = source.ChangeOverOffset
        CloseOffset = source.CloseOffset
        Spot = source.Spot
        Daily = source.Daily
        Weekly = source.Weekly
        Monthly = source.Monthly
        Periodically = source.Periodically
        CustomDateDisplay = source.CustomDateDisplay
        ApplyTimeVisible = source.ApplyTimeVisible
        SmartSelectOn = source.SmartSelectOn
    End Sub

#End Region

#End Region

#Region " Instance "

#Region " Private "

#Region " Attributes "
    ''' <summary>
    ''' Backing fields for the properties below; the debugger attribute hides them so only the
    ''' properties show in debugger views.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _smartSelectorID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mode As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _startTime As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _changeOverTime As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _endTime As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _startOffSet As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _changeOverOffset As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _closeOffset As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _spot As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _daily As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _weekly As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _monthly As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _periodically As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customDateDisplay As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _applyTimeVisible As Byte
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _smartSelectOn As Boolean
    ''' <summary>
    ''' Cache behind Items; Nothing means it is rebuilt on the next read. Every setter resets it, so
    ''' it matches the fields as long as fields change only through setters.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region

#End Region

#Region " Properties "
    ''' <summary>
    ''' Like every setter in this class, this one stores the value with no equality check and raises
    ''' no change event, and it clears _items even when the value is unchanged.
    ''' </summary>
    Public Overridable Property [SmartSelectorID]() As Long
        Get
            Return _smartSelectorID
        End Get
        Set(ByVal value As Long)
            _smartSelectorID = value
            'Reset items (for child referencing)
            _items = Nothing
        End Set
    End Property

    Public Overridable Property [EntityID]() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            _entityID = value
            'Reset items (for child referencing)
            _items = Nothing
        End Set
    End Property

    Public Overridable Property [Mode]() As Integer
        Get
            Return _mode
        End Get
        Set(ByVal value As Integer)
            _mode = value
            'Reset items (for child referencing)
            _items = Nothing
        End Set
    End Property

    Public Overridable Property [StartTime]() As Integer
        Get
            Return _startTime
        End Get
        Set(ByVal value As Integer)
            _startTime = value
            'Reset items (for child referencing)
            _items = Nothing
        End Set
    End Property

    Public Overridable Property [ChangeOverTime]() As Integer
        Get
            Return _changeOverTime
        End Get
        Set(ByVal value As Integer)
            _changeOverTime = value
            'Reset items (for child referencing)
            _items = Nothing
        End Set
    End Property

    Public Overridable Property [EndTime]() As Integer
        Get
            Return _endTime
        End Get
        Set(ByVal value As Integer)
            _endTime = value
            'Reset items (for child referencing)
            _items = Nothing
        End Set
    End Property

    Public Overridable Property [StartOffSet]() As Integer
        Get
            Return _startOffSet
        End Get
        Set(ByVal value As Integer)
            _startOffSet = value
            'Reset items (for child referencing)
            _items = Nothing
        End Set
    End Property

    Public Overridable Property [ChangeOverOffset]() As Integer
        Get
            Return _changeOverOffset
        End Get
        Set(ByVal value As Integer)
            _changeOverOffset = value
            'Reset items (for child referencing)
            _items = Nothing
        End Set
    End Property

    Public Overridable Property [CloseOffset]() As Integer
        Get
            Return _closeOffset
        End Get
        Set(ByVal value As Integer)
            _closeOffset = value
            'Reset items (for child referencing)
            _items = Nothing
        End Set
    End Property

    Public Overridable Property [Spot]() As Long
        Get
            Return _spot
        End Get
        Set(ByVal value As Long)
            _spot = value
            'Reset items (for child referencing)
            _items = Nothing
        End Set
    End Property

    Public Overridable Property [Daily]() As Long
        Get
            Return _daily
        End Get
        Set(ByVal value As Long)
            _daily = value
            'Reset items (for child referencing)
            _items = Nothing
        End Set
    End Property

    Public Overridable Property [Weekly]() As Long
        Get
            Return _weekly
        End Get
        Set(ByVal value As Long)
            _weekly = value
            'Reset items (for child referencing)
            _items = Nothing
        End Set
    End Property

    Public Overridable Property [Monthly]() As Long
        Get
            Return _monthly
        End Get
        Set(ByVal value As Long)
            _monthly = value
            'Reset items (for child referencing)
            _items = Nothing
        End Set
    End Property

    Public Overridable Property [Periodically]() As Long
        Get
            Return _periodically
        End Get
        Set(ByVal value As Long)
            _periodically = value
            'Reset items (for child referencing)
            _items = Nothing
        End Set
    End Property

    Public Overridable Property [CustomDateDisplay]() As Boolean
        Get
            Return _customDateDisplay
        End Get
        Set(ByVal value As Boolean)
            _customDateDisplay = value
            'Reset items (for child referencing)
            _items = Nothing
        End Set
    End Property

    Public Overridable Property [ApplyTimeVisible]() As Byte
        Get
            Return _applyTimeVisible
        End Get
        Set(ByVal value As Byte)
            _applyTimeVisible = value
            'Reset items (for child referencing)
            _items = Nothing
        End Set
    End Property

    Public Overridable Property [SmartSelectOn]() As Boolean
        Get
            Return _smartSelectOn
        End Get
        Set(ByVal value As Boolean)
            _smartSelectOn = value
            'Reset items (for child referencing)
            _items = Nothing
        End Set
    End Property
#End Region

#Region " Items "

    'Requires explicit rebuild of Items
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            'Build Items on demand
            If _items Is Nothing Then
                ' Keys are the property names and each value is boxed at build time, so the
                ' dictionary is a snapshot: a later setter call does not alter it but discards it,
                ' and a caller still holding the old dictionary sees the old values.
                _items = New Dictionary(Of String, Object)

                ' Order matches PropertyInformation. Dictionary.Add throws on a repeated key, so
                ' each new property needs its own distinct key here.
                _items.Add("SmartSelectorID", _smartSelectorID)
                _items.Add("EntityID", _entityID)
                _items.Add("Mode", _mode)
                _items.Add("StartTime", _startTime)
                _items.Add("ChangeOverTime", _changeOverTime)
                _items.Add("EndTime", _endTime)
                _items.Add("StartOffSet", _startOffSet)
                _items.Add("ChangeOverOffset", _changeOverOffset)
                _items.Add("CloseOffset", _closeOffset)
                _items.Add("Spot", _spot)
                _items.Add("Daily", _daily)
                _items.Add("Weekly", _weekly)
                _items.Add("Monthly", _monthly)
                _items.Add("Periodically", _periodically)
                _items.Add("CustomDateDisplay", _customDateDisplay)
                _items.Add("ApplyTimeVisible", _applyTimeVisible)
                _items.Add("SmartSelectOn", _smartSelectOn)

            End If
            ' Returns the cached dictionary itself, not a copy, so a caller that edits its entries
            ' changes what later callers of Items see until a setter clears it.
            Return _items
        End Get
    End Property
#End Region

#End Region

#Region " Methods "

#End Region

#Region " Shared "

#Region " Empty "

    ''' <summary>
    ''' Backing field for Empty; it stays Nothing until Empty is first read.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As SmartSelector
    Public Shared ReadOnly Property [Empty]() As SmartSelector
        Get
            ' Built once on first use, and every later call returns the same object, so setting a
            ' property on Empty changes it for every caller. Values go through the setters, which
            ' also clear the not yet built Items cache.
            If _empty Is Nothing Then
                Dim emptyInstance As New SmartSelector
                With emptyInstance
                    ' MinValue matches the default passed in the reader and dictionary
                    ' constructors; for SmartSelectorID that is Long.MinValue,
                    ' -9223372036854775808.
                    .SmartSelectorID = Long.MinValue
                    .EntityID = Long.MinValue
                    .Mode = Integer.MinValue
                    .StartTime = Integer.MinValue
                    .ChangeOverTime = Integer.MinValue
                    .EndTime = Integer.MinValue
                    .StartOffSet = Integer.MinValue
                    .ChangeOverOffset = Integer.MinValue
                    .CloseOffset = Integer.MinValue
                    .Spot = Long.MinValue
                    .Daily = Long.MinValue
                    .Weekly = Long.MinValue
                    .Monthly = Long.MinValue
                    .Periodically = Long.MinValue
                    .CustomDateDisplay = False
                    .ApplyTimeVisible = Byte.MinValue
                    .SmartSelectOn = False
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " PropertyInformation "

    ''' <summary>
    ''' Returns a cached PropertyInfoCollection object. Alternative to reflection.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim _t As Type
        Dim _pic As PropertyInfoCollection

        ' Each call builds a new collection by looking up every property by name on SmartSelector.
        ' Type.GetProperty returns Nothing for a name with no matching public property, so
        ' renaming a property means renaming its string here too.
        _t = GetType(SmartSelector)
        _pic = New PropertyInfoCollection

        ' Order matches the keys in Items, with one entry for each of the seventeen properties.
        _pic.Add(_t.GetProperty("SmartSelectorID"))
        _pic.Add(_t.GetProperty("EntityID"))
        _pic.Add(_t.GetProperty("Mode"))
        _pic.Add(_t.GetProperty("StartTime"))
        _pic.Add(_t.GetProperty("ChangeOverTime"))
        _pic.Add(_t.GetProperty("EndTime"))
        _pic.Add(_t.GetProperty("StartOffSet"))
        _pic.Add(_t.GetProperty("ChangeOverOffset"))
        _pic.Add(_t.GetProperty("CloseOffset"))
        _pic.Add(_t.GetProperty("Spot"))
        _pic.Add(_t.GetProperty("Daily"))
        _pic.Add(_t.GetProperty("Weekly"))
        _pic.Add(_t.GetProperty("Monthly"))
        _pic.Add(_t.GetProperty("Periodically"))
        _pic.Add(_t.GetProperty("CustomDateDisplay"))
        _pic.Add(_t.GetProperty("ApplyTimeVisible"))
        _pic.Add(_t.GetProperty("SmartSelectOn"))

        Return _pic

    End Function

#End Region

#Region " ReaderPropertyInformation "

    ''' <summary>
    ''' Cached list of PropertyInfo reflection objects.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Returns the same set as PropertyInformation, so SmartSelectorList.CreateReader passes
        ' these seventeen properties to the data reader it builds.
        Return PropertyInformation()
    End Function

#End Region

#End Region

End Class
