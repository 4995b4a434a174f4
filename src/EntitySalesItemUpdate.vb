' Holds one change to a sales item for an entity: IDs, apply date, update kind and status, up to
' three unit prices, description and item code. Instances are filled from explicit arguments, a
' DataRow, an IDataReader or an IDictionary, and the loaders read keys spelled like the
' properties. Each real change through a setter discards the cached Items snapshot so it stays in
' step with the fields. A shared Empty instance and a reflection-built property list serve callers
' that handle entities generically.
Option Strict On

Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Security.Permissions
Imports System.ComponentModel

<Serializable()> _
Public Class EntitySalesItemUpdate
    Inherits EntityBase

#Region " Enumerations "

    ''' <summary>
    ''' Specifies types of EntitySalesItemUpdates related values
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum EntitySalesItemUpdateType As Byte
        ''' <summary>
        ''' Values are 0, 1 and 2. The class stores them in the Byte property UpdateType, so a
        ''' caller writes CType(EntitySalesItemUpdateType.Delete, Byte), which is 2.
        ''' </summary>
        Add
        Update
        Delete
    End Enum

    ''' <summary>
    ''' Specifies statuses of EntitySalesItemUpdates related values
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum EntitySalesItemUpdateStatus As Byte
        ''' <summary>
        ''' Numbered from Pending = 0 to Overridden = 6 and kept in the Byte UpdateStatus. Because
        ''' the loaders fall back to 0, a record without a status reads as Pending.
        ''' </summary>
        Pending
        Applied
        PreApplied
        Send
        Updating
        [Error]
        Overridden
    End Enum

#End Region

#Region " Fields "

    ''' <summary>
    ''' Backing fields are hidden from the debugger's variable view; the public properties return
    ''' them unchanged.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesItemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _applyDate As DateTime
    ''' <summary>
    ''' _updateType and _updateStatus hold the Byte values of the two enums above. Any Byte from 0
    ''' to 255 is accepted as it stands.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _updateType As Byte
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _updateStatus As Byte
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesUnitPrice As Decimal?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesUnitPrice2 As Decimal?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesUnitPrice3 As Decimal?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String

#End Region

#Region " Properties "

    Public Overridable Property EntityID As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            ' Each setter follows the same order: store the value, drop the cached Items
            ' dictionary so the next read rebuilds it from the fields, then raise the change
            ' notification. An equal value does nothing and raises no event.
            If Not _entityID.Equals(value) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property SalesItemID As Long
        Get
            Return _salesItemID
        End Get
        Set(ByVal value As Long)
            If Not _salesItemID.Equals(value) Then
                _salesItemID = value
                _items = Nothing
                OnPropertyChanged("SalesItemID")
            End If
        End Set
    End Property

    Public Overridable Property ApplyDate As DateTime
        Get
            Return _applyDate
        End Get
        Set(ByVal value As DateTime)
            If Not _applyDate.Equals(value) Then
                _applyDate = value
                _items = Nothing
                OnPropertyChanged("ApplyDate")
            End If
        End Set
    End Property

    Public Overridable Property UpdateType As Byte
        Get
            Return _updateType
        End Get
        Set(ByVal value As Byte)
            If Not _updateType.Equals(value) Then
                _updateType = value
                _items = Nothing
                OnPropertyChanged("UpdateType")
            End If
        End Set
    End Property

    Public Overridable Property UpdateStatus As Byte
        Get
            Return _updateStatus
        End Get
        Set(ByVal value As Byte)
            If Not _updateStatus.Equals(value) Then
                _updateStatus = value
                _items = Nothing
                OnPropertyChanged("UpdateStatus")
            End If
        End Set
    End Property

    Public Overridable Property SalesUnitPrice() As Decimal?
        Get
            Return _salesUnitPrice
        End Get
        Set(ByVal value As Decimal?)
            ' Three cases count as a change: no value to a value, a value to no value, or two
            ' values that differ. Decimal comparison ignores scale, so setting 1.50 over a stored
            ' 1.5 counts as equal and raises nothing.
            If (Not _salesUnitPrice.HasValue AndAlso value.HasValue) OrElse (_salesUnitPrice.HasValue AndAlso Not value.HasValue) OrElse (_salesUnitPrice.HasValue AndAlso value.HasValue AndAlso _salesUnitPrice.Value <> value.Value) Then
                _salesUnitPrice = value
                _items = Nothing
                OnPropertyChanged("SalesUnitPrice")
            End If
        End Set
    End Property

    Public Overridable Property SalesUnitPrice2() As Decimal?
        Get
            Return _salesUnitPrice2
        End Get
        Set(ByVal value As Decimal?)
            If (Not _salesUnitPrice2.HasValue AndAlso value.HasValue) OrElse (_salesUnitPrice2.HasValue AndAlso Not value.HasValue) OrElse (_salesUnitPrice2.HasValue AndAlso value.HasValue AndAlso _salesUnitPrice2.Value <> value.Value) Then
                _salesUnitPrice2 = value
                _items = Nothing
                OnPropertyChanged("SalesUnitPrice2")
            End If
        End Set
    End Property

    Public Overridable Property SalesUnitPrice3() As Decimal?
        Get
            Return _salesUnitPrice3
        End Get
        Set(ByVal value As Decimal?)
            If (Not _salesUnitPrice3.HasValue AndAlso value.HasValue) OrElse (_salesUnitPrice3.HasValue AndAlso Not value.HasValue) OrElse (_salesUnitPrice3.HasValue AndAlso value.HasValue AndAlso _salesUnitPrice3.Value <> value.Value) Then
                _salesUnitPrice3 = value
                _items = Nothing
                OnPropertyChanged("SalesUnitPrice3")
            End If
        End Set
    End Property

    Public Overridable Property Description As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            ' Equals is reached only after the first test has failed, so _description is non-null
            ' whenever value is. The comparison is ordinal and case-sensitive: "abc" to "ABC"
            ' counts as a change.
            If (_description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property ItemCode As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            ' Same null-aware test as Description. String.Empty and Nothing are different values,
            ' so setting Nothing over an empty code raises ItemCode.
            If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                _itemCode = value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Leaves every field at its type default: IDs 0, both bytes 0, prices null and text Nothing.
    ''' These are not the Long.MinValue ID markers used by Empty and the loaders.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Writes the fields directly, so no PropertyChanged events are raised. Kind and status are
    ''' passed as the Byte values of the enums.
    ''' </summary>
    Public Sub New(ByVal entityID As Long, ByVal salesItemID As Long, ByVal applyDate As DateTime, ByVal updateType As Byte, ByVal updateStatus As Byte, ByVal salesUnitPrice As Decimal?, ByVal salesUnitPrice2 As Decimal?, ByVal salesUnitPrice3 As Decimal?, ByVal description As String, ByVal itemCode As String)
        _entityID = entityID
        _salesItemID = salesItemID
        _applyDate = applyDate
        _updateType = updateType
        _updateStatus = updateStatus
        _salesUnitPrice = salesUnitPrice
        _salesUnitPrice2 = salesUnitPrice2
        _salesUnitPrice3 = salesUnitPrice3
        _description = description
        _itemCode = itemCode
    End Sub

    ''' <summary>
    ''' Each column is read by property name with a fallback: Long.MinValue for IDs,
    ''' MxConstants.DATETIME_NULL for the date, 0 for the bytes, and Nothing for prices and text.
    ''' Unlike Empty, text falls back to Nothing rather than String.Empty.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        _entityID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "EntityID", Long.MinValue)
        _salesItemID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "SalesItemID", Long.MinValue)
        _applyDate = MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "ApplyDate", MxConstants.DATETIME_NULL)
        _updateType = MxDataUtility.TryGetValueFromRow(Of Byte)(row, "UpdateType", CType(0, Byte))
        _updateStatus = MxDataUtility.TryGetValueFromRow(Of Byte)(row, "UpdateStatus", CType(0, Byte))
        _salesUnitPrice = MxDataUtility.TryGetValueFromRow(Of Decimal?)(row, "SalesUnitPrice", Nothing)
        _salesUnitPrice2 = MxDataUtility.TryGetValueFromRow(Of Decimal?)(row, "SalesUnitPrice2", Nothing)
        _salesUnitPrice3 = MxDataUtility.TryGetValueFromRow(Of Decimal?)(row, "SalesUnitPrice3", Nothing)
        _description = MxDataUtility.TryGetValueFromRow(Of String)(row, "Description", Nothing)
        _itemCode = MxDataUtility.TryGetValueFromRow(Of String)(row, "ItemCode", Nothing)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Passes closeAfterRead as True, so the reader is closed once this object is filled and
        ' cannot supply further records.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Uses the same column names and fallbacks as the DataRow constructor. Pass False while
    ''' looping over a reader so it stays open for the next record; the caller then owns closing it.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _salesItemID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "SalesItemID", Long.MinValue)
        _applyDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "ApplyDate", MxConstants.DATETIME_NULL)
        _updateType = MxDataUtility.TryGetValueFromReader(Of Byte)(reader, "UpdateType", CType(0, Byte))
        _updateStatus = MxDataUtility.TryGetValueFromReader(Of Byte)(reader, "UpdateStatus", CType(0, Byte))
        _salesUnitPrice = MxDataUtility.TryGetValueFromReader(Of Decimal?)(reader, "SalesUnitPrice", Nothing)
        _salesUnitPrice2 = MxDataUtility.TryGetValueFromReader(Of Decimal?)(reader, "SalesUnitPrice2", Nothing)
        _salesUnitPrice3 = MxDataUtility.TryGetValueFromReader(Of Decimal?)(reader, "SalesUnitPrice3", Nothing)
        _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _itemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Text keys fall back to String.Empty here rather than Nothing, matching Empty. The other
    ''' fallbacks match the row and reader constructors.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _salesItemID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemID", Long.MinValue)
        _applyDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "ApplyDate", MxConstants.DATETIME_NULL)
        _updateType = MxDataUtility.TryGetValueFromDictionary(Of Byte)(dictionary, "UpdateType", CType(0, Byte))
        _updateStatus = MxDataUtility.TryGetValueFromDictionary(Of Byte)(dictionary, "UpdateStatus", CType(0, Byte))
        _salesUnitPrice = MxDataUtility.TryGetValueFromDictionary(Of Decimal?)(dictionary, "SalesUnitPrice", Nothing)
        _salesUnitPrice2 = MxDataUtility.TryGetValueFromDictionary(Of Decimal?)(dictionary, "SalesUnitPrice2", Nothing)
        _salesUnitPrice3 = MxDataUtility.TryGetValueFromDictionary(Of Decimal?)(dictionary, "SalesUnitPrice3", Nothing)
        _description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _itemCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
    End Sub

#End Region

#Region " Items "

    ''' <summary>
    ''' Nothing means the snapshot is not built yet or was discarded by a setter. It is rebuilt on
    ''' the next read of Items.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Allow to access class properties trough a dictionary ( name/value pair )
    ''' </summary>
    ''' <value>The items.</value>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
        Get
            ' Values are copied in when the dictionary is built. Editing the returned dictionary
            ' does not change the object. A dictionary a caller holds goes stale after the next
            ' property change, because that setter drops it and a fresh one is built.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("EntityID", _entityID)
                _items.Add("SalesItemID", _salesItemID)
                _items.Add("ApplyDate", _applyDate)
                _items.Add("UpdateType", _updateType)
                _items.Add("UpdateStatus", _updateStatus)
                ' A null Decimal? is boxed as Nothing, so readers of Items must expect Nothing for
                ' a missing price.
                _items.Add("SalesUnitPrice", _salesUnitPrice)
                _items.Add("SalesUnitPrice2", _salesUnitPrice2)
                _items.Add("SalesUnitPrice3", _salesUnitPrice3)
                _items.Add("Description", _description)
                _items.Add("ItemCode", _itemCode)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Special Empty Object "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As EntitySalesItemUpdate

    Public Shared ReadOnly Property Empty As EntitySalesItemUpdate
        Get
            ' Built once on first access and then shared, so every caller gets the same instance,
            ' and a property set on it is seen by all later readers. It is filled through the
            ' setters: the IDs and text differ from a fresh instance and raise PropertyChanged,
            ' while the null prices and zero bytes raise nothing.
            If _empty Is Nothing Then
                Dim emptyInstance As New EntitySalesItemUpdate()
                With emptyInstance
                    .EntityID = Long.MinValue
                    .SalesItemID = Long.MinValue
                    .ApplyDate = MxConstants.DATETIME_NULL
                    .UpdateType = CType(0, Byte)
                    .UpdateStatus = CType(0, Byte)
                    .SalesUnitPrice = Nothing
                    .SalesUnitPrice2 = Nothing
                    .SalesUnitPrice3 = Nothing
                    .Description = String.Empty
                    .ItemCode = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " Property Information "

    ''' <summary>
    ''' Builds a new collection by reflection on each call, in the same order as Items. Lookups use
    ''' string names, and GetProperty returns Nothing for a name that no longer exists. A rename
    ''' must therefore be made here, in Items and in the loaders together.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection
        Dim type As Type = GetType(EntitySalesItemUpdate)
        properties.Add(type.GetProperty("EntityID"))
        properties.Add(type.GetProperty("SalesItemID"))
        properties.Add(type.GetProperty("ApplyDate"))
        properties.Add(type.GetProperty("UpdateType"))
        properties.Add(type.GetProperty("UpdateStatus"))
        properties.Add(type.GetProperty("SalesUnitPrice"))
        properties.Add(type.GetProperty("SalesUnitPrice2"))
        properties.Add(type.GetProperty("SalesUnitPrice3"))
        properties.Add(type.GetProperty("Description"))
        properties.Add(type.GetProperty("ItemCode"))
        Return properties
    End Function

#End Region

#Region " Reader Property Information "

    ''' <summary>
    ''' Returns the same list, because the reader constructor reads exactly the columns named after
    ''' these ten properties.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
