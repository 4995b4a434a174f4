' Holds one price template assignment and decides where it sits in the pricing hierarchy and
' whether it applies to a given time window. GroupLevel is worked out from which of ZoneID and
' EntityID carry a value other than their MinValue "no value" marker. IsActiveInTimeRange checks
' either the entity's own date range or the time-of-day ranges of its linked PriceTemplate. Every
' tracked property setter clears a lazily built Items snapshot and raises OnPropertyChanged.
' PriceTemplateEntityList loads rows from a data reader, orders them by group level and then apply
' sequence, and can copy them or expose them again as a reader.
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Utils
Imports System.Reflection
Imports RENVATEC.Utilities
Namespace Sales
#Region " PriceTemplateEntity "

	''' <summary>
	''' Serializable entity whose tracked fields can be filled from a data reader, a dictionary,
	''' another instance or the explicit constructor, and read back through Items and
	''' PropertyInformation.
	''' </summary>
	<Serializable()> _
	Public Class PriceTemplateEntity
		Inherits Brinofen.Common.Domain.EntityBase

#Region " Fields "
#Region " Fields (Generated) "

		''' <summary>
		''' UserID sits outside the change tracking. Setting it neither clears the Items cache nor
		''' raises OnPropertyChanged. It is not set by any constructor, is not copied by the copy
		''' constructor, and is not listed in Items or PropertyInformation.
		''' </summary>
		Private _userId As Long

        ''' <summary>
        ''' When loaded from a reader or dictionary, or built by Empty, numeric IDs hold their
        ''' type's MinValue to mean "no value". GroupLevel tests ZoneID and EntityID against exactly
        ''' these markers, so zero counts as a real ID.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _priceTemplateEntityID As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _priceTemplateID As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _title As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _zoneID As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _applySequence As Byte
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _startDate As Date
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _endDate As Date
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _scheduleID As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _isPromotionActive As Boolean
        ''' <summary>
        ''' The reader constructor leaves this Nothing, since there is no reader column for it. It
        ''' is filled by the dictionary constructor, the copy constructor or the setter.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _linkedPriceTemplate As PriceTemplate

#End Region
#End Region

#Region " Properties "
#Region " Properties (Generated) "

        Public Property UserID() As Long
            Get
                Return _userId
            End Get
            Set(ByVal value As Long)
                _userId = value
            End Set
        End Property

        ''' <summary>
        ''' Ranks how broad the template is: 1 when neither zone nor entity is set, 3 whenever
        ''' EntityID is set (whatever ZoneID holds), otherwise 2. For example, ZoneID 4 with
        ''' EntityID at Int64.MinValue gives 2, and ZoneID 4 with EntityID 77 gives 3. It is
        ''' recomputed on every read.
        ''' </summary>
        Public ReadOnly Property GroupLevel() As Integer
            Get
                If ZoneID = Int32.MinValue AndAlso EntityID = Int64.MinValue Then
                    'Global level price template
                    Return 1
                ElseIf EntityID <> Int64.MinValue Then
                    'Item level price template
                    Return 3
                Else
                    'Product group level price template
                    Return 2
                End If
            End Get
        End Property

        ''' <summary>
        ''' Returns True when the window from startDateTime to endDateTime fits the template. With
        ''' no time-of-day ranges, only this entity's StartDate/EndDate are used. Otherwise only the
        ''' times of day are compared, and the dates are ignored. Inside a time range, one matching
        ''' range is enough.
        ''' </summary>
        Public ReadOnly Property IsActiveInTimeRange(ByVal startDateTime As Date, ByVal endDateTime As Date) As Boolean
            Get
                ' LinkedPriceTemplate is dereferenced here without a check, so it must be set
                ' first. Entities built from a reader need it assigned afterwards.
                If LinkedPriceTemplate.TimesOfDayList.Count = 0 Then
                    'Check only against date range
                    If (StartDate <> MxConstants.DATE_NULL AndAlso startDateTime < StartDate) OrElse _
                       (EndDate <> MxConstants.DATE_NULL AndAlso endDateTime > EndDate) Then

                        ' A bound equal to MxConstants.DATE_NULL is treated as open. For example,
                        ' a window starting one day before a set StartDate fails, and any end
                        ' passes when EndDate is the null marker.
                        Return False
                    End If

                    Return True

                Else
                    'Check time of day against time ranges
                    For Each timeRange As TimeRange In LinkedPriceTemplate.TimesOfDayList

                        ' TimeSpan.MinValue marks an open start or end of a range. A window that
                        ' begins before a set start skips this range but may still match a later
                        ' one.
                        If timeRange.Start <> TimeSpan.MinValue AndAlso startDateTime.TimeOfDay < timeRange.Start Then

                            Continue For
                        End If

                        ' The window's end may equal the range end. Only an end strictly later
                        ' than the range end rejects the range.
                        If timeRange.End <> TimeSpan.MinValue AndAlso endDateTime.TimeOfDay > timeRange.End Then

                            Continue For
                        End If

                        'Inclusive start, exclusive end; an open end takes any start
                        If timeRange.End = TimeSpan.MinValue OrElse startDateTime.TimeOfDay < timeRange.End Then

                            ' Trace for range 08:00–12:00: a window 09:00–11:00 passes both
                            ' checks, and 09:00 < 12:00 gives True. A window 12:00–12:00 passes
                            ' both checks but fails 12:00 < 12:00, so the loop moves on to the
                            ' next range.
                            Return True
                        End If
                    Next

                    ' Reached when the list is non-empty but no range accepted the window.
                    Return False
                End If
            End Get
        End Property


        ''' <summary>
        ''' Each tracked setter follows the same pattern. It acts only when the value really
        ''' changes, stores it, clears the Items snapshot, and then notifies listeners through the
        ''' base class OnPropertyChanged.
        ''' </summary>
        Public Overridable Property PriceTemplateEntityID() As Integer
            Get
                Return _priceTemplateEntityID
            End Get
            Set(ByVal Value As Integer)
                ' A boxed Integer is never Nothing, so for value-type properties only the Equals
                ' test decides whether the value changed.
                If (CObj(_priceTemplateEntityID) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse _
                   (CObj(Value) IsNot Nothing AndAlso Not _priceTemplateEntityID.Equals(Value)) OrElse _
                   (CObj(Value) Is Nothing AndAlso CObj(_priceTemplateEntityID) IsNot Nothing) Then

                    _priceTemplateEntityID = Value
                    ' Clearing the cache makes the next Items read rebuild it from the current
                    ' fields. Without this, Items would keep reporting the old value.
                    _items = Nothing
                    OnPropertyChanged("PriceTemplateEntityID")
                End If
            End Set
        End Property

        Public Overridable Property PriceTemplateID() As Integer
            Get
                Return _priceTemplateID
            End Get
            Set(ByVal Value As Integer)
                If (CObj(_priceTemplateID) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse _
                   (CObj(Value) IsNot Nothing AndAlso Not _priceTemplateID.Equals(Value)) OrElse _
                   (CObj(Value) Is Nothing AndAlso CObj(_priceTemplateID) IsNot Nothing) Then

                    _priceTemplateID = Value
                    _items = Nothing
                    OnPropertyChanged("PriceTemplateID")
                End If
            End Set
        End Property

        Public Overridable Property Title() As String
            Get
                Return _title
            End Get
            Set(ByVal Value As String)
                ' The order of the OrElse clauses matters. When _title is Nothing, the first
                ' clause already succeeds, so _title.Equals is never called on Nothing.
                If (_title Is Nothing AndAlso Value IsNot Nothing) OrElse _
                   (Value IsNot Nothing AndAlso Not _title.Equals(Value)) OrElse _
                   (Value Is Nothing AndAlso _title IsNot Nothing) Then

                    _title = Value
                    _items = Nothing
                    OnPropertyChanged("Title")
                End If
            End Set
        End Property

        Public Overridable Property EntityID() As Long
            Get
                Return _entityID
            End Get
            Set(ByVal Value As Long)
                If (CObj(_entityID) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse _
                   (CObj(Value) IsNot Nothing AndAlso Not _entityID.Equals(Value)) OrElse _
                   (CObj(Value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then

                    _entityID = Value
                    _items = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property

        Public Overridable Property ZoneID() As Integer
            Get
                Return _zoneID
            End Get
            Set(ByVal Value As Integer)
                If (CObj(_zoneID) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse _
                   (CObj(Value) IsNot Nothing AndAlso Not _zoneID.Equals(Value)) OrElse _
                   (CObj(Value) Is Nothing AndAlso CObj(_zoneID) IsNot Nothing) Then

                    _zoneID = Value
                    _items = Nothing
                    OnPropertyChanged("ZoneID")
                End If
            End Set
        End Property

        Public Overridable Property ApplySequence() As Byte
            Get
                Return _applySequence
            End Get
            Set(ByVal Value As Byte)
                If (CObj(_applySequence) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse _
                   (CObj(Value) IsNot Nothing AndAlso Not _applySequence.Equals(Value)) OrElse _
                   (CObj(Value) Is Nothing AndAlso CObj(_applySequence) IsNot Nothing) Then

                    _applySequence = Value
                    _items = Nothing
                    OnPropertyChanged("ApplySequence")
                End If
            End Set
        End Property

        Public Overridable Property StartDate() As Date
            Get
                Return _startDate
            End Get
            Set(ByVal Value As Date)
                If (CObj(_startDate) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse _
                   (CObj(Value) IsNot Nothing AndAlso Not _startDate.Equals(Value)) OrElse _
                   (CObj(Value) Is Nothing AndAlso CObj(_startDate) IsNot Nothing) Then

                    _startDate = Value
                    _items = Nothing
                    OnPropertyChanged("StartDate")
                End If
            End Set
        End Property

        Public Overridable Property EndDate() As Date
            Get
                Return _endDate
            End Get
            Set(ByVal Value As Date)
                If (CObj(_endDate) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse _
                   (CObj(Value) IsNot Nothing AndAlso Not _endDate.Equals(Value)) OrElse _
                   (CObj(Value) Is Nothing AndAlso CObj(_endDate) IsNot Nothing) Then

                    _endDate = Value
                    _items = Nothing
                    OnPropertyChanged("EndDate")
                End If
            End Set
        End Property

        Public Overridable Property ScheduleID() As Integer
            Get
                Return _scheduleID
            End Get
            Set(ByVal Value As Integer)
                If (CObj(_scheduleID) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse _
                   (CObj(Value) IsNot Nothing AndAlso Not _scheduleID.Equals(Value)) OrElse _
                   (CObj(Value) Is Nothing AndAlso CObj(_scheduleID) IsNot Nothing) Then

                    _scheduleID = Value
                    _items = Nothing
                    OnPropertyChanged("ScheduleID")
                End If
            End Set
        End Property

        Public Overridable Property IsPromotionActive() As Boolean
            Get
                Return _isPromotionActive
            End Get
            Set(ByVal Value As Boolean)
                If (CObj(_isPromotionActive) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse _
                   (CObj(Value) IsNot Nothing AndAlso Not _isPromotionActive.Equals(Value)) OrElse _
                   (CObj(Value) Is Nothing AndAlso CObj(_isPromotionActive) IsNot Nothing) Then

                    _isPromotionActive = Value
                    _items = Nothing
                    OnPropertyChanged("IsPromotionActive")
                End If
            End Set
        End Property

        Public Overridable Property LinkedPriceTemplate() As PriceTemplate
            Get
                Return _linkedPriceTemplate
            End Get
            Set(ByVal Value As PriceTemplate)
                ' The change test relies on PriceTemplate's own Equals. A value that compares
                ' equal keeps the old reference and raises no notification.
                If (_linkedPriceTemplate Is Nothing AndAlso Value IsNot Nothing) OrElse _
                   (Value IsNot Nothing AndAlso Not _linkedPriceTemplate.Equals(Value)) OrElse _
                   (Value Is Nothing AndAlso _linkedPriceTemplate IsNot Nothing) Then

                    _linkedPriceTemplate = Value
                    _items = Nothing
                    OnPropertyChanged("LinkedPriceTemplate")
                End If
            End Set
        End Property

#End Region
#End Region

#Region " Constructors "
#Region " Constructors (Generated)"

        ''' <summary>
        ''' Leaves every field at its language default (0, Nothing, Date.MinValue, False), not at
        ''' the MinValue markers that Empty and the loaders use.
        ''' </summary>
        Public Sub New()
            ' EMPTY
        End Sub
        ''' <summary>
        ''' Assigns the fields directly, so no OnPropertyChanged is raised. The Items cache is still
        ''' Nothing on a new object, so no reset is needed.
        ''' </summary>
        Public Sub New(ByVal priceTemplateEntityID As Integer, _
            ByVal priceTemplateID As Integer, _
            ByVal title As String, _
            ByVal entityID As Long, _
            ByVal zoneID As Integer, _
            ByVal applySequence As Byte, _
            ByVal startDate As Date, _
            ByVal endDate As Date, _
            ByVal scheduleID As Integer, _
            ByVal isPromotionActive As Boolean, _
            ByVal linkedPriceTemplate As PriceTemplate)

            _priceTemplateEntityID = priceTemplateEntityID
            _priceTemplateID = priceTemplateID
            _title = title
            _entityID = entityID
            _zoneID = zoneID
            _applySequence = applySequence
            _startDate = startDate
            _endDate = endDate
            _scheduleID = scheduleID
            _isPromotionActive = isPromotionActive
            _linkedPriceTemplate = linkedPriceTemplate
        End Sub

        ''' <summary>
        ''' Reads the current row and then closes the reader. It suits a reader that holds a single
        ''' record.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub
        ''' <summary>
        ''' Reads only the current row and never calls Read itself, so the caller must position the
        ''' reader first. Pass False when more rows follow, as PriceTemplateEntityList does.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            ' Missing values fall back to the same "no value" markers that Empty uses, which keeps
            ' GroupLevel consistent for loaded rows.
            _priceTemplateEntityID = MxDataUtility.TryGetValueFromReader(reader, "PriceTemplateEntityID", Int32.MinValue)
            _priceTemplateID = MxDataUtility.TryGetValueFromReader(reader, "PriceTemplateID", Int32.MinValue)
            _title = MxDataUtility.TryGetValueFromReader(reader, "Title", CType(Nothing, String))
            _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Int64.MinValue)
            _zoneID = MxDataUtility.TryGetValueFromReader(reader, "ZoneID", Int32.MinValue)
            _applySequence = MxDataUtility.TryGetValueFromReader(reader, "ApplySequence", CType(0, Byte))
            _startDate = MxDataUtility.TryGetValueFromReader(reader, "StartDate", MxConstants.DATETIME_NULL)
            _endDate = MxDataUtility.TryGetValueFromReader(reader, "EndDate", MxConstants.DATETIME_NULL)
            _scheduleID = MxDataUtility.TryGetValueFromReader(reader, "ScheduleID", Int32.MinValue)
            _isPromotionActive = MxDataUtility.TryGetValueFromReader(reader, "IsPromotionActive", False)

            ' The reader is closed only after all columns have been read.
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Unlike the reader constructor, this one also takes LinkedPriceTemplate, under the key of
        ''' the same name. This matches the keys that Items produces, so an Items dictionary can
        ''' rebuild an equivalent entity.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)

            _priceTemplateEntityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "PriceTemplateEntityID", Int32.MinValue)
            _priceTemplateID = MxDataUtility.TryGetValueFromDictionary(dictionary, "PriceTemplateID", Int32.MinValue)
            _title = MxDataUtility.TryGetValueFromDictionary(dictionary, "Title", String.Empty)
            _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Int64.MinValue)
            _zoneID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ZoneID", Int32.MinValue)
            _applySequence = MxDataUtility.TryGetValueFromDictionary(dictionary, "ApplySequence", CType(0, Byte))
            _startDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "StartDate", MxConstants.DATETIME_NULL)
            _endDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "EndDate", MxConstants.DATETIME_NULL)
            _scheduleID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ScheduleID", Int32.MinValue)
            _isPromotionActive = MxDataUtility.TryGetValueFromDictionary(dictionary, "IsPromotionActive", False)
            _linkedPriceTemplate = MxDataUtility.TryGetValueFromDictionary(dictionary, "LinkedPriceTemplate", CType(Nothing, PriceTemplate))

        End Sub

        ''' <summary>
        ''' Copies through the public setters. Each field that differs from the new object's
        ''' defaults therefore raises OnPropertyChanged during construction.
        ''' </summary>
        Public Sub New(ByVal source As PriceTemplateEntity)

            PriceTemplateEntityID = source.PriceTemplateEntityID
            PriceTemplateID = source.PriceTemplateID
            Title = source.Title
            EntityID = source.EntityID
            ZoneID = source.ZoneID
            ApplySequence = source.ApplySequence
            StartDate = source.StartDate
            EndDate = source.EndDate
            ScheduleID = source.ScheduleID
            IsPromotionActive = source.IsPromotionActive
            ' The linked template is assigned by reference, so the copy and its source share the
            ' same PriceTemplate object.
            LinkedPriceTemplate = source.LinkedPriceTemplate
        End Sub

#End Region
#End Region

#Region " Properties that are IList proxies "
#Region " Properties that are IList proxies (Generated) "
#End Region
#End Region

#Region " Methods "
#Region " Methods (Generated) "
#End Region
#End Region

#Region " Items "
#Region " Items (Generated) "
        ''' <summary>
        ''' Lazily built name-to-value snapshot of the tracked fields. Each tracked setter resets it
        ''' to Nothing.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        ''' <summary>
        ''' XmlIgnore keeps this derived dictionary out of XML serialization. Dictionary(Of String,
        ''' Object) could not be written by XmlSerializer anyway.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' The snapshot copies the field values at build time. Value-type entries do not
                ' follow later changes until a setter clears the cache.
                If _items Is Nothing Then
                    _items = New System.Collections.Generic.Dictionary(Of String, Object)
                    _items.Add("PriceTemplateEntityID", _priceTemplateEntityID)
                    _items.Add("PriceTemplateID", _priceTemplateID)
                    _items.Add("Title", _title)
                    _items.Add("EntityID", _entityID)
                    _items.Add("ZoneID", _zoneID)
                    _items.Add("ApplySequence", _applySequence)
                    _items.Add("StartDate", _startDate)
                    _items.Add("EndDate", _endDate)
                    _items.Add("ScheduleID", _scheduleID)
                    _items.Add("IsPromotionActive", _isPromotionActive)
                    _items.Add("LinkedPriceTemplate", _linkedPriceTemplate)
                End If
                Return _items
            End Get
        End Property

#End Region
#End Region

#Region " Shared Fields "
#Region " Shared Fields (Generated) "

        ''' <summary>
        ''' Backing store for Empty, created on first access and then reused.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As PriceTemplateEntity

#End Region
#End Region

#Region " Shared Properties "
#Region " Shared Properties (Generated) "

        ''' <summary>
        ''' One shared "blank" instance using the no-value markers. Every caller gets the same
        ''' object, so changing its properties changes what Empty returns everywhere.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As PriceTemplateEntity
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New PriceTemplateEntity()
                    With emptyInstance
                        .PriceTemplateEntityID = Int32.MinValue
                        .PriceTemplateID = Int32.MinValue
                        .Title = String.Empty
                        .EntityID = Int64.MinValue
                        .ZoneID = Int32.MinValue
                        .ApplySequence = 0
                        .StartDate = MxConstants.DATETIME_NULL
                        .EndDate = MxConstants.DATETIME_NULL
                        .ScheduleID = Int32.MinValue
                        .IsPromotionActive = False
                        .LinkedPriceTemplate = Nothing
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

#End Region
#End Region

#Region " Shared Methods "
#Region " Shared Methods (Generated) "

        ''' <summary>
        ''' Lists the property metadata for all eleven tracked properties, in the same order as
        ''' Items, including LinkedPriceTemplate.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim internalPropertiesCollection As New PropertyInfoCollection
            Dim type As Type
            type = GetType(PriceTemplateEntity)
            internalPropertiesCollection.Add(type.GetProperty("PriceTemplateEntityID"))
            internalPropertiesCollection.Add(type.GetProperty("PriceTemplateID"))
            internalPropertiesCollection.Add(type.GetProperty("Title"))
            internalPropertiesCollection.Add(type.GetProperty("EntityID"))
            internalPropertiesCollection.Add(type.GetProperty("ZoneID"))
            internalPropertiesCollection.Add(type.GetProperty("ApplySequence"))
            internalPropertiesCollection.Add(type.GetProperty("StartDate"))
            internalPropertiesCollection.Add(type.GetProperty("EndDate"))
            internalPropertiesCollection.Add(type.GetProperty("ScheduleID"))
            internalPropertiesCollection.Add(type.GetProperty("IsPromotionActive"))
            internalPropertiesCollection.Add(type.GetProperty("LinkedPriceTemplate"))
            Return internalPropertiesCollection
        End Function

        ''' <summary>
        ''' Same as PropertyInformation but without LinkedPriceTemplate. This matches the columns
        ''' the reader constructor reads, and CreateReader uses this set.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Dim internalPropertiesCollection As New PropertyInfoCollection
            Dim type As Type
            type = GetType(PriceTemplateEntity)
            internalPropertiesCollection.Add(type.GetProperty("PriceTemplateEntityID"))
            internalPropertiesCollection.Add(type.GetProperty("PriceTemplateID"))
            internalPropertiesCollection.Add(type.GetProperty("Title"))
            internalPropertiesCollection.Add(type.GetProperty("EntityID"))
            internalPropertiesCollection.Add(type.GetProperty("ZoneID"))
            internalPropertiesCollection.Add(type.GetProperty("ApplySequence"))
            internalPropertiesCollection.Add(type.GetProperty("StartDate"))
            internalPropertiesCollection.Add(type.GetProperty("EndDate"))
            internalPropertiesCollection.Add(type.GetProperty("ScheduleID"))
            internalPropertiesCollection.Add(type.GetProperty("IsPromotionActive"))
            Return internalPropertiesCollection
        End Function
#End Region
#End Region
    End Class

    ''' <summary>
    ''' List of entities with hierarchy ordering, reader-based loading and per-item copying.
    ''' </summary>
    <Serializable()> _
    Public Class PriceTemplateEntityList
        Inherits List(Of PriceTemplateEntity)

#Region " SortByGroupLevelApplySequence "

        ''' <summary>
        ''' Orders the list in place from broadest to narrowest group level. Within a level, entries
        ''' are ordered by ascending ApplySequence.
        ''' </summary>
        Public Sub SortByGroupLevelApplySequence()
            Sort(AddressOf SortByGroupLevelApplySequence)
        End Sub

        ''' <summary>
        ''' Comparison used by Sort. AddressOf binds to this function, rather than to the Sub of the
        ''' same name, because only this overload matches the Comparison signature. Example: entries
        ''' with (level, sequence) (3,1), (1,5) and (1,2) sort to (1,2), (1,5), (3,1).
        ''' </summary>
        Private Shared Function SortByGroupLevelApplySequence(ByVal x As PriceTemplateEntity, ByVal y As PriceTemplateEntity) As Integer
            If x.GroupLevel <> y.GroupLevel Then
                If x.GroupLevel < y.GroupLevel Then
                    Return -1
                Else
                    Return 1
                End If
            Else
                If x.ApplySequence <> y.ApplySequence Then
                    If x.ApplySequence < y.ApplySequence Then
                        Return -1
                    Else
                        Return 1
                    End If
                Else
                    ' List.Sort is not stable, so entries with equal level and sequence may end up
                    ' in any relative order.
                    Return 0
                End If
            End If
        End Function
#End Region

#Region " Constructors "

        Public Sub New()
            ' EMPTY
        End Sub
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub
        ''' <summary>
        ''' Reads every remaining row into a new entity.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            Try
                Do While reader.Read
                    ' Passing False keeps each entity constructor from closing the shared reader
                    ' after the first row.
                    MyBase.Add(New PriceTemplateEntity(reader, False))
                Loop
            Finally
                ' The Finally block closes the reader, if requested, even when reading a row
                ' throws. It skips Close when the reader is already closed.
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Returns a new list holding the same entity instances, typed as the base class.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)

            Return New List(Of EntityBase)(ToArray)
        End Function

        ''' <summary>
        ''' Exposes the entities as a data reader over the reader property set, so
        ''' LinkedPriceTemplate is not among its fields.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of PriceTemplateEntity)

            Return New MxBusinessObjectDataReader(Of PriceTemplateEntity)(Me, PriceTemplateEntity.ReaderPropertyInformation)
        End Function

        ''' <summary>
        ''' Each item is copied through the copy constructor. The copies are new entities, but they
        ''' still share the linked PriceTemplate objects of the originals.
        ''' </summary>
        Public Function Copy() As PriceTemplateEntityList
            Dim _copy As New PriceTemplateEntityList
            For Each be As PriceTemplateEntity In Me
                _copy.Add(New PriceTemplateEntity(be))
            Next
            Return _copy
        End Function

#End Region

    End Class

#End Region
End Namespace
