' Makes an inventory adjustment record importable and checks it against its resolved store,
' adjustment type and item objects. RecordNumber, FieldCountCorrect and the resolved values must
' be set before the first read of IsValid, which runs Validate once, appends error and warning
' events to ValidationErrors and caches the outcome. Later reads return the cached result without
' checking again, even if values have changed. Validate can fill in a missing unit cost, so
' reading IsValid may change UnitCost.
Imports System.Text
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain

Partial Public Class InventoryAdjustmentImport
    Inherits EntityBase
    Implements IImportable

    ''' <summary>
    ''' Consulted only after every built-in check passes, and its result replaces the outcome.
    ''' </summary>
    Private _externalValidator As IValidator
    ''' <summary>
    ''' Events only accumulate here; no code in this class clears the list.
    ''' </summary>
    Private _validationErrors As New MxEventList
    ''' <summary>
    ''' Set at the end of Validate and never reset in this class, so validation runs at most once
    ''' per instance.
    ''' </summary>
    Private _hasBeenValidated As Boolean
    Private _isValid As Boolean

    Private _recordNumber As Integer
    Private _recordImported As Boolean = False
    ''' <summary>
    ''' Starts True, so a record whose flag is never set passes the field-count check.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True

    <XmlIgnore()> _
    Public Property Translations() As Dictionary(Of String, String) Implements IImportable.Translations
        Get
            ' A new empty dictionary is returned on every read, and the setter discards its value,
            ' so entries a caller adds are lost.
            Return New Dictionary(Of String, String)
        End Get
        Set(ByVal value As Dictionary(Of String, String))
            ' no translations needed
        End Set
    End Property

    Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return Me._recordNumber
        End Get
        Set(ByVal value As Integer)
            Me._recordNumber = value
        End Set
    End Property

    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            ' For store 12, type WASTE and item 100, this gives "Store Number: 12 | Adjustment
            ' Type: WASTE | Date: ... | Item Code: 100 " with a trailing space; the date is
            ' formatted with the current culture's default format.
            Dim sb As New StringBuilder
            sb.Append(String.Format("Store Number: {0} | ", StoreNumber))
            sb.Append(String.Format("Adjustment Type: {0} | ", AdjustmentType))
            sb.Append(String.Format("Date: {0} | ", AdjustmentDate))
            sb.Append(String.Format("Item Code: {0} ", ItemCode))

            Return sb.ToString
        End Get
    End Property

    Public Property RecordImported() As Boolean Implements IImportable.RecordImported
        Get
            Return Me._recordImported
        End Get
        Set(ByVal value As Boolean)
            Me._recordImported = value
        End Set
    End Property

    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return Me._fieldCountCorrect
        End Get
        Set(ByVal value As Boolean)
            Me._fieldCountCorrect = value

        End Set
    End Property

    Public ReadOnly Property IsValid() As Boolean Implements IValidatable.IsValid
        Get
            ' Validate is called only from here, so ValidationErrors gets nothing from this class
            ' until IsValid is first read.
            If Not _hasBeenValidated Then
                Validate()
            End If

            Return Me._isValid
        End Get
    End Property

    Public ReadOnly Property ValidationErrors() As MxEventList Implements IValidatable.ValidationErrors
        Get
            Return Me._validationErrors
        End Get
    End Property

    Public Property ExternalValidator() As IValidator Implements IValidatable.ExternalValidator
        Get
            Return _externalValidator
        End Get
        Set(ByVal value As IValidator)
            Me._externalValidator = value
        End Set
    End Property

    Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
        Return Me.EntityId
    End Function


    Private Sub Validate()
        ' Starts valid, and each failed check sets it false, so every failure is collected in one
        ' pass instead of stopping at the first.
        Me._isValid = True

        If Not _fieldCountCorrect Then
            Me._isValid = False
            Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                String.Format("Import Record #{0}: Field count does not match header field count", Me.RecordNumber)))
        End If

        If String.IsNullOrEmpty(Me.StoreNumber) Then
            Me._isValid = False
            Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                String.Format("Import Record #{0}: Missing Store Number", Me.RecordNumber)))
        ElseIf Me.EntityId = 0 Then
            Me._isValid = False
            Me.ValidationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                String.Format("Import Record #{0}: Store number '{1}' was not found!", _
                    Me.RecordNumber, Me.StoreNumber)))
        End If

        If String.IsNullOrEmpty(Me.AdjustmentType) Then
            Me._isValid = False
            Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                String.Format("Import Record #{0}: Missing Adjustment Type", Me.RecordNumber)))
        ElseIf Me.AdjustmentProcessingType Is Nothing Then
            Me._isValid = False
            Me.ValidationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                String.Format("Import Record #{0}: '{1}' is not a valid adjustment type!", _
                    Me.RecordNumber, Me.AdjustmentType)))
        End If

        ' Any date at or before MxConstants.SQL_MINDATETIME counts as missing.
        If Me.AdjustmentDate <= MxConstants.SQL_MINDATETIME Then
            Me._isValid = False
            Me._validationErrors.Add( _
                New MxEvent(MxEvent.EventType.Error, _
                String.Format("Import Record #{0}: Missing Adjustment Date", _
                    Me.RecordNumber)))
        End If

        If String.IsNullOrEmpty(Me.ItemCode) Then
            Me._isValid = False
            Me._validationErrors.Add( _
                New MxEvent(MxEvent.EventType.Error, _
                String.Format("Import Record #{0}: Missing Item Code", _
                    Me.RecordNumber)))
        End If

        If String.IsNullOrEmpty(Me.Reason) Then
            Me._isValid = False
            Me._validationErrors.Add( _
                New MxEvent(MxEvent.EventType.Error, _
                String.Format("Import Record #{0}: Missing Reason", _
                    Me.RecordNumber)))
        End If

        ' When this is Nothing, the item checks are skipped; the adjustment type checks above have
        ' already marked the record invalid in that case.
        If Not Me.AdjustmentProcessingType Is Nothing Then
            ' The two sales-item types are checked against EntitySalesItem and every other type
            ' against EntityItem. Each chain reports only its first failing rule: a waste sales
            ' item that is neither in use nor wastable gets only the not-in-use error.
            If Me.AdjustmentProcessingType = StockAdjustmentType.AddSampleSalesItem OrElse _
                Me.AdjustmentProcessingType = StockAdjustmentType.NewWasteSalesItem Then
                If Me.EntitySalesItem Is Nothing Then
                    Me._isValid = False
                    Me._validationErrors.Add( _
                        New MxEvent(MxEvent.EventType.Error, _
                        String.Format("Import Record #{0}: Sales Item code [{1}] does not exist for store '{2}'", _
                            Me.RecordNumber, Me.ItemCode, Me.StoreNumber)))
                ElseIf Me.EntitySalesItem.InUse = 0 Then
                    Me._isValid = False
                    Me._validationErrors.Add( _
                        New MxEvent(MxEvent.EventType.Error, _
                        String.Format("Import Record #{0}: Sales Item code [{1}] is not in use at store '{2}'", _
                            Me.RecordNumber, Me.ItemCode, Me.StoreNumber)))
                ElseIf Me.AdjustmentProcessingType = StockAdjustmentType.NewWasteSalesItem AndAlso Me.EntitySalesItem.Waste = 0 Then
                    Me._isValid = False
                    Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                        String.Format("Import Record #{0}: Sales Item code [{1}] is not wastable for store '{2}'", _
                            Me.RecordNumber, Me.ItemCode, Me.StoreNumber)))
                ElseIf Me.AdjustmentProcessingType = StockAdjustmentType.AddSampleSalesItem AndAlso Not Me.EntitySalesItem.CanSample Then
                    Me._isValid = False
                    Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                        String.Format("Import Record #{0}: Sales Item code [{1}] can not be sampled for store '{2}'", _
                            Me.RecordNumber, Me.ItemCode, Me.StoreNumber)))
                End If
            Else
                If Me.EntityItem Is Nothing Then
                    Me._isValid = False
                    Me._validationErrors.Add( _
                        New MxEvent(MxEvent.EventType.Error, _
                        String.Format("Import Record #{0}: Item code [{1}] does not exist for store '{2}'", _
                            Me.RecordNumber, Me.ItemCode, Me.StoreNumber)))
                ElseIf Not Me.EntityItem.InUse Then
                    Me._isValid = False
                    Me._validationErrors.Add( _
                        New MxEvent(MxEvent.EventType.Error, _
                        String.Format("Import Record #{0}: Item code [{1}] is not in use at store '{2}'", _
                            Me.RecordNumber, Me.ItemCode, Me.StoreNumber)))
                Else
                    ' Type-specific rules, of which at most one fires. The production rule
                    ' compares Item.ItemType with "BOM" ignoring case, so "bom" passes.
                    If Me.AdjustmentProcessingType = StockAdjustmentType.NewWasteItem AndAlso Not Me.EntityItem.Waste Then
                        Me._isValid = False
                        Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                            String.Format("Import Record #{0}: Item code [{1}] is not wastable for store '{2}'", _
                                Me.RecordNumber, Me.ItemCode, Me.StoreNumber)))
                    ElseIf Me.AdjustmentProcessingType = StockAdjustmentType.AddSampleItem AndAlso Not Me.EntityItem.CanSample Then
                        Me._isValid = False
                        Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                            String.Format("Import Record #{0}: Item code [{1}] can not be sampled for store '{2}'", _
                                Me.RecordNumber, Me.ItemCode, Me.StoreNumber)))
                    ElseIf Me.AdjustmentProcessingType = StockAdjustmentType.AddProduction AndAlso _
                        String.Compare(Me.Item.ItemType, "BOM", True) <> 0 Then
                        Me._isValid = False
                        Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Error, _
                        String.Format("Import Record #{0}: Item code [{1}] can not be adjusted as production. It's not a BOM ", Me.RecordNumber, _
                            Me.ItemCode)))
                    End If


                    ' Reached only when EntityItem exists and is in use. For example, a Damaged
                    ' record with UnitCost 0 and an InventoryUnitCost of 2.5 gets UnitCost 2.5
                    ' through the setter and a warning quoting 2.5; warnings do not change the
                    ' outcome.
                    If Me.AdjustmentProcessingType = StockAdjustmentType.Damaged OrElse _
                        Me.AdjustmentProcessingType = StockAdjustmentType.Missing Then
                        If Me.UnitCost = 0 Then
                            ' Setting missing unit cost to the current store cost
                            Me.ValidationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("Import Record #{0}: " & _
                                "Setting unit cost of item code [{1}] to current store cost of {2}", Me.RecordNumber, Me.ItemCode, Me.EntityItem.InventoryUnitCost)))
                            Me.UnitCost = Me.EntityItem.InventoryUnitCost
                        End If
                    End If
                End If
            End If
        End If
        ' The external validator runs only when every built-in check passed, and its return value
        ' becomes the outcome.
        If Me._isValid AndAlso _externalValidator IsNot Nothing Then _
            Me._isValid = _externalValidator.Validate(Me)

        ' Set even when the outcome is false, so later IsValid reads never run the checks again.
        Me._hasBeenValidated = True
    End Sub

End Class
