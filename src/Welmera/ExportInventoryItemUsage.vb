Imports Brinofen.Common.Data.DataHelper
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Data

Namespace Welmera
''' <summary>
''' ExportInventoryItemUsage domain entity. 
''' </summary>
<Serializable()> _
Public Class ExportInventoryItemUsage

    Inherits EntityBase
    
    ''' <summary> The sometimes private member that holds the StartDate property. </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _startDate As Date = Nothing

    ''' <summary> Gets or sets the StartDate. </summary>
    ''' <value> The StartDate. </value>
    Public Overridable Property StartDate() As Date
        Get
            Return Me._startDate
        End Get
        Set(ByVal value As Date)
            ' For a Date, CObj boxes the value, and a boxed value is never Nothing. So the first
            ' and third clauses are always false, and only Equals decides. Assigning the same date
            ' raises no PropertyChanged and keeps the cached Items dictionary.
            If CObj(Me._startDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                ((CObj(value) IsNot Nothing) AndAlso (Not Me._startDate.Equals(value))) OrElse _
                CObj(value) Is Nothing AndAlso CObj(Me._startDate) IsNot Nothing Then
                Me._startDate = value
                ' This is raised after the field is assigned, so a handler that reads StartDate
                ' sees the new date.
                ' Dropping the cache makes the next read of Items rebuild from the fields. Without
                ' it, Items would keep reporting the value from before this change.
                Me._items = Nothing
                Me.OnPropertyChanged("StartDate")
            End If
        End Set
    End Property
    
    ''' <summary> The sometimes private member that holds the EndDate property. </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _endDate As Date = Nothing

    ''' <summary> Gets or sets the EndDate. </summary>
    ''' <value> The EndDate. </value>
    Public Overridable Property EndDate() As Date
        Get
            Return Me._endDate
        End Get
        Set(ByVal value As Date)
            If CObj(Me._endDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                ((CObj(value) IsNot Nothing) AndAlso (Not Me._endDate.Equals(value))) OrElse _
                CObj(value) Is Nothing AndAlso CObj(Me._endDate) IsNot Nothing Then
                Me._endDate = value
                Me._items = Nothing
                Me.OnPropertyChanged("EndDate")
            End If
        End Set
    End Property
    
    ''' <summary> The sometimes private member that holds the Ownership property. </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _ownership As String = Nothing

    ''' <summary> Gets or sets the Ownership. </summary>
    ''' <value> The Ownership. </value>
    Public Overridable Property Ownership() As String
        Get
            Return Me._ownership
        End Get
        Set(ByVal value As String)
            ' AndAlso binds tighter than OrElse. When the old value is Nothing and the new one is
            ' not, the first clause succeeds, so Equals is never called on Nothing. String.Equals
            ' is ordinal and case-sensitive, so changing only the letter case counts as a change.
            ' Setting Nothing over Nothing does nothing.
            If Me._ownership Is Nothing AndAlso value IsNot Nothing OrElse _
                ((value IsNot Nothing) AndAlso (Not Me._ownership.Equals(value))) OrElse _
                value Is Nothing AndAlso Me._ownership IsNot Nothing Then
                Me._ownership = value
                Me._items = Nothing
                Me.OnPropertyChanged("Ownership")
            End If
        End Set
    End Property
    
    ''' <summary> The sometimes private member that holds the StoreNumber property. </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _storeNumber As String = Nothing

    ''' <summary> Gets or sets the StoreNumber. </summary>
    ''' <value> The StoreNumber. </value>
    Public Overridable Property StoreNumber() As String
        Get
            Return Me._storeNumber
        End Get
        Set(ByVal value As String)
            If Me._storeNumber Is Nothing AndAlso value IsNot Nothing OrElse _
                ((value IsNot Nothing) AndAlso (Not Me._storeNumber.Equals(value))) OrElse _
                value Is Nothing AndAlso Me._storeNumber IsNot Nothing Then
                Me._storeNumber = value
                Me._items = Nothing
                Me.OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property
    
    ''' <summary> The sometimes private member that holds the Entity property. </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entity As String = Nothing

    ''' <summary> Gets or sets the Entity. </summary>
    ''' <value> The Entity. </value>
    Public Overridable Property Entity() As String
        Get
            Return Me._entity
        End Get
        Set(ByVal value As String)
            If Me._entity Is Nothing AndAlso value IsNot Nothing OrElse _
                ((value IsNot Nothing) AndAlso (Not Me._entity.Equals(value))) OrElse _
                value Is Nothing AndAlso Me._entity IsNot Nothing Then
                Me._entity = value
                Me._items = Nothing
                Me.OnPropertyChanged("Entity")
            End If
        End Set
    End Property
    
    ''' <summary> The sometimes private member that holds the TransType property. </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transType As String = Nothing

    ''' <summary> Gets or sets the TransType. </summary>
    ''' <value> The TransType. </value>
    Public Overridable Property TransType() As String
        Get
            Return Me._transType
        End Get
        Set(ByVal value As String)
            If Me._transType Is Nothing AndAlso value IsNot Nothing OrElse _
                ((value IsNot Nothing) AndAlso (Not Me._transType.Equals(value))) OrElse _
                value Is Nothing AndAlso Me._transType IsNot Nothing Then
                Me._transType = value
                Me._items = Nothing
                Me.OnPropertyChanged("TransType")
            End If
        End Set
    End Property
    
    ''' <summary> The sometimes private member that holds the Category property. </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _category As String = Nothing

    ''' <summary> Gets or sets the Category. </summary>
    ''' <value> The Category. </value>
    Public Overridable Property Category() As String
        Get
            Return Me._category
        End Get
        Set(ByVal value As String)
            If Me._category Is Nothing AndAlso value IsNot Nothing OrElse _
                ((value IsNot Nothing) AndAlso (Not Me._category.Equals(value))) OrElse _
                value Is Nothing AndAlso Me._category IsNot Nothing Then
                Me._category = value
                Me._items = Nothing
                Me.OnPropertyChanged("Category")
            End If
        End Set
    End Property
    
    ''' <summary> The sometimes private member that holds the SubGroup property. </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _subGroup As String = Nothing

    ''' <summary> Gets or sets the SubGroup. </summary>
    ''' <value> The SubGroup. </value>
    Public Overridable Property SubGroup() As String
        Get
            Return Me._subGroup
        End Get
        Set(ByVal value As String)
            If Me._subGroup Is Nothing AndAlso value IsNot Nothing OrElse _
                ((value IsNot Nothing) AndAlso (Not Me._subGroup.Equals(value))) OrElse _
                value Is Nothing AndAlso Me._subGroup IsNot Nothing Then
                Me._subGroup = value
                Me._items = Nothing
                Me.OnPropertyChanged("SubGroup")
            End If
        End Set
    End Property
    
    ''' <summary> The sometimes private member that holds the ItemID property. </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemID As Long = Nothing

    ''' <summary> Gets or sets the ItemID. </summary>
    ''' <value> The ItemID. </value>
    Public Overridable Property ItemID() As Long
        Get
            Return Me._itemID
        End Get
        Set(ByVal value As Long)
            ' A boxed Long is never Nothing, so only Equals decides whether a change is raised.
            If CObj(Me._itemID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                ((CObj(value) IsNot Nothing) AndAlso (Not Me._itemID.Equals(value))) OrElse _
                CObj(value) Is Nothing AndAlso CObj(Me._itemID) IsNot Nothing Then
                Me._itemID = value
                Me._items = Nothing
                Me.OnPropertyChanged("ItemID")
            End If
        End Set
    End Property
    
    ''' <summary> The sometimes private member that holds the ItemCode property. </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String = Nothing

    ''' <summary> Gets or sets the ItemCode. </summary>
    ''' <value> The ItemCode. </value>
    Public Overridable Property ItemCode() As String
        Get
            Return Me._itemCode
        End Get
        Set(ByVal value As String)
            If Me._itemCode Is Nothing AndAlso value IsNot Nothing OrElse _
                ((value IsNot Nothing) AndAlso (Not Me._itemCode.Equals(value))) OrElse _
                value Is Nothing AndAlso Me._itemCode IsNot Nothing Then
                Me._itemCode = value
                Me._items = Nothing
                Me.OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property
    
    ''' <summary> The sometimes private member that holds the Description property. </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String = Nothing

    ''' <summary> Gets or sets the Description. </summary>
    ''' <value> The Description. </value>
    Public Overridable Property Description() As String
        Get
            Return Me._description
        End Get
        Set(ByVal value As String)
            If Me._description Is Nothing AndAlso value IsNot Nothing OrElse _
                ((value IsNot Nothing) AndAlso (Not Me._description.Equals(value))) OrElse _
                value Is Nothing AndAlso Me._description IsNot Nothing Then
                Me._description = value
                Me._items = Nothing
                Me.OnPropertyChanged("Description")
            End If
        End Set
    End Property
    
    ''' <summary> The sometimes private member that holds the InventoryUnit property. </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _inventoryUnit As String = Nothing

    ''' <summary> Gets or sets the InventoryUnit. </summary>
    ''' <value> The InventoryUnit. </value>
    Public Overridable Property InventoryUnit() As String
        Get
            Return Me._inventoryUnit
        End Get
        Set(ByVal value As String)
            If Me._inventoryUnit Is Nothing AndAlso value IsNot Nothing OrElse _
                ((value IsNot Nothing) AndAlso (Not Me._inventoryUnit.Equals(value))) OrElse _
                value Is Nothing AndAlso Me._inventoryUnit IsNot Nothing Then
                Me._inventoryUnit = value
                Me._items = Nothing
                Me.OnPropertyChanged("InventoryUnit")
            End If
        End Set
    End Property
    
    ''' <summary> The sometimes private member that holds the InventoryQty property. </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _inventoryQty As Decimal = Nothing

    ''' <summary> Gets or sets the InventoryQty. </summary>
    ''' <value> The InventoryQty. </value>
    Public Overridable Property InventoryQty() As Decimal
        Get
            Return Me._inventoryQty
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value and ignores scale, so going from 1.0 to 1.00
            ' counts as no change and raises nothing.
            If CObj(Me._inventoryQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                ((CObj(value) IsNot Nothing) AndAlso (Not Me._inventoryQty.Equals(value))) OrElse _
                CObj(value) Is Nothing AndAlso CObj(Me._inventoryQty) IsNot Nothing Then
                Me._inventoryQty = value
                Me._items = Nothing
                Me.OnPropertyChanged("InventoryQty")
            End If
        End Set
    End Property
    
    ''' <summary> The sometimes private member that holds the InventoryAmt property. </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _inventoryAmt As Decimal = Nothing

    ''' <summary> Gets or sets the InventoryAmt. </summary>
    ''' <value> The InventoryAmt. </value>
    Public Overridable Property InventoryAmt() As Decimal
        Get
            Return Me._inventoryAmt
        End Get
        Set(ByVal value As Decimal)
            If CObj(Me._inventoryAmt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                ((CObj(value) IsNot Nothing) AndAlso (Not Me._inventoryAmt.Equals(value))) OrElse _
                CObj(value) Is Nothing AndAlso CObj(Me._inventoryAmt) IsNot Nothing Then
                Me._inventoryAmt = value
                Me._items = Nothing
                Me.OnPropertyChanged("InventoryAmt")
            End If
        End Set
    End Property
    
    ''' <summary> The sometimes private member that holds the AccountName property. </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _accountName As String = Nothing

    ''' <summary> Gets or sets the AccountName. </summary>
    ''' <value> The AccountName. </value>
    Public Overridable Property AccountName() As String
        Get
            Return Me._accountName
        End Get
        Set(ByVal value As String)
            If Me._accountName Is Nothing AndAlso value IsNot Nothing OrElse _
                ((value IsNot Nothing) AndAlso (Not Me._accountName.Equals(value))) OrElse _
                value Is Nothing AndAlso Me._accountName IsNot Nothing Then
                Me._accountName = value
                Me._items = Nothing
                Me.OnPropertyChanged("AccountName")
            End If
        End Set
    End Property
    
    ''' <summary> The sometimes private member that holds the AccountCode property. </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _accountCode As String = Nothing

    ''' <summary> Gets or sets the AccountCode. </summary>
    ''' <value> The AccountCode. </value>
    Public Overridable Property AccountCode() As String
        Get
            Return Me._accountCode
        End Get
        Set(ByVal value As String)
            If Me._accountCode Is Nothing AndAlso value IsNot Nothing OrElse _
                ((value IsNot Nothing) AndAlso (Not Me._accountCode.Equals(value))) OrElse _
                value Is Nothing AndAlso Me._accountCode IsNot Nothing Then
                Me._accountCode = value
                Me._items = Nothing
                Me.OnPropertyChanged("AccountCode")
            End If

        End Set
    End Property
    
    ''' <summary>
    ''' Creates a new instance of the ExportInventoryItemUsage class. 
    ''' </summary>
    Public Sub New()
    End Sub
  
    ''' <summary>
    ''' Creates a new instance of the ExportInventoryItemUsage class. 
    ''' </summary>
    ''' <param name="StartDate">Used to set the StartDate property.</param>
    ''' <param name="EndDate">Used to set the EndDate property.</param>
    ''' <param name="Ownership">Used to set the Ownership property.</param>
    ''' <param name="StoreNumber">Used to set the StoreNumber property.</param>
    ''' <param name="Entity">Used to set the Entity property.</param>
    ''' <param name="TransType">Used to set the TransType property.</param>
    ''' <param name="Category">Used to set the Category property.</param>
    ''' <param name="SubGroup">Used to set the SubGroup property.</param>
    ''' <param name="ItemID">Used to set the ItemID property.</param>
    ''' <param name="ItemCode">Used to set the ItemCode property.</param>
    ''' <param name="Description">Used to set the Description property.</param>
    ''' <param name="InventoryUnit">Used to set the InventoryUnit property.</param>
    ''' <param name="InventoryQty">Used to set the InventoryQty property.</param>
    ''' <param name="InventoryAmt">Used to set the InventoryAmt property.</param>
    ''' <param name="AccountName">Used to set the AccountName property.</param>
    ''' <param name="AccountCode">Used to set the AccountCode property.</param>
    Public Sub New(ByVal startDate As Date, ByVal endDate As Date, ByVal ownership As String _
    , ByVal storeNumber As String, ByVal entity As String, ByVal transType As String, ByVal category As String _
    , ByVal subGroup As String, ByVal itemID As Long, ByVal itemCode As String, ByVal description As String _
    , ByVal inventoryUnit As String, ByVal inventoryQty As Decimal, ByVal inventoryAmt As Decimal, ByVal accountName As String _
    , ByVal accountCode As String)
        ' The fields are assigned directly rather than through the setters, so construction raises
        ' no PropertyChanged. No null or range check is made, and values are stored as given.
        Me._startDate = startDate
        Me._endDate = endDate
        Me._ownership = ownership
        Me._storeNumber = storeNumber
        Me._entity = entity
        Me._transType = transType
        Me._category = category
        Me._subGroup = subGroup
        Me._itemID = itemID
        Me._itemCode = itemCode
        Me._description = description
        Me._inventoryUnit = inventoryUnit
        Me._inventoryQty = inventoryQty
        Me._inventoryAmt = inventoryAmt
        Me._accountName = accountName
        Me._accountCode = accountCode
    End Sub
    
    ''' <summary>
    ''' Creates a new instance of the ExportInventoryItemUsage class. 
    ''' </summary>
    ''' <param name="row">Used to set all properties.</param>
    Public Sub New(ByVal row As DataRow)
        ' The third argument is the value used when the row gives none. Dates fall back to
        ' MxConstants.DATETIME_NULL, ItemID to Long.MinValue, the decimals to Decimal.MinValue and
        ' strings to Nothing.
        Me._startDate = TryGetValueFromRow(Of Date)(row, "StartDate", MxConstants.DATETIME_NULL)
        Me._endDate = TryGetValueFromRow(Of Date)(row, "EndDate", MxConstants.DATETIME_NULL)
        Me._ownership = TryGetValueFromRow(Of String)(row, "Ownership", Nothing)
        Me._storeNumber = TryGetValueFromRow(Of String)(row, "StoreNumber", Nothing)
        Me._entity = TryGetValueFromRow(Of String)(row, "Entity", Nothing)
        Me._transType = TryGetValueFromRow(Of String)(row, "TransType", Nothing)
        Me._category = TryGetValueFromRow(Of String)(row, "Category", Nothing)
        Me._subGroup = TryGetValueFromRow(Of String)(row, "SubGroup", Nothing)
        Me._itemID = TryGetValueFromRow(Of Long)(row, "ItemID", Long.MinValue)
        Me._itemCode = TryGetValueFromRow(Of String)(row, "ItemCode", Nothing)
        Me._description = TryGetValueFromRow(Of String)(row, "Description", Nothing)
        Me._inventoryUnit = TryGetValueFromRow(Of String)(row, "InventoryUnit", Nothing)
        ' Decimal.MinValue marks an absent quantity, and 0 is a real quantity. Any sum over
        ' InventoryQty or InventoryAmt has to skip the marker. Adding two Decimal.MinValue values
        ' throws OverflowException, and adding one to real amounts gives a huge negative total.
        Me._inventoryQty = TryGetValueFromRow(Of Decimal)(row, "InventoryQty", Decimal.MinValue)
        Me._inventoryAmt = TryGetValueFromRow(Of Decimal)(row, "InventoryAmt", Decimal.MinValue)
        Me._accountName = TryGetValueFromRow(Of String)(row, "AccountName", Nothing)
        Me._accountCode = TryGetValueFromRow(Of String)(row, "AccountCode", Nothing)
    End Sub
    
    ''' <summary>
    ''' Creates a new instance of the ExportInventoryItemUsage class. 
    ''' </summary>
    ''' <param name="dictionary">Used to set properties.</param>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Unlike the row constructor, strings fall back to String.Empty here. The same absent
        ' column therefore gives Nothing from a DataRow but an empty string from a dictionary. The
        ' date and number fallbacks match the row constructor.
        Me._startDate = TryGetValueFromDictionary(Of Date)(dictionary, "StartDate", MxConstants.DATETIME_NULL)
        Me._endDate = TryGetValueFromDictionary(Of Date)(dictionary, "EndDate", MxConstants.DATETIME_NULL)
        Me._ownership = TryGetValueFromDictionary(Of String)(dictionary, "Ownership", String.Empty)
        Me._storeNumber = TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
        Me._entity = TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
        Me._transType = TryGetValueFromDictionary(Of String)(dictionary, "TransType", String.Empty)
        Me._category = TryGetValueFromDictionary(Of String)(dictionary, "Category", String.Empty)
        Me._subGroup = TryGetValueFromDictionary(Of String)(dictionary, "SubGroup", String.Empty)
        Me._itemID = TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
        Me._itemCode = TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        Me._description = TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        Me._inventoryUnit = TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", String.Empty)
        Me._inventoryQty = TryGetValueFromDictionary(Of Decimal)(dictionary, "InventoryQty", Decimal.MinValue)
        Me._inventoryAmt = TryGetValueFromDictionary(Of Decimal)(dictionary, "InventoryAmt", Decimal.MinValue)
        Me._accountName = TryGetValueFromDictionary(Of String)(dictionary, "AccountName", String.Empty)
        Me._accountCode = TryGetValueFromDictionary(Of String)(dictionary, "AccountCode", String.Empty)
    End Sub
    
    ''' <summary> The sometimes private member that holds the Items property. </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary> Provides access to all values. </summary>
    ''' <value> The ExportInventoryItemUsage as a Dictionary(Of String, Object). </value>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built on first read and reused until a setter clears _items. Its
            ' values are copies of the fields taken at build time. Editing the dictionary does not
            ' change the entity, and a field change shows up only after the cache is dropped.
            If Me._items Is Nothing Then
                Me._items = New Dictionary(Of String, Object)
    
                ' The keys match both the property names and the column names read by the
                ' constructors. Dictionary.Add throws on a duplicate key, so each name may appear
                ' only once.
                Me._items.Add("StartDate", Me._startDate)
                Me._items.Add("EndDate", Me._endDate)
                Me._items.Add("Ownership", Me._ownership)
                Me._items.Add("StoreNumber", Me._storeNumber)
                Me._items.Add("Entity", Me._entity)
                Me._items.Add("TransType", Me._transType)
                Me._items.Add("Category", Me._category)
                Me._items.Add("SubGroup", Me._subGroup)
                Me._items.Add("ItemID", Me._itemID)
                Me._items.Add("ItemCode", Me._itemCode)
                Me._items.Add("Description", Me._description)
                Me._items.Add("InventoryUnit", Me._inventoryUnit)
                Me._items.Add("InventoryQty", Me._inventoryQty)
                Me._items.Add("InventoryAmt", Me._inventoryAmt)
                Me._items.Add("AccountName", Me._accountName)
                Me._items.Add("AccountCode", Me._accountCode)

            End If
            Return Me._items
        End Get
    End Property

    ''' <summary> The only private member that holds the Empty property. </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ExportInventoryItemUsage
    
    ''' <summary> Empty - Provides a singleton empty instance with all default values.  </summary>
    Public Shared ReadOnly Property Empty() As ExportInventoryItemUsage
        Get
            ' Every caller receives this one shared instance, so assigning a property on it
            ' changes Empty for all callers. Its string defaults follow the dictionary
            ' constructor, String.Empty, not the row constructor's Nothing. Its numbers use
            ' MinValue markers, whereas New() leaves them at 0.
            If _empty Is Nothing Then
                Dim emptyInstance As New ExportInventoryItemUsage
                With emptyInstance
                    .StartDate = MxConstants.DATETIME_NULL
                    .EndDate = MxConstants.DATETIME_NULL
                    .Ownership = String.Empty
                    .StoreNumber = String.Empty
                    .Entity = String.Empty
                    .TransType = String.Empty
                    .Category = String.Empty
                    .SubGroup = String.Empty
                    .ItemID = Long.MinValue
                    .ItemCode = String.Empty
                    .Description = String.Empty
                    .InventoryUnit = String.Empty
                    .InventoryQty = Decimal.MinValue
                    .InventoryAmt = Decimal.MinValue
                    .AccountName = String.Empty
                    .AccountCode = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    
    ''' <summary>
    ''' PropertyInformation creates a PropertyInfoCollection for
    ''' ExportInventoryItemUsage.
    ''' </summary>
    ''' <returns>PropertyInfoCollection.</returns>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim result As PropertyInfoCollection = New PropertyInfoCollection
        Dim entityType As Type = GetType(ExportInventoryItemUsage)
        
        ' GetProperty returns Nothing when no public property has that name. Renaming a property
        ' without updating this string adds Nothing here instead of failing. The order of these
        ' calls is the order the collection holds.
        result.Add(entityType.GetProperty("StartDate"))
        result.Add(entityType.GetProperty("EndDate"))
        result.Add(entityType.GetProperty("Ownership"))
        result.Add(entityType.GetProperty("StoreNumber"))
        result.Add(entityType.GetProperty("Entity"))
        result.Add(entityType.GetProperty("TransType"))
        result.Add(entityType.GetProperty("Category"))
        result.Add(entityType.GetProperty("SubGroup"))
        result.Add(entityType.GetProperty("ItemID"))
        result.Add(entityType.GetProperty("ItemCode"))
        result.Add(entityType.GetProperty("Description"))
        result.Add(entityType.GetProperty("InventoryUnit"))
        result.Add(entityType.GetProperty("InventoryQty"))
        result.Add(entityType.GetProperty("InventoryAmt"))
        result.Add(entityType.GetProperty("AccountName"))
        result.Add(entityType.GetProperty("AccountCode"))

        Return result
    End Function

    ''' <summary>
    ''' ReaderPropertyInformation creates a PropertyInfoCollection for
    ''' ExportInventoryItemUsage.
    ''' </summary>
    ''' <returns>PropertyInfoCollection.</returns>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' CreateReader uses this method, so the reader is given exactly the properties and order
        ' of PropertyInformation.
        Return PropertyInformation()
    End Function

End Class

''' <summary>
''' ExportInventoryItemUsageList domain collection.
''' </summary>
<Serializable()> _
Public Class ExportInventoryItemUsageList
    Inherits List(Of ExportInventoryItemUsage)

    ''' <summary>
    ''' Creates a new instance of ExportInventoryItemUsageList.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Creates a new instance of ExportInventoryItemUsageList.
    ''' </summary>
    ''' <param name="collection">A collection to pull from.</param>
    Public Sub New(ByVal collection As IEnumerable(Of ExportInventoryItemUsage))
        ' Only the references are copied; the entities are shared with the source collection.
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Creates a new instance of ExportInventoryItemUsageList.
    ''' </summary>
    ''' <param name="table">A data table to pull from.</param>
    Public Sub New(ByVal table As DataTable)
        MyBase.New()
        ' One entity is created per row, in row order, and an empty table gives an empty list.
        ' Rows go through the DataRow constructor, so absent string columns become Nothing.
        For Each row as DataRow In table.Rows
            Me.Add(New ExportInventoryItemUsage(row))
        Next
    End Sub

    ''' <summary>
    ''' ToBaseList creates a new List(Of EntityBase) containing the same
    ''' objects as this list.
    ''' </summary>
    ''' <returns>A List(Of EntityBase).</returns>
    Public Function ToBaseList() As List(Of EntityBase)
        ' The result is a new list holding the same entity references. Adding or removing items in
        ' it leaves this list unchanged, but a change to an entity shows in both.
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    ''' <summary>
    ''' Create a new data reader for this business objects list.
    ''' </summary>
    ''' <returns>MxBusinessObjectDataReader</returns>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of ExportInventoryItemUsage)
        ' The reader's properties come from ReaderPropertyInformation, and it reads the entities
        ' held in this list.
        Return New MxBusinessObjectDataReader(Of ExportInventoryItemUsage)(Me, ExportInventoryItemUsage.ReaderPropertyInformation())
    End Function
End Class
End Namespace
