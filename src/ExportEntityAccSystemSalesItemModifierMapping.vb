' Holds one record of a nullable Integer key, three Long keys and ten strings, built from explicit
' values, from the current row of an IDataReader, from an IDictionary, or from another instance.
' Each property setter stores a value only when it differs from the current one. It then drops the
' cached Items dictionary and calls OnPropertyChanged, so Items rebuilds lazily from the fields on
' its next read. The value, reader and dictionary constructors write the fields directly and raise
' no change notifications, while the copy constructor goes through the setters. Empty is a lazily
' built shared instance, and PropertyInformation lists the properties by reflection in the same
' order Items uses.
Option Strict On
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Data
Imports Brinofen.Common.Data
<Serializable()> Public Class ExportEntityAccSystemSalesItemModifierMapping
    Inherits EntityBase
#Region " Class Member Declarations "
    ''' <summary>
    ''' Leaves every field at its language default: Nothing for the strings and the Integer? key,
    ''' and 0 for the Long keys. That differs from Empty, which holds Long.MinValue and
    ''' String.Empty, so a freshly built instance does not match Empty field by field.
    ''' </summary>
    Public Sub New()
    End Sub 

    ''' <summary>
    ''' Copies the arguments straight into the fields in positional order and bypasses the setters,
    ''' so no OnPropertyChanged is raised and Nothing strings stay Nothing. The three modifier Id
    ''' values are strings here, while SalesItemID is a Long.
    ''' </summary>
    Public Sub New(entityAccSystemSalesItemModifierMappingID As Integer?, exportEntityID As Long, accSystemID As Long, salesItemID As Long, accountName As String, accountNumber As String, accountNameAdditional As String, accountNumberAdditional As String, modifierSalesItemDesc As String, modifierSalesItemCode As String, modifierSalesItemId As String, combinedModifierSalesItemDesc As String, combinedModifierSalesItemCode As String, combinedModifierSalesItemId As String)
        Me._entityAccSystemSalesItemModifierMappingID = entityAccSystemSalesItemModifierMappingID
        Me._exportEntityID = exportEntityID
        Me._accSystemID = accSystemID
        Me._salesItemID = salesItemID
        Me._accountName = accountName
        Me._accountNumber = accountNumber
        Me._accountNameAdditional = accountNameAdditional
        Me._accountNumberAdditional = accountNumberAdditional
        Me._modifierSalesItemDesc = modifierSalesItemDesc
        Me._modifierSalesItemCode = modifierSalesItemCode
        Me._modifierSalesItemId = modifierSalesItemId
        Me._combinedModifierSalesItemDesc = combinedModifierSalesItemDesc
        Me._combinedModifierSalesItemCode = combinedModifierSalesItemCode
        Me._combinedModifierSalesItemId = combinedModifierSalesItemId
    End Sub 

    ''' <summary>
    ''' Closes the reader once the fields are read, which suits a single-row result. When looping
    ''' over several rows, use the two-argument overload with closeAfterRead False, because a closed
    ''' reader cannot advance to the next row.
    ''' </summary>
    Public Sub New(reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the row the reader is currently positioned on, so the caller must already have called
    ''' Read. The fallback passed for strings is Nothing and for Long keys is Long.MinValue, unlike
    ''' the dictionary constructor, which passes String.Empty for strings.
    ''' </summary>
    Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
        Me._entityAccSystemSalesItemModifierMappingID = DataHelper.TryGetValueFromReader(Of Integer?)(reader, "EntityAccSystemSalesItemModifierMappingID", Nothing)
        ' The type argument is inferred as Long from the Long.MinValue fallback; the Integer? and
        ' String calls name it explicitly because a bare Nothing carries no type.
        Me._exportEntityID = DataHelper.TryGetValueFromReader(reader, "ExportEntityID", Long.MinValue)
        Me._accSystemID = DataHelper.TryGetValueFromReader(reader, "AccSystemID", Long.MinValue)
        Me._salesItemID = DataHelper.TryGetValueFromReader(reader, "SalesItemID", Long.MinValue)
        Me._accountName = DataHelper.TryGetValueFromReader(Of String)(reader, "AccountName", Nothing)
        Me._accountNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "AccountNumber", Nothing)
        Me._accountNameAdditional = DataHelper.TryGetValueFromReader(Of String)(reader, "AccountNameAdditional", Nothing)
        Me._accountNumberAdditional = DataHelper.TryGetValueFromReader(Of String)(reader, "AccountNumberAdditional", Nothing)
        Me._modifierSalesItemDesc = DataHelper.TryGetValueFromReader(Of String)(reader, "ModifierSalesItemDesc", Nothing)
        Me._modifierSalesItemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ModifierSalesItemCode", Nothing)
        Me._modifierSalesItemId = DataHelper.TryGetValueFromReader(Of String)(reader, "ModifierSalesItemId", Nothing)
        Me._combinedModifierSalesItemDesc = DataHelper.TryGetValueFromReader(Of String)(reader, "CombinedModifierSalesItemDesc", Nothing)
        Me._combinedModifierSalesItemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "CombinedModifierSalesItemCode", Nothing)
        Me._combinedModifierSalesItemId = DataHelper.TryGetValueFromReader(Of String)(reader, "CombinedModifierSalesItemId", Nothing)
        ' Closing is the last step, after all fourteen columns are read. With closeAfterRead False
        ' the reader stays open and remains the caller's to close.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub 

    ''' <summary>
    ''' Looks values up by the same keys Items produces, so the Items of another instance lines up
    ''' key for key. Strings get String.Empty as their fallback here rather than Nothing, matching
    ''' what Empty holds.
    ''' </summary>
    Public Sub New(dictionary As IDictionary)
        Me._entityAccSystemSalesItemModifierMappingID = DataHelper.TryGetValueFromDictionary(Of Integer?)(dictionary, "EntityAccSystemSalesItemModifierMappingID", Nothing)
        ' The Long.MinValue fallback for the three Long keys is the same one the reader
        ' constructor passes and the value Empty stores.
        Me._exportEntityID = DataHelper.TryGetValueFromDictionary(dictionary, "ExportEntityID", Long.MinValue)
        Me._accSystemID = DataHelper.TryGetValueFromDictionary(dictionary, "AccSystemID", Long.MinValue)
        Me._salesItemID = DataHelper.TryGetValueFromDictionary(dictionary, "SalesItemID", Long.MinValue)
        Me._accountName = DataHelper.TryGetValueFromDictionary(dictionary, "AccountName", String.Empty)
        Me._accountNumber = DataHelper.TryGetValueFromDictionary(dictionary, "AccountNumber", String.Empty)
        Me._accountNameAdditional = DataHelper.TryGetValueFromDictionary(dictionary, "AccountNameAdditional", String.Empty)
        Me._accountNumberAdditional = DataHelper.TryGetValueFromDictionary(dictionary, "AccountNumberAdditional", String.Empty)
        Me._modifierSalesItemDesc = DataHelper.TryGetValueFromDictionary(dictionary, "ModifierSalesItemDesc", String.Empty)
        Me._modifierSalesItemCode = DataHelper.TryGetValueFromDictionary(dictionary, "ModifierSalesItemCode", String.Empty)
        Me._modifierSalesItemId = DataHelper.TryGetValueFromDictionary(dictionary, "ModifierSalesItemId", String.Empty)
        Me._combinedModifierSalesItemDesc = DataHelper.TryGetValueFromDictionary(dictionary, "CombinedModifierSalesItemDesc", String.Empty)
        Me._combinedModifierSalesItemCode = DataHelper.TryGetValueFromDictionary(dictionary, "CombinedModifierSalesItemCode", String.Empty)
        Me._combinedModifierSalesItemId = DataHelper.TryGetValueFromDictionary(dictionary, "CombinedModifierSalesItemId", String.Empty)
    End Sub 

    ''' <summary>
    ''' Copies through the property setters rather than the fields, so each value that differs from
    ''' this new instance's default raises OnPropertyChanged and clears _items. For example, a
    ''' source SalesItemID of 0 equals the new default 0 and raises nothing, while Long.MinValue
    ''' raises a change. A Nothing source throws NullReferenceException on the first property read.
    ''' </summary>
    Public Sub New(source As ExportEntityAccSystemSalesItemModifierMapping)
        Me.EntityAccSystemSalesItemModifierMappingID = source.EntityAccSystemSalesItemModifierMappingID
        Me.ExportEntityID = source.ExportEntityID
        Me.AccSystemID = source.AccSystemID
        Me.SalesItemID = source.SalesItemID
        Me.AccountName = source.AccountName
        Me.AccountNumber = source.AccountNumber
        Me.AccountNameAdditional = source.AccountNameAdditional
        Me.AccountNumberAdditional = source.AccountNumberAdditional
        Me.ModifierSalesItemDesc = source.ModifierSalesItemDesc
        Me.ModifierSalesItemCode = source.ModifierSalesItemCode
        Me.ModifierSalesItemId = source.ModifierSalesItemId
        Me.CombinedModifierSalesItemDesc = source.CombinedModifierSalesItemDesc
        Me.CombinedModifierSalesItemCode = source.CombinedModifierSalesItemCode
        Me.CombinedModifierSalesItemId = source.CombinedModifierSalesItemId
    End Sub 

    ''' <summary>
    ''' In the setter test AndAlso binds tighter than OrElse, so it reads as (no current value and a
    ''' new value) or (a current value that does not equal the new one).
    ''' </summary>
    Public Overridable Property EntityAccSystemSalesItemModifierMappingID() As Integer?
        Get
            Return Me._entityAccSystemSalesItemModifierMappingID
        End Get
        Set(value as Integer?)
            ' Raises a change for Nothing to a value, a value to Nothing, and one value to a
            ' different one. Nothing to Nothing raises none. Like the other setters, this
            ' one resets the Items cache.
            If Not Me._entityAccSystemSalesItemModifierMappingID.HasValue AndAlso value.HasValue OrElse Me._entityAccSystemSalesItemModifierMappingID.HasValue AndAlso Not Me._entityAccSystemSalesItemModifierMappingID.Value.Equals(value) Then
                ' The value is stored and _items cleared before OnPropertyChanged, so a handler
                ' that reads this property or Items during the notification sees the new value and
                ' a fresh dictionary.
                Me._entityAccSystemSalesItemModifierMappingID = value
                Me._items = Nothing
                OnPropertyChanged("EntityAccSystemSalesItemModifierMappingID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boxing a Long with CObj never gives Nothing, so the null tests in this setter are always
    ''' false and only Equals decides. Setting 7 over 5 stores 7, clears _items and raises the
    ''' change, while setting 5 over 5 does nothing.
    ''' </summary>
    Public Overridable Property ExportEntityID() As Long
        Get
            Return Me._exportEntityID
        End Get
        Set(value as Long)
            If CObj(Me._exportEntityID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not Me._exportEntityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._exportEntityID) IsNot Nothing) Then
                Me._exportEntityID = value
                Me._items = Nothing
                OnPropertyChanged("ExportEntityID")
            End If
        End Set
    End Property
    Public Overridable Property AccSystemID() As Long
        Get
            Return Me._accSystemID
        End Get
        Set(value as Long)
            ' Long.MinValue gets no special treatment here; setting it over the default 0 counts
            ' as a change like any other value.
            If CObj(Me._accSystemID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not Me._accSystemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._accSystemID) IsNot Nothing) Then
                Me._accSystemID = value
                Me._items = Nothing
                OnPropertyChanged("AccSystemID")
            End If
        End Set
    End Property
    Public Overridable Property SalesItemID() As Long
        Get
            Return Me._salesItemID
        End Get
        Set(value as Long)
            If CObj(Me._salesItemID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not Me._salesItemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._salesItemID) IsNot Nothing) Then
                Me._salesItemID = value
                Me._items = Nothing
                OnPropertyChanged("SalesItemID")
            End If
        End Set
    End Property
    Public Overridable Property AccountName() As String
        Get
            Return Me._accountName
        End Get
        Set(value as String)
            ' Three branches: Nothing to a string, a string to a different string, and a string to
            ' Nothing. The middle branch is reached only after the first has failed and value is
            ' not Nothing, so Equals is never called on a Nothing field. String.Equals is ordinal
            ' and case-sensitive, so "abc" to "ABC" raises a change, and so does Nothing to
            ' String.Empty.
            If Me._accountName Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._accountName.Equals(value)) OrElse (value Is Nothing AndAlso Me._accountName IsNot Nothing) Then
                Me._accountName = value
                ' Clearing _items makes the next Items read rebuild from the new field values;
                ' without it Items would keep returning the old value.
                Me._items = Nothing
                OnPropertyChanged("AccountName")
            End If
        End Set
    End Property
    Public Overridable Property AccountNumber() As String
        Get
            Return Me._accountNumber
        End Get
        Set(value as String)
            If Me._accountNumber Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._accountNumber.Equals(value)) OrElse (value Is Nothing AndAlso Me._accountNumber IsNot Nothing) Then
                Me._accountNumber = value
                Me._items = Nothing
                OnPropertyChanged("AccountNumber")
            End If
        End Set
    End Property
    Public Overridable Property AccountNameAdditional() As String
        Get
            Return Me._accountNameAdditional
        End Get
        Set(value as String)
            If Me._accountNameAdditional Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._accountNameAdditional.Equals(value)) OrElse (value Is Nothing AndAlso Me._accountNameAdditional IsNot Nothing) Then
                Me._accountNameAdditional = value
                Me._items = Nothing
                OnPropertyChanged("AccountNameAdditional")
            End If
        End Set
    End Property
    Public Overridable Property AccountNumberAdditional() As String
        Get
            Return Me._accountNumberAdditional
        End Get
        Set(value as String)
            If Me._accountNumberAdditional Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._accountNumberAdditional.Equals(value)) OrElse (value Is Nothing AndAlso Me._accountNumberAdditional IsNot Nothing) Then
                Me._accountNumberAdditional = value
                Me._items = Nothing
                OnPropertyChanged("AccountNumberAdditional")
            End If
        End Set
    End Property
    Public Overridable Property ModifierSalesItemDesc() As String
        Get
            Return Me._modifierSalesItemDesc
        End Get
        Set(value as String)
            If Me._modifierSalesItemDesc Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._modifierSalesItemDesc.Equals(value)) OrElse (value Is Nothing AndAlso Me._modifierSalesItemDesc IsNot Nothing) Then
                Me._modifierSalesItemDesc = value
                Me._items = Nothing
                ' The name passed to OnPropertyChanged is the property name, and Items and
                ' PropertyInformation use the same literal, so a rename must update all three.
                OnPropertyChanged("ModifierSalesItemDesc")
            End If
        End Set
    End Property
    Public Overridable Property ModifierSalesItemCode() As String
        Get
            Return Me._modifierSalesItemCode
        End Get
        Set(value as String)
            If Me._modifierSalesItemCode Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._modifierSalesItemCode.Equals(value)) OrElse (value Is Nothing AndAlso Me._modifierSalesItemCode IsNot Nothing) Then
                Me._modifierSalesItemCode = value
                Me._items = Nothing
                OnPropertyChanged("ModifierSalesItemCode")
            End If
        End Set
    End Property
    Public Overridable Property ModifierSalesItemId() As String
        Get
            Return Me._modifierSalesItemId
        End Get
        Set(value as String)
            If Me._modifierSalesItemId Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._modifierSalesItemId.Equals(value)) OrElse (value Is Nothing AndAlso Me._modifierSalesItemId IsNot Nothing) Then
                Me._modifierSalesItemId = value
                Me._items = Nothing
                OnPropertyChanged("ModifierSalesItemId")
            End If
        End Set
    End Property
    Public Overridable Property CombinedModifierSalesItemDesc() As String
        Get
            Return Me._combinedModifierSalesItemDesc
        End Get
        Set(value as String)
            If Me._combinedModifierSalesItemDesc Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._combinedModifierSalesItemDesc.Equals(value)) OrElse (value Is Nothing AndAlso Me._combinedModifierSalesItemDesc IsNot Nothing) Then
                Me._combinedModifierSalesItemDesc = value
                Me._items = Nothing
                OnPropertyChanged("CombinedModifierSalesItemDesc")
            End If
        End Set
    End Property
    Public Overridable Property CombinedModifierSalesItemCode() As String
        Get
            Return Me._combinedModifierSalesItemCode
        End Get
        Set(value as String)
            If Me._combinedModifierSalesItemCode Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._combinedModifierSalesItemCode.Equals(value)) OrElse (value Is Nothing AndAlso Me._combinedModifierSalesItemCode IsNot Nothing) Then
                Me._combinedModifierSalesItemCode = value
                Me._items = Nothing
                OnPropertyChanged("CombinedModifierSalesItemCode")
            End If
        End Set
    End Property
    Public Overridable Property CombinedModifierSalesItemId() As String
        Get
            Return Me._combinedModifierSalesItemId
        End Get
        Set(value as String)
            If Me._combinedModifierSalesItemId Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._combinedModifierSalesItemId.Equals(value)) OrElse (value Is Nothing AndAlso Me._combinedModifierSalesItemId IsNot Nothing) Then
                Me._combinedModifierSalesItemId = value
                Me._items = Nothing
                OnPropertyChanged("CombinedModifierSalesItemId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' DebuggerBrowsable Never hides these backing fields from debugger variable windows, so values
    ''' are inspected through the properties.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityAccSystemSalesItemModifierMappingID As Integer?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _exportEntityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _accSystemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _accountName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _accountNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _accountNameAdditional As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _accountNumberAdditional As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _modifierSalesItemDesc As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _modifierSalesItemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _modifierSalesItemId As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _combinedModifierSalesItemDesc As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _combinedModifierSalesItemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _combinedModifierSalesItemId As String
#End Region

#Region "Class Property Declarations"

    ''' <summary>
    ''' The dictionary holds boxed copies of the fields taken when it is built, keyed by property
    ''' name. The same instance is returned on every call, so entries changed through it persist
    ''' until a setter clears the cache. XmlIgnore keeps it out of XML serialization.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
        Get
            ' Constructors fill fields without touching _items, which is still Nothing at that
            ' point, so the first read always builds from the constructed values.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Dictionary.Add throws on a duplicate key, so each property name may appear only
                ' once in this list.
                _items.Add("EntityAccSystemSalesItemModifierMappingID", Me._entityAccSystemSalesItemModifierMappingID)
                _items.Add("ExportEntityID", Me._exportEntityID)
                _items.Add("AccSystemID", Me._accSystemID)
                _items.Add("SalesItemID", Me._salesItemID)
                _items.Add("AccountName", Me._accountName)
                _items.Add("AccountNumber", Me._accountNumber)
                _items.Add("AccountNameAdditional", Me._accountNameAdditional)
                _items.Add("AccountNumberAdditional", Me._accountNumberAdditional)
                _items.Add("ModifierSalesItemDesc", Me._modifierSalesItemDesc)
                _items.Add("ModifierSalesItemCode", Me._modifierSalesItemCode)
                _items.Add("ModifierSalesItemId", Me._modifierSalesItemId)
                _items.Add("CombinedModifierSalesItemDesc", Me._combinedModifierSalesItemDesc)
                _items.Add("CombinedModifierSalesItemCode", Me._combinedModifierSalesItemCode)
                _items.Add("CombinedModifierSalesItemId", Me._combinedModifierSalesItemId)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Shared by every instance of the class once it has been created.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ExportEntityAccSystemSalesItemModifierMapping
    ''' <summary>
    ''' Built once on first access and then reused, so every caller gets the same object, and
    ''' setting a property on it changes Empty for every later caller. Its values go through the
    ''' setters, so Long.MinValue over the default 0 raises changes.
    ''' </summary>
    Public Shared ReadOnly Property Empty As ExportEntityAccSystemSalesItemModifierMapping
        Get
            If _empty Is Nothing Then
                _empty = New ExportEntityAccSystemSalesItemModifierMapping()
                With _empty
                    ' Nothing over the default Nothing raises no change, so only the Long and
                    ' string assignments below notify.
                    .EntityAccSystemSalesItemModifierMappingID = Nothing
                    .ExportEntityID = Long.MinValue
                    .AccSystemID = Long.MinValue
                    .SalesItemID = Long.MinValue
                    .AccountName = String.Empty
                    .AccountNumber = String.Empty
                    .AccountNameAdditional = String.Empty
                    .AccountNumberAdditional = String.Empty
                    .ModifierSalesItemDesc = String.Empty
                    .ModifierSalesItemCode = String.Empty
                    .ModifierSalesItemId = String.Empty
                    .CombinedModifierSalesItemDesc = String.Empty
                    .CombinedModifierSalesItemCode = String.Empty
                    .CombinedModifierSalesItemId = String.Empty
                End With
            End If

            Return _empty
        End Get
    End Property
#End Region

#Region " Public Class Methods "
    ''' <summary>
    ''' Cache behind Items; Nothing means not yet built or stale. Every setter sets it back to
    ''' Nothing whenever a value changes.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' Builds a fresh collection on each call by looking up each property by name, in the same
    ''' order Items uses. Type.GetProperty returns Nothing for a name with no matching public
    ''' property, so these literals must follow any rename.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim cInfo As New PropertyInfoCollection()
        Dim t As Type = GetType(ExportEntityAccSystemSalesItemModifierMapping)
        cInfo.Add(t.GetProperty("EntityAccSystemSalesItemModifierMappingID"))
        cInfo.Add(t.GetProperty("ExportEntityID"))
        cInfo.Add(t.GetProperty("AccSystemID"))
        cInfo.Add(t.GetProperty("SalesItemID"))
        cInfo.Add(t.GetProperty("AccountName"))
        cInfo.Add(t.GetProperty("AccountNumber"))
        cInfo.Add(t.GetProperty("AccountNameAdditional"))
        cInfo.Add(t.GetProperty("AccountNumberAdditional"))
        cInfo.Add(t.GetProperty("ModifierSalesItemDesc"))
        cInfo.Add(t.GetProperty("ModifierSalesItemCode"))
        cInfo.Add(t.GetProperty("ModifierSalesItemId"))
        cInfo.Add(t.GetProperty("CombinedModifierSalesItemDesc"))
        cInfo.Add(t.GetProperty("CombinedModifierSalesItemCode"))
        cInfo.Add(t.GetProperty("CombinedModifierSalesItemId"))

        return cInfo
    End Function

' this is used by the UI layer to describe how to retrieve values from a reader
    Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Shadows hides a same-named member inherited from EntityBase for calls made through this
        ' type, and the result is the same list PropertyInformation builds.
        Return ExportEntityAccSystemSalesItemModifierMapping.PropertyInformation()
    End Function

#End Region

End Class 'ExportEntityAccSystemSalesItemModifierMapping
