' Holds one imported row about a sales item (its code, resolved numeric ID and description, seven
' hierarchical-level name/value pairs and six attribute name/value pairs) and lets an import
' pipeline check it. A row can be filled from a data reader, a dictionary, explicit arguments or a
' copy of another row. The reader and dictionary paths fall back to Long.MinValue for the ID, and
' Validate later reports that value as an unresolved item code. Validation runs lazily on the
' first read of IsValid. The class checks the code and ID itself, then passes the shared error
' list to a CharacteristicImportHelper built around this instance, and consults the optional
' external validator only if both checks pass. Each item, level and attribute setter clears the
' cached Items dictionary and raises a change notification, so Items tracks the current fields,
' while the validation result is computed once and is not reset by later edits.
#Region "   Imports   "

Imports System.ComponentModel
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data


#End Region
''' <summary>
''' Serializable marks the instance for runtime serialization of its fields; the two dictionary
''' properties carry XmlIgnore so XML serialization does not try to write them.
''' </summary>
<Serializable()> _
Public Class SalesItemCharacteristicImport
Inherits EntityBase
Implements IImportable
Implements ICharacteristicImport

#Region "   Declarations   "

' IImportable

Private _isValid As Boolean
''' <summary>
''' One list for the lifetime of the object: Validate and the helper both append to it, and
''' ValidationErrors returns this same instance, so callers see every message added to it.
''' </summary>
Private _validationErrors As New MxEventList
''' <summary>
''' Optional extra check supplied through ExternalValidator; when it is Nothing, validation ends
''' after the built-in and helper checks.
''' </summary>
Private _validator As IValidator
''' <summary>
''' Set at the end of Validate and never cleared anywhere in this class, so the checks run at most
''' once per instance.
''' </summary>
Private _hasBeenValidated As Boolean = False
''' <summary>
''' Read by both the public RecordNumber and the explicit ICharacteristicImport.RecordNumber, so the
''' two always report the same value.
''' </summary>
Private _recordNumber As Integer


''' <summary>
''' Starts True and nothing in this class sets it False; it is only stored for the caller through
''' FieldCountCorrect and plays no part in Validate.
''' </summary>
Private _fieldCountCorrect As Boolean = True
''' <summary>
''' Only stored and returned through RecordImported; no other member reads it.
''' </summary>
Private _recordImported As Boolean = False

''' <summary>
''' A field initializer, so each new instance gets its own helper, handed this object before the
''' constructor body fills any fields; it supplies the tail of RecordIdentifier and the level and
''' attribute checks in Validate.
''' </summary>
Private _importHelper As CharacteristicImportHelper = New CharacteristicImportHelper(Me)

''' <summary>
''' DebuggerBrowsable Never hides these backing fields from debugger views, so the debugger lists
''' the public properties without duplicate field entries.
''' </summary>
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemCode As String
''' <summary>
''' Holds Long.MinValue when the reader or dictionary constructor found no ID, or when Empty set it;
''' Validate treats that value as an unresolved code.
''' </summary>
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemID As Long
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemDescription As String
''' <summary>
''' Each hierarchy level and each attribute is stored as a separate name field and value field
''' rather than in a collection, so adding a level means adding a field, a property, a constructor
''' argument, a dictionary key and a PropertyInformation entry.
''' </summary>
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _hierarchicalLevel1Name As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _hierarchicalLevel1Value As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _hierarchicalLevel2Name As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _hierarchicalLevel2Value As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _hierarchicalLevel3Name As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _hierarchicalLevel3Value As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _hierarchicalLevel4Name As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _hierarchicalLevel4Value As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _hierarchicalLevel5Name As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _hierarchicalLevel5Value As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _hierarchicalLevel6Name As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _hierarchicalLevel6Value As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _hierarchicalLevel7Name As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _hierarchicalLevel7Value As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _attribute1Name As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _attribute1Value As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _attribute2Name As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _attribute2Value As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _attribute3Name As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _attribute3Value As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _attribute4Name As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _attribute4Value As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _attribute5Name As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _attribute5Value As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _attribute6Name As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _attribute6Value As String

' Interface property implementation
Private ReadOnly Property ICharacteristicImport_HierarchicalLevel1Name() As String Implements ICharacteristicImport.HierarchicalLevel1Name
    Get
        ' The explicit ICharacteristicImport members are private and read-only and forward to the
        ' public properties, so code holding the record only as that interface cannot change
        ' values, and an override of an Overridable property is what the interface returns too.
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
''' The attribute members forward in the same way as the level members above, each returning its
''' public counterpart unchanged.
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
''' Reads the field directly rather than going through RecordNumber; the two give the same stored
''' value.
''' </summary>
Private ReadOnly Property ICharacteristicImport_RecordNumber As Integer Implements ICharacteristicImport.RecordNumber
    Get
        Return _recordNumber
    End Get
End Property

#End Region

#Region "   Properties   "

''' <summary>
''' Set by the importing code; Validate never reads it, so a False value here does not by itself
''' make IsValid False.
''' </summary>
Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
    Get
        Return _fieldCountCorrect
    End Get
    Set(ByVal value As Boolean)
        _fieldCountCorrect = value
    End Set
End Property

''' <summary>
''' Returns the unique identifier that represents the identifier for this item. 
''' For use where the specification requires that an Identifier is available 
''' this method is used to abstract away any concept of identifier and simply requires
''' that any business object is relevant to provide this.
''' </summary>
''' <returns>Nothing, as an import record has no unique identifier</returns>
''' <remarks></remarks>
Public Function GetEntityID() As Long? Implements IImportable.GetEntityID

    ' An empty Long? has HasValue False; SalesItemID is not returned here even when it has been
    ' resolved.
    Return New Long?()

End Function

''' <summary>
''' Builds a fresh string on each read, with the sales item code first and then the helper's text
''' for the level and attribute fields. For code ABC the result starts "SalesItemCode: ABC |"
''' followed directly by the helper's text; a code of Nothing is formatted as an empty string,
''' giving "SalesItemCode:  |".
''' </summary>
Public ReadOnly Property RecordIdentifier() As String _
    Implements IImportable.RecordIdentifier

    Get
        Dim identifier As Text.StringBuilder = New Text.StringBuilder()


        identifier.AppendFormat("SalesItemCode: {0} |", SalesItemCode)


        identifier.AppendFormat(_importHelper.GetRecordIdentifier())

        Return identifier.ToString
    End Get
End Property

''' <summary>
''' Plain flag for the caller to mark the row as processed; it has no effect on validation or any
''' other member.
''' </summary>
Public Property RecordImported() As Boolean Implements IImportable.RecordImported
    Get
        Return _recordImported
    End Get
    Set(ByVal value As Boolean)
        _recordImported = value
    End Set
End Property

''' <summary>
''' The getter returns a new empty dictionary on every read and the setter discards its value, so
''' this record never holds translations and anything assigned is lost; XmlIgnore keeps the property
''' out of XML serialization.
''' </summary>
<XmlIgnore()> _
Public Overloads Property Translations As _
  Dictionary(Of String, String) Implements IImportable.Translations
    Get
        Return New Dictionary(Of String, String)

    End Get
    Set(ByVal value As Dictionary(Of String, String))
        ' Nothing to do....
    End Set
End Property

#Region "   IImportable Properties   "

''' <summary>
''' The caller sets this position of the row in the import source. It is not validated, and the copy
''' constructor does not copy it.
''' </summary>
Public Property RecordNumber() As Integer _
    Implements IImportable.RecordNumber

    Get
        Return _recordNumber
    End Get
    Set(ByVal value As Integer)
        _recordNumber = value
    End Set

End Property

''' <summary>
''' Must be assigned before IsValid is first read. Once validation has run the result is cached, so
''' a validator assigned later is never called.
''' </summary>
Public Property ExternalValidator() As IValidator _
    Implements IValidatable.ExternalValidator

    Get
        Return _validator
    End Get
    Set(ByVal value As IValidator)
        _validator = value
    End Set

End Property

''' <summary>
''' Runs Validate only on the first access. Example: IsValid returns False for a missing code, then
''' SalesItemCode is set; IsValid still returns False and ValidationErrors still holds the old
''' message, because nothing clears _hasBeenValidated.
''' </summary>
Public ReadOnly Property IsValid() As Boolean _
    Implements IValidatable.IsValid

    Get
        If Not _hasBeenValidated Then
            Validate()
        End If

        Return _isValid
    End Get

End Property

''' <summary>
''' Stays empty until validation has run, so read IsValid first when the messages are needed.
''' </summary>
Public ReadOnly Property ValidationErrors() As MxEventList _
    Implements IValidatable.ValidationErrors

    Get
        Return _validationErrors
    End Get

End Property

''' <summary>
''' Order matters here. The code and ID checks and the helper's checks all append to the same list,
''' so one pass can collect several messages. The external validator runs last and only for a record
''' that passed everything before it, and its Boolean replaces the built-in result.
''' </summary>
Private Sub Validate()

    ' Starts True; each failed check below can only set it False, until the external validator,
    ' whose return value is assigned directly.
    _isValid = True

    ' Ensure we have an SalesItem Code
    If String.IsNullOrEmpty(SalesItemCode) Then
        _isValid = False
        ' IsNullOrEmpty covers both fallbacks: Nothing from the reader constructor and
        ' String.Empty from the dictionary constructor. A missing code skips the ID check, so at
        ' most one of these two messages is added; String.Format with no arguments returns the
        ' text unchanged.
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Missing Sales Item Code. This is a required field")))

    Else
        ' Only Long.MinValue counts as unresolved. The reader and dictionary constructors and
        ' Empty use that value as their fallback, whereas a default-constructed record holds 0 and
        ' passes this check.
        If SalesItemID = Long.MinValue Then
            _isValid = False
            ' Example: code X9 with ID Long.MinValue adds "Item Code: X9 is invalid." and leaves
            ' _isValid False, but the helper below still runs.
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Item Code: {0} is invalid.", SalesItemCode)))
        End If
    End If

    ' Runs whatever the outcome above, so level and attribute problems are reported alongside a
    ' missing or unresolved code; the helper receives the shared error list and returns its own
    ' pass or fail.
    Dim characteristicImportFieldsAreValid As Boolean = _importHelper.Validate(_validationErrors)
    ' Both operands are already computed, so this only combines the built-in result with the
    ' helper's result.
    _isValid = _isValid AndAlso characteristicImportFieldsAreValid

    ' The external validator sees only records that passed both the built-in and the helper
    ' checks. Example: code present, ID resolved, helper True, validator False gives IsValid False
    ' with no message from this class, so any explanation must come from the validator itself.
    If _isValid Then
        If (characteristicImportFieldsAreValid) Then
            If _validator IsNot Nothing Then
                ' Receives this whole record; its return value becomes the final result.
                _isValid = _validator.Validate(Me)
            End If
        End If
    End If

    ' Marks the result as final; IsValid returns this cached value on every later read, even after
    ' fields change.
    _hasBeenValidated = True

End Sub

#End Region

#End Region

#Region "Public Properties"

''' <summary>
''' Each setter's three-part test detects a real change without calling Equals on a Nothing field:
''' Nothing to a value, a value to a different value (ordinal, case-sensitive String.Equals), or a
''' value to Nothing. Example: "abc" to "ABC" counts as a change, and so does Nothing to an empty
''' string; "abc" to "abc" or Nothing to Nothing raises nothing and keeps the Items cache.
''' </summary>
Public Overridable Property SalesItemCode() As String
    Get
        Return _salesItemCode
    End Get
    Set(ByVal value As String)
        If (_salesItemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _salesItemCode.Equals(value)) OrElse (value Is Nothing AndAlso _salesItemCode IsNot Nothing) Then
            _salesItemCode = value
            ' Dropping the cache makes the Items getter rebuild from the current field values on
            ' its next read.
            _items = Nothing
            ' Raised only on an actual change and after the field and cache are updated, so a
            ' handler reading the property sees the new value.
            OnPropertyChanged("SalesItemCode")
        End If
    End Set
End Property

''' <summary>
''' Long is a value type, so CObj never yields Nothing; the first and third clauses are always False
''' and the test reduces to Not _salesItemID.Equals(value). Example: 42 to 42 raises nothing, while
''' 42 to Long.MinValue clears Items and raises SalesItemID.
''' </summary>
Public Overridable Property SalesItemID() As Long
    Get
        Return _salesItemID
    End Get
    Set(ByVal value As Long)
        If (CObj(_salesItemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _salesItemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesItemID) IsNot Nothing) Then
            _salesItemID = value
            _items = Nothing
            OnPropertyChanged("SalesItemID")
        End If
    End Set
End Property

''' <summary>
''' The description is not checked by Validate and is not part of RecordIdentifier; it is only
''' stored, exposed through Items and listed in PropertyInformation.
''' </summary>
Public Overridable Property SalesItemDescription() As String
    Get
        Return _salesItemDescription
    End Get
    Set(ByVal value As String)
        If (_salesItemDescription Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _salesItemDescription.Equals(value)) OrElse (value Is Nothing AndAlso _salesItemDescription IsNot Nothing) Then
            _salesItemDescription = value
            _items = Nothing
            OnPropertyChanged("SalesItemDescription")
        End If
    End Set
End Property

''' <summary>
''' The seven level pairs and six attribute pairs below use the same setter pattern as
''' SalesItemCode: each change clears the Items cache and raises a notification named after the
''' property.
''' </summary>
Public Overridable Property HierarchicalLevel1Name() As String
    Get
        Return _hierarchicalLevel1Name
    End Get
    Set(ByVal value As String)
        If (_hierarchicalLevel1Name Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _hierarchicalLevel1Name.Equals(value)) OrElse (value Is Nothing AndAlso _hierarchicalLevel1Name IsNot Nothing) Then
            _hierarchicalLevel1Name = value
            _items = Nothing
            OnPropertyChanged("HierarchicalLevel1Name")
        End If
    End Set
End Property

Public Overridable Property HierarchicalLevel1Value() As String
    Get
        Return _hierarchicalLevel1Value
    End Get
    Set(ByVal value As String)
        If (_hierarchicalLevel1Value Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _hierarchicalLevel1Value.Equals(value)) OrElse (value Is Nothing AndAlso _hierarchicalLevel1Value IsNot Nothing) Then
            _hierarchicalLevel1Value = value
            _items = Nothing
            OnPropertyChanged("HierarchicalLevel1Value")
        End If
    End Set
End Property

Public Overridable Property HierarchicalLevel2Name() As String
    Get
        Return _hierarchicalLevel2Name
    End Get
    Set(ByVal value As String)
        If (_hierarchicalLevel2Name Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _hierarchicalLevel2Name.Equals(value)) OrElse (value Is Nothing AndAlso _hierarchicalLevel2Name IsNot Nothing) Then
            _hierarchicalLevel2Name = value
            _items = Nothing
            OnPropertyChanged("HierarchicalLevel2Name")
        End If
    End Set
End Property

Public Overridable Property HierarchicalLevel2Value() As String
    Get
        Return _hierarchicalLevel2Value
    End Get
    Set(ByVal value As String)
        If (_hierarchicalLevel2Value Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _hierarchicalLevel2Value.Equals(value)) OrElse (value Is Nothing AndAlso _hierarchicalLevel2Value IsNot Nothing) Then
            _hierarchicalLevel2Value = value
            _items = Nothing
            OnPropertyChanged("HierarchicalLevel2Value")
        End If
    End Set
End Property

Public Overridable Property HierarchicalLevel3Name() As String
    Get
        Return _hierarchicalLevel3Name
    End Get
    Set(ByVal value As String)
        If (_hierarchicalLevel3Name Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _hierarchicalLevel3Name.Equals(value)) OrElse (value Is Nothing AndAlso _hierarchicalLevel3Name IsNot Nothing) Then
            _hierarchicalLevel3Name = value
            _items = Nothing
            OnPropertyChanged("HierarchicalLevel3Name")
        End If
    End Set
End Property

Public Overridable Property HierarchicalLevel3Value() As String
    Get
        Return _hierarchicalLevel3Value
    End Get
    Set(ByVal value As String)
        If (_hierarchicalLevel3Value Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _hierarchicalLevel3Value.Equals(value)) OrElse (value Is Nothing AndAlso _hierarchicalLevel3Value IsNot Nothing) Then
            _hierarchicalLevel3Value = value
            _items = Nothing
            OnPropertyChanged("HierarchicalLevel3Value")
        End If
    End Set
End Property

Public Overridable Property HierarchicalLevel4Name() As String
    Get
        Return _hierarchicalLevel4Name
    End Get
    Set(ByVal value As String)
        If (_hierarchicalLevel4Name Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _hierarchicalLevel4Name.Equals(value)) OrElse (value Is Nothing AndAlso _hierarchicalLevel4Name IsNot Nothing) Then
            _hierarchicalLevel4Name = value
            _items = Nothing
            OnPropertyChanged("HierarchicalLevel4Name")
        End If
    End Set
End Property

Public Overridable Property HierarchicalLevel4Value() As String
    Get
        Return _hierarchicalLevel4Value
    End Get
    Set(ByVal value As String)
        If (_hierarchicalLevel4Value Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _hierarchicalLevel4Value.Equals(value)) OrElse (value Is Nothing AndAlso _hierarchicalLevel4Value IsNot Nothing) Then
            _hierarchicalLevel4Value = value
            _items = Nothing
            OnPropertyChanged("HierarchicalLevel4Value")
        End If
    End Set
End Property

Public Overridable Property HierarchicalLevel5Name() As String
    Get
        Return _hierarchicalLevel5Name
    End Get
    Set(ByVal value As String)
        If (_hierarchicalLevel5Name Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _hierarchicalLevel5Name.Equals(value)) OrElse (value Is Nothing AndAlso _hierarchicalLevel5Name IsNot Nothing) Then
            _hierarchicalLevel5Name = value
            _items = Nothing
            OnPropertyChanged("HierarchicalLevel5Name")
        End If
    End Set
End Property

Public Overridable Property HierarchicalLevel5Value() As String
    Get
        Return _hierarchicalLevel5Value
    End Get
    Set(ByVal value As String)
        If (_hierarchicalLevel5Value Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _hierarchicalLevel5Value.Equals(value)) OrElse (value Is Nothing AndAlso _hierarchicalLevel5Value IsNot Nothing) Then
            _hierarchicalLevel5Value = value
            _items = Nothing
            OnPropertyChanged("HierarchicalLevel5Value")
        End If
    End Set
End Property

Public Overridable Property HierarchicalLevel6Name() As String
    Get
        Return _hierarchicalLevel6Name
    End Get
    Set(ByVal value As String)
        If (_hierarchicalLevel6Name Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _hierarchicalLevel6Name.Equals(value)) OrElse (value Is Nothing AndAlso _hierarchicalLevel6Name IsNot Nothing) Then
            _hierarchicalLevel6Name = value
            _items = Nothing
            OnPropertyChanged("HierarchicalLevel6Name")
        End If
    End Set
End Property

Public Overridable Property HierarchicalLevel6Value() As String
    Get
        Return _hierarchicalLevel6Value
    End Get
    Set(ByVal value As String)
        If (_hierarchicalLevel6Value Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _hierarchicalLevel6Value.Equals(value)) OrElse (value Is Nothing AndAlso _hierarchicalLevel6Value IsNot Nothing) Then
            _hierarchicalLevel6Value = value
            _items = Nothing
            OnPropertyChanged("HierarchicalLevel6Value")
        End If
    End Set
End Property

Public Overridable Property HierarchicalLevel7Name() As String
    Get
        Return _hierarchicalLevel7Name
    End Get
    Set(ByVal value As String)
        If (_hierarchicalLevel7Name Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _hierarchicalLevel7Name.Equals(value)) OrElse (value Is Nothing AndAlso _hierarchicalLevel7Name IsNot Nothing) Then
            _hierarchicalLevel7Name = value
            _items = Nothing
            OnPropertyChanged("HierarchicalLevel7Name")
        End If
    End Set
End Property

Public Overridable Property HierarchicalLevel7Value() As String
    Get
        Return _hierarchicalLevel7Value
    End Get
    Set(ByVal value As String)
        If (_hierarchicalLevel7Value Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _hierarchicalLevel7Value.Equals(value)) OrElse (value Is Nothing AndAlso _hierarchicalLevel7Value IsNot Nothing) Then
            _hierarchicalLevel7Value = value
            _items = Nothing
            OnPropertyChanged("HierarchicalLevel7Value")
        End If
    End Set
End Property

''' <summary>
''' Attribute pairs behave exactly like the level pairs above; the helper's validation and
''' identifier text see their values.
''' </summary>
Public Overridable Property Attribute1Name() As String
    Get
        Return _attribute1Name
    End Get
    Set(ByVal value As String)
        If (_attribute1Name Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _attribute1Name.Equals(value)) OrElse (value Is Nothing AndAlso _attribute1Name IsNot Nothing) Then
            _attribute1Name = value
            _items = Nothing
            OnPropertyChanged("Attribute1Name")
        End If
    End Set
End Property

Public Overridable Property Attribute1Value() As String
    Get
        Return _attribute1Value
    End Get
    Set(ByVal value As String)
        If (_attribute1Value Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _attribute1Value.Equals(value)) OrElse (value Is Nothing AndAlso _attribute1Value IsNot Nothing) Then
            _attribute1Value = value
            _items = Nothing
            OnPropertyChanged("Attribute1Value")
        End If
    End Set
End Property

Public Overridable Property Attribute2Name() As String
    Get
        Return _attribute2Name
    End Get
    Set(ByVal value As String)
        If (_attribute2Name Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _attribute2Name.Equals(value)) OrElse (value Is Nothing AndAlso _attribute2Name IsNot Nothing) Then
            _attribute2Name = value
            _items = Nothing
            OnPropertyChanged("Attribute2Name")
        End If
    End Set
End Property

Public Overridable Property Attribute2Value() As String
    Get
        Return _attribute2Value
    End Get
    Set(ByVal value As String)
        If (_attribute2Value Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _attribute2Value.Equals(value)) OrElse (value Is Nothing AndAlso _attribute2Value IsNot Nothing) Then
            _attribute2Value = value
            _items = Nothing
            OnPropertyChanged("Attribute2Value")
        End If
    End Set
End Property

Public Overridable Property Attribute3Name() As String
    Get
        Return _attribute3Name
    End Get
    Set(ByVal value As String)
        If (_attribute3Name Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _attribute3Name.Equals(value)) OrElse (value Is Nothing AndAlso _attribute3Name IsNot Nothing) Then
            _attribute3Name = value
            _items = Nothing
            OnPropertyChanged("Attribute3Name")
        End If
    End Set
End Property

Public Overridable Property Attribute3Value() As String
    Get
        Return _attribute3Value
    End Get
    Set(ByVal value As String)
        If (_attribute3Value Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _attribute3Value.Equals(value)) OrElse (value Is Nothing AndAlso _attribute3Value IsNot Nothing) Then
            _attribute3Value = value
            _items = Nothing
            OnPropertyChanged("Attribute3Value")
        End If
    End Set
End Property

Public Overridable Property Attribute4Name() As String
    Get
        Return _attribute4Name
    End Get
    Set(ByVal value As String)
        If (_attribute4Name Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _attribute4Name.Equals(value)) OrElse (value Is Nothing AndAlso _attribute4Name IsNot Nothing) Then
            _attribute4Name = value
            _items = Nothing
            OnPropertyChanged("Attribute4Name")
        End If
    End Set
End Property

Public Overridable Property Attribute4Value() As String
    Get
        Return _attribute4Value
    End Get
    Set(ByVal value As String)
        If (_attribute4Value Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _attribute4Value.Equals(value)) OrElse (value Is Nothing AndAlso _attribute4Value IsNot Nothing) Then
            _attribute4Value = value
            _items = Nothing
            OnPropertyChanged("Attribute4Value")
        End If
    End Set
End Property

Public Overridable Property Attribute5Name() As String
    Get
        Return _attribute5Name
    End Get
    Set(ByVal value As String)
        If (_attribute5Name Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _attribute5Name.Equals(value)) OrElse (value Is Nothing AndAlso _attribute5Name IsNot Nothing) Then
            _attribute5Name = value
            _items = Nothing
            OnPropertyChanged("Attribute5Name")
        End If
    End Set
End Property

Public Overridable Property Attribute5Value() As String
    Get
        Return _attribute5Value
    End Get
    Set(ByVal value As String)
        If (_attribute5Value Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _attribute5Value.Equals(value)) OrElse (value Is Nothing AndAlso _attribute5Value IsNot Nothing) Then
            _attribute5Value = value
            _items = Nothing
            OnPropertyChanged("Attribute5Value")
        End If
    End Set
End Property

Public Overridable Property Attribute6Name() As String
    Get
        Return _attribute6Name
    End Get
    Set(ByVal value As String)
        If (_attribute6Name Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _attribute6Name.Equals(value)) OrElse (value Is Nothing AndAlso _attribute6Name IsNot Nothing) Then
            _attribute6Name = value
            _items = Nothing
            OnPropertyChanged("Attribute6Name")
        End If
    End Set
End Property

Public Overridable Property Attribute6Value() As String
    Get
        Return _attribute6Value
    End Get
    Set(ByVal value As String)
        If (_attribute6Value Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _attribute6Value.Equals(value)) OrElse (value Is Nothing AndAlso _attribute6Value IsNot Nothing) Then
            _attribute6Value = value
            _items = Nothing
            OnPropertyChanged("Attribute6Value")
        End If
    End Set
End Property

#End Region

#Region "Constructors"

''' <summary>
''' Leaves every text field Nothing and SalesItemID 0 rather than Long.MinValue; Empty starts from
''' this constructor and then sets its values through the properties.
''' </summary>
Public Sub New()

End Sub

''' <summary>
''' Assigns the fields directly, bypassing the setters, so no change notifications fire and Items
''' stays unbuilt; arguments are stored as given, including Nothing, and nothing is checked until
''' IsValid is read.
''' </summary>
Public Sub New(salesItemCode As String, _
               salesItemID As Long, _
               salesItemDescription As String, _
               hierarchicalLevel1Name As String, _
               hierarchicalLevel1Value As String, _
               hierarchicalLevel2Name As String, _
               hierarchicalLevel2Value As String, _
               hierarchicalLevel3Name As String, _
               hierarchicalLevel3Value As String, _
               hierarchicalLevel4Name As String, _
               hierarchicalLevel4Value As String, _
               hierarchicalLevel5Name As String, _
               hierarchicalLevel5Value As String, _
               hierarchicalLevel6Name As String, _
               hierarchicalLevel6Value As String, _
               hierarchicalLevel7Name As String, _
               hierarchicalLevel7Value As String, _
               attribute1Name As String, _
               attribute1Value As String, _
               attribute2Name As String, _
               attribute2Value As String, _
               attribute3Name As String, _
               attribute3Value As String, _
               attribute4Name As String, _
               attribute4Value As String, _
               attribute5Name As String, _
               attribute5Value As String, _
               attribute6Name As String, _
               attribute6Value As String)

    _salesItemCode = salesItemCode
    _salesItemID = salesItemID
    _salesItemDescription = salesItemDescription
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
    _hierarchicalLevel7Name = hierarchicalLevel7Name
    _hierarchicalLevel7Value = hierarchicalLevel7Value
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
''' Delegates with closeAfterRead True, so the reader is closed once this single record has been
''' read.
''' </summary>
Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
End Sub

''' <summary>
''' Reads the named columns for one record. Pass closeAfterRead False when the same reader must
''' supply further rows, because a closed IDataReader cannot be advanced. Text values that are not
''' found become Nothing, unlike the dictionary constructor, which uses empty strings.
''' </summary>
Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

    _salesItemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "SalesItemCode", Nothing)
    ' The Long.MinValue fallback is the value Validate reports as an invalid item code.
    _salesItemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "SalesItemID", Long.MinValue)
    _salesItemDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "SalesItemDescription", Nothing)
    _hierarchicalLevel1Name = DataHelper.TryGetValueFromReader(Of String)(reader, "HierarchicalLevel1Name", Nothing)
    _hierarchicalLevel1Value = DataHelper.TryGetValueFromReader(Of String)(reader, "HierarchicalLevel1Value", Nothing)
    _hierarchicalLevel2Name = DataHelper.TryGetValueFromReader(Of String)(reader, "HierarchicalLevel2Name", Nothing)
    _hierarchicalLevel2Value = DataHelper.TryGetValueFromReader(Of String)(reader, "HierarchicalLevel2Value", Nothing)
    _hierarchicalLevel3Name = DataHelper.TryGetValueFromReader(Of String)(reader, "HierarchicalLevel3Name", Nothing)
    _hierarchicalLevel3Value = DataHelper.TryGetValueFromReader(Of String)(reader, "HierarchicalLevel3Value", Nothing)
    _hierarchicalLevel4Name = DataHelper.TryGetValueFromReader(Of String)(reader, "HierarchicalLevel4Name", Nothing)
    _hierarchicalLevel4Value = DataHelper.TryGetValueFromReader(Of String)(reader, "HierarchicalLevel4Value", Nothing)
    _hierarchicalLevel5Name = DataHelper.TryGetValueFromReader(Of String)(reader, "HierarchicalLevel5Name", Nothing)
    _hierarchicalLevel5Value = DataHelper.TryGetValueFromReader(Of String)(reader, "HierarchicalLevel5Value", Nothing)
    _hierarchicalLevel6Name = DataHelper.TryGetValueFromReader(Of String)(reader, "HierarchicalLevel6Name", Nothing)
    _hierarchicalLevel6Value = DataHelper.TryGetValueFromReader(Of String)(reader, "HierarchicalLevel6Value", Nothing)
    _hierarchicalLevel7Name = DataHelper.TryGetValueFromReader(Of String)(reader, "HierarchicalLevel7Name", Nothing)
    _hierarchicalLevel7Value = DataHelper.TryGetValueFromReader(Of String)(reader, "HierarchicalLevel7Value", Nothing)
    _attribute1Name = DataHelper.TryGetValueFromReader(Of String)(reader, "Attribute1Name", Nothing)
    _attribute1Value = DataHelper.TryGetValueFromReader(Of String)(reader, "Attribute1Value", Nothing)
    _attribute2Name = DataHelper.TryGetValueFromReader(Of String)(reader, "Attribute2Name", Nothing)
    _attribute2Value = DataHelper.TryGetValueFromReader(Of String)(reader, "Attribute2Value", Nothing)
    _attribute3Name = DataHelper.TryGetValueFromReader(Of String)(reader, "Attribute3Name", Nothing)
    _attribute3Value = DataHelper.TryGetValueFromReader(Of String)(reader, "Attribute3Value", Nothing)
    _attribute4Name = DataHelper.TryGetValueFromReader(Of String)(reader, "Attribute4Name", Nothing)
    _attribute4Value = DataHelper.TryGetValueFromReader(Of String)(reader, "Attribute4Value", Nothing)
    _attribute5Name = DataHelper.TryGetValueFromReader(Of String)(reader, "Attribute5Name", Nothing)
    _attribute5Value = DataHelper.TryGetValueFromReader(Of String)(reader, "Attribute5Value", Nothing)
    _attribute6Name = DataHelper.TryGetValueFromReader(Of String)(reader, "Attribute6Name", Nothing)
    _attribute6Value = DataHelper.TryGetValueFromReader(Of String)(reader, "Attribute6Value", Nothing)

    ' Closing happens only after every field has been read; with True the caller can no longer use
    ' the reader.
    If (closeAfterRead) Then
        reader.Close()
    End If

End Sub

''' <summary>
''' Reads the same keys as the reader constructor, but text fallbacks are String.Empty rather than
''' Nothing. Validate's IsNullOrEmpty treats the two alike for the code, while the setters' change
''' test treats Nothing and an empty string as different values.
''' </summary>
Public Sub New(ByVal dictionary As System.Collections.IDictionary)

    _salesItemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SalesItemCode", String.Empty)
    ' Same Long.MinValue fallback as the reader path, so a dictionary without this key fails
    ' Validate with the invalid item code message.
    _salesItemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemID", Long.MinValue)
    _salesItemDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SalesItemDescription", String.Empty)
    _hierarchicalLevel1Name = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "HierarchicalLevel1Name", String.Empty)
    _hierarchicalLevel1Value = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "HierarchicalLevel1Value", String.Empty)
    _hierarchicalLevel2Name = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "HierarchicalLevel2Name", String.Empty)
    _hierarchicalLevel2Value = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "HierarchicalLevel2Value", String.Empty)
    _hierarchicalLevel3Name = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "HierarchicalLevel3Name", String.Empty)
    _hierarchicalLevel3Value = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "HierarchicalLevel3Value", String.Empty)
    _hierarchicalLevel4Name = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "HierarchicalLevel4Name", String.Empty)
    _hierarchicalLevel4Value = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "HierarchicalLevel4Value", String.Empty)
    _hierarchicalLevel5Name = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "HierarchicalLevel5Name", String.Empty)
    _hierarchicalLevel5Value = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "HierarchicalLevel5Value", String.Empty)
    _hierarchicalLevel6Name = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "HierarchicalLevel6Name", String.Empty)
    _hierarchicalLevel6Value = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "HierarchicalLevel6Value", String.Empty)
    _hierarchicalLevel7Name = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "HierarchicalLevel7Name", String.Empty)
    _hierarchicalLevel7Value = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "HierarchicalLevel7Value", String.Empty)
    _attribute1Name = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Attribute1Name", String.Empty)
    _attribute1Value = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Attribute1Value", String.Empty)
    _attribute2Name = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Attribute2Name", String.Empty)
    _attribute2Value = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Attribute2Value", String.Empty)
    _attribute3Name = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Attribute3Name", String.Empty)
    _attribute3Value = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Attribute3Value", String.Empty)
    _attribute4Name = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Attribute4Name", String.Empty)
    _attribute4Value = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Attribute4Value", String.Empty)
    _attribute5Name = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Attribute5Name", String.Empty)
    _attribute5Value = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Attribute5Value", String.Empty)
    _attribute6Name = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Attribute6Name", String.Empty)
    _attribute6Value = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Attribute6Value", String.Empty)

End Sub

''' <summary>
''' The Copy Constructor: Used to create a new instance of this object based on another.
''' A logical copy of the data is carried out - i.e object x property A is copied to y
''' However, caution is advised for properties that are themselves references
''' to other classes. For example, if class x has a property "Z" which is
''' a reference to class "C", this must be considered carefully. It may not
''' be wise to carry this reference through to the new object (if y). 
''' This is because if changes are made to y.z for example, then these changes will
''' effect object x.z as well. Therefore the example class would implement a copy
''' constructor to create clk new instance of C for use in y. This consideration
''' is not necessary however for value True types - such as Strings. Simply carry
''' these through in the logical copy.
''' </summary>
''' <remarks>Use to create a copy of an object</remarks>

Public Sub New(ByVal source As SalesItemCharacteristicImport)

    ' The source must not be Nothing, since this line dereferences it. Values go through the
    ' public setters, so each one that differs from the new instance's starting Nothing or 0
    ' raises a change notification. RecordNumber, FieldCountCorrect, RecordImported, the external
    ' validator, errors and validation state are not copied, so the copy is validated afresh.
    SalesItemCode = source.SalesItemCode
    SalesItemID = source.SalesItemID
    SalesItemDescription = source.SalesItemDescription
    HierarchicalLevel1Name = source.HierarchicalLevel1Name
    HierarchicalLevel1Value = source.HierarchicalLevel1Value
    HierarchicalLevel2Name = source.HierarchicalLevel2Name
    HierarchicalLevel2Value = source.HierarchicalLevel2Value
    HierarchicalLevel3Name = source.HierarchicalLevel3Name
    HierarchicalLevel3Value = source.HierarchicalLevel3Value
    HierarchicalLevel4Name = source.HierarchicalLevel4Name
    HierarchicalLevel4Value = source.HierarchicalLevel4Value
    HierarchicalLevel5Name = source.HierarchicalLevel5Name
    HierarchicalLevel5Value = source.HierarchicalLevel5Value
    HierarchicalLevel6Name = source.HierarchicalLevel6Name
    HierarchicalLevel6Value = source.HierarchicalLevel6Value
    HierarchicalLevel7Name = source.HierarchicalLevel7Name
    HierarchicalLevel7Value = source.HierarchicalLevel7Value
    Attribute1Name = source.Attribute1Name
    Attribute1Value = source.Attribute1Value
    Attribute2Name = source.Attribute2Name
    Attribute2Value = source.Attribute2Value
    Attribute3Name = source.Attribute3Name
    Attribute3Value = source.Attribute3Value
    Attribute4Name = source.Attribute4Name
    Attribute4Value = source.Attribute4Value
    Attribute5Name = source.Attribute5Name
    Attribute5Value = source.Attribute5Value
    Attribute6Name = source.Attribute6Name
    Attribute6Value = source.Attribute6Value

End Sub


#End Region

#Region "Translation and Items Dictionary"

''' <summary>
''' Cache of the field values keyed by property name, where Nothing means the cache must be rebuilt;
''' each setter resets it, and the constructors leave it Nothing because that is its starting value.
''' </summary>
Private _items As Dictionary(Of String, Object)

''' <summary>
''' Builds the dictionary on the first read after construction or after any setter change, then
''' returns the same instance until the next change. Values are copied in when it is built, so
''' editing the dictionary does not change the fields. Example: Items("SalesItemID") gives the boxed
''' Long held at build time.
''' </summary>
<XmlIgnore()> _
Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
    Get
        If (_items Is Nothing) Then

            _items = New Dictionary(Of String, Object)()

            ' Dictionary.Add throws on a duplicate key, so each key must appear only once in this
            ' list.
            _items.Add("SalesItemCode", _salesItemCode)
            _items.Add("SalesItemID", _salesItemID)
            _items.Add("SalesItemDescription", _salesItemDescription)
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
            _items.Add("HierarchicalLevel7Name", _hierarchicalLevel7Name)
            _items.Add("HierarchicalLevel7Value", _hierarchicalLevel7Value)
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

        ' The returned dictionary is the cached instance itself, so keys a caller adds remain
        ' until a setter clears the cache.
        Return _items
    End Get
End Property

#End Region

#Region "EMPTY Object pattern - Static Instance"

<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As SalesItemCharacteristicImport

''' <summary>
''' Creates one shared instance on first access and returns that same object on every later call, so
''' a change made through it is seen by every caller; its empty code means it fails Validate if
''' checked.
''' </summary>
Public Shared ReadOnly Property Empty() As SalesItemCharacteristicImport
    Get
        If (_empty Is Nothing) Then

            ' Built with the parameterless constructor and then filled through the setters, which
            ' raise change notifications on this new object as they go.
            _empty = New SalesItemCharacteristicImport()

            With _empty
                .SalesItemCode = String.Empty
                ' Long.MinValue rather than the default 0 matches the reader and dictionary
                ' fallbacks, so Empty reads as an unresolved item.
                .SalesItemID = Long.MinValue
                .SalesItemDescription = String.Empty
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
                .HierarchicalLevel7Name = String.Empty
                .HierarchicalLevel7Value = String.Empty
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
        End If

        Return _empty

    End Get
End Property

#End Region

#Region "Property Information"

''' <summary>
''' Returns the PropertyInfo for each public property
''' in the class
''' </summary>
''' <returns></returns>
''' <remarks>May be used by Dynamic Grids in the UI</remarks>

Public Overloads Shared Function PropertyInformation() As PropertyInfoCollection

    ' Builds a new collection on each call, with entries in the order listed. Type.GetProperty
    ' returns Nothing for a name that does not exist, so renaming a property without updating its
    ' string here adds Nothing to the collection.
    Dim info As New PropertyInfoCollection
    ' Uses this class's own type rather than the runtime type, so properties added by a subclass
    ' are not included.
    Dim type As Type = GetType(SalesItemCharacteristicImport)

    ' BO Specific 

    info.Add(type.GetProperty("SalesItemCode"))
    info.Add(type.GetProperty("SalesItemID"))
    info.Add(type.GetProperty("SalesItemDescription"))
    info.Add(type.GetProperty("HierarchicalLevel1Name"))
    info.Add(type.GetProperty("HierarchicalLevel1Value"))
    info.Add(type.GetProperty("HierarchicalLevel2Name"))
    info.Add(type.GetProperty("HierarchicalLevel2Value"))
    info.Add(type.GetProperty("HierarchicalLevel3Name"))
    info.Add(type.GetProperty("HierarchicalLevel3Value"))
    info.Add(type.GetProperty("HierarchicalLevel4Name"))
    info.Add(type.GetProperty("HierarchicalLevel4Value"))
    info.Add(type.GetProperty("HierarchicalLevel5Name"))
    info.Add(type.GetProperty("HierarchicalLevel5Value"))
    info.Add(type.GetProperty("HierarchicalLevel6Name"))
    info.Add(type.GetProperty("HierarchicalLevel6Value"))
    info.Add(type.GetProperty("HierarchicalLevel7Name"))
    info.Add(type.GetProperty("HierarchicalLevel7Value"))
    info.Add(type.GetProperty("Attribute1Name"))
    info.Add(type.GetProperty("Attribute1Value"))
    info.Add(type.GetProperty("Attribute2Name"))
    info.Add(type.GetProperty("Attribute2Value"))
    info.Add(type.GetProperty("Attribute3Name"))
    info.Add(type.GetProperty("Attribute3Value"))
    info.Add(type.GetProperty("Attribute4Name"))
    info.Add(type.GetProperty("Attribute4Value"))
    info.Add(type.GetProperty("Attribute5Name"))
    info.Add(type.GetProperty("Attribute5Value"))
    info.Add(type.GetProperty("Attribute6Name"))
    info.Add(type.GetProperty("Attribute6Value"))

    ' Holds 29 entries: code, ID, description, the 14 level fields and the 12 attribute fields.
    ' FieldCountCorrect, RecordNumber, RecordImported and the validation members are left out.
    Return info

End Function

''' <summary>
 ''' Returns the PropertyInfo for each public property
 ''' in the class. This function is added as a result
 ''' of a call to PropertyInformation form
 ''' the IDataReaderRecord classes. In any case this is simply an 
 ''' alias and returns the same info as the PropertyInformation
 ''' above.
 ''' </summary>
 ''' <returns></returns>
 ''' <remarks>May be used by dynamic grids in the UI</remarks>
Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    ' Each call returns a separate collection from PropertyInformation, so changing one result
    ' does not affect another.
    Return PropertyInformation()
End Function

#End Region

End Class
