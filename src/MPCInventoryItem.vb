Option Explicit On
Option Strict On

Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Repositories.Interfaces
Imports System.Collections.Generic
Imports RENVATEC.Utilities

''************************************************************************************************
''' <summary>
''' Class MobileInventoryItemList
''' </summary>
''************************************************************************************************
<Serializable()> _
Public Class MobileInventoryItemList
    Inherits List(Of MobileInventoryItem)

#Region " Constructor(s) "
    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.MobileInventoryItemList class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New()
        MyBase.New()
    End Sub

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.MobileInventoryItemList class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="collection">IEnumerable(Of MobileInventoryItem): The collection whose items are copied to the new list.</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal collection As IEnumerable(Of MobileInventoryItem))
        ' The new list holds the same item references as collection, so the items are shared.
        ' A Nothing collection throws.
        MyBase.New(collection)
    End Sub

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.MobileInventoryItemList class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="reader">IDataReader: The first result set of the reader is returned as a list of MobileInventoryItem</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal reader As IDataReader)
        ' This closes the reader once all rows are read. Use the two-argument form to keep the
        ' reader open for a further result set.
        Me.new(reader, True)
    End Sub

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.MobileInventoryItemList class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="reader">IDataReader: The first result set of the reader is returned as a list of MobileInventoryItem</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Each Read advances one row, and the item constructor reads only that row. Each item
        ' gets False so that no item closes the reader mid-loop, which would end the loop
        ' after the first row.
        Try
            Do While reader.Read
                MyBase.Add(New MobileInventoryItem(reader, False))
            Loop
        Finally
            ' The reader is closed only when closeAfterRead is True and only if it is still open.
            ' With False the caller keeps the reader and can call NextResult or Close itself.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

    ''*************************************************************************************************
    ''' <summary>
    ''' Returns the collection of Brinofen.BusinessObjects.MobileInventoryItem of the current List as a collection of Brinofen.Common.Domain.EntityBase.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <returns>A List(Of EntityBase).</returns>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Function ToBaseList() As List(Of EntityBase)
        ' This returns a new list of the same item references. Adding to or removing from the
        ' result leaves this list unchanged.
        Return New List(Of EntityBase)(MyBase.ToArray)
    End Function

    ''*************************************************************************************************
    ''' <summary>
    ''' Creates a new Brinofen.BusinessObjects.MobileInventoryItem data reader from this Brinofen.BusinessObjects.MobileInventoryItemList.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <returns>A MxBusinessObjectDataReader(Of MobileInventoryItem).</returns>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Function CreateReader() As MxBusinessObjectDataReader(Of MobileInventoryItem)
        ' Columns come from MobileInventoryItem.ReaderPropertyInformation, and this list
        ' itself is passed as the source.
        Return New MxBusinessObjectDataReader(Of MobileInventoryItem)(Me, MobileInventoryItem.ReaderPropertyInformation)
    End Function

End Class

''************************************************************************************************* 
''' <summary>
''' Class MpcConfigList
''' </summary>
''************************************************************************************************* 
<Serializable()> _
Public Class MpcConfigList
    Inherits List(Of MpcConfig)

#Region " Constructor(s) "

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.MpcConfigList class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New()
        MyBase.New()
    End Sub

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.MpcConfigList class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="collection">IEnumerable(Of MpcConfig): The collection whose items are copied to the new list.</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal collection As IEnumerable(Of MpcConfig))
        MyBase.New(collection)
    End Sub

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.MpcConfigList class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="reader">IDataReader: The first result set of the reader is returned as a list of MpcConfig</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal reader As IDataReader)
        ' This closes the reader after the last row.
        Me.new(reader, True)
    End Sub

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.MpcConfigList class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="reader">IDataReader: The first result set of the reader is returned as a list of MpcConfig</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Items get False so that the reader stays open for the rest of the loop.
        Try
            Do While reader.Read
                MyBase.Add(New MpcConfig(reader, False))
            Loop
        Finally
            ' The reader is closed only when asked and only while it is still open. With False the
            ' caller owns the reader.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.MpcConfigList class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="table">DataTable: The rows of the table are used to create a list of MpcConfig</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal table As DataTable)
        ' This creates one MpcConfig per row, in table order. An empty table gives an empty
        ' list.
        For Each row As DataRow In table.Rows
            MyBase.Add(New MpcConfig(row))
        Next
    End Sub

#End Region

    Public Function ToBaseList() As List(Of EntityBase)
        ' This returns a new list of the same item references.
        Return New List(Of EntityBase)(MyBase.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of MpcConfig)
        ' Columns come from MpcConfig.ReaderPropertyInformation.
        Return New MxBusinessObjectDataReader(Of MpcConfig)(Me, MpcConfig.ReaderPropertyInformation)
    End Function

End Class

''************************************************************************************************* 
''' <summary>
''' Class MPCInventoryItem
''' </summary>
''************************************************************************************************* 
<Serializable()> _
Public Class MPCInventoryItem
    Inherits EntityBase

#Region " Member Variables "

    ''' <summary>
    ''' Backing fields are hidden from the debugger so that only the properties show. The
    ''' constructors write these fields directly, not through the setters, so loading an item
    ''' never raises OnPropertyChanged.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _inventoryUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _binFlag As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sortOrder As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _productionUnitID As Nullable(Of Short)

#End Region

#Region " Constructor(s) "

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.MPCInventoryItem class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New()
        MyBase.New()
    End Sub

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.MPCInventoryItem class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="itemID">Long: Initial value for the ItemID property.</param>
    ''' <param name="itemCode">String: Initial value for the ItemCode property.</param>
    ''' <param name="inventoryUnit">String: Initial value for the InventoryUnit property.</param>
    ''' <param name="description">String: Initial value for the Description property.</param>
    ''' <param name="binFlag">Boolean: Initial value for the BinFlag property.</param>
    ''' <param name="sortOrder">Integer: Initial value for the SortOrder property.</param>
    ''' <param name="productionUnitID">Nullable(Of Short): Initial value for the ProductionUnitID property.</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal itemID As Long, ByVal itemCode As String, ByVal inventoryUnit As String, ByVal description As String, ByVal binFlag As Boolean, ByVal sortOrder As Integer, ByVal productionUnitID As Nullable(Of Short))
        ' Fields are assigned directly, so no change notification is raised and _items stays
        ' Nothing until Items is first read.
        MyBase.New()
        Me._itemID = itemID
        Me._itemCode = itemCode
        Me._inventoryUnit = inventoryUnit
        Me._description = description
        Me._binFlag = binFlag
        Me._sortOrder = sortOrder
        Me._productionUnitID = productionUnitID
    End Sub

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.MPCInventoryItem class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="reader">IDataReader: Data reader object to load from.</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal reader As IDataReader)
        ' This form closes the reader after the current row, so it only suits a single-row
        ' result. The list loaders use the two-argument form with False.
        Me.New(reader, True)
    End Sub

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.MPCInventoryItem class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="reader">IDataReader: Data reader object to load from.</param>
    ''' <param name="closeAfterRead">Boolean: Boolean value indicating if the data reader should be closed after reading the data.</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        ' The reader must already be positioned on a row, because this constructor does not
        ' call Read. Numeric fallbacks are Long.MinValue and Integer.MinValue, the same values
        ' Empty uses. String fallbacks are Nothing here but String.Empty in the dictionary
        ' constructor and in Empty, so a reader-loaded item can differ from Empty in its
        ' string fields.
        _itemID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
        _itemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _inventoryUnit = MxDataUtility.TryGetValueFromReader(Of String)(reader, "InventoryUnit", Nothing)
        _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _binFlag = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "BinFlag", False)
        _sortOrder = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "SortOrder", Integer.MinValue)
        _productionUnitID = MxDataUtility.TryGetValueFromReader(Of Nullable(Of Short))(reader, "ProductionUnitID", Nothing)
        ' This closes the reader even when more rows remain. Code that loops over a reader
        ' must pass False, or the loop ends after the first row.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.MPCInventoryItem class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="dictionary">IDictionary: Collection of key-value pairs used to load the object.</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        ' Keys are the property names. String fallbacks are String.Empty here, not the Nothing
        ' used by the reader constructor.
        _itemID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
        _itemCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        _inventoryUnit = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", String.Empty)
        _description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _binFlag = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "BinFlag", False)
        _sortOrder = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "SortOrder", Integer.MinValue)
        _productionUnitID = MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of Short))(dictionary, "ProductionUnitID", Nothing)
    End Sub

#End Region

#Region " Public Properties "

    ''*************************************************************************************************
    ''' <summary>
    ''' Gets or sets the ItemID.
    ''' </summary>
    ''*************************************************************************************************
    Public Overridable Property ItemID() As Long
        Get
            Return _itemID
        End Get
        Set(ByVal value As Long)
            ' The notification and cache reset happen only when the value differs. Setting the
            ' same ID does nothing.
            If _itemID <> value Then
                _itemID = value
                ' _items is cleared before OnPropertyChanged is called, so anything that reads
                ' Items from within that call gets the new value.
                _items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property

    ''*************************************************************************************************
    ''' <summary>
    ''' Gets or sets the ItemCode.
    ''' </summary>
    ''*************************************************************************************************
    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            ' The order of the OrElse clauses matters. The first clause catches a Nothing
            ' field before the second clause calls _itemCode.Equals, which would throw on
            ' Nothing. Equals here is ordinal and case-sensitive, so "ab" to "AB" counts as a
            ' change. Nothing to Nothing raises no notification.
            If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                _itemCode = value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    ''*************************************************************************************************
    ''' <summary>
    ''' Gets or sets the InventoryUnit.
    ''' </summary>
    ''*************************************************************************************************
    Public Overridable Property InventoryUnit() As String
        Get
            Return _inventoryUnit
        End Get
        Set(ByVal value As String)
            ' This uses the same null-guarded, ordinal comparison as ItemCode. The first
            ' clause must stay ahead of the Equals call.
            If (_inventoryUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _inventoryUnit.Equals(value)) OrElse (value Is Nothing AndAlso _inventoryUnit IsNot Nothing) Then
                _inventoryUnit = value
                _items = Nothing
                OnPropertyChanged("InventoryUnit")
            End If
        End Set
    End Property

    ''*************************************************************************************************
    ''' <summary>
    ''' Gets or sets the Description.
    ''' </summary>
    ''*************************************************************************************************
    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            ' This uses the same null-guarded, ordinal comparison as ItemCode. The first
            ' clause must stay ahead of the Equals call.
            If (_description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    ''*************************************************************************************************
    ''' <summary>
    ''' Gets or sets the BinFlag.
    ''' </summary>
    ''*************************************************************************************************
    Public Overridable Property BinFlag() As Boolean
        Get
            Return _binFlag
        End Get
        Set(ByVal value As Boolean)
            If _binFlag <> value Then
                _binFlag = value
                _items = Nothing
                OnPropertyChanged("BinFlag")
            End If
        End Set
    End Property

    ''*************************************************************************************************
    ''' <summary>
    ''' Gets or sets the SortOrder.
    ''' </summary>
    ''*************************************************************************************************
    Public Overridable Property SortOrder() As Integer
        Get
            Return _sortOrder
        End Get
        Set(ByVal value As Integer)
            If _sortOrder <> value Then
                _sortOrder = value
                _items = Nothing
                OnPropertyChanged("SortOrder")
            End If
        End Set
    End Property

    ''*************************************************************************************************
    ''' <summary>
    ''' Gets or sets the ProductionUnitID.
    ''' </summary>
    ''*************************************************************************************************
    Public Overridable Property ProductionUnitID() As Nullable(Of Short)
        Get
            Return _productionUnitID
        End Get
        Set(ByVal value As Nullable(Of Short))
            ' The three clauses cover Nothing to a value, a value to Nothing, and two
            ' different values. For example, 5 to 5 and Nothing to Nothing raise nothing,
            ' while Nothing to 0 raises a notification because HasValue changes.
            If (Not _productionUnitID.HasValue AndAlso value.HasValue) OrElse (_productionUnitID.HasValue AndAlso Not value.HasValue) OrElse (_productionUnitID.HasValue AndAlso value.HasValue AndAlso _productionUnitID.Value <> value.Value) Then
                _productionUnitID = value
                _items = Nothing
                OnPropertyChanged("ProductionUnitID")
            End If
        End Set
    End Property

#End Region

#Region " IDictionaryItems Interface(s) "

    ''' <summary>
    ''' This is a lazily built snapshot of the fields. Every changing setter resets it to
    ''' Nothing. The constructors never build it, so the first read of Items after loading
    ''' creates it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''*************************************************************************************************
    ''' <summary>
    ''' Gets a collection of key-object pairs representing the public properties of the current instance.
    ''' </summary>
    ''*************************************************************************************************
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The map is filled from the fields as they are at build time. Editing the
            ' returned dictionary does not change any field, and the next changing setter
            ' discards the map along with those edits.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ItemID", _itemID)
                _items.Add("ItemCode", _itemCode)
                _items.Add("InventoryUnit", _inventoryUnit)
                _items.Add("Description", _description)
                _items.Add("BinFlag", _binFlag)
                _items.Add("SortOrder", _sortOrder)
                _items.Add("ProductionUnitID", _productionUnitID)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Debug "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As MPCInventoryItem

    ''*************************************************************************************************
    ''' <summary>
    ''' Gets an empty instance of the MPCInventoryItem class.
    ''' </summary>
    ''*************************************************************************************************
    Public Shared ReadOnly Property Empty() As MPCInventoryItem
        Get
            ' The instance is created on first access and then shared by every caller. Setting
            ' a property on the returned object changes it for all of them.
            If _empty Is Nothing Then
                Dim emptyInstance As New MPCInventoryItem
                ' These assignments go through the setters. ItemID, SortOrder and the three
                ' strings differ from the New() defaults, so they raise OnPropertyChanged.
                ' BinFlag and ProductionUnitID already hold these values, so they raise
                ' nothing.
                With emptyInstance
                    .ItemID = Long.MinValue
                    .ItemCode = String.Empty
                    .InventoryUnit = String.Empty
                    .Description = String.Empty
                    .BinFlag = False
                    .SortOrder = Integer.MinValue
                    .ProductionUnitID = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " PropertyInformation "

    ''' <summary>
    ''' GetProperty looks up by name and returns Nothing when no public property has that name.
    ''' Renaming a property without updating its string therefore adds Nothing to the
    ''' collection. A new collection is built on every call.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim list As New PropertyInfoCollection
        Dim itemType As Type = GetType(MPCInventoryItem)
        list.Add(itemType.GetProperty("ItemID"))
        list.Add(itemType.GetProperty("ItemCode"))
        list.Add(itemType.GetProperty("InventoryUnit"))
        list.Add(itemType.GetProperty("Description"))
        list.Add(itemType.GetProperty("BinFlag"))
        list.Add(itemType.GetProperty("SortOrder"))
        list.Add(itemType.GetProperty("ProductionUnitID"))
        Return list
    End Function

    ''' <summary>
    ''' This returns the same set as PropertyInformation. CreateReader in MPCInventoryItemList
    ''' uses this set for its columns.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class

''************************************************************************************************* 
''' <summary>
''' Class MPCInventoryItemList
''' </summary>
''************************************************************************************************* 
<Serializable()> _
Public Class MPCInventoryItemList
    Inherits List(Of MPCInventoryItem)

#Region " Constructor(s) "

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.MPCInventoryItemList class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New()
        MyBase.New()
    End Sub

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.MPCInventoryItemList class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="reader">IDataReader: The first result set of the reader is returned as a list of MPCInventoryItem</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal reader As IDataReader)
        ' This closes the reader after the last row.
        Me.New(reader, True)
    End Sub

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.MPCInventoryItemList class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="reader">IDataReader: The first result set of the reader is returned as a list of MPCInventoryItem</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Items get False so that the loop can keep reading.
        Try
            Do While reader.Read
                MyBase.Add(New MPCInventoryItem(reader, False))
            Loop
        Finally
            ' The reader is closed only when asked and only while it is still open.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

    Public Function ToBaseList() As List(Of EntityBase)
        ' This returns a new list of the same item references.
        Return New List(Of EntityBase)(MyBase.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of MPCInventoryItem)
        ' Columns come from MPCInventoryItem.ReaderPropertyInformation, which lists all seven
        ' properties, in the order PropertyInformation adds them.
        Return New MxBusinessObjectDataReader(Of MPCInventoryItem)(Me, MPCInventoryItem.ReaderPropertyInformation)
    End Function

End Class
