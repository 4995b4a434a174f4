' Holds one forecasting rule entity row as a serializable domain object built on EntityBase. An
' instance can be filled four ways: from explicit values, from the current row of an IDataReader,
' from an IDictionary keyed by property name, or by copying another instance. The property
' setters, the lazily built Items dictionary and the change notifications share state: any real
' change to a value clears the cached Items snapshot, so the next read rebuilds it. The shared
' Empty instance and the two PropertyInformation lists use the same property names as the reader
' columns and dictionary keys.
#Region "Usings"

Imports Brinofen.Common.Domain.Base
Imports Brinofen.Common.Data
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

#End Region

Namespace Projections

    ''' <summary>
    ''' Numeric and date properties use their type's MinValue or MxConstants.DATE_NULL to mark "no
    ''' value", so the fields never need to be Nullable.
    ''' </summary>
    <Serializable()> Public Class ForecastingRuleEntity

        Inherits Brinofen.Common.Domain.EntityBase

#Region " Private Member Variables "
        ''' <summary>
        ''' Kept apart from the row data: the Items dictionary and both PropertyInformation lists
        ''' leave it out, and its setter neither clears the Items cache nor raises a change
        ''' notification.
        ''' </summary>
        Private _entityIds As List(Of Long)
        ''' <summary>
        ''' The DebuggerBrowsable Never attribute hides these backing fields from the debugger's
        ''' variable windows, so the public properties show up there instead.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _forecastingRuleEntityID As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _name As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityID As Int64
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _forecastingRuleID As Int16
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _copyEntityID As Int64
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _copyDateEnd As DateTime
        ''' <summary>
        ''' Starts as True, unlike the other two Update flags. The reader constructor never reads
        ''' this flag, so a row loaded from a reader keeps this True.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _updateForecastingRuleID As Boolean = True
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _updateCopyEntityID As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _updateCopyDateEnd As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _interval As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _intervalGrouping As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _weeks As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _lastYearWeighting As Double

        ''' <summary>
        ''' Cached instance returned by Empty. Being Shared, it belongs to the type and not to any
        ''' one entity.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As ForecastingRuleEntity
        ''' <summary>
        ''' Lazily built snapshot of the row values that Items returns. Each setter sets it back to
        ''' Nothing when its value really changes, so Items never returns stale values.
        ''' </summary>
        Private _items As Generic.Dictionary(Of String, Object)
#End Region

#Region "Public Property Accessors"

        ''' <summary>
        ''' Plain get/set with no equality check. Assigning a list stores that same reference, so
        ''' later changes to the list are seen through this property.
        ''' </summary>
        Public Property EntityIDs() As List(Of Long)
            Get
                Return Me._entityIds
            End Get
            Set(ByVal value As List(Of Long))
                Me._entityIds = value
            End Set
        End Property

        Public Overridable Property ForecastingRuleEntityID() As Int32
            Get
                Return _forecastingRuleEntityID
            End Get
            Set(ByVal value As Int32)
                ' For a value type, CObj boxes the value and the result is never Nothing, so the
                ' first and third clauses are always False. The test comes down to Not Equals. For
                ' example, setting 5 while the field holds 5 does nothing, and setting 6 stores
                ' it, clears the cache and raises the notification.
                If (CObj(Me._forecastingRuleEntityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._forecastingRuleEntityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._forecastingRuleEntityID) IsNot Nothing) Then
                    Me._forecastingRuleEntityID = value
                    ' Clearing the cache here makes the next Items read rebuild the dictionary
                    ' from the new field values.
                    Me._items = Nothing
                    Me.OnPropertyChanged("ForecastingRuleEntityID")
                End If
            End Set
        End Property

        Public Overridable Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                ' Unlike the value-type setters, this null-aware test really does apply. Going
                ' from Nothing to "A" hits the first clause, and going from "A" to Nothing hits
                ' the third. Short-circuiting means Me._name.Equals is only called once _name is
                ' known to be set.
                If (Me._name Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._name.Equals(value)) OrElse (value Is Nothing AndAlso Me._name IsNot Nothing) Then
                    Me._name = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("Name")
                End If
            End Set
        End Property

        Public Overridable Property EntityID() As Int64
            Get
                Return _entityID
            End Get
            Set(ByVal value As Int64)
                If (CObj(Me._entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._entityID) IsNot Nothing) Then
                    Me._entityID = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("EntityID")
                End If
            End Set
        End Property

        Public Overridable Property ForecastingRuleID() As Int16
            Get
                Return _forecastingRuleID
            End Get
            Set(ByVal value As Int16)
                If (CObj(Me._forecastingRuleID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._forecastingRuleID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._forecastingRuleID) IsNot Nothing) Then
                    Me._forecastingRuleID = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("ForecastingRuleID")
                End If
            End Set
        End Property

        Public Overridable Property CopyEntityID() As Int64
            Get
                Return _copyEntityID
            End Get
            Set(ByVal value As Int64)
                If (CObj(Me._copyEntityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._copyEntityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._copyEntityID) IsNot Nothing) Then
                    Me._copyEntityID = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("CopyEntityID")
                End If
            End Set
        End Property

        Public Overridable Property CopyDateEnd() As DateTime
            Get
                Return _copyDateEnd
            End Get
            Set(ByVal value As DateTime)
                If (CObj(Me._copyDateEnd) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._copyDateEnd.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._copyDateEnd) IsNot Nothing) Then
                    Me._copyDateEnd = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("CopyDateEnd")
                End If
            End Set
        End Property

        Public Overridable Property UpdateForecastingRuleID() As Boolean
            Get
                Return _updateForecastingRuleID
            End Get
            Set(ByVal value As Boolean)
                If (CObj(Me._updateForecastingRuleID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._updateForecastingRuleID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._updateForecastingRuleID) IsNot Nothing) Then
                    Me._updateForecastingRuleID = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("UpdateForecastingRuleID")
                End If
            End Set
        End Property

        Public Overridable Property UpdateCopyEntityID() As Boolean
            Get
                Return _updateCopyEntityID
            End Get
            Set(ByVal value As Boolean)
                If (CObj(Me._updateCopyEntityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._updateCopyEntityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._updateCopyEntityID) IsNot Nothing) Then
                    Me._updateCopyEntityID = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("UpdateCopyEntityID")
                End If
            End Set
        End Property

        Public Overridable Property UpdateCopyDateEnd() As Boolean
            Get
                Return _updateCopyDateEnd
            End Get
            Set(ByVal value As Boolean)
                If (CObj(Me._updateCopyDateEnd) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._updateCopyDateEnd.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._updateCopyDateEnd) IsNot Nothing) Then
                    Me._updateCopyDateEnd = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("UpdateCopyDateEnd")
                End If
            End Set
        End Property

        Public Overridable Property Interval() As Int32
            Get
                Return _interval
            End Get
            Set(ByVal value As Int32)
                If (CObj(Me._interval) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._interval.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._interval) IsNot Nothing) Then
                    Me._interval = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("Interval")
                End If
            End Set
        End Property

        Public Overridable Property IntervalGrouping() As Int32
            Get
                Return _intervalGrouping
            End Get
            Set(ByVal value As Int32)
                If (CObj(Me._intervalGrouping) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._intervalGrouping.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._intervalGrouping) IsNot Nothing) Then
                    Me._intervalGrouping = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("IntervalGrouping")
                End If
            End Set
        End Property

        Public Overridable Property Weeks() As Int32
            Get
                Return _weeks
            End Get
            Set(ByVal value As Int32)
                If (CObj(Me._weeks) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._weeks.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._weeks) IsNot Nothing) Then
                    Me._weeks = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("Weeks")
                End If
            End Set
        End Property

        Public Overridable Property LastYearWeighting() As Double
            Get
                Return _lastYearWeighting
            End Get
            Set(ByVal value As Double)
                ' Double.Equals treats NaN as equal to NaN, so setting NaN over NaN counts as no
                ' change and raises nothing.
                If (CObj(Me._lastYearWeighting) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._lastYearWeighting.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._lastYearWeighting) IsNot Nothing) Then
                    Me._lastYearWeighting = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("LastYearWeighting")
                End If
            End Set
        End Property


#End Region

#Region " Constructors "

        ''' <summary>
        ''' Leaves every field at its initializer or type default: zeros, Nothing name and list,
        ''' UpdateForecastingRuleID True, the other flags False.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New( _
            ByVal forecastingRuleEntityID As Int32, _
            ByVal name As String, _
            ByVal entityID As Int64, _
            ByVal forecastingRuleID As Int16, _
            ByVal copyEntityID As Int64, _
            ByVal copyDateEnd As DateTime, _
            ByVal updateForecastingRuleID As Boolean, _
            ByVal updateCopyEntityID As Boolean, _
            ByVal updateCopyDateEnd As Boolean, _
            ByVal interval As Int32, _
            ByVal intervalGrouping As Int32, _
            ByVal weeks As Int32, _
            ByVal lastYearWeighting As Double)

            ' Writes straight to the fields and skips the setters, so no change notification is
            ' raised and _items stays Nothing until Items is first read.
            Me._forecastingRuleEntityID = forecastingRuleEntityID
            Me._name = name
            Me._entityID = entityID
            Me._forecastingRuleID = forecastingRuleID
            Me._copyEntityID = copyEntityID
            Me._copyDateEnd = copyDateEnd
            Me._updateForecastingRuleID = updateForecastingRuleID
            Me._updateCopyEntityID = updateCopyEntityID
            Me._updateCopyDateEnd = updateCopyDateEnd
            Me._interval = interval
            Me._intervalGrouping = intervalGrouping
            Me._weeks = weeks
            Me._lastYearWeighting = lastYearWeighting
        End Sub

        ''' <summary>
        ''' Closes the reader after reading. It suits a one-row result; when looping over several
        ''' rows, use the overload below with closeAfterRead False.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads only the current row, so the caller must already have moved the reader onto it.
        ''' The third argument to each call is the fallback passed to DataHelper, matching the
        ''' sentinels used by Empty, except that Name falls back to Nothing here.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Me._forecastingRuleEntityID = DataHelper.TryGetValueFromReader(Of Int32)(reader, "ForecastingRuleEntityID", Int32.MinValue)
            Me._name = DataHelper.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
            Me._entityID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "EntityID", Int64.MinValue)
            Me._forecastingRuleID = DataHelper.TryGetValueFromReader(Of Int16)(reader, "ForecastingRuleID", Int16.MinValue)
            Me._copyEntityID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "CopyEntityID", Int64.MinValue)
            ' The three Update flags are not read, so they keep their initial values:
            ' UpdateForecastingRuleID True, the other two False. ReaderPropertyInformation leaves
            ' out the same three.
            Me._copyDateEnd = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "CopyDateEnd", MxConstants.DATE_NULL)
            Me._interval = DataHelper.TryGetValueFromReader(Of Int32)(reader, "Interval", Int32.MinValue)
            Me._intervalGrouping = DataHelper.TryGetValueFromReader(Of Int32)(reader, "IntervalGrouping", Int32.MinValue)
            Me._weeks = DataHelper.TryGetValueFromReader(Of Int32)(reader, "Weeks", Int32.MinValue)
            Me._lastYearWeighting = DataHelper.TryGetValueFromReader(Of Double)(reader, "LastYearWeighting", Double.MinValue)
            ' After Close the reader cannot be advanced, so a False value lets the caller keep
            ' reading further rows with the same reader.
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Keys are the property names and match those built into Items, so a dictionary taken from
        ''' Items can rebuild an equal entity.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            Me._forecastingRuleEntityID = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "ForecastingRuleEntityID", Int32.MinValue)
            ' Falls back to String.Empty, where the reader constructor uses Nothing. Code that
            ' checks Name must allow for both.
            Me._name = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
            Me._entityID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", Int64.MinValue)
            Me._forecastingRuleID = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "ForecastingRuleID", Int16.MinValue)
            Me._copyEntityID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "CopyEntityID", Int64.MinValue)
            Me._copyDateEnd = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "CopyDateEnd", MxConstants.DATE_NULL)
            ' Unlike the reader path, all three flags are read here, with fallbacks equal to the
            ' field initializers.
            Me._updateForecastingRuleID = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateForecastingRuleID", True)
            Me._updateCopyEntityID = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateCopyEntityID", False)
            Me._updateCopyDateEnd = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateCopyDateEnd", False)
            Me._interval = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "Interval", Int32.MinValue)
            Me._intervalGrouping = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "IntervalGrouping", Int32.MinValue)
            Me._weeks = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "Weeks", Int32.MinValue)
            Me._lastYearWeighting = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "LastYearWeighting", Double.MinValue)
        End Sub

        ''' <summary>
        ''' Copies through the public setters, not the fields, so each value that differs from the
        ''' new instance's default raises OnPropertyChanged on it. For example, Interval 5 raises
        ''' "Interval", but UpdateForecastingRuleID True raises nothing because the field already
        ''' starts True. EntityIDs is not copied.
        ''' </summary>
        Public Sub New(ByVal source As ForecastingRuleEntity)
            ' A Nothing source throws NullReferenceException here, before any value is copied.
            Me.ForecastingRuleEntityID = source.ForecastingRuleEntityID
            Me.Name = source.Name
            Me.EntityID = source.EntityID
            Me.ForecastingRuleID = source.ForecastingRuleID
            Me.CopyEntityID = source.CopyEntityID
            Me.CopyDateEnd = source.CopyDateEnd
            Me.UpdateForecastingRuleID = source.UpdateForecastingRuleID
            Me.UpdateCopyEntityID = source.UpdateCopyEntityID
            Me.UpdateCopyDateEnd = source.UpdateCopyDateEnd
            Me.Interval = source.Interval
            Me.IntervalGrouping = source.IntervalGrouping
            Me.Weeks = source.Weeks
            Me.LastYearWeighting = source.LastYearWeighting
        End Sub

#End Region

#Region "Items Dictionary"

        ''' <summary>
        ''' XmlIgnore keeps XML serialization from writing this derived dictionary. Every value in
        ''' it can be rebuilt from the properties.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
            Get
                ' Built at most once per run of unchanged values. Value-type fields are boxed into
                ' the dictionary when it is built, so the entries are copies. A setter change
                ' clears the whole dictionary and does not update entries in place.
                If Me._items Is Nothing Then
                    Me._items = New Generic.Dictionary(Of String, Object)
                    Me._items.Add("ForecastingRuleEntityID", Me._forecastingRuleEntityID)
                    Me._items.Add("Name", Me._name)
                    Me._items.Add("EntityID", Me._entityID)
                    Me._items.Add("ForecastingRuleID", Me._forecastingRuleID)
                    Me._items.Add("CopyEntityID", Me._copyEntityID)
                    Me._items.Add("CopyDateEnd", Me._copyDateEnd)
                    Me._items.Add("UpdateForecastingRuleID", Me._updateForecastingRuleID)
                    Me._items.Add("UpdateCopyEntityID", Me._updateCopyEntityID)
                    Me._items.Add("UpdateCopyDateEnd", Me._updateCopyDateEnd)
                    Me._items.Add("Interval", Me._interval)
                    Me._items.Add("IntervalGrouping", Me._intervalGrouping)
                    Me._items.Add("Weeks", Me._weeks)
                    Me._items.Add("LastYearWeighting", Me._lastYearWeighting)
                End If
                Return Me._items
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Returns the same instance on every call after the first, so any change made through it
        ''' is seen by every later caller of Empty.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As ForecastingRuleEntity
            Get
                ' Filled through the setters, so each sentinel that differs from the field default
                ' (for example Int32.MinValue versus 0) raises a change notification on the new
                ' instance before it is cached.
                If _empty Is Nothing Then
                    Dim emptyInstance As New ForecastingRuleEntity
                    With emptyInstance
                        .ForecastingRuleEntityID = Int32.MinValue
                        .Name = String.Empty
                        .EntityID = Int64.MinValue
                        .ForecastingRuleID = Int16.MinValue
                        .CopyEntityID = Int64.MinValue
                        .CopyDateEnd = MxConstants.DATE_NULL
                        .UpdateForecastingRuleID = True
                        .UpdateCopyEntityID = False
                        .UpdateCopyDateEnd = False
                        .Interval = Int32.MinValue
                        .IntervalGrouping = Int32.MinValue
                        .Weeks = Int32.MinValue
                        .LastYearWeighting = Double.MinValue
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Returns all thirteen row properties in declaration order, one for each Items key.
        ''' Shadows hides any member of the same name inherited from EntityBase.
        ''' </summary>
        Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
            Dim propertyInfoCollection As PropertyInfoCollection = New PropertyInfoCollection
            Dim objType As Type = GetType(ForecastingRuleEntity)
            propertyInfoCollection.Add(objType.GetProperty("ForecastingRuleEntityID"))
            propertyInfoCollection.Add(objType.GetProperty("Name"))
            propertyInfoCollection.Add(objType.GetProperty("EntityID"))
            propertyInfoCollection.Add(objType.GetProperty("ForecastingRuleID"))
            propertyInfoCollection.Add(objType.GetProperty("CopyEntityID"))
            propertyInfoCollection.Add(objType.GetProperty("CopyDateEnd"))
            propertyInfoCollection.Add(objType.GetProperty("UpdateForecastingRuleID"))
            propertyInfoCollection.Add(objType.GetProperty("UpdateCopyEntityID"))
            propertyInfoCollection.Add(objType.GetProperty("UpdateCopyDateEnd"))
            propertyInfoCollection.Add(objType.GetProperty("Interval"))
            propertyInfoCollection.Add(objType.GetProperty("IntervalGrouping"))
            propertyInfoCollection.Add(objType.GetProperty("Weeks"))
            propertyInfoCollection.Add(objType.GetProperty("LastYearWeighting"))
            Return propertyInfoCollection
        End Function

        ''' <summary>
        ''' Returns ten properties: the same list without the three Update flags, which matches what
        ''' the IDataReader constructor reads.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Dim propertyInfoCollection As PropertyInfoCollection = New PropertyInfoCollection
            Dim objType As Type = GetType(ForecastingRuleEntity)
            propertyInfoCollection.Add(objType.GetProperty("ForecastingRuleEntityID"))
            propertyInfoCollection.Add(objType.GetProperty("Name"))
            propertyInfoCollection.Add(objType.GetProperty("EntityID"))
            propertyInfoCollection.Add(objType.GetProperty("ForecastingRuleID"))
            propertyInfoCollection.Add(objType.GetProperty("CopyEntityID"))
            propertyInfoCollection.Add(objType.GetProperty("CopyDateEnd"))
            propertyInfoCollection.Add(objType.GetProperty("Interval"))
            propertyInfoCollection.Add(objType.GetProperty("IntervalGrouping"))
            propertyInfoCollection.Add(objType.GetProperty("Weeks"))
            propertyInfoCollection.Add(objType.GetProperty("LastYearWeighting"))
            Return propertyInfoCollection
        End Function

    End Class

End Namespace
