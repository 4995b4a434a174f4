' Holds one imported row of store characteristic data: a store number, an entity ID, six
' hierarchical level name/value pairs and six attribute name/value pairs. An instance is filled
' from constructor arguments, from the current row of an IDataReader, from an IDictionary, or from
' another instance, and is then exposed to the import pipeline through its interfaces. Each public
' setter raises OnPropertyChanged only when the value really changes, and it clears the cached
' Items dictionary so the next read rebuilds it. Validation runs lazily on the first IsValid read.
' It combines an entity ID check, the CharacteristicImportHelper built around this instance and an
' optional external validator, and the outcome is kept for later reads.
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.Data.SqlTypes
Imports System.Reflection
Imports RENVATEC.Utilities

Imports Brinofen.Common.Domain

<Serializable()> _
Public Class EntityCharacteristicImport
    Inherits EntityBase
    Implements IImportable, ICharacteristicImport
#Region " Public implementation of IImportable "

  ''' <summary>
  ''' Result of the last Validate run. It is only meaningful once _hasBeenValidated is True, which
  ''' is why IsValid runs Validate before returning it.
  ''' </summary>
  Private _isValid As Boolean
  ''' <summary>
  ''' Collects error events from the ID check and from the helper. Validate adds entries and never
  ''' clears the list, so callers read whatever the runs so far have added.
  ''' </summary>
  Private _validationErrors As New MxEventList
  ''' <summary>
  ''' Optional validator supplied from outside. Validate calls it only after both the ID check and
  ''' the helper checks have passed.
  ''' </summary>
  Private _validator As IValidator
  ''' <summary>
  ''' Set only at the end of a completed Validate run. Nothing in this class resets it, so property
  ''' changes after the first IsValid read do not start a new validation.
  ''' </summary>
  Private _hasBeenValidated As Boolean = False
  ''' <summary>
  ''' Shared by both RecordNumber implementations, IImportable's read/write one and
  ''' ICharacteristicImport's read-only one, so the value set by the importer is the value the
  ''' helper side sees.
  ''' </summary>
  Private _recordNumber As Integer
    ''' <summary>
    ''' Starts True and is only stored here. Whoever parses the record is expected to set it to
    ''' False when the field count is wrong.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True
    Private _recordImported As Boolean = False

    ''' <summary>
    ''' Created during field initialization, which runs before any constructor body, so the helper
    ''' exists before the store number or any other field is filled in. Each instance, copies
    ''' included, gets its own helper bound to itself.
    ''' </summary>
    Private _importHelper As New CharacteristicImportHelper(Me)
    ''' <summary>
    ''' The ICharacteristicImport members are private explicit implementations, so they are
    ''' reachable only through the interface. Each one reads the public Overridable property rather
    ''' than the field, so an override in a subclass also changes what the interface returns.
    ''' </summary>
    Private ReadOnly Property ICharacteristicImport_HierarchicalLevel1Name() As String Implements ICharacteristicImport.HierarchicalLevel1Name
        Get
            Return HierarchicalLevel1Name
        End Get
    End Property

    Private ReadOnly Property ICharacteristicImport_HierarchicalLevel1Value() As String Implements ICharacteristicImport.HierarchicalLevel1Value
        Get
            Return HierarchicalLevel1Value
        End Get
    End Property

    Private ReadOnly Property ICharacteristicImport_HierarchicalLevel2Name() As String Implements ICharacteristicImport.HierarchicalLevel2Name
        Get
            Return HierarchicalLevel2Name
        End Get
    End Property

    Private ReadOnly Property ICharacteristicImport_HierarchicalLevel2Value() As String Implements ICharacteristicImport.HierarchicalLevel2Value
        Get
            Return HierarchicalLevel2Value
        End Get
    End Property

    Private ReadOnly Property ICharacteristicImport_HierarchicalLevel3Name() As String Implements ICharacteristicImport.HierarchicalLevel3Name
        Get
            Return HierarchicalLevel3Name
        End Get
    End Property

    Private ReadOnly Property ICharacteristicImport_HierarchicalLevel3Value() As String Implements ICharacteristicImport.HierarchicalLevel3Value
        Get
            Return HierarchicalLevel3Value
        End Get
    End Property

    Private ReadOnly Property ICharacteristicImport_HierarchicalLevel4Name() As String Implements ICharacteristicImport.HierarchicalLevel4Name
        Get
            Return HierarchicalLevel4Name
        End Get
    End Property

    Private ReadOnly Property ICharacteristicImport_HierarchicalLevel4Value() As String Implements ICharacteristicImport.HierarchicalLevel4Value
        Get
            Return HierarchicalLevel4Value
        End Get
    End Property

    Private ReadOnly Property ICharacteristicImport_HierarchicalLevel5Name() As String Implements ICharacteristicImport.HierarchicalLevel5Name
        Get
            Return HierarchicalLevel5Name
        End Get
    End Property

    Private ReadOnly Property ICharacteristicImport_HierarchicalLevel5Value() As String Implements ICharacteristicImport.HierarchicalLevel5Value
        Get
            Return HierarchicalLevel5Value
        End Get
    End Property

    Private ReadOnly Property ICharacteristicImport_HierarchicalLevel6Name() As String Implements ICharacteristicImport.HierarchicalLevel6Name
        Get
            Return HierarchicalLevel6Name
        End Get
    End Property

    Private ReadOnly Property ICharacteristicImport_HierarchicalLevel6Value() As String Implements ICharacteristicImport.HierarchicalLevel6Value
        Get
            Return HierarchicalLevel6Value
        End Get
    End Property

    ''' <summary>
    ''' The attribute pairs follow the same read-only pattern as the hierarchical levels. They give
    ''' the helper access without exposing the setters through the interface.
    ''' </summary>
    Private ReadOnly Property ICharacteristicImport_Attribute1Name() As String Implements ICharacteristicImport.Attribute1Name
        Get
            Return Attribute1Name
        End Get
    End Property

    Private ReadOnly Property ICharacteristicImport_Attribute1Value() As String Implements ICharacteristicImport.Attribute1Value
        Get
            Return Attribute1Value
        End Get
    End Property

    Private ReadOnly Property ICharacteristicImport_Attribute2Name() As String Implements ICharacteristicImport.Attribute2Name
        Get
            Return Attribute2Name
        End Get
    End Property

    Private ReadOnly Property ICharacteristicImport_Attribute2Value() As String Implements ICharacteristicImport.Attribute2Value
        Get
            Return Attribute2Value
        End Get
    End Property

    Private ReadOnly Property ICharacteristicImport_Attribute3Name() As String Implements ICharacteristicImport.Attribute3Name
        Get
            Return Attribute3Name
        End Get
    End Property

    Private ReadOnly Property ICharacteristicImport_Attribute3Value() As String Implements ICharacteristicImport.Attribute3Value
        Get
            Return Attribute3Value
        End Get
    End Property

    Private ReadOnly Property ICharacteristicImport_Attribute4Name() As String Implements ICharacteristicImport.Attribute4Name
        Get
            Return Attribute4Name
        End Get
    End Property

    Private ReadOnly Property ICharacteristicImport_Attribute4Value() As String Implements ICharacteristicImport.Attribute4Value
        Get
            Return Attribute4Value
        End Get
    End Property

    Private ReadOnly Property ICharacteristicImport_Attribute5Name() As String Implements ICharacteristicImport.Attribute5Name
        Get
            Return Attribute5Name
        End Get
    End Property

    Private ReadOnly Property ICharacteristicImport_Attribute5Value() As String Implements ICharacteristicImport.Attribute5Value
        Get
            Return Attribute5Value
        End Get
    End Property

    Private ReadOnly Property ICharacteristicImport_Attribute6Name() As String Implements ICharacteristicImport.Attribute6Name
        Get
            Return Attribute6Name
        End Get
    End Property

    Private ReadOnly Property ICharacteristicImport_Attribute6Value() As String Implements ICharacteristicImport.Attribute6Value
        Get
            Return Attribute6Value
        End Get
    End Property

    ''' <summary>
    ''' Returns the same backing field as the public RecordNumber, so both interfaces always agree
    ''' on the number.
    ''' </summary>
    Private ReadOnly Property ICharacteristicImport_RecordNumber() As Integer Implements ICharacteristicImport.RecordNumber
        Get
            Return _recordNumber
        End Get
    End Property

    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(ByVal Value As Boolean)
            _fieldCountCorrect = Value
        End Set
    End Property
    ''' <summary>
    ''' Always returns a Nullable with no value, whatever EntityID currently holds.
    ''' </summary>
    Public Function GetEntityID() As Nullable(Of Long) Implements IImportable.GetEntityID
        Return Nothing
    End Function
    ''' <summary>
    ''' Rebuilt on every read. The store part comes first, and the helper's text is appended
    ''' straight after the separator with no added space. For example, a StoreNumber of "0042" gives
    ''' "StoreNumber: 0042 |" followed by the helper's text. A Nothing store number formats as an
    ''' empty string, which gives "StoreNumber:  |".
    ''' </summary>
    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            Dim identifier As New System.Text.StringBuilder
            identifier.AppendFormat("StoreNumber: {0} |", StoreNumber)
            identifier.Append(_importHelper.GetRecordIdentifier)
            Return identifier.ToString
        End Get
    End Property

    Public Property RecordImported() As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(ByVal Value As Boolean)
            _recordImported = Value
        End Set
    End Property

    ''' <summary>
    ''' Excluded from XML serialization. The getter returns a new empty dictionary on every read and
    ''' the setter discards its argument, so entries a caller adds to the returned dictionary are
    ''' never seen again.
    ''' </summary>
    <XmlIgnore()> _
    Public Property Translations() As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
        Get
            Return New Dictionary(Of String, String)
        End Get
        Set(ByVal value As Dictionary(Of String, String))

        End Set
    End Property
  Private _storeNumber As String
#End Region

  ''' <summary>
  ''' Lazily built snapshot of all field values, handed out by Items. Nothing here means "rebuild on
  ''' next read", and every setter sets it back to Nothing when it stores a change.
  ''' </summary>
  Private _items As Dictionary(Of String, Object)

  ''' <summary>
  ''' Excluded from XML serialization, so the number exists only in memory for the import run that
  ''' assigned it.
  ''' </summary>
  <XmlIgnore()> _
  Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
    Get
      Return _recordNumber
    End Get
    Set(ByVal Value As Integer)
      _recordNumber = Value
    End Set
  End Property

  ''' <summary>
  ''' Assign this before the first IsValid read. Validation runs once, so a validator set afterwards
  ''' is never consulted.
  ''' </summary>
  Public Property ExternalValidator() As IValidator Implements IValidatable.ExternalValidator
    Get
      Return _validator
    End Get
    Set(ByVal Value As IValidator)
      _validator = Value
    End Set
  End Property

  ''' <summary>
  ''' The first read triggers Validate. Every later read returns the stored result without checking
  ''' again, even if properties have changed since.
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

  Private Sub Validate()
    ' Starts from valid, and each check below can only pull the result down, except the external
    ' validator, whose answer replaces it.
    _isValid = True
    Dim internalValid As Boolean
    'Hard Code validation for the object here

    If EntityID = 0 OrElse EntityID = Long.MinValue Then
      ' Both 0 and Int64.MinValue count as a missing ID. The parameterless constructor leaves 0,
      ' and the reader and dictionary constructors and Empty fall back to Int64.MinValue, so for
      ' example a row with no EntityID column fails here. The helper still runs afterwards, so its
      ' errors are collected as well.
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.ERROR, String.Format("Store Number: {0} is invalid.", StoreNumber)))
    End If

    ' The helper adds its own errors to the same list, and its result counts like the ID test.
    internalValid = _importHelper.Validate(_validationErrors)
    ' Example: an ID of 0 with the helper returning True still gives False, and the helper's
    ' errors sit in the list next to the store number error.
    _isValid = _isValid AndAlso internalValid

    ' The external validator is reached only when both internal checks passed. Its Boolean then
    ' becomes the whole result, and any errors it records go wherever that validator keeps them,
    ' not into _validationErrors.
    If _isValid Then
      'If the object is valid, call the external validator here.
        If internalValid AndAlso _validator IsNot Nothing Then
            _isValid = _validator.Validate(Me)
        End If


    End If

    ' Set last. If the helper or the external validator throws, the flag stays False, and the next
    ' IsValid read runs Validate again, adding errors on top of those already in the list.
    _hasBeenValidated = True
  End Sub

  ''' <summary>
  ''' Every string setter uses the same change test. AndAlso binds tighter than OrElse, so it reads
  ''' as: old Nothing and new set, or new set and different from old, or new Nothing and old set.
  ''' The first clause catches the old-is-Nothing case before Equals is called on it. String.Equals
  ''' is an ordinal, case-sensitive comparison, so "a" to "A" counts as a change, while assigning
  ''' the same text again raises no event and keeps the Items cache.
  ''' </summary>
  Public Overridable Property StoreNumber() As String
    Get
      Return _storeNumber
    End Get
    Set(ByVal Value As String)
      If _storeNumber Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is _
       Nothing AndAlso Not _storeNumber.Equals(Value)) OrElse Value Is Nothing AndAlso Not _storeNumber Is Nothing Then
        _storeNumber = Value
        _items = Nothing
        OnPropertyChanged("StoreNumber")
      End If
    End Set
  End Property


  Private _entityID As Long

  ''' <summary>
  ''' The same test written for a Long. CObj boxes the value, and a boxed Long is never Nothing, so
  ''' the first and third clauses are always False. A change therefore means only "not equal":
  ''' setting 5 to 5 does nothing, while setting 5 to 7 stores the value, clears Items and raises
  ''' the event.
  ''' </summary>
  Public Overridable Property EntityID() As Long
    Get
      Return _entityID
    End Get
    Set(ByVal Value As Long)
      ' Only a differing ID clears _items, so Items never reports a stale EntityID.
      If CObj(_entityID) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is _
       Nothing AndAlso Not _entityID.Equals(Value)) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_entityID) Is Nothing Then
        _entityID = Value
        _items = Nothing
        OnPropertyChanged("EntityID")
      End If
    End Set
  End Property


  Private _hierarchicalLevel1Name As String

  Public Overridable Property HierarchicalLevel1Name() As String
    Get
      Return _hierarchicalLevel1Name
    End Get
    Set(ByVal Value As String)
      ' Same change test as StoreNumber. Setting Nothing over Nothing, or the same text again,
      ' raises no OnPropertyChanged and leaves the Items cache intact.
      If _hierarchicalLevel1Name Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is _
       Nothing AndAlso Not _hierarchicalLevel1Name.Equals(Value)) OrElse Value Is Nothing AndAlso Not _hierarchicalLevel1Name Is Nothing Then
        _hierarchicalLevel1Name = Value
        _items = Nothing
        OnPropertyChanged("HierarchicalLevel1Name")
      End If
    End Set
  End Property


  Private _hierarchicalLevel1Value As String

  Public Overridable Property HierarchicalLevel1Value() As String
    Get
      Return _hierarchicalLevel1Value
    End Get
    Set(ByVal Value As String)
      ' The value half of the first level pair. It is stored independently of its name, so a name
      ' can be set without a value and the other way round.
      If _hierarchicalLevel1Value Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is _
       Nothing AndAlso Not _hierarchicalLevel1Value.Equals(Value)) OrElse Value Is Nothing AndAlso Not _hierarchicalLevel1Value Is Nothing Then
        _hierarchicalLevel1Value = Value
        _items = Nothing
        OnPropertyChanged("HierarchicalLevel1Value")
      End If
    End Set
  End Property


  Private _hierarchicalLevel2Name As String

  Public Overridable Property HierarchicalLevel2Name() As String
    Get
      Return _hierarchicalLevel2Name
    End Get
    Set(ByVal Value As String)
      If _hierarchicalLevel2Name Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is _
       Nothing AndAlso Not _hierarchicalLevel2Name.Equals(Value)) OrElse Value Is Nothing AndAlso Not _hierarchicalLevel2Name Is Nothing Then
        _hierarchicalLevel2Name = Value
        _items = Nothing
        OnPropertyChanged("HierarchicalLevel2Name")
      End If
    End Set
  End Property


  Private _hierarchicalLevel2Value As String

  Public Overridable Property HierarchicalLevel2Value() As String
    Get
      Return _hierarchicalLevel2Value
    End Get
    Set(ByVal Value As String)
      If _hierarchicalLevel2Value Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is _
       Nothing AndAlso Not _hierarchicalLevel2Value.Equals(Value)) OrElse Value Is Nothing AndAlso Not _hierarchicalLevel2Value Is Nothing Then
        _hierarchicalLevel2Value = Value
        _items = Nothing
        OnPropertyChanged("HierarchicalLevel2Value")
      End If
    End Set
  End Property


  Private _hierarchicalLevel3Name As String

  Public Overridable Property HierarchicalLevel3Name() As String
    Get
      Return _hierarchicalLevel3Name
    End Get
    Set(ByVal Value As String)
      If _hierarchicalLevel3Name Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is _
       Nothing AndAlso Not _hierarchicalLevel3Name.Equals(Value)) OrElse Value Is Nothing AndAlso Not _hierarchicalLevel3Name Is Nothing Then
        _hierarchicalLevel3Name = Value
        _items = Nothing
        OnPropertyChanged("HierarchicalLevel3Name")
      End If
    End Set
  End Property


  Private _hierarchicalLevel3Value As String

  Public Overridable Property HierarchicalLevel3Value() As String
    Get
      Return _hierarchicalLevel3Value
    End Get
    Set(ByVal Value As String)
      If _hierarchicalLevel3Value Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is _
       Nothing AndAlso Not _hierarchicalLevel3Value.Equals(Value)) OrElse Value Is Nothing AndAlso Not _hierarchicalLevel3Value Is Nothing Then
        _hierarchicalLevel3Value = Value
        _items = Nothing
        OnPropertyChanged("HierarchicalLevel3Value")
      End If
    End Set
  End Property


  Private _hierarchicalLevel4Name As String

  Public Overridable Property HierarchicalLevel4Name() As String
    Get
      Return _hierarchicalLevel4Name
    End Get
    Set(ByVal Value As String)
      ' Every setter ends by clearing _items, so a read of Items after any change reflects the new
      ' field values.
      If _hierarchicalLevel4Name Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is _
       Nothing AndAlso Not _hierarchicalLevel4Name.Equals(Value)) OrElse Value Is Nothing AndAlso Not _hierarchicalLevel4Name Is Nothing Then
        _hierarchicalLevel4Name = Value
        _items = Nothing
        OnPropertyChanged("HierarchicalLevel4Name")
      End If
    End Set
  End Property


  Private _hierarchicalLevel4Value As String

  Public Overridable Property HierarchicalLevel4Value() As String
    Get
      Return _hierarchicalLevel4Value
    End Get
    Set(ByVal Value As String)
      If _hierarchicalLevel4Value Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is _
       Nothing AndAlso Not _hierarchicalLevel4Value.Equals(Value)) OrElse Value Is Nothing AndAlso Not _hierarchicalLevel4Value Is Nothing Then
        _hierarchicalLevel4Value = Value
        _items = Nothing
        OnPropertyChanged("HierarchicalLevel4Value")
      End If
    End Set
  End Property


  Private _hierarchicalLevel5Name As String

  Public Overridable Property HierarchicalLevel5Name() As String
    Get
      Return _hierarchicalLevel5Name
    End Get
    Set(ByVal Value As String)
      If _hierarchicalLevel5Name Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is _
       Nothing AndAlso Not _hierarchicalLevel5Name.Equals(Value)) OrElse Value Is Nothing AndAlso Not _hierarchicalLevel5Name Is Nothing Then
        _hierarchicalLevel5Name = Value
        _items = Nothing
        OnPropertyChanged("HierarchicalLevel5Name")
      End If
    End Set
  End Property


  Private _hierarchicalLevel5Value As String

  Public Overridable Property HierarchicalLevel5Value() As String
    Get
      Return _hierarchicalLevel5Value
    End Get
    Set(ByVal Value As String)
      If _hierarchicalLevel5Value Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is _
       Nothing AndAlso Not _hierarchicalLevel5Value.Equals(Value)) OrElse Value Is Nothing AndAlso Not _hierarchicalLevel5Value Is Nothing Then
        _hierarchicalLevel5Value = Value
        _items = Nothing
        OnPropertyChanged("HierarchicalLevel5Value")
      End If
    End Set
  End Property


  Private _hierarchicalLevel6Name As String

  Public Overridable Property HierarchicalLevel6Name() As String
    Get
      Return _hierarchicalLevel6Name
    End Get
    Set(ByVal Value As String)
      If _hierarchicalLevel6Name Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is _
       Nothing AndAlso Not _hierarchicalLevel6Name.Equals(Value)) OrElse Value Is Nothing AndAlso Not _hierarchicalLevel6Name Is Nothing Then
        _hierarchicalLevel6Name = Value
        _items = Nothing
        OnPropertyChanged("HierarchicalLevel6Name")
      End If
    End Set
  End Property


  Private _hierarchicalLevel6Value As String

  Public Overridable Property HierarchicalLevel6Value() As String
    Get
      Return _hierarchicalLevel6Value
    End Get
    Set(ByVal Value As String)
      If _hierarchicalLevel6Value Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is _
       Nothing AndAlso Not _hierarchicalLevel6Value.Equals(Value)) OrElse Value Is Nothing AndAlso Not _hierarchicalLevel6Value Is Nothing Then
        _hierarchicalLevel6Value = Value
        _items = Nothing
        OnPropertyChanged("HierarchicalLevel6Value")
      End If
    End Set
  End Property


  Private _attribute1Name As String

  Public Overridable Property Attribute1Name() As String
    Get
      Return _attribute1Name
    End Get
    Set(ByVal Value As String)
      ' Attribute setters follow the same three-clause test. A Nothing-to-empty-string change
      ' counts as a change, because Nothing and "" differ under this test.
      If _attribute1Name Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is _
       Nothing AndAlso Not _attribute1Name.Equals(Value)) OrElse Value Is Nothing AndAlso Not _attribute1Name Is Nothing Then
        _attribute1Name = Value
        _items = Nothing
        OnPropertyChanged("Attribute1Name")
      End If
    End Set
  End Property


  Private _attribute1Value As String

  Public Overridable Property Attribute1Value() As String
    Get
      Return _attribute1Value
    End Get
    Set(ByVal Value As String)
      If _attribute1Value Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is _
       Nothing AndAlso Not _attribute1Value.Equals(Value)) OrElse Value Is Nothing AndAlso Not _attribute1Value Is Nothing Then
        _attribute1Value = Value
        _items = Nothing
        OnPropertyChanged("Attribute1Value")
      End If
    End Set
  End Property


  Private _attribute2Name As String

  Public Overridable Property Attribute2Name() As String
    Get
      Return _attribute2Name
    End Get
    Set(ByVal Value As String)
      If _attribute2Name Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is _
       Nothing AndAlso Not _attribute2Name.Equals(Value)) OrElse Value Is Nothing AndAlso Not _attribute2Name Is Nothing Then
        _attribute2Name = Value
        _items = Nothing
        OnPropertyChanged("Attribute2Name")
      End If
    End Set
  End Property


  Private _attribute2Value As String

  Public Overridable Property Attribute2Value() As String
    Get
      Return _attribute2Value
    End Get
    Set(ByVal Value As String)
      If _attribute2Value Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is _
       Nothing AndAlso Not _attribute2Value.Equals(Value)) OrElse Value Is Nothing AndAlso Not _attribute2Value Is Nothing Then
        _attribute2Value = Value
        _items = Nothing
        OnPropertyChanged("Attribute2Value")
      End If
    End Set
  End Property


  Private _attribute3Name As String

  Public Overridable Property Attribute3Name() As String
    Get
      Return _attribute3Name
    End Get
    Set(ByVal Value As String)
      If _attribute3Name Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is _
       Nothing AndAlso Not _attribute3Name.Equals(Value)) OrElse Value Is Nothing AndAlso Not _attribute3Name Is Nothing Then
        _attribute3Name = Value
        _items = Nothing
        OnPropertyChanged("Attribute3Name")
      End If
    End Set
  End Property


  Private _attribute3Value As String

  Public Overridable Property Attribute3Value() As String
    Get
      Return _attribute3Value
    End Get
    Set(ByVal Value As String)
      If _attribute3Value Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is _
       Nothing AndAlso Not _attribute3Value.Equals(Value)) OrElse Value Is Nothing AndAlso Not _attribute3Value Is Nothing Then
        _attribute3Value = Value
        _items = Nothing
        OnPropertyChanged("Attribute3Value")
      End If
    End Set
  End Property


  Private _attribute4Name As String

  Public Overridable Property Attribute4Name() As String
    Get
      Return _attribute4Name
    End Get
    Set(ByVal Value As String)
      If _attribute4Name Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is _
       Nothing AndAlso Not _attribute4Name.Equals(Value)) OrElse Value Is Nothing AndAlso Not _attribute4Name Is Nothing Then
        _attribute4Name = Value
        _items = Nothing
        OnPropertyChanged("Attribute4Name")
      End If
    End Set
  End Property


  Private _attribute4Value As String

  Public Overridable Property Attribute4Value() As String
    Get
      Return _attribute4Value
    End Get
    Set(ByVal Value As String)
      If _attribute4Value Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is _
       Nothing AndAlso Not _attribute4Value.Equals(Value)) OrElse Value Is Nothing AndAlso Not _attribute4Value Is Nothing Then
        _attribute4Value = Value
        _items = Nothing
        OnPropertyChanged("Attribute4Value")
      End If
    End Set
  End Property


  Private _attribute5Name As String

  Public Overridable Property Attribute5Name() As String
    Get
      Return _attribute5Name
    End Get
    Set(ByVal Value As String)
      If _attribute5Name Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is _
       Nothing AndAlso Not _attribute5Name.Equals(Value)) OrElse Value Is Nothing AndAlso Not _attribute5Name Is Nothing Then
        _attribute5Name = Value
        _items = Nothing
        OnPropertyChanged("Attribute5Name")
      End If
    End Set
  End Property


  Private _attribute5Value As String

  Public Overridable Property Attribute5Value() As String
    Get
      Return _attribute5Value
    End Get
    Set(ByVal Value As String)
      If _attribute5Value Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is _
       Nothing AndAlso Not _attribute5Value.Equals(Value)) OrElse Value Is Nothing AndAlso Not _attribute5Value Is Nothing Then
        _attribute5Value = Value
        _items = Nothing
        OnPropertyChanged("Attribute5Value")
      End If
    End Set
  End Property


  Private _attribute6Name As String

  Public Overridable Property Attribute6Name() As String
    Get
      Return _attribute6Name
    End Get
    Set(ByVal Value As String)
      If _attribute6Name Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is _
       Nothing AndAlso Not _attribute6Name.Equals(Value)) OrElse Value Is Nothing AndAlso Not _attribute6Name Is Nothing Then
        _attribute6Name = Value
        _items = Nothing
        OnPropertyChanged("Attribute6Name")
      End If
    End Set
  End Property


  Private _attribute6Value As String

  Public Overridable Property Attribute6Value() As String
    Get
      Return _attribute6Value
    End Get
    Set(ByVal Value As String)
      ' Last field setter. It keeps the same rule that only a real change invalidates the Items
      ' cache and raises the event.
      If _attribute6Value Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is _
       Nothing AndAlso Not _attribute6Value.Equals(Value)) OrElse Value Is Nothing AndAlso Not _attribute6Value Is Nothing Then
        _attribute6Value = Value
        _items = Nothing
        OnPropertyChanged("Attribute6Value")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Leaves every field at its default: all strings Nothing and EntityID 0. Such an instance fails
  ''' the ID check in Validate until EntityID is set.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Writes the fields directly instead of going through the setters, so no OnPropertyChanged is
  ''' raised. _items needs no clearing because it is still Nothing on a new instance.
  ''' </summary>
  Public Sub New(ByVal storeNumber As String, _
    ByVal entityID As Long, _
    ByVal hierarchicalLevel1Name As String, _
    ByVal hierarchicalLevel1Value As String, _
    ByVal hierarchicalLevel2Name As String, _
    ByVal hierarchicalLevel2Value As String, _
    ByVal hierarchicalLevel3Name As String, _
    ByVal hierarchicalLevel3Value As String, _
    ByVal hierarchicalLevel4Name As String, _
    ByVal hierarchicalLevel4Value As String, _
    ByVal hierarchicalLevel5Name As String, _
    ByVal hierarchicalLevel5Value As String, _
    ByVal hierarchicalLevel6Name As String, _
    ByVal hierarchicalLevel6Value As String, _
    ByVal attribute1Name As String, _
    ByVal attribute1Value As String, _
    ByVal attribute2Name As String, _
    ByVal attribute2Value As String, _
    ByVal attribute3Name As String, _
    ByVal attribute3Value As String, _
    ByVal attribute4Name As String, _
    ByVal attribute4Value As String, _
    ByVal attribute5Name As String, _
    ByVal attribute5Value As String, _
    ByVal attribute6Name As String, _
    ByVal attribute6Value As String)
    _storeNumber = storeNumber
    _entityID = entityID
    _hierarchicalLevel1Name = hierarchicalLevel1Name
    _hierarchicalLevel1Value = hierarchicalLevel1Value
    _hierarchicalLevel2Name = hierarchicalLevel2Name
    _hierarchicalLevel2Value = hierarchicalLevel2Value
    _hierarchicalLevel3Name = hierarchicalLevel3Name
    _hierarchicalLevel3Value = hierarchicalLevel3Value
    _hierarchicalLevel4Name = hierarchicalLevel4Name
    _hierarchicalLevel4Value = hierarchicalLevel4Value
    _hierarchicalLevel5Name = hierarchicalLevel5Name
    _hierarchicalLevel5Value = hierarchicalLevel5Value
    _hierarchicalLevel6Name = hierarchicalLevel6Name
    _hierarchicalLevel6Value = hierarchicalLevel6Value
    _attribute1Name = attribute1Name
    _attribute1Value = attribute1Value
    _attribute2Name = attribute2Name
    _attribute2Value = attribute2Value
    _attribute3Name = attribute3Name
    _attribute3Value = attribute3Value
    _attribute4Name = attribute4Name
    _attribute4Value = attribute4Value
    _attribute5Name = attribute5Name
    _attribute5Value = attribute5Value
    _attribute6Name = attribute6Name
    _attribute6Value = attribute6Value
  End Sub

  ''' <summary>
  ''' Reads the reader's current row and then closes the reader, so this overload fits a single-row
  ''' read. To loop over several rows, use the overload that takes closeAfterRead as False.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Each field is looked up by a column name equal to its property name. Strings fall back to
  ''' Nothing and EntityID falls back to Int64.MinValue, which the ID check in Validate rejects, so
  ''' a missing EntityID column makes the record invalid.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    _storeNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
    _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", System.Int64.MinValue)
    _hierarchicalLevel1Name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "HierarchicalLevel1Name", Nothing)
    _hierarchicalLevel1Value = MxDataUtility.TryGetValueFromReader(Of String)(reader, "HierarchicalLevel1Value", Nothing)
    _hierarchicalLevel2Name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "HierarchicalLevel2Name", Nothing)
    _hierarchicalLevel2Value = MxDataUtility.TryGetValueFromReader(Of String)(reader, "HierarchicalLevel2Value", Nothing)
    _hierarchicalLevel3Name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "HierarchicalLevel3Name", Nothing)
    _hierarchicalLevel3Value = MxDataUtility.TryGetValueFromReader(Of String)(reader, "HierarchicalLevel3Value", Nothing)
    _hierarchicalLevel4Name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "HierarchicalLevel4Name", Nothing)
    _hierarchicalLevel4Value = MxDataUtility.TryGetValueFromReader(Of String)(reader, "HierarchicalLevel4Value", Nothing)
    _hierarchicalLevel5Name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "HierarchicalLevel5Name", Nothing)
    _hierarchicalLevel5Value = MxDataUtility.TryGetValueFromReader(Of String)(reader, "HierarchicalLevel5Value", Nothing)
    _hierarchicalLevel6Name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "HierarchicalLevel6Name", Nothing)
    _hierarchicalLevel6Value = MxDataUtility.TryGetValueFromReader(Of String)(reader, "HierarchicalLevel6Value", Nothing)
    _attribute1Name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Attribute1Name", Nothing)
    _attribute1Value = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Attribute1Value", Nothing)
    _attribute2Name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Attribute2Name", Nothing)
    _attribute2Value = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Attribute2Value", Nothing)
    _attribute3Name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Attribute3Name", Nothing)
    _attribute3Value = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Attribute3Value", Nothing)
    _attribute4Name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Attribute4Name", Nothing)
    _attribute4Value = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Attribute4Value", Nothing)
    _attribute5Name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Attribute5Name", Nothing)
    _attribute5Value = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Attribute5Value", Nothing)
    _attribute6Name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Attribute6Name", Nothing)
    _attribute6Value = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Attribute6Value", Nothing)

    ' Closing is done here, after every field has been read. A caller passing False keeps
    ' ownership of the reader and must close it itself.
    If (closeAfterRead) Then
      reader.Close()
    End If
  End Sub

  ''' <summary>
  ''' Keys are the property names. Unlike the reader constructor, missing strings fall back to
  ''' String.Empty rather than Nothing, so the two sources give different values for the same
  ''' missing field, both in Items and under the setters' change test. EntityID still falls back to
  ''' Int64.MinValue.
  ''' </summary>
  Public Sub New(ByVal dictionary As IDictionary)
    _storeNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
    _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", System.Int64.MinValue)
    _hierarchicalLevel1Name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "HierarchicalLevel1Name", String.Empty)
    _hierarchicalLevel1Value = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "HierarchicalLevel1Value", String.Empty)
    _hierarchicalLevel2Name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "HierarchicalLevel2Name", String.Empty)
    _hierarchicalLevel2Value = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "HierarchicalLevel2Value", String.Empty)
    _hierarchicalLevel3Name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "HierarchicalLevel3Name", String.Empty)
    _hierarchicalLevel3Value = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "HierarchicalLevel3Value", String.Empty)
    _hierarchicalLevel4Name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "HierarchicalLevel4Name", String.Empty)
    _hierarchicalLevel4Value = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "HierarchicalLevel4Value", String.Empty)
    _hierarchicalLevel5Name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "HierarchicalLevel5Name", String.Empty)
    _hierarchicalLevel5Value = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "HierarchicalLevel5Value", String.Empty)
    _hierarchicalLevel6Name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "HierarchicalLevel6Name", String.Empty)
    _hierarchicalLevel6Value = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "HierarchicalLevel6Value", String.Empty)
    _attribute1Name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Attribute1Name", String.Empty)
    _attribute1Value = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Attribute1Value", String.Empty)
    _attribute2Name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Attribute2Name", String.Empty)
    _attribute2Value = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Attribute2Value", String.Empty)
    _attribute3Name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Attribute3Name", String.Empty)
    _attribute3Value = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Attribute3Value", String.Empty)
    _attribute4Name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Attribute4Name", String.Empty)
    _attribute4Value = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Attribute4Value", String.Empty)
    _attribute5Name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Attribute5Name", String.Empty)
    _attribute5Value = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Attribute5Value", String.Empty)
    _attribute6Name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Attribute6Name", String.Empty)
    _attribute6Value = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Attribute6Value", String.Empty)
  End Sub

  ''' <summary>
  ''' Copies through the public setters, so each non-Nothing value raises OnPropertyChanged on the
  ''' new instance. Only the 26 data values are copied. RecordNumber, FieldCountCorrect,
  ''' RecordImported, the external validator and any validation state start fresh, and the copy gets
  ''' its own helper. A Nothing source throws NullReferenceException on the first line.
  ''' </summary>
  Public Sub New(ByVal source As EntityCharacteristicImport)
    Me.StoreNumber = source.StoreNumber
    Me.EntityID = source.EntityID
    Me.HierarchicalLevel1Name = source.HierarchicalLevel1Name
    Me.HierarchicalLevel1Value = source.HierarchicalLevel1Value
    Me.HierarchicalLevel2Name = source.HierarchicalLevel2Name
    Me.HierarchicalLevel2Value = source.HierarchicalLevel2Value
    Me.HierarchicalLevel3Name = source.HierarchicalLevel3Name
    Me.HierarchicalLevel3Value = source.HierarchicalLevel3Value
    Me.HierarchicalLevel4Name = source.HierarchicalLevel4Name
    Me.HierarchicalLevel4Value = source.HierarchicalLevel4Value
    Me.HierarchicalLevel5Name = source.HierarchicalLevel5Name
    Me.HierarchicalLevel5Value = source.HierarchicalLevel5Value
    Me.HierarchicalLevel6Name = source.HierarchicalLevel6Name
    Me.HierarchicalLevel6Value = source.HierarchicalLevel6Value
    Me.Attribute1Name = source.Attribute1Name
    Me.Attribute1Value = source.Attribute1Value
    Me.Attribute2Name = source.Attribute2Name
    Me.Attribute2Value = source.Attribute2Value
    Me.Attribute3Name = source.Attribute3Name
    Me.Attribute3Value = source.Attribute3Value
    Me.Attribute4Name = source.Attribute4Name
    Me.Attribute4Value = source.Attribute4Value
    Me.Attribute5Name = source.Attribute5Name
    Me.Attribute5Value = source.Attribute5Value
    Me.Attribute6Name = source.Attribute6Name
    Me.Attribute6Value = source.Attribute6Value
  End Sub

  ''' <summary>
  ''' Built on the first read after construction or after any setter change, and then the same
  ''' dictionary instance is returned. Keys are the property names in declaration order, and
  ''' EntityID is stored boxed as a Long. Edits a caller makes to the returned dictionary are not
  ''' written back to the fields.
  ''' </summary>
  <XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
    Get
      ' The setters set _items to Nothing on each real change, so this check is what keeps the
      ' snapshot current.
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)
        _items.Add("StoreNumber", _storeNumber)
        _items.Add("EntityID", _entityID)
        _items.Add("HierarchicalLevel1Name", _hierarchicalLevel1Name)
        _items.Add("HierarchicalLevel1Value", _hierarchicalLevel1Value)
        _items.Add("HierarchicalLevel2Name", _hierarchicalLevel2Name)
        _items.Add("HierarchicalLevel2Value", _hierarchicalLevel2Value)
        _items.Add("HierarchicalLevel3Name", _hierarchicalLevel3Name)
        _items.Add("HierarchicalLevel3Value", _hierarchicalLevel3Value)
        _items.Add("HierarchicalLevel4Name", _hierarchicalLevel4Name)
        _items.Add("HierarchicalLevel4Value", _hierarchicalLevel4Value)
        _items.Add("HierarchicalLevel5Name", _hierarchicalLevel5Name)
        _items.Add("HierarchicalLevel5Value", _hierarchicalLevel5Value)
        _items.Add("HierarchicalLevel6Name", _hierarchicalLevel6Name)
        _items.Add("HierarchicalLevel6Value", _hierarchicalLevel6Value)
        _items.Add("Attribute1Name", _attribute1Name)
        _items.Add("Attribute1Value", _attribute1Value)
        _items.Add("Attribute2Name", _attribute2Name)
        _items.Add("Attribute2Value", _attribute2Value)
        _items.Add("Attribute3Name", _attribute3Name)
        _items.Add("Attribute3Value", _attribute3Value)
        _items.Add("Attribute4Name", _attribute4Name)
        _items.Add("Attribute4Value", _attribute4Value)
        _items.Add("Attribute5Name", _attribute5Name)
        _items.Add("Attribute5Value", _attribute5Value)
        _items.Add("Attribute6Name", _attribute6Name)
        _items.Add("Attribute6Value", _attribute6Value)
      End If

      Return _items
    End Get
  End Property

  'static instance of an 'empty' 
  Private Shared _empty As EntityCharacteristicImport

  ''' <summary>
  ''' A single shared instance, created on first read and returned to every caller. Its setters are
  ''' public, so changing it changes it for everyone who uses Empty. Its EntityID is Int64.MinValue,
  ''' which fails the EntityID check in Validate.
  ''' </summary>
  Public Shared ReadOnly Property [Empty]() As EntityCharacteristicImport
    Get
      ' Built only once. It goes through the setters, so every string ends up as String.Empty
      ' rather than Nothing, unlike an instance from the parameterless constructor.
      If _empty Is Nothing Then
        Dim emptyInstance As New EntityCharacteristicImport()
        With emptyInstance
          .StoreNumber = String.Empty
          .EntityID = System.Int64.MinValue
          .HierarchicalLevel1Name = String.Empty
          .HierarchicalLevel1Value = String.Empty
          .HierarchicalLevel2Name = String.Empty
          .HierarchicalLevel2Value = String.Empty
          .HierarchicalLevel3Name = String.Empty
          .HierarchicalLevel3Value = String.Empty
          .HierarchicalLevel4Name = String.Empty
          .HierarchicalLevel4Value = String.Empty
          .HierarchicalLevel5Name = String.Empty
          .HierarchicalLevel5Value = String.Empty
          .HierarchicalLevel6Name = String.Empty
          .HierarchicalLevel6Value = String.Empty
          .Attribute1Name = String.Empty
          .Attribute1Value = String.Empty
          .Attribute2Name = String.Empty
          .Attribute2Value = String.Empty
          .Attribute3Name = String.Empty
          .Attribute3Value = String.Empty
          .Attribute4Name = String.Empty
          .Attribute4Value = String.Empty
          .Attribute5Name = String.Empty
          .Attribute5Value = String.Empty
          .Attribute6Name = String.Empty
          .Attribute6Value = String.Empty
        End With
        ' The shared field is assigned only after every property is filled, so a reader of _empty
        ' never sees a half-filled instance from this thread.
        _empty = emptyInstance
      End If

      Return _empty
    End Get
  End Property

  'UI Properties
#Region " UI Functions and Properties"

  ''' <summary>
  ''' Builds a new collection by reflection on each call, listing the same 26 properties in the same
  ''' order as Items. Type.GetProperty returns Nothing for a name it cannot find, so renaming a
  ''' property without updating its string here adds a Nothing entry. RecordNumber,
  ''' FieldCountCorrect and the other interface members are left out.
  ''' </summary>
  Public Shared Function PropertyInformation() As PropertyInfoCollection
    Dim propInfo As PropertyInfoCollection = New PropertyInfoCollection
    Dim pi As PropertyInfo
    Dim thisType As Type

    ' GetProperty with only a name searches public members, so the private ICharacteristicImport_
    ' implementations are never matched.
    thisType = GetType(EntityCharacteristicImport)

    pi = thisType.GetProperty("StoreNumber")
    propInfo.Add(pi)

    pi = thisType.GetProperty("EntityID")
    propInfo.Add(pi)

    pi = thisType.GetProperty("HierarchicalLevel1Name")
    propInfo.Add(pi)

    pi = thisType.GetProperty("HierarchicalLevel1Value")
    propInfo.Add(pi)

    pi = thisType.GetProperty("HierarchicalLevel2Name")
    propInfo.Add(pi)

    pi = thisType.GetProperty("HierarchicalLevel2Value")
    propInfo.Add(pi)

    pi = thisType.GetProperty("HierarchicalLevel3Name")
    propInfo.Add(pi)

    pi = thisType.GetProperty("HierarchicalLevel3Value")
    propInfo.Add(pi)

    pi = thisType.GetProperty("HierarchicalLevel4Name")
    propInfo.Add(pi)

    pi = thisType.GetProperty("HierarchicalLevel4Value")
    propInfo.Add(pi)

    pi = thisType.GetProperty("HierarchicalLevel5Name")
    propInfo.Add(pi)

    pi = thisType.GetProperty("HierarchicalLevel5Value")
    propInfo.Add(pi)

    pi = thisType.GetProperty("HierarchicalLevel6Name")
    propInfo.Add(pi)

    pi = thisType.GetProperty("HierarchicalLevel6Value")
    propInfo.Add(pi)

    pi = thisType.GetProperty("Attribute1Name")
    propInfo.Add(pi)

    pi = thisType.GetProperty("Attribute1Value")
    propInfo.Add(pi)

    pi = thisType.GetProperty("Attribute2Name")
    propInfo.Add(pi)

    pi = thisType.GetProperty("Attribute2Value")
    propInfo.Add(pi)

    pi = thisType.GetProperty("Attribute3Name")
    propInfo.Add(pi)

    pi = thisType.GetProperty("Attribute3Value")
    propInfo.Add(pi)

    pi = thisType.GetProperty("Attribute4Name")
    propInfo.Add(pi)

    pi = thisType.GetProperty("Attribute4Value")
    propInfo.Add(pi)

    pi = thisType.GetProperty("Attribute5Name")
    propInfo.Add(pi)

    pi = thisType.GetProperty("Attribute5Value")
    propInfo.Add(pi)

    pi = thisType.GetProperty("Attribute6Name")
    propInfo.Add(pi)

    pi = thisType.GetProperty("Attribute6Value")
    propInfo.Add(pi)


    Return propInfo
  End Function

  ''' <summary>
  ''' Returns a freshly built collection each time, identical in content and order to
  ''' PropertyInformation.
  ''' </summary>
  Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    ' This collection is already minimalized return the whole thing
    Return PropertyInformation()
  End Function

#End Region

End Class
