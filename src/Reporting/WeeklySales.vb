' Holds one row of a weekly sales and pay report: ordering and format numbers, a description and
' total, a quantity, an AM and a PM string for each day from Wednesday through Tuesday, a shift
' identifier, pay, overtime and minimum amounts, tips and a day description. An instance is filled
' from the current row of a data reader, from a dictionary keyed by the same column names, or from
' the all-values constructor. Every property setter clears the cached Items dictionary and raises
' a change notification, so Items is rebuilt lazily on its next read. PropertyInformation lists
' the same properties by name, in the same order the column names and Items keys use.
Namespace Reporting
''' <summary>
''' Serializable lets the private fields, including the cached _items dictionary, travel with binary
''' serialization; the shared _empty instance belongs to the type, not to any object's serialized
''' state.
''' </summary>
<Serializable()> _
Public Class WeeklySales
    Inherits Common.Domain.EntityBase

#Region "Constructors"
    ''' <summary>
    ''' Leaves every field at its language default: 0 for the numbers and Nothing for every string.
    ''' This differs from the dictionary constructor and Empty, where most day strings become
    ''' String.Empty.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Copies each argument straight into its field without going through the property setters, so
    ''' no change notifications are raised, and the Items cache, still Nothing on a new object, is
    ''' built on first read. Arguments are matched by position, and many share a type (String for
    ''' all fourteen day slots, Double for the seven pay and tips values), so two swapped arguments
    ''' still compile.
    ''' </summary>
    Public Sub New(ByVal entityID As Long, ByVal groupID As Integer, ByVal order As Integer, ByVal sectionOrder As Integer, ByVal format As Integer, ByVal showQuantity As Integer, ByVal description As String, ByVal total As String, ByVal quantity As Integer, ByVal wedAM As String, ByVal wedPM As String, ByVal thuAM As String, ByVal thuPM As String, ByVal friAM As String, ByVal friPM As String, ByVal satAM As String, ByVal satPM As String, ByVal sunAM As String, ByVal sunPM As String, ByVal monAM As String, ByVal monPM As String, ByVal tueAM As String, ByVal tuePM As String, ByVal mXDayShiftID As Long, ByVal totalPay As Double, ByVal overTimePay As Double, ByVal totalOverTimePay As Double, ByVal minTotalPay As Double, ByVal minOverTimePay As Double, ByVal minTotalOverTimePay As Double, ByVal totalTips As Double, ByVal dayDescription As String)
        _entityID = entityID
        _groupID = groupID
        _order = order
        _sectionOrder = sectionOrder
        _format = format
        _showQuantity = showQuantity
        _description = description
        _total = total
        _quantity = quantity
        ' Day slots run Wednesday through Tuesday, AM before PM, the same order used by the reader
        ' and dictionary keys, Items and PropertyInformation.
        _wedAM = wedAM
        _wedPM = wedPM
        _thuAM = thuAM
        _thuPM = thuPM
        _friAM = friAM
        _friPM = friPM
        _satAM = satAM
        _satPM = satPM
        _sunAM = sunAM
        _sunPM = sunPM
        _monAM = monAM
        _monPM = monPM
        _tueAM = tueAM
        _tuePM = tuePM
        _mXDayShiftID = mXDayShiftID
        _totalPay = totalPay
        _overTimePay = overTimePay
        _totalOverTimePay = totalOverTimePay
        _minTotalPay = minTotalPay
        _minOverTimePay = minOverTimePay
        _minTotalOverTimePay = minTotalOverTimePay
        _totalTips = totalTips
        _dayDescription = dayDescription
    End Sub
    ''' <summary>
    ''' Convenience overload that always closes the reader after filling one object, so it suits a
    ''' reader returning a single record; for a multi-row reader use the overload with
    ''' closeAfterRead set to False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Reads the row the reader is currently positioned on; nothing here calls Read, so the caller
    ''' must already have advanced it. Columns are looked up by name, so the query must return these
    ''' exact column names. Nothing as the last argument means 0 for the Integer, Long and Double
    ''' fields and a null reference for the strings.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' EntityID and MXDayShiftID are the only Long fields; the other ordering values and the
        ' quantity are Integer.
        _entityID = Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Nothing)
        _groupID = Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "GroupID", Nothing)
        _order = Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "Order", Nothing)
        _sectionOrder = Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "SectionOrder", Nothing)
        _format = Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "Format", Nothing)
        _showQuantity = Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "ShowQuantity", Nothing)
        _description = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _total = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Total", Nothing)
        _quantity = Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "Quantity", Nothing)
        ' Unlike the dictionary constructor, every string here, including each day slot, passes
        ' Nothing as its last argument.
        _wedAM = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "WedAM", Nothing)
        _wedPM = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "WedPM", Nothing)
        _thuAM = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ThuAM", Nothing)
        _thuPM = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ThuPM", Nothing)
        _friAM = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "FriAM", Nothing)
        _friPM = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "FriPM", Nothing)
        _satAM = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "SatAM", Nothing)
        _satPM = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "SatPM", Nothing)
        _sunAM = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "SunAM", Nothing)
        _sunPM = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "SunPM", Nothing)
        _monAM = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "MonAM", Nothing)
        _monPM = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "MonPM", Nothing)
        _tueAM = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "TueAM", Nothing)
        _tuePM = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "TuePM", Nothing)
        _mXDayShiftID = Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "MXDayShiftID", Nothing)
        ' Pay, overtime, minimum and tips amounts are stored as Double, so sums built from them
        ' carry binary rounding; for example 0.1 + 0.2 gives 0.30000000000000004 rather than 0.3.
        _totalPay = Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "TotalPay", Nothing)
        _overTimePay = Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "OverTimePay", Nothing)
        _totalOverTimePay = Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "TotalOverTimePay", Nothing)
        _minTotalPay = Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "MinTotalPay", Nothing)
        _minOverTimePay = Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "MinOverTimePay", Nothing)
        _minTotalOverTimePay = Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "MinTotalOverTimePay", Nothing)
        _totalTips = Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "TotalTips", Nothing)
        _dayDescription = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "DayDescription", Nothing)
        ' Closing happens only after every column is read; with closeAfterRead False the caller
        ' keeps ownership of the reader and can call Read again to build the next row's object.
        If closeAfterRead = True Then reader.Close()
    End Sub
    ''' <summary>
    ''' Builds the object from a dictionary keyed by the same names the reader constructor looks up,
    ''' which are also the keys Items produces. Setters are bypassed here too, so no change
    ''' notifications fire.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _entityID = Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Nothing)
        _groupID = Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "GroupID", Nothing)
        _order = Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Order", Nothing)
        _sectionOrder = Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "SectionOrder", Nothing)
        _format = Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Format", Nothing)
        _showQuantity = Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ShowQuantity", Nothing)
        ' Description and most day slots pass String.Empty as the last argument, whereas Total,
        ' SatAM, TuePM and DayDescription pass Nothing; the Empty property repeats exactly this
        ' split, so the two stay in step only if both are edited together.
        _description = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _total = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Total", Nothing)
        _quantity = Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Quantity", Nothing)
        _wedAM = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "WedAM", String.Empty)
        _wedPM = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "WedPM", String.Empty)
        _thuAM = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ThuAM", String.Empty)
        _thuPM = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ThuPM", String.Empty)
        _friAM = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FriAM", String.Empty)
        _friPM = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FriPM", String.Empty)
        ' SatAM passes Nothing while SatPM beside it passes String.Empty, so code reading the day
        ' slots may meet either a null reference or an empty string.
        _satAM = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SatAM", Nothing)
        _satPM = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SatPM", String.Empty)
        _sunAM = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SunAM", String.Empty)
        _sunPM = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SunPM", String.Empty)
        _monAM = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "MonAM", String.Empty)
        _monPM = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "MonPM", String.Empty)
        _tueAM = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TueAM", String.Empty)
        ' TuePM likewise passes Nothing, unlike TueAM just above it.
        _tuePM = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TuePM", Nothing)
        _mXDayShiftID = Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "MXDayShiftID", Nothing)
        _totalPay = Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TotalPay", Nothing)
        _overTimePay = Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "OverTimePay", Nothing)
        _totalOverTimePay = Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TotalOverTimePay", Nothing)
        _minTotalPay = Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MinTotalPay", Nothing)
        _minOverTimePay = Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MinOverTimePay", Nothing)
        _minTotalOverTimePay = Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MinTotalOverTimePay", Nothing)
        _totalTips = Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TotalTips", Nothing)
        _dayDescription = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DayDescription", Nothing)
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' XmlIgnore keeps XmlSerializer from writing this computed dictionary; the same values already
    ''' appear through the individual public properties.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Lazily builds a name-to-value map of all 32 fields and caches it until a setter sets
            ' _items back to Nothing.
            If _items Is Nothing Then
                ' Numeric fields are boxed into Object as they are added, so the map holds copies;
                ' writing into the returned dictionary does not change the fields, and any such
                ' write is lost when a setter forces a rebuild.
                _items = New Generic.Dictionary(Of String, Object)
                ' Keys use the same names the reader and dictionary constructors look up.
                ' Dictionary.Add throws on a duplicate key, so each name may appear only once in
                ' this list.
                _items.Add("EntityID", _entityID)
                _items.Add("GroupID", _groupID)
                _items.Add("Order", _order)
                _items.Add("SectionOrder", _sectionOrder)
                _items.Add("Format", _format)
                _items.Add("ShowQuantity", _showQuantity)
                _items.Add("Description", _description)
                _items.Add("Total", _total)
                _items.Add("Quantity", _quantity)
                _items.Add("WedAM", _wedAM)
                _items.Add("WedPM", _wedPM)
                _items.Add("ThuAM", _thuAM)
                _items.Add("ThuPM", _thuPM)
                _items.Add("FriAM", _friAM)
                _items.Add("FriPM", _friPM)
                _items.Add("SatAM", _satAM)
                _items.Add("SatPM", _satPM)
                _items.Add("SunAM", _sunAM)
                _items.Add("SunPM", _sunPM)
                _items.Add("MonAM", _monAM)
                _items.Add("MonPM", _monPM)
                _items.Add("TueAM", _tueAM)
                _items.Add("TuePM", _tuePM)
                _items.Add("MXDayShiftID", _mXDayShiftID)
                _items.Add("TotalPay", _totalPay)
                _items.Add("OverTimePay", _overTimePay)
                _items.Add("TotalOverTimePay", _totalOverTimePay)
                _items.Add("MinTotalPay", _minTotalPay)
                _items.Add("MinOverTimePay", _minOverTimePay)
                _items.Add("MinTotalOverTimePay", _minTotalOverTimePay)
                _items.Add("TotalTips", _totalTips)
                _items.Add("DayDescription", _dayDescription)
            End If
            ' Returns the cached dictionary itself, so two reads with no value change between them
            ' give the same dictionary object.
            Return _items
        End Get
    End Property
#End Region

#Region "Shared Members"
    ''' <summary>
    ''' Shared placeholder with zero numbers and empty or null strings, built once on first access
    ''' and then returned to every caller.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As WeeklySales
        Get
            If _empty Is Nothing Then
                ' Values are assigned through the property setters, so each one that differs from
                ' the field default raises a change notification on this new object and clears
                ' _items; assigning 0 to a numeric field already 0, or Nothing to a string already
                ' Nothing, is skipped by the equality checks.
                Dim emptyInstance As New WeeklySales
                With emptyInstance
                    .EntityID = 0
                    .GroupID = 0
                    .Order = 0
                    .SectionOrder = 0
                    .Format = 0
                    .ShowQuantity = 0
                    ' String.Empty differs from the initial Nothing under String.Equals, so this
                    ' assignment does take effect and raises a notification.
                    .Description = String.Empty
                    ' Total, SatAM, TuePM and DayDescription stay Nothing, matching the dictionary
                    ' constructor's defaults for those keys.
                    .Total = Nothing
                    .Quantity = 0
                    .WedAM = String.Empty
                    .WedPM = String.Empty
                    .ThuAM = String.Empty
                    .ThuPM = String.Empty
                    .FriAM = String.Empty
                    .FriPM = String.Empty
                    .SatAM = Nothing
                    .SatPM = String.Empty
                    .SunAM = String.Empty
                    .SunPM = String.Empty
                    .MonAM = String.Empty
                    .MonPM = String.Empty
                    .TueAM = String.Empty
                    .TuePM = Nothing
                    .MXDayShiftID = 0
                    .TotalPay = 0
                    .OverTimePay = 0
                    .TotalOverTimePay = 0
                    .MinTotalPay = 0
                    .MinOverTimePay = 0
                    .MinTotalOverTimePay = 0
                    .TotalTips = 0
                    .DayDescription = Nothing
                End With
                ' The shared field is set only after every value is in place; since this one
                ' object is then returned to every later caller, a change made through its setters
                ' is visible to all users of Empty.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region

#Region "Properties"
    ''' <summary>
    ''' Cache behind the Items property; Nothing means it must be rebuilt on the next read. Every
    ''' setter resets it whenever a value actually changes.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)

    ''' <summary>
    ''' DebuggerBrowsable Never hides the backing fields from debugger variable windows, so only the
    ''' public properties appear there.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _groupID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _order As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sectionOrder As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _format As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _showQuantity As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _total As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _quantity As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _wedAM As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _wedPM As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _thuAM As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _thuPM As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _friAM As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _friPM As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _satAM As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _satPM As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sunAM As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sunPM As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _monAM As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _monPM As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _tueAM As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _tuePM As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mXDayShiftID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _totalPay As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _overTimePay As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _totalOverTimePay As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _minTotalPay As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _minOverTimePay As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _minTotalOverTimePay As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _totalTips As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dayDescription As String
    ''' <summary>
    ''' Holds the single instance handed out by Empty; being Shared, it is created at most once per
    ''' application domain rather than once per object.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As WeeklySales

    ''' <summary>
    ''' Every setter follows the same steps: compare, store, drop the Items cache, then raise a
    ''' change notification, all only when the value differs. Assigning the same value twice
    ''' therefore raises one notification, not two.
    ''' </summary>
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            ' Integer and Long values compare with =, so any different number counts as a change.
            If Not _entityID = value Then
                _entityID = value
                _items = Nothing
                ' OnPropertyChanged is inherited from the base entity type; the text passed is the
                ' same as the property name and as the Items key.
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property
    Public Overridable Property GroupID() As Integer
        Get
            Return _groupID
        End Get
        Set(ByVal value As Integer)
            If Not _groupID = value Then
                _groupID = value
                _items = Nothing
                OnPropertyChanged("GroupID")
            End If
        End Set
    End Property
    Public Overridable Property Order() As Integer
        Get
            Return _order
        End Get
        Set(ByVal value As Integer)
            If Not _order = value Then
                _order = value
                _items = Nothing
                OnPropertyChanged("Order")
            End If
        End Set
    End Property
    Public Overridable Property SectionOrder() As Integer
        Get
            Return _sectionOrder
        End Get
        Set(ByVal value As Integer)
            If Not _sectionOrder = value Then
                _sectionOrder = value
                _items = Nothing
                OnPropertyChanged("SectionOrder")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Format holds whatever number it is given; no code in this class reads it or restricts its
    ''' range.
    ''' </summary>
    Public Overridable Property Format() As Integer
        Get
            Return _format
        End Get
        Set(ByVal value As Integer)
            If Not _format = value Then
                _format = value
                _items = Nothing
                OnPropertyChanged("Format")
            End If
        End Set
    End Property
    ''' <summary>
    ''' ShowQuantity is an Integer, not a Boolean; this class stores any number given and attaches
    ''' no meaning to particular values.
    ''' </summary>
    Public Overridable Property ShowQuantity() As Integer
        Get
            Return _showQuantity
        End Get
        Set(ByVal value As Integer)
            If Not _showQuantity = value Then
                _showQuantity = value
                _items = Nothing
                OnPropertyChanged("ShowQuantity")
            End If
        End Set
    End Property
    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            ' The shared String.Equals accepts Nothing on either side and compares ordinally and
            ' case-sensitively, so Nothing to String.Empty counts as a change, and so does "abc"
            ' to "ABC".
            If Not String.Equals(_description, value) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property
    Public Overridable Property Total() As String
        Get
            Return _total
        End Get
        Set(ByVal value As String)
            If Not String.Equals(_total, value) Then
                _total = value
                _items = Nothing
                OnPropertyChanged("Total")
            End If
        End Set
    End Property
    Public Overridable Property Quantity() As Integer
        Get
            Return _quantity
        End Get
        Set(ByVal value As Integer)
            If Not _quantity = value Then
                _quantity = value
                _items = Nothing
                OnPropertyChanged("Quantity")
            End If
        End Set
    End Property
    Public Overridable Property WedAM() As String
        Get
            Return _wedAM
        End Get
        Set(ByVal value As String)
            If Not String.Equals(_wedAM, value) Then
                _wedAM = value
                _items = Nothing
                OnPropertyChanged("WedAM")
            End If
        End Set
    End Property
    Public Overridable Property WedPM() As String
        Get
            Return _wedPM
        End Get
        Set(ByVal value As String)
            If Not String.Equals(_wedPM, value) Then
                _wedPM = value
                _items = Nothing
                OnPropertyChanged("WedPM")
            End If
        End Set
    End Property
    Public Overridable Property ThuAM() As String
        Get
            Return _thuAM
        End Get
        Set(ByVal value As String)
            If Not String.Equals(_thuAM, value) Then
                _thuAM = value
                _items = Nothing
                OnPropertyChanged("ThuAM")
            End If
        End Set
    End Property
    Public Overridable Property ThuPM() As String
        Get
            Return _thuPM
        End Get
        Set(ByVal value As String)
            If Not String.Equals(_thuPM, value) Then
                _thuPM = value
                _items = Nothing
                OnPropertyChanged("ThuPM")
            End If
        End Set
    End Property
    Public Overridable Property FriAM() As String
        Get
            Return _friAM
        End Get
        Set(ByVal value As String)
            If Not String.Equals(_friAM, value) Then
                _friAM = value
                _items = Nothing
                OnPropertyChanged("FriAM")
            End If
        End Set
    End Property
    Public Overridable Property FriPM() As String
        Get
            Return _friPM
        End Get
        Set(ByVal value As String)
            If Not String.Equals(_friPM, value) Then
                _friPM = value
                _items = Nothing
                OnPropertyChanged("FriPM")
            End If
        End Set
    End Property
    Public Overridable Property SatAM() As String
        Get
            Return _satAM
        End Get
        Set(ByVal value As String)
            If Not String.Equals(_satAM, value) Then
                _satAM = value
                _items = Nothing
                OnPropertyChanged("SatAM")
            End If
        End Set
    End Property
    Public Overridable Property SatPM() As String
        Get
            Return _satPM
        End Get
        Set(ByVal value As String)
            If Not String.Equals(_satPM, value) Then
                _satPM = value
                _items = Nothing
                OnPropertyChanged("SatPM")
            End If
        End Set
    End Property
    Public Overridable Property SunAM() As String
        Get
            Return _sunAM
        End Get
        Set(ByVal value As String)
            If Not String.Equals(_sunAM, value) Then
                _sunAM = value
                _items = Nothing
                OnPropertyChanged("SunAM")
            End If
        End Set
    End Property
    Public Overridable Property SunPM() As String
        Get
            Return _sunPM
        End Get
        Set(ByVal value As String)
            If Not String.Equals(_sunPM, value) Then
                _sunPM = value
                _items = Nothing
                OnPropertyChanged("SunPM")
            End If
        End Set
    End Property
    Public Overridable Property MonAM() As String
        Get
            Return _monAM
        End Get
        Set(ByVal value As String)
            If Not String.Equals(_monAM, value) Then
                _monAM = value
                _items = Nothing
                OnPropertyChanged("MonAM")
            End If
        End Set
    End Property
    Public Overridable Property MonPM() As String
        Get
            Return _monPM
        End Get
        Set(ByVal value As String)
            If Not String.Equals(_monPM, value) Then
                _monPM = value
                _items = Nothing
                OnPropertyChanged("MonPM")
            End If
        End Set
    End Property
    Public Overridable Property TueAM() As String
        Get
            Return _tueAM
        End Get
        Set(ByVal value As String)
            If Not String.Equals(_tueAM, value) Then
                _tueAM = value
                _items = Nothing
                OnPropertyChanged("TueAM")
            End If
        End Set
    End Property
    Public Overridable Property TuePM() As String
        Get
            Return _tuePM
        End Get
        Set(ByVal value As String)
            If Not String.Equals(_tuePM, value) Then
                _tuePM = value
                _items = Nothing
                OnPropertyChanged("TuePM")
            End If
        End Set
    End Property
    ''' <summary>
    ''' MXDayShiftID defaults to 0 in every construction path except the full constructor, where the
    ''' caller supplies it.
    ''' </summary>
    Public Overridable Property MXDayShiftID() As Long
        Get
            Return _mXDayShiftID
        End Get
        Set(ByVal value As Long)
            If Not _mXDayShiftID = value Then
                _mXDayShiftID = value
                _items = Nothing
                OnPropertyChanged("MXDayShiftID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Pay, overtime and tips values are stored as given; no property checks that a minimum stays
    ''' below its total or that an amount is non-negative.
    ''' </summary>
    Public Overridable Property TotalPay() As Double
        Get
            Return _totalPay
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN, unlike the = operator, so assigning NaN to
            ' a field already holding NaN raises no notification; 0.0 and -0.0 compare equal, so
            ' switching between them is not reported either.
            If Not _totalPay.Equals(value) Then
                _totalPay = value
                _items = Nothing
                OnPropertyChanged("TotalPay")
            End If
        End Set
    End Property
    Public Overridable Property OverTimePay() As Double
        Get
            Return _overTimePay
        End Get
        Set(ByVal value As Double)
            If Not _overTimePay.Equals(value) Then
                _overTimePay = value
                _items = Nothing
                OnPropertyChanged("OverTimePay")
            End If
        End Set
    End Property
    Public Overridable Property TotalOverTimePay() As Double
        Get
            Return _totalOverTimePay
        End Get
        Set(ByVal value As Double)
            If Not _totalOverTimePay.Equals(value) Then
                _totalOverTimePay = value
                _items = Nothing
                OnPropertyChanged("TotalOverTimePay")
            End If
        End Set
    End Property
    Public Overridable Property MinTotalPay() As Double
        Get
            Return _minTotalPay
        End Get
        Set(ByVal value As Double)
            If Not _minTotalPay.Equals(value) Then
                _minTotalPay = value
                _items = Nothing
                OnPropertyChanged("MinTotalPay")
            End If
        End Set
    End Property
    Public Overridable Property MinOverTimePay() As Double
        Get
            Return _minOverTimePay
        End Get
        Set(ByVal value As Double)
            If Not _minOverTimePay.Equals(value) Then
                _minOverTimePay = value
                _items = Nothing
                OnPropertyChanged("MinOverTimePay")
            End If
        End Set
    End Property
    Public Overridable Property MinTotalOverTimePay() As Double
        Get
            Return _minTotalOverTimePay
        End Get
        Set(ByVal value As Double)
            If Not _minTotalOverTimePay.Equals(value) Then
                _minTotalOverTimePay = value
                _items = Nothing
                OnPropertyChanged("MinTotalOverTimePay")
            End If
        End Set
    End Property
    Public Overridable Property TotalTips() As Double
        Get
            Return _totalTips
        End Get
        Set(ByVal value As Double)
            If Not _totalTips.Equals(value) Then
                _totalTips = value
                _items = Nothing
                OnPropertyChanged("TotalTips")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Because the constructors, Items, Empty and PropertyInformation each list the members one by
    ''' one, a new property appears in none of them unless it is added to each by hand.
    ''' </summary>
    Public Overridable Property DayDescription() As String
        Get
            Return _dayDescription
        End Get
        Set(ByVal value As String)
            If Not String.Equals(_dayDescription, value) Then
                _dayDescription = value
                _items = Nothing
                OnPropertyChanged("DayDescription")
            End If
        End Set
    End Property
#End Region

#Region "Metadata"
    ''' <summary>
    ''' Builds a fresh list on every call holding reflection data for the 32 public properties, in
    ''' the same order as the Items keys. Shadows hides the base type's member of the same name, so
    ''' a call made through the base type's name reaches the base version, not this one.
    ''' </summary>
    Public Shared Shadows Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim properties As New RENVATEC.Utilities.PropertyInfoCollection
        ' The type is fixed here rather than taken from the instance, so a class derived from this
        ' one gets only these properties unless it shadows the method itself.
        Dim entityType As Type = GetType(WeeklySales)
        ' GetProperty matches the name exactly and case-sensitively and returns Nothing when no
        ' public property has that name, so a renamed property leaves a Nothing entry here unless
        ' this string is updated too.
        properties.Add(entityType.GetProperty("EntityID"))
        properties.Add(entityType.GetProperty("GroupID"))
        properties.Add(entityType.GetProperty("Order"))
        properties.Add(entityType.GetProperty("SectionOrder"))
        properties.Add(entityType.GetProperty("Format"))
        properties.Add(entityType.GetProperty("ShowQuantity"))
        properties.Add(entityType.GetProperty("Description"))
        properties.Add(entityType.GetProperty("Total"))
        properties.Add(entityType.GetProperty("Quantity"))
        properties.Add(entityType.GetProperty("WedAM"))
        properties.Add(entityType.GetProperty("WedPM"))
        properties.Add(entityType.GetProperty("ThuAM"))
        properties.Add(entityType.GetProperty("ThuPM"))
        properties.Add(entityType.GetProperty("FriAM"))
        properties.Add(entityType.GetProperty("FriPM"))
        properties.Add(entityType.GetProperty("SatAM"))
        properties.Add(entityType.GetProperty("SatPM"))
        properties.Add(entityType.GetProperty("SunAM"))
        properties.Add(entityType.GetProperty("SunPM"))
        properties.Add(entityType.GetProperty("MonAM"))
        properties.Add(entityType.GetProperty("MonPM"))
        properties.Add(entityType.GetProperty("TueAM"))
        properties.Add(entityType.GetProperty("TuePM"))
        properties.Add(entityType.GetProperty("MXDayShiftID"))
        properties.Add(entityType.GetProperty("TotalPay"))
        properties.Add(entityType.GetProperty("OverTimePay"))
        properties.Add(entityType.GetProperty("TotalOverTimePay"))
        properties.Add(entityType.GetProperty("MinTotalPay"))
        properties.Add(entityType.GetProperty("MinOverTimePay"))
        properties.Add(entityType.GetProperty("MinTotalOverTimePay"))
        properties.Add(entityType.GetProperty("TotalTips"))
        properties.Add(entityType.GetProperty("DayDescription"))
        ' Each caller receives its own new list, so changing it does not affect later calls.
        Return properties
    End Function
    ''' <summary>
    ''' Returns the same property list as PropertyInformation, so the column set described for
    ''' readers is exactly the full property set; the reader constructor does look up every one of
    ''' these names.
    ''' </summary>
    Public Shared Shadows Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region
End Class
End Namespace
