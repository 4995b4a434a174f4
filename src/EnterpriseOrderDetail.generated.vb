' Holds one order detail row as a change-notifying entity: order and detail keys, an entity, an
' item, quantity, purchase price and unit of measure. Instances come from explicit values, from
' the current row of an IDataReader, from an IDictionary, or by copying another instance. Each
' property setter writes its field only on a real change, clears the cached Items dictionary and
' then raises OnPropertyChanged, so Items is rebuilt from the current fields on its next read. The
' shared Empty instance and PropertyInformation cover the same ten properties, in the same order,
' that the reader and dictionary constructors load.
Imports System.Data
Imports System.Diagnostics
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class EnterpriseOrderDetail
    Inherits EntityBase


#Region " Field Declarations "
    ''' <summary>
    ''' Backing fields for the ten properties. The constructors write them directly, with no change
    ''' check and no notification, while the setters below guard every write. DebuggerBrowsable
    ''' Never hides them so only the properties show in the debugger.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _transactionEnterpriseOrderDetailID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _transactionEnterpriseOrderID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _entityName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _itemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _itemName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _quantity As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _purchasePrice As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _unitOfMeasureID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _uomName As String
#End Region


#Region " Public Properties "

    Public Overridable Property TransactionEnterpriseOrderDetailID() As Integer
        Get
            Return _transactionEnterpriseOrderDetailID
        End Get
        Set(ByVal value As Integer)
            ' CObj boxes the Integer, and a boxed value is never Nothing, so the first and third
            ' clauses are always false. The write happens only when Equals reports a different
            ' value, so setting 5 on a field already holding 5 does nothing and raises no event.
            If (CObj(_transactionEnterpriseOrderDetailID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _transactionEnterpriseOrderDetailID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_transactionEnterpriseOrderDetailID) Is Nothing) Then
                _transactionEnterpriseOrderDetailID = value
                ' The cache is cleared before the notification, so a handler that reads Items
                ' during OnPropertyChanged gets a dictionary rebuilt with the new value.
                _items = Nothing
                OnPropertyChanged("TransactionEnterpriseOrderDetailID")
            End If
        End Set
    End Property
    Public Overridable Property TransactionEnterpriseOrderID() As Integer
        Get
            Return _transactionEnterpriseOrderID
        End Get
        Set(ByVal value As Integer)
            If (CObj(_transactionEnterpriseOrderID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _transactionEnterpriseOrderID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_transactionEnterpriseOrderID) Is Nothing) Then
                _transactionEnterpriseOrderID = value
                _items = Nothing
                OnPropertyChanged("TransactionEnterpriseOrderID")
            End If
        End Set
    End Property
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            If (CObj(_entityID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_entityID) Is Nothing) Then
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
            ' For strings all three clauses matter: Nothing to text, text to different text, and
            ' text to Nothing. When the field is Nothing the first clause short-circuits, so
            ' _entityName.Equals is only reached on a non-null field. Equals is ordinal and
            ' case-sensitive, so changing "abc" to "ABC" counts as a change.
            If (_entityName Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _entityName.Equals(value)) OrElse (value Is Nothing AndAlso Not _entityName Is Nothing) Then
                _entityName = value
                _items = Nothing
                OnPropertyChanged("EntityName")
            End If
        End Set
    End Property
    Public Overridable Property ItemID() As Long
        Get
            Return _itemID
        End Get
        Set(ByVal value As Long)
            If (CObj(_itemID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _itemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_itemID) Is Nothing) Then
                _itemID = value
                _items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property
    Public Overridable Property ItemName() As String
        Get
            Return _itemName
        End Get
        Set(ByVal value As String)
            If (_itemName Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _itemName.Equals(value)) OrElse (value Is Nothing AndAlso Not _itemName Is Nothing) Then
                _itemName = value
                _items = Nothing
                OnPropertyChanged("ItemName")
            End If
        End Set
    End Property
    Public Overridable Property Quantity() As Double
        Get
            Return _quantity
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN, so assigning NaN twice raises one change
            ' only. It also treats 0.0 and -0.0 as equal, so switching between them raises none.
            If (CObj(_quantity) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _quantity.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_quantity) Is Nothing) Then
                _quantity = value
                _items = Nothing
                OnPropertyChanged("Quantity")
            End If
        End Set
    End Property
    Public Overridable Property PurchasePrice() As Decimal
        Get
            Return _purchasePrice
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value and ignores scale, so setting 1.00 over 1.0
            ' raises no event and keeps the old scale.
            If (CObj(_purchasePrice) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _purchasePrice.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_purchasePrice) Is Nothing) Then
                _purchasePrice = value
                _items = Nothing
                OnPropertyChanged("PurchasePrice")
            End If
        End Set
    End Property
    Public Overridable Property UnitOfMeasureID() As Long
        Get
            Return _unitOfMeasureID
        End Get
        Set(ByVal value As Long)
            If (CObj(_unitOfMeasureID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _unitOfMeasureID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_unitOfMeasureID) Is Nothing) Then
                _unitOfMeasureID = value
                _items = Nothing
                OnPropertyChanged("UnitOfMeasureID")
            End If
        End Set
    End Property
    Public Overridable Property UomName() As String
        Get
            Return _uomName
        End Get
        Set(ByVal value As String)
            If (_uomName Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _uomName.Equals(value)) OrElse (value Is Nothing AndAlso Not _uomName Is Nothing) Then
                _uomName = value
                _items = Nothing
                OnPropertyChanged("UomName")
            End If
        End Set
    End Property

#End Region


#Region " Constructors "

    ''' <summary>
    ''' Leaves every field at its type default (0 for numbers, Nothing for strings), which differs
    ''' from the MinValue and String.Empty values held by Empty.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Writes the fields directly, so no change notifications are raised, and Items, still Nothing,
    ''' is built on its first read.
    ''' </summary>
    Public Sub New(ByVal transactionEnterpriseOrderDetailID As Integer, ByVal transactionEnterpriseOrderID As Integer, ByVal entityID As Long, ByVal entityName As String, ByVal itemID As Long, ByVal itemName As String, ByVal quantity As Double, ByVal purchasePrice As Decimal, ByVal unitOfMeasureID As Long, ByVal uomName As String)

        _transactionEnterpriseOrderDetailID = transactionEnterpriseOrderDetailID
        _transactionEnterpriseOrderID = transactionEnterpriseOrderID
        _entityID = entityID
        _entityName = entityName
        _itemID = itemID
        _itemName = itemName
        _quantity = quantity
        _purchasePrice = purchasePrice
        _unitOfMeasureID = unitOfMeasureID
        _uomName = uomName
    End Sub

    ''' <summary>
    ''' Defaults closeAfterRead to True, so a reader passed here is closed once this single row is
    ''' loaded.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)

        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Loads the row the reader is already positioned on and never calls Read, so the caller must
    ''' advance the reader first. The third argument of each call is the fallback handed to the
    ''' helper: MinValue for numeric fields and Nothing for strings. The list classes pass False so
    ''' the reader stays open for the next row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        _transactionEnterpriseOrderDetailID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TransactionEnterpriseOrderDetailID", Integer.MinValue)
        _transactionEnterpriseOrderID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TransactionEnterpriseOrderID", Integer.MinValue)
        _entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _entityName = DataHelper.TryGetValueFromReader(Of String)(reader, "EntityName", Nothing)
        _itemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
        _itemName = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemName", Nothing)
        _quantity = DataHelper.TryGetValueFromReader(Of Double)(reader, "Quantity", Double.MinValue)
        _purchasePrice = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PurchasePrice", Decimal.MinValue)
        _unitOfMeasureID = DataHelper.TryGetValueFromReader(Of Long)(reader, "UnitOfMeasureID", Long.MinValue)
        _uomName = DataHelper.TryGetValueFromReader(Of String)(reader, "UomName", Nothing)

        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same keys that Items produces, so a dictionary from Items can be passed back in.
    ''' Here the string fallbacks are String.Empty, not the Nothing used by the reader constructor,
    ''' so a missing name yields a different value depending on the source.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _transactionEnterpriseOrderDetailID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TransactionEnterpriseOrderDetailID", Integer.MinValue)
        _transactionEnterpriseOrderID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TransactionEnterpriseOrderID", Integer.MinValue)
        _entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _entityName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EntityName", String.Empty)
        _itemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
        _itemName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemName", String.Empty)
        _quantity = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Quantity", Double.MinValue)
        _purchasePrice = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PurchasePrice", Decimal.MinValue)
        _unitOfMeasureID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "UnitOfMeasureID", Long.MinValue)
        _uomName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "UomName", String.Empty)

    End Sub

    ' create a new item using the property values from an existing object
    Public Sub New(ByVal source As EnterpriseOrderDetail)
        ' Copies through the public setters, so each value that differs from the fresh instance's
        ' defaults raises OnPropertyChanged. For example, a source EntityName of Nothing raises
        ' nothing for that property, while a Quantity of 2.5 raises one change from 0.
        Me.TransactionEnterpriseOrderDetailID = source.TransactionEnterpriseOrderDetailID
        Me.TransactionEnterpriseOrderID = source.TransactionEnterpriseOrderID
        Me.EntityID = source.EntityID
        Me.EntityName = source.EntityName
        Me.ItemID = source.ItemID
        Me.ItemName = source.ItemName
        Me.Quantity = source.Quantity
        Me.PurchasePrice = source.PurchasePrice
        Me.UnitOfMeasureID = source.UnitOfMeasureID
        Me.UomName = source.UomName
    End Sub

#End Region

#Region " Custom Code "

    ''' <summary>
    ''' Lazily built snapshot of the field values keyed by property name. Nothing means not yet
    ''' built or stale, and every setter resets it to Nothing.
    ''' </summary>
    Dim _items As Dictionary(Of String, Object)

''' <summary>
''' Returns the same cached instance to every caller until a setter clears it, so a caller's edits
''' to it are seen by later readers. Values are boxed at build time, so a later setter leaves an
''' already returned dictionary unchanged and only drops the cache. XmlIgnore keeps this derived
''' view out of XML serialization.
''' </summary>
<XmlIgnore()> _
Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
    Get
        ' Build Dictionary on First Request
        If _items Is Nothing Then
            _items = New Dictionary(Of String, Object)

            ' The keys are distinct and match the names used by the dictionary constructor and
            ' PropertyInformation; Dictionary.Add would throw on a repeated key.
            _items.Add("TransactionEnterpriseOrderDetailID", _transactionEnterpriseOrderDetailID)
            _items.Add("TransactionEnterpriseOrderID", _transactionEnterpriseOrderID)
            _items.Add("EntityID", _entityID)
            _items.Add("EntityName", _entityName)
            _items.Add("ItemID", _itemID)
            _items.Add("ItemName", _itemName)
            _items.Add("Quantity", _quantity)
            _items.Add("PurchasePrice", _purchasePrice)
            _items.Add("UnitOfMeasureID", _unitOfMeasureID)
            _items.Add("UomName", _uomName)
        End If
        Return _items
    End Get
End Property

#End Region


#Region " Custom Code- Empty, Reader Property Information "

<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private Shared _empty As EnterpriseOrderDetail

Public Shared ReadOnly Property [Empty]() As EnterpriseOrderDetail
    Get

        ' Built once on first access; after that every caller of Empty gets the same instance.
        If _empty Is Nothing Then
            Dim emptyInstance As New EnterpriseOrderDetail

            ' Empty : set the properties here
            With emptyInstance
                ' Assigned through the setters. Empty holds String.Empty for names, while an
                ' instance loaded from a reader with null name columns holds Nothing, so the two
                ' do not match field for field.
                .TransactionEnterpriseOrderDetailID = Integer.MinValue
                .TransactionEnterpriseOrderID = Integer.MinValue
                .EntityID = Long.MinValue
                .EntityName = String.Empty
                .ItemID = Long.MinValue
                .ItemName = String.Empty
                .Quantity = Double.MinValue
                .PurchasePrice = Decimal.MinValue
                .UnitOfMeasureID = Long.MinValue
                .UomName = String.Empty
            End With
            _empty = emptyInstance


        End If
        Return _empty
    End Get
End Property

Public Shared Function PropertyInformation() As PropertyInfoCollection

    ' A new collection is built on every call, so one caller's changes to it do not reach
    ' another's.
    Dim pic As New PropertyInfoCollection

    Dim t As Type = GetType(EnterpriseOrderDetail)

    ' Type.GetProperty returns Nothing for a name that matches no public property, so these
    ' strings must follow any property rename. The order matches Items and the constructors.
    pic.Add(t.GetProperty("TransactionEnterpriseOrderDetailID"))
    pic.Add(t.GetProperty("TransactionEnterpriseOrderID"))
    pic.Add(t.GetProperty("EntityID"))
    pic.Add(t.GetProperty("EntityName"))
    pic.Add(t.GetProperty("ItemID"))
    pic.Add(t.GetProperty("ItemName"))
    pic.Add(t.GetProperty("Quantity"))
    pic.Add(t.GetProperty("PurchasePrice"))
    pic.Add(t.GetProperty("UnitOfMeasureID"))
    pic.Add(t.GetProperty("UomName"))

    Return pic
End Function

''' <summary>
''' Returns the same ten properties as PropertyInformation; the list's CreateReader passes this set
''' to MxBusinessObjectDataReader.
''' </summary>
Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    Return PropertyInformation()
End Function

#End Region

End Class
