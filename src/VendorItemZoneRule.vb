' Holds one vendor item zone rule row in twelve typed fields and exposes them through properties
' that store a value, discard the cached Items dictionary and raise OnPropertyChanged only when
' the value actually changes. An instance can be filled from positional arguments, from the
' current row of an IDataReader, or from an IDictionary keyed by property name; these paths write
' fields directly and raise no change events. The constructors, Items, Empty and
' PropertyInformation all repeat the same twelve names in the same order, so adding or renaming a
' column means editing each of them. VendorItemZoneRuleList reads every row of a reader into these
' entities and can wrap itself in a business-object reader using the same reflected property set.
Option Strict Off

Imports System.Data
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

<Serializable()> _
Public Class VendorItemZoneRule
    Inherits EntityBase

#Region " Fields and Properties "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorItemRuleId As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _zoneId As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _zoneTypeId As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _rule As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _activeDate As Nullable(Of DateTime)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _expirationDate As Nullable(Of DateTime)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _applyDate As Nullable(Of DateTime)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updatedDate As Nullable(Of DateTime)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updatedBy As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _deleted As Boolean
    ''' <summary>
    ''' Every field here feeds the Items snapshot, which is why each setter below clears _items on a
    ''' change.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _ruleIdExtRef As Long

    Public Overridable Property VendorItemRuleId() As Long
        Get
            Return _vendorItemRuleId
        End Get
        Set(ByVal value As Long)
            ' Boxing a Long with CObj never yields Nothing, so only the Equals clause can pass;
            ' setting 5 over 5 does nothing, while 5 over 7 stores 5, clears the Items cache and
            ' raises one notification.
            If (CObj(_vendorItemRuleId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _vendorItemRuleId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vendorItemRuleId) IsNot Nothing) Then
                _vendorItemRuleId = value
                _items = Nothing
                OnPropertyChanged("VendorItemRuleId")
            End If
        End Set
    End Property

    Public Overridable Property VendorCode() As String
        Get
            Return _vendorCode
        End Get
        Set(ByVal value As String)
            ' Covers the three reference cases: Nothing to text, text to different text, and text
            ' to Nothing. String.Equals is ordinal and case-sensitive, so "abc" over "ABC" counts
            ' as a change, while Nothing over Nothing or identical text raises no event.
            If (_vendorCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _vendorCode.Equals(value)) OrElse (value Is Nothing AndAlso _vendorCode IsNot Nothing) Then
                _vendorCode = value
                _items = Nothing
                OnPropertyChanged("VendorCode")
            End If
        End Set
    End Property

    Public Overridable Property ZoneId() As Integer
        Get
            Return _zoneId
        End Get
        Set(ByVal value As Integer)
            ' Same value-type pattern as VendorItemRuleId: only the Equals test decides, so an
            ' unchanged zone raises no event and keeps the cached Items.
            If (CObj(_zoneId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _zoneId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_zoneId) IsNot Nothing) Then
                _zoneId = value
                _items = Nothing
                OnPropertyChanged("ZoneId")
            End If
        End Set
    End Property

    Public Overridable Property ZoneTypeId() As Integer
        Get
            Return _zoneTypeId
        End Get
        Set(ByVal value As Integer)
            If (CObj(_zoneTypeId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _zoneTypeId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_zoneTypeId) IsNot Nothing) Then
                _zoneTypeId = value
                _items = Nothing
                OnPropertyChanged("ZoneTypeId")
            End If
        End Set
    End Property

    Public Overridable Property Rule() As String
        Get
            Return _rule
        End Get
        Set(ByVal value As String)
            If (_rule Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _rule.Equals(value)) OrElse (value Is Nothing AndAlso _rule IsNot Nothing) Then
                _rule = value
                _items = Nothing
                OnPropertyChanged("Rule")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nullable date; the setter below treats a missing value and a present value as different, so
    ''' clearing a set date counts as a change.
    ''' </summary>
    Public Overridable Property ActiveDate() As Nullable(Of DateTime)
        Get
            Return _activeDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            ' Worked cases: no value to a date passes the first clause; a date to Nothing passes
            ' the second because DateTime.Equals on a boxed Nothing is False; a date to the same
            ' date, or Nothing to Nothing, passes neither and leaves the cache and listeners
            ' untouched.
            If (Not _activeDate.HasValue AndAlso value.HasValue) OrElse (_activeDate.HasValue AndAlso Not _activeDate.Value.Equals(CObj(value))) Then
                _activeDate = value
                _items = Nothing
                OnPropertyChanged("ActiveDate")
            End If
        End Set
    End Property

    Public Overridable Property ExpirationDate() As Nullable(Of DateTime)
        Get
            Return _expirationDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            ' Same nullable comparison as ActiveDate, so the cache and the event change only when
            ' the value or its presence differs.
            If (Not _expirationDate.HasValue AndAlso value.HasValue) OrElse (_expirationDate.HasValue AndAlso Not _expirationDate.Value.Equals(CObj(value))) Then
                _expirationDate = value
                _items = Nothing
                OnPropertyChanged("ExpirationDate")
            End If
        End Set
    End Property

    Public Overridable Property ApplyDate() As Nullable(Of DateTime)
        Get
            Return _applyDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            If (Not _applyDate.HasValue AndAlso value.HasValue) OrElse (_applyDate.HasValue AndAlso Not _applyDate.Value.Equals(CObj(value))) Then
                _applyDate = value
                _items = Nothing
                OnPropertyChanged("ApplyDate")
            End If
        End Set
    End Property

    Public Overridable Property UpdatedDate() As Nullable(Of DateTime)
        Get
            Return _updatedDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            If (Not _updatedDate.HasValue AndAlso value.HasValue) OrElse (_updatedDate.HasValue AndAlso Not _updatedDate.Value.Equals(CObj(value))) Then
                _updatedDate = value
                _items = Nothing
                OnPropertyChanged("UpdatedDate")
            End If
        End Set
    End Property

    Public Overridable Property UpdatedBy() As String
        Get
            Return _updatedBy
        End Get
        Set(ByVal value As String)
            If (_updatedBy Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _updatedBy.Equals(value)) OrElse (value Is Nothing AndAlso _updatedBy IsNot Nothing) Then
                _updatedBy = value
                _items = Nothing
                OnPropertyChanged("UpdatedBy")
            End If
        End Set
    End Property

    Public Overridable Property Deleted() As Boolean
        Get
            Return _deleted
        End Get
        Set(ByVal value As Boolean)
            ' Boolean version of the value-type check; setting False on a new instance raises
            ' nothing because the field already starts False.
            If (CObj(_deleted) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _deleted.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_deleted) IsNot Nothing) Then
                _deleted = value
                _items = Nothing
                OnPropertyChanged("Deleted")
            End If
        End Set
    End Property

    Public Overridable Property RuleIdExtRef() As Long
        Get
            Return _ruleIdExtRef
        End Get
        Set(ByVal value As Long)
            If (CObj(_ruleIdExtRef) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _ruleIdExtRef.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_ruleIdExtRef) IsNot Nothing) Then
                _ruleIdExtRef = value
                _items = Nothing
                OnPropertyChanged("RuleIdExtRef")
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Leaves every field at its type default (0, Nothing, False), which differs from the MinValue
    ''' and String.Empty values that Empty assigns.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly, bypassing the setters, so no change events fire and _items
    ''' stays Nothing until Items is first read.
    ''' </summary>
    Public Sub New(vendorItemRuleId As Long,
                   vendorCode As String,
                   zoneId As Integer,
                   zoneTypeId As Integer,
                   rule As String,
                   activeDate As Nullable(Of DateTime),
                   expirationDate As Nullable(Of DateTime),
                   applyDate As Nullable(Of DateTime),
                   updatedDate As Nullable(Of DateTime),
                   updatedBy As String,
                   deleted As Boolean,
                   ruleIdExtRef As Long)

        _vendorItemRuleId = vendorItemRuleId
        _vendorCode = vendorCode
        _zoneId = zoneId
        _zoneTypeId = zoneTypeId
        _rule = rule
        _activeDate = activeDate
        _expirationDate = expirationDate
        _applyDate = applyDate
        _updatedDate = updatedDate
        _updatedBy = updatedBy
        _deleted = deleted
        _ruleIdExtRef = ruleIdExtRef
    End Sub

    ''' <summary>
    ''' Reads the row the reader currently points at and then closes the reader, so it suits
    ''' single-row results; the caller must already have called Read.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each helper call passes a default for its column; the numeric defaults match the MinValue
    ''' values Empty uses, while strings default to Nothing here rather than to the String.Empty
    ''' used by the dictionary constructor.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _vendorItemRuleId = DataHelper.TryGetValueFromReader(reader, "VendorItemRuleId", Long.MinValue)
        _vendorCode = DataHelper.TryGetValueFromReader(reader, "VendorCode", CType(Nothing, String))
        _zoneId = DataHelper.TryGetValueFromReader(reader, "ZoneId", Integer.MinValue)
        _zoneTypeId = DataHelper.TryGetValueFromReader(reader, "ZoneTypeId", Integer.MinValue)
        _rule = DataHelper.TryGetValueFromReader(reader, "Rule", CType(Nothing, String))
        _activeDate = DataHelper.TryGetValueFromReader(reader, "ActiveDate", CType(Nothing, Nullable(Of DateTime)))
        _expirationDate = DataHelper.TryGetValueFromReader(reader, "ExpirationDate", CType(Nothing, Nullable(Of DateTime)))
        _applyDate = DataHelper.TryGetValueFromReader(reader, "ApplyDate", CType(Nothing, Nullable(Of DateTime)))
        _updatedDate = DataHelper.TryGetValueFromReader(reader, "UpdatedDate", CType(Nothing, Nullable(Of DateTime)))
        _updatedBy = DataHelper.TryGetValueFromReader(reader, "UpdatedBy", CType(Nothing, String))
        _deleted = DataHelper.TryGetValueFromReader(reader, "Deleted", False)
        _ruleIdExtRef = DataHelper.TryGetValueFromReader(reader, "RuleIdExtRef", Long.MinValue)

        ' Closing is optional so that VendorItemZoneRuleList can pass False and keep the reader
        ' open for the rows that follow.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Keys are the property names; string defaults here are String.Empty, so a string missing from
    ''' the dictionary does not end up as the Nothing the reader path passes.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _vendorItemRuleId = DataHelper.TryGetValueFromDictionary(dictionary, "VendorItemRuleId", Long.MinValue)
        _vendorCode = DataHelper.TryGetValueFromDictionary(dictionary, "VendorCode", String.Empty)
        _zoneId = DataHelper.TryGetValueFromDictionary(dictionary, "ZoneId", Integer.MinValue)
        _zoneTypeId = DataHelper.TryGetValueFromDictionary(dictionary, "ZoneTypeId", Integer.MinValue)
        _rule = DataHelper.TryGetValueFromDictionary(dictionary, "Rule", String.Empty)
        _activeDate = DataHelper.TryGetValueFromDictionary(dictionary, "ActiveDate", CType(Nothing, Nullable(Of DateTime)))
        _expirationDate = DataHelper.TryGetValueFromDictionary(dictionary, "ExpirationDate", CType(Nothing, Nullable(Of DateTime)))
        _applyDate = DataHelper.TryGetValueFromDictionary(dictionary, "ApplyDate", CType(Nothing, Nullable(Of DateTime)))
        _updatedDate = DataHelper.TryGetValueFromDictionary(dictionary, "UpdatedDate", CType(Nothing, Nullable(Of DateTime)))
        _updatedBy = DataHelper.TryGetValueFromDictionary(dictionary, "UpdatedBy", String.Empty)
        _deleted = DataHelper.TryGetValueFromDictionary(dictionary, "Deleted", False)
        _ruleIdExtRef = DataHelper.TryGetValueFromDictionary(dictionary, "RuleIdExtRef", Long.MinValue)
    End Sub

#End Region

#Region " Items "

    ''' <summary>
    ''' Lazily built name-to-value snapshot; Nothing means the snapshot is stale and must be
    ''' rebuilt.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    <XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built once and reused until a setter clears it, so after changing
            ' Rule the next Items read reflects the new rule. Value-type fields are boxed at build
            ' time, so the dictionary holds the values as they were at that moment.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("VendorItemRuleId", _vendorItemRuleId)
                _items.Add("VendorCode", _vendorCode)
                _items.Add("ZoneId", _zoneId)
                _items.Add("ZoneTypeId", _zoneTypeId)
                _items.Add("Rule", _rule)
                _items.Add("ActiveDate", _activeDate)
                _items.Add("ExpirationDate", _expirationDate)
                _items.Add("ApplyDate", _applyDate)
                _items.Add("UpdatedDate", _updatedDate)
                _items.Add("UpdatedBy", _updatedBy)
                _items.Add("Deleted", _deleted)
                _items.Add("RuleIdExtRef", _ruleIdExtRef)

            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Shared "

    ''' <summary>
    ''' Backing store for the shared Empty instance, created on first access.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As VendorItemZoneRule

    Public Shared ReadOnly Property Empty As VendorItemZoneRule
        Get
            ' A single instance is shared by every caller, so changing a property on Empty changes
            ' it for all code that later reads Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New VendorItemZoneRule
                With emptyInstance
                    ' The setters run here, so on the fresh instance VendorItemRuleId moves from 0
                    ' to Long.MinValue and raises a change, while Deleted = False and the Nothing
                    ' dates match the defaults and raise none.
                    .VendorItemRuleId = Long.MinValue
                    .VendorCode = String.Empty
                    .ZoneId = Integer.MinValue
                    .ZoneTypeId = Integer.MinValue
                    .Rule = String.Empty
                    .ActiveDate = Nothing
                    .ExpirationDate = Nothing
                    .ApplyDate = Nothing
                    .UpdatedDate = Nothing
                    .UpdatedBy = String.Empty
                    .Deleted = False
                    .RuleIdExtRef = Long.MinValue

                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection by reflection on every call, in the same order as Items;
    ''' Type.GetProperty returns Nothing for a name that no longer exists, so a renamed property
    ''' must be renamed in this list too.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim col As New PropertyInfoCollection
        Dim t As Type = GetType(VendorItemZoneRule)
        col.Add(t.GetProperty("VendorItemRuleId"))
        col.Add(t.GetProperty("VendorCode"))
        col.Add(t.GetProperty("ZoneId"))
        col.Add(t.GetProperty("ZoneTypeId"))
        col.Add(t.GetProperty("Rule"))
        col.Add(t.GetProperty("ActiveDate"))
        col.Add(t.GetProperty("ExpirationDate"))
        col.Add(t.GetProperty("ApplyDate"))
        col.Add(t.GetProperty("UpdatedDate"))
        col.Add(t.GetProperty("UpdatedBy"))
        col.Add(t.GetProperty("Deleted"))
        col.Add(t.GetProperty("RuleIdExtRef"))

        Return col
    End Function

    ''' <summary>
    ''' Delegates to PropertyInformation, so readers see exactly the same twelve properties in the
    ''' same order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class

''' <summary>
''' List of rules that can be filled by draining an IDataReader.
''' </summary>
<Serializable()> _
Public Class VendorItemZoneRuleList
    Inherits List(Of VendorItemZoneRule)

    Public Sub New()
        MyBase.new()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of VendorItemZoneRule))
        MyBase.new(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Builds one entity per row, passing False so each entity leaves the reader open for the next
    ''' Read; a reader with no rows yields an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                MyBase.Add(New VendorItemZoneRule(reader, False))
            End While
        Finally
            ' Runs even if a row fails to convert, and closes the reader only when asked to and
            ' when it is still open.
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the element references into a new list typed as EntityBase; the entities themselves
    ''' are shared with this list.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    ''' <summary>
    ''' Calling ReaderPropertyInformation without parentheses still invokes it, so a fresh property
    ''' collection is built for each reader.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of VendorItemZoneRule)
        Return (New MxBusinessObjectDataReader(Of VendorItemZoneRule)(Me, VendorItemZoneRule.ReaderPropertyInformation))
    End Function

End Class
