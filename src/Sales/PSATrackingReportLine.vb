' Holds one line of a PSA tracking report as a serializable entity: five text keys and fifty-four
' Decimal figures, each stored in a private field behind its own property. A line can be filled
' from positional constructor arguments, from a DataRow or from an IDictionary, and all three
' write the fields directly without raising change events. Each property setter compares the new
' value with the stored one. Only when they differ does it store the value, discard the cached
' Items dictionary and call OnPropertyChanged with the property's name. Items rebuilds that
' name-to-value dictionary on its next read, and PropertyInformation lists the same names in the
' same order through reflection.
Imports RENVATEC.Utilities
Imports System.Data
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

Namespace Sales
''' <summary>
''' EntityBase declares the Items property that this class overrides. The Serializable attribute
''' lets the runtime serializer write every instance field, including the cached _items dictionary;
''' the shared _empty field belongs to no instance and is not written. Every property is
''' Overridable, so a subclass that overrides a setter takes over the comparison, the cache drop and
''' the notification for that property.
''' </summary>
<Serializable()> Public Class PSATrackingReportLine
    Inherits EntityBase

#Region " Fields "

    ''' <summary>
    ''' The parameterless constructor leaves this field and the other four text fields as Nothing.
    ''' The DataRow constructor passes Nothing as the default argument for them, and the dictionary
    ''' constructor passes String.Empty. DebuggerBrowsable Never hides the field from debugger
    ''' variable windows, so only the property shows there.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _country As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _state As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _area As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entity As String
    ''' <summary>
    ''' Read, written and compared like the other four text keys; nothing in this class looks at its
    ''' value to choose a behaviour.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reportLevel As String
    ''' <summary>
    ''' Assigning Nothing to a Decimal field gives 0D, so this field and the fifty-three other
    ''' figure fields start at zero on every construction path that does not overwrite them. No
    ''' field is computed from another; each holds exactly what was last assigned.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSA As Decimal = Nothing
    ''' <summary>
    ''' Each figure has a _LikeStore twin with its own field, property, constructor parameter, row
    ''' column, dictionary key and Items key. The two are stored independently, and nothing here
    ''' keeps them consistent with each other.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSA_LikeStore As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSALastYear As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSALastYear_LikeStore As Decimal = Nothing
    ''' <summary>
    ''' Stored as supplied; no code in this class derives it from _pSA and _pSALastYear, and
    ''' changing either of those leaves this field as it was.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSALastYearVar As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSALastYearVar_LikeStore As Decimal = Nothing
    ''' <summary>
    ''' Opens the second group of six figures. It repeats the layout of the PSA group: base value,
    ''' _LikeStore twin, LastYear pair, then LastYearVar pair.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAMonthToDate As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAMonthToDate_LikeStore As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAMonthToDateLastYear As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAMonthToDateLastYear_LikeStore As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAMonthToDateLastYearVar As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAMonthToDateLastYearVar_LikeStore As Decimal = Nothing
    ''' <summary>
    ''' Opens the third group of six, laid out exactly like the month group above.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAYearToDate As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAYearToDate_LikeStore As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAYearToDateLastYear As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAYearToDateLastYear_LikeStore As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAYearToDateLastYearVar As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAYearToDateLastYearVar_LikeStore As Decimal = Nothing
    ''' <summary>
    ''' The six period groups each hold six fields in the same order. The period number appears only
    ''' in the names; no code here maps a period to a date or iterates over periods.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod1 As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod1_LikeStore As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod1LY As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod1LY_LikeStore As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod1LYVar As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod1LYVar_LikeStore As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod2 As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod2_LikeStore As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod2LY As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod2LY_LikeStore As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod2LYVar As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod2LYVar_LikeStore As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod3 As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod3_LikeStore As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod3LY As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod3LY_LikeStore As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod3LYVar As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod3LYVar_LikeStore As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod4 As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod4_LikeStore As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod4LY As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod4LY_LikeStore As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod4LYVar As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod4LYVar_LikeStore As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod5 As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod5_LikeStore As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod5LY As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod5LY_LikeStore As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod5LYVar As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod5LYVar_LikeStore As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod6 As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod6_LikeStore As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod6LY As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod6LY_LikeStore As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod6LYVar As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pSAPeriod6LYVar_LikeStore As Decimal = Nothing
    ''' <summary>
    ''' A single lazily built instance shared by every caller of Empty; being Shared, it is not part
    ''' of any serialized instance.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As PSATrackingReportLine
    ''' <summary>
    ''' Cache behind Items. Nothing means it must be rebuilt on the next read: it starts as Nothing,
    ''' and every setter that stores a changed value sets it back to Nothing.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)

#End Region 'Fields

#Region " Properties "

    ''' <summary>
    ''' In VB, AndAlso binds tighter than OrElse, so the setter's test has three alternatives. The
    ''' first is old Nothing and new non-null, the second is new non-null and different by
    ''' String.Equals, and the third is new Nothing and old non-null. Traced: Nothing to "A" takes
    ''' the first, "A" to "B" the second, "A" to Nothing the third. Nothing to Nothing, or "A" to
    ''' "A", matches none and leaves the field, the cache and listeners untouched.
    ''' </summary>
    Public Overridable Property Country() As String
        Get
            ' Returns the field as stored, without consulting Items. On an instance from the
            ' parameterless constructor this is Nothing until a value is assigned.
            Return _country
        End Get
        Set(ByVal value As String)
            ' Only change the value if different
            If _country Is Nothing AndAlso (Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _country.Equals(value)) OrElse (value Is Nothing AndAlso Not _country Is Nothing) Then
                _country = value
                ' The field is assigned before the event is raised, so handlers that read Country
                ' already see the new value.
                ' The cache is dropped before the event is raised, so a handler that reads Items
                ' inside the event gets the new value.
                _items = Nothing
                ' The literal "Country" matches the property name, the Items key and the key both
                ' data constructors read. Renaming the property therefore means changing all of
                ' them together.
                OnPropertyChanged("Country")
            End If
        End Set
    End Property

    ''' <summary>
    ''' String.Equals on two strings compares ordinally and is case-sensitive. Changing "a" to "A"
    ''' therefore counts as a difference: the field is replaced, Items is dropped and State is
    ''' notified. Assigning an identical string does nothing.
    ''' </summary>
    Public Overridable Property State() As String
        Get
            Return _state
        End Get
        Set(ByVal value As String)
            ' Only change the value if different
            If _state Is Nothing AndAlso (Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _state.Equals(value)) OrElse (value Is Nothing AndAlso Not _state Is Nothing) Then
                _state = value
                ' This cache drop is what keeps Items in step with State. Without it, Items would
                ' keep returning the dictionary captured when it was first built.
                _items = Nothing
                OnPropertyChanged("State")
            End If
        End Set
    End Property

    ''' <summary>
    ''' OrElse short-circuits, so _area.Equals is reached only after the first alternative failed
    ''' with a non-null value. That means _area is not Nothing when Equals is called on it. Setting
    ''' Nothing over Nothing matches no alternative and does nothing.
    ''' </summary>
    Public Overridable Property Area() As String
        Get
            Return _area
        End Get
        Set(ByVal value As String)
            ' Only change the value if different
            If _area Is Nothing AndAlso (Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _area.Equals(value)) OrElse (value Is Nothing AndAlso Not _area Is Nothing) Then
                ' Stores the reference passed in. Strings are immutable, so no later change
                ' elsewhere can alter the text held here.
                _area = value
                _items = Nothing
                OnPropertyChanged("Area")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter treats Nothing and String.Empty as different values. Assigning "" to an Entity
    ''' holding Nothing takes the first alternative, stores "", drops Items and notifies Entity.
    ''' This matters because the DataRow constructor passes Nothing and the dictionary constructor
    ''' passes String.Empty as their defaults for this key.
    ''' </summary>
    Public Overridable Property Entity() As String
        Get
            Return _entity
        End Get
        Set(ByVal value As String)
            ' Only change the value if different
            If _entity Is Nothing AndAlso (Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso Not _entity Is Nothing) Then
                _entity = value
                _items = Nothing
                OnPropertyChanged("Entity")
            End If
        End Set
    End Property

    ''' <summary>
    ''' No setter here trims, validates or limits the text. Whatever string a caller or data source
    ''' supplies is stored as is, including an empty one.
    ''' </summary>
    Public Overridable Property ReportLevel() As String
        Get
            Return _reportLevel
        End Get
        Set(ByVal value As String)
            ' Only change the value if different
            If _reportLevel Is Nothing AndAlso (Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _reportLevel.Equals(value)) OrElse (value Is Nothing AndAlso Not _reportLevel Is Nothing) Then
                _reportLevel = value
                _items = Nothing
                ' Each setter passes its own property name in this call. A setter copied for a new
                ' property must have this literal changed too, or listeners are told the wrong
                ' name.
                OnPropertyChanged("ReportLevel")
            End If
        End Set
    End Property

    ''' <summary>
    ''' CObj boxes the Decimal, and a boxed value is never Nothing, so the first and third
    ''' alternatives never hold. The middle one decides: the value is stored only when
    ''' _pSA.Equals(value) is False. Decimal equality ignores scale. With _pSA at 12.5, assigning
    ''' 12.50 changes nothing and the stored value keeps its one decimal place. Assigning 13 stores
    ''' 13, drops Items and notifies PSA.
    ''' </summary>
    Public Overridable Property PSA() As Decimal
        Get
            ' Returns the stored Decimal with the scale it arrived with, so 12.50 loaded from a
            ' source stays 12.50 when formatted.
            Return _pSA
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSA) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSA.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSA) Is Nothing) Then
                ' Reached only when Equals saw a difference in amount, so a value equal in amount
                ' but different in scale never replaces the stored one.
                _pSA = value
                ' Dropping the cache means the next read of Items builds a new dictionary that
                ' boxes the new PSA value.
                _items = Nothing
                OnPropertyChanged("PSA")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored independently of PSA; setting one never touches the other's field. A caller that
    ''' updates both triggers two notifications and two cache drops, the second on a cache already
    ''' set to Nothing.
    ''' </summary>
    Public Overridable Property PSA_LikeStore() As Decimal
        Get
            Return _pSA_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSA_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSA_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSA_LikeStore) Is Nothing) Then
                _pSA_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSA_LikeStore")
            End If
        End Set
    End Property


    ''' <summary>
    ''' No setter here checks a range, so any Decimal, including 0 and negative amounts, can be
    ''' stored, and the value is accepted as given.
    ''' </summary>
    Public Overridable Property PSALastYear() As Decimal
        Get
            Return _pSALastYear
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSALastYear) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSALastYear.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSALastYear) Is Nothing) Then
                _pSALastYear = value
                _items = Nothing
                OnPropertyChanged("PSALastYear")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The ninth entry in PropertyInformation and in Items, right after PSALastYear. This follows
    ''' the pattern in which every figure is immediately followed by its _LikeStore twin.
    ''' </summary>
    Public Overridable Property PSALastYear_LikeStore() As Decimal
        Get
            Return _pSALastYear_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSALastYear_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSALastYear_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSALastYear_LikeStore) Is Nothing) Then
                _pSALastYear_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSALastYear_LikeStore")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored, never computed. With PSA at 110 and PSALastYear at 100, PSALastYearVar keeps
    ''' whatever the caller or data source put in, and changing either of the other two does not
    ''' update it.
    ''' </summary>
    Public Overridable Property PSALastYearVar() As Decimal
        Get
            Return _pSALastYearVar
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSALastYearVar) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSALastYearVar.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSALastYearVar) Is Nothing) Then
                _pSALastYearVar = value
                _items = Nothing
                OnPropertyChanged("PSALastYearVar")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Closes the first group of six figures. In the positional constructor it is the sixth Decimal
    ''' parameter and the eleventh argument overall.
    ''' </summary>
    Public Overridable Property PSALastYearVar_LikeStore() As Decimal
        Get
            Return _pSALastYearVar_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSALastYearVar_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSALastYearVar_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSALastYearVar_LikeStore) Is Nothing) Then
                _pSALastYearVar_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSALastYearVar_LikeStore")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning the value already held, for example 0 on a fresh instance, notifies nothing and
    ''' leaves Items cached. This is why building Empty fires no notifications for any figure.
    ''' </summary>
    Public Overridable Property PSAMonthToDate() As Decimal
        Get
            Return _pSAMonthToDate
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAMonthToDate) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAMonthToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAMonthToDate) Is Nothing) Then
                _pSAMonthToDate = value
                _items = Nothing
                OnPropertyChanged("PSAMonthToDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like every _LikeStore property it has its own notification name, so a listener watching
    ''' PSAMonthToDate is not told when this twin changes.
    ''' </summary>
    Public Overridable Property PSAMonthToDate_LikeStore() As Decimal
        Get
            Return _pSAMonthToDate_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAMonthToDate_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAMonthToDate_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAMonthToDate_LikeStore) Is Nothing) Then
                _pSAMonthToDate_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSAMonthToDate_LikeStore")
            End If
        End Set
    End Property

    ''' <summary>
    ''' With the field at 0, assigning 1500.25 fails the Equals test, so the field takes 1500.25,
    ''' the cache is dropped and PSAMonthToDateLastYear is notified. Assigning 1500.250 afterwards
    ''' is equal in amount and does nothing.
    ''' </summary>
    Public Overridable Property PSAMonthToDateLastYear() As Decimal
        Get
            Return _pSAMonthToDateLastYear
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAMonthToDateLastYear) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAMonthToDateLastYear.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAMonthToDateLastYear) Is Nothing) Then
                _pSAMonthToDateLastYear = value
                _items = Nothing
                OnPropertyChanged("PSAMonthToDateLastYear")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Its Items key is the literal property name, and the DataRow and dictionary constructors read
    ''' the same text. A rename has to be made in the field, the property, the notification literal,
    ''' both constructors, Items and PropertyInformation.
    ''' </summary>
    Public Overridable Property PSAMonthToDateLastYear_LikeStore() As Decimal
        Get
            Return _pSAMonthToDateLastYear_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAMonthToDateLastYear_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAMonthToDateLastYear_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAMonthToDateLastYear_LikeStore) Is Nothing) Then
                _pSAMonthToDateLastYear_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSAMonthToDateLastYear_LikeStore")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Has no logic beyond the equality test; a negative value is stored as is and compared by
    ''' amount like any other.
    ''' </summary>
    Public Overridable Property PSAMonthToDateLastYearVar() As Decimal
        Get
            Return _pSAMonthToDateLastYearVar
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAMonthToDateLastYearVar) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAMonthToDateLastYearVar.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAMonthToDateLastYearVar) Is Nothing) Then
                _pSAMonthToDateLastYearVar = value
                _items = Nothing
                OnPropertyChanged("PSAMonthToDateLastYearVar")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Closes the month group. The next group starts at the eighteenth constructor argument.
    ''' </summary>
    Public Overridable Property PSAMonthToDateLastYearVar_LikeStore() As Decimal
        Get
            Return _pSAMonthToDateLastYearVar_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAMonthToDateLastYearVar_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAMonthToDateLastYearVar_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAMonthToDateLastYearVar_LikeStore) Is Nothing) Then
                _pSAMonthToDateLastYearVar_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSAMonthToDateLastYearVar_LikeStore")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Loaded from the row column and dictionary key PSAYearToDate; both constructors pass 0 as its
    ''' default argument.
    ''' </summary>
    Public Overridable Property PSAYearToDate() As Decimal
        Get
            Return _pSAYearToDate
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAYearToDate) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAYearToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAYearToDate) Is Nothing) Then
                _pSAYearToDate = value
                _items = Nothing
                OnPropertyChanged("PSAYearToDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Updated separately from PSAYearToDate; nothing ties the two, so one can change while the
    ''' other keeps an older value.
    ''' </summary>
    Public Overridable Property PSAYearToDate_LikeStore() As Decimal
        Get
            Return _pSAYearToDate_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAYearToDate_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAYearToDate_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAYearToDate_LikeStore) Is Nothing) Then
                _pSAYearToDate_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSAYearToDate_LikeStore")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each setter call that stores a change discards the whole Items cache, not just this entry.
    ''' The next read of Items therefore re-boxes all fifty-nine values.
    ''' </summary>
    Public Overridable Property PSAYearToDateLastYear() As Decimal
        Get
            Return _pSAYearToDateLastYear
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAYearToDateLastYear) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAYearToDateLastYear.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAYearToDateLastYear) Is Nothing) Then
                _pSAYearToDateLastYear = value
                _items = Nothing
                OnPropertyChanged("PSAYearToDateLastYear")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Twenty-first entry in PropertyInformation and in Items, following the same
    ''' base-then-_LikeStore ordering as every other group.
    ''' </summary>
    Public Overridable Property PSAYearToDateLastYear_LikeStore() As Decimal
        Get
            Return _pSAYearToDateLastYear_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAYearToDateLastYear_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAYearToDateLastYear_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAYearToDateLastYear_LikeStore) Is Nothing) Then
                _pSAYearToDateLastYear_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSAYearToDateLastYear_LikeStore")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept in step with nothing: setting PSAYearToDate or PSAYearToDateLastYear leaves this figure
    ''' at its last assigned value.
    ''' </summary>
    Public Overridable Property PSAYearToDateLastYearVar() As Decimal
        Get
            Return _pSAYearToDateLastYearVar
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAYearToDateLastYearVar) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAYearToDateLastYearVar.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAYearToDateLastYearVar) Is Nothing) Then
                _pSAYearToDateLastYearVar = value
                _items = Nothing
                OnPropertyChanged("PSAYearToDateLastYearVar")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Closes the year group and the three aggregate groups. The six period groups that follow use
    ''' the suffix LY where these groups use LastYear, with identical handling.
    ''' </summary>
    Public Overridable Property PSAYearToDateLastYearVar_LikeStore() As Decimal
        Get
            Return _pSAYearToDateLastYearVar_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAYearToDateLastYearVar_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAYearToDateLastYearVar_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAYearToDateLastYearVar_LikeStore) Is Nothing) Then
                _pSAYearToDateLastYearVar_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSAYearToDateLastYearVar_LikeStore")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Period1 through Period6 each have the same six properties: base, _LikeStore, LY,
    ''' LY_LikeStore, LYVar and LYVar_LikeStore. There is no indexer or array over them, so code
    ''' that needs a period by number has to pick the property by name.
    ''' </summary>
    Public Overridable Property PSAPeriod1() As Decimal
        Get
            Return _pSAPeriod1
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod1) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod1.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod1) Is Nothing) Then
                _pSAPeriod1 = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Twenty-fifth entry in PropertyInformation and the twenty-fifth positional constructor
    ''' argument; the two orders are kept the same.
    ''' </summary>
    Public Overridable Property PSAPeriod1_LikeStore() As Decimal
        Get
            Return _pSAPeriod1_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod1_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod1_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod1_LikeStore) Is Nothing) Then
                _pSAPeriod1_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod1_LikeStore")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Handled exactly as the LastYear figures of the upper groups: stored as given, compared by
    ''' amount, notified under its own name.
    ''' </summary>
    Public Overridable Property PSAPeriod1LY() As Decimal
        Get
            Return _pSAPeriod1LY
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod1LY) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod1LY.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod1LY) Is Nothing) Then
                _pSAPeriod1LY = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod1LY")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Changing this twin drops Items just as the base figure does, so a dictionary read earlier
    ''' keeps the old PSAPeriod1LY_LikeStore value while a fresh read shows the new one.
    ''' </summary>
    Public Overridable Property PSAPeriod1LY_LikeStore() As Decimal
        Get
            Return _pSAPeriod1LY_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod1LY_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod1LY_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod1LY_LikeStore) Is Nothing) Then
                _pSAPeriod1LY_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod1LY_LikeStore")
            End If
        End Set
    End Property

    ''' <summary>
    ''' With PSAPeriod1 at 200 and PSAPeriod1LY at 180, this property still returns its loaded
    ''' value; the class performs no subtraction or ratio.
    ''' </summary>
    Public Overridable Property PSAPeriod1LYVar() As Decimal
        Get
            Return _pSAPeriod1LYVar
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod1LYVar) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod1LYVar.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod1LYVar) Is Nothing) Then
                _pSAPeriod1LYVar = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod1LYVar")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Closes the Period1 group; Period2 begins at the thirtieth constructor argument.
    ''' </summary>
    Public Overridable Property PSAPeriod1LYVar_LikeStore() As Decimal
        Get
            Return _pSAPeriod1LYVar_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod1LYVar_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod1LYVar_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod1LYVar_LikeStore) Is Nothing) Then
                _pSAPeriod1LYVar_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod1LYVar_LikeStore")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Changing PSAPeriod2 notifies only PSAPeriod2, although the cache drop also makes every other
    ''' Items entry rebuild on the next read.
    ''' </summary>
    Public Overridable Property PSAPeriod2() As Decimal
        Get
            Return _pSAPeriod2
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod2) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod2.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod2) Is Nothing) Then
                _pSAPeriod2 = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The thirty-first constructor argument. Swapping it with PSAPeriod2 in a call still compiles,
    ''' because both are Decimal, and silently stores each value under the other's name.
    ''' </summary>
    Public Overridable Property PSAPeriod2_LikeStore() As Decimal
        Get
            Return _pSAPeriod2_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod2_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod2_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod2_LikeStore) Is Nothing) Then
                _pSAPeriod2_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod2_LikeStore")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Decimal arithmetic is exact in base ten. If the field holds 0.3 and the caller assigns 0.1D
    ''' + 0.2D, Equals is True and the setter treats it as no change.
    ''' </summary>
    Public Overridable Property PSAPeriod2LY() As Decimal
        Get
            Return _pSAPeriod2LY
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod2LY) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod2LY.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod2LY) Is Nothing) Then
                _pSAPeriod2LY = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod2LY")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read from the row column and dictionary key of the same name, with 0 passed as the default
    ''' argument in both constructors.
    ''' </summary>
    Public Overridable Property PSAPeriod2LY_LikeStore() As Decimal
        Get
            Return _pSAPeriod2LY_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod2LY_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod2LY_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod2LY_LikeStore) Is Nothing) Then
                _pSAPeriod2LY_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod2LY_LikeStore")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like every Var figure, it is only stored here; any relation to PSAPeriod2 and PSAPeriod2LY
    ''' is left to whatever fills the line.
    ''' </summary>
    Public Overridable Property PSAPeriod2LYVar() As Decimal
        Get
            Return _pSAPeriod2LYVar
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod2LYVar) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod2LYVar.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod2LYVar) Is Nothing) Then
                _pSAPeriod2LYVar = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod2LYVar")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Closes the Period2 group, the thirty-fifth entry in PropertyInformation.
    ''' </summary>
    Public Overridable Property PSAPeriod2LYVar_LikeStore() As Decimal
        Get
            Return _pSAPeriod2LYVar_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod2LYVar_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod2LYVar_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod2LYVar_LikeStore) Is Nothing) Then
                _pSAPeriod2LYVar_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod2LYVar_LikeStore")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Opens the Period3 group with the same six-property layout. In Items its key is the literal
    ''' PSAPeriod3.
    ''' </summary>
    Public Overridable Property PSAPeriod3() As Decimal
        Get
            Return _pSAPeriod3
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod3) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod3.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod3) Is Nothing) Then
                _pSAPeriod3 = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod3")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored and notified independently of PSAPeriod3; setting both costs two notifications.
    ''' </summary>
    Public Overridable Property PSAPeriod3_LikeStore() As Decimal
        Get
            Return _pSAPeriod3_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod3_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod3_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod3_LikeStore) Is Nothing) Then
                _pSAPeriod3_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod3_LikeStore")
            End If
        End Set
    End Property

    ''' <summary>
    ''' On Empty it is assigned 0 over the 0 it already holds, so the setter does nothing there.
    ''' </summary>
    Public Overridable Property PSAPeriod3LY() As Decimal
        Get
            Return _pSAPeriod3LY
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod3LY) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod3LY.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod3LY) Is Nothing) Then
                _pSAPeriod3LY = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod3LY")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Thirty-ninth entry in PropertyInformation and thirty-ninth positional constructor argument.
    ''' </summary>
    Public Overridable Property PSAPeriod3LY_LikeStore() As Decimal
        Get
            Return _pSAPeriod3LY_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod3LY_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod3LY_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod3LY_LikeStore) Is Nothing) Then
                _pSAPeriod3LY_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod3LY_LikeStore")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts any Decimal; a result the caller computed elsewhere is stored exactly,
    ''' without rounding.
    ''' </summary>
    Public Overridable Property PSAPeriod3LYVar() As Decimal
        Get
            Return _pSAPeriod3LYVar
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod3LYVar) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod3LYVar.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod3LYVar) Is Nothing) Then
                _pSAPeriod3LYVar = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod3LYVar")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Closes the Period3 group; Period4 starts at the forty-second constructor argument.
    ''' </summary>
    Public Overridable Property PSAPeriod3LYVar_LikeStore() As Decimal
        Get
            Return _pSAPeriod3LYVar_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod3LYVar_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod3LYVar_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod3LYVar_LikeStore) Is Nothing) Then
                _pSAPeriod3LYVar_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod3LYVar_LikeStore")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Opens the Period4 group. With the field at 0, assigning 75 stores it, drops Items and
    ''' notifies PSAPeriod4; assigning 75.00 afterwards changes nothing.
    ''' </summary>
    Public Overridable Property PSAPeriod4() As Decimal
        Get
            Return _pSAPeriod4
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod4) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod4.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod4) Is Nothing) Then
                _pSAPeriod4 = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod4")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Has its own field and notification, independent of PSAPeriod4, like every _LikeStore
    ''' property.
    ''' </summary>
    Public Overridable Property PSAPeriod4_LikeStore() As Decimal
        Get
            Return _pSAPeriod4_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod4_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod4_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod4_LikeStore) Is Nothing) Then
                _pSAPeriod4_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod4_LikeStore")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Compared by amount through Decimal.Equals, so trailing zeros in a new value never count as a
    ''' change.
    ''' </summary>
    Public Overridable Property PSAPeriod4LY() As Decimal
        Get
            Return _pSAPeriod4LY
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod4LY) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod4LY.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod4LY) Is Nothing) Then
                _pSAPeriod4LY = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod4LY")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Forty-fifth entry in both PropertyInformation and Items, immediately after PSAPeriod4LY.
    ''' </summary>
    Public Overridable Property PSAPeriod4LY_LikeStore() As Decimal
        Get
            Return _pSAPeriod4LY_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod4LY_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod4LY_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod4LY_LikeStore) Is Nothing) Then
                _pSAPeriod4LY_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod4LY_LikeStore")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not derived from PSAPeriod4 and PSAPeriod4LY; it changes only through its setter or a
    ''' constructor.
    ''' </summary>
    Public Overridable Property PSAPeriod4LYVar() As Decimal
        Get
            Return _pSAPeriod4LYVar
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod4LYVar) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod4LYVar.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod4LYVar) Is Nothing) Then
                _pSAPeriod4LYVar = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod4LYVar")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Closes the Period4 group.
    ''' </summary>
    Public Overridable Property PSAPeriod4LYVar_LikeStore() As Decimal
        Get
            Return _pSAPeriod4LYVar_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod4LYVar_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod4LYVar_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod4LYVar_LikeStore) Is Nothing) Then
                _pSAPeriod4LYVar_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod4LYVar_LikeStore")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Opens the Period5 group. The data constructors read it under the key PSAPeriod5 with 0 as
    ''' the default argument.
    ''' </summary>
    Public Overridable Property PSAPeriod5() As Decimal
        Get
            Return _pSAPeriod5
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod5) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod5.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod5) Is Nothing) Then
                _pSAPeriod5 = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod5")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Forty-ninth positional constructor argument, right after PSAPeriod5, following the
    ''' base-then-twin order.
    ''' </summary>
    Public Overridable Property PSAPeriod5_LikeStore() As Decimal
        Get
            Return _pSAPeriod5_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod5_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod5_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod5_LikeStore) Is Nothing) Then
                _pSAPeriod5_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod5_LikeStore")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A listener interested in this figure must watch the exact name PSAPeriod5LY, which is what
    ''' this setter passes.
    ''' </summary>
    Public Overridable Property PSAPeriod5LY() As Decimal
        Get
            Return _pSAPeriod5LY
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod5LY) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod5LY.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod5LY) Is Nothing) Then
                _pSAPeriod5LY = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod5LY")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting it drops the whole Items cache, so every key is rebuilt from the fields on the next
    ''' read.
    ''' </summary>
    Public Overridable Property PSAPeriod5LY_LikeStore() As Decimal
        Get
            Return _pSAPeriod5LY_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod5LY_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod5LY_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod5LY_LikeStore) Is Nothing) Then
                _pSAPeriod5LY_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod5LY_LikeStore")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as supplied; a negative value is accepted and compared by amount like any other.
    ''' </summary>
    Public Overridable Property PSAPeriod5LYVar() As Decimal
        Get
            Return _pSAPeriod5LYVar
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod5LYVar) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod5LYVar.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod5LYVar) Is Nothing) Then
                _pSAPeriod5LYVar = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod5LYVar")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Closes the Period5 group; Period6 begins at the fifty-fourth constructor argument.
    ''' </summary>
    Public Overridable Property PSAPeriod5LYVar_LikeStore() As Decimal
        Get
            Return _pSAPeriod5LYVar_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod5LYVar_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod5LYVar_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod5LYVar_LikeStore) Is Nothing) Then
                _pSAPeriod5LYVar_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod5LYVar_LikeStore")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Opens the last group. Its six properties are the final six entries in the positional
    ''' constructor, Items and PropertyInformation.
    ''' </summary>
    Public Overridable Property PSAPeriod6() As Decimal
        Get
            Return _pSAPeriod6
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod6) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod6.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod6) Is Nothing) Then
                _pSAPeriod6 = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod6")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fifty-fifth positional argument. Like every figure it is Decimal, so an argument-order
    ''' mistake is not caught at compile time.
    ''' </summary>
    Public Overridable Property PSAPeriod6_LikeStore() As Decimal
        Get
            Return _pSAPeriod6_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod6_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod6_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod6_LikeStore) Is Nothing) Then
                _pSAPeriod6_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod6_LikeStore")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning the value already held raises nothing, so repeated loads of the same figure do not
    ''' disturb listeners or the cache.
    ''' </summary>
    Public Overridable Property PSAPeriod6LY() As Decimal
        Get
            Return _pSAPeriod6LY
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod6LY) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod6LY.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod6LY) Is Nothing) Then
                _pSAPeriod6LY = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod6LY")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fifty-seventh entry in PropertyInformation, before the two Var figures that close the list.
    ''' </summary>
    Public Overridable Property PSAPeriod6LY_LikeStore() As Decimal
        Get
            Return _pSAPeriod6LY_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod6LY_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod6LY_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod6LY_LikeStore) Is Nothing) Then
                _pSAPeriod6LY_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod6LY_LikeStore")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept only as given; updating PSAPeriod6 or PSAPeriod6LY does not touch it.
    ''' </summary>
    Public Overridable Property PSAPeriod6LYVar() As Decimal
        Get
            Return _pSAPeriod6LYVar
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod6LYVar) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod6LYVar.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod6LYVar) Is Nothing) Then
                _pSAPeriod6LYVar = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod6LYVar")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The last of the fifty-nine properties. Adding another means extending the field list, the
    ''' three constructors, Items, Empty and PropertyInformation in step.
    ''' </summary>
    Public Overridable Property PSAPeriod6LYVar_LikeStore() As Decimal
        Get
            Return _pSAPeriod6LYVar_LikeStore
        End Get
        Set(ByVal value As Decimal)
            ' Only change the value if different
            If CObj(_pSAPeriod6LYVar_LikeStore) Is Nothing AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pSAPeriod6LYVar_LikeStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pSAPeriod6LYVar_LikeStore) Is Nothing) Then
                _pSAPeriod6LYVar_LikeStore = value
                _items = Nothing
                OnPropertyChanged("PSAPeriod6LYVar_LikeStore")
            End If
        End Set
    End Property

#End Region 'Properties

#Region " Constructors "

    ''' <summary>
    ''' Leaves the five text fields as Nothing and every figure at 0, and leaves Items unbuilt.
    ''' Empty starts from this constructor and then assigns each property.
    ''' </summary>
    Public Sub New()
        ' Do Nothing
    End Sub

    ''' <summary>
    ''' Copies each argument straight into its field, bypassing the setters, so no notifications are
    ''' raised and Items stays unbuilt until first read. The fifty-nine parameters are positional
    ''' and fifty-four of them share the Decimal type. A call that swaps two figure arguments
    ''' therefore compiles and stores each value under the other's name. The parameter order matches
    ''' the field order.
    ''' </summary>
    Public Sub New(ByVal country As String, _
                        ByVal state As String, _
                        ByVal area As String, _
                        ByVal entity As String, _
                        ByVal reportLevel As String, _
                        ByVal pSA As Decimal, _
                        ByVal pSA_LikeStore As Decimal, _
                        ByVal pSALastYear As Decimal, _
                        ByVal pSALastYear_LikeStore As Decimal, _
                        ByVal pSALastYearVar As Decimal, _
                        ByVal pSALastYearVar_LikeStore As Decimal, _
                        ByVal pSAMonthToDate As Decimal, _
                        ByVal pSAMonthToDate_LikeStore As Decimal, _
                        ByVal pSAMonthToDateLastYear As Decimal, _
                        ByVal pSAMonthToDateLastYear_LikeStore As Decimal, _
                        ByVal pSAMonthToDateLastYearVar As Decimal, _
                        ByVal pSAMonthToDateLastYearVar_LikeStore As Decimal, _
                        ByVal pSAYearToDate As Decimal, _
                        ByVal pSAYearToDate_LikeStore As Decimal, _
                        ByVal pSAYearToDateLastYear As Decimal, _
                        ByVal pSAYearToDateLastYear_LikeStore As Decimal, _
                        ByVal pSAYearToDateLastYearVar As Decimal, _
                        ByVal pSAYearToDateLastYearVar_LikeStore As Decimal, _
                        ByVal pSAPeriod1 As Decimal, _
                        ByVal pSAPeriod1_LikeStore As Decimal, _
                        ByVal pSAPeriod1LY As Decimal, _
                        ByVal pSAPeriod1LY_LikeStore As Decimal, _
                        ByVal pSAPeriod1LYVar As Decimal, _
                        ByVal pSAPeriod1LYVar_LikeStore As Decimal, _
                        ByVal pSAPeriod2 As Decimal, _
                        ByVal pSAPeriod2_LikeStore As Decimal, _
                        ByVal pSAPeriod2LY As Decimal, _
                        ByVal pSAPeriod2LY_LikeStore As Decimal, _
                        ByVal pSAPeriod2LYVar As Decimal, _
                        ByVal pSAPeriod2LYVar_LikeStore As Decimal, _
                        ByVal pSAPeriod3 As Decimal, _
                        ByVal pSAPeriod3_LikeStore As Decimal, _
                        ByVal pSAPeriod3LY As Decimal, _
                        ByVal pSAPeriod3LY_LikeStore As Decimal, _
                        ByVal pSAPeriod3LYVar As Decimal, _
                        ByVal pSAPeriod3LYVar_LikeStore As Decimal, _
                        ByVal pSAPeriod4 As Decimal, _
                        ByVal pSAPeriod4_LikeStore As Decimal, _
                        ByVal pSAPeriod4LY As Decimal, _
                        ByVal pSAPeriod4LY_LikeStore As Decimal, _
                        ByVal pSAPeriod4LYVar As Decimal, _
                        ByVal pSAPeriod4LYVar_LikeStore As Decimal, _
                        ByVal pSAPeriod5 As Decimal, _
                        ByVal pSAPeriod5_LikeStore As Decimal, _
                        ByVal pSAPeriod5LY As Decimal, _
                        ByVal pSAPeriod5LY_LikeStore As Decimal, _
                        ByVal pSAPeriod5LYVar As Decimal, _
                        ByVal pSAPeriod5LYVar_LikeStore As Decimal, _
                        ByVal pSAPeriod6 As Decimal, _
                        ByVal pSAPeriod6_LikeStore As Decimal, _
                        ByVal pSAPeriod6LY As Decimal, _
                        ByVal pSAPeriod6LY_LikeStore As Decimal, _
                        ByVal pSAPeriod6LYVar As Decimal, _
                        ByVal pSAPeriod6LYVar_LikeStore As Decimal _
                        )

        ' Set private members
        _country = country
        _state = state
        _area = area
        _entity = entity
        _reportLevel = reportLevel
        ' The figure assignments begin here, in field-declaration order: each group's base value,
        ' its _LikeStore twin, the LastYear or LY pair and then the Var pair.
        _pSA = pSA
        _pSA_LikeStore = pSA_LikeStore
        _pSALastYear = pSALastYear
        _pSALastYear_LikeStore = pSALastYear_LikeStore
        _pSALastYearVar = pSALastYearVar
        _pSALastYearVar_LikeStore = pSALastYearVar_LikeStore
        _pSAMonthToDate = pSAMonthToDate
        _pSAMonthToDate_LikeStore = pSAMonthToDate_LikeStore
        _pSAMonthToDateLastYear = pSAMonthToDateLastYear
        _pSAMonthToDateLastYear_LikeStore = pSAMonthToDateLastYear_LikeStore
        _pSAMonthToDateLastYearVar = pSAMonthToDateLastYearVar
        _pSAMonthToDateLastYearVar_LikeStore = pSAMonthToDateLastYearVar_LikeStore
        _pSAYearToDate = pSAYearToDate
        _pSAYearToDate_LikeStore = pSAYearToDate_LikeStore
        _pSAYearToDateLastYear = pSAYearToDateLastYear
        _pSAYearToDateLastYear_LikeStore = pSAYearToDateLastYear_LikeStore
        _pSAYearToDateLastYearVar = pSAYearToDateLastYearVar
        _pSAYearToDateLastYearVar_LikeStore = pSAYearToDateLastYearVar_LikeStore
        ' The six period groups repeat the same six-assignment pattern as the groups above.
        _pSAPeriod1 = pSAPeriod1
        _pSAPeriod1_LikeStore = pSAPeriod1_LikeStore
        _pSAPeriod1LY = pSAPeriod1LY
        _pSAPeriod1LY_LikeStore = pSAPeriod1LY_LikeStore
        _pSAPeriod1LYVar = pSAPeriod1LYVar
        _pSAPeriod1LYVar_LikeStore = pSAPeriod1LYVar_LikeStore
        _pSAPeriod2 = pSAPeriod2
        _pSAPeriod2_LikeStore = pSAPeriod2_LikeStore
        _pSAPeriod2LY = pSAPeriod2LY
        _pSAPeriod2LY_LikeStore = pSAPeriod2LY_LikeStore
        _pSAPeriod2LYVar = pSAPeriod2LYVar
        _pSAPeriod2LYVar_LikeStore = pSAPeriod2LYVar_LikeStore
        _pSAPeriod3 = pSAPeriod3
        _pSAPeriod3_LikeStore = pSAPeriod3_LikeStore
        _pSAPeriod3LY = pSAPeriod3LY
        _pSAPeriod3LY_LikeStore = pSAPeriod3LY_LikeStore
        _pSAPeriod3LYVar = pSAPeriod3LYVar
        _pSAPeriod3LYVar_LikeStore = pSAPeriod3LYVar_LikeStore
        _pSAPeriod4 = pSAPeriod4
        _pSAPeriod4_LikeStore = pSAPeriod4_LikeStore
        _pSAPeriod4LY = pSAPeriod4LY
        _pSAPeriod4LY_LikeStore = pSAPeriod4LY_LikeStore
        _pSAPeriod4LYVar = pSAPeriod4LYVar
        _pSAPeriod4LYVar_LikeStore = pSAPeriod4LYVar_LikeStore
        _pSAPeriod5 = pSAPeriod5
        _pSAPeriod5_LikeStore = pSAPeriod5_LikeStore
        _pSAPeriod5LY = pSAPeriod5LY
        _pSAPeriod5LY_LikeStore = pSAPeriod5LY_LikeStore
        _pSAPeriod5LYVar = pSAPeriod5LYVar
        _pSAPeriod5LYVar_LikeStore = pSAPeriod5LYVar_LikeStore
        _pSAPeriod6 = pSAPeriod6
        _pSAPeriod6_LikeStore = pSAPeriod6_LikeStore
        _pSAPeriod6LY = pSAPeriod6LY
        _pSAPeriod6LY_LikeStore = pSAPeriod6LY_LikeStore
        _pSAPeriod6LYVar = pSAPeriod6LYVar
        ' Last assignment; _items is untouched, so the first read of Items builds it from these
        ' values.
        _pSAPeriod6LYVar_LikeStore = pSAPeriod6LYVar_LikeStore

    End Sub

    ''' <summary>
    ''' Reads each field through DataHelper.TryGetValueFromRow, using the property name as the
    ''' column name, and writes the fields directly so no notifications fire. Text columns pass
    ''' Nothing as the default argument and figure columns pass 0.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)

        ' Get field values from the data row
        _country = DataHelper.TryGetValueFromRow(Of String)(row, "Country", Nothing)
        _state = DataHelper.TryGetValueFromRow(Of String)(row, "State", Nothing)
        _area = DataHelper.TryGetValueFromRow(Of String)(row, "Area", Nothing)
        _entity = DataHelper.TryGetValueFromRow(Of String)(row, "Entity", Nothing)
        _reportLevel = DataHelper.TryGetValueFromRow(Of String)(row, "ReportLevel", Nothing)
        ' From here on, every figure call uses the Of Decimal form with the default argument 0,
        ' one call per column in field order.
        _pSA = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSA", 0)
        _pSA_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSA_LikeStore", 0)
        _pSALastYear = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSALastYear", 0)
        _pSALastYear_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSALastYear_LikeStore", 0)
        _pSALastYearVar = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSALastYearVar", 0)
        _pSALastYearVar_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSALastYearVar_LikeStore", 0)
        _pSAMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAMonthToDate", 0)
        _pSAMonthToDate_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAMonthToDate_LikeStore", 0)
        _pSAMonthToDateLastYear = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAMonthToDateLastYear", 0)
        _pSAMonthToDateLastYear_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAMonthToDateLastYear_LikeStore", 0)
        _pSAMonthToDateLastYearVar = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAMonthToDateLastYearVar", 0)
        _pSAMonthToDateLastYearVar_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAMonthToDateLastYearVar_LikeStore", 0)
        _pSAYearToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAYearToDate", 0)
        _pSAYearToDate_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAYearToDate_LikeStore", 0)
        _pSAYearToDateLastYear = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAYearToDateLastYear", 0)
        _pSAYearToDateLastYear_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAYearToDateLastYear_LikeStore", 0)
        _pSAYearToDateLastYearVar = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAYearToDateLastYearVar", 0)
        _pSAYearToDateLastYearVar_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAYearToDateLastYearVar_LikeStore", 0)
        ' The period columns follow the same naming as the properties, PSAPeriod1 through
        ' PSAPeriod6LYVar_LikeStore, read one by one.
        _pSAPeriod1 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod1", 0)
        _pSAPeriod1_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod1_LikeStore", 0)
        _pSAPeriod1LY = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod1LY", 0)
        _pSAPeriod1LY_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod1LY_LikeStore", 0)
        _pSAPeriod1LYVar = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod1LYVar", 0)
        _pSAPeriod1LYVar_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod1LYVar_LikeStore", 0)
        _pSAPeriod2 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod2", 0)
        _pSAPeriod2_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod2_LikeStore", 0)
        _pSAPeriod2LY = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod2LY", 0)
        _pSAPeriod2LY_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod2LY_LikeStore", 0)
        _pSAPeriod2LYVar = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod2LYVar", 0)
        _pSAPeriod2LYVar_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod2LYVar_LikeStore", 0)
        _pSAPeriod3 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod3", 0)
        _pSAPeriod3_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod3_LikeStore", 0)
        _pSAPeriod3LY = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod3LY", 0)
        _pSAPeriod3LY_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod3LY_LikeStore", 0)
        _pSAPeriod3LYVar = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod3LYVar", 0)
        _pSAPeriod3LYVar_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod3LYVar_LikeStore", 0)
        _pSAPeriod4 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod4", 0)
        _pSAPeriod4_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod4_LikeStore", 0)
        _pSAPeriod4LY = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod4LY", 0)
        _pSAPeriod4LY_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod4LY_LikeStore", 0)
        _pSAPeriod4LYVar = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod4LYVar", 0)
        _pSAPeriod4LYVar_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod4LYVar_LikeStore", 0)
        _pSAPeriod5 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod5", 0)
        _pSAPeriod5_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod5_LikeStore", 0)
        _pSAPeriod5LY = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod5LY", 0)
        _pSAPeriod5LY_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod5LY_LikeStore", 0)
        _pSAPeriod5LYVar = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod5LYVar", 0)
        _pSAPeriod5LYVar_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod5LYVar_LikeStore", 0)
        _pSAPeriod6 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod6", 0)
        _pSAPeriod6_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod6_LikeStore", 0)
        _pSAPeriod6LY = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod6LY", 0)
        _pSAPeriod6LY_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod6LY_LikeStore", 0)
        _pSAPeriod6LYVar = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod6LYVar", 0)
        ' Last column read; the row is only read here and not kept by the instance.
        _pSAPeriod6LYVar_LikeStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PSAPeriod6LYVar_LikeStore", 0)

    End Sub

    ''' <summary>
    ''' Loads the fields the same way as the DataRow constructor but from an IDictionary, and passes
    ''' String.Empty instead of Nothing as the text default argument. The two constructors can
    ''' therefore leave different text values when a key is absent. The keys match those Items
    ''' writes, and Dictionary(Of String, Object) implements IDictionary, so another line's Items
    ''' type-checks as an argument here.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        ' Get field values from the data dictionary
        _country = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Country", String.Empty)
        _state = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "State", String.Empty)
        _area = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Area", String.Empty)
        _entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
        _reportLevel = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReportLevel", String.Empty)
        ' The figure keys use 0 as the default argument, the same as the DataRow path, so only the
        ' text defaults differ between the two constructors.
        _pSA = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSA", 0)
        _pSA_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSA_LikeStore", 0)
        _pSALastYear = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSALastYear", 0)
        _pSALastYear_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSALastYear_LikeStore", 0)
        _pSALastYearVar = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSALastYearVar", 0)
        _pSALastYearVar_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSALastYearVar_LikeStore", 0)
        _pSAMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAMonthToDate", 0)
        _pSAMonthToDate_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAMonthToDate_LikeStore", 0)
        _pSAMonthToDateLastYear = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAMonthToDateLastYear", 0)
        _pSAMonthToDateLastYear_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAMonthToDateLastYear_LikeStore", 0)
        _pSAMonthToDateLastYearVar = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAMonthToDateLastYearVar", 0)
        _pSAMonthToDateLastYearVar_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAMonthToDateLastYearVar_LikeStore", 0)
        _pSAYearToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAYearToDate", 0)
        _pSAYearToDate_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAYearToDate_LikeStore", 0)
        _pSAYearToDateLastYear = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAYearToDateLastYear", 0)
        _pSAYearToDateLastYear_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAYearToDateLastYear_LikeStore", 0)
        _pSAYearToDateLastYearVar = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAYearToDateLastYearVar", 0)
        _pSAYearToDateLastYearVar_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAYearToDateLastYearVar_LikeStore", 0)
        _pSAPeriod1 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod1", 0)
        _pSAPeriod1_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod1_LikeStore", 0)
        _pSAPeriod1LY = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod1LY", 0)
        _pSAPeriod1LY_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod1LY_LikeStore", 0)
        _pSAPeriod1LYVar = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod1LYVar", 0)
        _pSAPeriod1LYVar_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod1LYVar_LikeStore", 0)
        _pSAPeriod2 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod2", 0)
        _pSAPeriod2_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod2_LikeStore", 0)
        _pSAPeriod2LY = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod2LY", 0)
        _pSAPeriod2LY_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod2LY_LikeStore", 0)
        _pSAPeriod2LYVar = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod2LYVar", 0)
        _pSAPeriod2LYVar_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod2LYVar_LikeStore", 0)
        _pSAPeriod3 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod3", 0)
        _pSAPeriod3_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod3_LikeStore", 0)
        _pSAPeriod3LY = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod3LY", 0)
        _pSAPeriod3LY_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod3LY_LikeStore", 0)
        _pSAPeriod3LYVar = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod3LYVar", 0)
        _pSAPeriod3LYVar_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod3LYVar_LikeStore", 0)
        _pSAPeriod4 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod4", 0)
        _pSAPeriod4_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod4_LikeStore", 0)
        _pSAPeriod4LY = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod4LY", 0)
        _pSAPeriod4LY_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod4LY_LikeStore", 0)
        _pSAPeriod4LYVar = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod4LYVar", 0)
        _pSAPeriod4LYVar_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod4LYVar_LikeStore", 0)
        _pSAPeriod5 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod5", 0)
        _pSAPeriod5_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod5_LikeStore", 0)
        _pSAPeriod5LY = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod5LY", 0)
        _pSAPeriod5LY_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod5LY_LikeStore", 0)
        _pSAPeriod5LYVar = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod5LYVar", 0)
        _pSAPeriod5LYVar_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod5LYVar_LikeStore", 0)
        _pSAPeriod6 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod6", 0)
        _pSAPeriod6_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod6_LikeStore", 0)
        _pSAPeriod6LY = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod6LY", 0)
        _pSAPeriod6LY_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod6LY_LikeStore", 0)
        _pSAPeriod6LYVar = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod6LYVar", 0)
        ' Last key read; the dictionary is not kept, so later changes to it do not reach this
        ' instance.
        _pSAPeriod6LYVar_LikeStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PSAPeriod6LYVar_LikeStore", 0)

    End Sub

#End Region 'Constructors

#Region " DictionaryBase Overrides "

    ''' <summary>
    ''' Creates or returns a dictionary of our objects field values.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            ' When _items is Nothing (first read, or after any setter stored a change), a new
            ' dictionary is built from the current fields; otherwise the same object is returned
            ' again. Example: read Items, then set PSA from 5 to 7. The earlier dictionary still
            ' maps PSA to 5, while Items now returns a new dictionary mapping it to 7.
            If _items Is Nothing Then
                ' Create dictionary of values
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                ' Keys are the property names. Dictionary.Add throws on a duplicate key, so each
                ' field added here needs a key not already used.
                _items.Add("Country", _country)
                _items.Add("State", _state)
                _items.Add("Area", _area)
                _items.Add("Entity", _entity)
                _items.Add("ReportLevel", _reportLevel)
                ' Each Decimal is boxed into Object as it is added, so the entry holds a copy of
                ' the value at build time, not a link to the field.
                _items.Add("PSA", _pSA)
                _items.Add("PSA_LikeStore", _pSA_LikeStore)
                _items.Add("PSALastYear", _pSALastYear)
                _items.Add("PSALastYear_LikeStore", _pSALastYear_LikeStore)
                _items.Add("PSALastYearVar", _pSALastYearVar)
                _items.Add("PSALastYearVar_LikeStore", _pSALastYearVar_LikeStore)
                _items.Add("PSAMonthToDate", _pSAMonthToDate)
                _items.Add("PSAMonthToDate_LikeStore", _pSAMonthToDate_LikeStore)
                _items.Add("PSAMonthToDateLastYear", _pSAMonthToDateLastYear)
                _items.Add("PSAMonthToDateLastYear_LikeStore", _pSAMonthToDateLastYear_LikeStore)
                _items.Add("PSAMonthToDateLastYearVar", _pSAMonthToDateLastYearVar)
                _items.Add("PSAMonthToDateLastYearVar_LikeStore", _pSAMonthToDateLastYearVar_LikeStore)
                _items.Add("PSAYearToDate", _pSAYearToDate)
                _items.Add("PSAYearToDate_LikeStore", _pSAYearToDate_LikeStore)
                _items.Add("PSAYearToDateLastYear", _pSAYearToDateLastYear)
                _items.Add("PSAYearToDateLastYear_LikeStore", _pSAYearToDateLastYear_LikeStore)
                _items.Add("PSAYearToDateLastYearVar", _pSAYearToDateLastYearVar)
                _items.Add("PSAYearToDateLastYearVar_LikeStore", _pSAYearToDateLastYearVar_LikeStore)
                _items.Add("PSAPeriod1", _pSAPeriod1)
                _items.Add("PSAPeriod1_LikeStore", _pSAPeriod1_LikeStore)
                _items.Add("PSAPeriod1LY", _pSAPeriod1LY)
                _items.Add("PSAPeriod1LY_LikeStore", _pSAPeriod1LY_LikeStore)
                _items.Add("PSAPeriod1LYVar", _pSAPeriod1LYVar)
                _items.Add("PSAPeriod1LYVar_LikeStore", _pSAPeriod1LYVar_LikeStore)
                _items.Add("PSAPeriod2", _pSAPeriod2)
                _items.Add("PSAPeriod2_LikeStore", _pSAPeriod2_LikeStore)
                _items.Add("PSAPeriod2LY", _pSAPeriod2LY)
                _items.Add("PSAPeriod2LY_LikeStore", _pSAPeriod2LY_LikeStore)
                _items.Add("PSAPeriod2LYVar", _pSAPeriod2LYVar)
                _items.Add("PSAPeriod2LYVar_LikeStore", _pSAPeriod2LYVar_LikeStore)
                _items.Add("PSAPeriod3", _pSAPeriod3)
                _items.Add("PSAPeriod3_LikeStore", _pSAPeriod3_LikeStore)
                _items.Add("PSAPeriod3LY", _pSAPeriod3LY)
                _items.Add("PSAPeriod3LY_LikeStore", _pSAPeriod3LY_LikeStore)
                _items.Add("PSAPeriod3LYVar", _pSAPeriod3LYVar)
                _items.Add("PSAPeriod3LYVar_LikeStore", _pSAPeriod3LYVar_LikeStore)
                _items.Add("PSAPeriod4", _pSAPeriod4)
                _items.Add("PSAPeriod4_LikeStore", _pSAPeriod4_LikeStore)
                _items.Add("PSAPeriod4LY", _pSAPeriod4LY)
                _items.Add("PSAPeriod4LY_LikeStore", _pSAPeriod4LY_LikeStore)
                _items.Add("PSAPeriod4LYVar", _pSAPeriod4LYVar)
                _items.Add("PSAPeriod4LYVar_LikeStore", _pSAPeriod4LYVar_LikeStore)
                _items.Add("PSAPeriod5", _pSAPeriod5)
                _items.Add("PSAPeriod5_LikeStore", _pSAPeriod5_LikeStore)
                _items.Add("PSAPeriod5LY", _pSAPeriod5LY)
                _items.Add("PSAPeriod5LY_LikeStore", _pSAPeriod5LY_LikeStore)
                _items.Add("PSAPeriod5LYVar", _pSAPeriod5LYVar)
                _items.Add("PSAPeriod5LYVar_LikeStore", _pSAPeriod5LYVar_LikeStore)
                _items.Add("PSAPeriod6", _pSAPeriod6)
                _items.Add("PSAPeriod6_LikeStore", _pSAPeriod6_LikeStore)
                _items.Add("PSAPeriod6LY", _pSAPeriod6LY)
                _items.Add("PSAPeriod6LY_LikeStore", _pSAPeriod6LY_LikeStore)
                _items.Add("PSAPeriod6LYVar", _pSAPeriod6LYVar)
                ' The fifty-ninth and final key. The count and order match PropertyInformation and
                ' the positional constructor.
                _items.Add("PSAPeriod6LYVar_LikeStore", _pSAPeriod6LYVar_LikeStore)
            End If

            ' Return list
            Return _items
        End Get
    End Property

#End Region 'DictionaryBase Overrides

#Region " Shared Properties "

    Public Shared ReadOnly Property Empty() As PSATrackingReportLine
        Get
            ' The instance is built on first access only. Every later call returns the same
            ' object, so a change a caller makes to it is seen by every other caller of Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New PSATrackingReportLine
                With emptyInstance
                    ' String.Empty over the Nothing left by the constructor is a change. Each of
                    ' these five setters therefore stores the empty string, clears _items and
                    ' calls OnPropertyChanged on the new instance.
                    .Country = String.Empty
                    .State = String.Empty
                    .Area = String.Empty
                    .Entity = String.Empty
                    .ReportLevel = String.Empty
                    ' Assigning 0 to a figure that already holds 0 fails the Equals check, so
                    ' these fifty-four setters store nothing, notify nothing and leave _items as
                    ' it is.
                    .PSA = 0
                    .PSA_LikeStore = 0
                    .PSALastYear = 0
                    .PSALastYear_LikeStore = 0
                    .PSALastYearVar = 0
                    .PSALastYearVar_LikeStore = 0
                    .PSAMonthToDate = 0
                    .PSAMonthToDate_LikeStore = 0
                    .PSAMonthToDateLastYear = 0
                    .PSAMonthToDateLastYear_LikeStore = 0
                    .PSAMonthToDateLastYearVar = 0
                    .PSAMonthToDateLastYearVar_LikeStore = 0
                    .PSAYearToDate = 0
                    .PSAYearToDate_LikeStore = 0
                    .PSAYearToDateLastYear = 0
                    .PSAYearToDateLastYear_LikeStore = 0
                    .PSAYearToDateLastYearVar = 0
                    .PSAYearToDateLastYearVar_LikeStore = 0
                    .PSAPeriod1 = 0
                    .PSAPeriod1_LikeStore = 0
                    .PSAPeriod1LY = 0
                    .PSAPeriod1LY_LikeStore = 0
                    .PSAPeriod1LYVar = 0
                    .PSAPeriod1LYVar_LikeStore = 0
                    .PSAPeriod2 = 0
                    .PSAPeriod2_LikeStore = 0
                    .PSAPeriod2LY = 0
                    .PSAPeriod2LY_LikeStore = 0
                    .PSAPeriod2LYVar = 0
                    .PSAPeriod2LYVar_LikeStore = 0
                    .PSAPeriod3 = 0
                    .PSAPeriod3_LikeStore = 0
                    .PSAPeriod3LY = 0
                    .PSAPeriod3LY_LikeStore = 0
                    .PSAPeriod3LYVar = 0
                    .PSAPeriod3LYVar_LikeStore = 0
                    .PSAPeriod4 = 0
                    .PSAPeriod4_LikeStore = 0
                    .PSAPeriod4LY = 0
                    .PSAPeriod4LY_LikeStore = 0
                    .PSAPeriod4LYVar = 0
                    .PSAPeriod4LYVar_LikeStore = 0
                    .PSAPeriod5 = 0
                    .PSAPeriod5_LikeStore = 0
                    .PSAPeriod5LY = 0
                    .PSAPeriod5LY_LikeStore = 0
                    .PSAPeriod5LYVar = 0
                    .PSAPeriod5LYVar_LikeStore = 0
                    .PSAPeriod6 = 0
                    .PSAPeriod6_LikeStore = 0
                    .PSAPeriod6LY = 0
                    .PSAPeriod6LY_LikeStore = 0
                    .PSAPeriod6LYVar = 0
                    .PSAPeriod6LYVar_LikeStore = 0
                End With
                ' Stored in the shared field only after every property has been assigned. Later
                ' reads skip the block and return this object.
                _empty = emptyInstance
            End If

            ' Return member
            Return _empty
        End Get
    End Property

#End Region 'Shared Properties

#Region " Shared Methods "

    ''' <summary>
    ''' Builds a new PropertyInfoCollection on each call by asking reflection for each public
    ''' property by name, in the same order as Items and the positional constructor.
    ''' Type.GetProperty returns Nothing for a name it cannot find. A renamed property whose string
    ''' here is not updated therefore passes Nothing to Add.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim propertyList As New PropertyInfoCollection
        ' GetType names this class directly, so a subclass calling the shared method still gets
        ' the PropertyInfo objects declared on this class.
        Dim objectType As Type = GetType(PSATrackingReportLine)

        propertyList.Add(objectType.GetProperty("Country"))
        propertyList.Add(objectType.GetProperty("State"))
        propertyList.Add(objectType.GetProperty("Area"))
        propertyList.Add(objectType.GetProperty("Entity"))
        propertyList.Add(objectType.GetProperty("ReportLevel"))
        propertyList.Add(objectType.GetProperty("PSA"))
        propertyList.Add(objectType.GetProperty("PSA_LikeStore"))
        propertyList.Add(objectType.GetProperty("PSALastYear"))
        propertyList.Add(objectType.GetProperty("PSALastYear_LikeStore"))
        propertyList.Add(objectType.GetProperty("PSALastYearVar"))
        propertyList.Add(objectType.GetProperty("PSALastYearVar_LikeStore"))
        propertyList.Add(objectType.GetProperty("PSAMonthToDate"))
        propertyList.Add(objectType.GetProperty("PSAMonthToDate_LikeStore"))
        propertyList.Add(objectType.GetProperty("PSAMonthToDateLastYear"))
        propertyList.Add(objectType.GetProperty("PSAMonthToDateLastYear_LikeStore"))
        propertyList.Add(objectType.GetProperty("PSAMonthToDateLastYearVar"))
        propertyList.Add(objectType.GetProperty("PSAMonthToDateLastYearVar_LikeStore"))
        propertyList.Add(objectType.GetProperty("PSAYearToDate"))
        propertyList.Add(objectType.GetProperty("PSAYearToDate_LikeStore"))
        propertyList.Add(objectType.GetProperty("PSAYearToDateLastYear"))
        propertyList.Add(objectType.GetProperty("PSAYearToDateLastYear_LikeStore"))
        propertyList.Add(objectType.GetProperty("PSAYearToDateLastYearVar"))
        propertyList.Add(objectType.GetProperty("PSAYearToDateLastYearVar_LikeStore"))
        propertyList.Add(objectType.GetProperty("PSAPeriod1"))
        propertyList.Add(objectType.GetProperty("PSAPeriod1_LikeStore"))
        propertyList.Add(objectType.GetProperty("PSAPeriod1LY"))
        propertyList.Add(objectType.GetProperty("PSAPeriod1LY_LikeStore"))
        propertyList.Add(objectType.GetProperty("PSAPeriod1LYVar"))
        propertyList.Add(objectType.GetProperty("PSAPeriod1LYVar_LikeStore"))
        propertyList.Add(objectType.GetProperty("PSAPeriod2"))
        propertyList.Add(objectType.GetProperty("PSAPeriod2_LikeStore"))
        propertyList.Add(objectType.GetProperty("PSAPeriod2LY"))
        propertyList.Add(objectType.GetProperty("PSAPeriod2LY_LikeStore"))
        propertyList.Add(objectType.GetProperty("PSAPeriod2LYVar"))
        propertyList.Add(objectType.GetProperty("PSAPeriod2LYVar_LikeStore"))
        propertyList.Add(objectType.GetProperty("PSAPeriod3"))
        propertyList.Add(objectType.GetProperty("PSAPeriod3_LikeStore"))
        propertyList.Add(objectType.GetProperty("PSAPeriod3LY"))
        propertyList.Add(objectType.GetProperty("PSAPeriod3LY_LikeStore"))
        propertyList.Add(objectType.GetProperty("PSAPeriod3LYVar"))
        propertyList.Add(objectType.GetProperty("PSAPeriod3LYVar_LikeStore"))
        propertyList.Add(objectType.GetProperty("PSAPeriod4"))
        propertyList.Add(objectType.GetProperty("PSAPeriod4_LikeStore"))
        propertyList.Add(objectType.GetProperty("PSAPeriod4LY"))
        propertyList.Add(objectType.GetProperty("PSAPeriod4LY_LikeStore"))
        propertyList.Add(objectType.GetProperty("PSAPeriod4LYVar"))
        propertyList.Add(objectType.GetProperty("PSAPeriod4LYVar_LikeStore"))
        propertyList.Add(objectType.GetProperty("PSAPeriod5"))
        propertyList.Add(objectType.GetProperty("PSAPeriod5_LikeStore"))
        propertyList.Add(objectType.GetProperty("PSAPeriod5LY"))
        propertyList.Add(objectType.GetProperty("PSAPeriod5LY_LikeStore"))
        propertyList.Add(objectType.GetProperty("PSAPeriod5LYVar"))
        propertyList.Add(objectType.GetProperty("PSAPeriod5LYVar_LikeStore"))
        propertyList.Add(objectType.GetProperty("PSAPeriod6"))
        propertyList.Add(objectType.GetProperty("PSAPeriod6_LikeStore"))
        propertyList.Add(objectType.GetProperty("PSAPeriod6LY"))
        propertyList.Add(objectType.GetProperty("PSAPeriod6LY_LikeStore"))
        propertyList.Add(objectType.GetProperty("PSAPeriod6LYVar"))
        propertyList.Add(objectType.GetProperty("PSAPeriod6LYVar_LikeStore"))

        ' Nothing is cached; each call repeats the fifty-nine reflection lookups and returns a
        ' fresh collection.
        Return propertyList

    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Returns exactly what PropertyInformation returns, so the two lists cannot differ in
        ' content or order.
        Return PropertyInformation()
    End Function

#End Region 'Shared Members

End Class
End Namespace
