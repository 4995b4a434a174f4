' Holds one group record as an entity with twenty-five typed fields, built from explicit
' arguments, from an IDataReader row or from an IDictionary keyed by column name. Each property
' setter writes its field only when the value really differs. It then drops the cached Items
' dictionary and calls OnPropertyChanged with the property's name, so Items is rebuilt from
' current field values the next time it is read. The reader and dictionary constructors fill the
' fields directly, passing MinValue as the fallback for numeric columns, which is also what the
' shared Empty instance holds. PropertyInformation exposes the same twenty-five properties by
' reflection, in the same order as the Items keys.
Imports System.Collections
Imports System.Collections.Generic
Imports System.Data
Imports System.Reflection
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities


''' <summary>
''' Represents the Group table
''' </summary>
<Serializable()> _
Public Class Group
    Inherits EntityBase


#Region " Properties "
    ''' <summary>
    ''' Backing field for GroupID, hidden from the debugger so only the property shows there. Every
    ''' backing field below follows this pattern, and the constructors write each one directly,
    ''' bypassing the setter.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _groupID As Int64
    ''' <summary>
    ''' This property is Overridable, so a derived class may replace its getter and setter; the
    ''' cache reset and notification below happen in an override only if it calls the base.
    ''' </summary>
    Public Overridable Property GroupID() As Int64
        Get
            Return _groupID
        End Get
        Set(ByVal value As Int64)
            ' Compares by value, so assigning the same ID again does nothing: no notification is
            ' raised and the cached Items dictionary survives.
            If Not _groupID = value Then
                _groupID = value
                ' Clearing the cache keeps Items consistent; without this, Items would keep
                ' returning the old boxed GroupID captured when the dictionary was built.
                _items = Nothing
                ' Raised after both the field and the cache are updated, so a handler that reads
                ' GroupID or Items sees the new value. The name is a literal string and must be
                ' kept in step if the property is renamed.
                OnPropertyChanged("GroupID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _groupName As String
    Public Overridable Property GroupName() As String
        Get
            Return _groupName
        End Get
        Set(ByVal value As String)
            ' The three clauses cover null to value, value to a different value, and value to
            ' null. Their order matters: when _groupName is Nothing and value is not, the first
            ' clause is true and OrElse stops before _groupName.Equals would be called on Nothing.
            ' String.Equals is ordinal and case-sensitive, so changing "sales" to "Sales" counts
            ' as a change, while Nothing to Nothing or "A" to "A" leaves everything untouched.
            If (_groupName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _groupName.Equals(value)) OrElse (value Is Nothing AndAlso _groupName IsNot Nothing) Then
                _groupName = value
                _items = Nothing
                OnPropertyChanged("GroupName")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            ' Uses the same null-aware test as GroupName. An empty string and Nothing count as
            ' different, so setting Description from Nothing to String.Empty raises a notification
            ' and clears Items.
            If (_description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _specialCode As Int32
    ''' <summary>
    ''' Unlike most numeric properties this one is Int32, so its sentinel in the reader, dictionary
    ''' and Empty paths is Int32.MinValue rather than Int64.MinValue.
    ''' </summary>
    Public Overridable Property SpecialCode() As Int32
        Get
            Return _specialCode
        End Get
        Set(ByVal value As Int32)
            If Not _specialCode = value Then
                _specialCode = value
                _items = Nothing
                OnPropertyChanged("SpecialCode")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _usage1 As Int64
    ''' <summary>
    ''' Usage1 through Usage11 share identical change-checked setters. Each one only sets Items back
    ''' to Nothing, so setting all eleven in a row builds no dictionary until Items is next read.
    ''' </summary>
    Public Overridable Property Usage1() As Int64
        Get
            Return _usage1
        End Get
        Set(ByVal value As Int64)
            If Not _usage1 = value Then
                _usage1 = value
                _items = Nothing
                OnPropertyChanged("Usage1")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _usage2 As Int64
    Public Overridable Property Usage2() As Int64
        Get
            Return _usage2
        End Get
        Set(ByVal value As Int64)
            If Not _usage2 = value Then
                _usage2 = value
                _items = Nothing
                OnPropertyChanged("Usage2")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _usage3 As Int64
    Public Overridable Property Usage3() As Int64
        Get
            Return _usage3
        End Get
        Set(ByVal value As Int64)
            If Not _usage3 = value Then
                _usage3 = value
                _items = Nothing
                OnPropertyChanged("Usage3")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _usage4 As Int64
    Public Overridable Property Usage4() As Int64
        Get
            Return _usage4
        End Get
        Set(ByVal value As Int64)
            If Not _usage4 = value Then
                _usage4 = value
                _items = Nothing
                OnPropertyChanged("Usage4")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _usage5 As Int64
    Public Overridable Property Usage5() As Int64
        Get
            Return _usage5
        End Get
        Set(ByVal value As Int64)
            If Not _usage5 = value Then
                _usage5 = value
                _items = Nothing
                OnPropertyChanged("Usage5")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _usage6 As Int64
    Public Overridable Property Usage6() As Int64
        Get
            Return _usage6
        End Get
        Set(ByVal value As Int64)
            If Not _usage6 = value Then
                _usage6 = value
                _items = Nothing
                OnPropertyChanged("Usage6")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _usage7 As Int64
    Public Overridable Property Usage7() As Int64
        Get
            Return _usage7
        End Get
        Set(ByVal value As Int64)
            If Not _usage7 = value Then
                _usage7 = value
                _items = Nothing
                OnPropertyChanged("Usage7")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _usage8 As Int64
    Public Overridable Property Usage8() As Int64
        Get
            Return _usage8
        End Get
        Set(ByVal value As Int64)
            If Not _usage8 = value Then
                _usage8 = value
                _items = Nothing
                OnPropertyChanged("Usage8")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _usage9 As Int64
    Public Overridable Property Usage9() As Int64
        Get
            Return _usage9
        End Get
        Set(ByVal value As Int64)
            If Not _usage9 = value Then
                _usage9 = value
                _items = Nothing
                OnPropertyChanged("Usage9")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _usage10 As Int64
    Public Overridable Property Usage10() As Int64
        Get
            Return _usage10
        End Get
        Set(ByVal value As Int64)
            If Not _usage10 = value Then
                _usage10 = value
                _items = Nothing
                OnPropertyChanged("Usage10")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _usage11 As Int64
    Public Overridable Property Usage11() As Int64
        Get
            Return _usage11
        End Get
        Set(ByVal value As Int64)
            If Not _usage11 = value Then
                _usage11 = value
                _items = Nothing
                OnPropertyChanged("Usage11")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mobileUsage1 As Int64
    ''' <summary>
    ''' MobileUsage1 to MobileUsage3 and WebServiceUsage1 follow the same Int64 pattern. Their key
    ''' strings in Items, in the constructors and in PropertyInformation must match these property
    ''' names exactly.
    ''' </summary>
    Public Overridable Property MobileUsage1() As Int64
        Get
            Return _mobileUsage1
        End Get
        Set(ByVal value As Int64)
            If Not _mobileUsage1 = value Then
                _mobileUsage1 = value
                _items = Nothing
                OnPropertyChanged("MobileUsage1")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mobileUsage2 As Int64
    Public Overridable Property MobileUsage2() As Int64
        Get
            Return _mobileUsage2
        End Get
        Set(ByVal value As Int64)
            If Not _mobileUsage2 = value Then
                _mobileUsage2 = value
                _items = Nothing
                OnPropertyChanged("MobileUsage2")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mobileUsage3 As Int64
    Public Overridable Property MobileUsage3() As Int64
        Get
            Return _mobileUsage3
        End Get
        Set(ByVal value As Int64)
            If Not _mobileUsage3 = value Then
                _mobileUsage3 = value
                _items = Nothing
                OnPropertyChanged("MobileUsage3")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _webServiceUsage1 As Int64
    Public Overridable Property WebServiceUsage1() As Int64
        Get
            Return _webServiceUsage1
        End Get
        Set(ByVal value As Int64)
            If Not _webServiceUsage1 = value Then
                _webServiceUsage1 = value
                _items = Nothing
                OnPropertyChanged("WebServiceUsage1")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _preference1 As Int64
    ''' <summary>
    ''' Preference1 to Preference5 are Int64 like the usage counters, and both data constructors
    ''' read them with Int64.MinValue as the fallback.
    ''' </summary>
    Public Overridable Property Preference1() As Int64
        Get
            Return _preference1
        End Get
        Set(ByVal value As Int64)
            If Not _preference1 = value Then
                _preference1 = value
                _items = Nothing
                OnPropertyChanged("Preference1")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _preference2 As Int64
    Public Overridable Property Preference2() As Int64
        Get
            Return _preference2
        End Get
        Set(ByVal value As Int64)
            If Not _preference2 = value Then
                _preference2 = value
                _items = Nothing
                OnPropertyChanged("Preference2")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _preference3 As Int64
    Public Overridable Property Preference3() As Int64
        Get
            Return _preference3
        End Get
        Set(ByVal value As Int64)
            If Not _preference3 = value Then
                _preference3 = value
                _items = Nothing
                OnPropertyChanged("Preference3")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _preference4 As Int64
    Public Overridable Property Preference4() As Int64
        Get
            Return _preference4
        End Get
        Set(ByVal value As Int64)
            If Not _preference4 = value Then
                _preference4 = value
                _items = Nothing
                OnPropertyChanged("Preference4")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _preference5 As Int64
    Public Overridable Property Preference5() As Int64
        Get
            Return _preference5
        End Get
        Set(ByVal value As Int64)
            If Not _preference5 = value Then
                _preference5 = value
                _items = Nothing
                OnPropertyChanged("Preference5")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _parentGroupID As Int32
    ''' <summary>
    ''' ParentGroupID is Int32 while GroupID is Int64, so the reader and dictionary constructors
    ''' request it as Int32 with Int32.MinValue as its fallback.
    ''' </summary>
    Public Overridable Property ParentGroupID() As Int32
        Get
            Return _parentGroupID
        End Get
        Set(ByVal value As Int32)
            If Not _parentGroupID = value Then
                _parentGroupID = value
                _items = Nothing
                OnPropertyChanged("ParentGroupID")
            End If
        End Set
    End Property


#End Region


#Region " Constructors "


    ''' <summary>
    ''' Leaves every numeric field at zero, both strings at Nothing and Items unbuilt. Empty starts
    ''' from this constructor and then goes through the setters.
    ''' </summary>
    Public Sub New()

    End Sub


    ''' <summary>
    ''' Arguments map one to one onto the backing fields in declaration order. Values are stored as
    ''' given with no checks, so Nothing strings and negative numbers pass straight through.
    ''' </summary>
    Public Sub New(ByVal groupID As Int64, _
                   ByVal groupName As String, _
                   ByVal description As String, _
                   ByVal specialCode As Int32, _
                   ByVal usage1 As Int64, _
                   ByVal usage2 As Int64, _
                   ByVal usage3 As Int64, _
                   ByVal usage4 As Int64, _
                   ByVal usage5 As Int64, _
                   ByVal usage6 As Int64, _
                   ByVal usage7 As Int64, _
                   ByVal usage8 As Int64, _
                   ByVal usage9 As Int64, _
                   ByVal usage10 As Int64, _
                   ByVal usage11 As Int64, _
                   ByVal mobileUsage1 As Int64, _
                   ByVal mobileUsage2 As Int64, _
                   ByVal mobileUsage3 As Int64, _
                   ByVal webServiceUsage1 As Int64, _
                   ByVal preference1 As Int64, _
                   ByVal preference2 As Int64, _
                   ByVal preference3 As Int64, _
                   ByVal preference4 As Int64, _
                   ByVal preference5 As Int64, _
                   ByVal parentGroupID As Int32)

        ' Fields are assigned directly rather than through the properties, so no OnPropertyChanged
        ' is raised during construction. _items is still Nothing at this point, so there is no
        ' cache to clear.
        Me._groupID = groupID
        Me._groupName = groupName
        Me._description = description
        Me._specialCode = specialCode
        Me._usage1 = usage1
        Me._usage2 = usage2
        Me._usage3 = usage3
        Me._usage4 = usage4
        Me._usage5 = usage5
        Me._usage6 = usage6
        Me._usage7 = usage7
        Me._usage8 = usage8
        Me._usage9 = usage9
        Me._usage10 = usage10
        Me._usage11 = usage11
        Me._mobileUsage1 = mobileUsage1
        Me._mobileUsage2 = mobileUsage2
        Me._mobileUsage3 = mobileUsage3
        Me._webServiceUsage1 = webServiceUsage1
        Me._preference1 = preference1
        Me._preference2 = preference2
        Me._preference3 = preference3
        Me._preference4 = preference4
        Me._preference5 = preference5
        Me._parentGroupID = parentGroupID

    End Sub


    Public Sub New(ByVal reader As IDataReader)

        ' This overload always closes the reader once the fields are read, so the same reader
        ' cannot be used to fetch further rows afterwards.
        Me.New(reader, True)

    End Sub


    ''' <summary>
    ''' Pass closeAfterRead as False when the caller owns the reader and wants to build several
    ''' Group objects from successive rows before closing it.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        ' Each column is looked up by name through DataHelper with a typed fallback as the third
        ' argument. GroupID ends up as Int64.MinValue whenever DataHelper returns that fallback.
        _groupID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "GroupID", Int64.MinValue)
        ' String columns fall back to Nothing here, whereas the dictionary constructor and Empty
        ' use String.Empty. Code that tests GroupName or Description for Nothing must allow for
        ' both, depending on how the object was built.
        _groupName = DataHelper.TryGetValueFromReader(Of String)(reader, "GroupName", Nothing)
        _description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _specialCode = DataHelper.TryGetValueFromReader(Of Int32)(reader, "SpecialCode", Int32.MinValue)
        _usage1 = DataHelper.TryGetValueFromReader(Of Int64)(reader, "Usage1", Int64.MinValue)
        _usage2 = DataHelper.TryGetValueFromReader(Of Int64)(reader, "Usage2", Int64.MinValue)
        _usage3 = DataHelper.TryGetValueFromReader(Of Int64)(reader, "Usage3", Int64.MinValue)
        _usage4 = DataHelper.TryGetValueFromReader(Of Int64)(reader, "Usage4", Int64.MinValue)
        _usage5 = DataHelper.TryGetValueFromReader(Of Int64)(reader, "Usage5", Int64.MinValue)
        _usage6 = DataHelper.TryGetValueFromReader(Of Int64)(reader, "Usage6", Int64.MinValue)
        _usage7 = DataHelper.TryGetValueFromReader(Of Int64)(reader, "Usage7", Int64.MinValue)
        _usage8 = DataHelper.TryGetValueFromReader(Of Int64)(reader, "Usage8", Int64.MinValue)
        _usage9 = DataHelper.TryGetValueFromReader(Of Int64)(reader, "Usage9", Int64.MinValue)
        _usage10 = DataHelper.TryGetValueFromReader(Of Int64)(reader, "Usage10", Int64.MinValue)
        _usage11 = DataHelper.TryGetValueFromReader(Of Int64)(reader, "Usage11", Int64.MinValue)
        _mobileUsage1 = DataHelper.TryGetValueFromReader(Of Int64)(reader, "MobileUsage1", Int64.MinValue)
        _mobileUsage2 = DataHelper.TryGetValueFromReader(Of Int64)(reader, "MobileUsage2", Int64.MinValue)
        _mobileUsage3 = DataHelper.TryGetValueFromReader(Of Int64)(reader, "MobileUsage3", Int64.MinValue)
        _webServiceUsage1 = DataHelper.TryGetValueFromReader(Of Int64)(reader, "WebServiceUsage1", Int64.MinValue)
        _preference1 = DataHelper.TryGetValueFromReader(Of Int64)(reader, "Preference1", Int64.MinValue)
        _preference2 = DataHelper.TryGetValueFromReader(Of Int64)(reader, "Preference2", Int64.MinValue)
        _preference3 = DataHelper.TryGetValueFromReader(Of Int64)(reader, "Preference3", Int64.MinValue)
        _preference4 = DataHelper.TryGetValueFromReader(Of Int64)(reader, "Preference4", Int64.MinValue)
        _preference5 = DataHelper.TryGetValueFromReader(Of Int64)(reader, "Preference5", Int64.MinValue)
        _parentGroupID = DataHelper.TryGetValueFromReader(Of Int32)(reader, "ParentGroupID", Int32.MinValue)

        ' Closing comes only after all twenty-five reads; moving it earlier would leave the
        ' remaining reads working against a closed reader.
        If closeAfterRead Then
            reader.Close()
        End If

    End Sub


    ''' <summary>
    ''' Keys are the same names that Items uses. Dictionary(Of String, Object) implements
    ''' IDictionary, so the Items of one Group can be passed here as the source for another.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _groupID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "GroupID", Int64.MinValue)
        ' The String.Empty fallback here matches what Empty assigns to its two strings; the
        ' numeric fallbacks are the same MinValue sentinels as in the reader path.
        _groupName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "GroupName", String.Empty)
        _description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _specialCode = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "SpecialCode", Int32.MinValue)
        _usage1 = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "Usage1", Int64.MinValue)
        _usage2 = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "Usage2", Int64.MinValue)
        _usage3 = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "Usage3", Int64.MinValue)
        _usage4 = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "Usage4", Int64.MinValue)
        _usage5 = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "Usage5", Int64.MinValue)
        _usage6 = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "Usage6", Int64.MinValue)
        _usage7 = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "Usage7", Int64.MinValue)
        _usage8 = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "Usage8", Int64.MinValue)
        _usage9 = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "Usage9", Int64.MinValue)
        _usage10 = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "Usage10", Int64.MinValue)
        _usage11 = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "Usage11", Int64.MinValue)
        _mobileUsage1 = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "MobileUsage1", Int64.MinValue)
        _mobileUsage2 = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "MobileUsage2", Int64.MinValue)
        _mobileUsage3 = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "MobileUsage3", Int64.MinValue)
        _webServiceUsage1 = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "WebServiceUsage1", Int64.MinValue)
        _preference1 = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "Preference1", Int64.MinValue)
        _preference2 = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "Preference2", Int64.MinValue)
        _preference3 = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "Preference3", Int64.MinValue)
        _preference4 = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "Preference4", Int64.MinValue)
        _preference5 = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "Preference5", Int64.MinValue)
        ' No reader is involved, so nothing is closed; the dictionary stays with the caller
        ' unchanged.
        _parentGroupID = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "ParentGroupID", Int32.MinValue)

    End Sub


#End Region


#Region " Items "
    ''' <summary>
    ''' Lazily built snapshot of all field values, keyed by property name. Every setter resets it to
    ''' Nothing on a real change, so once rebuilt it reflects every change made through the
    ''' properties.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' Excluded from XML serialization because it only mirrors the public properties, which the
    ''' serializer writes on their own.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on the first read after construction or after any property change. Example:
            ' read Items, set Usage3 from 5 to 7, then read Items again; the second read returns a
            ' new dictionary whose Usage3 entry is 7, while a reference kept from the first read
            ' still shows 5.
            If _items Is Nothing Then

                ' Numeric values are boxed as they are added, so each entry is a copy of the field
                ' at build time, not a live link to the field.
                _items = New Dictionary(Of String, Object)
                ' Keys follow the same order and names as the constructors and
                ' PropertyInformation. Add throws on a duplicate key, so each name may appear only
                ' once in this list.
                _items.Add("GroupID", _groupID)
                _items.Add("GroupName", _groupName)
                _items.Add("Description", _description)
                _items.Add("SpecialCode", _specialCode)
                _items.Add("Usage1", _usage1)
                _items.Add("Usage2", _usage2)
                _items.Add("Usage3", _usage3)
                _items.Add("Usage4", _usage4)
                _items.Add("Usage5", _usage5)
                _items.Add("Usage6", _usage6)
                _items.Add("Usage7", _usage7)
                _items.Add("Usage8", _usage8)
                _items.Add("Usage9", _usage9)
                _items.Add("Usage10", _usage10)
                _items.Add("Usage11", _usage11)
                _items.Add("MobileUsage1", _mobileUsage1)
                _items.Add("MobileUsage2", _mobileUsage2)
                _items.Add("MobileUsage3", _mobileUsage3)
                _items.Add("WebServiceUsage1", _webServiceUsage1)
                _items.Add("Preference1", _preference1)
                _items.Add("Preference2", _preference2)
                _items.Add("Preference3", _preference3)
                _items.Add("Preference4", _preference4)
                _items.Add("Preference5", _preference5)
                _items.Add("ParentGroupID", _parentGroupID)

            End If

            ' The cached dictionary itself is returned, not a copy, so an entry a caller changes
            ' in it stays that way until the next property change discards the cache.
            Return _items

        End Get
    End Property

    ''' <summary>
    ''' One instance shared by every caller of Empty, built on first access. It is an ordinary
    ''' mutable Group, so setting a property on Group.Empty changes it for all later callers.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As Group
    Public Shared ReadOnly Property Empty() As Group
        Get
            If _empty Is Nothing Then

                ' Filled through the setters rather than the fields, so each assignment passes its
                ' change check: every numeric field moves from 0 to its MinValue and each string
                ' from Nothing to String.Empty, raising one notification per property.
                Dim emptyInstance As New Group
                With emptyInstance
                    .GroupID = Int64.MinValue
                    .GroupName = String.Empty
                    .Description = String.Empty
                    .SpecialCode = Int32.MinValue
                    .Usage1 = Int64.MinValue
                    .Usage2 = Int64.MinValue
                    .Usage3 = Int64.MinValue
                    .Usage4 = Int64.MinValue
                    .Usage5 = Int64.MinValue
                    .Usage6 = Int64.MinValue
                    .Usage7 = Int64.MinValue
                    .Usage8 = Int64.MinValue
                    .Usage9 = Int64.MinValue
                    .Usage10 = Int64.MinValue
                    .Usage11 = Int64.MinValue
                    .MobileUsage1 = Int64.MinValue
                    .MobileUsage2 = Int64.MinValue
                    .MobileUsage3 = Int64.MinValue
                    .WebServiceUsage1 = Int64.MinValue
                    .Preference1 = Int64.MinValue
                    .Preference2 = Int64.MinValue
                    .Preference3 = Int64.MinValue
                    .Preference4 = Int64.MinValue
                    .Preference5 = Int64.MinValue
                    ' ParentGroupID gets Int32.MinValue, the same fallback the data constructors
                    ' pass for Int32 columns.
                    .ParentGroupID = Int32.MinValue

                End With
                ' Assigned only after every property is set, so _empty never refers to a partly
                ' filled instance.
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

#End Region


#Region " PropertyInformation "

    ''' <summary>
    ''' Returns a new collection on each call, built by reflection from the property names.
    ''' Type.GetProperty returns Nothing for a name it cannot find, so if a property is renamed
    ''' without updating its string here, Nothing is passed to Add.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim properties As PropertyInfoCollection = New PropertyInfoCollection()
        ' Because this is a Shared function, the type is fixed to Group, and the list describes
        ' Group's own properties even when called through a derived type.
        Dim thisType As Type = GetType(Group)
        ' The order matches the Items keys and the constructor parameters: identity and text
        ' first, then the usage counters, preferences and finally the parent link.
        properties.Add(thisType.GetProperty("GroupID"))
        properties.Add(thisType.GetProperty("GroupName"))
        properties.Add(thisType.GetProperty("Description"))
        properties.Add(thisType.GetProperty("SpecialCode"))
        properties.Add(thisType.GetProperty("Usage1"))
        properties.Add(thisType.GetProperty("Usage2"))
        properties.Add(thisType.GetProperty("Usage3"))
        properties.Add(thisType.GetProperty("Usage4"))
        properties.Add(thisType.GetProperty("Usage5"))
        properties.Add(thisType.GetProperty("Usage6"))
        properties.Add(thisType.GetProperty("Usage7"))
        properties.Add(thisType.GetProperty("Usage8"))
        properties.Add(thisType.GetProperty("Usage9"))
        properties.Add(thisType.GetProperty("Usage10"))
        properties.Add(thisType.GetProperty("Usage11"))
        properties.Add(thisType.GetProperty("MobileUsage1"))
        properties.Add(thisType.GetProperty("MobileUsage2"))
        properties.Add(thisType.GetProperty("MobileUsage3"))
        properties.Add(thisType.GetProperty("WebServiceUsage1"))
        properties.Add(thisType.GetProperty("Preference1"))
        properties.Add(thisType.GetProperty("Preference2"))
        properties.Add(thisType.GetProperty("Preference3"))
        properties.Add(thisType.GetProperty("Preference4"))
        properties.Add(thisType.GetProperty("Preference5"))
        properties.Add(thisType.GetProperty("ParentGroupID"))
        Return properties
    End Function


    ''' <summary>
    ''' Returns exactly what PropertyInformation returns, built anew on each call, because the
    ''' reader constructor reads these same columns under the same names.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

        Return Group.PropertyInformation()

    End Function

#End Region


End Class
