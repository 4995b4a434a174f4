' Holds one imported stock count record (store, count type, apply date, clerk and item lines) and
' checks it on demand through IImportable. Reading IsValid runs Validate once. Validate checks the
' header fields, then each line through ValidateDetail, then duplicate items, then an optional
' external validator. Every failure goes through AddError, which logs an error event and clears
' _isValid, so later checks still run and collect their own messages. Long.MinValue marks an ID
' that was not resolved, and Double.MinValue marks a quantity that was not supplied.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Partial Public Class StockCountImport
    Inherits EntityBase

    Implements IImportable


    Private _isValid As Boolean
    Private _validationErrors As New MxEventList
    Private _validator As IValidator
    ''' <summary>
    ''' Set at the end of Validate so that IsValid validates only once. ValidationErrors stays empty
    ''' until IsValid is first read.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False
    Private _fieldCountCorrect As Boolean = True

    Private Sub Validate()
        _isValid = True
        ' A missing store number with an unresolved EntityID reports here and again at the
        ' EntityID check below, giving two errors for one record.
        If EntityID = Long.MinValue AndAlso String.IsNullOrEmpty(StoreNumber) Then
            AddError(String.Format("Import Record #{0}: Missing store number", RecordNumber))
        End If
        If String.IsNullOrEmpty(StockCountType) Then
            AddError(String.Format("Import Record #{0}: Missing stock count type", RecordNumber))
        End If
        If StockCountApplyDateTime = MxConstants.DATETIME_NULL Then
            AddError(String.Format("Import record #{0}: Missing apply date", RecordNumber))
        End If
        If EntityID = Long.MinValue Then
            AddError(String.Format("Import Record #{0}: No such store number {1} ", RecordNumber, StoreNumber))
        End If
        If ClerkID = Long.MinValue Then
            AddError(String.Format("Import Record #{0}: No such clerk {1} ", RecordNumber, ClerkName))
        End If
        If StockCountItems IsNot Nothing Then
            StockCountItems.ForEach(AddressOf Me.ValidateDetail)
        End If

        ' The duplicate check runs only when no earlier check failed. For example, item IDs 5, 7,
        ' 5 yield one error for item 5.
        If _isValid AndAlso StockCountItems IsNot Nothing Then
            For Each group As IGrouping(Of Long, StockCountItemImport) In StockCountItems.GroupBy(Function(item) item.ItemID).Where(Function(itemGroup) itemGroup.Count() > 1)
                AddError(String.Format("Import Record #{0}: Item {1} appears more than once", RecordNumber, group.Key))
            Next
        End If

        ' The external validator runs only on an otherwise valid record. Its result replaces
        ' _isValid, and it adds nothing to ValidationErrors through AddError.
        If _isValid AndAlso _validator IsNot Nothing Then
            _isValid = _validator.Validate(Me)
        End If
        _hasBeenValidated = True
    End Sub


    Private Sub ValidateDetail(lineitem As StockCountItemImport)
        With lineitem
            If lineitem.ItemID = Long.MinValue Then
                If String.IsNullOrEmpty(lineitem.ItemCode) Then
                    ' AddError formats every message with RecordNumber, so {0} here is filled in
                    ' too.
                    AddError("Import Record #{0} missing item code")
                Else
                    AddError(String.Format("Import Record #{0}: Invalid item code {1}", RecordNumber, lineitem.ItemCode))
                End If
            End If
            ' A quantity of Double.MinValue means none was given and skips both checks. A negative
            ' quantity reports only the sign error. Otherwise a non-zero quantity needs its unit:
            ' BoxQty 3 with no BoxUnit gives "Missing box unit", while BoxQty 0 needs none. The
            ' inner and Unit 4 pairs below follow the same rule.
            If Not (.BoxQty = Double.MinValue) And .BoxQty < 0 Then
                AddError("Box quantity less than zero")
            ElseIf String.IsNullOrEmpty(.BoxUnit) And .BoxQty <> 0 And Not (.BoxQty = Double.MinValue) Then
                AddError("Missing box unit")
            End If
            If Not (.InnerQty = Double.MinValue) And .InnerQty < 0 Then
                AddError("Inner quantity less than zero")
            ElseIf String.IsNullOrEmpty(.InnerUnit) And .InnerQty <> 0 And Not (.InnerQty = Double.MinValue) Then
                AddError("Missing inner unit")
            End If
            If Not (.Unit4Qty = Double.MinValue) And .Unit4Qty < 0 Then
                AddError("Unit 4 quantity less than zero")
            ElseIf String.IsNullOrEmpty(.Unit4Unit) And .Unit4Qty <> 0 And Not (.Unit4Qty = Double.MinValue) Then
                AddError("Missing Unit 4 unit")
            End If
            If Not (.InventoryUnitQty = Double.MinValue) And .InventoryUnitQty < 0 Then
                AddError("Inventory unit quantity less than zero")
            End If
            ' The inventory unit is required on every line, whatever its quantity.
            If String.IsNullOrEmpty(.InventoryUnit) Then
                AddError("Missing inventory unit")
            End If
            If .EntityLocationID = Long.MinValue Then
                AddError(String.Format("import Record #{0}: No such location {1} at entity {2}", RecordNumber, .EntityLocationID, EntityID))
            End If
        End With
    End Sub

    ''' <summary>
    ''' Records the message as an ERROR_OCCURRED event, with RecordNumber as format argument {0},
    ''' and marks the record invalid. It doesn't stop the caller's later checks.
    ''' </summary>
    Private Sub AddError(ByVal errorMessage As String)
        _validationErrors.Add(New MxEvent(MxEvent.EventType.ERROR_OCCURRED, String.Format(errorMessage, RecordNumber)))
        _isValid = False
    End Sub


    Public Property FieldCountCorrect As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property

    ''' <summary>
    ''' This record type reports no entity ID, and its RecordIdentifier below is an empty string.
    ''' </summary>
    Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
        Return Nothing
    End Function

    Public ReadOnly Property RecordIdentifier As String Implements IImportable.RecordIdentifier
        Get

            Return ""
        End Get
    End Property

    Public Property RecordImported As Boolean = False Implements IImportable.RecordImported

    ''' <summary>
    ''' Each read returns a new empty dictionary and assigned values are not kept, so this record
    ''' carries no translations.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()>
    Public Property Translations As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
        Get
            Return New System.Collections.Generic.Dictionary(Of String, String)()
        End Get
        Set(value As System.Collections.Generic.Dictionary(Of String, String))
        End Set
    End Property

    Public Property RecordNumber As Integer Implements IImportable.RecordNumber

    Public Property ExternalValidator As IValidator Implements IImportable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(value As IValidator)
            _validator = value
        End Set
    End Property


    Public ReadOnly Property IsValid As Boolean Implements IImportable.IsValid
        Get
            ' Validate runs on the first read only; later reads return its result.
            If Not _hasBeenValidated Then Validate()
            Return _isValid
        End Get
    End Property


    Public ReadOnly Property ValidationErrors As MxEventList Implements IImportable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property
    ''' <summary>
    ''' Sets only the header values and item list. Validate treats Long.MinValue in EntityID,
    ''' ClerkID and each line's IDs as not found, so those must hold resolved values before IsValid
    ''' is first read.
    ''' </summary>
    Public Sub New(storenumber As String,
                   applydate As DateTime,
                   counttype As String,
                   items As StockCountItemImportList)
        MyBase.New()

        Me.StoreNumber = storenumber
        Me.StockCountApplyDateTime = applydate
        Me.StockCountType = counttype
        Me.StockCountItems = items

    End Sub

End Class
