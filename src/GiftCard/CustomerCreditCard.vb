' Holds one record of fifteen values (two ids, three Date values, two small numeric codes, seven
' strings and an amount) as an EntityBase subclass, and a list type that loads many such records.
' A record can be filled field by field, from the current row of an IDataReader, or from an
' IDictionary; the reader and dictionary paths use the same fifteen key strings that Items and
' PropertyInformation use. Every property setter stores a value only when it differs from the
' current one, then drops the cached Items dictionary and raises OnPropertyChanged, so Items is
' rebuilt on its next read. CustomerCreditCardList turns a whole reader into records and can turn
' itself back into a reader over the properties that PropertyInformation reflects.
Imports Brinofen.Common.Domain
Imports Brinofen.Common
Imports RENVATEC.Utilities

Namespace GiftCard
    ''' <summary>
    ''' Marked Serializable, so binary serialization covers every private field, including the Items
    ''' cache in _items when it has been built.
    ''' </summary>
    <System.Serializable()> _
    Public Class CustomerCreditCard
        Inherits EntityBase
#Region "Declarations"
        ''' <summary>
        ''' The backing fields are hidden from the debugger so only the properties show; code inside
        ''' the class that writes these fields directly skips the change test, the cache reset and
        ''' the notification that the setters perform.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _customerCreditCardId As System.Nullable(Of Int32)
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _entityId As System.Nullable(Of Int64)
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _businessDate As Date
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _time As Date
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _trans As System.Nullable(Of Int32)
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _cardType As System.Nullable(Of Int16)
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _type As String
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _cardNumber As String
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _customerName As String
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _swipe As String
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _action As String
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _authCode As String
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _amount As System.Nullable(Of Decimal)
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _batchID As String
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _settlementTime As Date
        ''' <summary>
        ''' Lazily built snapshot of all fields keyed by column name; Nothing means it must be
        ''' rebuilt, and each setter sets it back to Nothing after a change.
        ''' </summary>
        Private _items As System.Collections.Generic.Dictionary(Of String, Object)
#End Region
#Region "Overrides"
#Region "Dictionary Implementation"
        ''' <summary>
        ''' Excluded from XML serialization, so only the individual properties are written; the
        ''' dictionary is rebuilt from fields on demand.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' The dictionary is built once and reused until a setter clears it, so reads
                ' between changes return the same instance.
                If _items Is Nothing Then
                    _items = New System.Collections.Generic.Dictionary(Of String, Object)
                    ' Values are boxed copies of the fields at build time; a Nullable with no
                    ' value boxes to Nothing, so absent ids, codes and amounts appear as Nothing
                    ' entries. The fifteen distinct keys keep Add from throwing on duplicates.
                    _items.Add("CustomerCreditCardId", _customerCreditCardId)
                    _items.Add("EntityId", _entityId)
                    _items.Add("BusinessDate", _businessDate)
                    _items.Add("Time", _time)
                    _items.Add("Trans", _trans)
                    _items.Add("CardType", _cardType)
                    _items.Add("Type", _type)
                    _items.Add("CardNumber", _cardNumber)
                    _items.Add("CustomerName", _customerName)
                    _items.Add("Swipe", _swipe)
                    _items.Add("Action", _action)
                    _items.Add("AuthCode", _authCode)
                    _items.Add("Amount", _amount)
                    _items.Add("BatchID", _batchID)
                    _items.Add("SettlementTime", _settlementTime)
                End If
                Return _items
            End Get
        End Property
#End Region
#End Region
#Region "Constuctors"
        ''' <summary>
        ''' Leaves every field at its type default: Nothing for the nullable and String fields, and
        ''' the default Date for the three Date fields, which is not necessarily
        ''' MxConstants.DATETIME_NULL.
        ''' </summary>
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Assigns fields directly instead of going through the setters, so no OnPropertyChanged is
        ''' raised during construction.
        ''' </summary>
        Public Sub New(ByVal customerCreditCardId As System.Nullable(Of Int32), ByVal entityId As System.Nullable(Of Int64), ByVal businessDate As Date, ByVal time As Date, ByVal trans As System.Nullable(Of Int32), ByVal cardType As System.Nullable(Of Int16), ByVal type As String, ByVal cardNumber As String, ByVal customerName As String, ByVal swipe As String, ByVal action As String, ByVal authCode As String, ByVal amount As System.Nullable(Of Decimal), ByVal batchID As String, ByVal settlementTime As Date)
            _customerCreditCardId = customerCreditCardId
            _entityId = entityId
            _businessDate = businessDate
            _time = time
            _trans = trans
            _cardType = cardType
            _type = type
            _cardNumber = cardNumber
            _customerName = customerName
            _swipe = swipe
            _action = action
            _authCode = authCode
            _amount = amount
            _batchID = batchID
            _settlementTime = settlementTime
        End Sub
        ''' <summary>
        ''' Single-row convenience overload: it reads the reader's current row and then closes the
        ''' reader, so it is unsuitable when further rows are still needed.
        ''' </summary>
        Public Sub New(ByVal reader As System.Data.IDataReader)
            Me.New(reader, True)
        End Sub
        ''' <summary>
        ''' Reads whatever row the reader is currently on and never calls Read itself, so the caller
        ''' must already have advanced it; the third argument of each call is Nothing for nullable
        ''' and String fields and MxConstants.DATETIME_NULL for the Date fields.
        ''' </summary>
        Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
            _customerCreditCardId = MxDataUtility.TryGetValueFromReader(Of System.Nullable(Of Int32))(reader, "CustomerCreditCardId", Nothing)
            _entityId = MxDataUtility.TryGetValueFromReader(Of System.Nullable(Of Int64))(reader, "EntityId", Nothing)
            _businessDate = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "BusinessDate", MxConstants.DATETIME_NULL)
            _time = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "Time", MxConstants.DATETIME_NULL)
            _trans = MxDataUtility.TryGetValueFromReader(Of System.Nullable(Of Int32))(reader, "Trans", Nothing)
            _cardType = MxDataUtility.TryGetValueFromReader(Of System.Nullable(Of Int16))(reader, "CardType", Nothing)
            _type = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Type", Nothing)
            _cardNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "CardNumber", Nothing)
            _customerName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "CustomerName", Nothing)
            _swipe = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Swipe", Nothing)
            _action = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Action", Nothing)
            _authCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AuthCode", Nothing)
            _amount = MxDataUtility.TryGetValueFromReader(Of System.Nullable(Of Decimal))(reader, "Amount", Nothing)
            _batchID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "BatchID", Nothing)
            _settlementTime = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "SettlementTime", MxConstants.DATETIME_NULL)
            ' Closing is optional so that CustomerCreditCardList can pass False and keep reading
            ' rows from the same reader.
            If closeAfterRead Then reader.Close()
        End Sub
        ''' <summary>
        ''' Mirrors the reader constructor key for key and default for default, so a dictionary
        ''' taken from Items can be fed back in to rebuild an equivalent record.
        ''' </summary>
        Public Sub New(ByVal dictionary As System.Collections.IDictionary)
            _customerCreditCardId = MxDataUtility.TryGetValueFromDictionary(Of System.Nullable(Of Int32))(dictionary, "CustomerCreditCardId", Nothing)
            _entityId = MxDataUtility.TryGetValueFromDictionary(Of System.Nullable(Of Int64))(dictionary, "EntityId", Nothing)
            _businessDate = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "BusinessDate", MxConstants.DATETIME_NULL)
            _time = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "Time", MxConstants.DATETIME_NULL)
            _trans = MxDataUtility.TryGetValueFromDictionary(Of System.Nullable(Of Int32))(dictionary, "Trans", Nothing)
            _cardType = MxDataUtility.TryGetValueFromDictionary(Of System.Nullable(Of Int16))(dictionary, "CardType", Nothing)
            _type = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Type", Nothing)
            _cardNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "CardNumber", Nothing)
            _customerName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "CustomerName", Nothing)
            _swipe = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Swipe", Nothing)
            _action = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Action", Nothing)
            _authCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AuthCode", Nothing)
            _amount = MxDataUtility.TryGetValueFromDictionary(Of System.Nullable(Of Decimal))(dictionary, "Amount", Nothing)
            _batchID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "BatchID", Nothing)
            _settlementTime = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "SettlementTime", MxConstants.DATETIME_NULL)
        End Sub
#End Region
#Region "Properties"
        ''' <summary>
        ''' Nullable setters compare presence first, then value; for example, changing from Nothing
        ''' to 5 matches the first clause, 5 to Nothing matches the second, 5 to 7 matches the
        ''' third, and 5 to 5 or Nothing to Nothing matches none, so nothing is stored or raised.
        ''' </summary>
        Public Overridable Property CustomerCreditCardId() As System.Nullable(Of Int32)
            Get
                Return _customerCreditCardId
            End Get
            Set(ByVal value As System.Nullable(Of Int32))
                ' In the third clause both sides already hold values, because the second clause
                ' has caught the case where value is empty, so the lifted comparison yields a
                ' definite Boolean.
                If (Not _customerCreditCardId.HasValue AndAlso value.HasValue) OrElse (_customerCreditCardId.HasValue AndAlso Not value.HasValue) OrElse (_customerCreditCardId.HasValue AndAlso Not _customerCreditCardId.Value = value) Then
                    _customerCreditCardId = value
                    ' Clearing the cache before notifying means a handler that reads Items inside
                    ' OnPropertyChanged sees the new value.
                    _items = Nothing
                    OnPropertyChanged("CustomerCreditCardId")
                End If
            End Set
        End Property
        Public Overridable Property EntityId() As System.Nullable(Of Int64)
            Get
                Return _entityId
            End Get
            Set(ByVal value As System.Nullable(Of Int64))
                If (Not _entityId.HasValue AndAlso value.HasValue) OrElse (_entityId.HasValue AndAlso Not value.HasValue) OrElse (_entityId.HasValue AndAlso Not _entityId.Value = value) Then
                    _entityId = value
                    _items = Nothing
                    OnPropertyChanged("EntityId")
                End If
            End Set
        End Property
        Public Overridable Property BusinessDate() As Date
            Get
                Return _businessDate
            End Get
            Set(ByVal value As Date)
                ' Date is a value type, so CObj never yields Nothing here; the first and third
                ' clauses are therefore always False and the setter acts only when Equals reports
                ' a different Date, such as a different time of day on the same date.
                If (CObj(_businessDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _businessDate.Equals(value)) OrElse CObj(value) Is Nothing AndAlso Not CObj(_businessDate) Is Nothing Then
                    _businessDate = value
                    _items = Nothing
                    OnPropertyChanged("BusinessDate")
                End If
            End Set
        End Property
        Public Overridable Property Time() As Date
            Get
                Return _time
            End Get
            Set(ByVal value As Date)
                If (CObj(_time) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _time.Equals(value)) OrElse CObj(value) Is Nothing AndAlso Not CObj(_time) Is Nothing Then
                    _time = value
                    _items = Nothing
                    OnPropertyChanged("Time")
                End If
            End Set
        End Property
        Public Overridable Property Trans() As System.Nullable(Of Int32)
            Get
                Return _trans
            End Get
            Set(ByVal value As System.Nullable(Of Int32))
                If (Not _trans.HasValue AndAlso value.HasValue) OrElse (_trans.HasValue AndAlso Not value.HasValue) OrElse (_trans.HasValue AndAlso Not _trans.Value = value) Then
                    _trans = value
                    _items = Nothing
                    OnPropertyChanged("Trans")
                End If
            End Set
        End Property
        Public Overridable Property CardType() As System.Nullable(Of Int16)
            Get
                Return _cardType
            End Get
            Set(ByVal value As System.Nullable(Of Int16))
                If (Not _cardType.HasValue AndAlso value.HasValue) OrElse (_cardType.HasValue AndAlso Not value.HasValue) OrElse (_cardType.HasValue AndAlso Not _cardType.Value = value) Then
                    _cardType = value
                    _items = Nothing
                    OnPropertyChanged("CardType")
                End If
            End Set
        End Property
        Public Overridable Property Type() As String
            Get
                Return _type
            End Get
            Set(ByVal value As String)
                ' String setters use String.Equals, which is ordinal and case sensitive, so
                ' changing "abc" to "ABC" counts as a change; the OrElse order ensures Equals is
                ' only called on _type when the first clause has not already matched a Nothing
                ' field.
                If (_type Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _type.Equals(value)) OrElse value Is Nothing AndAlso Not _type Is Nothing Then
                    _type = value
                    _items = Nothing
                    OnPropertyChanged("Type")
                End If
            End Set
        End Property
        Public Overridable Property CardNumber() As String
            Get
                Return _cardNumber
            End Get
            Set(ByVal value As String)
                If (_cardNumber Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _cardNumber.Equals(value)) OrElse value Is Nothing AndAlso Not _cardNumber Is Nothing Then
                    _cardNumber = value
                    _items = Nothing
                    OnPropertyChanged("CardNumber")
                End If
            End Set
        End Property
        Public Overridable Property CustomerName() As String
            Get
                Return _customerName
            End Get
            Set(ByVal value As String)
                If (_customerName Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _customerName.Equals(value)) OrElse value Is Nothing AndAlso Not _customerName Is Nothing Then
                    _customerName = value
                    _items = Nothing
                    OnPropertyChanged("CustomerName")
                End If
            End Set
        End Property
        Public Overridable Property Swipe() As String
            Get
                Return _swipe
            End Get
            Set(ByVal value As String)
                If (_swipe Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _swipe.Equals(value)) OrElse value Is Nothing AndAlso Not _swipe Is Nothing Then
                    _swipe = value
                    _items = Nothing
                    OnPropertyChanged("Swipe")
                End If
            End Set
        End Property
        Public Overridable Property [Action]() As String
            Get
                Return _action
            End Get
            Set(ByVal value As String)
                If (_action Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _action.Equals(value)) OrElse value Is Nothing AndAlso Not _action Is Nothing Then
                    _action = value
                    _items = Nothing
                    OnPropertyChanged("Action")
                End If
            End Set
        End Property
        Public Overridable Property AuthCode() As String
            Get
                Return _authCode
            End Get
            Set(ByVal value As String)
                If (_authCode Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _authCode.Equals(value)) OrElse value Is Nothing AndAlso Not _authCode Is Nothing Then
                    _authCode = value
                    _items = Nothing
                    OnPropertyChanged("AuthCode")
                End If
            End Set
        End Property
        Public Overridable Property Amount() As System.Nullable(Of Decimal)
            Get
                Return _amount
            End Get
            Set(ByVal value As System.Nullable(Of Decimal))
                ' Decimal equality ignores trailing zeros, so changing 1.0 to 1.00 counts as no
                ' change and raises no notification even though the stored scale would differ.
                If (Not _amount.HasValue AndAlso value.HasValue) OrElse (_amount.HasValue AndAlso Not value.HasValue) OrElse (_amount.HasValue AndAlso _amount.Value <> value) Then
                    _amount = value
                    _items = Nothing
                    OnPropertyChanged("Amount")
                End If
            End Set
        End Property
        Public Overridable Property BatchID() As String
            Get
                Return _batchID
            End Get
            Set(ByVal value As String)
                If (_batchID Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _batchID.Equals(value)) OrElse value Is Nothing AndAlso Not _batchID Is Nothing Then
                    _batchID = value
                    _items = Nothing
                    OnPropertyChanged("BatchID")
                End If
            End Set
        End Property
        Public Overridable Property SettlementTime() As Date
            Get
                Return _settlementTime
            End Get
            Set(ByVal value As Date)
                If (CObj(_settlementTime) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _settlementTime.Equals(value)) OrElse CObj(value) Is Nothing AndAlso Not CObj(_settlementTime) Is Nothing Then
                    _settlementTime = value
                    _items = Nothing
                    OnPropertyChanged("SettlementTime")
                End If
            End Set
        End Property
#End Region
#Region "Shared"
        ''' <summary>
        ''' Backing store for the shared Empty instance; it starts as Nothing and is created on
        ''' first access.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private Shared _empty As CustomerCreditCard
        ''' <summary>
        ''' Returns one shared instance to every caller, created on first read; any change a caller
        ''' makes to it is seen by all later callers of Empty.
        ''' </summary>
        Public Shared ReadOnly Property [Empty]() As CustomerCreditCard
            Get
                If _empty Is Nothing Then
                    ' Filling the fields through the setters instead of direct assignment means a
                    ' setter raises notifications only where its value differs from the fresh
                    ' default; setting Nothing on fields that are already Nothing does nothing.
                    _empty = New CustomerCreditCard
                    _empty.CustomerCreditCardId = Nothing
                    _empty.EntityId = Nothing
                    ' The three Date fields are pushed to MxConstants.DATETIME_NULL so Empty
                    ' matches the third argument the reader and dictionary constructors use for
                    ' Date fields.
                    _empty.BusinessDate = MxConstants.DATETIME_NULL
                    _empty.Time = MxConstants.DATETIME_NULL
                    _empty.Trans = Nothing
                    _empty.CardType = Nothing
                    _empty.Type = Nothing
                    _empty.CardNumber = Nothing
                    _empty.CustomerName = Nothing
                    _empty.Swipe = Nothing
                    _empty.Action = Nothing
                    _empty.AuthCode = Nothing
                    _empty.Amount = Nothing
                    _empty.BatchID = Nothing
                    _empty.SettlementTime = MxConstants.DATETIME_NULL
                End If
                Return _empty
            End Get
        End Property
        ''' <summary>
        ''' Builds a new collection on each call by reflecting over this type, in the same order as
        ''' the fields and Items keys; the strings must match property names exactly, because
        ''' GetProperty returns Nothing for an unknown name.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim pic As New PropertyInfoCollection()
            Dim t As System.Type = GetType(CustomerCreditCard)
            pic.Add(t.GetProperty("CustomerCreditCardId"))
            pic.Add(t.GetProperty("EntityId"))
            pic.Add(t.GetProperty("BusinessDate"))
            pic.Add(t.GetProperty("Time"))
            pic.Add(t.GetProperty("Trans"))
            pic.Add(t.GetProperty("CardType"))
            pic.Add(t.GetProperty("Type"))
            pic.Add(t.GetProperty("CardNumber"))
            pic.Add(t.GetProperty("CustomerName"))
            pic.Add(t.GetProperty("Swipe"))
            ' Action is declared with brackets but is looked up by its plain name, which is how
            ' reflection reports it.
            pic.Add(t.GetProperty("Action"))
            pic.Add(t.GetProperty("AuthCode"))
            pic.Add(t.GetProperty("Amount"))
            pic.Add(t.GetProperty("BatchID"))
            pic.Add(t.GetProperty("SettlementTime"))
            Return pic
        End Function
        ''' <summary>
        ''' Delegates to PropertyInformation, so the columns exposed by CreateReader are exactly the
        ''' fifteen reflected properties in the same order.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function
#End Region
    End Class
    ''' <summary>
    ''' A generic list of records, with constructors for loading from a data reader and helpers to
    ''' convert it to a base list or a reader.
    ''' </summary>
    <Serializable()> _
    Public Class CustomerCreditCardList
        Inherits System.Collections.Generic.List(Of CustomerCreditCard)
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal reader As System.Data.IDataReader)
            Me.New(reader, True)
        End Sub
        ''' <summary>
        ''' Loops until Read returns False, creating one record per row; each record is built with
        ''' closeAfterRead False so the reader stays open for the next row.
        ''' </summary>
        Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()
            ' Build the list from the data reader
            While reader.Read
                ' An empty result set leaves the list empty without raising an error.
                MyBase.Add(New CustomerCreditCard(reader, False))
            End While
            ' Checks IsClosed first so a reader that is already closed is not closed again, and
            ' closes it only when the caller asked for that.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Sub
        ''' <summary>
        ''' Copies the current elements into a new List(Of EntityBase); the records themselves are
        ''' the same objects, so changes to them show in both lists, while adding or removing items
        ''' affects only one list.
        ''' </summary>
        Public Function ToBaseList() As System.Collections.Generic.List(Of EntityBase)
            Return New System.Collections.Generic.List(Of EntityBase)(ToArray)
        End Function
        ''' <summary>
        ''' Wraps this list in a reader whose columns come from ReaderPropertyInformation, so a list
        ''' loaded from one reader can be handed on as another.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of CustomerCreditCard)
            Return New MxBusinessObjectDataReader(Of CustomerCreditCard)(Me, CustomerCreditCard.ReaderPropertyInformation)
        End Function
    End Class
End Namespace
