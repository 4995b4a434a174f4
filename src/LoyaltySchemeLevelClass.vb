' Holds one loyalty scheme level row as an entity: its IDs, name, level number, earn and redeem
' rates, redeem value, point thresholds and several flags. An instance can be built from explicit
' values, from the current row of an IDataReader, from an IDictionary keyed by property name, or
' by copying another instance. Each of the thirteen data property setters stores a value only when
' it differs, then sets the cached Items dictionary to Nothing and raises OnPropertyChanged, so
' the next Items read rebuilds the snapshot from the fields. The shared Empty and
' PropertyInformation members give a sentinel instance filled with MinValue markers and the
' reflected list of the same thirteen properties, in the same order Items uses.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

<Serializable()> _
Public Class LoyaltySchemeLevelClass
    Inherits EntityBase
    Implements IListObject
    ''' <summary>
    ''' Identity for IListObject, separate from the database ID that Key returns. The field
    ''' initializer runs before every constructor body, and the copy constructor does not copy this
    ''' field, so a copied level gets its own InternalKey.
    ''' </summary>
    Private _key As Guid = Guid.NewGuid()

    ''' <summary>
    ''' Starts as Unchanged. None of the data property setters below touch it, so whatever tracks
    ''' edits to this object must set State itself.
    ''' </summary>
    Private _state As ListObjectState = ListObjectState.Unchanged
    Public ReadOnly Property InternalKey() As Guid Implements IListObject.InternalKey
        Get
            Return Me._key
        End Get
    End Property
    Public Property State() As ListObjectState Implements IListObject.State
        Get
            Return Me._state
        End Get
        Set(value As ListObjectState)
            Me._state = value
        End Set
    End Property
    ''' <summary>
    ''' The insert, update and delete delegates are only stored here for IListObject and are never
    ''' invoked by this class. They start as Nothing, and the copy constructor does not carry them
    ''' over.
    ''' </summary>
    Private _insertMethod As ItemInsertMethod = Nothing
    Public Property InsertMethod() As ItemInsertMethod Implements IListObject.InsertMethod
        Get
            Return Me._insertMethod
        End Get
        Set(value As ItemInsertMethod)
            Me._insertMethod = value
        End Set
    End Property

    Private _updateMethod As ItemUpdateMethod = Nothing
    Public Property UpdateMethod() As ItemUpdateMethod Implements IListObject.UpdateMethod
        Get
            Return Me._updateMethod
        End Get
        Set(value As ItemUpdateMethod)
            Me._updateMethod = value
        End Set
    End Property

    Private _deleteMethod As ItemDeleteMethod = Nothing
    Public Property DeleteMethod() As ItemDeleteMethod Implements IListObject.DeleteMethod
        Get
            Return Me._deleteMethod
        End Get
        Set(value As ItemDeleteMethod)
            Me._deleteMethod = value
        End Set
    End Property

    Private Sub NewExtended(newLoyaltySchemeLevelID As Long, _
                            newLoyaltySchemeID As Long, _
                            schemeLevelName As String, _
                            schemeLevel As Integer, _
                            conversionRate As Double, _
                            redeemConversionRate As Double, _
                            redeemValue As Decimal, _
                            automaticRedemption As Boolean, _
                            pointsToRetain As Double, _
                            pointsToUpgrade As Double, _
                            active As Boolean)
        Me._key = Guid.NewGuid()
        Me._state = ListObjectState.Unchanged
    End Sub

    ''' <summary>
    ''' Hides each backing field from debugger views, so only the property shows in watch windows;
    ''' the same attribute repeats on every field below.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _newLoyaltySchemeLevelID As Long
    Public Overridable Property NewLoyaltySchemeLevelID() As Long
        Get
            Return Me._newLoyaltySchemeLevelID
        End Get
        Set(value As Long)
            ' Boxing a Long never yields Nothing, so of the three clauses only the Equals test can
            ' be true. Setting 5 over 5 therefore does nothing, while setting 5 over 0 stores 5,
            ' clears the Items cache and raises NewLoyaltySchemeLevelID.
            If (CObj(Me._newLoyaltySchemeLevelID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._newLoyaltySchemeLevelID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._newLoyaltySchemeLevelID) IsNot Nothing) Then
                Me._newLoyaltySchemeLevelID = value
                ' Clearing the cache here is what keeps Items in step with the fields. A setter
                ' that skipped this step would leave Items reporting the old value until some
                ' other property changed.
                _items = Nothing
                OnPropertyChanged("NewLoyaltySchemeLevelID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _newLoyaltySchemeID As Long
    Public Overridable Property NewLoyaltySchemeID() As Long
        Get
            Return Me._newLoyaltySchemeID
        End Get
        Set(value As Long)
            ' Same pattern as above: only a differing Long passes, so reassigning the current
            ' scheme ID raises no event and keeps the cache.
            If (CObj(Me._newLoyaltySchemeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._newLoyaltySchemeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._newLoyaltySchemeID) IsNot Nothing) Then
                Me._newLoyaltySchemeID = value
                _items = Nothing
                OnPropertyChanged("NewLoyaltySchemeID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _schemeLevelName As String
    Public Overridable Property SchemeLevelName() As String
        Get
            Return Me._schemeLevelName
        End Get
        Set(value As String)
            ' This is the reference-type form of the check. The first clause catches a Nothing
            ' field before Equals is reached, and the AndAlso in the second clause stops when
            ' value is Nothing, so Equals is never called on Nothing. String.Equals is ordinal and
            ' case-sensitive, so renaming 'Gold' to 'gold' counts as a change.
            If (Me._schemeLevelName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._schemeLevelName.Equals(value)) OrElse (value Is Nothing AndAlso Me._schemeLevelName IsNot Nothing) Then
                Me._schemeLevelName = value
                _items = Nothing
                OnPropertyChanged("SchemeLevelName")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _schemeLevel As Integer
    Public Overridable Property SchemeLevel() As Integer
        Get
            Return Me._schemeLevel
        End Get
        Set(value As Integer)
            ' An Integer change, for example from 2 to 3, passes the Equals test and raises
            ' SchemeLevel. Assigning 3 again is ignored.
            If (CObj(Me._schemeLevel) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._schemeLevel.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._schemeLevel) IsNot Nothing) Then
                Me._schemeLevel = value
                _items = Nothing
                OnPropertyChanged("SchemeLevel")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _conversionRate As Double
    Public Overridable Property ConversionRate() As Double
        Get
            Return Me._conversionRate
        End Get
        Set(value As Double)
            ' Double.Equals treats two NaN values as equal, unlike =, so assigning NaN over NaN
            ' raises nothing. It also treats 0.0 and -0.0 as equal, so switching between them is
            ' ignored.
            If (CObj(Me._conversionRate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._conversionRate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._conversionRate) IsNot Nothing) Then
                Me._conversionRate = value
                _items = Nothing
                OnPropertyChanged("ConversionRate")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _redeemConversionRate As Double
    Public Overridable Property RedeemConversionRate() As Double
        Get
            Return Me._redeemConversionRate
        End Get
        Set(value As Double)
            If (CObj(Me._redeemConversionRate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._redeemConversionRate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._redeemConversionRate) IsNot Nothing) Then
                Me._redeemConversionRate = value
                _items = Nothing
                OnPropertyChanged("RedeemConversionRate")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _redeemValue As Decimal
    Public Overridable Property RedeemValue() As Decimal
        Get
            Return Me._redeemValue
        End Get
        Set(value As Decimal)
            ' Decimal.Equals compares numeric value, not scale, so replacing 1.0 with 1.00 counts
            ' as no change and no event is raised.
            If (CObj(Me._redeemValue) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._redeemValue.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._redeemValue) IsNot Nothing) Then
                Me._redeemValue = value
                _items = Nothing
                OnPropertyChanged("RedeemValue")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _automaticRedemption As Boolean
    Public Overridable Property AutomaticRedemption() As Boolean
        Get
            Return Me._automaticRedemption
        End Get
        Set(value As Boolean)
            ' For Booleans only a real flip passes: setting True over False raises
            ' AutomaticRedemption, while setting False over False does nothing.
            If (CObj(Me._automaticRedemption) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._automaticRedemption.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._automaticRedemption) IsNot Nothing) Then
                Me._automaticRedemption = value
                _items = Nothing
                OnPropertyChanged("AutomaticRedemption")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _pointsToRetain As Double
    Public Overridable Property PointsToRetain() As Double
        Get
            Return Me._pointsToRetain
        End Get
        Set(value As Double)
            If (CObj(Me._pointsToRetain) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._pointsToRetain.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._pointsToRetain) IsNot Nothing) Then
                Me._pointsToRetain = value
                _items = Nothing
                OnPropertyChanged("PointsToRetain")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _pointsToUpgrade As Double
    Public Overridable Property PointsToUpgrade() As Double
        Get
            Return Me._pointsToUpgrade
        End Get
        Set(value As Double)
            If (CObj(Me._pointsToUpgrade) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._pointsToUpgrade.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._pointsToUpgrade) IsNot Nothing) Then
                Me._pointsToUpgrade = value
                _items = Nothing
                OnPropertyChanged("PointsToUpgrade")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _active As Boolean
    Public Overridable Property Active() As Boolean
        Get
            Return Me._active
        End Get
        Set(value As Boolean)
            ' Active follows the same rule as the other flags, so a newly constructed instance
            ' starts False and raises nothing when set to False.
            If (CObj(Me._active) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._active.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._active) IsNot Nothing) Then
                Me._active = value
                _items = Nothing
                OnPropertyChanged("Active")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _clearPointsBeforeReview As Boolean
    Public Overridable Property ClearPointsBeforeReview() As Boolean
        Get
            Return Me._clearPointsBeforeReview
        End Get
        Set(value As Boolean)
            If (CObj(Me._clearPointsBeforeReview) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._clearPointsBeforeReview.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._clearPointsBeforeReview) IsNot Nothing) Then
                Me._clearPointsBeforeReview = value
                _items = Nothing
                OnPropertyChanged("ClearPointsBeforeReview")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _addVisitWhenAddManualPoints As Boolean
    Public Overridable Property AddVisitWhenAddManualPoints() As Boolean
        Get
            Return Me._addVisitWhenAddManualPoints
        End Get
        Set(value As Boolean)
            If (CObj(Me._addVisitWhenAddManualPoints) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._addVisitWhenAddManualPoints.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._addVisitWhenAddManualPoints) IsNot Nothing) Then
                Me._addVisitWhenAddManualPoints = value
                _items = Nothing
                OnPropertyChanged("AddVisitWhenAddManualPoints")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Calls NewExtended, which replaces the Guid from the field initializer and resets State. All
    ''' data fields keep their type defaults (0, Nothing, False), not the MinValue markers that
    ''' Empty uses.
    ''' </summary>
    Public Sub New()
        NewExtended()
    End Sub
    Public Sub New(newLoyaltySchemeLevelID As Long, _
                   newLoyaltySchemeID As Long, _
                   schemeLevelName As String,
                   schemeLevel As Integer, _
                   conversionRate As Double, _
                   redeemConversionRate As Double, _
                   redeemValue As Decimal, _
                   automaticRedemption As Boolean, _
                   pointsToRetain As Double, _
                   pointsToUpgrade As Double, _
                   active As Boolean, _
                   clearPointsBeforeReview As Boolean, _
                   addVisitWhenAddManualPoints As Boolean)
        ' Assigns the backing fields directly, not through the setters, so no PropertyChanged
        ' events fire. Items is still Nothing and is built on its first read.
        Me._newLoyaltySchemeLevelID = newLoyaltySchemeLevelID
        Me._newLoyaltySchemeID = newLoyaltySchemeID
        Me._schemeLevelName = schemeLevelName
        Me._schemeLevel = schemeLevel
        Me._conversionRate = conversionRate
        Me._redeemConversionRate = redeemConversionRate
        Me._redeemValue = redeemValue
        Me._automaticRedemption = automaticRedemption
        Me._pointsToRetain = pointsToRetain
        Me._pointsToUpgrade = pointsToUpgrade
        Me._active = active
        Me._clearPointsBeforeReview = clearPointsBeforeReview
        Me._addVisitWhenAddManualPoints = addVisitWhenAddManualPoints
    End Sub
    Public Sub New(reader As IDataReader)
        ' Passes True, so this overload closes the reader once the fields are copied. A caller
        ' that needs to keep reading rows from the same reader must call the two-argument overload
        ' with False.
        Me.New(reader, True)
    End Sub
    Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
        ' The third argument is the fallback value handed to TryGetValueFromReader. Numeric
        ' columns fall back to their type's MinValue and flags fall back to False.
        Me._newLoyaltySchemeLevelID = DataHelper.TryGetValueFromReader(reader, "NewLoyaltySchemeLevelID", Long.MinValue)
        Me._newLoyaltySchemeID = DataHelper.TryGetValueFromReader(reader, "NewLoyaltySchemeID", Long.MinValue)
        ' Unlike the dictionary constructor and Empty, the reader path falls back to Nothing
        ' rather than String.Empty for the name. Code that reads SchemeLevelName must therefore
        ' handle both values.
        Me._schemeLevelName = DataHelper.TryGetValueFromReader(reader, "SchemeLevelName", DirectCast(Nothing, String))
        Me._schemeLevel = DataHelper.TryGetValueFromReader(reader, "SchemeLevel", Integer.MinValue)
        Me._conversionRate = DataHelper.TryGetValueFromReader(reader, "ConversionRate", [Double].MinValue)
        Me._redeemConversionRate = DataHelper.TryGetValueFromReader(reader, "RedeemConversionRate", [Double].MinValue)
        Me._redeemValue = DataHelper.TryGetValueFromReader(reader, "RedeemValue", Decimal.MinValue)
        Me._automaticRedemption = DataHelper.TryGetValueFromReader(reader, "AutomaticRedemption", False)
        Me._pointsToRetain = DataHelper.TryGetValueFromReader(reader, "PointsToRetain", [Double].MinValue)
        Me._pointsToUpgrade = DataHelper.TryGetValueFromReader(reader, "PointsToUpgrade", [Double].MinValue)
        Me._active = DataHelper.TryGetValueFromReader(reader, "Active", False)
        Me._clearPointsBeforeReview = DataHelper.TryGetValueFromReader(reader, "ClearPointsBeforeReview", False)
        Me._addVisitWhenAddManualPoints = DataHelper.TryGetValueFromReader(reader, "AddVisitWhenAddManualPoints", False)
        ' The reader is closed only after all thirteen fields have been copied, so closing it
        ' cannot cut off a read.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub
    ''' <summary>
    ''' Keys are looked up by the exact property names spelled here, with the same MinValue and
    ''' False fallbacks as the reader path. The one difference is that the name falls back to
    ''' String.Empty instead of Nothing.
    ''' </summary>
    Public Sub New(dictionary As IDictionary)
        Me._newLoyaltySchemeLevelID = DataHelper.TryGetValueFromDictionary(dictionary, "NewLoyaltySchemeLevelID", Long.MinValue)
        Me._newLoyaltySchemeID = DataHelper.TryGetValueFromDictionary(dictionary, "NewLoyaltySchemeID", Long.MinValue)
        Me._schemeLevelName = DataHelper.TryGetValueFromDictionary(dictionary, "SchemeLevelName", String.Empty)
        Me._schemeLevel = DataHelper.TryGetValueFromDictionary(dictionary, "SchemeLevel", Integer.MinValue)
        Me._conversionRate = DataHelper.TryGetValueFromDictionary(dictionary, "ConversionRate", [Double].MinValue)
        Me._redeemConversionRate = DataHelper.TryGetValueFromDictionary(dictionary, "RedeemConversionRate", [Double].MinValue)
        Me._redeemValue = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "RedeemValue", Decimal.MinValue)
        Me._automaticRedemption = DataHelper.TryGetValueFromDictionary(dictionary, "AutomaticRedemption", False)
        Me._pointsToRetain = DataHelper.TryGetValueFromDictionary(dictionary, "PointsToRetain", [Double].MinValue)
        Me._pointsToUpgrade = DataHelper.TryGetValueFromDictionary(dictionary, "PointsToUpgrade", [Double].MinValue)
        Me._active = DataHelper.TryGetValueFromDictionary(dictionary, "Active", False)
        Me._clearPointsBeforeReview = DataHelper.TryGetValueFromDictionary(dictionary, "ClearPointsBeforeReview", False)
        Me._addVisitWhenAddManualPoints = DataHelper.TryGetValueFromDictionary(dictionary, "AddVisitWhenAddManualPoints", False)
    End Sub
    Public Sub New(source As LoyaltySchemeLevelClass)
        ' Copies through the public setters rather than the fields. Each value that differs from
        ' the new instance's default (0, Nothing, False) raises OnPropertyChanged. For example, a
        ' source with SchemeLevel 3 raises SchemeLevel, while a False Active raises nothing.
        ' InternalKey, State and the delegates are not copied, and a Nothing source fails on this
        ' first read.
        Me.NewLoyaltySchemeLevelID = source.NewLoyaltySchemeLevelID
        Me.NewLoyaltySchemeID = source.NewLoyaltySchemeID
        Me.SchemeLevelName = source.SchemeLevelName
        Me.SchemeLevel = source.SchemeLevel
        Me.ConversionRate = source.ConversionRate
        Me.RedeemConversionRate = source.RedeemConversionRate
        Me.RedeemValue = source.RedeemValue
        Me.AutomaticRedemption = source.AutomaticRedemption
        Me.PointsToRetain = source.PointsToRetain
        Me.PointsToUpgrade = source.PointsToUpgrade
        Me.Active = source.Active
        Me.ClearPointsBeforeReview = source.ClearPointsBeforeReview
        Me.AddVisitWhenAddManualPoints = source.AddVisitWhenAddManualPoints
    End Sub

    ''' <summary>
    ''' Gives the instance a new Guid and Unchanged state. Within this class, only the parameterless
    ''' constructor calls it.
    ''' </summary>
    Private Sub NewExtended()
        Me._key = Guid.NewGuid()
        Me._state = ListObjectState.Unchanged
    End Sub
    ''' <summary>
    ''' Lazily built snapshot of the field values, keyed by property name. Every data setter that
    ''' changes a value sets it back to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' Keeps the dictionary out of XML serialization. The same values are already exposed through
    ''' the public read-write properties.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()>
    Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
        Get
            ' Built from the backing fields in the same order as PropertyInformation. The entries
            ' are boxed copies, so replacing an entry in the returned dictionary leaves the fields
            ' unchanged, and the next changing setter discards such edits.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("NewLoyaltySchemeLevelID", _newLoyaltySchemeLevelID)
                _items.Add("NewLoyaltySchemeID", _newLoyaltySchemeID)
                _items.Add("SchemeLevelName", _schemeLevelName)
                _items.Add("SchemeLevel", _schemeLevel)
                _items.Add("ConversionRate", _conversionRate)
                _items.Add("RedeemConversionRate", _redeemConversionRate)
                _items.Add("RedeemValue", _redeemValue)
                _items.Add("AutomaticRedemption", _automaticRedemption)
                _items.Add("PointsToRetain", _pointsToRetain)
                _items.Add("PointsToUpgrade", _pointsToUpgrade)
                _items.Add("Active", _active)
                _items.Add("ClearPointsBeforeReview", _clearPointsBeforeReview)
                _items.Add("AddVisitWhenAddManualPoints", _addVisitWhenAddManualPoints)
            End If
            Return _items
        End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As LoyaltySchemeLevelClass
    Public Shared ReadOnly Property Empty As LoyaltySchemeLevelClass
        Get
            ' Lazily creates one shared instance with every number at its MinValue, the name set
            ' to String.Empty and all flags False. Every caller receives this same object, so a
            ' property set through any reference to Empty is seen by all of them.
            If _empty Is Nothing Then
                Dim emptyInstance As New LoyaltySchemeLevelClass()
                With emptyInstance
                    .NewLoyaltySchemeLevelID = Long.MinValue
                    .NewLoyaltySchemeID = Long.MinValue
                    ' This is set through the setter on a fresh instance. Nothing to String.Empty
                    ' counts as a change, while the False flags below raise nothing because they
                    ' already equal the default.
                    .SchemeLevelName = String.Empty
                    .SchemeLevel = Integer.MinValue
                    .ConversionRate = [Double].MinValue
                    .RedeemConversionRate = [Double].MinValue
                    .RedeemValue = Decimal.MinValue
                    .AutomaticRedemption = False
                    .PointsToRetain = [Double].MinValue
                    .PointsToUpgrade = [Double].MinValue
                    .Active = False
                    .ClearPointsBeforeReview = False
                    .AddVisitWhenAddManualPoints = False
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    ''' <summary>
    ''' Reflection list of the thirteen data properties, in the same order as Items.
    ''' Type.GetProperty is case-sensitive and returns Nothing for a name with no matching public
    ''' property. Renaming a property without updating its string here therefore passes Nothing to
    ''' Add instead of failing at compile time.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim piColl As New PropertyInfoCollection
        Dim t As Type = GetType(LoyaltySchemeLevelClass)
        piColl.Add(t.GetProperty("NewLoyaltySchemeLevelID"))
        piColl.Add(t.GetProperty("NewLoyaltySchemeID"))
        piColl.Add(t.GetProperty("SchemeLevelName"))
        piColl.Add(t.GetProperty("SchemeLevel"))
        piColl.Add(t.GetProperty("ConversionRate"))
        piColl.Add(t.GetProperty("RedeemConversionRate"))
        piColl.Add(t.GetProperty("RedeemValue"))
        piColl.Add(t.GetProperty("AutomaticRedemption"))
        piColl.Add(t.GetProperty("PointsToRetain"))
        piColl.Add(t.GetProperty("PointsToUpgrade"))
        piColl.Add(t.GetProperty("Active"))
        piColl.Add(t.GetProperty("ClearPointsBeforeReview"))
        piColl.Add(t.GetProperty("AddVisitWhenAddManualPoints"))
        Return piColl
    End Function
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' The reader mapping uses exactly the PropertyInformation set, so the two lists cannot
        ' drift apart.
        Return PropertyInformation()
    End Function

    ''' <summary>
    ''' Database identity of the level, unlike the Guid in InternalKey. An instance from the
    ''' parameterless constructor reports 0, and Empty reports Long.MinValue.
    ''' </summary>
    Public ReadOnly Property Key() As Long
        Get
            Return NewLoyaltySchemeLevelID
        End Get
    End Property
End Class
