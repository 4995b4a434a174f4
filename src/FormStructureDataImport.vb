' Holds one imported record keyed by store number, date key and extra key, together with its XML
' payload and an entity id, and exposes it through IImportable. An instance can be built from a
' data reader row, a dictionary, another instance or explicit values. Reading IsValid runs
' Validate the first time. Validate writes its messages to ValidationErrors and consults an
' ExternalValidator only when every built-in check passes. Each setter that sees a real change
' clears the cached Items dictionary and raises OnPropertyChanged, so Items is rebuilt from the
' current fields the next time it is read.
Imports System.Text
Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.EntityHelper
Imports RENVATEC.Utilities.StringHelper
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities.DateHelper

<Serializable()> _
Public Class FormStructureDataImport
    Inherits Brinofen.Common.Domain.EntityBase
    Implements IImportable

    'Process properties
    Private _fieldCountCorrect As Boolean = True 'Must set true so if no header row used, import continues to process!
    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return Me._fieldCountCorrect
        End Get
        Set(ByVal value As Boolean)
            Me._fieldCountCorrect = value
        End Set
    End Property

    ''' <summary>
    ''' Wraps EntityId in a nullable, so the result always has a value. An unresolved record gives
    ''' 0, not Nothing.
    ''' </summary>
    Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
        Return Me.EntityId
    End Function

    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            ' Builds a label for messages about this record. For store "12" and extra key "X" it
            ' gives "Store Number: 12 | Date Key: " plus the date as dd-MMM-yyyy, then " | Extra
            ' Key: X".
            Dim sb As New StringBuilder
            sb.Append(String.Format("Store Number: {0} | ", Me.StoreNumber))
            sb.Append(String.Format("Date Key: {0} | ", Me.DateKey.ToString("dd-MMM-yyyy")))
            sb.Append(String.Format("Extra Key: {0}", Me.ExtraKey))
            Return sb.ToString
        End Get
    End Property

    Private _recordImported As Boolean = False 'Must set to false
    Public Property RecordImported() As Boolean Implements IImportable.RecordImported
        Get
            Return Me._recordImported
        End Get
        Set(ByVal value As Boolean)
            Me._recordImported = value
        End Set
    End Property

    Private _recordNumber As Integer
    Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal value As Integer)
            _recordNumber = value
        End Set
    End Property

    'Validation handling
    Private _externalValidator As IValidator
    ''' <summary>
    ''' Set before IsValid is first read. Validate only calls it after the store number, extra key,
    ''' date key and EntityId checks have all passed, and its boolean result replaces the built-in
    ''' verdict.
    ''' </summary>
    Public Property ExternalValidator As IValidator Implements IValidatable.ExternalValidator
        Get
            Return _externalValidator
        End Get
        Set(ByVal value As IValidator)
            _externalValidator = value
        End Set
    End Property
    ''' <summary>
    ''' Validate never clears this list, so each call appends its messages again.
    ''' </summary>
    Private _validationErrors As New MxEventList
    ''' <summary>
    ''' Validates once and then returns the stored result. Changing a property afterwards does not
    ''' refresh IsValid unless Validate is called again explicitly.
    ''' </summary>
    Public ReadOnly Property IsValid As Boolean Implements IValidatable.IsValid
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
    Private _isValid As Boolean
    Private _hasBeenValidated As Boolean

    ''' <summary>
    ''' The getter returns a new empty dictionary on each call, and the setter discards its value.
    ''' Entries added to the returned dictionary are therefore lost, and XmlIgnore keeps the
    ''' property out of XML serialization.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property Translations As Dictionary(Of String, String) Implements IImportable.Translations
        Get
            Return New Dictionary(Of String, String)
        End Get
        Set(ByVal value As Dictionary(Of String, String))

        End Set
    End Property

    ''' <summary>
    ''' Runs all four built-in checks without stopping at the first failure, so one record can log
    ''' several errors. For example, a record with no store number and EntityId 0 gets two messages,
    ''' and the external validator is skipped.
    ''' </summary>
    Public Sub Validate()
        _isValid = True

        If String.IsNullOrEmpty(Me.StoreNumber) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Store Number", Me.RecordNumber)))
        End If
        If String.IsNullOrEmpty(Me.ExtraKey) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Extra Key (see xslt for issue)", Me.RecordNumber)))
        End If
        If Me.DateKey = Date.MinValue Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Date Key could not be parsed or was not included in source file", Me.RecordNumber, Me.DateKey.ToShortDateString)))
        End If
        ' An EntityId of 0 is reported as an unknown store number, so the id must be resolved
        ' before IsValid is first read.
        If Me.EntityId = 0 Then 'Should be filled first by import process
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Store number '{1}' was not found!", Me.RecordNumber, Me.StoreNumber)))
        End If


        'If everything that is default and can be validated passes, check if we have an external validator
        If _isValid AndAlso Not IsNothing(ExternalValidator) Then
            ' Reached only when _isValid is still True, so a False result from the external
            ' validator adds nothing to ValidationErrors here.
            _isValid = ExternalValidator.Validate(Me)
        End If

        ' Marks the record as validated, which stops later IsValid reads from calling Validate
        ' again.
        _hasBeenValidated = True
    End Sub

    ''' <summary>
    ''' Hides the backing fields from debugger variable windows so that only the properties are
    ''' shown.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _storeNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dateKey As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _extraKey As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _xmlData As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityId As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As FormStructureDataImport
    ''' <summary>
    ''' Cache behind Items. Setters reset it to Nothing so that it never holds stale values.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    Public Overridable Property StoreNumber() As String
        Get
            Return _storeNumber
        End Get
        Set(ByVal value As String)
            ' Treats Nothing-to-value, value-to-Nothing and differing strings as changes.
            ' Short-circuiting means Equals is only reached when _storeNumber is not Nothing, and
            ' setting the same text again raises no event.
            If (_storeNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _storeNumber.Equals(value)) OrElse (value Is Nothing AndAlso _storeNumber IsNot Nothing) Then
                _storeNumber = value
                _items = Nothing
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property

    Public Overridable Property DateKey() As Date
        Get
            Return _dateKey
        End Get
        Set(ByVal value As Date)
            ' A boxed Date is never Nothing, so only the Equals test decides whether a change
            ' occurred.
            If (CObj(_dateKey) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _dateKey.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_dateKey) IsNot Nothing) Then
                _dateKey = value
                _items = Nothing
                OnPropertyChanged("DateKey")
            End If
        End Set
    End Property

    Public Overridable Property ExtraKey() As String
        Get
            Return _extraKey
        End Get
        Set(ByVal value As String)
            If (_extraKey Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _extraKey.Equals(value)) OrElse (value Is Nothing AndAlso _extraKey IsNot Nothing) Then
                _extraKey = value
                _items = Nothing
                OnPropertyChanged("ExtraKey")
            End If
        End Set
    End Property

    Public Overridable Property XmlData() As String
        Get
            Return _xmlData
        End Get
        Set(ByVal value As String)
            If (_xmlData Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _xmlData.Equals(value)) OrElse (value Is Nothing AndAlso _xmlData IsNot Nothing) Then
                _xmlData = value
                _items = Nothing
                OnPropertyChanged("XmlData")
            End If
        End Set
    End Property

    Public Overridable Property EntityId() As Long
        Get
            Return _entityId
        End Get
        Set(ByVal value As Long)
            ' As with DateKey, boxing a Long never yields Nothing, so a new value counts as a
            ' change only when Equals finds it different.
            If (CObj(_entityId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityId) IsNot Nothing) Then
                _entityId = value
                _items = Nothing
                OnPropertyChanged("EntityId")
            End If
        End Set
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly, bypassing the setters, so OnPropertyChanged is not raised.
    ''' _items is still Nothing, so Items is built on its first read.
    ''' </summary>
    Public Sub New(ByVal storeNumber As String, ByVal dateKey As Date, ByVal extraKey As String, ByVal xmlData As String, ByVal entityId As Long)
        _storeNumber = storeNumber
        _dateKey = dateKey
        _extraKey = extraKey
        _xmlData = xmlData
        _entityId = entityId
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads named columns from the reader's current row through DataHelper, passing Nothing,
    ''' MxConstants.DATETIME_NULL or Long.MinValue as each column's fallback. Pass closeAfterRead
    ''' False when more rows are still to be read, because closing the reader ends the result set.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _storeNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
        _dateKey = DataHelper.TryGetValueFromReader(Of Date)(reader, "DateKey", MxConstants.DATETIME_NULL)
        _extraKey = DataHelper.TryGetValueFromReader(Of String)(reader, "ExtraKey", Nothing)
        _xmlData = DataHelper.TryGetValueFromReader(Of String)(reader, "XmlData", Nothing)
        _entityId = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityId", Long.MinValue)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same mapping as the reader constructor, but the string fallbacks are String.Empty rather
    ''' than Nothing. Validate's IsNullOrEmpty checks treat both alike.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _storeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
        _dateKey = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "DateKey", MxConstants.DATETIME_NULL)
        _extraKey = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ExtraKey", String.Empty)
        _xmlData = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "XmlData", String.Empty)
        _entityId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityId", Long.MinValue)
    End Sub

    ''' <summary>
    ''' Copies through the property setters rather than the fields, so each value that differs from
    ''' the new instance's defaults raises OnPropertyChanged.
    ''' </summary>
    Public Sub New(ByVal source As FormStructureDataImport)
        StoreNumber = source.StoreNumber
        DateKey = source.DateKey
        ExtraKey = source.ExtraKey
        XmlData = source.XmlData
        EntityId = source.EntityId
    End Sub

    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Rebuilt only after a setter has cleared it. Value-type fields are boxed at build
            ' time, so the dictionary is a snapshot whose keys match the property names.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("DateKey", _dateKey)
                _items.Add("ExtraKey", _extraKey)
                _items.Add("XmlData", _xmlData)
                _items.Add("EntityId", _entityId)
            End If
            Return _items
        End Get
    End Property

    Public Shared ReadOnly Property Empty() As FormStructureDataImport
        Get
            ' The instance is fully populated in a local before being stored in _empty. Its
            ' EntityId of Long.MinValue differs from the default 0, so that setter records a
            ' change.
            If _empty Is Nothing Then
                Dim emptyInstance As New FormStructureDataImport()
                With emptyInstance
                    .StoreNumber = String.Empty
                    .DateKey = MxConstants.DATETIME_NULL
                    .ExtraKey = String.Empty
                    .XmlData = String.Empty
                    .EntityId = Long.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Uses reflection to list the five data properties in the same order as the Items keys.
    ''' Type.GetProperty returns Nothing for a name that no longer exists, so renaming a property
    ''' leaves a Nothing entry here.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection
        Dim entityType As Type = GetType(FormStructureDataImport)
        properties.Add(entityType.GetProperty("StoreNumber"))
        properties.Add(entityType.GetProperty("DateKey"))
        properties.Add(entityType.GetProperty("ExtraKey"))
        properties.Add(entityType.GetProperty("XmlData"))
        properties.Add(entityType.GetProperty("EntityId"))
        Return properties
    End Function

    ''' <summary>
    ''' Returns the same property list, built anew on each call.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
End Class
