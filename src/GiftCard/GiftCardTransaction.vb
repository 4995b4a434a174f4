' Holds one gift-card transaction row with eight values, each exposed as an overridable property
' that raises OnPropertyChanged only on a real change and clears the cached Items dictionary.
' Values come from a data reader's current row, an IDictionary, or a constructor that takes every
' value. Non-nullable id, entity and amount fields use Integer.MinValue, Long.MinValue and
' Decimal.MinValue as defaults when a value is absent. PropertyInformation and Items share one
' property order, and the shared Empty instance gives callers a placeholder built from these
' defaults.
Imports Brinofen.Common.Domain
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common

Namespace GiftCard

'-----  GiftCardTransaction  --------------------
<Serializable()> _
Public Class GiftCardTransaction
    Inherits EntityBase

#Region "Implementation - GiftCardTransaction"

    ''' <summary>
    ''' Backing store for Empty; it is created once and then shared by every caller.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As GiftCardTransaction
    ''' <summary>
    ''' Cached name/value pairs; Nothing means the next read of Items rebuilds them from the fields.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on demand and holding copies of the field values, so it stays in step only
            ' while changes go through the setters, each of which clears it.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("GiftCardTransactionID", _giftCardTransactionID)
                _items.Add("GiftCardID", _giftCardID)
                _items.Add("TransactionDate", _transactionDate)
                _items.Add("EntityID", _entityID)
                _items.Add("Entity", _entity)
                _items.Add("ValueUsed", _valueUsed)
                _items.Add("CustomerInformationID", _customerInformationID)
                _items.Add("CustomerName", _customerName)
            End If
            Return _items
        End Get
    End Property
    ''' <summary>
    ''' The placeholder uses the MinValue defaults and empty strings, matching the dictionary
    ''' constructor's defaults.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Empty() As GiftCardTransaction
        Get
            If (_empty Is Nothing) Then
                _empty = New GiftCardTransaction()
                With _empty
                    .GiftCardTransactionID = Nothing
                    ' A new instance has GiftCardID 0, so assigning Integer.MinValue is a change
                    ' and raises OnPropertyChanged while Empty is being built.
                    .GiftCardID = Integer.MinValue
                    .TransactionDate = MxConstants.DATETIME_NULL
                    .EntityID = Long.MinValue
                    ' The field starts as Nothing, so String.Empty counts as a change under the
                    ' Entity setter's ordinal test.
                    .Entity = String.Empty
                    .ValueUsed = Decimal.MinValue
                    .CustomerInformationID = Nothing
                    .CustomerName = String.Empty
                End With
            End If
            Return GiftCardTransaction._empty
        End Get
    End Property
    ''' <summary>
    ''' Builds a new collection on each call, in the same order as the Items keys; a renamed
    ''' property adds Nothing because GetProperty finds no match.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyInfos As PropertyInfoCollection = New PropertyInfoCollection()
        Dim entityType As Type = GetType(GiftCardTransaction)
        propertyInfos.Add(entityType.GetProperty("GiftCardTransactionID"))
        propertyInfos.Add(entityType.GetProperty("GiftCardID"))
        propertyInfos.Add(entityType.GetProperty("TransactionDate"))
        propertyInfos.Add(entityType.GetProperty("EntityID"))
        propertyInfos.Add(entityType.GetProperty("Entity"))
        propertyInfos.Add(entityType.GetProperty("ValueUsed"))
        propertyInfos.Add(entityType.GetProperty("CustomerInformationID"))
        propertyInfos.Add(entityType.GetProperty("CustomerName"))
        Return propertyInfos
    End Function
    ''' <summary>
    ''' Shadows the base member and returns the same list as PropertyInformation.
    ''' </summary>
    Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region

#Region "Constructors - GiftCardTransaction"


    ''' <summary>
    ''' Leaves GiftCardID, EntityID and ValueUsed at zero rather than the MinValue defaults used by
    ''' Empty and the loading constructors.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Assigns fields directly, so no change events fire; the Items cache is still Nothing and will
    ''' reflect these values.
    ''' </summary>
    Public Sub New( _
            ByVal giftCardTransactionID As System.Nullable(Of Integer), _
            ByVal giftCardID As Integer, _
            ByVal transactionDate As Date, _
            ByVal entityID As Long, _
            ByVal entity As String, _
            ByVal valueUsed As Decimal, _
            ByVal customerInformationID As System.Nullable(Of Long), _
            ByVal customerName As String)
        _giftCardTransactionID = giftCardTransactionID
        _giftCardID = giftCardID
        _transactionDate = transactionDate
        _entityID = entityID
        _entity = entity
        _valueUsed = valueUsed
        _customerInformationID = customerInformationID
        _customerName = customerName
    End Sub
    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Reads the reader's current row and does not advance it; the reader is closed afterwards only
    ''' when closeAfterRead is True.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        _giftCardTransactionID = MxDataUtility.TryGetValueFromReader(reader, "GiftCardTransactionID", CType(Nothing, System.Nullable(Of Integer)))
        ' Integer.MinValue is the default supplied for a missing id, so a loaded value of
        ' Integer.MinValue cannot be told apart from an absent one.
        _giftCardID = MxDataUtility.TryGetValueFromReader(reader, "GiftCardID", Integer.MinValue)
        _transactionDate = MxDataUtility.TryGetValueFromReader(reader, "TransactionDate", MxConstants.DATETIME_NULL)
        _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        ' The reader path defaults Entity and CustomerName to Nothing, while the dictionary
        ' constructor and Empty use String.Empty.
        _entity = MxDataUtility.TryGetValueFromReader(reader, "Entity", CType(Nothing, String))
        _valueUsed = MxDataUtility.TryGetValueFromReader(reader, "ValueUsed", Decimal.MinValue)
        _customerInformationID = MxDataUtility.TryGetValueFromReader(reader, "CustomerInformationID", CType(Nothing, System.Nullable(Of Long)))
        _customerName = MxDataUtility.TryGetValueFromReader(reader, "CustomerName", CType(Nothing, String))
        If closeAfterRead = True Then
            reader.Close()
        End If
    End Sub
    ''' <summary>
    ''' Uses the same keys and numeric defaults as the reader constructor and has no reader to
    ''' close.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _giftCardTransactionID = MxDataUtility.TryGetValueFromDictionary(dictionary, "GiftCardTransactionID", CType(Nothing, System.Nullable(Of Integer)))
        _giftCardID = MxDataUtility.TryGetValueFromDictionary(dictionary, "GiftCardID", Integer.MinValue)
        _transactionDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionDate", MxConstants.DATETIME_NULL)
        _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        ' String.Empty is the default here, so a missing key yields an empty string rather than
        ' Nothing.
        _entity = MxDataUtility.TryGetValueFromDictionary(dictionary, "Entity", String.Empty)
        _valueUsed = MxDataUtility.TryGetValueFromDictionary(dictionary, "ValueUsed", Decimal.MinValue)
        _customerInformationID = MxDataUtility.TryGetValueFromDictionary(dictionary, "CustomerInformationID", CType(Nothing, System.Nullable(Of Long)))
        _customerName = MxDataUtility.TryGetValueFromDictionary(dictionary, "CustomerName", String.Empty)
    End Sub

#End Region

#Region "Fields - GiftCardTransaction"

    ''' <summary>
    ''' The fields are hidden from the debugger's variable view; the properties return them
    ''' unchanged.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _giftCardTransactionID As System.Nullable(Of Integer)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _giftCardID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entity As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _valueUsed As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerInformationID As System.Nullable(Of Long)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerName As String

#End Region

#Region "Properties - GiftCardTransaction"

    Public Overridable Property GiftCardTransactionID() As System.Nullable(Of Integer)
        Get
            Return _giftCardTransactionID
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            ' AndAlso binds tighter than OrElse, giving three change cases: Nothing to 3, 3 to 4,
            ' or 3 to Nothing. Both empty or both 3 leaves everything untouched.
            If _giftCardTransactionID.HasValue = False AndAlso value.HasValue = True OrElse _
                 _giftCardTransactionID.HasValue = True AndAlso value.HasValue = True AndAlso _
                     _giftCardTransactionID.Value <> value.Value OrElse _
                 _giftCardTransactionID.HasValue = True AndAlso value.HasValue = False Then
                _giftCardTransactionID = value
                _items = Nothing
                OnPropertyChanged("GiftCardTransactionID")
            End If
        End Set
    End Property
    Public Overridable Property GiftCardID() As Integer
        Get
            Return _giftCardID
        End Get
        Set(ByVal value As Integer)
            ' Plain value equality: setting 42 when 42 is held is skipped, with no event and no
            ' cache reset.
            If Not _giftCardID.Equals(value) Then
                _giftCardID = value
                _items = Nothing
                OnPropertyChanged("GiftCardID")
            End If
        End Set
    End Property
    Public Overridable Property TransactionDate() As Date
        Get
            Return _transactionDate
        End Get
        Set(ByVal value As Date)
            ' Date.Equals compares ticks only, ignoring Kind.
            If Not _transactionDate.Equals(value) Then
                _transactionDate = value
                _items = Nothing
                OnPropertyChanged("TransactionDate")
            End If
        End Set
    End Property
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            If Not _entityID.Equals(value) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property
    Public Overridable Property Entity() As String
        Get
            Return _entity
        End Get
        Set(ByVal value As String)
            ' Ordinal, case-sensitive comparison in which Nothing and String.Empty differ, so
            ' Empty's String.Empty assignment raises the event.
            If (_entity Is Nothing AndAlso value IsNot Nothing) OrElse _
                (_entity IsNot Nothing AndAlso value IsNot Nothing AndAlso _
                    Not _entity.Equals(value)) OrElse _
                (value Is Nothing AndAlso _entity IsNot Nothing) Then
                _entity = value
                _items = Nothing
                OnPropertyChanged("Entity")
            End If
        End Set
    End Property
    Public Overridable Property ValueUsed() As Decimal
        Get
            Return _valueUsed
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value, so 2.50 replacing 2.5 is not a change.
            If Not _valueUsed.Equals(value) Then
                _valueUsed = value
                _items = Nothing
                OnPropertyChanged("ValueUsed")
            End If
        End Set
    End Property
    Public Overridable Property CustomerInformationID() As System.Nullable(Of Long)
        Get
            Return _customerInformationID
        End Get
        Set(ByVal value As System.Nullable(Of Long))
            ' Same three-case nullable test as GiftCardTransactionID, over a nullable Long.
            If _customerInformationID.HasValue = False AndAlso value.HasValue = True OrElse _
                 _customerInformationID.HasValue = True AndAlso value.HasValue = True AndAlso _
                     _customerInformationID.Value <> value.Value OrElse _
                 _customerInformationID.HasValue = True AndAlso value.HasValue = False Then
                _customerInformationID = value
                _items = Nothing
                OnPropertyChanged("CustomerInformationID")
            End If
        End Set
    End Property
    Public Overridable Property CustomerName() As String
        Get
            Return _customerName
        End Get
        Set(ByVal value As String)
            ' Same null-aware, case-sensitive string test as Entity.
            If (_customerName Is Nothing AndAlso value IsNot Nothing) OrElse _
                (_customerName IsNot Nothing AndAlso value IsNot Nothing AndAlso _
                    Not _customerName.Equals(value)) OrElse _
                (value Is Nothing AndAlso _customerName IsNot Nothing) Then
                _customerName = value
                _items = Nothing
                OnPropertyChanged("CustomerName")
            End If
        End Set
    End Property


#End Region

End Class

End Namespace
