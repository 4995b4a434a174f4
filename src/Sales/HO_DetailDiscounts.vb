Imports System.Data
Imports System.Xml.Serialization

Namespace Sales

    ''' <summary>
    ''' Flat record for one report line: a location (Country, State, Area, Entity), its ReportLevel,
    ''' and count/value totals. Each public property name is used in four places: as a key in Items,
    ''' as a name in PropertyInformation, and as the column or key read by the DataRow and
    ''' IDictionary constructors. Adding or renaming a field means changing all four.
    ''' </summary>
    <Serializable()> _
    Public Class HO_DetailDiscounts
        Inherits MxBusinessObject

#Region "Private Variables"

        ''' <summary>
        ''' Location strings have no initializer. A record made with the parameterless constructor
        ''' therefore holds Nothing here, not String.Empty as in Empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _country As String
        ''' <summary>
        ''' State, Area and Entity follow Country in the same position in every list: the fields,
        ''' the long constructor's parameters, the DataRow and IDictionary reads, the Items keys and
        ''' PropertyInformation.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _state As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _area As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entity As String
        ''' <summary>
        ''' No initializer, so a record from the parameterless constructor starts with ReportLevel
        ''' 0, the same value Empty ends up with.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _reportLevel As Integer
        ''' <summary>
        ''' Counts are Integer and values Decimal. Each discount kind is a count/value pair, kept
        ''' side by side in every list below.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _swipeCardCount As Integer = 0
        ''' <summary>
        ''' SwipeCardCount and DrawOpenCount are counts with no Decimal partner. The 25 fields are
        ''' therefore four location strings, ReportLevel, two lone counts and nine count/value
        ''' pairs.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _drawOpenCount As Integer = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _refundCount As Integer = 0
        ''' <summary>
        ''' Decimal holds base-10 amounts exactly, so refund and discount values do not pick up
        ''' binary rounding when they are added or compared.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _refundValue As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _cateringDiscountCount As Integer = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _cateringDiscountValue As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _seniorsDiscountCount As Integer = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _seniorsDiscountValue As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _staffDiscountCount As Integer = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _staffDiscountValue As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _vIPDiscountCount As Integer = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _vIPDiscountValue As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _centreDiscountCount As Integer = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _centreDiscountValue As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _servicesDiscountCount As Integer = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _servicesDiscountValue As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _runoutDiscountCount As Integer = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _runoutDiscountValue As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _managersMealDiscountCount As Integer = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _managersMealDiscountValue As Decimal = 0
        ''' <summary>
        ''' Cache behind Items. It holds boxed copies of the field values taken when it was built,
        ''' so it must be reset to Nothing whenever any field changes, or Items will report stale
        ''' numbers.
        ''' </summary>
        Private _items As System.Collections.Generic.Dictionary(Of String, Object)
#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Overridable. PropertyInformation reflects on this type's declarations, but reading the
        ''' value through that PropertyInfo on a derived instance still runs the override by virtual
        ''' dispatch.
        ''' </summary>
        Public Overridable Property Country() As String
            Get
                ' Returns Nothing for a record from the parameterless constructor when no value
                ' has been set, so callers that call String methods on it must allow for Nothing.
                Return _country
            End Get
            Set(ByVal value As String)
                ' Any value is stored as given, Nothing and String.Empty included. There is no
                ' trimming or check.
                _country = value
                ' Clears the Items cache. Every setter in this class does the same, and a new
                ' property must too.
                _items = Nothing
            End Set
        End Property

        Public Overridable Property State() As String
            Get
                Return _state
            End Get
            Set(ByVal value As String)
                _state = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Area() As String
            Get
                Return _area
            End Get
            Set(ByVal value As String)
                _area = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Entity() As String
            Get
                Return _entity
            End Get
            Set(ByVal value As String)
                _entity = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' Any Integer is accepted, including 0 and negative numbers. No range check runs before
        ''' the field is set.
        ''' </summary>
        Public Overridable Property ReportLevel() As Integer
            Get
                Return _reportLevel
            End Get
            Set(ByVal value As Integer)
                ' The cache is cleared even when the new value equals the old one. The next Items
                ' read then rebuilds all 25 entries.
                _reportLevel = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' This is one of the two lone counts; DrawOpenCount is the other. Nothing derives either
        ''' of them from the pairs below, so each one is only what a constructor or caller stored.
        ''' </summary>
        Public Overridable Property SwipeCardCount() As Integer
            Get
                Return _swipeCardCount
            End Get
            Set(ByVal value As Integer)
                _swipeCardCount = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property DrawOpenCount() As Integer
            Get
                Return _drawOpenCount
            End Get
            Set(ByVal value As Integer)
                _drawOpenCount = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' Count and value are set independently. Nothing keeps RefundValue at zero when
        ''' RefundCount is zero, or the other way round.
        ''' </summary>
        Public Overridable Property RefundCount() As Integer
            Get
                Return _refundCount
            End Get
            Set(ByVal value As Integer)
                _refundCount = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property RefundValue() As Decimal
            Get
                Return _refundValue
            End Get
            Set(ByVal value As Decimal)
                _refundValue = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property CateringDiscountCount() As Integer
            Get
                Return _cateringDiscountCount
            End Get
            Set(ByVal value As Integer)
                _cateringDiscountCount = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property CateringDiscountValue() As Decimal
            Get
                Return _cateringDiscountValue
            End Get
            Set(ByVal value As Decimal)
                _cateringDiscountValue = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property SeniorsDiscountCount() As Integer
            Get
                Return _seniorsDiscountCount
            End Get
            Set(ByVal value As Integer)
                _seniorsDiscountCount = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property SeniorsDiscountValue() As Decimal
            Get
                Return _seniorsDiscountValue
            End Get
            Set(ByVal value As Decimal)
                _seniorsDiscountValue = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property StaffDiscountCount() As Integer
            Get
                Return _staffDiscountCount
            End Get
            Set(ByVal value As Integer)
                _staffDiscountCount = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property StaffDiscountValue() As Decimal
            Get
                Return _staffDiscountValue
            End Get
            Set(ByVal value As Decimal)
                _staffDiscountValue = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' The field is spelled _vIPDiscountCount, with a lower-case v. The Items keys, column
        ''' names and dictionary keys all use the property spelling VIPDiscountCount, so search by
        ''' that name when renaming.
        ''' </summary>
        Public Overridable Property VIPDiscountCount() As Integer
            Get
                Return _vIPDiscountCount
            End Get
            Set(ByVal value As Integer)
                _vIPDiscountCount = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property VIPDiscountValue() As Decimal
            Get
                Return _vIPDiscountValue
            End Get
            Set(ByVal value As Decimal)
                _vIPDiscountValue = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property CentreDiscountCount() As Integer
            Get
                Return _centreDiscountCount
            End Get
            Set(ByVal value As Integer)
                _centreDiscountCount = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property CentreDiscountValue() As Decimal
            Get
                Return _centreDiscountValue
            End Get
            Set(ByVal value As Decimal)
                _centreDiscountValue = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property ServicesDiscountCount() As Integer
            Get
                Return _servicesDiscountCount
            End Get
            Set(ByVal value As Integer)
                _servicesDiscountCount = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property ServicesDiscountValue() As Decimal
            Get
                Return _servicesDiscountValue
            End Get
            Set(ByVal value As Decimal)
                _servicesDiscountValue = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property RunoutDiscountCount() As Integer
            Get
                Return _runoutDiscountCount
            End Get
            Set(ByVal value As Integer)
                _runoutDiscountCount = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property RunoutDiscountValue() As Decimal
            Get
                Return _runoutDiscountValue
            End Get
            Set(ByVal value As Decimal)
                _runoutDiscountValue = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' This is the last pair in every list. A new pair placed after it must also go last in the
        ''' constructor parameters, both reading constructors, Items and PropertyInformation, so the
        ''' orders stay aligned.
        ''' </summary>
        Public Overridable Property ManagersMealDiscountCount() As Integer
            Get
                Return _managersMealDiscountCount
            End Get
            Set(ByVal value As Integer)
                _managersMealDiscountCount = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property ManagersMealDiscountValue() As Decimal
            Get
                Return _managersMealDiscountValue
            End Get
            Set(ByVal value As Decimal)
                _managersMealDiscountValue = value
                ' Clearing only sets the reference to Nothing and builds nothing. Setting many
                ' properties in a row, as Empty does, leads to a single rebuild on the next Items
                ' read.
                _items = Nothing
            End Set
        End Property

#End Region

#Region "Constructors"

        ''' <summary>
        ''' XmlSerializer needs a public parameterless constructor. Deserialization then fills the
        ''' record through the setters, and each setter clears _items along the way.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Arguments are positional, and many share a type: all counts are Integer and all values
        ''' Decimal. Two swapped counts or two swapped values compile without error. Fields are set
        ''' directly; _items is still Nothing here, so no cache reset is needed.
        ''' </summary>
        Public Sub New(ByVal country As String, ByVal state As String, ByVal area As String, ByVal entity As String, ByVal reportLevel As Integer, _
                       ByVal swipeCardCount As Integer, ByVal drawOpenCount As Integer, ByVal refundCount As Integer, ByVal refundValue As Decimal, _
                       ByVal cateringDiscountCount As Integer, ByVal cateringDiscountValue As Decimal, ByVal seniorsDiscountCount As Integer, ByVal seniorsDiscountValue As Decimal, _
                       ByVal staffDiscountCount As Integer, ByVal staffDiscountValue As Decimal, ByVal vIPDiscountCount As Integer, ByVal vIPDiscountValue As Decimal, _
                       ByVal centreDiscountCount As Integer, ByVal centreDiscountValue As Decimal, ByVal servicesDiscountCount As Integer, ByVal servicesDiscountValue As Decimal, _
                       ByVal runoutDiscountCount As Integer, ByVal runoutDiscountValue As Decimal, ByVal managersMealDiscountCount As Integer, ByVal managersMealDiscountValue As Decimal)

            ' Each parameter is assigned to the field of the same name, so the 25 arguments must
            ' come in the declared order. For example, a 3 passed in the refundValue slot is
            ' stored as 3D.
            _country = country
            _state = state
            _area = area
            _entity = entity
            _reportLevel = reportLevel
            _swipeCardCount = swipeCardCount
            _drawOpenCount = drawOpenCount
            _refundCount = refundCount
            ' This is the first Decimal parameter. An Integer argument in any Decimal slot widens
            ' without complaint, so a count passed one slot too late turns into a value.
            _refundValue = refundValue
            _cateringDiscountCount = cateringDiscountCount
            _cateringDiscountValue = cateringDiscountValue
            _seniorsDiscountCount = seniorsDiscountCount
            _seniorsDiscountValue = seniorsDiscountValue
            _staffDiscountCount = staffDiscountCount
            _staffDiscountValue = staffDiscountValue
            _vIPDiscountCount = vIPDiscountCount
            _vIPDiscountValue = vIPDiscountValue
            _centreDiscountCount = centreDiscountCount
            _centreDiscountValue = centreDiscountValue
            _servicesDiscountCount = servicesDiscountCount
            _servicesDiscountValue = servicesDiscountValue
            _runoutDiscountCount = runoutDiscountCount
            _runoutDiscountValue = runoutDiscountValue
            _managersMealDiscountCount = managersMealDiscountCount
            _managersMealDiscountValue = managersMealDiscountValue
        End Sub

        ''' <summary>
        ''' Reads each field by column name, and the names must match the property names exactly.
        ''' Location strings fall back to Nothing here but to String.Empty in the IDictionary
        ''' constructor. A record's location can therefore differ depending on how it was loaded.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            ' The column name is a string literal. A column renamed in the source query is not
            ' caught by the compiler; the third argument is the fallback handed to the helper.
            _country = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of String)(row, "Country", Nothing)
            _state = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of String)(row, "State", Nothing)
            _area = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of String)(row, "Area", Nothing)
            _entity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of String)(row, "Entity", Nothing)
            ' A Nothing fallback for an Integer is 0, the same as the count fields.
            _reportLevel = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Integer)(row, "ReportLevel", Nothing)
            _swipeCardCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Integer)(row, "SwipeCardCount", 0)
            _drawOpenCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Integer)(row, "DrawOpenCount", 0)
            _refundCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Integer)(row, "RefundCount", 0)
            ' Value columns are read as Decimal with Decimal.Zero and count columns as Integer
            ' with 0, matching each field's declared type.
            _refundValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "RefundValue", Decimal.Zero)
            _cateringDiscountCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Integer)(row, "CateringDiscountCount", 0)
            _cateringDiscountValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "CateringDiscountValue", Decimal.Zero)
            _seniorsDiscountCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Integer)(row, "SeniorsDiscountCount", 0)
            _seniorsDiscountValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "SeniorsDiscountValue", Decimal.Zero)
            _staffDiscountCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Integer)(row, "StaffDiscountCount", 0)
            _staffDiscountValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "StaffDiscountValue", Decimal.Zero)
            _vIPDiscountCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Integer)(row, "VIPDiscountCount", 0)
            _vIPDiscountValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "VIPDiscountValue", Decimal.Zero)
            _centreDiscountCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Integer)(row, "CentreDiscountCount", 0)
            _centreDiscountValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "CentreDiscountValue", Decimal.Zero)
            _servicesDiscountCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Integer)(row, "ServicesDiscountCount", 0)
            _servicesDiscountValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "ServicesDiscountValue", Decimal.Zero)
            _runoutDiscountCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Integer)(row, "RunoutDiscountCount", 0)
            _runoutDiscountValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "RunoutDiscountValue", Decimal.Zero)
            _managersMealDiscountCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Integer)(row, "ManagersMealDiscountCount", 0)
            ' Fields are assigned directly, not through the setters. _items is still Nothing at
            ' construction, so skipping the cache reset is harmless here.
            _managersMealDiscountValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "ManagersMealDiscountValue", Decimal.Zero)

        End Sub

        ''' <summary>
        ''' Keys are the property names. Location strings fall back to String.Empty here, unlike in
        ''' the DataRow constructor.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            ' The argument is a non-generic IDictionary, so whether "country" matches "Country"
            ' depends on the comparer of the dictionary passed in. A default Hashtable or
            ' Dictionary(Of String, Object) is case-sensitive.
            _country = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Country", String.Empty)
            _state = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "State", String.Empty)
            _area = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Area", String.Empty)
            _entity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
            ' The Integer fallback is passed as Nothing here and as 0 for the counts below. Both
            ' are the same value, 0, once Nothing converts to Integer.
            _reportLevel = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ReportLevel", Nothing)
            _swipeCardCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "SwipeCardCount", 0)
            _drawOpenCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "DrawOpenCount", 0)
            _refundCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "RefundCount", 0)
            _refundValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "RefundValue", Decimal.Zero)
            _cateringDiscountCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "CateringDiscountCount", 0)
            _cateringDiscountValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "CateringDiscountValue", Decimal.Zero)
            _seniorsDiscountCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "SeniorsDiscountCount", 0)
            _seniorsDiscountValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "SeniorsDiscountValue", Decimal.Zero)
            _staffDiscountCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "StaffDiscountCount", 0)
            _staffDiscountValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "StaffDiscountValue", Decimal.Zero)
            _vIPDiscountCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "VIPDiscountCount", 0)
            _vIPDiscountValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "VIPDiscountValue", Decimal.Zero)
            _centreDiscountCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "CentreDiscountCount", 0)
            _centreDiscountValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "CentreDiscountValue", Decimal.Zero)
            _servicesDiscountCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ServicesDiscountCount", 0)
            _servicesDiscountValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "ServicesDiscountValue", Decimal.Zero)
            _runoutDiscountCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "RunoutDiscountCount", 0)
            _runoutDiscountValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "RunoutDiscountValue", Decimal.Zero)
            _managersMealDiscountCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ManagersMealDiscountCount", 0)
            ' Items uses the same 25 keys this constructor reads, one for one. Another record's
            ' Items is a Dictionary(Of String, Object), which implements IDictionary, so it can be
            ' passed here.
            _managersMealDiscountValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "ManagersMealDiscountValue", Decimal.Zero)

        End Sub

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' XmlIgnore keeps this derived dictionary out of XML output. It holds no state beyond what
        ''' the fields already carry.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Built lazily, on the first read after construction or after any setter has
                ' cleared it.
                If _items Is Nothing Then
                    ' A Dictionary(Of String, Object) created without a comparer matches keys by
                    ' exact, case-sensitive string comparison. Items("country") therefore throws
                    ' KeyNotFoundException, while Items("Country") works.
                    _items = New Dictionary(Of String, Object)
                    ' Keys use the property names, in the same order as PropertyInformation.
                    ' Dictionary.Add throws on a duplicate key, so each name may appear only once.
                    _items.Add("Country", _country)
                    _items.Add("State", _state)
                    _items.Add("Area", _area)
                    _items.Add("Entity", _entity)
                    ' ReportLevel and the counts go in as boxed Integer. Code reading them back
                    ' must unbox to Integer, not Long or Decimal.
                    _items.Add("ReportLevel", _reportLevel)
                    _items.Add("SwipeCardCount", _swipeCardCount)
                    _items.Add("DrawOpenCount", _drawOpenCount)
                    _items.Add("RefundCount", _refundCount)
                    ' RefundValue is a boxed Decimal and RefundCount a boxed Integer.
                    ' DirectCast(Items("RefundValue"), Integer) throws InvalidCastException, while
                    ' CType converts.
                    _items.Add("RefundValue", _refundValue)
                    _items.Add("CateringDiscountCount", _cateringDiscountCount)
                    _items.Add("CateringDiscountValue", _cateringDiscountValue)
                    _items.Add("SeniorsDiscountCount", _seniorsDiscountCount)
                    _items.Add("SeniorsDiscountValue", _seniorsDiscountValue)
                    _items.Add("StaffDiscountCount", _staffDiscountCount)
                    _items.Add("StaffDiscountValue", _staffDiscountValue)
                    _items.Add("VIPDiscountCount", _vIPDiscountCount)
                    _items.Add("VIPDiscountValue", _vIPDiscountValue)
                    _items.Add("CentreDiscountCount", _centreDiscountCount)
                    _items.Add("CentreDiscountValue", _centreDiscountValue)
                    _items.Add("ServicesDiscountCount", _servicesDiscountCount)
                    _items.Add("ServicesDiscountValue", _servicesDiscountValue)
                    _items.Add("RunoutDiscountCount", _runoutDiscountCount)
                    _items.Add("RunoutDiscountValue", _runoutDiscountValue)
                    _items.Add("ManagersMealDiscountCount", _managersMealDiscountCount)
                    ' Twenty-five entries in all, one for each field. A field left out here is
                    ' simply absent from Items, and no error is raised.
                    _items.Add("ManagersMealDiscountValue", _managersMealDiscountValue)

                End If

                ' Returns the cached instance itself. A caller that edits it changes what later
                ' callers see until the next setter clears it, and such edits never reach the
                ' fields.
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' A single slot shared by all instances in the AppDomain. It stays Nothing until Empty is
        ''' first read.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As HO_DetailDiscounts
        ''' <summary>
        ''' Created on first use and then shared. Every caller gets the same instance, so changing a
        ''' property on it changes it for all later users of Empty.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As HO_DetailDiscounts
            Get
                If _empty Is Nothing Then
                    ' The instance is filled through the setters rather than the fields. Each
                    ' setter clears _items, which is already Nothing on a new instance, so the
                    ' clearing has no effect here.
                    Dim emptyInstance As New HO_DetailDiscounts
                    With emptyInstance
                        ' Location strings are set to String.Empty here, whereas a record from the
                        ' parameterless constructor keeps Nothing.
                        .Country = String.Empty
                        .State = String.Empty
                        .Area = String.Empty
                        .Entity = String.Empty
                        ' Nothing assigned to an Integer is 0.
                        .ReportLevel = Nothing
                        ' The counts and values already hold 0 from their field initializers, so
                        ' these lines leave the numbers unchanged. Only the four string
                        ' assignments above change the new record.
                        .SwipeCardCount = 0
                        .DrawOpenCount = 0
                        .RefundCount = 0
                        .RefundValue = Decimal.Zero
                        .CateringDiscountCount = 0
                        .CateringDiscountValue = Decimal.Zero
                        .SeniorsDiscountCount = 0
                        .SeniorsDiscountValue = Decimal.Zero
                        .StaffDiscountCount = 0
                        .StaffDiscountValue = Decimal.Zero
                        .VIPDiscountCount = 0
                        .VIPDiscountValue = Decimal.Zero
                        .CentreDiscountCount = 0
                        .CentreDiscountValue = Decimal.Zero
                        .ServicesDiscountCount = 0
                        .ServicesDiscountValue = Decimal.Zero
                        .RunoutDiscountCount = 0
                        .RunoutDiscountValue = Decimal.Zero
                        .ManagersMealDiscountCount = 0
                        .ManagersMealDiscountValue = Decimal.Zero

                    End With
                    ' The field is assigned only after every property is set, so the With block
                    ' runs once per AppDomain while _empty stays set.
                    _empty = emptyInstance
                End If
                ' Later reads skip the build and return the same reference, whatever has been done
                ' to it since.
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Looks up each property by name on this exact type, so properties added only in a derived
        ''' class are not included.
        ''' </summary>
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            ' A new collection is created on each call, so one caller's changes to it do not reach
            ' another caller's list.
            Dim result As New RENVATEC.Utilities.PropertyInfoCollection
            ' Shared methods have no Me, so the type is fixed with GetType rather than taken from
            ' an instance. A derived class calling this still gets this class's properties.
            Dim t As System.Type = GetType(HO_DetailDiscounts)
            ' Type.GetProperty returns Nothing for a name that does not exist. A renamed property
            ' therefore leaves a Nothing entry here instead of failing at compile time. Keep the
            ' order in step with Items.
            result.Add(t.GetProperty("Country"))
            ' GetProperty with only a name searches public instance and static properties. It
            ' throws AmbiguousMatchException if two properties share a name, for example through
            ' overloaded parameterized properties.
            result.Add(t.GetProperty("State"))
            result.Add(t.GetProperty("Area"))
            result.Add(t.GetProperty("Entity"))
            result.Add(t.GetProperty("ReportLevel"))
            result.Add(t.GetProperty("SwipeCardCount"))
            result.Add(t.GetProperty("DrawOpenCount"))
            result.Add(t.GetProperty("RefundCount"))
            result.Add(t.GetProperty("RefundValue"))
            result.Add(t.GetProperty("CateringDiscountCount"))
            result.Add(t.GetProperty("CateringDiscountValue"))
            result.Add(t.GetProperty("SeniorsDiscountCount"))
            result.Add(t.GetProperty("SeniorsDiscountValue"))
            result.Add(t.GetProperty("StaffDiscountCount"))
            result.Add(t.GetProperty("StaffDiscountValue"))
            result.Add(t.GetProperty("VIPDiscountCount"))
            result.Add(t.GetProperty("VIPDiscountValue"))
            result.Add(t.GetProperty("CentreDiscountCount"))
            result.Add(t.GetProperty("CentreDiscountValue"))
            result.Add(t.GetProperty("ServicesDiscountCount"))
            result.Add(t.GetProperty("ServicesDiscountValue"))
            result.Add(t.GetProperty("RunoutDiscountCount"))
            result.Add(t.GetProperty("RunoutDiscountValue"))
            result.Add(t.GetProperty("ManagersMealDiscountCount"))
            result.Add(t.GetProperty("ManagersMealDiscountValue"))
            ' Reflection runs on every call and nothing is cached, so callers that need the list
            ' often have to keep their own copy.
            Return result
        End Function

        ''' <summary>
        ''' Property list for reader columns. It is the same list as PropertyInformation, so changes
        ''' there change the reader too.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            ' Each call rebuilds the list by reflection through PropertyInformation, so reader and
            ' object columns always come in the same order.
            Return PropertyInformation()
        End Function

#End Region

    End Class
End Namespace
