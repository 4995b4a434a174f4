''' <summary>
''' Declares the contracts an import record and its validator meet. An importable record is
''' validatable, a validatable object can hold an external validator, and that validator checks the
''' object and runs directives against it. A separate read-only contract carries up to six hierarchy
''' levels and six attributes as name and value pairs, with a record number.
''' </summary>
Public Interface IImportable
    Inherits IValidatable

    'simple property to pass around the record number for chunking
    Property RecordNumber() As Integer
    ''' <summary>
    ''' The return type is nullable, so a record need not resolve to an entity.
    ''' </summary>
    Function GetEntityID() As Nullable(Of Long)
    'complex string of the values uniquely identifying a record
    ReadOnly Property RecordIdentifier() As String
    ''' <summary>
    ''' Both keys and values are strings, and the property is settable, so the whole dictionary can
    ''' be replaced.
    ''' </summary>
    Property Translations() As Dictionary(Of String, String)
    Property RecordImported() As Boolean
    Property FieldCountCorrect As Boolean
End Interface

''' <summary>
''' IValidator and IValidatable refer to each other: Validate takes a target, and the target exposes
''' its validator through ExternalValidator.
''' </summary>
Public Interface IValidator
    Function Validate(ByVal target As IValidatable) As Boolean
    Property ValidationDirective As ValidationDirectiveCollection
    Sub PerformAction(ByVal target As IValidatable, ByVal directive As String)
    ''' <summary>
    ''' Answers true or false for a field and directive pair; the extended form below returns a
    ''' String instead.
    ''' </summary>
    Function CheckFieldDirective(ByVal fieldName As String, ByVal directive As String) As Boolean
    Function CheckFieldDirectiveExtendedValue(ByVal fieldName As String, ByVal directive As String) As String
End Interface

Public Interface IValidatable
    ReadOnly Property IsValid As Boolean
    ReadOnly Property ValidationErrors() As MxEventList
    Property ExternalValidator() As IValidator
End Interface

Public Interface ICharacteristicImport
    ReadOnly Property HierarchicalLevel1Name As String
    ReadOnly Property HierarchicalLevel1Value As String
    ReadOnly Property HierarchicalLevel2Name As String
    ReadOnly Property HierarchicalLevel2Value As String
    ReadOnly Property HierarchicalLevel3Name As String
    ReadOnly Property HierarchicalLevel3Value As String
    ReadOnly Property HierarchicalLevel4Name As String
    ReadOnly Property HierarchicalLevel4Value As String
    ReadOnly Property HierarchicalLevel5Name As String
    ReadOnly Property HierarchicalLevel5Value As String
    ReadOnly Property HierarchicalLevel6Name As String
    ReadOnly Property HierarchicalLevel6Value As String
    ReadOnly Property Attribute1Name As String
    ReadOnly Property Attribute1Value As String
    ReadOnly Property Attribute2Name As String
    ReadOnly Property Attribute2Value As String
    ReadOnly Property Attribute3Name As String
    ReadOnly Property Attribute3Value As String
    ReadOnly Property Attribute4Name As String
    ReadOnly Property Attribute4Value As String
    ReadOnly Property Attribute5Name As String
    ReadOnly Property Attribute5Value As String
    ReadOnly Property Attribute6Name As String
    ReadOnly Property Attribute6Value As String
    ''' <summary>
    ''' RecordNumber is read-only here, while IImportable exposes it as read-write.
    ''' </summary>
    ReadOnly Property RecordNumber As Integer


End Interface
