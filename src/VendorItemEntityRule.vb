' Holds one vendor item rule row as an EntityBase: eleven backing fields, each exposed through a
' property whose setter writes and raises OnPropertyChanged only when the value really changes.
' The reader, dictionary and full-argument constructors write the fields directly and raise no
' change notifications. Items lazily snapshots the fields into a name-keyed dictionary, and every
' effective setter discards that snapshot so the next read rebuilds it. PropertyInformation and
' ReaderPropertyInformation list the same eleven properties for code that maps these objects to
' and from data.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

<Serializable()> _
Public Class VendorItemEntityRule
    Inherits EntityBase

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorItemRuleId As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityId As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _rule As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _activeDate As Nullable(Of Date)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _expirationDate As Nullable(Of Date)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _applyDate As Nullable(Of Date)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _updatedDate As Nullable(Of Date)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _updatedBy As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _deleted As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _ruleIdExtRef As Int64
    ''' <summary>
    ''' Shared instance returned by Empty, created on first access.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As VendorItemEntityRule
    ''' <summary>
    ''' Cached snapshot built by Items; Nothing means it must be rebuilt, which is why every setter
    ''' that changes a value resets it.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

    Public Overridable Property VendorItemRuleId() As Int64
        Get
            Return _vendorItemRuleId
        End Get
        Set(ByVal value As Int64)
            ' Boxing an Int64 never gives Nothing, so the null checks never hold and only Not
            ' _vendorItemRuleId.Equals(value) decides: setting 5 over 5 does nothing, while 7 over
            ' 5 stores 7, clears the Items cache and raises the event.
            If (CObj(_vendorItemRuleId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _vendorItemRuleId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vendorItemRuleId) IsNot Nothing)) Then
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
            ' OrElse stops at the first clause while _vendorCode is Nothing, so _vendorCode.Equals
            ' is never called on Nothing; String.Equals is ordinal and case-sensitive, so changing
            ' abc to ABC counts as a change.
            If (_vendorCode Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _vendorCode.Equals(value)) OrElse (value Is Nothing AndAlso _vendorCode IsNot Nothing)) Then
                _vendorCode = value
                _items = Nothing
                OnPropertyChanged("VendorCode")
            End If
        End Set
    End Property

    Public Overridable Property EntityId() As Int64
        Get
            Return _entityId
        End Get
        Set(ByVal value As Int64)
            ' Same value-type comparison as VendorItemRuleId: only a different EntityId clears
            ' Items and raises the event.
            If (CObj(_entityId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _entityId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityId) IsNot Nothing)) Then
                _entityId = value
                _items = Nothing
                OnPropertyChanged("EntityId")
            End If
        End Set
    End Property

    Public Overridable Property Rule() As String
        Get
            Return _rule
        End Get
        Set(ByVal value As String)
            ' Same null-safe string comparison as VendorCode; assigning Nothing over an existing
            ' rule counts as a change through the last clause.
            If (_rule Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _rule.Equals(value)) OrElse (value Is Nothing AndAlso _rule IsNot Nothing)) Then
                _rule = value
                _items = Nothing
                OnPropertyChanged("Rule")
            End If
        End Set
    End Property

    Public Overridable Property ActiveDate() As Nullable(Of Date)
        Get
            Return _activeDate
        End Get
        Set(ByVal value As Nullable(Of Date))
            ' Nothing to a date changes through the first clause; a date to Nothing changes
            ' because CObj of an empty Nullable is Nothing and Date.Equals(Nothing) is False; the
            ' same date again boxes to an equal Date and is skipped, as is Nothing to Nothing,
            ' since neither clause holds.
            If (Not _activeDate.HasValue AndAlso value.HasValue) OrElse (_activeDate.HasValue AndAlso Not _activeDate.Value.Equals(CObj(value))) Then
                _activeDate = value
                _items = Nothing
                OnPropertyChanged("ActiveDate")
            End If
        End Set
    End Property

    Public Overridable Property ExpirationDate() As Nullable(Of Date)
        Get
            Return _expirationDate
        End Get
        Set(ByVal value As Nullable(Of Date))
            ' Same Nullable comparison as ActiveDate.
            If (Not _expirationDate.HasValue AndAlso value.HasValue) OrElse (_expirationDate.HasValue AndAlso Not _expirationDate.Value.Equals(CObj(value))) Then
                _expirationDate = value
                _items = Nothing
                OnPropertyChanged("ExpirationDate")
            End If
        End Set
    End Property

    Public Overridable Property ApplyDate() As Nullable(Of Date)
        Get
            Return _applyDate
        End Get
        Set(ByVal value As Nullable(Of Date))
            If (Not _applyDate.HasValue AndAlso value.HasValue) OrElse (_applyDate.HasValue AndAlso Not _applyDate.Value.Equals(CObj(value))) Then
                _applyDate = value
                _items = Nothing
                OnPropertyChanged("ApplyDate")
            End If
        End Set
    End Property

    Public Overridable Property UpdatedDate() As Nullable(Of Date)
        Get
            Return _updatedDate
        End Get
        Set(ByVal value As Nullable(Of Date))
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
            ' Same null-safe string comparison as VendorCode.
            If (_updatedBy Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _updatedBy.Equals(value)) OrElse (value Is Nothing AndAlso _updatedBy IsNot Nothing)) Then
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
            ' Deleted is a Boolean, so as with the Int64 properties only Equals decides; False
            ' over False raises nothing.
            If (CObj(_deleted) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _deleted.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_deleted) IsNot Nothing)) Then
                _deleted = value
                _items = Nothing
                OnPropertyChanged("Deleted")
            End If
        End Set
    End Property

    Public Overridable Property RuleIdExtRef() As Int64
        Get
            Return _ruleIdExtRef
        End Get
        Set(ByVal value As Int64)
            If (CObj(_ruleIdExtRef) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _ruleIdExtRef.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_ruleIdExtRef) IsNot Nothing)) Then
                _ruleIdExtRef = value
                _items = Nothing
                OnPropertyChanged("RuleIdExtRef")
            End If
        End Set
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly, so no OnPropertyChanged fires, and the Items cache, still
    ''' Nothing, is later built from these values.
    ''' </summary>
    Public Sub New(ByVal vendorItemRuleId As Int64, ByVal vendorCode As String, ByVal entityId As Int64, ByVal rule As String, ByVal activeDate As Nullable(Of Date), ByVal expirationDate As Nullable(Of Date), ByVal applyDate As Nullable(Of Date), ByVal updatedDate As Nullable(Of Date), ByVal updatedBy As String, ByVal deleted As Boolean, ByVal ruleIdExtRef As Int64)
        _vendorItemRuleId = vendorItemRuleId
        _vendorCode = vendorCode
        _entityId = entityId
        _rule = rule
        _activeDate = activeDate
        _expirationDate = expirationDate
        _applyDate = applyDate
        _updatedDate = updatedDate
        _updatedBy = updatedBy
        _deleted = deleted
        _ruleIdExtRef = ruleIdExtRef
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Closes the reader by default, so a caller that still needs the reader for more rows must
        ' use the two-argument form with False, as VendorItemEntityRuleList does.
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        ' Maps columns by name from the reader's current row without calling Read, so the caller
        ' must position the reader first; the third argument is the fallback handed to DataHelper:
        ' Int64.MinValue for ids, Nothing for strings and dates, False for Deleted.
        _vendorItemRuleId = DataHelper.TryGetValueFromReader(reader, "VendorItemRuleId", Int64.MinValue)
        _vendorCode = DataHelper.TryGetValueFromReader(reader, "VendorCode", CType(Nothing, String))
        _entityId = DataHelper.TryGetValueFromReader(reader, "EntityId", Int64.MinValue)
        _rule = DataHelper.TryGetValueFromReader(reader, "Rule", CType(Nothing, String))
        _activeDate = DataHelper.TryGetValueFromReader(reader, "ActiveDate", CType(Nothing, Nullable(Of Date)))
        _expirationDate = DataHelper.TryGetValueFromReader(reader, "ExpirationDate", CType(Nothing, Nullable(Of Date)))
        _applyDate = DataHelper.TryGetValueFromReader(reader, "ApplyDate", CType(Nothing, Nullable(Of Date)))
        _updatedDate = DataHelper.TryGetValueFromReader(reader, "UpdatedDate", CType(Nothing, Nullable(Of Date)))
        _updatedBy = DataHelper.TryGetValueFromReader(reader, "UpdatedBy", CType(Nothing, String))
        _deleted = DataHelper.TryGetValueFromReader(reader, "Deleted", False)
        _ruleIdExtRef = DataHelper.TryGetValueFromReader(reader, "RuleIdExtRef", Int64.MinValue)

        ' Closes the reader whenever asked, without the IsClosed check the list constructors make
        ' first.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)

        ' Same mapping from a dictionary keyed by property name, except that strings fall back to
        ' String.Empty rather than Nothing, which matches the values Empty uses.
        _vendorItemRuleId = DataHelper.TryGetValueFromDictionary(dictionary, "VendorItemRuleId", Int64.MinValue)
        _vendorCode = DataHelper.TryGetValueFromDictionary(dictionary, "VendorCode", String.Empty)
        _entityId = DataHelper.TryGetValueFromDictionary(dictionary, "EntityId", Int64.MinValue)
        _rule = DataHelper.TryGetValueFromDictionary(dictionary, "Rule", String.Empty)
        _activeDate = DataHelper.TryGetValueFromDictionary(dictionary, "ActiveDate", CType(Nothing, Nullable(Of Date)))
        _expirationDate = DataHelper.TryGetValueFromDictionary(dictionary, "ExpirationDate", CType(Nothing, Nullable(Of Date)))
        _applyDate = DataHelper.TryGetValueFromDictionary(dictionary, "ApplyDate", CType(Nothing, Nullable(Of Date)))
        _updatedDate = DataHelper.TryGetValueFromDictionary(dictionary, "UpdatedDate", CType(Nothing, Nullable(Of Date)))
        _updatedBy = DataHelper.TryGetValueFromDictionary(dictionary, "UpdatedBy", String.Empty)
        _deleted = DataHelper.TryGetValueFromDictionary(dictionary, "Deleted", False)
        _ruleIdExtRef = DataHelper.TryGetValueFromDictionary(dictionary, "RuleIdExtRef", Int64.MinValue)
    End Sub

    ''' <summary>
    ''' Dictionary of Items that changes that need to be saved
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Create or return existing list of Items
            If _items Is Nothing Then
                ' Keys match the property names and the order of PropertyInformation, and values
                ' are the current fields boxed, so a Nullable date with no value is stored as
                ' Nothing.
                _items = New System.Collections.Generic.Dictionary(Of String, Object)

                _items.Add("VendorItemRuleId", _vendorItemRuleId)
                _items.Add("VendorCode", _vendorCode)
                _items.Add("EntityId", _entityId)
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

    Public Shared ReadOnly Property Empty() As VendorItemEntityRule
        Get
            ' Built once and then shared; because it is filled through the setters, changes such
            ' as VendorItemRuleId going from 0 to Int64.MinValue or VendorCode from Nothing to
            ' String.Empty raise OnPropertyChanged on the new instance, while the Nothing dates
            ' and False match the defaults and raise nothing.
            If _empty Is Nothing Then

                Dim emptyInstance As New VendorItemEntityRule

                With emptyInstance
                    .VendorItemRuleId = Int64.MinValue
                    .VendorCode = String.Empty
                    .EntityId = Int64.MinValue
                    .Rule = String.Empty
                    .ActiveDate = CType(Nothing, Nullable(Of Date))
                    .ExpirationDate = CType(Nothing, Nullable(Of Date))
                    .ApplyDate = CType(Nothing, Nullable(Of Date))
                    .UpdatedDate = CType(Nothing, Nullable(Of Date))
                    .UpdatedBy = String.Empty
                    .Deleted = False
                    .RuleIdExtRef = Int64.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    Public Shared Function PropertyInformation() As PropertyInfoCollection

        ' Builds a new collection on every call; Type.GetProperty returns Nothing for a name that
        ' does not exist, so renaming a property without updating its string here adds Nothing to
        ' the list.
        Dim propertyInfo As New PropertyInfoCollection
        Dim type As Type = GetType(VendorItemEntityRule)

        propertyInfo.Add(type.GetProperty("VendorItemRuleId"))
        propertyInfo.Add(type.GetProperty("VendorCode"))
        propertyInfo.Add(type.GetProperty("EntityId"))
        propertyInfo.Add(type.GetProperty("Rule"))
        propertyInfo.Add(type.GetProperty("ActiveDate"))
        propertyInfo.Add(type.GetProperty("ExpirationDate"))
        propertyInfo.Add(type.GetProperty("ApplyDate"))
        propertyInfo.Add(type.GetProperty("UpdatedDate"))
        propertyInfo.Add(type.GetProperty("UpdatedBy"))
        propertyInfo.Add(type.GetProperty("Deleted"))
        propertyInfo.Add(type.GetProperty("RuleIdExtRef"))

        Return propertyInfo

    End Function

    ''' <summary>
    ''' Returns list of properties relevant to reading an object of this type from the database, and mapping the values into an in-memory object.
    ''' </summary>
    ''' <returns>RENVATEC.Utilities.PropertyInfoCollection</returns>
    ''' <remarks>This was created because the business-object properties list is used for inserts, updates, and basic selects.  If you are using procedures that perform
    ''' joins and return multiple result-sets, then the stored procedure results are often different, from the basic object relational aspect </remarks>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
