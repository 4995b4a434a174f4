' Defines an import record for vendor item rules that carries twelve data fields and joins an
' import pipeline through IImportable, including its IValidatable members. Records are built from
' explicit values, from a data reader row, from a dictionary, or by copying another instance. The
' reader path passes Nothing as the string fallback, while the dictionary path and Empty use
' String.Empty. Each data setter stores a value only when it differs from the current one, then
' clears the cached Items dictionary and raises OnPropertyChanged with the property name.
' Validation runs lazily on the first IsValid read, delegates to ExternalValidator when one is
' set, and is cached until ResetValidation.
Imports System
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Data.SqlClient
Imports System.Data
Imports Brinofen.Common.Configuration
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Linq
Imports System.ComponentModel
Imports RENVATEC.Utilities
Imports System.Reflection
Imports System.Text
Imports System.Xml.Serialization
Imports Brinofen.Common

#Region "Export Object VendorItemRulesImport"

''' <summary>
''' Represents <see cref="VendorItemRulesImport"/> object.
''' </summary>
''' <remarks>
''' Schema Layer
''' </remarks>
<Serializable()> _
Public Class VendorItemRulesImport
    Inherits EntityBase
    Implements IImportable

#Region "IImportable Members"

    ''' <summary>
    ''' Supplies the translations for the record
    ''' </summary>
    ''' <returns>As a dictionary, KEY: ColumnName (field in file), VALUE: Alias for entity/field</returns>
    <XmlIgnore> _
    Public Property Translations() As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
        Get
            ' Returns a new empty dictionary on each read and discards assigned values, so this
            ' record provides no column-to-alias translations and edits to the returned dictionary
            ' are not kept.
            Return New Dictionary(Of String, String)
        End Get
        Set(ByVal value As Dictionary(Of String, String))
        End Set
    End Property

    Private _recordNumber As Integer

    ''' <summary>
    ''' Plain stored value with no change notification and no effect on Items, unlike the data
    ''' properties below.
    ''' </summary>
    Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal value As Integer)
            _recordNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing for every record, so callers get no entity ID from this member even when
    ''' EntityId is set.
    ''' </summary>
    Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
        Return Nothing
    End Function

    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            Dim identifier As StringBuilder = New StringBuilder
            Return identifier.ToString
        End Get
    End Property

    ''' <summary>
    ''' Import status flags. RecordImported starts False and FieldCountCorrect starts True, so a
    ''' record counts as matching the header until something sets the flag otherwise.
    ''' </summary>
    Private _recordImported As Boolean = False
    Private _fieldCountMatchesHeader As Boolean = True

    Public Property RecordImported() As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(ByVal value As Boolean)
            _recordImported = value
        End Set
    End Property

    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountMatchesHeader
        End Get
        Set(ByVal value As Boolean)
            _fieldCountMatchesHeader = value
        End Set
    End Property

#End Region

#Region "IValidatable Members"

    ''' <summary>
    ''' _isValid holds the last validation result and _hasBeenValidated says whether that result is
    ''' current. _validationErrors is created once per instance, and this class only hands it out
    ''' through ValidationErrors without adding entries itself.
    ''' </summary>
    Private _isValid As Boolean
    Private _validationErrors As New MxEventList
    Private _validator As IValidator

    Private _hasBeenValidated As Boolean = False

    Public Property ExternalValidator() As IValidator Implements IValidatable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal value As IValidator)
            _validator = value
        End Set
    End Property

    ''' <summary>
    ''' Runs Validate only on the first read, or the first after ResetValidation, and returns the
    ''' cached result afterwards. Property setters do not clear the flag, so after changing a field,
    ''' call ResetValidation to have the change re-checked.
    ''' </summary>
    Public ReadOnly Property IsValid() As Boolean Implements IValidatable.IsValid
        Get
            If Not _hasBeenValidated Then
                Validate()
            End If
            Return _isValid
        End Get
    End Property

    Public ReadOnly Property ValidationErrors() As MxEventList Implements IValidatable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    ''' <summary>
    ''' Marks the cached result as stale without touching _isValid; the next IsValid read re-runs
    ''' Validate.
    ''' </summary>
    Public Sub ResetValidation()
        _hasBeenValidated = False
    End Sub

    ''' <summary>
    ''' Starts from True and sets the flag before calling the validator. With no ExternalValidator,
    ''' every record is valid. A validator that reads IsValid during its own run gets the cached
    ''' True instead of re-entering Validate, and its returned result then replaces that default.
    ''' </summary>
    Private Sub Validate()
        _isValid = True
        _hasBeenValidated = True
        If Me._validator IsNot Nothing Then
            _isValid = _validator.Validate(Me)
        End If
    End Sub

#End Region

#Region "Properties"


    ''' <summary>
    ''' Backing fields are hidden from the debugger, so inspecting an instance shows the properties
    ''' instead. Each field is also an Items key and a column name in the reader and dictionary
    ''' constructors.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorId As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _ruleId As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorItemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _ruleTypeCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _filterTypeId As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _filterValue As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _startDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _endDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastUpdateDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _zoneId As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _zoneTypeId As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityId As Long

    Public Overridable Property VendorId() As Long
        Get
            Return _vendorId
        End Get
        Set(ByVal Value As Long)
            ' For a Long, Nothing is 0, so this test reduces to old <> new. For example, old 0 to
            ' new 5 passes through the second clause, old 5 to new 0 through the first, and 5 to 5
            ' fails both. Only on a real change is the value stored, the Items cache cleared and
            ' OnPropertyChanged raised, so reassigning the same value raises no event.
            If (Not Me._vendorId = Nothing AndAlso _
                    Not Ctype(Me._vendorId,Object).Equals(Value)) OrElse _
               (Not Value = Nothing AndAlso _
                    Not Ctype(Value,Object).Equals(Me._vendorId)) Then
                Me._vendorId = Value
                Me._items = Nothing
                OnPropertyChanged("VendorId")
            End If
        End Set
    End Property

    Public Overridable Property RuleId() As Long
        Get
            Return _ruleId
        End Get
        Set(ByVal Value As Long)
            If (Not Me._ruleId = Nothing AndAlso _
                    Not Ctype(Me._ruleId,Object).Equals(Value)) OrElse _
               (Not Value = Nothing AndAlso _
                    Not Ctype(Value,Object).Equals(Me._ruleId)) Then
                Me._ruleId = Value
                Me._items = Nothing
                OnPropertyChanged("RuleId")
            End If
        End Set
    End Property

    Public Overridable Property VendorItemCode() As String
        Get
            Return _vendorItemCode
        End Get
        Set(ByVal Value As String)
            ' Null-aware inequality for strings: Nothing to "A" passes the first clause, "A" to
            ' Nothing the third, "A" to "B" the second, and Nothing to Nothing or "A" to "A" none
            ' of them. The second clause is reached with a non-Nothing Value only when the first
            ' failed, so _vendorItemCode is not Nothing when Equals is called on it. String.Equals
            ' is ordinal and case-sensitive, so "a" to "A" counts as a change.
            If (Me._vendorItemCode Is Nothing AndAlso Value IsNot Nothing) OrElse _
               (Value IsNot Nothing AndAlso Not Me._vendorItemCode.Equals(Value)) OrElse _
               (Value Is Nothing AndAlso Me._vendorItemCode IsNot Nothing) Then
                Me._vendorItemCode = Value
                Me._items = Nothing
                OnPropertyChanged("VendorItemCode")
            End If
        End Set
    End Property

    Public Overridable Property RuleTypeCode() As String
        Get
            Return _ruleTypeCode
        End Get
        Set(ByVal Value As String)
            ' Same change test as VendorItemCode; going from Nothing to String.Empty counts as a
            ' change and raises the event.
            If (Me._ruleTypeCode Is Nothing AndAlso Value IsNot Nothing) OrElse _
               (Value IsNot Nothing AndAlso Not Me._ruleTypeCode.Equals(Value)) OrElse _
               (Value Is Nothing AndAlso Me._ruleTypeCode IsNot Nothing) Then
                Me._ruleTypeCode = Value
                Me._items = Nothing
                OnPropertyChanged("RuleTypeCode")
            End If
        End Set
    End Property

    Public Overridable Property FilterTypeId() As Integer
        Get
            Return _filterTypeId
        End Get
        Set(ByVal Value As Integer)
            ' Same test as VendorId, with Nothing meaning 0 for an Integer. Moving between 0 and
            ' Integer.MinValue counts as a change because MinValue is not 0.
            If (Not Me._filterTypeId = Nothing AndAlso _
                    Not Ctype(Me._filterTypeId,Object).Equals(Value)) OrElse _
               (Not Value = Nothing AndAlso _
                    Not Ctype(Value,Object).Equals(Me._filterTypeId)) Then
                Me._filterTypeId = Value
                Me._items = Nothing
                OnPropertyChanged("FilterTypeId")
            End If
        End Set
    End Property

    Public Overridable Property FilterValue() As String
        Get
            Return _filterValue
        End Get
        Set(ByVal Value As String)
            If (Me._filterValue Is Nothing AndAlso Value IsNot Nothing) OrElse _
               (Value IsNot Nothing AndAlso Not Me._filterValue.Equals(Value)) OrElse _
               (Value Is Nothing AndAlso Me._filterValue IsNot Nothing) Then
                Me._filterValue = Value
                Me._items = Nothing
                OnPropertyChanged("FilterValue")
            End If
        End Set
    End Property

    Public Overridable Property StartDate() As DateTime
        Get
            Return _startDate
        End Get
        Set(ByVal Value As DateTime)
            ' For DateTime, Nothing is DateTime.MinValue, so the test is again old <> new.
            ' Assigning MxConstants.DATETIME_NULL to a fresh instance raises the event unless that
            ' constant equals DateTime.MinValue.
            If (Not Me._startDate = Nothing AndAlso _
                    Not Ctype(Me._startDate,Object).Equals(Value)) OrElse _
               (Not Value = Nothing AndAlso _
                    Not Ctype(Value,Object).Equals(Me._startDate)) Then
                Me._startDate = Value
                Me._items = Nothing
                OnPropertyChanged("StartDate")
            End If
        End Set
    End Property

    Public Overridable Property EndDate() As DateTime
        Get
            Return _endDate
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me._endDate = Nothing AndAlso _
                    Not Ctype(Me._endDate,Object).Equals(Value)) OrElse _
               (Not Value = Nothing AndAlso _
                    Not Ctype(Value,Object).Equals(Me._endDate)) Then
                Me._endDate = Value
                Me._items = Nothing
                OnPropertyChanged("EndDate")
            End If
        End Set
    End Property

    Public Overridable Property LastUpdateDate() As DateTime
        Get
            Return _lastUpdateDate
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me._lastUpdateDate = Nothing AndAlso _
                    Not Ctype(Me._lastUpdateDate,Object).Equals(Value)) OrElse _
               (Not Value = Nothing AndAlso _
                    Not Ctype(Value,Object).Equals(Me._lastUpdateDate)) Then
                Me._lastUpdateDate = Value
                Me._items = Nothing
                OnPropertyChanged("LastUpdateDate")
            End If
        End Set
    End Property

    Public Overridable Property ZoneId() As Integer
        Get
            Return _zoneId
        End Get
        Set(ByVal Value As Integer)
            If (Not Me._zoneId = Nothing AndAlso _
                    Not Ctype(Me._zoneId,Object).Equals(Value)) OrElse _
               (Not Value = Nothing AndAlso _
                    Not Ctype(Value,Object).Equals(Me._zoneId)) Then
                Me._zoneId = Value
                Me._items = Nothing
                OnPropertyChanged("ZoneId")
            End If
        End Set
    End Property

    Public Overridable Property ZoneTypeId() As Integer
        Get
            Return _zoneTypeId
        End Get
        Set(ByVal Value As Integer)
            If (Not Me._zoneTypeId = Nothing AndAlso _
                    Not Ctype(Me._zoneTypeId,Object).Equals(Value)) OrElse _
               (Not Value = Nothing AndAlso _
                    Not Ctype(Value,Object).Equals(Me._zoneTypeId)) Then
                Me._zoneTypeId = Value
                Me._items = Nothing
                OnPropertyChanged("ZoneTypeId")
            End If
        End Set
    End Property

    Public Overridable Property EntityId() As Long
        Get
            Return _entityId
        End Get
        Set(ByVal Value As Long)
            ' Same test as VendorId; EntityId is stored and listed in Items, but GetEntityID does
            ' not read it.
            If (Not Me._entityId = Nothing AndAlso _
                    Not Ctype(Me._entityId,Object).Equals(Value)) OrElse _
               (Not Value = Nothing AndAlso _
                    Not Ctype(Value,Object).Equals(Me._entityId)) Then
                Me._entityId = Value
                Me._items = Nothing
                OnPropertyChanged("EntityId")
            End If
        End Set
    End Property


#End Region

#Region "Constructors"

    ''' <summary>
    ''' Creates new instance of <see cref="VendorItemRulesImport"/>.
    ''' </summary>
    Public Sub New()
        ' Leaves every field at its type default (0, Nothing, DateTime.MinValue) and raises no
        ' events.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates new instance of <see cref="VendorItemRulesImport"/>.
    ''' </summary>
    Public Sub New( _
        ByVal vendorId As Long, _
        ByVal ruleId As Long, _
        ByVal vendorItemCode As String, _
        ByVal ruleTypeCode As String, _
        ByVal filterTypeId As Integer, _
        ByVal filterValue As String, _
        ByVal startDate As DateTime, _
        ByVal endDate As DateTime, _
        ByVal lastUpdateDate As DateTime, _
        ByVal zoneId As Integer, _
        ByVal zoneTypeId As Integer, _
        ByVal entityId As Long)
        ' Assigns the backing fields directly, bypassing the change test and OnPropertyChanged;
        ' _items is still Nothing, so no cache reset is needed.
        MyBase.New()

        Me._vendorId = vendorId

        Me._ruleId = ruleId

        Me._vendorItemCode = vendorItemCode

        Me._ruleTypeCode = ruleTypeCode

        Me._filterTypeId = filterTypeId

        Me._filterValue = filterValue

        Me._startDate = startDate

        Me._endDate = endDate

        Me._lastUpdateDate = lastUpdateDate

        Me._zoneId = zoneId

        Me._zoneTypeId = zoneTypeId

        Me._entityId = entityId

    End Sub

    ''' <summary>
    ''' Creates new instance of <see cref="VendorItemRulesImport"/>.
    ''' </summary>
    ''' <param name="reader">Data reader to read from.</param>
    Public Sub New(ByVal reader As IDataReader)
        ' Delegates with closeAfterRead True, so this overload always closes the reader after
        ' loading its current row; use the two-argument form when more rows follow.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Creates new instance of <see cref="VendorItemRulesImport"/>.
    ''' </summary>
    ''' <param name="reader">Data Reader used to load</param>
    ''' <param name="closeAfterRead">Flag to close reader after reading.</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Loads the reader's current row by column name, passing Long.MinValue, Integer.MinValue,
        ' MxConstants.DATETIME_NULL or Nothing as the fallback for each type. The fields are
        ' written directly, so no change events are raised.
        MyBase.New()

            Me._vendorId = DataHelper.TryGetValueFromReader(Of Long)(reader, "VendorId", Long.MinValue)

            Me._ruleId = DataHelper.TryGetValueFromReader(Of Long)(reader, "RuleId", Long.MinValue)

            Me._vendorItemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorItemCode", Nothing)

            Me._ruleTypeCode = DataHelper.TryGetValueFromReader(Of String)(reader, "RuleTypeCode", Nothing)

            Me._filterTypeId = DataHelper.TryGetValueFromReader(Of Integer)(reader, "FilterTypeId", Integer.MinValue)

            Me._filterValue = DataHelper.TryGetValueFromReader(Of String)(reader, "FilterValue", Nothing)

            Me._startDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "StartDate", MxConstants.DATETIME_NULL)

            Me._endDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "EndDate", MxConstants.DATETIME_NULL)

            Me._lastUpdateDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "LastUpdateDate", MxConstants.DATETIME_NULL)

            Me._zoneId = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ZoneId", Integer.MinValue)

            Me._zoneTypeId = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ZoneTypeId", Integer.MinValue)

            Me._entityId = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityId", Long.MinValue)

        ' Closing here ends any further use of the reader, which fits a single-row lookup; pass
        ' False when iterating a multi-row result.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Creates new instance of <see cref="VendorItemRulesImport"/>.
    ''' </summary>
    ''' <param name="dictionary">Contains the data used to initialize values</param>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Mirrors the reader constructor but passes String.Empty instead of Nothing as the string
        ' fallback. Code that compares a loaded string to Nothing can therefore behave differently
        ' depending on which constructor built the record.
        MyBase.New()

            Me._vendorId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "VendorId", Long.MinValue)

            Me._ruleId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "RuleId", Long.MinValue)

            Me._vendorItemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorItemCode", String.Empty)

            Me._ruleTypeCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "RuleTypeCode", String.Empty)

            Me._filterTypeId = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "FilterTypeId", Integer.MinValue)

            Me._filterValue = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FilterValue", String.Empty)

            Me._startDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "StartDate", MxConstants.DATETIME_NULL)

            Me._endDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "EndDate", MxConstants.DATETIME_NULL)

            Me._lastUpdateDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "LastUpdateDate", MxConstants.DATETIME_NULL)

            Me._zoneId = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ZoneId", Integer.MinValue)

            Me._zoneTypeId = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ZoneTypeId", Integer.MinValue)

            Me._entityId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityId", Long.MinValue)

    End Sub

    ''' <summary>
    ''' Creates new instance of <see cref="VendorItemRulesImport"/> from exist instance.
    ''' </summary>
    ''' <param name="source">Instance used to initialize values.</param>
    Public Sub New(ByVal source As VendorItemRulesImport)
        ' Copies through the public setters onto a freshly defaulted instance, so
        ' OnPropertyChanged fires for each source value that differs from its type default. For
        ' example, a source VendorId of 0 raises nothing, while a VendorId of 7 raises "VendorId".
        ' The import flags, RecordNumber and the validator are not copied.
        MyBase.New()

        Me.VendorId = source.VendorId

        Me.RuleId = source.RuleId

        Me.VendorItemCode = source.VendorItemCode

        Me.RuleTypeCode = source.RuleTypeCode

        Me.FilterTypeId = source.FilterTypeId

        Me.FilterValue = source.FilterValue

        Me.StartDate = source.StartDate

        Me.EndDate = source.EndDate

        Me.LastUpdateDate = source.LastUpdateDate

        Me.ZoneId = source.ZoneId

        Me.ZoneTypeId = source.ZoneTypeId

        Me.EntityId = source.EntityId

    End Sub

#End Region

#Region "EntityBase Overrides"

    ''' <summary>
    ''' Lazily built cache behind Items. Nothing means it must be rebuilt from the fields, and every
    ''' setter that stores a change resets it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Container to store object properties.
    ''' </summary>
    <XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on the first read after construction or after a changing setter; later reads
            ' return the same dictionary. A caller still holding an earlier dictionary keeps the
            ' old values after a property changes, because the rebuild creates a new instance.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                _items.Add("VendorId", _vendorId)

                _items.Add("RuleId", _ruleId)

                _items.Add("VendorItemCode", _vendorItemCode)

                _items.Add("RuleTypeCode", _ruleTypeCode)

                _items.Add("FilterTypeId", _filterTypeId)

                _items.Add("FilterValue", _filterValue)

                _items.Add("StartDate", _startDate)

                _items.Add("EndDate", _endDate)

                _items.Add("LastUpdateDate", _lastUpdateDate)

                _items.Add("ZoneId", _zoneId)

                _items.Add("ZoneTypeId", _zoneTypeId)

                _items.Add("EntityId", _entityId)

            End If

            Return _items
        End Get
    End Property

#End Region

#Region "Statics"

    ''' <summary>
    ''' One instance shared by all callers and created on first use by Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As VendorItemRulesImport

    ''' <summary>
    ''' Represents instance of <see cref="VendorItemRulesImport"/> with empty values.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As VendorItemRulesImport
        Get
            ' Populated through the setters before being cached, so _empty is only ever assigned a
            ' fully set instance. Each number gets its MinValue, each date
            ' MxConstants.DATETIME_NULL and each string String.Empty. Because every caller gets
            ' this same object, changing its properties changes Empty for everyone.
            If _empty Is Nothing Then
                Dim emptyInstance As New VendorItemRulesImport()

                With emptyInstance
                    .VendorId = Long.MinValue
                    .RuleId = Long.MinValue
                    .VendorItemCode = String.Empty
                    .RuleTypeCode = String.Empty
                    .FilterTypeId = Integer.MinValue
                    .FilterValue = String.Empty
                    .StartDate = MxConstants.DATETIME_NULL
                    .EndDate = MxConstants.DATETIME_NULL
                    .LastUpdateDate = MxConstants.DATETIME_NULL
                    .ZoneId = Integer.MinValue
                    .ZoneTypeId = Integer.MinValue
                    .EntityId = Long.MinValue

                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Creates collection of property informations for <see cref="VendorItemRulesImport"/>.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' Looks up each property by name on every call. Type.GetProperty returns Nothing for a
        ' name that matches no public property, so renaming a property without updating its string
        ' here puts Nothing in the collection. The order matches the backing fields, Items and the
        ' constructors.
        Dim results As New PropertyInfoCollection()

        Dim t As Type = Gettype(VendorItemRulesImport)

        results.Add(t.GetProperty("VendorId"))

        results.Add(t.GetProperty("RuleId"))

        results.Add(t.GetProperty("VendorItemCode"))

        results.Add(t.GetProperty("RuleTypeCode"))

        results.Add(t.GetProperty("FilterTypeId"))

        results.Add(t.GetProperty("FilterValue"))

        results.Add(t.GetProperty("StartDate"))

        results.Add(t.GetProperty("EndDate"))

        results.Add(t.GetProperty("LastUpdateDate"))

        results.Add(t.GetProperty("ZoneId"))

        results.Add(t.GetProperty("ZoneTypeId"))

        results.Add(t.GetProperty("EntityId"))

        Return results
    End Function

    ''' <summary>
    ''' Creates collection of property informations that returned from data service.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Returns the same list as PropertyInformation, so the reader-facing property set is every
        ' data property of the record.
        Return PropertyInformation()
    End Function

#End Region

End Class

#End Region
