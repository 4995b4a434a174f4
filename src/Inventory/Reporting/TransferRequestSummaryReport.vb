' Models one row of a transfer request summary report as an EntityBase with twenty-six
' change-tracked properties, plus a list type built from a data reader. A row can come from a data
' reader, from a dictionary, or from a constructor that takes every value. The reader and
' dictionary paths look up the same column names and fill the backing fields directly. Each setter
' stores a changed value, drops the cached Items dictionary and raises OnPropertyChanged, so Items
' is rebuilt from current fields on its next read.
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Inventory.Reporting

''' <summary>
''' Every property follows one pattern: a hidden backing field, a getter that returns it, and a
''' setter that acts only when the value really changes. Items stays current only because each
''' setter clears _items. The field lists in the three data-taking constructors, Items and
''' PropertyInformation are kept in the same order, so a property added to only some of them would
''' be missing from the others.
''' </summary>
<Serializable()> _
Public Class TransferRequestSummaryReport
    Inherits EntityBase

    ''' <summary>
    ''' DebuggerBrowsable Never hides each backing field from debugger variable windows, so only the
    ''' property of the same name shows there; the attribute recurs on every field below.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferType As String
    Public Overridable Property TransferType() As String
        Get
            Return _transferType
        End Get
        Set(ByVal value As String)
            ' For strings the three tests cover null to value, value to a different value, and
            ' value to null. When _transferType is Nothing and value is not, the first test
            ' succeeds and OrElse skips the second, so Equals is never called on Nothing.
            ' String.Equals is ordinal and case-sensitive, so changing "abc" to "ABC" counts as a
            ' change, while setting Nothing over Nothing does nothing.
            If (_transferType Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _transferType.Equals(value)) OrElse (value Is Nothing AndAlso _transferType IsNot Nothing) Then
                _transferType = value
                ' Clearing the cached dictionary here keeps Items current; without it Items would
                ' go on reporting the old value until some other setter ran.
                _items = Nothing
                ' The event is raised only after the field is stored and the cache cleared, so a
                ' handler reading this property or Items already sees the new value.
                OnPropertyChanged("TransferType")
            End If
        End Set
    End Property
    'transferType
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionTransferID As Long
    Public Overridable Property TransactionTransferID() As Long
        Get
            Return _transactionTransferID
        End Get
        Set(ByVal value As Long)
            ' Long is a value type, so CObj always boxes it to a non-Nothing object and both Is
            ' Nothing tests are false; the decision rests on Equals alone. Setting 42 over 42
            ' raises nothing, while changing 42 to 43 stores the value, clears Items and raises
            ' the event.
            If CObj(_transactionTransferID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionTransferID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionTransferID) IsNot Nothing) Then
                _transactionTransferID = value
                _items = Nothing
                OnPropertyChanged("TransactionTransferID")
            End If
        End Set
    End Property
    'transactionTransferID
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entity As String
    Public Overridable Property Entity() As String
        Get
            Return _entity
        End Get
        Set(ByVal value As String)
            If (_entity Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso _entity IsNot Nothing) Then
                _entity = value
                _items = Nothing
                OnPropertyChanged("Entity")
            End If
        End Set
    End Property
    'entity
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fromStore As String
    Public Overridable Property FromStore() As String
        Get
            Return _fromStore
        End Get
        Set(ByVal value As String)
            If (_fromStore Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _fromStore.Equals(value)) OrElse (value Is Nothing AndAlso _fromStore IsNot Nothing) Then
                _fromStore = value
                _items = Nothing
                OnPropertyChanged("FromStore")
            End If
        End Set
    End Property
    'fromStore
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _toStore As String
    Public Overridable Property ToStore() As String
        Get
            Return _toStore
        End Get
        Set(ByVal value As String)
            If (_toStore Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _toStore.Equals(value)) OrElse (value Is Nothing AndAlso _toStore IsNot Nothing) Then
                _toStore = value
                _items = Nothing
                OnPropertyChanged("ToStore")
            End If
        End Set
    End Property
    'toStore
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferStatus As String
    Public Overridable Property TransferStatus() As String
        Get
            Return _transferStatus
        End Get
        Set(ByVal value As String)
            If (_transferStatus Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _transferStatus.Equals(value)) OrElse (value Is Nothing AndAlso _transferStatus IsNot Nothing) Then
                _transferStatus = value
                _items = Nothing
                OnPropertyChanged("TransferStatus")
            End If
        End Set
    End Property
    'transferStatus
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String
    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                _itemCode = value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property
    'itemCode
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            If (_description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property
    'description
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferQty As Decimal
    Public Overridable Property TransferQty() As Decimal
        Get
            Return _transferQty
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value, not scale, so setting 1.00 when the field
            ' holds 1.0 counts as no change: the stored 1.0 stays and no event fires.
            If CObj(_transferQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transferQty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transferQty) IsNot Nothing) Then
                _transferQty = value
                _items = Nothing
                OnPropertyChanged("TransferQty")
            End If
        End Set
    End Property
    'transferQty
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferCost As Decimal
    Public Overridable Property TransferCost() As Decimal
        Get
            Return _transferCost
        End Get
        Set(ByVal value As Decimal)
            If CObj(_transferCost) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transferCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transferCost) IsNot Nothing) Then
                _transferCost = value
                _items = Nothing
                OnPropertyChanged("TransferCost")
            End If
        End Set
    End Property
    'transferCost
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferUnit3 As String
    Public Overridable Property TransferUnit3() As String
        Get
            Return _transferUnit3
        End Get
        Set(ByVal value As String)
            If (_transferUnit3 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _transferUnit3.Equals(value)) OrElse (value Is Nothing AndAlso _transferUnit3 IsNot Nothing) Then
                _transferUnit3 = value
                _items = Nothing
                OnPropertyChanged("TransferUnit3")
            End If
        End Set
    End Property
    'transferUnit3
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferDate As Date
    Public Overridable Property TransferDate() As Date
        Get
            Return _transferDate
        End Get
        Set(ByVal value As Date)
            ' Date is the Visual Basic name for DateTime, and DateTime.Equals compares ticks only,
            ' so two values that differ only in Kind are treated as equal and raise no event.
            If CObj(_transferDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transferDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transferDate) IsNot Nothing) Then
                _transferDate = value
                _items = Nothing
                OnPropertyChanged("TransferDate")
            End If
        End Set
    End Property
    'transferDate
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _receiveDate As DateTime?
    Public Overridable Property ReceiveDate() As DateTime?
        Get
            Return _receiveDate
        End Get
        Set(ByVal value As DateTime?)
            ' For nullable dates a change is either a switch between having and not having a
            ' value, or two different values. Nothing over Nothing fails both tests and is
            ' ignored, while a value over Nothing passes the HasValue test. Equals receives the
            ' nullable boxed as the plain DateTime it holds, so equal dates compare as equal.
            If _receiveDate.HasValue <> value.HasValue OrElse (_receiveDate.HasValue AndAlso value.HasValue AndAlso Not _receiveDate.Value.Equals(value)) Then
                _receiveDate = value
                _items = Nothing
                OnPropertyChanged("ReceiveDate")
            End If
        End Set
    End Property
    'receiveDate
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferedBy As String
    Public Overridable Property TransferedBy() As String
        Get
            Return _transferedBy
        End Get
        Set(ByVal value As String)
            If (_transferedBy Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _transferedBy.Equals(value)) OrElse (value Is Nothing AndAlso _transferedBy IsNot Nothing) Then
                _transferedBy = value
                _items = Nothing
                OnPropertyChanged("TransferedBy")
            End If
        End Set
    End Property
    'transferedBy
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _receivedBy As String
    Public Overridable Property ReceivedBy() As String
        Get
            Return _receivedBy
        End Get
        Set(ByVal value As String)
            If (_receivedBy Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _receivedBy.Equals(value)) OrElse (value Is Nothing AndAlso _receivedBy IsNot Nothing) Then
                _receivedBy = value
                _items = Nothing
                OnPropertyChanged("ReceivedBy")
            End If
        End Set
    End Property
    'receivedBy
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _startDate As DateTime
    Public Overridable Property StartDate() As DateTime
        Get
            Return _startDate
        End Get
        Set(ByVal value As DateTime)
            If CObj(_startDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _startDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_startDate) IsNot Nothing) Then
                _startDate = value
                _items = Nothing
                OnPropertyChanged("StartDate")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Like TransferDate, StartDate and EndDate are non-nullable, so the reader, dictionary and
    ''' Empty paths use MxConstants.DATETIME_NULL instead of Nothing for them.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _endDate As DateTime
    Public Overridable Property EndDate() As DateTime
        Get
            Return _endDate
        End Get
        Set(ByVal value As DateTime)
            If CObj(_endDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _endDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_endDate) IsNot Nothing) Then
                _endDate = value
                _items = Nothing
                OnPropertyChanged("EndDate")
            End If
        End Set
    End Property
    'returnStoreDateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _returnStoreDateTime As DateTime?
    Public Overridable Property ReturnStoreDateTime() As DateTime?
        Get
            Return _returnStoreDateTime
        End Get
        Set(ByVal value As DateTime?)
            If _returnStoreDateTime.HasValue <> value.HasValue OrElse (_returnStoreDateTime.HasValue AndAlso value.HasValue AndAlso Not _returnStoreDateTime.Value.Equals(value)) Then
                _returnStoreDateTime = value
                _items = Nothing
                OnPropertyChanged("ReturnStoreDateTime")
            End If
        End Set
    End Property
    'cancelStoreDateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _cancelStoreDateTime As DateTime?
    Public Overridable Property CancelStoreDateTime() As DateTime?
        Get
            Return _cancelStoreDateTime
        End Get
        Set(ByVal value As DateTime?)
            If _cancelStoreDateTime.HasValue <> value.HasValue OrElse (_cancelStoreDateTime.HasValue AndAlso value.HasValue AndAlso Not _cancelStoreDateTime.Value.Equals(value)) Then
                _cancelStoreDateTime = value
                _items = Nothing
                OnPropertyChanged("CancelStoreDateTime")
            End If
        End Set
    End Property
    'category
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _category As String
    Public Overridable Property Category() As String
        Get
            Return _category
        End Get
        Set(ByVal value As String)
            If (_category Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _category.Equals(value)) OrElse (value Is Nothing AndAlso _category IsNot Nothing) Then
                _category = value
                _items = Nothing
                OnPropertyChanged("Category")
            End If
        End Set
    End Property
    'itemName
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemName As String
    Public Overridable Property ItemName() As String
        Get
            Return _itemName
        End Get
        Set(ByVal value As String)
            If (_itemName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemName.Equals(value)) OrElse (value Is Nothing AndAlso _itemName IsNot Nothing) Then
                _itemName = value
                _items = Nothing
                OnPropertyChanged("ItemName")
            End If
        End Set
    End Property
    'unit
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _unit As String
    Public Overridable Property Unit() As String
        Get
            Return _unit
        End Get
        Set(ByVal value As String)
            If (_unit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _unit.Equals(value)) OrElse (value Is Nothing AndAlso _unit IsNot Nothing) Then
                _unit = value
                _items = Nothing
                OnPropertyChanged("Unit")
            End If
        End Set
    End Property
    'transferInQuantity
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferInQuantity As Decimal = 0
    ''' <summary>
    ''' The field's explicit 0 matches the Decimal default. The reader and dictionary constructors
    ''' also fall back to 0 for TransferInQuantity and TransferOutQuantity, whereas TransferQty and
    ''' TransferCost fall back to Decimal.MinValue.
    ''' </summary>
    Public Overridable Property TransferInQuantity() As Decimal
        Get
            Return _transferInQuantity
        End Get
        Set(ByVal value As Decimal)
            If CObj(_transferInQuantity) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transferInQuantity.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transferInQuantity) IsNot Nothing) Then
                _transferInQuantity = value
                _items = Nothing
                OnPropertyChanged("TransferInQuantity")
            End If
        End Set
    End Property
    'transferOutQuantity
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferOutQuantity As Decimal = 0
    Public Overridable Property TransferOutQuantity() As Decimal
        Get
            Return _transferOutQuantity
        End Get
        Set(ByVal value As Decimal)
            If CObj(_transferOutQuantity) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transferOutQuantity.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transferOutQuantity) IsNot Nothing) Then
                _transferOutQuantity = value
                _items = Nothing
                OnPropertyChanged("TransferOutQuantity")
            End If
        End Set
    End Property
    'entityName
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityName As String
    Public Overridable Property EntityName() As String
        Get
            Return _entityName
        End Get
        Set(ByVal value As String)
            If (_entityName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _entityName.Equals(value)) OrElse (value Is Nothing AndAlso _entityName IsNot Nothing) Then
                _entityName = value
                _items = Nothing
                OnPropertyChanged("EntityName")
            End If
        End Set
    End Property
    'transferUnit2
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferUnit2 As String
    Public Overridable Property TransferUnit2() As String
        Get
            Return _transferUnit2
        End Get
        Set(ByVal value As String)
            If (_transferUnit2 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _transferUnit2.Equals(value)) OrElse (value Is Nothing AndAlso _transferUnit2 IsNot Nothing) Then
                _transferUnit2 = value
                _items = Nothing
                OnPropertyChanged("TransferUnit2")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Leaves every field at its language default: strings and nullable dates Nothing, numbers 0,
    ''' and plain dates the Date default. These differ from Empty, which uses String.Empty,
    ''' Long.MinValue, Decimal.MinValue and MxConstants.DATETIME_NULL.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Assigns all twenty-six backing fields directly, in the same order as PropertyInformation.
    ''' The setters are bypassed, so no PropertyChanged event is raised and Items stays unbuilt
    ''' until its first read. Arguments are positional, so two adjacent String or Decimal arguments
    ''' swapped by a caller still compile.
    ''' </summary>
    Public Sub New( _
            ByVal transferType As String, _
            ByVal transactionTransferID As Long, _
            ByVal entity As String, _
            ByVal fromStore As String, _
            ByVal toStore As String, _
            ByVal transferStatus As String, _
            ByVal itemCode As String, _
            ByVal description As String, _
            ByVal transferQty As Decimal, _
            ByVal transferCost As Decimal, _
            ByVal transferUnit3 As String, _
            ByVal transferDate As Date, _
            ByVal receiveDate As DateTime?, _
            ByVal transferedBy As String, _
            ByVal receivedBy As String, _
            ByVal startDate As DateTime, _
            ByVal endDate As DateTime, _
            ByVal returnStoreDateTime As DateTime?, _
            ByVal cancelStoreDateTime As DateTime?, _
            ByVal category As String, _
            ByVal itemName As String, _
            ByVal unit As String, _
            ByVal transferInQuantity As Decimal, _
            ByVal transferOutQuantity As Decimal, _
            ByVal entityName As String, _
            ByVal transferUnit2 As String)
        MyBase.New()

        _transferType = transferType
        _transactionTransferID = transactionTransferID
        _entity = entity
        _fromStore = fromStore
        _toStore = toStore
        _transferStatus = transferStatus
        _itemCode = itemCode
        _description = description
        _transferQty = transferQty
        _transferCost = transferCost
        _transferUnit3 = transferUnit3
        _transferDate = transferDate
        _receiveDate = receiveDate
        _transferedBy = transferedBy
        _receivedBy = receivedBy
        _startDate = startDate
        _endDate = endDate
        _returnStoreDateTime = returnStoreDateTime
        _cancelStoreDateTime = cancelStoreDateTime
        _category = category
        _itemName = itemName
        _unit = unit
        _transferInQuantity = transferInQuantity
        _transferOutQuantity = transferOutQuantity
        _entityName = entityName
        _transferUnit2 = transferUnit2
    End Sub
    ''' <summary>
    ''' Reads the row the reader is already on and then closes the reader, which suits a single-row
    ''' result. The caller has to call Read first, because this constructor never calls it.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Takes values from the current row by column name and passes a per-column fallback to
    ''' DataHelper.TryGetValueFromReader: Nothing for strings and nullable dates, Long.MinValue or
    ''' Decimal.MinValue for the ID, quantity and cost, MxConstants.DATETIME_NULL for plain dates,
    ''' and 0 for in and out quantities. With closeAfterRead False the reader stays open, which is
    ''' how the list reads row after row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()

        ' These column names are also the keys used by the dictionary constructor and by Items, so
        ' a rename has to be made in all of them.
        _transferType = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "TransferType", Nothing)
        ' The ID falls back to Long.MinValue, which keeps a fallback distinct from an ID of 0.
        _transactionTransferID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "TransactionTransferID", Long.MinValue)
        _entity = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
        _fromStore = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "FromStore", Nothing)
        _toStore = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ToStore", Nothing)
        _transferStatus = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "TransferStatus", Nothing)
        _itemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _description = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _transferQty = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TransferQty", Decimal.MinValue)
        _transferCost = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TransferCost", Decimal.MinValue)
        _transferUnit3 = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "TransferUnit3", Nothing)
        _transferDate = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Date)(reader, "TransferDate", MxConstants.DATETIME_NULL)
        ' Nullable dates fall back to Nothing, so HasValue False stands for an absent value,
        ' unlike the plain dates above.
        _receiveDate = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of DateTime?)(reader, "ReceiveDate", Nothing)
        _transferedBy = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "TransferedBy", Nothing)
        _receivedBy = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ReceivedBy", Nothing)
        _startDate = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of DateTime)(reader, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of DateTime)(reader, "EndDate", MxConstants.DATETIME_NULL)
        _returnStoreDateTime = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of DateTime?)(reader, "ReturnStoreDateTime", Nothing)
        _cancelStoreDateTime = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of DateTime?)(reader, "CancelStoreDateTime", Nothing)
        _category = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Category", Nothing)
        _itemName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ItemName", Nothing)
        _unit = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Unit", Nothing)
        _transferInQuantity = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TransferInQuantity", 0)
        _transferOutQuantity = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TransferOutQuantity", 0)
        _entityName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "EntityName", Nothing)
        _transferUnit2 = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "TransferUnit2", Nothing)

        ' This line is reached only if every read above returns, so an exception from any of them
        ' leaves the reader open.
        If (closeAfterRead) Then reader.Close()
    End Sub
    ''' <summary>
    ''' Mirrors the reader constructor with the same keys, but strings fall back to String.Empty
    ''' rather than Nothing. Where a fallback applies, a dictionary-built object reports an empty
    ''' string where a reader-built one would report Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        _transferType = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TransferType", String.Empty)
        _transactionTransferID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionTransferID", Long.MinValue)
        _entity = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
        _fromStore = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FromStore", String.Empty)
        _toStore = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ToStore", String.Empty)
        _transferStatus = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TransferStatus", String.Empty)
        _itemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        _description = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _transferQty = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferQty", Decimal.MinValue)
        _transferCost = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferCost", Decimal.MinValue)
        _transferUnit3 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TransferUnit3", String.Empty)
        _transferDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "TransferDate", MxConstants.DATETIME_NULL)
        _receiveDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of DateTime?)(dictionary, "ReceiveDate", Nothing)
        _transferedBy = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TransferedBy", String.Empty)
        _receivedBy = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReceivedBy", String.Empty)
        _startDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "EndDate", MxConstants.DATETIME_NULL)
        _returnStoreDateTime = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of DateTime?)(dictionary, "ReturnStoreDateTime", Nothing)
        _cancelStoreDateTime = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of DateTime?)(dictionary, "CancelStoreDateTime", Nothing)
        _category = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Category", String.Empty)
        _itemName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemName", String.Empty)
        _unit = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Unit", String.Empty)
        _transferInQuantity = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferInQuantity", 0)
        _transferOutQuantity = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferOutQuantity", 0)
        _entityName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EntityName", String.Empty)
        _transferUnit2 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TransferUnit2", String.Empty)
    End Sub

    ''' <summary>
    ''' Holds the lazily built name-to-value snapshot behind Items; Nothing means it is not yet
    ''' built or is stale, and every setter sets it back to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlIgnore keeps this derived dictionary out of XML serialization.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built on the first read after creation or after any setter has
            ' run, and is reused after that. Dictionary.Add throws on a repeated key, so each of
            ' the twenty-six names appears once.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Value-type fields are boxed into the dictionary when it is built, so later field
                ' changes reach Items only through a setter clearing the cache. Nullable dates
                ' without a value are stored as Nothing.
                _items.Add("TransferType", _transferType)
                _items.Add("TransactionTransferID", _transactionTransferID)
                _items.Add("Entity", _entity)
                _items.Add("FromStore", _fromStore)
                _items.Add("ToStore", _toStore)
                _items.Add("TransferStatus", _transferStatus)
                _items.Add("ItemCode", _itemCode)
                _items.Add("Description", _description)
                _items.Add("TransferQty", _transferQty)
                _items.Add("TransferCost", _transferCost)
                _items.Add("TransferUnit3", _transferUnit3)
                _items.Add("TransferDate", _transferDate)
                _items.Add("ReceiveDate", _receiveDate)
                _items.Add("TransferedBy", _transferedBy)
                _items.Add("ReceivedBy", _receivedBy)
                _items.Add("StartDate", _startDate)
                _items.Add("EndDate", _endDate)
                _items.Add("ReturnStoreDateTime", _returnStoreDateTime)
                _items.Add("CancelStoreDateTime", _cancelStoreDateTime)
                _items.Add("Category", _category)
                _items.Add("ItemName", _itemName)
                _items.Add("Unit", _unit)
                _items.Add("TransferInQuantity", _transferInQuantity)
                _items.Add("TransferOutQuantity", _transferOutQuantity)
                _items.Add("EntityName", _entityName)
                _items.Add("TransferUnit2", _transferUnit2)
            End If
            ' Callers receive the cached instance itself. Edits to the returned dictionary last
            ' until a setter discards it, and they never change the fields.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Holds the one shared Empty instance, created on first access.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As TransferRequestSummaryReport
    Public Shared ReadOnly Property Empty() As TransferRequestSummaryReport
        Get
            ' The instance is filled through the property setters, unlike the constructors.
            ' Against the parameterless constructor's defaults most assignments are changes, such
            ' as TransactionTransferID going from 0 to Long.MinValue. TransferInQuantity 0 over 0
            ' and ReceiveDate Nothing over Nothing are skipped by the change test.
            If _empty Is Nothing Then
                Dim emptyInstance As New TransferRequestSummaryReport()
                With emptyInstance
                    .TransferType = String.Empty
                    .TransactionTransferID = Long.MinValue
                    .Entity = String.Empty
                    .FromStore = String.Empty
                    .ToStore = String.Empty
                    .TransferStatus = String.Empty
                    .ItemCode = String.Empty
                    .Description = String.Empty
                    .TransferQty = Decimal.MinValue
                    .TransferCost = Decimal.MinValue
                    .TransferUnit3 = String.Empty
                    .TransferDate = MxConstants.DATETIME_NULL
                    .ReceiveDate = Nothing
                    .TransferedBy = String.Empty
                    .ReceivedBy = String.Empty
                    .StartDate = MxConstants.DATETIME_NULL
                    .EndDate = MxConstants.DATETIME_NULL
                    .ReturnStoreDateTime = Nothing
                    .CancelStoreDateTime = Nothing
                    .Category = String.Empty
                    .ItemName = String.Empty
                    .Unit = String.Empty
                    .TransferInQuantity = 0
                    .TransferOutQuantity = 0
                    .EntityName = String.Empty
                    .TransferUnit2 = String.Empty
                End With
                ' Assigned only after every property is set, so _empty never refers to a
                ' half-filled instance. The same object is returned on every later call, so a
                ' caller that sets its properties changes what later callers see.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on each call, looking up properties by name through reflection in
    ''' the same fixed order as the constructors and Items. Type.GetProperty returns Nothing for a
    ''' name that does not exist, so renaming a property without updating its string here passes
    ''' Nothing to Add.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim props As PropertyInfoCollection = New PropertyInfoCollection()
        Dim t As Type

        t = GetType(TransferRequestSummaryReport)

        props.Add(t.GetProperty("TransferType"))
        props.Add(t.GetProperty("TransactionTransferID"))
        props.Add(t.GetProperty("Entity"))
        props.Add(t.GetProperty("FromStore"))
        props.Add(t.GetProperty("ToStore"))
        props.Add(t.GetProperty("TransferStatus"))
        props.Add(t.GetProperty("ItemCode"))
        props.Add(t.GetProperty("Description"))
        props.Add(t.GetProperty("TransferQty"))
        props.Add(t.GetProperty("TransferCost"))
        props.Add(t.GetProperty("TransferUnit3"))
        props.Add(t.GetProperty("TransferDate"))
        props.Add(t.GetProperty("ReceiveDate"))
        props.Add(t.GetProperty("TransferedBy"))
        props.Add(t.GetProperty("ReceivedBy"))
        props.Add(t.GetProperty("StartDate"))
        props.Add(t.GetProperty("EndDate"))
        props.Add(t.GetProperty("ReturnStoreDateTime"))
        props.Add(t.GetProperty("CancelStoreDateTime"))
        props.Add(t.GetProperty("Category"))
        props.Add(t.GetProperty("ItemName"))
        props.Add(t.GetProperty("Unit"))
        props.Add(t.GetProperty("TransferInQuantity"))
        props.Add(t.GetProperty("TransferOutQuantity"))
        props.Add(t.GetProperty("EntityName"))
        props.Add(t.GetProperty("TransferUnit2"))

        Return props
    End Function

    ''' <summary>
    ''' Returns exactly what PropertyInformation builds. The list's CreateReader calls this, so the
    ''' property set and order handed to that reader come from PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class

''' <summary>
''' A typed list of report rows. Its reader constructor turns a whole result set into one entry per
''' row, and CreateReader wraps the list in an MxBusinessObjectDataReader.
''' </summary>
<Serializable()> _
Public Class TransferRequestSummaryReportList
    Inherits System.Collections.Generic.List(Of TransferRequestSummaryReport)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Copies the elements of collection into the new list; the row objects themselves are shared,
    ''' not cloned.
    ''' </summary>
    Public Sub New(ByVal collection As IEnumerable(Of TransferRequestSummaryReport))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Reads all remaining rows and then closes the reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Unlike the row constructor, this one calls Read itself, starting from the reader's current
    ''' position. Each row object is built with closeAfterRead False so the loop can go on, and an
    ''' empty result set yields an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()

        Try
            Do While reader.Read()
                Me.Add(New TransferRequestSummaryReport(reader, False))
            Loop
        Finally
            ' The Finally block runs even if building a row throws, so with closeAfterRead True
            ' the reader is closed on failure as well as on success. IsClosed is checked first, so
            ' a reader that is already closed is left alone.
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the current elements into a new List(Of EntityBase) for code that takes the base
    ''' type. Later adds or removes on this list do not reach the copy, though both hold the same
    ''' row objects.
    ''' </summary>
    Public Function ToBaseList() As System.Collections.Generic.List(Of EntityBase)
        Return New System.Collections.Generic.List(Of EntityBase)(Me.ToArray())
    End Function

    ''' <summary>
    ''' Passes this list and the reflected property set from ReaderPropertyInformation to a new
    ''' MxBusinessObjectDataReader.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of TransferRequestSummaryReport)
        Return New MxBusinessObjectDataReader(Of TransferRequestSummaryReport)(Me, TransferRequestSummaryReport.ReaderPropertyInformation())
    End Function
End Class

End Namespace
