' Holds one gift-card record with thirteen values read from a data reader row, taken from a
' dictionary, or passed in directly, and exposes them as overridable properties that raise
' OnPropertyChanged only when a value really changes. Each setter also clears the lazily built
' Items dictionary, so the next read of Items rebuilds it from the current fields.
' PropertyInformation lists the same properties in the same order as Items, and
' ReaderPropertyInformation hands that list to CustomerGiftCardList.CreateReader. The shared Empty
' instance gives callers a placeholder record whose dates hold MxConstants.DATETIME_NULL and whose
' other values are Nothing.
Imports Brinofen.Common.Domain
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common

Namespace GiftCard

'-----  CustomerGiftCard  --------------------
<Serializable> Public Class CustomerGiftCard
    Inherits EntityBase

#Region "Implementation - CustomerGiftCard"

    ''' <summary>
    ''' Backing store for Empty; it is created on first access and then reused, so every caller gets
    ''' the same object.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As CustomerGiftCard
    ''' <summary>
    ''' Cache of name/value pairs for Items; Nothing means it must be rebuilt, and each property
    ''' setter resets it to Nothing when it changes a value.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlSerializer cannot write a Dictionary, and Items only repeats the fields, so it is
    ''' excluded from XML serialization.
    ''' </summary>
    <XmlIgnore> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built only on first read after construction or after a setter
            ' cleared it. It holds copies of the field values taken at that moment, so it stays
            ' correct only while every change goes through the property setters.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Keys match the property names. An empty Nullable boxes to Nothing, so a missing
                ' id is stored as Nothing and an id of 7 as a boxed Integer 7.
                _items.Add("CustomerGiftCardId", _customerGiftCardId)
                _items.Add("EntityId", _entityId)
                _items.Add("BusinessDate", _businessDate)
                _items.Add("TimeStamp", _timeStamp)
                _items.Add("GiftCardAction", _giftCardAction)
                _items.Add("TransactionID", _transactionID)
                _items.Add("OperatorName", _operatorName)
                _items.Add("AcquisitionType", _acquisitionType)
                _items.Add("ApprovalReference", _approvalReference)
                _items.Add("ApprovedAmount", _approvedAmount)
                _items.Add("SortGroup", _sortGroup)
                _items.Add("GroupName", _groupName)
                _items.Add("SortOrder", _sortOrder)
            End If
            ' The same dictionary instance is returned until a setter clears it, so callers should
            ' not change its contents.
            Return _items
        End Get
    End Property
    ''' <summary>
    ''' Shadows hides the base class's Empty, so code that only knows the object as EntityBase gets
    ''' the base member, not this placeholder.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Empty() As CustomerGiftCard
        Get
            ' The placeholder is built once; later calls return the cached instance, and property
            ' sets on it are seen by every later caller.
            If (_empty Is Nothing) Then
                _empty = New CustomerGiftCard()
                With _empty
                    ' On a new instance the nullable and string fields are already Nothing, so
                    ' these assignments find no change and raise no event.
                    .CustomerGiftCardId = Nothing
                    .EntityId = Nothing
                    ' The Date fields start at the default Date, so this assignment changes the
                    ' field and raises the event only when MxConstants.DATETIME_NULL differs from
                    ' that default.
                    .BusinessDate = MxConstants.DATETIME_NULL
                    .TimeStamp = MxConstants.DATETIME_NULL
                    .GiftCardAction = Nothing
                    .TransactionID = Nothing
                    .OperatorName = Nothing
                    .AcquisitionType = Nothing
                    .ApprovalReference = Nothing
                    .ApprovedAmount = Nothing
                    .SortGroup = Nothing
                    .GroupName = Nothing
                    .SortOrder = Nothing
                End With
            End If
            Return CustomerGiftCard._empty
        End Get
    End Property
    ''' <summary>
    ''' Builds a new collection on each call by reflecting over the properties by name, in the same
    ''' order as the keys in Items.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyInfos As PropertyInfoCollection = New PropertyInfoCollection()
        Dim entityType As Type = GetType(CustomerGiftCard)
        ' Type.GetProperty returns Nothing for a name it cannot find, so renaming a property
        ' without updating its string here adds Nothing to the collection.
        propertyInfos.Add(entityType.GetProperty("CustomerGiftCardId"))
        propertyInfos.Add(entityType.GetProperty("EntityId"))
        propertyInfos.Add(entityType.GetProperty("BusinessDate"))
        propertyInfos.Add(entityType.GetProperty("TimeStamp"))
        propertyInfos.Add(entityType.GetProperty("GiftCardAction"))
        propertyInfos.Add(entityType.GetProperty("TransactionID"))
        propertyInfos.Add(entityType.GetProperty("OperatorName"))
        propertyInfos.Add(entityType.GetProperty("AcquisitionType"))
        propertyInfos.Add(entityType.GetProperty("ApprovalReference"))
        propertyInfos.Add(entityType.GetProperty("ApprovedAmount"))
        propertyInfos.Add(entityType.GetProperty("SortGroup"))
        propertyInfos.Add(entityType.GetProperty("GroupName"))
        propertyInfos.Add(entityType.GetProperty("SortOrder"))
        Return propertyInfos
    End Function
    ''' <summary>
    ''' Shadows the base member so that CustomerGiftCardList.CreateReader receives this type's
    ''' property list.
    ''' </summary>
    Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region

#Region "Constructors - CustomerGiftCard"


    ''' <summary>
    ''' Leaves every field at its language default: nullables and strings Nothing, dates the default
    ''' Date rather than DATETIME_NULL.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Writes the fields directly, bypassing the setters, so no change events fire; _items is still
    ''' Nothing, so Items will reflect these values.
    ''' </summary>
    Public Sub New( _
            ByVal customerGiftCardId As System.Nullable(Of Integer), _
            ByVal entityId As System.Nullable(Of Long), _
            ByVal businessDate As Date, _
            ByVal timeStamp As Date, _
            ByVal giftCardAction As String, _
            ByVal transactionID As System.Nullable(Of Integer), _
            ByVal operatorName As String, _
            ByVal acquisitionType As String, _
            ByVal approvalReference As String, _
            ByVal approvedAmount As System.Nullable(Of Decimal), _
            ByVal sortGroup As System.Nullable(Of Short), _
            ByVal groupName As String, _
            ByVal sortOrder As System.Nullable(Of Short))
        _customerGiftCardId = customerGiftCardId
        _entityId = entityId
        _businessDate = businessDate
        _timeStamp = timeStamp
        _giftCardAction = giftCardAction
        _transactionID = transactionID
        _operatorName = operatorName
        _acquisitionType = acquisitionType
        _approvalReference = approvalReference
        _approvedAmount = approvedAmount
        _sortGroup = sortGroup
        _groupName = groupName
        _sortOrder = sortOrder
    End Sub
    ''' <summary>
    ''' Reading a single record closes the reader afterwards by default.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Reads the reader's current row and does not call Read, so the caller must have moved the
    ''' reader onto a row first; CustomerGiftCardList passes False to keep the reader open across
    ''' rows.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        ' CType(Nothing, ...) gives the default argument the field's exact type, so for nullable
        ' fields that default is an empty Nullable, not zero.
        _customerGiftCardId = MxDataUtility.TryGetValueFromReader(reader, "CustomerGiftCardId", CType(Nothing, System.Nullable(Of Integer)))
        _entityId = MxDataUtility.TryGetValueFromReader(reader, "EntityId", CType(Nothing, System.Nullable(Of Long)))
        _businessDate = MxDataUtility.TryGetValueFromReader(reader, "BusinessDate", MxConstants.DATETIME_NULL)
        _timeStamp = MxDataUtility.TryGetValueFromReader(reader, "TimeStamp", MxConstants.DATETIME_NULL)
        _giftCardAction = MxDataUtility.TryGetValueFromReader(reader, "GiftCardAction", CType(Nothing, String))
        _transactionID = MxDataUtility.TryGetValueFromReader(reader, "TransactionID", CType(Nothing, System.Nullable(Of Integer)))
        _operatorName = MxDataUtility.TryGetValueFromReader(reader, "OperatorName", CType(Nothing, String))
        _acquisitionType = MxDataUtility.TryGetValueFromReader(reader, "AcquisitionType", CType(Nothing, String))
        _approvalReference = MxDataUtility.TryGetValueFromReader(reader, "ApprovalReference", CType(Nothing, String))
        _approvedAmount = MxDataUtility.TryGetValueFromReader(reader, "ApprovedAmount", CType(Nothing, System.Nullable(Of Decimal)))
        _sortGroup = MxDataUtility.TryGetValueFromReader(reader, "SortGroup", CType(Nothing, System.Nullable(Of Short)))
        _groupName = MxDataUtility.TryGetValueFromReader(reader, "GroupName", CType(Nothing, String))
        _sortOrder = MxDataUtility.TryGetValueFromReader(reader, "SortOrder", CType(Nothing, System.Nullable(Of Short)))
        ' Closing here ends the reader for any caller that still holds it.
        If closeAfterRead = True Then
            reader.Close()
        End If
    End Sub
    ''' <summary>
    ''' Maps the same keys as the reader constructor from an IDictionary, with the same typed
    ''' defaults, and has no reader to close.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _customerGiftCardId = MxDataUtility.TryGetValueFromDictionary(dictionary, "CustomerGiftCardId", CType(Nothing, System.Nullable(Of Integer)))
        _entityId = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityId", CType(Nothing, System.Nullable(Of Long)))
        _businessDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "BusinessDate", MxConstants.DATETIME_NULL)
        _timeStamp = MxDataUtility.TryGetValueFromDictionary(dictionary, "TimeStamp", MxConstants.DATETIME_NULL)
        _giftCardAction = MxDataUtility.TryGetValueFromDictionary(dictionary, "GiftCardAction", CType(Nothing, String))
        _transactionID = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionID", CType(Nothing, System.Nullable(Of Integer)))
        _operatorName = MxDataUtility.TryGetValueFromDictionary(dictionary, "OperatorName", CType(Nothing, String))
        _acquisitionType = MxDataUtility.TryGetValueFromDictionary(dictionary, "AcquisitionType", CType(Nothing, String))
        _approvalReference = MxDataUtility.TryGetValueFromDictionary(dictionary, "ApprovalReference", CType(Nothing, String))
        _approvedAmount = MxDataUtility.TryGetValueFromDictionary(dictionary, "ApprovedAmount", CType(Nothing, System.Nullable(Of Decimal)))
        _sortGroup = MxDataUtility.TryGetValueFromDictionary(dictionary, "SortGroup", CType(Nothing, System.Nullable(Of Short)))
        _groupName = MxDataUtility.TryGetValueFromDictionary(dictionary, "GroupName", CType(Nothing, String))
        _sortOrder = MxDataUtility.TryGetValueFromDictionary(dictionary, "SortOrder", CType(Nothing, System.Nullable(Of Short)))
    End Sub

#End Region

#Region "Fields - CustomerGiftCard"

''' <summary>
''' The fields are hidden from the debugger's variable view, so inspect values through the
''' properties, which return these fields unchanged.
''' </summary>
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerGiftCardId As System.Nullable(Of Integer)
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityId As System.Nullable(Of Long)
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _businessDate As Date
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _timeStamp As Date
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _giftCardAction As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionID As System.Nullable(Of Integer)
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _operatorName As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _acquisitionType As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _approvalReference As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _approvedAmount As System.Nullable(Of Decimal)
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sortGroup As System.Nullable(Of Short)
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _groupName As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sortOrder As System.Nullable(Of Short)

#End Region

#Region "Properties - CustomerGiftCard"

    Public Overridable Property CustomerGiftCardId() As System.Nullable(Of Integer)
        Get
            Return _customerGiftCardId
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            ' AndAlso binds tighter than OrElse, so this reads as three cases: no value to a
            ' value, one value to a different value, or a value to none. Example: Nothing to 5 or
            ' 5 to 6 assigns and raises the event, while 5 to 5 or Nothing to Nothing does
            ' nothing.
            If _customerGiftCardId.HasValue = False AndAlso value.HasValue = True OrElse _
                 _customerGiftCardId.HasValue = True AndAlso value.HasValue = True AndAlso _
                     _customerGiftCardId.Value <> value.Value OrElse _
                 _customerGiftCardId.HasValue = True AndAlso value.HasValue = False Then
                _customerGiftCardId = value
                ' Clearing the cache makes the next read of Items rebuild it with the new value.
                _items = Nothing
                ' Raised only after the field and cache are updated, so handlers that read the
                ' property or Items see the new value.
                OnPropertyChanged("CustomerGiftCardId")
            End If
        End Set
    End Property
    Public Overridable Property EntityId() As System.Nullable(Of Long)
        Get
            Return _entityId
        End Get
        Set(ByVal value As System.Nullable(Of Long))
            ' Same three-case test as CustomerGiftCardId, here over a nullable Long.
            If _entityId.HasValue = False AndAlso value.HasValue = True OrElse _
                 _entityId.HasValue = True AndAlso value.HasValue = True AndAlso _
                     _entityId.Value <> value.Value OrElse _
                 _entityId.HasValue = True AndAlso value.HasValue = False Then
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
            ' Date.Equals compares ticks only, so two dates with the same ticks but a different
            ' Kind count as equal and raise no event.
            If Not _businessDate.Equals(value) Then
                _businessDate = value
                _items = Nothing
                OnPropertyChanged("BusinessDate")
            End If
        End Set
    End Property
    Public Overridable Property TimeStamp() As Date
        Get
            Return _timeStamp
        End Get
        Set(ByVal value As Date)
            ' Same tick-based comparison as BusinessDate.
            If Not _timeStamp.Equals(value) Then
                _timeStamp = value
                _items = Nothing
                OnPropertyChanged("TimeStamp")
            End If
        End Set
    End Property
    Public Overridable Property GiftCardAction() As String
        Get
            Return _giftCardAction
        End Get
        Set(ByVal value As String)
            ' String.Equals is ordinal and case-sensitive, so "abc" to "ABC" counts as a change.
            ' Nothing and an empty string also count as different values.
            If (_giftCardAction Is Nothing AndAlso value IsNot Nothing) OrElse _
                (_giftCardAction IsNot Nothing AndAlso value IsNot Nothing AndAlso _
                    Not _giftCardAction.Equals(value)) OrElse _
                (value Is Nothing AndAlso _giftCardAction IsNot Nothing) Then
                _giftCardAction = value
                _items = Nothing
                OnPropertyChanged("GiftCardAction")
            End If
        End Set
    End Property
    Public Overridable Property TransactionID() As System.Nullable(Of Integer)
        Get
            Return _transactionID
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            ' Same three-case nullable test as CustomerGiftCardId.
            If _transactionID.HasValue = False AndAlso value.HasValue = True OrElse _
                 _transactionID.HasValue = True AndAlso value.HasValue = True AndAlso _
                     _transactionID.Value <> value.Value OrElse _
                 _transactionID.HasValue = True AndAlso value.HasValue = False Then
                _transactionID = value
                _items = Nothing
                OnPropertyChanged("TransactionID")
            End If
        End Set
    End Property
    Public Overridable Property OperatorName() As String
        Get
            Return _operatorName
        End Get
        Set(ByVal value As String)
            ' Same null-aware, case-sensitive string test as GiftCardAction.
            If (_operatorName Is Nothing AndAlso value IsNot Nothing) OrElse _
                (_operatorName IsNot Nothing AndAlso value IsNot Nothing AndAlso _
                    Not _operatorName.Equals(value)) OrElse _
                (value Is Nothing AndAlso _operatorName IsNot Nothing) Then
                _operatorName = value
                _items = Nothing
                OnPropertyChanged("OperatorName")
            End If
        End Set
    End Property
    Public Overridable Property AcquisitionType() As String
        Get
            Return _acquisitionType
        End Get
        Set(ByVal value As String)
            ' Same null-aware, case-sensitive string test as GiftCardAction.
            If (_acquisitionType Is Nothing AndAlso value IsNot Nothing) OrElse _
                (_acquisitionType IsNot Nothing AndAlso value IsNot Nothing AndAlso _
                    Not _acquisitionType.Equals(value)) OrElse _
                (value Is Nothing AndAlso _acquisitionType IsNot Nothing) Then
                _acquisitionType = value
                _items = Nothing
                OnPropertyChanged("AcquisitionType")
            End If
        End Set
    End Property
    Public Overridable Property ApprovalReference() As String
        Get
            Return _approvalReference
        End Get
        Set(ByVal value As String)
            ' Same null-aware, case-sensitive string test as GiftCardAction.
            If (_approvalReference Is Nothing AndAlso value IsNot Nothing) OrElse _
                (_approvalReference IsNot Nothing AndAlso value IsNot Nothing AndAlso _
                    Not _approvalReference.Equals(value)) OrElse _
                (value Is Nothing AndAlso _approvalReference IsNot Nothing) Then
                _approvalReference = value
                _items = Nothing
                OnPropertyChanged("ApprovalReference")
            End If
        End Set
    End Property
    Public Overridable Property ApprovedAmount() As System.Nullable(Of Decimal)
        Get
            Return _approvedAmount
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            ' Decimal comparison is by numeric value, so setting 10.50 when 10.5 is held is not a
            ' change and raises no event.
            If _approvedAmount.HasValue = False AndAlso value.HasValue = True OrElse _
                 _approvedAmount.HasValue = True AndAlso value.HasValue = True AndAlso _
                     _approvedAmount.Value <> value.Value OrElse _
                 _approvedAmount.HasValue = True AndAlso value.HasValue = False Then
                _approvedAmount = value
                _items = Nothing
                OnPropertyChanged("ApprovedAmount")
            End If
        End Set
    End Property
    Public Overridable Property SortGroup() As System.Nullable(Of Short)
        Get
            Return _sortGroup
        End Get
        Set(ByVal value As System.Nullable(Of Short))
            ' Same three-case nullable test as CustomerGiftCardId, over a nullable Short.
            If _sortGroup.HasValue = False AndAlso value.HasValue = True OrElse _
                 _sortGroup.HasValue = True AndAlso value.HasValue = True AndAlso _
                     _sortGroup.Value <> value.Value OrElse _
                 _sortGroup.HasValue = True AndAlso value.HasValue = False Then
                _sortGroup = value
                _items = Nothing
                OnPropertyChanged("SortGroup")
            End If
        End Set
    End Property
    Public Overridable Property GroupName() As String
        Get
            Return _groupName
        End Get
        Set(ByVal value As String)
            ' Same null-aware, case-sensitive string test as GiftCardAction.
            If (_groupName Is Nothing AndAlso value IsNot Nothing) OrElse _
                (_groupName IsNot Nothing AndAlso value IsNot Nothing AndAlso _
                    Not _groupName.Equals(value)) OrElse _
                (value Is Nothing AndAlso _groupName IsNot Nothing) Then
                _groupName = value
                _items = Nothing
                OnPropertyChanged("GroupName")
            End If
        End Set
    End Property
    Public Overridable Property SortOrder() As System.Nullable(Of Short)
        Get
            Return _sortOrder
        End Get
        Set(ByVal value As System.Nullable(Of Short))
            ' Same three-case nullable test as SortGroup; like every setter here it clears the
            ' Items cache before raising the event.
            If _sortOrder.HasValue = False AndAlso value.HasValue = True OrElse _
                 _sortOrder.HasValue = True AndAlso value.HasValue = True AndAlso _
                     _sortOrder.Value <> value.Value OrElse _
                 _sortOrder.HasValue = True AndAlso value.HasValue = False Then
                _sortOrder = value
                _items = Nothing
                OnPropertyChanged("SortOrder")
            End If
        End Set
    End Property


#End Region

End Class
End Namespace
