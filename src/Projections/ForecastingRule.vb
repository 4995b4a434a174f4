' Holds two serializable entity types built on EntityBase. ForecastingRule stores the settings of
' one forecasting rule with its identifier, and ForecastParams stores the inputs of a forecast
' request. Both classes fill private fields from explicit values or a dictionary; ForecastingRule
' can also read from a data reader or copy another rule. Their property setters store only a
' changed value, drop the cached Items dictionary and raise OnPropertyChanged, and Items is
' rebuilt lazily from the fields, keyed by property name. Each class also has a shared Empty
' sentinel holding its default markers, and a PropertyInformation list found by reflection from
' the property names.
Imports Brinofen.Common
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities


Namespace Projections


    ''' <summary>
    ''' Serializable entity for one forecasting rule. The reader, dictionary and Empty paths use
    ''' each numeric type's MinValue as the no-value marker, but the parameterless constructor
    ''' leaves numbers at zero. A check against MinValue therefore does not detect an instance built
    ''' with New().
    ''' </summary>
    <Serializable()> _
    Public Class ForecastingRule
        Inherits EntityBase
#Region "interface"

#End Region


#Region "calculated properties"


        ''' <summary>
        ''' Turns the RemoveHighLow flag into an integer: 1 for True, 0 for False. It is worked out
        ''' on every read and is not part of Items or PropertyInformation.
        ''' </summary>
        Public ReadOnly Property RemoveHighLowParameter() As Integer
            Get
                If RemoveHighLow Then Return 1 Else Return 0
            End Get
        End Property

#End Region

#Region "members"
        ''' <summary>
        ''' The attribute hides the backing fields from debugger variable windows; the public
        ''' properties show the same values.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _forecastingRuleID As Int16
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _name As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _description As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _interval As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _intervalGrouping As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _weeks As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _removeHighLow As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _useBudget As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _lastYearWeighting As Double
#End Region


#Region "construction"
        ''' <summary>
        ''' Leaves every field at its .NET default (0, False, Nothing) and raises no change events.
        ''' Use Empty for an instance carrying the MinValue markers.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Assigns the fields directly rather than through the properties, so no PropertyChanged
        ''' events are raised. The Items cache is still Nothing and is built on first access.
        ''' </summary>
        Public Sub New(ByVal forecastingRuleID As Int16, ByVal name As String, ByVal description As String, ByVal interval As Int32, ByVal intervalGrouping As Int32, ByVal weeks As Int32, ByVal removeHighLow As Boolean, ByVal useBudget As Boolean, ByVal lastYearWeighting As Double)
            _forecastingRuleID = forecastingRuleID
            _name = name
            _description = description
            _interval = interval
            _intervalGrouping = intervalGrouping
            _weeks = weeks
            _removeHighLow = removeHighLow
            _useBudget = useBudget
            _lastYearWeighting = lastYearWeighting
        End Sub

        ''' <summary>
        ''' Reads the current row and then closes the reader, so it suits single-row results only.
        ''' To build several rules from one reader, call the two-argument overload with
        ''' closeAfterRead set to False.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads the columns of the reader's current row. No Read call is made here, so the caller
        ''' must have already moved the reader onto that row.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Each lookup passes DataHelper a fallback value: MinValue for numeric columns, False
            ' for flags and Nothing for text. The dictionary constructor uses String.Empty for
            ' text instead, so code that compares Name or Description with an empty string must
            ' allow for both.
            _forecastingRuleID = DataHelper.TryGetValueFromReader(Of Int16)(reader, "ForecastingRuleID", Int16.MinValue)
            _name = DataHelper.TryGetValueFromReader(Of String)(reader, "Name", CType(Nothing, String))
            _description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", CType(Nothing, String))
            _interval = DataHelper.TryGetValueFromReader(Of Int32)(reader, "Interval", Int32.MinValue)
            _intervalGrouping = DataHelper.TryGetValueFromReader(Of Int32)(reader, "IntervalGrouping", Int32.MinValue)
            _weeks = DataHelper.TryGetValueFromReader(Of Int32)(reader, "Weeks", Int32.MinValue)
            _removeHighLow = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "RemoveHighLow", False)
            _useBudget = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "UseBudget", False)
            _lastYearWeighting = DataHelper.TryGetValueFromReader(Of Double)(reader, "LastYearWeighting", Double.MinValue)
            ' Closing happens only after all nine fields are read. With closeAfterRead False the
            ' reader stays open and still positioned on the same row for the caller.
            If closeAfterRead Then reader.Close()
        End Sub

        ''' <summary>
        ''' Builds the rule from name/value pairs keyed exactly by the property names. It uses the
        ''' same numeric and flag fallbacks as the reader constructor, but String.Empty for missing
        ''' text.
        ''' </summary>
        Public Sub New(ByVal dictionary As System.Collections.IDictionary)
            _forecastingRuleID = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "ForecastingRuleID", Int16.MinValue)
            _name = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
            _description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
            _interval = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "Interval", Int32.MinValue)
            _intervalGrouping = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "IntervalGrouping", Int32.MinValue)
            _weeks = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "Weeks", Int32.MinValue)
            _removeHighLow = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "RemoveHighLow", False)
            _useBudget = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UseBudget", False)
            _lastYearWeighting = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "LastYearWeighting", Double.MinValue)
        End Sub

        ''' <summary>
        ''' Copies through the property setters rather than the fields, so the new instance raises
        ''' OnPropertyChanged for each value that differs from its default. For example, a source
        ''' with Weeks = 4 raises a Weeks event, while one with UseBudget = False raises none for
        ''' that flag. A Nothing source throws when its first property is read.
        ''' </summary>
        Public Sub New(ByVal source As ForecastingRule)
            ForecastingRuleID = source.ForecastingRuleID
            Name = source.Name
            Description = source.Description
            Interval = source.Interval
            IntervalGrouping = source.IntervalGrouping
            Weeks = source.Weeks
            RemoveHighLow = source.RemoveHighLow
            UseBudget = source.UseBudget
            LastYearWeighting = source.LastYearWeighting
        End Sub

#End Region

#Region "properties"
        ''' <summary>
        ''' Every setter in this class follows one pattern. It stores the value only when it differs
        ''' from the current one, clears the Items cache so the next read rebuilds it, then raises
        ''' OnPropertyChanged with the property name.
        ''' </summary>
        Public Overridable Property ForecastingRuleID() As Int16
            Get
                Return _forecastingRuleID
            End Get
            Set(ByVal value As Int16)
                ' For value types CObj boxes the value, and a boxed value is never Nothing, so
                ' only the middle clause can be true. The test comes down to whether Equals
                ' reports a difference; setting 5 over 5 does nothing.
                If CObj(_forecastingRuleID) Is Nothing AndAlso CObj(value) IsNot Nothing _
                   OrElse CObj(value) IsNot Nothing AndAlso Not _forecastingRuleID.Equals(value) _
                   OrElse CObj(value) Is Nothing AndAlso CObj(_forecastingRuleID) IsNot Nothing Then
                    _forecastingRuleID = value
                    ' Clearing the cache keeps Items in step with the fields. Without it, Items
                    ' would keep returning the snapshot taken before this change.
                    _items = Nothing
                    OnPropertyChanged("ForecastingRuleID")
                End If
            End Set
        End Property

        Public Overridable Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                ' Null-aware comparison for strings: Nothing to text, text to different text, and
                ' text to Nothing each count as a change, while Nothing to Nothing does not.
                ' String.Equals is ordinal and case-sensitive here, so changing 'Weekly' to
                ' 'weekly' counts as a change.
                If _name Is Nothing AndAlso value IsNot Nothing _
                   OrElse value IsNot Nothing AndAlso Not _name.Equals(value) _
                   OrElse value Is Nothing AndAlso _name IsNot Nothing Then
                    _name = value
                    _items = Nothing
                    OnPropertyChanged("Name")
                End If
            End Set
        End Property

        Public Overridable Property Description() As String
            Get
                Return _description
            End Get
            Set(ByVal value As String)
                If _description Is Nothing AndAlso value IsNot Nothing _
                   OrElse value IsNot Nothing AndAlso Not _description.Equals(value) _
                   OrElse value Is Nothing AndAlso _description IsNot Nothing Then
                    _description = value
                    _items = Nothing
                    OnPropertyChanged("Description")
                End If
            End Set
        End Property

        Public Overridable Property Interval() As Int32
            Get
                Return _interval
            End Get
            Set(ByVal value As Int32)
                If CObj(_interval) Is Nothing AndAlso CObj(value) IsNot Nothing _
                   OrElse CObj(value) IsNot Nothing AndAlso Not _interval.Equals(value) _
                   OrElse CObj(value) Is Nothing AndAlso CObj(_interval) IsNot Nothing Then
                    _interval = value
                    _items = Nothing
                    OnPropertyChanged("Interval")
                End If
            End Set
        End Property

        Public Overridable Property IntervalGrouping() As Int32
            Get
                Return _intervalGrouping
            End Get
            Set(ByVal value As Int32)
                If CObj(_intervalGrouping) Is Nothing AndAlso CObj(value) IsNot Nothing _
                   OrElse CObj(value) IsNot Nothing AndAlso Not _intervalGrouping.Equals(value) _
                   OrElse CObj(value) Is Nothing AndAlso CObj(_intervalGrouping) IsNot Nothing Then
                    _intervalGrouping = value
                    _items = Nothing
                    OnPropertyChanged("IntervalGrouping")
                End If
            End Set
        End Property

        Public Overridable Property Weeks() As Int32
            Get
                Return _weeks
            End Get
            Set(ByVal value As Int32)
                If CObj(_weeks) Is Nothing AndAlso CObj(value) IsNot Nothing _
                   OrElse CObj(value) IsNot Nothing AndAlso Not _weeks.Equals(value) _
                   OrElse CObj(value) Is Nothing AndAlso CObj(_weeks) IsNot Nothing Then
                    _weeks = value
                    _items = Nothing
                    OnPropertyChanged("Weeks")
                End If
            End Set
        End Property

        Public Overridable Property RemoveHighLow() As Boolean
            Get
                Return _removeHighLow
            End Get
            Set(ByVal value As Boolean)
                If CObj(_removeHighLow) Is Nothing AndAlso CObj(value) IsNot Nothing _
                   OrElse CObj(value) IsNot Nothing AndAlso Not _removeHighLow.Equals(value) _
                   OrElse CObj(value) Is Nothing AndAlso CObj(_removeHighLow) IsNot Nothing Then
                    _removeHighLow = value
                    _items = Nothing
                    OnPropertyChanged("RemoveHighLow")
                End If
            End Set
        End Property

        Public Overridable Property UseBudget() As Boolean
            Get
                Return _useBudget
            End Get
            Set(ByVal value As Boolean)
                If CObj(_useBudget) Is Nothing AndAlso CObj(value) IsNot Nothing _
                   OrElse CObj(value) IsNot Nothing AndAlso Not _useBudget.Equals(value) _
                   OrElse CObj(value) Is Nothing AndAlso CObj(_useBudget) IsNot Nothing Then
                    _useBudget = value
                    _items = Nothing
                    OnPropertyChanged("UseBudget")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Double.Equals compares exact values. Assigning 0.5 over 0.5 is ignored, but any tiny
        ''' difference left by arithmetic counts as a change and raises an event.
        ''' </summary>
        Public Overridable Property LastYearWeighting() As Double
            Get
                Return _lastYearWeighting
            End Get
            Set(ByVal value As Double)
                If CObj(_lastYearWeighting) Is Nothing AndAlso CObj(value) IsNot Nothing _
                   OrElse CObj(value) IsNot Nothing AndAlso Not _lastYearWeighting.Equals(value) _
                   OrElse CObj(value) Is Nothing AndAlso CObj(_lastYearWeighting) IsNot Nothing Then
                    _lastYearWeighting = value
                    _items = Nothing
                    OnPropertyChanged("LastYearWeighting")
                End If
            End Set
        End Property

#End Region


#Region "EntityBase Item Collection"

        ''' <summary>
        ''' Lazily built name-to-value snapshot returned by Items. Every setter resets it to Nothing
        ''' so it is rebuilt from the current fields on the next access.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' Excluded from XML serialization because Items is derived from the fields, which the
        ''' public properties already carry.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' The dictionary is built once and reused until a setter clears it. Its values are
                ' boxed copies of the fields taken at build time. A caller who keeps the returned
                ' dictionary across a property change therefore keeps seeing the old values.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)()
                    _items.Add("ForecastingRuleID", _forecastingRuleID)
                    _items.Add("Name", _name)
                    _items.Add("Description", _description)
                    _items.Add("Interval", _interval)
                    _items.Add("IntervalGrouping", _intervalGrouping)
                    _items.Add("Weeks", _weeks)
                    _items.Add("RemoveHighLow", _removeHighLow)
                    _items.Add("UseBudget", _useBudget)
                    _items.Add("LastYearWeighting", _lastYearWeighting)
                End If

                Return _items
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Shared sentinel created on first access and cached in _empty, so every caller receives
        ''' the same instance. Changing its properties changes what all later callers see.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As ForecastingRule
            Get

                If _empty Is Nothing Then
                    Dim emptyInstance As New ForecastingRule()

                    With emptyInstance
                        ' Values go through the setters, so each one that differs from the new
                        ' instance's defaults raises OnPropertyChanged. RemoveHighLow and
                        ' UseBudget stay False and raise nothing.
                        .ForecastingRuleID = Int16.MinValue
                        .Name = String.Empty
                        .Description = String.Empty
                        .Interval = Int32.MinValue
                        .IntervalGrouping = Int32.MinValue
                        .Weeks = Int32.MinValue
                        .RemoveHighLow = False
                        .UseBudget = False
                        .LastYearWeighting = Double.MinValue

                    End With
                    _empty = emptyInstance

                End If

                Return _empty
            End Get

        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As ForecastingRule

        ''' <summary>
        ''' Builds a new collection on each call, looking up each property by its string name.
        ''' Type.GetProperty returns Nothing for a name that matches no property. Renaming a
        ''' property without updating this list would add a Nothing entry instead of failing here.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim props As New PropertyInfoCollection()
            With GetType(ForecastingRule)
                props.Add(.GetProperty("ForecastingRuleID"))
                props.Add(.GetProperty("Name"))
                props.Add(.GetProperty("Description"))
                props.Add(.GetProperty("Interval"))
                props.Add(.GetProperty("IntervalGrouping"))
                props.Add(.GetProperty("Weeks"))
                props.Add(.GetProperty("RemoveHighLow"))
                props.Add(.GetProperty("UseBudget"))
                props.Add(.GetProperty("LastYearWeighting"))

            End With

            Return props
        End Function

        ''' <summary>
        ''' Returns the same nine-property list as PropertyInformation.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

    End Class

    ''' <summary>
    ''' Serializable set of inputs for a forecast request. Its defaults use -1 as the unspecified
    ''' marker: each id list starts as a single -1 element and BrandId starts at -1, while Measures
    ''' starts as Nothing.
    ''' </summary>
    <Serializable()> _
    Public Class ForecastParams
        Inherits EntityBase
#Region "interface"

#End Region


#Region "calculated properties"


#End Region

#Region "members"
        ''' <summary>
        ''' The field initializer gives each instance its own new list, so the default lists are not
        ''' shared between instances.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesItemIds As New List(Of Long)(New Long() {-1})
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemIds As New List(Of Long)(New Long() {-1})
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _measures As ForecastMeasures() = Nothing
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _forecastOnly As Boolean = False
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _prevWeekForAdjustment As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _brandId As Long = -1
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _isForecastByServiceType As Boolean = False
#End Region


#Region "construction"
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Stores the given lists and array by reference without copying them, so later changes the
        ''' caller makes to them show through this instance. Passing Nothing replaces the -1
        ''' defaults.
        ''' </summary>
        Public Sub New(ByVal salesItemIds As List(Of Long), ByVal itemIds As List(Of Long), ByVal measures As ForecastMeasures(), ByVal forecastOnly As Boolean, ByVal prevWeekForAdjustment As String, ByVal brandId As Long, ByVal isForecastByServiceType As Boolean)
            _salesItemIds = salesItemIds
            _itemIds = itemIds
            _measures = measures
            _forecastOnly = forecastOnly
            _prevWeekForAdjustment = prevWeekForAdjustment
            _brandId = brandId
            _isForecastByServiceType = isForecastByServiceType
        End Sub

        ''' <summary>
        ''' Missing keys fall back to values matching Empty: fresh single -1 lists, Nothing for
        ''' Measures, String.Empty for the week text and -1 for BrandId.
        ''' </summary>
        Public Sub New(ByVal dictionary As System.Collections.IDictionary)
            _salesItemIds = DataHelper.TryGetValueFromDictionary(Of List(Of Long))(dictionary, "SalesItemIds", New List(Of Long)(New Long() {-1}))
            _itemIds = DataHelper.TryGetValueFromDictionary(Of List(Of Long))(dictionary, "ItemIds", New List(Of Long)(New Long() {-1}))
            _measures = DataHelper.TryGetValueFromDictionary(Of ForecastMeasures())(dictionary, "Measures", Nothing)
            _forecastOnly = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ForecastOnly", False)
            _prevWeekForAdjustment = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PrevWeekForAdjustment", String.Empty)
            _brandId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "BrandId", -1)
            _isForecastByServiceType = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsForecastByServiceType", False)
        End Sub

#End Region

#Region "properties"
        ''' <summary>
        ''' List(Of T) does not override Equals, so this setter compares by reference. A different
        ''' list with the same contents counts as a change and clears Items. Adding to or removing
        ''' from the current list in place raises no event.
        ''' </summary>
        Public Overridable Property SalesItemIds() As List(Of Long)
            Get
                Return _salesItemIds
            End Get
            Set(ByVal value As List(Of Long))
                If _salesItemIds Is Nothing AndAlso value IsNot Nothing _
                   OrElse value IsNot Nothing AndAlso Not _salesItemIds.Equals(value) _
                   OrElse value Is Nothing AndAlso _salesItemIds IsNot Nothing Then
                    _salesItemIds = value
                    _items = Nothing
                    OnPropertyChanged("SalesItemIds")
                End If
            End Set
        End Property

        Public Overridable Property ItemIds() As List(Of Long)
            Get
                Return _itemIds
            End Get
            Set(ByVal value As List(Of Long))
                If _itemIds Is Nothing AndAlso value IsNot Nothing _
                   OrElse value IsNot Nothing AndAlso Not _itemIds.Equals(value) _
                   OrElse value Is Nothing AndAlso _itemIds IsNot Nothing Then
                    _itemIds = value
                    _items = Nothing
                    OnPropertyChanged("ItemIds")
                End If
            End Set
        End Property

        Public Overridable Property Measures() As ForecastMeasures()
            Get
                Return _measures
            End Get
            Set(ByVal value As ForecastMeasures())
                ' Arrays also compare by reference. A new Measures array counts as a change even
                ' when its elements match the old ones.
                If _measures Is Nothing AndAlso value IsNot Nothing _
                   OrElse value IsNot Nothing AndAlso Not _measures.Equals(value) _
                   OrElse value Is Nothing AndAlso _measures IsNot Nothing Then
                    _measures = value
                    _items = Nothing
                    OnPropertyChanged("Measures")
                End If
            End Set
        End Property

        Public Overridable Property ForecastOnly() As Boolean
            Get
                Return _forecastOnly
            End Get
            Set(ByVal value As Boolean)
                If CObj(_forecastOnly) Is Nothing AndAlso CObj(value) IsNot Nothing _
                   OrElse CObj(value) IsNot Nothing AndAlso Not _forecastOnly.Equals(value) _
                   OrElse CObj(value) Is Nothing AndAlso CObj(_forecastOnly) IsNot Nothing Then
                    _forecastOnly = value
                    _items = Nothing
                    OnPropertyChanged("ForecastOnly")
                End If
            End Set
        End Property

        Public Overridable Property PrevWeekForAdjustment() As String
            Get
                Return _prevWeekForAdjustment
            End Get
            Set(ByVal value As String)
                ' PrevWeekForAdjustment starts as Nothing after New() and may be Nothing from the
                ' value constructor. The dictionary path and Empty set String.Empty, so callers
                ' must handle both.
                If _prevWeekForAdjustment Is Nothing AndAlso value IsNot Nothing _
                   OrElse value IsNot Nothing AndAlso Not _prevWeekForAdjustment.Equals(value) _
                   OrElse value Is Nothing AndAlso _prevWeekForAdjustment IsNot Nothing Then
                    _prevWeekForAdjustment = value
                    _items = Nothing
                    OnPropertyChanged("PrevWeekForAdjustment")
                End If
            End Set
        End Property

        Public Overridable Property BrandId() As Long
            Get
                Return _brandId
            End Get
            Set(ByVal value As Long)
                If CObj(_brandId) Is Nothing AndAlso CObj(value) IsNot Nothing _
                   OrElse CObj(value) IsNot Nothing AndAlso Not _brandId.Equals(value) _
                   OrElse CObj(value) Is Nothing AndAlso CObj(_brandId) IsNot Nothing Then
                    _brandId = value
                    _items = Nothing
                    OnPropertyChanged("BrandId")
                End If
            End Set
        End Property

        Public Overridable Property IsForecastByServiceType() As Boolean
            Get
                Return _isForecastByServiceType
            End Get
            Set(ByVal value As Boolean)
                If CObj(_isForecastByServiceType) Is Nothing AndAlso CObj(value) IsNot Nothing _
                   OrElse CObj(value) IsNot Nothing AndAlso Not _isForecastByServiceType.Equals(value) _
                   OrElse CObj(value) Is Nothing AndAlso CObj(_isForecastByServiceType) IsNot Nothing Then
                    _isForecastByServiceType = value
                    _items = Nothing
                    OnPropertyChanged("IsForecastByServiceType")
                End If
            End Set
        End Property

#End Region


#Region "EntityBase Item Collection"

        ''' <summary>
        ''' Same lazy snapshot as in ForecastingRule, but for the lists and the array it holds
        ''' references, not copies. In-place edits to SalesItemIds, ItemIds or Measures therefore
        ''' show up in an already built Items dictionary without a rebuild.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

        <Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)()
                    _items.Add("SalesItemIds", _salesItemIds)
                    _items.Add("ItemIds", _itemIds)
                    _items.Add("Measures", _measures)
                    _items.Add("ForecastOnly", _forecastOnly)
                    _items.Add("PrevWeekForAdjustment", _prevWeekForAdjustment)
                    _items.Add("BrandId", _brandId)
                    _items.Add("IsForecastByServiceType", _isForecastByServiceType)
                End If

                Return _items
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Shared sentinel built once and returned to every caller. Its lists can be changed, so
        ''' adding to Empty.SalesItemIds through the getter alters the sentinel for all later users
        ''' and raises no change event.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As ForecastParams
            Get

                If _empty Is Nothing Then
                    Dim emptyInstance As New ForecastParams()

                    With emptyInstance
                        ' New lists are assigned even though the instance already holds single -1
                        ' lists. The setter compares by reference, so each assignment counts as a
                        ' change and raises an event. Measures, ForecastOnly, BrandId and
                        ' IsForecastByServiceType already hold these values and raise none.
                        .SalesItemIds = New List(Of Long)(New Long() {-1})
                        .ItemIds = New List(Of Long)(New Long() {-1})
                        .Measures = Nothing
                        .ForecastOnly = False
                        .PrevWeekForAdjustment = String.Empty
                        .BrandId = -1
                        .IsForecastByServiceType = False


                    End With
                    _empty = emptyInstance

                End If

                Return _empty
            End Get

        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As ForecastParams

        ''' <summary>
        ''' Same reflection lookup as in ForecastingRule, over seven properties. The names must
        ''' match the property names exactly, or a Nothing entry is added.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim props As New PropertyInfoCollection()
            With GetType(ForecastParams)
                props.Add(.GetProperty("SalesItemIds"))
                props.Add(.GetProperty("ItemIds"))
                props.Add(.GetProperty("Measures"))
                props.Add(.GetProperty("ForecastOnly"))
                props.Add(.GetProperty("PrevWeekForAdjustment"))
                props.Add(.GetProperty("BrandId"))
                props.Add(.GetProperty("IsForecastByServiceType"))

            End With

            Return props
        End Function

        ''' <summary>
        ''' Returns the same seven-property list as PropertyInformation.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

    End Class
End Namespace
