' Holds one customer card record as a change-tracked entity that can be filled from a data reader
' row, a dictionary or another instance. Every column is exposed as a property whose setter acts
' only when the new value really differs from the stored one. On a real change the setter stores
' the value, drops the cached Items dictionary and calls OnPropertyChanged, so Items is rebuilt
' from the fields the next time it is read. Shared helpers list the properties by reflection, hand
' out one lazily built Empty instance, and map the raw Status, StatusReason and
' StoredValueCardType numbers onto enums. ValidTransitionStatus works out the allowed next
' statuses from the current Status and two caller flags.
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

''' <summary>
''' Serializable lets the runtime serialize the object with its fields. OnPropertyChanged and the
''' overridden Items member come from EntityBase.
''' </summary>
<Serializable()> _
Public Class RewardsCustomerCards
    Inherits EntityBase
#Region "Private variables..."


    ''' <summary>
    ''' The backing fields mirror the columns one for one, in the same order used by the
    ''' constructors, Items, Empty and PropertyInformation. Adding a column means extending every
    ''' one of those lists. The attribute hides each field from the debugger so only the properties
    ''' show there.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _rewardsCustomerCardsID As Long?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerInformationID As Long?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cardNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pINCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cardStatus As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long?
    ''' <summary>
    ''' Unlike the other dates this one is not nullable. An absent issue date is carried as
    ''' MxConstants.DATETIME_NULL rather than Nothing.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dateIssued As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dateExpires As Date?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dateActivated As Date?
    ''' <summary>
    ''' Not nullable. The reader and dictionary constructors and Empty all fall back to
    ''' Int32.MinValue, which matches no CustomerCardStatus member.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _status As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _statusReason As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _comment As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _newLoyaltySchemeID As Long?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _balance As Decimal?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _currencyID As Long?
    ''' <summary>
    ''' This raw number backs ActualCardType. It is separate from _cardTypeId and _cardType, which
    ''' nothing in this class links to it.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storedValueCardType As Int16?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dateCancelled As Date?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cardNumberSuffix As String
    ''' <summary>
    ''' Starts False, so a parameterless instance is not the default card.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _isDefault As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nickname As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _currencyCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseStore As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _organization As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cardTypeId As Int32?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cardType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pOSItemCode As String
    ''' <summary>
    ''' A lazily built cache for Items, where Nothing means it must be rebuilt. Every setter that
    ''' changes a value, and ResetID, set it back to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region "Constructors..."

    ''' <summary>
    ''' Leaves every field at its type default: Nothing for references and nullables, 0 for Status,
    ''' and Date.MinValue for DateIssued. XmlSerializer, imported above, needs this public
    ''' parameterless form.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly, so no OnPropertyChanged is raised. _items stays Nothing until
    ''' Items is first read.
    ''' </summary>
    Public Sub New(ByVal rewardsCustomerCardsID As Long?, _
        ByVal customerInformationID As Long?, _
        ByVal cardNumber As String, _
        ByVal pINCode As String, _
        ByVal cardStatus As String, _
        ByVal entityID As Long?, _
        ByVal dateIssued As Date, _
        ByVal dateExpires As Date?, _
        ByVal dateActivated As Date?, _
        ByVal status As Int32, _
        ByVal statusReason As Int32, _
        ByVal comment As String, _
        ByVal newLoyaltySchemeID As Long?, _
        ByVal balance As Decimal?, _
        ByVal currencyID As Long?, _
        ByVal storedValueCardType As Int16?, _
        ByVal dateCancelled As Date?, _
        ByVal cardNumberSuffix As String, _
        ByVal isDefault As Boolean, _
        ByVal nickname As String, _
        ByVal currencyCode As String, _
        ByVal purchaseStore As String, _
        ByVal organization As String, _
        ByVal cardTypeId As Int32?, _
        ByVal cardType As String, _
        ByVal pOSItemCode As String)


        _rewardsCustomerCardsID = rewardsCustomerCardsID
        _customerInformationID = customerInformationID
        _cardNumber = cardNumber
        _pINCode = pINCode
        _cardStatus = cardStatus
        _entityID = entityID
        _dateIssued = dateIssued
        _dateExpires = dateExpires
        _dateActivated = dateActivated
        _status = status
        _statusReason = statusReason
        _comment = comment
        _newLoyaltySchemeID = newLoyaltySchemeID
        _balance = balance
        _currencyID = currencyID
        _storedValueCardType = storedValueCardType
        _dateCancelled = dateCancelled
        _cardNumberSuffix = cardNumberSuffix
        _isDefault = isDefault
        _nickname = nickname
        _currencyCode = currencyCode
        _purchaseStore = purchaseStore
        _organization = organization
        _cardTypeId = cardTypeId
        _cardType = cardType
        _pOSItemCode = pOSItemCode

    End Sub

    ''' <summary>
    ''' Closes the reader after taking one row. It only suits a reader whose single current row is
    ''' all that is needed.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Never calls Read, so the caller must have positioned the reader on the wanted row first. The
    ''' third argument fixes each result's type and gives a fallback; strings fall back to Nothing
    ''' here but to String.Empty in the dictionary constructor, so the two paths can give different
    ''' values for the same absent column.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _rewardsCustomerCardsID = DataHelper.TryGetValueFromReader(reader, "RewardsCustomerCardsID", CType(Nothing, Long?))
        _customerInformationID = DataHelper.TryGetValueFromReader(reader, "CustomerInformationID", CType(Nothing, Long?))
        _cardNumber = DataHelper.TryGetValueFromReader(reader, "CardNumber", CType(Nothing, String))
        _pINCode = DataHelper.TryGetValueFromReader(reader, "PINCode", CType(Nothing, String))
        _cardStatus = DataHelper.TryGetValueFromReader(reader, "CardStatus", CType(Nothing, String))
        _entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", CType(Nothing, Long?))
        _dateIssued = DataHelper.TryGetValueFromReader(reader, "DateIssued", MxConstants.DATETIME_NULL)
        _dateExpires = DataHelper.TryGetValueFromReader(reader, "DateExpires", CType(Nothing, Date?))
        _dateActivated = DataHelper.TryGetValueFromReader(reader, "DateActivated", CType(Nothing, Date?))
        _status = DataHelper.TryGetValueFromReader(reader, "Status", Int32.MinValue)
        _statusReason = DataHelper.TryGetValueFromReader(reader, "StatusReason", Int32.MinValue)
        _comment = DataHelper.TryGetValueFromReader(reader, "Comment", CType(Nothing, String))
        _newLoyaltySchemeID = DataHelper.TryGetValueFromReader(reader, "NewLoyaltySchemeID", CType(Nothing, Long?))
        _balance = DataHelper.TryGetValueFromReader(reader, "Balance", CType(Nothing, Decimal?))
        _currencyID = DataHelper.TryGetValueFromReader(reader, "CurrencyID", CType(Nothing, Long?))
        _storedValueCardType = DataHelper.TryGetValueFromReader(reader, "StoredValueCardType", CType(Nothing, Int16?))
        _dateCancelled = DataHelper.TryGetValueFromReader(reader, "DateCancelled", CType(Nothing, Date?))
        _cardNumberSuffix = DataHelper.TryGetValueFromReader(reader, "CardNumberSuffix", CType(Nothing, String))
        _isDefault = DataHelper.TryGetValueFromReader(reader, "IsDefault", False)
        _nickname = DataHelper.TryGetValueFromReader(reader, "Nickname", CType(Nothing, String))
        _currencyCode = DataHelper.TryGetValueFromReader(reader, "CurrencyCode", CType(Nothing, String))
        _purchaseStore = DataHelper.TryGetValueFromReader(reader, "PurchaseStore", CType(Nothing, String))
        _organization = DataHelper.TryGetValueFromReader(reader, "Organization", CType(Nothing, String))
        _cardTypeId = DataHelper.TryGetValueFromReader(reader, "CardTypeId", CType(Nothing, Int32?))
        _cardType = DataHelper.TryGetValueFromReader(reader, "CardType", CType(Nothing, String))
        _pOSItemCode = DataHelper.TryGetValueFromReader(reader, "POSItemCode", CType(Nothing, String))

        ' Pass False when looping over several rows, so that the reader stays open for the next
        ' Read.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same keys and fallbacks as the reader constructor, except that string fields fall
    ''' back to String.Empty, which matches what Empty sets.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _rewardsCustomerCardsID = DataHelper.TryGetValueFromDictionary(dictionary, "RewardsCustomerCardsID", CType(Nothing, Long?))
        _customerInformationID = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerInformationID", CType(Nothing, Long?))
        _cardNumber = DataHelper.TryGetValueFromDictionary(dictionary, "CardNumber", String.Empty)
        _pINCode = DataHelper.TryGetValueFromDictionary(dictionary, "PINCode", String.Empty)
        _cardStatus = DataHelper.TryGetValueFromDictionary(dictionary, "CardStatus", String.Empty)
        _entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", CType(Nothing, Long?))
        _dateIssued = DataHelper.TryGetValueFromDictionary(dictionary, "DateIssued", MxConstants.DATETIME_NULL)
        _dateExpires = DataHelper.TryGetValueFromDictionary(dictionary, "DateExpires", CType(Nothing, Date?))
        _dateActivated = DataHelper.TryGetValueFromDictionary(dictionary, "DateActivated", CType(Nothing, Date?))
        _status = DataHelper.TryGetValueFromDictionary(dictionary, "Status", Int32.MinValue)
        _statusReason = DataHelper.TryGetValueFromDictionary(dictionary, "StatusReason", Int32.MinValue)
        _comment = DataHelper.TryGetValueFromDictionary(dictionary, "Comment", String.Empty)
        _newLoyaltySchemeID = DataHelper.TryGetValueFromDictionary(dictionary, "NewLoyaltySchemeID", CType(Nothing, Long?))
        _balance = DataHelper.TryGetValueFromDictionary(dictionary, "Balance", CType(Nothing, Decimal?))
        _currencyID = DataHelper.TryGetValueFromDictionary(dictionary, "CurrencyID", CType(Nothing, Long?))
        _storedValueCardType = DataHelper.TryGetValueFromDictionary(dictionary, "StoredValueCardType", CType(Nothing, Int16?))
        _dateCancelled = DataHelper.TryGetValueFromDictionary(dictionary, "DateCancelled", CType(Nothing, Date?))
        _cardNumberSuffix = DataHelper.TryGetValueFromDictionary(dictionary, "CardNumberSuffix", String.Empty)
        _isDefault = DataHelper.TryGetValueFromDictionary(dictionary, "IsDefault", False)
        _nickname = DataHelper.TryGetValueFromDictionary(dictionary, "Nickname", String.Empty)
        _currencyCode = DataHelper.TryGetValueFromDictionary(dictionary, "CurrencyCode", String.Empty)
        _purchaseStore = DataHelper.TryGetValueFromDictionary(dictionary, "PurchaseStore", String.Empty)
        _organization = DataHelper.TryGetValueFromDictionary(dictionary, "Organization", String.Empty)
        _cardTypeId = DataHelper.TryGetValueFromDictionary(dictionary, "CardTypeId", CType(Nothing, Int32?))
        _cardType = DataHelper.TryGetValueFromDictionary(dictionary, "CardType", String.Empty)
        _pOSItemCode = DataHelper.TryGetValueFromDictionary(dictionary, "POSItemCode", String.Empty)


    End Sub
    ''' <summary>
    ''' Copies through the public setters of a freshly built instance, so each setter compares
    ''' against type defaults. For example, a source with Status 0 and IsDefault False raises no
    ''' event for those two, while a non-empty CardNumber raises "CardNumber". Passing Nothing
    ''' throws NullReferenceException on the first member access.
    ''' </summary>
    Public Sub New(ByVal source As RewardsCustomerCards)
        RewardsCustomerCardsID = source.RewardsCustomerCardsID
        CustomerInformationID = source.CustomerInformationID
        CardNumber = source.CardNumber
        PINCode = source.PINCode
        CardStatus = source.CardStatus
        EntityID = source.EntityID
        DateIssued = source.DateIssued
        DateExpires = source.DateExpires
        DateActivated = source.DateActivated
        Status = source.Status
        StatusReason = source.StatusReason
        Comment = source.Comment
        NewLoyaltySchemeID = source.NewLoyaltySchemeID
        Balance = source.Balance
        CurrencyID = source.CurrencyID
        StoredValueCardType = source.StoredValueCardType
        DateCancelled = source.DateCancelled
        CardNumberSuffix = source.CardNumberSuffix
        IsDefault = source.IsDefault
        Nickname = source.Nickname
        CurrencyCode = source.CurrencyCode
        PurchaseStore = source.PurchaseStore
        Organization = source.Organization
        CardTypeId = source.CardTypeId
        CardType = source.CardType
        POSItemCode = source.POSItemCode
    End Sub

#End Region

#Region "Public Properties..."

    ''' <summary>
    ''' The two clauses cover Nothing to a value and a value to anything different. Traced: Nothing
    ''' to 5 matches the first clause; 5 to 5 makes Equals True and is skipped; 5 to Nothing boxes
    ''' Value to Nothing, so Equals is False and the change is stored; Nothing to Nothing matches
    ''' neither clause.
    ''' </summary>
    Public Overridable Property RewardsCustomerCardsID() As Long?
        Set(ByVal Value As Long?)
            If (Not _rewardsCustomerCardsID.HasValue AndAlso Value.HasValue) OrElse (_rewardsCustomerCardsID.HasValue AndAlso Not _rewardsCustomerCardsID.Value.Equals(Value)) Then
                _rewardsCustomerCardsID = Value
                ' Clearing the cache is what keeps Items in step with the fields. The event is
                ' raised only after the store, and only on a real change.
                _items = Nothing
                OnPropertyChanged("RewardsCustomerCardsID")
            End If
        End Set
        Get
            Return _rewardsCustomerCardsID
        End Get
    End Property


    ''' <summary>
    ''' Follows the same nullable comparison as RewardsCustomerCardsID. Assigning the current value
    ''' again raises no event.
    ''' </summary>
    Public Overridable Property CustomerInformationID() As Long?
        Set(ByVal Value As Long?)
            If (Not _customerInformationID.HasValue AndAlso Value.HasValue) OrElse (_customerInformationID.HasValue AndAlso Not _customerInformationID.Value.Equals(Value)) Then
                _customerInformationID = Value
                _items = Nothing
                OnPropertyChanged("CustomerInformationID")
            End If
        End Set
        Get
            Return _customerInformationID
        End Get
    End Property


    ''' <summary>
    ''' The three clauses cover Nothing to text, text to different text, and text to Nothing.
    ''' Because the first clause already handles a Nothing field, the Equals call in the second
    ''' clause only runs when _cardNumber is set. String.Equals is ordinal and case-sensitive, so
    ''' "abc" to "ABC" counts as a change.
    ''' </summary>
    Public Overridable Property CardNumber() As String
        Set(ByVal Value As String)
            If (_cardNumber Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _cardNumber.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _cardNumber Is Nothing) Then
                _cardNumber = Value
                _items = Nothing
                OnPropertyChanged("CardNumber")
            End If
        End Set
        Get
            Return _cardNumber
        End Get
    End Property


    ''' <summary>
    ''' Follows the same three-clause string test as CardNumber, and raises "PINCode" only on a real
    ''' change.
    ''' </summary>
    Public Overridable Property PINCode() As String
        Set(ByVal Value As String)
            If (_pINCode Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _pINCode.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _pINCode Is Nothing) Then
                _pINCode = Value
                _items = Nothing
                OnPropertyChanged("PINCode")
            End If
        End Set
        Get
            Return _pINCode
        End Get
    End Property


    Public Overridable Property CardStatus() As String
        Set(ByVal Value As String)
            ' Follows the same string comparison. This free-text status is not the number read by
            ' ActualStatus or ValidTransitionStatus.
            If (_cardStatus Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _cardStatus.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _cardStatus Is Nothing) Then
                _cardStatus = Value
                _items = Nothing
                OnPropertyChanged("CardStatus")
            End If
        End Set
        Get
            Return _cardStatus
        End Get
    End Property


    Public Overridable Property EntityID() As Long?
        Set(ByVal Value As Long?)
            If (Not _entityID.HasValue AndAlso Value.HasValue) OrElse (_entityID.HasValue AndAlso Not _entityID.Value.Equals(Value)) Then
                _entityID = Value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
        Get
            Return _entityID
        End Get
    End Property


    ''' <summary>
    ''' Boxing a Date with CObj never gives Nothing, so the first and third clauses are always False
    ''' and only Equals decides. Setting the same instant again raises nothing.
    ''' </summary>
    Public Overridable Property DateIssued() As Date
        Set(ByVal Value As Date)
            If (CObj(_dateIssued) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not _dateIssued.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_dateIssued) Is Nothing) Then
                _dateIssued = Value
                _items = Nothing
                OnPropertyChanged("DateIssued")
            End If
        End Set
        Get
            Return _dateIssued
        End Get
    End Property


    Public Overridable Property DateExpires() As Date?
        Set(ByVal Value As Date?)
            ' Nullable test as for the ID properties. DateTime.Equals compares ticks only, so a
            ' value differing just in Kind counts as unchanged.
            If (Not _dateExpires.HasValue AndAlso Value.HasValue) OrElse (_dateExpires.HasValue AndAlso Not _dateExpires.Value.Equals(Value)) Then
                _dateExpires = Value
                _items = Nothing
                OnPropertyChanged("DateExpires")
            End If
        End Set
        Get
            Return _dateExpires
        End Get
    End Property


    Public Overridable Property DateActivated() As Date?
        Set(ByVal Value As Date?)
            If (Not _dateActivated.HasValue AndAlso Value.HasValue) OrElse (_dateActivated.HasValue AndAlso Not _dateActivated.Value.Equals(Value)) Then
                _dateActivated = Value
                _items = Nothing
                OnPropertyChanged("DateActivated")
            End If
        End Set
        Get
            Return _dateActivated
        End Get
    End Property


    ''' <summary>
    ''' Boxing an Int32 never yields Nothing, so the change test reduces to Equals; for example, 20
    ''' to 20 is skipped and 20 to 30 raises "Status". ActualStatus writes through this setter.
    ''' </summary>
    Public Overridable Property Status() As Int32
        Set(ByVal Value As Int32)
            If (CObj(_status) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not _status.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_status) Is Nothing) Then
                _status = Value
                _items = Nothing
                OnPropertyChanged("Status")
            End If
        End Set
        Get
            Return _status
        End Get
    End Property


    ''' <summary>
    ''' Uses the same boxed test as Status. ActualStatusReason writes through here.
    ''' </summary>
    Public Overridable Property StatusReason() As Int32
        Set(ByVal Value As Int32)
            If (CObj(_statusReason) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not _statusReason.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_statusReason) Is Nothing) Then
                _statusReason = Value
                _items = Nothing
                OnPropertyChanged("StatusReason")
            End If
        End Set
        Get
            Return _statusReason
        End Get
    End Property


    Public Overridable Property Comment() As String
        Set(ByVal Value As String)
            ' Follows the same three-clause string test; an empty string and Nothing count as
            ' different values.
            If (_comment Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _comment.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _comment Is Nothing) Then
                _comment = Value
                _items = Nothing
                OnPropertyChanged("Comment")
            End If
        End Set
        Get
            Return _comment
        End Get
    End Property


    Public Overridable Property NewLoyaltySchemeID() As Long?
        Set(ByVal Value As Long?)
            If (Not _newLoyaltySchemeID.HasValue AndAlso Value.HasValue) OrElse (_newLoyaltySchemeID.HasValue AndAlso Not _newLoyaltySchemeID.Value.Equals(Value)) Then
                _newLoyaltySchemeID = Value
                _items = Nothing
                OnPropertyChanged("NewLoyaltySchemeID")
            End If
        End Set
        Get
            Return _newLoyaltySchemeID
        End Get
    End Property


    Public Overridable Property Balance() As Decimal?
        Set(ByVal Value As Decimal?)
            ' Decimal.Equals compares numeric value, so setting 1.00 over 1.0 is skipped and the
            ' stored scale stays as it was.
            If (Not _balance.HasValue AndAlso Value.HasValue) OrElse (_balance.HasValue AndAlso Not _balance.Value.Equals(Value)) Then
                _balance = Value
                _items = Nothing
                OnPropertyChanged("Balance")
            End If
        End Set
        Get
            Return _balance
        End Get
    End Property


    Public Overridable Property CurrencyID() As Long?
        Set(ByVal Value As Long?)
            If (Not _currencyID.HasValue AndAlso Value.HasValue) OrElse (_currencyID.HasValue AndAlso Not _currencyID.Value.Equals(Value)) Then
                _currencyID = Value
                _items = Nothing
                OnPropertyChanged("CurrencyID")
            End If
        End Set
        Get
            Return _currencyID
        End Get
    End Property


    Public Overridable Property StoredValueCardType() As Int16?
        Set(ByVal Value As Int16?)
            ' ActualCardType's setter stores through here, so its enum writes get the same change
            ' detection and event.
            If (Not _storedValueCardType.HasValue AndAlso Value.HasValue) OrElse (_storedValueCardType.HasValue AndAlso Not _storedValueCardType.Value.Equals(Value)) Then
                _storedValueCardType = Value
                _items = Nothing
                OnPropertyChanged("StoredValueCardType")
            End If
        End Set
        Get
            Return _storedValueCardType
        End Get
    End Property


    Public Overridable Property DateCancelled() As Date?
        Set(ByVal Value As Date?)
            ' Follows the same nullable date rules as DateExpires.
            If (Not _dateCancelled.HasValue AndAlso Value.HasValue) OrElse (_dateCancelled.HasValue AndAlso Not _dateCancelled.Value.Equals(Value)) Then
                _dateCancelled = Value
                _items = Nothing
                OnPropertyChanged("DateCancelled")
            End If
        End Set
        Get
            Return _dateCancelled
        End Get
    End Property


    Public Overridable Property CardNumberSuffix() As String
        Set(ByVal Value As String)
            ' Follows the same three-clause string test as CardNumber.
            If (_cardNumberSuffix Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _cardNumberSuffix.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _cardNumberSuffix Is Nothing) Then
                _cardNumberSuffix = Value
                _items = Nothing
                OnPropertyChanged("CardNumberSuffix")
            End If
        End Set
        Get
            Return _cardNumberSuffix
        End Get
    End Property


    Public Overridable Property IsDefault() As Boolean
        Set(ByVal Value As Boolean)
            ' A boxed Boolean is never Nothing, so only Equals decides. Setting True over True
            ' raises nothing.
            If (CObj(_isDefault) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not _isDefault.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_isDefault) Is Nothing) Then
                _isDefault = Value
                _items = Nothing
                OnPropertyChanged("IsDefault")
            End If
        End Set
        Get
            Return _isDefault
        End Get
    End Property


    Public Overridable Property Nickname() As String
        Set(ByVal Value As String)
            If (_nickname Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _nickname.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _nickname Is Nothing) Then
                _nickname = Value
                _items = Nothing
                OnPropertyChanged("Nickname")
            End If
        End Set
        Get
            Return _nickname
        End Get
    End Property


    Public Overridable Property CurrencyCode() As String
        Set(ByVal Value As String)
            If (_currencyCode Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _currencyCode.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _currencyCode Is Nothing) Then
                _currencyCode = Value
                _items = Nothing
                OnPropertyChanged("CurrencyCode")
            End If
        End Set
        Get
            Return _currencyCode
        End Get
    End Property


    Public Overridable Property PurchaseStore() As String
        Set(ByVal Value As String)
            If (_purchaseStore Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _purchaseStore.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _purchaseStore Is Nothing) Then
                _purchaseStore = Value
                _items = Nothing
                OnPropertyChanged("PurchaseStore")
            End If
        End Set
        Get
            Return _purchaseStore
        End Get
    End Property


    Public Overridable Property Organization() As String
        Set(ByVal Value As String)
            If (_organization Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _organization.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _organization Is Nothing) Then
                _organization = Value
                _items = Nothing
                OnPropertyChanged("Organization")
            End If
        End Set
        Get
            Return _organization
        End Get
    End Property


    Public Overridable Property CardTypeId() As Int32?
        Set(ByVal Value As Int32?)
            ' Stored separately from StoredValueCardType; ActualCardType never reads this value.
            If (Not _cardTypeId.HasValue AndAlso Value.HasValue) OrElse (_cardTypeId.HasValue AndAlso Not _cardTypeId.Value.Equals(Value)) Then
                _cardTypeId = Value
                _items = Nothing
                OnPropertyChanged("CardTypeId")
            End If
        End Set
        Get
            Return _cardTypeId
        End Get
    End Property


    Public Overridable Property CardType() As String
        Set(ByVal Value As String)
            ' A text type kept apart from CardTypeId and StoredValueCardType; nothing here keeps
            ' them consistent.
            If (_cardType Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _cardType.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _cardType Is Nothing) Then
                _cardType = Value
                _items = Nothing
                OnPropertyChanged("CardType")
            End If
        End Set
        Get
            Return _cardType
        End Get
    End Property


    Public Overridable Property POSItemCode() As String
        Set(ByVal Value As String)
            ' Follows the same string rules; this is the last column in every ordered list in the
            ' class.
            If (_pOSItemCode Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _pOSItemCode.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _pOSItemCode Is Nothing) Then
                _pOSItemCode = Value
                _items = Nothing
                OnPropertyChanged("POSItemCode")
            End If
        End Set
        Get
            Return _pOSItemCode
        End Get
    End Property


#End Region

#Region "Public dictionary..."

    ''' <summary>
    ''' XmlIgnore keeps this computed dictionary out of XML output.
    ''' </summary>
    <XmlIgnore()> _
     Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is built once from the current fields and reused until a setter or
            ' ResetID clears it. Values are boxed at build time, so writing into the returned
            ' dictionary never changes the fields; only the setters do that.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("RewardsCustomerCardsID", _rewardsCustomerCardsID)
                _items.Add("CustomerInformationID", _customerInformationID)
                _items.Add("CardNumber", _cardNumber)
                _items.Add("PINCode", _pINCode)
                _items.Add("CardStatus", _cardStatus)
                _items.Add("EntityID", _entityID)
                _items.Add("DateIssued", _dateIssued)
                _items.Add("DateExpires", _dateExpires)
                _items.Add("DateActivated", _dateActivated)
                _items.Add("Status", _status)
                _items.Add("StatusReason", _statusReason)
                _items.Add("Comment", _comment)
                _items.Add("NewLoyaltySchemeID", _newLoyaltySchemeID)
                _items.Add("Balance", _balance)
                _items.Add("CurrencyID", _currencyID)
                _items.Add("StoredValueCardType", _storedValueCardType)
                _items.Add("DateCancelled", _dateCancelled)
                _items.Add("CardNumberSuffix", _cardNumberSuffix)
                _items.Add("IsDefault", _isDefault)
                _items.Add("Nickname", _nickname)
                _items.Add("CurrencyCode", _currencyCode)
                _items.Add("PurchaseStore", _purchaseStore)
                _items.Add("Organization", _organization)
                _items.Add("CardTypeId", _cardTypeId)
                _items.Add("CardType", _cardType)
                _items.Add("POSItemCode", _pOSItemCode)

            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Builds one shared instance on first use and returns that same object on every later call, so
    ''' any change made to it is seen by all later callers. Shadows hides the base member of the
    ''' same name.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Empty() As RewardsCustomerCards
        Get
            If _empty Is Nothing Then
                _empty = New RewardsCustomerCards()
                ' Values go through the setters of a fresh object, so the string properties move
                ' from Nothing to String.Empty and Status moves from 0 to Int32.MinValue, each
                ' raising its event on this instance. The resulting defaults match the dictionary
                ' constructor rather than the reader constructor.
                With _empty
                    .RewardsCustomerCardsID = Nothing
                    .CustomerInformationID = Nothing
                    .CardNumber = String.Empty
                    .PINCode = String.Empty
                    .CardStatus = String.Empty
                    .EntityID = Nothing
                    .DateIssued = MxConstants.DATETIME_NULL
                    .DateExpires = Nothing
                    .DateActivated = Nothing
                    .Status = Int32.MinValue
                    .StatusReason = Int32.MinValue
                    .Comment = String.Empty
                    .NewLoyaltySchemeID = Nothing
                    .Balance = Nothing
                    .CurrencyID = Nothing
                    .StoredValueCardType = Nothing
                    .DateCancelled = Nothing
                    .CardNumberSuffix = String.Empty
                    .IsDefault = False
                    .Nickname = String.Empty
                    .CurrencyCode = String.Empty
                    .PurchaseStore = String.Empty
                    .Organization = String.Empty
                    .CardTypeId = Nothing
                    .CardType = String.Empty
                    .POSItemCode = String.Empty

                End With
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region "Position properties"

    ''' <summary>
    ''' These numbers are what ActualCardType reads from and writes to StoredValueCardType; all
    ''' three fit in Int16.
    ''' </summary>
    Public Enum CardTypeEnum
        Standard = 10
        Test = 20
        Auto = 30
    End Enum

    ''' <summary>
    ''' Builds a new collection on each call, by reflection, in field order. Type.GetProperty
    ''' returns Nothing for a name with no matching public property, so a renamed property must be
    ''' renamed in its string here too.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim props As New PropertyInfoCollection
        Dim dboType As Type = GetType(RewardsCustomerCards)

        props.Add(dboType.GetProperty("RewardsCustomerCardsID"))
        props.Add(dboType.GetProperty("CustomerInformationID"))
        props.Add(dboType.GetProperty("CardNumber"))
        props.Add(dboType.GetProperty("PINCode"))
        props.Add(dboType.GetProperty("CardStatus"))
        props.Add(dboType.GetProperty("EntityID"))
        props.Add(dboType.GetProperty("DateIssued"))
        props.Add(dboType.GetProperty("DateExpires"))
        props.Add(dboType.GetProperty("DateActivated"))
        props.Add(dboType.GetProperty("Status"))
        props.Add(dboType.GetProperty("StatusReason"))
        props.Add(dboType.GetProperty("Comment"))
        props.Add(dboType.GetProperty("NewLoyaltySchemeID"))
        props.Add(dboType.GetProperty("Balance"))
        props.Add(dboType.GetProperty("CurrencyID"))
        props.Add(dboType.GetProperty("StoredValueCardType"))
        props.Add(dboType.GetProperty("DateCancelled"))
        props.Add(dboType.GetProperty("CardNumberSuffix"))
        props.Add(dboType.GetProperty("IsDefault"))
        props.Add(dboType.GetProperty("Nickname"))
        props.Add(dboType.GetProperty("CurrencyCode"))
        props.Add(dboType.GetProperty("PurchaseStore"))
        props.Add(dboType.GetProperty("Organization"))
        props.Add(dboType.GetProperty("CardTypeId"))
        props.Add(dboType.GetProperty("CardType"))
        props.Add(dboType.GetProperty("POSItemCode"))

        Return props
    End Function

    ''' <summary>
    ''' Returns exactly the same property set as PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()

    End Function

    ''' <summary>
    ''' These numbers are the raw Status values that ActualStatus and ValidTransitionStatus compare
    ''' against. EnumDescription carries the display text.
    ''' </summary>
    Public Enum CustomerCardStatus
        <EnumDescription("Inactive")> Inactive = 10
        <EnumDescription("Active")> Active = 20
        <EnumDescription("Registered")> Registered = 30
        <EnumDescription("Obsolete")> Obsolete = 40
        <EnumDescription("In Transit")> InTransit = 50
        <EnumDescription("Dormant")> Dormant = 60
        <EnumDescription("Pending Activation")> PendingActivation = 70
        <EnumDescription("No Card")> NoCard = 99
    End Enum

    ''' <summary>
    ''' Holds the raw StatusReason numbers. They run from 1 to 17, with a gap up to Other at 100.
    ''' </summary>
    Public Enum CustomerCardStatusReason
        <EnumDescription("Created")> Created = 1
        <EnumDescription("Activated")> Activated = 2
        <EnumDescription("Deactivated")> Deactivated = 3
        <EnumDescription("Registered")> Registered = 4
        <EnumDescription("Lost or Stolen")> LostOrStolen = 5
        <EnumDescription("Damaged")> Damaged = 6
        <EnumDescription("Replaced")> Replaced = 7
        <EnumDescription("Cancelled")> Cancelled = 8
        <EnumDescription("Expired")> Expired = 9
        <EnumDescription("Replacement")> Replacement = 10
        <EnumDescription("Never Received")> NeverReceived = 11
        <EnumDescription("Reactivated")> Reactivated = 12
        <EnumDescription("Rested")> Rested = 13
        <EnumDescription("Wake")> Wake = 14
        <EnumDescription("Other Awoken")> OtherAwoken = 15
        <EnumDescription("Reinstated")> Reinstated = 16
        <EnumDescription("Unregistered")> Unregistered = 17
        <EnumDescription("Other")> Other = 100
    End Enum

    ''' <summary>
    ''' CType does not check membership, so a Status of Int32.MinValue, or any number not listed,
    ''' comes back as an unnamed enum value. The setter widens to Int32 and goes through the Status
    ''' setter, so change detection and the event still apply.
    ''' </summary>
    Public Property ActualStatus() As CustomerCardStatus
        Get
            Return CType(Status, CustomerCardStatus)
        End Get
        Set(ByVal Value As CustomerCardStatus)
            Status = Value
        End Set
    End Property

    ''' <summary>
    ''' Works the same way as ActualStatus but for StatusReason; a value of 100 reads back as Other.
    ''' </summary>
    Public Property ActualStatusReason() As CustomerCardStatusReason
        Get
            Return CType(StatusReason, CustomerCardStatusReason)
        End Get
        Set(ByVal Value As CustomerCardStatusReason)
            StatusReason = Value
        End Set
    End Property

    ''' <summary>
    ''' A Nothing StoredValueCardType reads as Standard. A stored 20 reads as Test, and a number
    ''' such as 0 reads as an unnamed value.
    ''' </summary>
    Public Property ActualCardType() As CardTypeEnum
        Get
            If StoredValueCardType.HasValue() Then
                Return CType(StoredValueCardType.Value, CardTypeEnum)
            Else
                Return CardTypeEnum.Standard
            End If
        End Get
        Set(ByVal value As CardTypeEnum)
            ' CShort of Auto stores 30, going through the StoredValueCardType setter and its
            ' change event.
            StoredValueCardType = CShort(value)
        End Set
    End Property

    ''' <summary>
    ''' Backing store for Empty; it is shared by every instance and set only once.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Shared _empty As RewardsCustomerCards

#End Region

    ''' <summary>
    ''' Returns the statuses this card may move to next, in the order they are added. Obsolete is
    ''' always in the list. For example, a Registered card with
    ''' allowDormant True gives Registered, Obsolete, Dormant, and a Dormant card with
    ''' allowDormant True gives Dormant, Registered, Obsolete.
    ''' </summary>
    Public Overloads Function ValidTransitionStatus(ByVal usingPreissuedCard As Boolean, ByVal allowDormant As Boolean) As List(Of CustomerCardStatus)
        ' A new list is built on each call, so callers can modify it freely.
        Dim validStatus As New List(Of CustomerCardStatus)
        ' Compares the raw Int32 Status with the enum values. Int32.MinValue, Obsolete,
        ' PendingActivation, NoCard and any unlisted number all reach Case Else.
        Select Case Me.Status
            Case CustomerCardStatus.Inactive
                ' usingPreissuedCard is read only here. An Inactive card with it True gets only
                ' Active, without Obsolete.
                If usingPreissuedCard Then
                    validStatus.Add(CustomerCardStatus.Active)
                Else
                    validStatus.Add(CustomerCardStatus.Active)
                    validStatus.Add(CustomerCardStatus.Registered)
                    validStatus.Add(CustomerCardStatus.Obsolete)
                End If
            Case CustomerCardStatus.Active
                ' The current status is listed too, so keeping an Active card Active is a valid
                ' choice.
                validStatus.Add(CustomerCardStatus.Active)
                validStatus.Add(CustomerCardStatus.Registered)
                validStatus.Add(CustomerCardStatus.Obsolete)
            Case CustomerCardStatus.Registered
                validStatus.Add(CustomerCardStatus.Registered)
                validStatus.Add(CustomerCardStatus.Obsolete)
                ' allowDormant matters for only two statuses: here it appends Dormant after
                ' Obsolete, and in the Dormant case it inserts Registered before Obsolete.
                If allowDormant Then
                    validStatus.Add(CustomerCardStatus.Dormant)
                End If
            Case CustomerCardStatus.InTransit
                ' An InTransit card may only stay InTransit or become Obsolete.
                validStatus.Add(CustomerCardStatus.InTransit)
                validStatus.Add(CustomerCardStatus.Obsolete)
            Case CustomerCardStatus.Dormant
                validStatus.Add(CustomerCardStatus.Dormant)
                If allowDormant Then
                    validStatus.Add(CustomerCardStatus.Registered)
                End If
                validStatus.Add(CustomerCardStatus.Obsolete)
            ' Any other status, including an unset Int32.MinValue, gets Obsolete alone.
            Case Else
                validStatus.Add(CustomerCardStatus.Obsolete)
        End Select

        Return validStatus
    End Function

    ''' <summary>
    ''' Writes the field directly, so no OnPropertyChanged is raised. Clearing _items makes Items
    ''' report a Nothing ID on its next read. For example, the copy constructor followed by ResetID
    ''' gives an instance with no ID whose other values all match the source.
    ''' </summary>
    Public Sub ResetID()
        Me._rewardsCustomerCardsID = Nothing
        Me._items = Nothing
    End Sub
End Class
