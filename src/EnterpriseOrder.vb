' Represents an order record with an id and a name, two integer codes, quantity and price totals,
' and a detail list, on top of EntityBase change notification. Each setter compares the new value
' with the stored one. Only when they differ does it store the value, clear the cached Items
' dictionary and call OnPropertyChanged with the property name. Instances come from arguments, a
' data reader row, a dictionary or another instance. The reader path never fills Details, which is
' why ReaderPropertyInformation lists one property fewer than PropertyInformation, and missing
' values fall back to MinValue sentinels matching the shared Empty instance.
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports System.Xml.Serialization


<Serializable()> _
Public Class EnterpriseOrder
    Inherits EntityBase

    ''' <summary>
    ''' DebuggerBrowsable Never hides these backing fields in the debugger, so only the properties
    ''' appear there.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionEnterpriseOrderID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _enterpriseOrderStatusID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _totalQuantity As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _totalPrice As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _details As EnterpriseOrderDetailList
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As EnterpriseOrder
    ''' <summary>
    ''' Cache behind Items, reset to Nothing by every setter that records a change and by nothing
    ''' else.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            ' For value types CObj boxes the value, so every Is Nothing test is False and the
            ' condition reduces to Not _entityID.Equals(value). For example, setting 5 when 5 is
            ' stored does nothing, while setting 6 stores it and raises one notification.
            If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing)) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property EntityName() As String
        Get
            Return _entityName
        End Get
        Set(ByVal value As String)
            ' Here the null checks matter: Nothing to "A" and "A" to Nothing both count as
            ' changes. The first clause is tested before the second, so _entityName.Equals is only
            ' reached when _entityName is non-null. String.Equals is case-sensitive, so "a" to "A"
            ' also raises a notification.
            If (_entityName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _entityName.Equals(value)) OrElse (value Is Nothing AndAlso _entityName IsNot Nothing)) Then
                _entityName = value
                _items = Nothing
                OnPropertyChanged("EntityName")
            End If
        End Set
    End Property

    Public Overridable Property TransactionEnterpriseOrderID() As Integer
        Get
            Return _transactionEnterpriseOrderID
        End Get
        Set(ByVal value As Integer)
            ' Like EntityID, this reduces to a plain Equals comparison because Integer is a value
            ' type.
            If (CObj(_transactionEnterpriseOrderID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _transactionEnterpriseOrderID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionEnterpriseOrderID) IsNot Nothing)) Then
                _transactionEnterpriseOrderID = value
                _items = Nothing
                OnPropertyChanged("TransactionEnterpriseOrderID")
            End If
        End Set
    End Property

    Public Overridable Property EnterpriseOrderStatusID() As Integer
        Get
            Return _enterpriseOrderStatusID
        End Get
        Set(ByVal value As Integer)
            If (CObj(_enterpriseOrderStatusID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _enterpriseOrderStatusID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_enterpriseOrderStatusID) IsNot Nothing)) Then
                _enterpriseOrderStatusID = value
                _items = Nothing
                OnPropertyChanged("EnterpriseOrderStatusID")
            End If
        End Set
    End Property

    Public Overridable Property TotalQuantity() As Double
        Get
            Return _totalQuantity
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so assigning
            ' either a second time raises no notification.
            If (CObj(_totalQuantity) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _totalQuantity.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_totalQuantity) IsNot Nothing)) Then
                _totalQuantity = value
                _items = Nothing
                OnPropertyChanged("TotalQuantity")
            End If
        End Set
    End Property

    Public Overridable Property TotalPrice() As Decimal
        Get
            Return _totalPrice
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value only. Setting 1.00D when 1.0D is stored
            ' therefore counts as no change, and the stored scale is kept.
            If (CObj(_totalPrice) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _totalPrice.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_totalPrice) IsNot Nothing)) Then
                _totalPrice = value
                _items = Nothing
                OnPropertyChanged("TotalPrice")
            End If
        End Set
    End Property

    Public Overridable Property Details() As EnterpriseOrderDetailList
        Get
            Return _details
        End Get
        Set(ByVal value As EnterpriseOrderDetailList)
            ' Whether a different list counts as a change depends on
            ' EnterpriseOrderDetailList.Equals. The list is stored by reference, not copied.
            If (_details Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _details.Equals(value)) OrElse (value Is Nothing AndAlso _details IsNot Nothing)) Then
                _details = value
                _items = Nothing
                OnPropertyChanged("Details")
            End If
        End Set
    End Property

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Writes the fields directly, so no PropertyChanged events fire, and details is kept as the
    ''' caller's own list reference.
    ''' </summary>
    Public Sub New(ByVal entityID As Long, ByVal entityName As String, ByVal transactionEnterpriseOrderID As Integer, ByVal enterpriseOrderStatusID As Integer, ByVal totalQuantity As Double, ByVal totalPrice As Decimal, ByVal details As EnterpriseOrderDetailList)
        _entityID = entityID
        _entityName = entityName
        _transactionEnterpriseOrderID = transactionEnterpriseOrderID
        _enterpriseOrderStatusID = enterpriseOrderStatusID
        _totalQuantity = totalQuantity
        _totalPrice = totalPrice
        _details = details
    End Sub
    ''' <summary>
    ''' Delegates with closeAfterRead set to True, so this overload always closes the reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the current row without calling Read. Details stays Nothing because no column is read
    ''' for it. Pass False to keep the reader open for further rows.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        ' A missing EntityName falls back to Nothing here, whereas the dictionary constructor and
        ' Empty use String.Empty.
        _entityName = DataHelper.TryGetValueFromReader(Of String)(reader, "EntityName", Nothing)
        _transactionEnterpriseOrderID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TransactionEnterpriseOrderID", Integer.MinValue)
        _enterpriseOrderStatusID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "EnterpriseOrderStatusID", Integer.MinValue)
        _totalQuantity = DataHelper.TryGetValueFromReader(Of Double)(reader, "TotalQuantity", Double.MinValue)
        _totalPrice = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TotalPrice", Decimal.MinValue)
        If closeAfterRead Then reader.Close()
    End Sub
    Public Sub New(ByVal dictionary As IDictionary)
        _entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _entityName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EntityName", String.Empty)
        _transactionEnterpriseOrderID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TransactionEnterpriseOrderID", Integer.MinValue)
        _enterpriseOrderStatusID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "EnterpriseOrderStatusID", Integer.MinValue)
        _totalQuantity = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TotalQuantity", Double.MinValue)
        _totalPrice = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalPrice", Decimal.MinValue)
        ' Of the constructors taking external data, only this one can fill Details.
        _details = DataHelper.TryGetValueFromDictionary(Of EnterpriseOrderDetailList)(dictionary, "Details", Nothing)
    End Sub
    ''' <summary>
    ''' Goes through the setters, so each property whose value differs from a fresh instance's
    ''' default raises OnPropertyChanged during construction. A source TotalQuantity of 0 raises
    ''' nothing, while 3.5 raises one event. Details ends up sharing the source's list.
    ''' </summary>
    Public Sub New(ByVal source As EnterpriseOrder)
        EntityID = source.EntityID
        EntityName = source.EntityName
        TransactionEnterpriseOrderID = source.TransactionEnterpriseOrderID
        EnterpriseOrderStatusID = source.EnterpriseOrderStatusID
        TotalQuantity = source.TotalQuantity
        TotalPrice = source.TotalPrice
        Details = source.Details
    End Sub

    ''' <summary>
    ''' Built from the fields on first read and reused until a setter records a change. Details is
    ''' held as the list reference, so changes inside that list show through without a rebuild.
    ''' XmlIgnore keeps it out of XML serialization.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("EntityID", _entityID)
                _items.Add("EntityName", _entityName)
                _items.Add("TransactionEnterpriseOrderID", _transactionEnterpriseOrderID)
                _items.Add("EnterpriseOrderStatusID", _enterpriseOrderStatusID)
                _items.Add("TotalQuantity", _totalQuantity)
                _items.Add("TotalPrice", _totalPrice)
                _items.Add("Details", _details)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Created once and shared by every caller. On the fresh instance, EntityName going from
    ''' Nothing to String.Empty counts as a change, and so do all the MinValue assignments, since
    ''' they differ from the zero defaults. Details = Nothing matches the stored Nothing and raises
    ''' no notification.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As EnterpriseOrder
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New EnterpriseOrder
                With emptyInstance
                    .EntityID = Long.MinValue
                    .EntityName = String.Empty
                    .TransactionEnterpriseOrderID = Integer.MinValue
                    .EnterpriseOrderStatusID = Integer.MinValue
                    .TotalQuantity = Double.MinValue
                    .TotalPrice = Decimal.MinValue
                    .Details = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Looks up each property by name through reflection. Type.GetProperty returns Nothing rather
    ''' than failing when a name no longer matches a property, so these strings must follow any
    ''' rename.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyCollection As New PropertyInfoCollection()
        Dim classType As System.Type = GetType(EnterpriseOrder)
        propertyCollection.Add(classType.GetProperty("EntityID"))
        propertyCollection.Add(classType.GetProperty("EntityName"))
        propertyCollection.Add(classType.GetProperty("TransactionEnterpriseOrderID"))
        propertyCollection.Add(classType.GetProperty("EnterpriseOrderStatusID"))
        propertyCollection.Add(classType.GetProperty("TotalQuantity"))
        propertyCollection.Add(classType.GetProperty("TotalPrice"))
        propertyCollection.Add(classType.GetProperty("Details"))
        Return propertyCollection
    End Function
    ''' <summary>
    ''' Lists the same properties minus Details, matching exactly the columns the reader constructor
    ''' reads.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Dim propertyCollection As New PropertyInfoCollection()
        Dim classType As System.Type = GetType(EnterpriseOrder)
        propertyCollection.Add(classType.GetProperty("EntityID"))
        propertyCollection.Add(classType.GetProperty("EntityName"))
        propertyCollection.Add(classType.GetProperty("TransactionEnterpriseOrderID"))
        propertyCollection.Add(classType.GetProperty("EnterpriseOrderStatusID"))
        propertyCollection.Add(classType.GetProperty("TotalQuantity"))
        propertyCollection.Add(classType.GetProperty("TotalPrice"))
        Return propertyCollection
    End Function
End Class
