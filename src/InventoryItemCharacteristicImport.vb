' Holds one row of an inventory item characteristic import: an item code, an ItemID, a
' description, six hierarchical level name/value pairs and six attribute name/value pairs, plus
' the record number, field count flag and imported flag of IImportable. Rows are built by the
' reader, dictionary, copy or full-argument constructors, or filled through the property setters;
' each setter raises a change notification and clears the cached Items dictionary. Validation is
' lazy: the first read of IsValid runs Validate once. Validate checks the ItemID, passes the
' shared error list to a CharacteristicImportHelper bound to this instance, and only then asks an
' optional external validator. The explicit ICharacteristicImport members give read-only access to
' the same values, and PropertyInformation lists the public properties in the order Items uses.
Imports System.Text
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain

Imports RENVATEC.Utilities

''' <summary>
''' XmlIgnore on Translations and Items keeps those two out of XML serialization, so the serialized
''' shape is the read/write data properties and flags.
''' </summary>
<Serializable()> _
Public Class InventoryItemCharacteristicImport
    Inherits EntityBase
    Implements IImportable
    Implements ICharacteristicImport

    ''' <summary>
    ''' Returns Nothing for every row, so IImportable.GetEntityID gives no entity key for this type;
    ''' the text that names the row comes from RecordIdentifier.
    ''' </summary>
    Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
        Return Nothing
    End Function

    ''' <summary>
    ''' Result of the last Validate run. It only means something once _hasBeenValidated is True, and
    ''' IsValid makes sure of that before reading it.
    ''' </summary>
    Private _isValid As Boolean
    ''' <summary>
    ''' Error list shared with the import helper. Validate adds its own ItemID error here and passes
    ''' this same list to the helper. ValidationErrors returns this instance itself, not a copy.
    ''' </summary>
    Private _validationErrors As New MxEventList
    ''' <summary>
    ''' Optional extra validator set through ExternalValidator. Nothing means only the ItemID check
    ''' and the helper decide the result.
    ''' </summary>
    Private _validator As IValidator
    ''' <summary>
    ''' Set at the end of Validate so the checks run once per instance. Nothing in this class sets
    ''' it back to False, so property changes made after the first IsValid read do not trigger a new
    ''' run.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False
    ''' <summary>
    ''' Position of the row in the import. It is exposed both through IImportable.RecordNumber and
    ''' through the explicit ICharacteristicImport.RecordNumber.
    ''' </summary>
    Private _recordNumber As Integer
    ''' <summary>
    ''' Starts True and changes only through the FieldCountCorrect setter.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True
    ''' <summary>
    ''' Starts False and changes only through the RecordImported setter.
    ''' </summary>
    Private _recordImported As Boolean = False
    ''' <summary>
    ''' Created in the field initializer, so every constructor gets a helper bound to this instance.
    ''' The helper supplies part of RecordIdentifier and takes part in Validate.
    ''' </summary>
    Private _importHelper As CharacteristicImportHelper = New CharacteristicImportHelper(Me)

    ''' <summary>
    ''' Plain flag for IImportable. Nothing in this class reads it, so it has no effect on Validate
    ''' or IsValid.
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
    ''' Built fresh on each read from the current item code and the helper's text, so it follows
    ''' later property changes. Example: code ABC gives "InventoryItemCode: ABC |" followed directly
    ''' by the helper's text.
    ''' </summary>
    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            Dim sb As New StringBuilder
            ' A Nothing item code formats as an empty string, giving "InventoryItemCode:  |".
            sb.AppendFormat("InventoryItemCode: {0} |", Me.InventoryItemCode)
            ' The helper's text follows the pipe directly, with no space or separator added here.
            sb.AppendFormat(_importHelper.GetRecordIdentifier())
            Return sb.ToString()
        End Get
    End Property

    ''' <summary>
    ''' Flag for IImportable. This class never reads it itself, and setting it raises no change
    ''' notification.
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
    ''' Each get returns a new empty dictionary and the setter stores nothing, so entries added to
    ''' the returned dictionary are not kept on this object.
    ''' </summary>
    <XmlIgnore()> _
    Public Property Translations() As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
        Get
            Return New System.Collections.Generic.Dictionary(Of String, String)
        End Get
        Set(ByVal value As System.Collections.Generic.Dictionary(Of String, String))
        End Set
    End Property

    ''' <summary>
    ''' Backs both IImportable.RecordNumber and the explicit ICharacteristicImport_RecordNumber.
    ''' Unlike the data properties, setting it raises no change notification and leaves the Items
    ''' cache alone.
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
    ''' Validator for IValidatable. Validate calls it only after the ItemID and helper checks both
    ''' pass, and its answer then becomes the final result. Setting it after IsValid was first read
    ''' does not change the cached result.
    ''' </summary>
    Public Property ExternalValidator() As IValidator Implements IValidatable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal value As IValidator)
            _validator = value
        End Set
    End Property

    ''' <summary>
    ''' Runs Validate the first time it is read and returns the cached result after that.
    ''' </summary>
    Public ReadOnly Property IsValid() As Boolean Implements IValidatable.IsValid
        Get
            If Not _hasBeenValidated Then
                Me.Validate()
            End If
            Return _isValid
        End Get
    End Property

    ''' <summary>
    ''' Returns the live list. Errors appear here only after IsValid has been read at least once,
    ''' because only IsValid calls Validate.
    ''' </summary>
    Public ReadOnly Property ValidationErrors() As MxEventList Implements IValidatable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    ''' <summary>
    ''' Computes _isValid from three checks in a fixed order and records failures in
    ''' _validationErrors. Example: with ItemID 0 the invalid-code error is added, the helper still
    ''' runs and may add its own errors, the external validator is skipped, and IsValid returns
    ''' False.
    ''' </summary>
    Private Sub Validate()

        ' The result starts at True, and the ItemID check and the helper below can turn it False.
        _isValid = True

        ' Zero and Long.MinValue fail this check. The reader and dictionary constructors and Empty
        ' all use Long.MinValue as the ItemID default, so a row without an ItemID fails here.
        If Me.ItemID = 0 OrElse Me.ItemID = Long.MinValue Then
            _isValid = False
            ' The message names the item code rather than the ItemID, since the ItemID here is 0
            ' or Long.MinValue.
            _validationErrors.Add(New MxEvent(MxEvent.EventType.ImportValidationError, String.Format("Inventory Item Code: {0} is invalid.", Me.InventoryItemCode)))
        End If

        ' The helper runs even when the ItemID check has already failed, so one pass collects both
        ' kinds of error in the same list.
        Dim validImportHelper As Boolean = _importHelper.Validate(_validationErrors)
        ' AndAlso keeps a failed ItemID check failed whatever the helper returns.
        _isValid = _isValid AndAlso validImportHelper

        If _isValid AndAlso validImportHelper Then
            ' With no external validator, the result of the first two checks stands. With one, its
            ' return value replaces _isValid outright, so it can only be reached from True and may
            ' turn it False or leave it True.
            If Not _validator Is Nothing Then
                _isValid = _validator.Validate(Me)
            End If
        End If

        ' Marks the result as computed, so IsValid does not call Validate again and the error list
        ' is not filled a second time.
        _hasBeenValidated = True

    End Sub

#Region " Public Properties "
    ''' <summary>
    ''' Backing fields for the public properties. The setters compare against them and Items copies
    ''' them. DebuggerBrowsable Never hides them in the debugger so only the properties show.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryItemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryItemDescription As String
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

    ''' <summary>
    ''' Setter pattern shared by every string property below. It assigns the value, clears the Items
    ''' cache and raises OnPropertyChanged only when the value really changes, and it treats Nothing
    ''' as distinct from any string, including the empty one.
    ''' </summary>
    Public Overridable Property InventoryItemCode() As String
        Get
            Return Me._inventoryItemCode
        End Get
        Set(ByVal value As String)
            ' The three clauses cover Nothing to text, text to different text, and text to
            ' Nothing. OrElse short-circuits, so the Equals call in the middle clause is reached
            ' only when the field is not Nothing. Equals is ordinal and case-sensitive. Example:
            ' field "A" with value "A" fails all three and nothing happens; field Nothing with
            ' value "" passes the first.
            If (Me._inventoryItemCode Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._inventoryItemCode.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._inventoryItemCode Is Nothing) Then
                Me._inventoryItemCode = value
                ' Drops the cached Items dictionary so its next read rebuilds it from the new
                ' field values.
                _items = Nothing
                ' Raised after the field and the cache are updated, so handlers see the new value.
                Me.OnPropertyChanged("InventoryItemCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Validate treats 0 and Long.MinValue as a missing ItemID; any other value, negative ones
    ''' included, passes that check.
    ''' </summary>
    Public Overridable Property ItemID() As Long
        Get
            Return Me._itemID
        End Get
        Set(ByVal value As Long)
            ' Boxing a Long with CObj never yields Nothing, so the first and third clauses are
            ' always False and only the Equals test decides whether the value changed.
            If (CObj(Me._itemID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
                (Not CObj(value) Is Nothing AndAlso Not Me._itemID.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso Not CObj(Me._itemID) Is Nothing) Then
                Me._itemID = value
                _items = Nothing
                Me.OnPropertyChanged("ItemID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Validate's own ItemID check and RecordIdentifier do not use this description.
    ''' </summary>
    Public Overridable Property InventoryItemDescription() As String
        Get
            Return Me._inventoryItemDescription
        End Get
        Set(ByVal value As String)
            If (Me._inventoryItemDescription Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._inventoryItemDescription.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._inventoryItemDescription Is Nothing) Then
                Me._inventoryItemDescription = value
                _items = Nothing
                Me.OnPropertyChanged("InventoryItemDescription")
            End If
        End Set
    End Property

#Region "Property Wrappers"


    ''' <summary>
    ''' Level 1 of the six hierarchical name/value pairs. Each pair has the same change-detecting
    ''' setter and is read through the matching explicit ICharacteristicImport property.
    ''' </summary>
    Public Overridable Property HierarchicalLevel1Name() As String
        Get
            Return Me._hierarchicalLevel1Name
        End Get
        Set(ByVal value As String)
            If (Me._hierarchicalLevel1Name Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._hierarchicalLevel1Name.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._hierarchicalLevel1Name Is Nothing) Then
                Me._hierarchicalLevel1Name = value
                _items = Nothing
                Me.OnPropertyChanged("HierarchicalLevel1Name")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Value half of level 1. Name and value are stored independently, and nothing in this class
    ''' requires one to be set when the other is.
    ''' </summary>
    Public Overridable Property HierarchicalLevel1Value() As String
        Get
            Return Me._hierarchicalLevel1Value
        End Get
        Set(ByVal value As String)
            If (Me._hierarchicalLevel1Value Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._hierarchicalLevel1Value.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._hierarchicalLevel1Value Is Nothing) Then
                Me._hierarchicalLevel1Value = value
                _items = Nothing
                Me.OnPropertyChanged("HierarchicalLevel1Value")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Level 2 name. Its reader column, dictionary key, Items key and PropertyInformation entry all
    ''' use the text HierarchicalLevel2Name, so a rename must change all four places.
    ''' </summary>
    Public Overridable Property HierarchicalLevel2Name() As String
        Get
            Return Me._hierarchicalLevel2Name
        End Get
        Set(ByVal value As String)
            If (Me._hierarchicalLevel2Name Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._hierarchicalLevel2Name.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._hierarchicalLevel2Name Is Nothing) Then
                Me._hierarchicalLevel2Name = value
                _items = Nothing
                Me.OnPropertyChanged("HierarchicalLevel2Name")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Level 2 value. Assigning the text it already holds raises no notification and keeps the
    ''' cached Items.
    ''' </summary>
    Public Overridable Property HierarchicalLevel2Value() As String
        Get
            Return Me._hierarchicalLevel2Value
        End Get
        Set(ByVal value As String)
            If (Me._hierarchicalLevel2Value Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._hierarchicalLevel2Value.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._hierarchicalLevel2Value Is Nothing) Then
                Me._hierarchicalLevel2Value = value
                _items = Nothing
                Me.OnPropertyChanged("HierarchicalLevel2Value")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Level 3 name. A change from Nothing to String.Empty counts as a change here, because the
    ''' null checks run before Equals.
    ''' </summary>
    Public Overridable Property HierarchicalLevel3Name() As String
        Get
            Return Me._hierarchicalLevel3Name
        End Get
        Set(ByVal value As String)
            If (Me._hierarchicalLevel3Name Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._hierarchicalLevel3Name.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._hierarchicalLevel3Name Is Nothing) Then
                Me._hierarchicalLevel3Name = value
                _items = Nothing
                Me.OnPropertyChanged("HierarchicalLevel3Name")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Level 3 value, exposed read-only through ICharacteristicImport.HierarchicalLevel3Value.
    ''' </summary>
    Public Overridable Property HierarchicalLevel3Value() As String
        Get
            Return Me._hierarchicalLevel3Value
        End Get
        Set(ByVal value As String)
            If (Me._hierarchicalLevel3Value Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._hierarchicalLevel3Value.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._hierarchicalLevel3Value Is Nothing) Then
                Me._hierarchicalLevel3Value = value
                _items = Nothing
                Me.OnPropertyChanged("HierarchicalLevel3Value")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Level 4 name. The setter is Overridable, but the full-argument, reader and dictionary
    ''' constructors write the field directly, so an override is not called for them.
    ''' </summary>
    Public Overridable Property HierarchicalLevel4Name() As String
        Get
            Return Me._hierarchicalLevel4Name
        End Get
        Set(ByVal value As String)
            If (Me._hierarchicalLevel4Name Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._hierarchicalLevel4Name.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._hierarchicalLevel4Name Is Nothing) Then
                Me._hierarchicalLevel4Name = value
                _items = Nothing
                Me.OnPropertyChanged("HierarchicalLevel4Name")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Level 4 value. The copy constructor and Empty set it through this setter; the other
    ''' constructors write it straight into the field.
    ''' </summary>
    Public Overridable Property HierarchicalLevel4Value() As String
        Get
            Return Me._hierarchicalLevel4Value
        End Get
        Set(ByVal value As String)
            If (Me._hierarchicalLevel4Value Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._hierarchicalLevel4Value.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._hierarchicalLevel4Value Is Nothing) Then
                Me._hierarchicalLevel4Value = value
                _items = Nothing
                Me.OnPropertyChanged("HierarchicalLevel4Value")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Level 5 name. The comparison is case-sensitive, so changing only the letter case raises a
    ''' notification.
    ''' </summary>
    Public Overridable Property HierarchicalLevel5Name() As String
        Get
            Return Me._hierarchicalLevel5Name
        End Get
        Set(ByVal value As String)
            If (Me._hierarchicalLevel5Name Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._hierarchicalLevel5Name.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._hierarchicalLevel5Name Is Nothing) Then
                Me._hierarchicalLevel5Name = value
                _items = Nothing
                Me.OnPropertyChanged("HierarchicalLevel5Name")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Level 5 value. Like every setter here, it only clears Items; the dictionary is rebuilt
    ''' lazily, so repeated changes cost nothing until Items is read.
    ''' </summary>
    Public Overridable Property HierarchicalLevel5Value() As String
        Get
            Return Me._hierarchicalLevel5Value
        End Get
        Set(ByVal value As String)
            If (Me._hierarchicalLevel5Value Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._hierarchicalLevel5Value.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._hierarchicalLevel5Value Is Nothing) Then
                Me._hierarchicalLevel5Value = value
                _items = Nothing
                Me.OnPropertyChanged("HierarchicalLevel5Value")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Level 6 name, the last hierarchical level. The reader, dictionary, Items and
    ''' PropertyInformation stop at level 6 as well.
    ''' </summary>
    Public Overridable Property HierarchicalLevel6Name() As String
        Get
            Return Me._hierarchicalLevel6Name
        End Get
        Set(ByVal value As String)
            If (Me._hierarchicalLevel6Name Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._hierarchicalLevel6Name.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._hierarchicalLevel6Name Is Nothing) Then
                Me._hierarchicalLevel6Name = value
                _items = Nothing
                Me.OnPropertyChanged("HierarchicalLevel6Name")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Level 6 value. Assigning Nothing over text raises a notification through the third clause.
    ''' </summary>
    Public Overridable Property HierarchicalLevel6Value() As String
        Get
            Return Me._hierarchicalLevel6Value
        End Get
        Set(ByVal value As String)
            If (Me._hierarchicalLevel6Value Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._hierarchicalLevel6Value.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._hierarchicalLevel6Value Is Nothing) Then
                Me._hierarchicalLevel6Value = value
                _items = Nothing
                Me.OnPropertyChanged("HierarchicalLevel6Value")
            End If
        End Set
    End Property

    ''' <summary>
    ''' First of the six attribute name/value pairs. Every constructor, Items and
    ''' PropertyInformation handle the attribute pairs the same way as the hierarchical pairs.
    ''' </summary>
    Public Overridable Property Attribute1Name() As String
        Get
            Return Me._attribute1Name
        End Get
        Set(ByVal value As String)
            If (Me._attribute1Name Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._attribute1Name.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._attribute1Name Is Nothing) Then
                Me._attribute1Name = value
                _items = Nothing
                Me.OnPropertyChanged("Attribute1Name")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Attribute 1 value. Validate's own checks do not look at attribute fields.
    ''' </summary>
    Public Overridable Property Attribute1Value() As String
        Get
            Return Me._attribute1Value
        End Get
        Set(ByVal value As String)
            If (Me._attribute1Value Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._attribute1Value.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._attribute1Value Is Nothing) Then
                Me._attribute1Value = value
                _items = Nothing
                Me.OnPropertyChanged("Attribute1Value")
            End If
        End Set
    End Property



    ''' <summary>
    ''' Attribute 2 name. The string passed to OnPropertyChanged is the property name written as a
    ''' literal, so it has to be edited by hand on a rename.
    ''' </summary>
    Public Overridable Property Attribute2Name() As String
        Get
            Return Me._attribute2Name
        End Get
        Set(ByVal value As String)
            If (Me._attribute2Name Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._attribute2Name.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._attribute2Name Is Nothing) Then
                Me._attribute2Name = value
                _items = Nothing
                Me.OnPropertyChanged("Attribute2Name")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Attribute 2 value. The copy constructor sets it after Attribute2Name, but nothing here
    ''' requires a name to be set before its value.
    ''' </summary>
    Public Overridable Property Attribute2Value() As String
        Get
            Return Me._attribute2Value
        End Get
        Set(ByVal value As String)
            If (Me._attribute2Value Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._attribute2Value.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._attribute2Value Is Nothing) Then
                Me._attribute2Value = value
                _items = Nothing
                Me.OnPropertyChanged("Attribute2Value")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Attribute 3 name. No length or format rule applies in this class; any string or Nothing is
    ''' stored.
    ''' </summary>
    Public Overridable Property Attribute3Name() As String
        Get
            Return Me._attribute3Name
        End Get
        Set(ByVal value As String)
            If (Me._attribute3Name Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._attribute3Name.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._attribute3Name Is Nothing) Then
                Me._attribute3Name = value
                _items = Nothing
                Me.OnPropertyChanged("Attribute3Name")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Attribute 3 value, stored exactly as given, with no trimming.
    ''' </summary>
    Public Overridable Property Attribute3Value() As String
        Get
            Return Me._attribute3Value
        End Get
        Set(ByVal value As String)
            If (Me._attribute3Value Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._attribute3Value.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._attribute3Value Is Nothing) Then
                Me._attribute3Value = value
                _items = Nothing
                Me.OnPropertyChanged("Attribute3Value")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Attribute 4 name. The dictionary constructor defaults it to String.Empty, and the reader
    ''' constructor passes Nothing as its default.
    ''' </summary>
    Public Overridable Property Attribute4Name() As String
        Get
            Return Me._attribute4Name
        End Get
        Set(ByVal value As String)
            If (Me._attribute4Name Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._attribute4Name.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._attribute4Name Is Nothing) Then
                Me._attribute4Name = value
                _items = Nothing
                Me.OnPropertyChanged("Attribute4Name")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Attribute 4 value. It can be read through the explicit
    ''' ICharacteristicImport.Attribute4Value, but that interface offers no way to set it.
    ''' </summary>
    Public Overridable Property Attribute4Value() As String
        Get
            Return Me._attribute4Value
        End Get
        Set(ByVal value As String)
            If (Me._attribute4Value Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._attribute4Value.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._attribute4Value Is Nothing) Then
                Me._attribute4Value = value
                _items = Nothing
                Me.OnPropertyChanged("Attribute4Value")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Attribute 5 name. Empty sets it to String.Empty, not Nothing.
    ''' </summary>
    Public Overridable Property Attribute5Name() As String
        Get
            Return Me._attribute5Name
        End Get
        Set(ByVal value As String)
            If (Me._attribute5Name Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._attribute5Name.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._attribute5Name Is Nothing) Then
                Me._attribute5Name = value
                _items = Nothing
                Me.OnPropertyChanged("Attribute5Name")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Attribute 5 value. A change clears Items but leaves any cached validation result in place.
    ''' </summary>
    Public Overridable Property Attribute5Value() As String
        Get
            Return Me._attribute5Value
        End Get
        Set(ByVal value As String)
            If (Me._attribute5Value Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._attribute5Value.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._attribute5Value Is Nothing) Then
                Me._attribute5Value = value
                _items = Nothing
                Me.OnPropertyChanged("Attribute5Value")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Attribute 6 name, the last attribute pair. Items ends with this name and its value.
    ''' </summary>
    Public Overridable Property Attribute6Name() As String
        Get
            Return Me._attribute6Name
        End Get
        Set(ByVal value As String)
            If (Me._attribute6Name Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._attribute6Name.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._attribute6Name Is Nothing) Then
                Me._attribute6Name = value
                _items = Nothing
                Me.OnPropertyChanged("Attribute6Name")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Attribute 6 value, the final entry in Items, in PropertyInformation and in the full-argument
    ''' constructor's parameter list.
    ''' </summary>
    Public Overridable Property Attribute6Value() As String
        Get
            Return Me._attribute6Value
        End Get
        Set(ByVal value As String)
            If (Me._attribute6Value Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._attribute6Value.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._attribute6Value Is Nothing) Then
                Me._attribute6Value = value
                _items = Nothing
                Me.OnPropertyChanged("Attribute6Value")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Explicit, private, read-only implementations of ICharacteristicImport. Code holding the
    ''' interface can read the characteristic values but not set them, and each member returns the
    ''' matching public property, so an override of that property's getter is honoured here.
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
    ''' Returns the field directly, giving the same number as the public RecordNumber property.
    ''' </summary>
    Private ReadOnly Property ICharacteristicImport_RecordNumber() As Integer Implements ICharacteristicImport.RecordNumber
        Get
            Return _recordNumber
        End Get
    End Property

#End Region
#End Region

#Region " Constructors "

    ''' <summary>
    ''' Leaves every string field Nothing and ItemID 0, which Validate rejects until ItemID is set.
    ''' The helper field initializer still runs after the base constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()

    End Sub


    ''' <summary>
    ''' Takes every data value in the same order as Items and PropertyInformation. It copies each
    ''' argument straight into its field, bypassing the setters, so no change notifications are
    ''' raised.
    ''' </summary>
    Public Sub New( _
                    ByVal inventoryItemCode As String, _
                    ByVal itemID As Long, _
                    ByVal inventoryItemDescription As String, _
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
                    ByVal attribute6Value As String _
            )


        Me._inventoryItemCode = inventoryItemCode
        Me._itemID = itemID
        Me._inventoryItemDescription = inventoryItemDescription
        Me._hierarchicalLevel1Name = hierarchicalLevel1Name
        Me._hierarchicalLevel1Value = hierarchicalLevel1Value
        Me._hierarchicalLevel2Name = hierarchicalLevel2Name
        Me._hierarchicalLevel2Value = hierarchicalLevel2Value
        Me._hierarchicalLevel3Name = hierarchicalLevel3Name
        Me._hierarchicalLevel3Value = hierarchicalLevel3Value
        Me._hierarchicalLevel4Name = hierarchicalLevel4Name
        Me._hierarchicalLevel4Value = hierarchicalLevel4Value
        Me._hierarchicalLevel5Name = hierarchicalLevel5Name
        Me._hierarchicalLevel5Value = hierarchicalLevel5Value
        Me._hierarchicalLevel6Name = hierarchicalLevel6Name
        Me._hierarchicalLevel6Value = hierarchicalLevel6Value
        Me._attribute1Name = attribute1Name
        Me._attribute1Value = attribute1Value
        Me._attribute2Name = attribute2Name
        Me._attribute2Value = attribute2Value
        Me._attribute3Name = attribute3Name
        Me._attribute3Value = attribute3Value
        Me._attribute4Name = attribute4Name
        Me._attribute4Value = attribute4Value
        Me._attribute5Name = attribute5Name
        Me._attribute5Value = attribute5Value
        Me._attribute6Name = attribute6Name
        Me._attribute6Value = attribute6Value

    End Sub


    ''' <summary>
    ''' Reads one row and closes the reader afterwards. Use the two-argument form with False when
    ''' more rows must be read from the same reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Fills each field from the reader column of the same name through
    ''' MxDataUtility.TryGetValueFromReader, passing the third argument as that column's default.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        ' The default passed for string columns is Nothing, whereas the dictionary constructor
        ' passes String.Empty. The setters treat these two as different values.
        Me._inventoryItemCode = MxDataUtility.TryGetValueFromReader(reader, "InventoryItemCode", CType(Nothing, String))
        Me._itemID = MxDataUtility.TryGetValueFromReader(reader, "ItemID", Long.MinValue)
        Me._inventoryItemDescription = MxDataUtility.TryGetValueFromReader(reader, "InventoryItemDescription", CType(Nothing, String))
        Me._hierarchicalLevel1Name = MxDataUtility.TryGetValueFromReader(reader, "HierarchicalLevel1Name", CType(Nothing, String))
        Me._hierarchicalLevel1Value = MxDataUtility.TryGetValueFromReader(reader, "HierarchicalLevel1Value", CType(Nothing, String))
        Me._hierarchicalLevel2Name = MxDataUtility.TryGetValueFromReader(reader, "HierarchicalLevel2Name", CType(Nothing, String))
        Me._hierarchicalLevel2Value = MxDataUtility.TryGetValueFromReader(reader, "HierarchicalLevel2Value", CType(Nothing, String))
        Me._hierarchicalLevel3Name = MxDataUtility.TryGetValueFromReader(reader, "HierarchicalLevel3Name", CType(Nothing, String))
        Me._hierarchicalLevel3Value = MxDataUtility.TryGetValueFromReader(reader, "HierarchicalLevel3Value", CType(Nothing, String))
        Me._hierarchicalLevel4Name = MxDataUtility.TryGetValueFromReader(reader, "HierarchicalLevel4Name", CType(Nothing, String))
        Me._hierarchicalLevel4Value = MxDataUtility.TryGetValueFromReader(reader, "HierarchicalLevel4Value", CType(Nothing, String))
        Me._hierarchicalLevel5Name = MxDataUtility.TryGetValueFromReader(reader, "HierarchicalLevel5Name", CType(Nothing, String))
        Me._hierarchicalLevel5Value = MxDataUtility.TryGetValueFromReader(reader, "HierarchicalLevel5Value", CType(Nothing, String))
        Me._hierarchicalLevel6Name = MxDataUtility.TryGetValueFromReader(reader, "HierarchicalLevel6Name", CType(Nothing, String))
        Me._hierarchicalLevel6Value = MxDataUtility.TryGetValueFromReader(reader, "HierarchicalLevel6Value", CType(Nothing, String))
        Me._attribute1Name = MxDataUtility.TryGetValueFromReader(reader, "Attribute1Name", CType(Nothing, String))
        Me._attribute1Value = MxDataUtility.TryGetValueFromReader(reader, "Attribute1Value", CType(Nothing, String))
        Me._attribute2Name = MxDataUtility.TryGetValueFromReader(reader, "Attribute2Name", CType(Nothing, String))
        Me._attribute2Value = MxDataUtility.TryGetValueFromReader(reader, "Attribute2Value", CType(Nothing, String))
        Me._attribute3Name = MxDataUtility.TryGetValueFromReader(reader, "Attribute3Name", CType(Nothing, String))
        Me._attribute3Value = MxDataUtility.TryGetValueFromReader(reader, "Attribute3Value", CType(Nothing, String))
        Me._attribute4Name = MxDataUtility.TryGetValueFromReader(reader, "Attribute4Name", CType(Nothing, String))
        Me._attribute4Value = MxDataUtility.TryGetValueFromReader(reader, "Attribute4Value", CType(Nothing, String))
        Me._attribute5Name = MxDataUtility.TryGetValueFromReader(reader, "Attribute5Name", CType(Nothing, String))
        Me._attribute5Value = MxDataUtility.TryGetValueFromReader(reader, "Attribute5Value", CType(Nothing, String))
        Me._attribute6Name = MxDataUtility.TryGetValueFromReader(reader, "Attribute6Name", CType(Nothing, String))
        Me._attribute6Value = MxDataUtility.TryGetValueFromReader(reader, "Attribute6Value", CType(Nothing, String))

        ' Closing happens only after every column has been read. With closeAfterRead False, the
        ' caller keeps the reader and is responsible for closing it.
        If closeAfterRead Then
            reader.Close()
        End If


    End Sub

    ''' <summary>
    ''' Same field-to-key mapping as the reader constructor, but read from dictionary entries
    ''' through MxDataUtility.TryGetValueFromDictionary, with String.Empty as the default for every
    ''' string.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        Me._inventoryItemCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "InventoryItemCode", String.Empty)
        Me._itemID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemID", Long.MinValue)
        Me._inventoryItemDescription = MxDataUtility.TryGetValueFromDictionary(dictionary, "InventoryItemDescription", String.Empty)
        Me._hierarchicalLevel1Name = MxDataUtility.TryGetValueFromDictionary(dictionary, "HierarchicalLevel1Name", String.Empty)
        Me._hierarchicalLevel1Value = MxDataUtility.TryGetValueFromDictionary(dictionary, "HierarchicalLevel1Value", String.Empty)
        Me._hierarchicalLevel2Name = MxDataUtility.TryGetValueFromDictionary(dictionary, "HierarchicalLevel2Name", String.Empty)
        Me._hierarchicalLevel2Value = MxDataUtility.TryGetValueFromDictionary(dictionary, "HierarchicalLevel2Value", String.Empty)
        Me._hierarchicalLevel3Name = MxDataUtility.TryGetValueFromDictionary(dictionary, "HierarchicalLevel3Name", String.Empty)
        Me._hierarchicalLevel3Value = MxDataUtility.TryGetValueFromDictionary(dictionary, "HierarchicalLevel3Value", String.Empty)
        Me._hierarchicalLevel4Name = MxDataUtility.TryGetValueFromDictionary(dictionary, "HierarchicalLevel4Name", String.Empty)
        Me._hierarchicalLevel4Value = MxDataUtility.TryGetValueFromDictionary(dictionary, "HierarchicalLevel4Value", String.Empty)
        Me._hierarchicalLevel5Name = MxDataUtility.TryGetValueFromDictionary(dictionary, "HierarchicalLevel5Name", String.Empty)
        Me._hierarchicalLevel5Value = MxDataUtility.TryGetValueFromDictionary(dictionary, "HierarchicalLevel5Value", String.Empty)
        Me._hierarchicalLevel6Name = MxDataUtility.TryGetValueFromDictionary(dictionary, "HierarchicalLevel6Name", String.Empty)
        Me._hierarchicalLevel6Value = MxDataUtility.TryGetValueFromDictionary(dictionary, "HierarchicalLevel6Value", String.Empty)
        Me._attribute1Name = MxDataUtility.TryGetValueFromDictionary(dictionary, "Attribute1Name", String.Empty)
        Me._attribute1Value = MxDataUtility.TryGetValueFromDictionary(dictionary, "Attribute1Value", String.Empty)
        Me._attribute2Name = MxDataUtility.TryGetValueFromDictionary(dictionary, "Attribute2Name", String.Empty)
        Me._attribute2Value = MxDataUtility.TryGetValueFromDictionary(dictionary, "Attribute2Value", String.Empty)
        Me._attribute3Name = MxDataUtility.TryGetValueFromDictionary(dictionary, "Attribute3Name", String.Empty)
        Me._attribute3Value = MxDataUtility.TryGetValueFromDictionary(dictionary, "Attribute3Value", String.Empty)
        Me._attribute4Name = MxDataUtility.TryGetValueFromDictionary(dictionary, "Attribute4Name", String.Empty)
        Me._attribute4Value = MxDataUtility.TryGetValueFromDictionary(dictionary, "Attribute4Value", String.Empty)
        Me._attribute5Name = MxDataUtility.TryGetValueFromDictionary(dictionary, "Attribute5Name", String.Empty)
        Me._attribute5Value = MxDataUtility.TryGetValueFromDictionary(dictionary, "Attribute5Value", String.Empty)
        Me._attribute6Name = MxDataUtility.TryGetValueFromDictionary(dictionary, "Attribute6Name", String.Empty)
        Me._attribute6Value = MxDataUtility.TryGetValueFromDictionary(dictionary, "Attribute6Value", String.Empty)

    End Sub

    ''' <summary>
    ''' Copies through the public setters, so each differing value raises OnPropertyChanged on the
    ''' new instance. RecordNumber, the three flags, the external validator and the validation state
    ''' are not copied and start at their defaults. A Nothing source throws on the first member
    ''' access.
    ''' </summary>
    Public Sub New(ByVal source As InventoryItemCharacteristicImport)
        ' On the fresh instance every string field starts as Nothing, so any non-Nothing source
        ' string, even "", counts as a change. ItemID raises a notification only when the source's
        ' value is not 0.
        Me.InventoryItemCode = source.InventoryItemCode
        Me.ItemID = source.ItemID
        Me.InventoryItemDescription = source.InventoryItemDescription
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

#End Region


    ''' <summary>
    ''' Lazily built snapshot of the field values, keyed by property name. Every data setter sets it
    ''' back to Nothing so the next read reflects the change. RecordNumber and the flags are not
    ''' part of it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built on the first read after construction, or after a setter cleared it. The cached
            ' dictionary itself is returned, so edits made to it are seen by later callers until
            ' the next property change.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                ' Keys are added in the same order that PropertyInformation lists the properties.
                ' Dictionary.Add throws on a duplicate key, so each name may appear only once.
                _items.Add("InventoryItemCode", _inventoryItemCode)
                ' ItemID is stored boxed as a Long, including the 0 or Long.MinValue that Validate
                ' rejects.
                _items.Add("ItemID", _itemID)
                _items.Add("InventoryItemDescription", _inventoryItemDescription)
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

    ''' <summary>
    ''' Holds the shared Empty instance once it has been built; it stays Nothing until Empty is
    ''' first read.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As InventoryItemCharacteristicImport
    ''' <summary>
    ''' Every caller shares this single instance. Changing a property on it changes it for all
    ''' later users. Its ItemID is Long.MinValue, so it fails the ItemID check in Validate.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As InventoryItemCharacteristicImport
        Get
            If _empty Is Nothing Then
                ' Built through the setters on a new instance, so every assignment below differs
                ' from the starting Nothing or 0 and raises a notification on that instance.
                Dim emptyInstance As New InventoryItemCharacteristicImport
                With emptyInstance
                    ' Strings are set to String.Empty rather than left Nothing. This matches the
                    ' dictionary constructor's defaults, not the reader constructor's.
                    .InventoryItemCode = String.Empty
                    .ItemID = Long.MinValue
                    .InventoryItemDescription = String.Empty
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
                ' The field is assigned after the With block, once every property holds its empty
                ' value.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Collects PropertyInfo objects for the 27 data properties through reflection, by name and in
    ''' the same order as the Items keys. Type.GetProperty returns Nothing for a name with no
    ''' matching public property, so a renamed property must be renamed here too.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim result As New PropertyInfoCollection
        ' Fixed to this class, so the list never picks up properties that a derived type adds.
        Dim entityType As Type = GetType(InventoryItemCharacteristicImport)

        result.Add(entityType.GetProperty("InventoryItemCode"))
        result.Add(entityType.GetProperty("ItemID"))
        result.Add(entityType.GetProperty("InventoryItemDescription"))
        result.Add(entityType.GetProperty("HierarchicalLevel1Name"))
        result.Add(entityType.GetProperty("HierarchicalLevel1Value"))
        result.Add(entityType.GetProperty("HierarchicalLevel2Name"))
        result.Add(entityType.GetProperty("HierarchicalLevel2Value"))
        result.Add(entityType.GetProperty("HierarchicalLevel3Name"))
        result.Add(entityType.GetProperty("HierarchicalLevel3Value"))
        result.Add(entityType.GetProperty("HierarchicalLevel4Name"))
        result.Add(entityType.GetProperty("HierarchicalLevel4Value"))
        result.Add(entityType.GetProperty("HierarchicalLevel5Name"))
        result.Add(entityType.GetProperty("HierarchicalLevel5Value"))
        result.Add(entityType.GetProperty("HierarchicalLevel6Name"))
        result.Add(entityType.GetProperty("HierarchicalLevel6Value"))
        result.Add(entityType.GetProperty("Attribute1Name"))
        result.Add(entityType.GetProperty("Attribute1Value"))
        result.Add(entityType.GetProperty("Attribute2Name"))
        result.Add(entityType.GetProperty("Attribute2Value"))
        result.Add(entityType.GetProperty("Attribute3Name"))
        result.Add(entityType.GetProperty("Attribute3Value"))
        result.Add(entityType.GetProperty("Attribute4Name"))
        result.Add(entityType.GetProperty("Attribute4Value"))
        result.Add(entityType.GetProperty("Attribute5Name"))
        result.Add(entityType.GetProperty("Attribute5Value"))
        result.Add(entityType.GetProperty("Attribute6Name"))
        result.Add(entityType.GetProperty("Attribute6Value"))

        Return result
    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation. The reader constructor's column names match
    ''' these property names one for one.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
