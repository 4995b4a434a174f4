' Represents one transfer between two entities, with its status, the people and times for each
' stage, a reason ID, a comment and from/to store names. Values arrive through a field-by-field
' constructor, a data reader row, a dictionary, or a copy of another instance. Each property
' setter acts only when the value actually differs, then clears the cached Items dictionary and
' raises OnPropertyChanged with the property name. Items, Empty and PropertyInformation all list
' the same twenty properties in the same order, so adding or renaming a property means updating
' each of them and every constructor.
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities.MxConstants

<Serializable()> _
Public Class TransactionTransfer
    Inherits EntityBase


#Region "TransactionTransfer Entity Properties"

    ''' <summary>
    ''' DebuggerBrowsable Never hides each backing field from the debugger's variable windows, so
    ''' only the public properties show there.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionTransferID As Long

    ''' <summary>
    ''' Overridable, like every property here, so a derived class can replace the getter and setter;
    ''' an override that skips clearing _items would leave Items stale.
    ''' </summary>
    Public Overridable Property TransactionTransferID() As Long
        Get
            Return _transactionTransferID
        End Get
        Set(ByVal value As Long)
            ' For a value type, CObj boxes the value into a new object that is never Nothing, so
            ' every null test is False and the condition reduces to Not
            ' _transactionTransferID.Equals(value): assigning 5 when the field already holds 5
            ' does nothing.
            If CObj(_transactionTransferID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse ((Not CObj(value) Is Nothing AndAlso Not _transactionTransferID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_transactionTransferID) Is Nothing)) Then
                _transactionTransferID = value
                _items = Nothing
                ' Raised only after the field and the cache are updated, so a handler that reads
                ' the property or Items sees the new value.
                OnPropertyChanged("TransactionTransferID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferFromEntityID As Long

    Public Overridable Property TransferFromEntityID() As Long
        Get
            Return _transferFromEntityID
        End Get
        Set(ByVal value As Long)
            ' Same change test as the ID; on a fresh instance the field is 0, so assigning
            ' Long.MinValue counts as a change and raises the notification.
            If CObj(_transferFromEntityID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse ((Not CObj(value) Is Nothing AndAlso Not _transferFromEntityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_transferFromEntityID) Is Nothing)) Then
                _transferFromEntityID = value
                _items = Nothing
                OnPropertyChanged("TransferFromEntityID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferToEntityID As Long

    Public Overridable Property TransferToEntityID() As Long
        Get
            Return _transferToEntityID
        End Get
        Set(ByVal value As Long)
            ' The setter compares only this field's old and new values; nothing here relates it to
            ' TransferFromEntityID.
            If CObj(_transferToEntityID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse ((Not CObj(value) Is Nothing AndAlso Not _transferToEntityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_transferToEntityID) Is Nothing)) Then
                _transferToEntityID = value
                _items = Nothing
                OnPropertyChanged("TransferToEntityID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferStatus As String

    ''' <summary>
    ''' Nothing and String.Empty are different values here: the reader constructor leaves a missing
    ''' status as Nothing, while the dictionary constructor and Empty use String.Empty.
    ''' </summary>
    Public Overridable Property TransferStatus() As String
        Get
            Return _transferStatus
        End Get
        Set(ByVal value As String)
            ' For strings the clauses cover the null cases: Nothing to a value changes, Nothing to
            ' Nothing does not, a value to Nothing changes, and two values are compared with
            ' String.Equals, which is ordinal and case-sensitive, so "Open" to "open" counts as a
            ' change. Equals is reached only when the field is not Nothing, because the first
            ' clause short-circuits the Nothing-to-value case.
            If _transferStatus Is Nothing AndAlso Not value Is Nothing OrElse ((Not value Is Nothing AndAlso Not _transferStatus.Equals(value)) OrElse (value Is Nothing AndAlso Not _transferStatus Is Nothing)) Then
                _transferStatus = value
                _items = Nothing
                OnPropertyChanged("TransferStatus")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferDate As System.DateTime

    Public Overridable Property TransferDate() As System.DateTime
        Get
            Return _transferDate
        End Get
        Set(ByVal value As System.DateTime)
            ' DateTime.Equals compares ticks only, so two dates at the same instant but with a
            ' different Kind count as equal and raise no notification.
            If CObj(_transferDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse ((Not CObj(value) Is Nothing AndAlso Not _transferDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_transferDate) Is Nothing)) Then
                _transferDate = value
                _items = Nothing
                OnPropertyChanged("TransferDate")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _receiveDate As System.DateTime

    Public Overridable Property ReceiveDate() As System.DateTime
        Get
            Return _receiveDate
        End Get
        Set(ByVal value As System.DateTime)
            ' Assigning DATETIME_NULL raises the notification only when the field holds a
            ' different date; the setter treats it as an ordinary value.
            If CObj(_receiveDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse ((Not CObj(value) Is Nothing AndAlso Not _receiveDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_receiveDate) Is Nothing)) Then
                _receiveDate = value
                _items = Nothing
                OnPropertyChanged("ReceiveDate")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _createDate As System.DateTime

    Public Overridable Property CreateDate() As System.DateTime
        Get
            Return _createDate
        End Get
        Set(ByVal value As System.DateTime)
            ' Nothing in this class fills CreateDate automatically; it holds whatever a
            ' constructor or caller supplied.
            If CObj(_createDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse ((Not CObj(value) Is Nothing AndAlso Not _createDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_createDate) Is Nothing)) Then
                _createDate = value
                _items = Nothing
                OnPropertyChanged("CreateDate")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferedBy As String

    Public Overridable Property TransferedBy() As String
        Get
            Return _transferedBy
        End Get
        Set(ByVal value As String)
            ' Same string test as TransferStatus, so changing only the letter case of a name
            ' raises the notification.
            If _transferedBy Is Nothing AndAlso Not value Is Nothing OrElse ((Not value Is Nothing AndAlso Not _transferedBy.Equals(value)) OrElse (value Is Nothing AndAlso Not _transferedBy Is Nothing)) Then
                _transferedBy = value
                _items = Nothing
                OnPropertyChanged("TransferedBy")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _receivedBy As String

    Public Overridable Property ReceivedBy() As String
        Get
            Return _receivedBy
        End Get
        Set(ByVal value As String)
            ' Assigning String.Empty over Nothing counts as a change, since the first clause
            ' treats any non-Nothing value replacing Nothing as different.
            If _receivedBy Is Nothing AndAlso Not value Is Nothing OrElse ((Not value Is Nothing AndAlso Not _receivedBy.Equals(value)) OrElse (value Is Nothing AndAlso Not _receivedBy Is Nothing)) Then
                _receivedBy = value
                _items = Nothing
                OnPropertyChanged("ReceivedBy")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _cancelledBy As String

    Public Overridable Property CancelledBy() As String
        Get
            Return _cancelledBy
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing over a name clears it and, through the last clause, still raises
            ' the notification.
            If _cancelledBy Is Nothing AndAlso Not value Is Nothing OrElse ((Not value Is Nothing AndAlso Not _cancelledBy.Equals(value)) OrElse (value Is Nothing AndAlso Not _cancelledBy Is Nothing)) Then
                _cancelledBy = value
                _items = Nothing
                OnPropertyChanged("CancelledBy")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferStoreDateTime As System.DateTime

    Public Overridable Property TransferStoreDateTime() As System.DateTime
        Get
            Return _transferStoreDateTime
        End Get
        Set(ByVal value As System.DateTime)
            ' The store date-time fields use the same value-type test, so only a different tick
            ' count triggers the update.
            If CObj(_transferStoreDateTime) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse ((Not CObj(value) Is Nothing AndAlso Not _transferStoreDateTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_transferStoreDateTime) Is Nothing)) Then
                _transferStoreDateTime = value
                _items = Nothing
                OnPropertyChanged("TransferStoreDateTime")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _receiveStoreDateTime As System.DateTime

    Public Overridable Property ReceiveStoreDateTime() As System.DateTime
        Get
            Return _receiveStoreDateTime
        End Get
        Set(ByVal value As System.DateTime)
            If CObj(_receiveStoreDateTime) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse ((Not CObj(value) Is Nothing AndAlso Not _receiveStoreDateTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_receiveStoreDateTime) Is Nothing)) Then
                _receiveStoreDateTime = value
                _items = Nothing
                OnPropertyChanged("ReceiveStoreDateTime")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _cancelStoreDateTime As System.DateTime

    Public Overridable Property CancelStoreDateTime() As System.DateTime
        Get
            Return _cancelStoreDateTime
        End Get
        Set(ByVal value As System.DateTime)
            If CObj(_cancelStoreDateTime) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse ((Not CObj(value) Is Nothing AndAlso Not _cancelStoreDateTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_cancelStoreDateTime) Is Nothing)) Then
                _cancelStoreDateTime = value
                _items = Nothing
                OnPropertyChanged("CancelStoreDateTime")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _returnStoreDateTime As System.DateTime

    Public Overridable Property ReturnStoreDateTime() As System.DateTime
        Get
            Return _returnStoreDateTime
        End Get
        Set(ByVal value As System.DateTime)
            If CObj(_returnStoreDateTime) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse ((Not CObj(value) Is Nothing AndAlso Not _returnStoreDateTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_returnStoreDateTime) Is Nothing)) Then
                _returnStoreDateTime = value
                _items = Nothing
                OnPropertyChanged("ReturnStoreDateTime")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _returnedBy As String

    Public Overridable Property ReturnedBy() As String
        Get
            Return _returnedBy
        End Get
        Set(ByVal value As String)
            If _returnedBy Is Nothing AndAlso Not value Is Nothing OrElse ((Not value Is Nothing AndAlso Not _returnedBy.Equals(value)) OrElse (value Is Nothing AndAlso Not _returnedBy Is Nothing)) Then
                _returnedBy = value
                _items = Nothing
                OnPropertyChanged("ReturnedBy")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferReasonID As System.Int16

    Public Overridable Property TransferReasonID() As System.Int16
        Get
            Return _transferReasonID
        End Get
        Set(ByVal value As System.Int16)
            ' Int16 is a value type too, so the null tests are always False and only a different
            ' number passes; Short.MinValue is the no-value sentinel used elsewhere.
            If CObj(_transferReasonID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse ((Not CObj(value) Is Nothing AndAlso Not _transferReasonID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_transferReasonID) Is Nothing)) Then
                _transferReasonID = value
                _items = Nothing
                OnPropertyChanged("TransferReasonID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _comment As String

    Public Overridable Property Comment() As String
        Get
            Return _comment
        End Get
        Set(ByVal value As String)
            If _comment Is Nothing AndAlso Not value Is Nothing OrElse ((Not value Is Nothing AndAlso Not _comment.Equals(value)) OrElse (value Is Nothing AndAlso Not _comment Is Nothing)) Then
                _comment = value
                _items = Nothing
                OnPropertyChanged("Comment")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _notifyDate As System.DateTime

    Public Overridable Property NotifyDate() As System.DateTime
        Get
            Return _notifyDate
        End Get
        Set(ByVal value As System.DateTime)
            ' DATETIME_NULL marks a missing notify date in the constructors and Empty, but the
            ' setter accepts it like any other date.
            If CObj(_notifyDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse ((Not CObj(value) Is Nothing AndAlso Not _notifyDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_notifyDate) Is Nothing)) Then
                _notifyDate = value
                _items = Nothing
                OnPropertyChanged("NotifyDate")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fromStote As String

    ''' <summary>
    ''' The property, reader column, dictionary key, Items key and PropertyInformation name all use
    ''' the spelling FromStote, so renaming it must change every one of them together.
    ''' </summary>
    Public Overridable Property FromStote() As String
        Get
            Return _fromStote
        End Get
        Set(ByVal value As String)
            If _fromStote Is Nothing AndAlso Not value Is Nothing OrElse ((Not value Is Nothing AndAlso Not _fromStote.Equals(value)) OrElse (value Is Nothing AndAlso Not _fromStote Is Nothing)) Then
                _fromStote = value
                _items = Nothing
                OnPropertyChanged("FromStote")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _toStore As String

    Public Overridable Property ToStore() As String
        Get
            Return _toStore
        End Get
        Set(ByVal value As String)
            ' Compared ordinally, so trailing spaces or a case change count as a new value.
            If _toStore Is Nothing AndAlso Not value Is Nothing OrElse ((Not value Is Nothing AndAlso Not _toStore.Equals(value)) OrElse (value Is Nothing AndAlso Not _toStore Is Nothing)) Then
                _toStore = value
                _items = Nothing
                OnPropertyChanged("ToStore")
            End If
        End Set
    End Property

#End Region
#Region " Constructors "

    ''' <summary>
    ''' Leaves numbers at 0, strings at Nothing and dates at DateTime.MinValue, and raises no
    ''' notifications.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Assigns the backing fields directly, bypassing the setters, so no OnPropertyChanged fires
    ''' and _items stays Nothing until Items is first read.
    ''' </summary>
    Public Sub New(ByVal transactionTransferID As Long, ByVal transferFromEntityID As Long, ByVal transferToEntityID As Long, ByVal transferStatus As String, ByVal transferDate As System.DateTime, ByVal receiveDate As System.DateTime, ByVal createDate As System.DateTime, ByVal transferedBy As String, ByVal receivedBy As String, ByVal cancelledBy As String, ByVal transferStoreDateTime As System.DateTime, ByVal receiveStoreDateTime As System.DateTime, ByVal cancelStoreDateTime As System.DateTime, ByVal returnStoreDateTime As System.DateTime, ByVal returnedBy As String, ByVal transferReasonID As System.Int16, ByVal comment As String, ByVal notifyDate As System.DateTime, ByVal fromStote As String, ByVal toStore As String)
        _transactionTransferID = transactionTransferID
        _transferFromEntityID = transferFromEntityID
        _transferToEntityID = transferToEntityID
        _transferStatus = transferStatus
        _transferDate = transferDate
        _receiveDate = receiveDate
        _createDate = createDate
        _transferedBy = transferedBy
        _receivedBy = receivedBy
        _cancelledBy = cancelledBy
        _transferStoreDateTime = transferStoreDateTime
        _receiveStoreDateTime = receiveStoreDateTime
        _cancelStoreDateTime = cancelStoreDateTime
        _returnStoreDateTime = returnStoreDateTime
        _returnedBy = returnedBy
        _transferReasonID = transferReasonID
        _comment = comment
        _notifyDate = notifyDate
        _fromStote = fromStote
        _toStore = toStore
    End Sub

    Public Sub New(ByVal reader As IDataReader)

        ' Delegates with closeAfterRead True, so the reader is closed after this one row; the
        ' two-argument form is needed to read several rows from one reader.
        Me.New(reader, True)

    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        ' Each value is read by column name with a default as the third argument; the IDs use
        ' Long.MinValue, matching Empty.
        _transactionTransferID = DataHelper.TryGetValueFromReader(reader, "TransactionTransferID", Long.MinValue)
        _transferFromEntityID = DataHelper.TryGetValueFromReader(reader, "TransferFromEntityID", Long.MinValue)
        _transferToEntityID = DataHelper.TryGetValueFromReader(reader, "TransferToEntityID", Long.MinValue)
        ' String columns default to Nothing here, unlike the String.Empty used by the dictionary
        ' constructor and Empty.
        _transferStatus = DataHelper.TryGetValueFromReader(Of String)(reader, "TransferStatus", Nothing)
        _transferDate = DataHelper.TryGetValueFromReader(reader, "TransferDate", DATETIME_NULL)
        _receiveDate = DataHelper.TryGetValueFromReader(reader, "ReceiveDate", DATETIME_NULL)
        _createDate = DataHelper.TryGetValueFromReader(reader, "CreateDate", DATETIME_NULL)
        _transferedBy = DataHelper.TryGetValueFromReader(Of String)(reader, "TransferedBy", Nothing)
        _receivedBy = DataHelper.TryGetValueFromReader(Of String)(reader, "ReceivedBy", Nothing)
        _cancelledBy = DataHelper.TryGetValueFromReader(Of String)(reader, "CancelledBy", Nothing)
        _transferStoreDateTime = DataHelper.TryGetValueFromReader(reader, "TransferStoreDateTime", DATETIME_NULL)
        _receiveStoreDateTime = DataHelper.TryGetValueFromReader(reader, "ReceiveStoreDateTime", DATETIME_NULL)
        _cancelStoreDateTime = DataHelper.TryGetValueFromReader(reader, "CancelStoreDateTime", DATETIME_NULL)
        _returnStoreDateTime = DataHelper.TryGetValueFromReader(reader, "ReturnStoreDateTime", DATETIME_NULL)
        _returnedBy = DataHelper.TryGetValueFromReader(Of String)(reader, "ReturnedBy", Nothing)
        ' Short.MinValue matches the Int16 field type and the value Empty sets.
        _transferReasonID = DataHelper.TryGetValueFromReader(reader, "TransferReasonID", Short.MinValue)
        _comment = DataHelper.TryGetValueFromReader(Of String)(reader, "Comment", Nothing)
        _notifyDate = DataHelper.TryGetValueFromReader(reader, "NotifyDate", DATETIME_NULL)
        _fromStote = DataHelper.TryGetValueFromReader(Of String)(reader, "FromStote", Nothing)
        _toStore = DataHelper.TryGetValueFromReader(Of String)(reader, "ToStore", Nothing)

        ' Leaving the reader open lets a loop over reader.Read() build one object per row without
        ' ending the result set.
        If closeAfterRead Then reader.Close()

    End Sub

    Public Sub New(ByVal dictionary As System.Collections.IDictionary)

        ' Same numeric and date defaults as the reader constructor.
        _transactionTransferID = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionTransferID", Long.MinValue)
        _transferFromEntityID = DataHelper.TryGetValueFromDictionary(dictionary, "TransferFromEntityID", Long.MinValue)
        _transferToEntityID = DataHelper.TryGetValueFromDictionary(dictionary, "TransferToEntityID", Long.MinValue)
        ' String defaults are String.Empty here rather than Nothing.
        _transferStatus = DataHelper.TryGetValueFromDictionary(dictionary, "TransferStatus", String.Empty)
        _transferDate = DataHelper.TryGetValueFromDictionary(dictionary, "TransferDate", DATETIME_NULL)
        _receiveDate = DataHelper.TryGetValueFromDictionary(dictionary, "ReceiveDate", DATETIME_NULL)
        _createDate = DataHelper.TryGetValueFromDictionary(dictionary, "CreateDate", DATETIME_NULL)
        _transferedBy = DataHelper.TryGetValueFromDictionary(dictionary, "TransferedBy", String.Empty)
        _receivedBy = DataHelper.TryGetValueFromDictionary(dictionary, "ReceivedBy", String.Empty)
        _cancelledBy = DataHelper.TryGetValueFromDictionary(dictionary, "CancelledBy", String.Empty)
        _transferStoreDateTime = DataHelper.TryGetValueFromDictionary(dictionary, "TransferStoreDateTime", DATETIME_NULL)
        _receiveStoreDateTime = DataHelper.TryGetValueFromDictionary(dictionary, "ReceiveStoreDateTime", DATETIME_NULL)
        _cancelStoreDateTime = DataHelper.TryGetValueFromDictionary(dictionary, "CancelStoreDateTime", DATETIME_NULL)
        _returnStoreDateTime = DataHelper.TryGetValueFromDictionary(dictionary, "ReturnStoreDateTime", DATETIME_NULL)
        _returnedBy = DataHelper.TryGetValueFromDictionary(dictionary, "ReturnedBy", String.Empty)
        _transferReasonID = DataHelper.TryGetValueFromDictionary(dictionary, "TransferReasonID", Short.MinValue)
        _comment = DataHelper.TryGetValueFromDictionary(dictionary, "Comment", String.Empty)
        _notifyDate = DataHelper.TryGetValueFromDictionary(dictionary, "NotifyDate", DATETIME_NULL)
        _fromStote = DataHelper.TryGetValueFromDictionary(dictionary, "FromStote", String.Empty)
        _toStore = DataHelper.TryGetValueFromDictionary(dictionary, "ToStore", String.Empty)

    End Sub

    ''' <summary>
    ''' Copies through the property setters rather than the fields, so each property whose source
    ''' value differs from this new instance's default raises OnPropertyChanged; a source ID of 0 or
    ''' a Nothing status raises nothing for that property. A Nothing source throws a
    ''' NullReferenceException on the first read.
    ''' </summary>
    Public Sub New(ByVal source As TransactionTransfer)

        Me.TransactionTransferID = source.TransactionTransferID
        Me.TransferFromEntityID = source.TransferFromEntityID
        Me.TransferToEntityID = source.TransferToEntityID
        Me.TransferStatus = source.TransferStatus
        Me.TransferDate = source.TransferDate
        Me.ReceiveDate = source.ReceiveDate
        Me.CreateDate = source.CreateDate
        Me.TransferedBy = source.TransferedBy
        Me.ReceivedBy = source.ReceivedBy
        Me.CancelledBy = source.CancelledBy
        Me.TransferStoreDateTime = source.TransferStoreDateTime
        Me.ReceiveStoreDateTime = source.ReceiveStoreDateTime
        Me.CancelStoreDateTime = source.CancelStoreDateTime
        Me.ReturnStoreDateTime = source.ReturnStoreDateTime
        Me.ReturnedBy = source.ReturnedBy
        Me.TransferReasonID = source.TransferReasonID
        Me.Comment = source.Comment
        Me.NotifyDate = source.NotifyDate
        Me.FromStote = source.FromStote
        Me.ToStore = source.ToStore

    End Sub

#End Region

#Region " Implementation of MxBusinessObject "

    ''' <summary>
    ''' Cache of all twenty field values keyed by property name; Nothing means it must be rebuilt,
    ''' and each setter resets it to Nothing when its value changes.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilt only after being cleared; value-type fields are boxed into new objects at
            ' build time, so the dictionary is a snapshot, not a live view of the fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("TransactionTransferID", _transactionTransferID)
                _items.Add("TransferFromEntityID", _transferFromEntityID)
                _items.Add("TransferToEntityID", _transferToEntityID)
                _items.Add("TransferStatus", _transferStatus)
                _items.Add("TransferDate", _transferDate)
                _items.Add("ReceiveDate", _receiveDate)
                _items.Add("CreateDate", _createDate)
                _items.Add("TransferedBy", _transferedBy)
                _items.Add("ReceivedBy", _receivedBy)
                _items.Add("CancelledBy", _cancelledBy)
                _items.Add("TransferStoreDateTime", _transferStoreDateTime)
                _items.Add("ReceiveStoreDateTime", _receiveStoreDateTime)
                _items.Add("CancelStoreDateTime", _cancelStoreDateTime)
                _items.Add("ReturnStoreDateTime", _returnStoreDateTime)
                _items.Add("ReturnedBy", _returnedBy)
                _items.Add("TransferReasonID", _transferReasonID)
                _items.Add("Comment", _comment)
                _items.Add("NotifyDate", _notifyDate)
                _items.Add("FromStote", _fromStote)
                ' Dictionary.Add throws on a duplicate key, so each key must stay unique when
                ' properties are added.
                _items.Add("ToStore", _toStore)
            End If
            ' The cached instance itself is returned, so changes a caller makes to it persist
            ' until a setter change clears it.
            Return _items
        End Get
    End Property

#End Region

#Region " Empty "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As TransactionTransfer
    Public Shared ReadOnly Property Empty() As TransactionTransfer
        Get
            ' Built lazily on first access and then shared by every caller; each assignment below
            ' goes through a setter and so raises OnPropertyChanged on the new instance wherever
            ' the value differs from its default.
            If _empty Is Nothing Then
                Dim emptyInstance As New TransactionTransfer
                With emptyInstance
                    ' Long.MinValue, Short.MinValue, DATETIME_NULL and String.Empty are the
                    ' sentinels this instance carries; the reader constructor gives the same
                    ' numeric and date sentinels for missing columns but Nothing rather than
                    ' String.Empty for missing strings.
                    .TransactionTransferID = Long.MinValue
                    .TransferFromEntityID = Long.MinValue
                    .TransferToEntityID = Long.MinValue
                    .TransferStatus = String.Empty
                    .TransferDate = DATETIME_NULL
                    .ReceiveDate = DATETIME_NULL
                    .CreateDate = DATETIME_NULL
                    .TransferedBy = String.Empty
                    .ReceivedBy = String.Empty
                    .CancelledBy = String.Empty
                    .TransferStoreDateTime = DATETIME_NULL
                    .ReceiveStoreDateTime = DATETIME_NULL
                    .CancelStoreDateTime = DATETIME_NULL
                    .ReturnStoreDateTime = DATETIME_NULL
                    .ReturnedBy = String.Empty
                    .TransferReasonID = Short.MinValue
                    .Comment = String.Empty
                    .NotifyDate = DATETIME_NULL
                    .FromStote = String.Empty
                    .ToStore = String.Empty
                End With
                _empty = emptyInstance
            End If
            ' The same object is returned each time, so a change made through its setters is seen
            ' by every later reader of Empty.
            Return _empty
        End Get
    End Property

#End Region

#Region " IMxPropertyDescriptor "

    ''' <summary>
    ''' Returns the set of PropertyInfo of the class
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection

        ' A new collection is built on every call.
        Dim props As New RENVATEC.Utilities.PropertyInfoCollection

        ' Type.GetProperty returns Nothing when no public property has the given name, so a
        ' renamed property whose string is not updated adds Nothing here instead of failing.
        Dim t As Type = GetType(TransactionTransfer)
        ' The order matches the constructors and Items.
        props.Add(t.GetProperty("TransactionTransferID"))
        props.Add(t.GetProperty("TransferFromEntityID"))
        props.Add(t.GetProperty("TransferToEntityID"))
        props.Add(t.GetProperty("TransferStatus"))
        props.Add(t.GetProperty("TransferDate"))
        props.Add(t.GetProperty("ReceiveDate"))
        props.Add(t.GetProperty("CreateDate"))
        props.Add(t.GetProperty("TransferedBy"))
        props.Add(t.GetProperty("ReceivedBy"))
        props.Add(t.GetProperty("CancelledBy"))
        props.Add(t.GetProperty("TransferStoreDateTime"))
        props.Add(t.GetProperty("ReceiveStoreDateTime"))
        props.Add(t.GetProperty("CancelStoreDateTime"))
        props.Add(t.GetProperty("ReturnStoreDateTime"))
        props.Add(t.GetProperty("ReturnedBy"))
        props.Add(t.GetProperty("TransferReasonID"))
        props.Add(t.GetProperty("Comment"))
        props.Add(t.GetProperty("NotifyDate"))
        props.Add(t.GetProperty("FromStote"))
        props.Add(t.GetProperty("ToStore"))

        Return props

    End Function


    ''' <summary>
    '''Returns the set of PropertyInfo which are allowed during save or replace
    ''' operations of the row set in database
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection

        ' Returns the full set from PropertyInformation, so every property, TransactionTransferID
        ' included, is listed, in a fresh collection on each call.
        Return PropertyInformation()

    End Function

#End Region
End Class
