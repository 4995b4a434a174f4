' Adds the import-pipeline side of the record: built-in validation with an optional external
' validator, a cached validity result, and the bookkeeping the importer reads (record number,
' field-count flag, imported flag, identifier text). IsValid runs Validate once and caches the
' outcome. Any property change raises PropertyChanged, whose handler clears the cache flag and the
' error list, so the next IsValid read revalidates from scratch. Error messages are tagged with
' RecordNumber, so it needs to be set before IsValid is first read.
Imports System.Text
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Diagnostics
Imports Brinofen.Common

<Serializable()> _
Partial Public Class POSItemMappingImport
	Inherits EntityBase
	Implements IImportable

	Private _fieldCountCorrect As Boolean = True
    Private _recordImported As Boolean = False
    Private _recordNumber As Integer
    ''' <summary>
    ''' Collects the errors of one validation pass. It is cleared only by PropertyChangedHandler,
    ''' not at the start of Validate.
    ''' </summary>
    Private _validationErrors As MxEventList = New MxEventList
    Private _validator As IValidator
    'The following 3 fields added for validation framework.
    Private _isValid As Boolean
    ''' <summary>
    ''' Guards the cached result in IsValid and is reset by PropertyChangedHandler.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False
    Private _translateUsing3 As PollPosTranslateUsing3Enum 'Added to accommodate validate set.



#Region " Validate"

    Private Sub Validate()
        _isValid = True 'Assume valid until proven invalid.

        'Perform action first.
        If (_validator IsNot Nothing AndAlso _
          _validator.CheckFieldDirective(PropertyInformation().Item("POSType").Name, "{POSTypeByRegisterType}")) Then
            _validator.PerformAction(Me, "{POSTypeByRegisterType}")
        End If

        'Do validation.
        If (String.IsNullOrEmpty(POSType)) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0} : Missing POS Type", RecordNumber)))
        ElseIf (POSTypeID.HasValue = False OrElse POSTypeID.Value <= 0) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0} : Invalid POS Type", RecordNumber)))
        End If
        If (String.IsNullOrEmpty(ItemCode)) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0} : Missing Item Code", RecordNumber)))
        ElseIf (SalesItemID.HasValue = False) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0} : Invalid Item Code", RecordNumber)))
        End If
        ' Fails only when both are absent, that is an empty POLLCode together with PollCodeID 0.
        If (String.IsNullOrEmpty(POLLCode) AndAlso (PollCodeID = 0)) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0} : Must provide either poll code or poll code id.", RecordNumber)))
        End If
        ' Either existing-mapping flag being True rejects the record. The flags are taken as
        ' loaded and are not recomputed here.
        If POLLCodeMappingExist = True Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0} : Different mapping already exists for poll code '{1}'.", RecordNumber, POLLCode)))
        End If
        If POLLCodeIDMappingExist = True Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0} : Different mapping already exists for poll code '{1}'.", RecordNumber, PollCodeID)))
        End If
        ' The external validator is consulted only when every built-in check passed, so it can
        ' turn valid into invalid but never the reverse.
        If _isValid = True AndAlso _validator IsNot Nothing Then
            _isValid = _validator.Validate(Me)
        End If
        ' Set last, so a PropertyChanged raised by PerformAction, which resets the flag, cannot
        ' leave this result uncached.
        _hasBeenValidated = True

    End Sub

    Public ReadOnly Property IsValid() As Boolean Implements IValidatable.IsValid
        Get
            ' Computes once. Later reads return the cached result until a property change resets
            ' _hasBeenValidated.
            If Not Me._hasBeenValidated Then
                Me.Validate()
            End If
            Return Me._isValid
        End Get
    End Property

    'External Validation Property.
    Public Property ExternalValidator() As IValidator Implements IValidatable.ExternalValidator
        Get
            Return Me._validator
        End Get
        Set(ByVal value As IValidator)
            ' Replacing the validator does not reset the cached result, so an already validated
            ' record keeps its earlier outcome.
            Me._validator = value
        End Set
    End Property


    '/**
    ' * Contains a list of validation errors generated when
    ' * IsValid is called.
    ' */
    Public ReadOnly Property ValidationErrors() As MxEventList Implements IValidatable.ValidationErrors
        Get
            Return Me._validationErrors
        End Get
    End Property


    '/**
    ' * This method is used to reset validation state. 
    ' * When called, it will assert _hasBeenValidated to false
    ' * and clear out the errors collection.
    ' */
    Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PropertyChanged
        ' Runs for each notification from the property setters, including those fired by the copy
        ' constructor and by Empty.
        Me._hasBeenValidated = False
        Me._validationErrors.Clear()
    End Sub

#End Region

#Region " Translate Value Property"

    Public Property TranslateUsing3() As PollPosTranslateUsing3Enum
        Get
            Return Me._translateUsing3
        End Get
        Set(ByVal value As PollPosTranslateUsing3Enum)
            Me._translateUsing3 = value
        End Set
    End Property

#End Region

#Region " FieldCountCorrect Property"

    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return Me._fieldCountCorrect
        End Get
        Set(ByVal value As Boolean)
            Me._fieldCountCorrect = value
        End Set
    End Property

#End Region

#Region " GetEntityID Method"

    Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
        ' Returns a Long? with no value, so this record reports no entity ID.
        Return New Long?
    End Function

#End Region

#Region " RecordIdentifier Property"

    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            ' For example, ItemCode "A1" gives "Item Code: A1", and a Nothing ItemCode gives "Item
            ' Code: ".
            Dim value As StringBuilder = New StringBuilder
            value.Append(String.Format("Item Code: {0}", ItemCode))
            Return value.ToString
        End Get
    End Property

#End Region

#Region " RecordImported Property"

    Public Property RecordImported() As Boolean Implements IImportable.RecordImported
        Get
            Return Me._recordImported
        End Get
        Set(ByVal value As Boolean)
            Me._recordImported = value
        End Set
    End Property

#End Region

#Region " Translations Property"

    <System.Xml.Serialization.XmlIgnore()> _
    Public Property Translations() As Dictionary(Of String, String) Implements IImportable.Translations
        Get
            ' A fresh empty dictionary on every read, and assigned values are discarded, so
            ' entries added to the returned dictionary are not kept.
            Return New Dictionary(Of String, String) 'Not yet implemented.
        End Get
        Set(ByVal value As Dictionary(Of String, String)) 'Not yet implemented.
        End Set
    End Property

#End Region

#Region " RecordNumber Property"

    Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return Me._recordNumber
        End Get
        Set(ByVal value As Integer)
            Me._recordNumber = value
        End Set
    End Property

#End Region

End Class
