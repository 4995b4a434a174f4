' Holds one row of fourteen values (entity, item, unit, preparation group, hold time, segment name
' and quantity fields) that can be filled from the current row of an IDataReader, from an
' IDictionary, from explicit arguments or from another instance. Each property setter clears the
' cached Items dictionary, so the next read of Items rebuilds it from the current fields.
' PrepChartDataList turns a whole reader into a list by building one PrepChartData per row without
' closing the reader, then closes it once at the end. The list can also wrap itself in an
' MxBusinessObjectDataReader using the property collection from ReaderPropertyInformation. The
' shared Empty instance is built lazily, with numeric fields at the MinValue of their type and
' strings empty.
Imports System.Data.SqlTypes

<SerializableAttribute()> _
Public Class PrepChartData
    Inherits MxBusinessObject

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly rather than through the setters; _items is still Nothing at this
    ''' point, so there is no cache to clear. No argument is checked or converted, and HoldTime and
    ''' HoldTimeMinutes are stored side by side with no relation enforced between them.
    ''' </summary>
    Public Sub New(ByVal entityID As Long, ByVal itemID As Long, ByVal itemCode As String, ByVal description As String, ByVal inventoryUnitID As Short, ByVal invUomName As String, ByVal preparationUnitID As Short, ByVal prepUomName As String, ByVal preparationGroupID As Long, ByVal preparationGroup As String, ByVal holdTime As Integer, ByVal holdTimeMinutes As Integer, ByVal prepSegmentName As String, ByVal quantity As Double)
        MyBase.New()

        Me._entityID = entityID
        Me._itemID = itemID
        Me._itemCode = itemCode
        Me._description = description
        Me._inventoryUnitID = inventoryUnitID
        Me._invUomName = invUomName
        Me._preparationUnitID = preparationUnitID
        Me._prepUomName = prepUomName
        Me._preparationGroupID = preparationGroupID
        Me._preparationGroup = preparationGroup
        Me._holdTime = holdTime
        Me._holdTimeMinutes = holdTimeMinutes
        Me._prepSegmentName = prepSegmentName
        Me._quantity = quantity

    End Sub

    ''' <summary>
    ''' Reads one row by column name from the reader's current position, so the caller must already
    ''' have called Read. Each helper call gets MinValue for numeric columns and Nothing for string
    ''' columns as its third argument. The dictionary constructor passes String.Empty for strings
    ''' instead, so code that tests these strings must allow for both Nothing and empty.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()

        Me._entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        Me._itemID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
        Me._itemCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        Me._description = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        Me._inventoryUnitID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Short)(reader, "InventoryUnitID", Short.MinValue)
        Me._invUomName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "InvUomName", Nothing)
        Me._preparationUnitID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Short)(reader, "PreparationUnitID", Short.MinValue)
        Me._prepUomName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "PrepUomName", Nothing)
        Me._preparationGroupID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "PreparationGroupID", Long.MinValue)
        Me._preparationGroup = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "PreparationGroup", Nothing)
        Me._holdTime = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "HoldTime", Integer.MinValue)
        Me._holdTimeMinutes = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "HoldTimeMinutes", Integer.MinValue)
        Me._prepSegmentName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "PrepSegmentName", Nothing)
        Me._quantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Quantity", Double.MinValue)

        ' Closing is on by default, which suits a single-row read; PrepChartDataList passes False
        ' because it must keep calling Read on the same reader.
        If closeAfterRead Then
            reader.Close()
        End If

    End Sub

    ''' <summary>
    ''' Uses the same keys as the reader constructor, but strings get String.Empty as the third
    ''' argument instead of Nothing, matching the values Empty uses.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()

        Me._entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        Me._itemID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
        Me._itemCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        Me._description = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        Me._inventoryUnitID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Short)(dictionary, "InventoryUnitID", Short.MinValue)
        Me._invUomName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "InvUomName", String.Empty)
        Me._preparationUnitID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Short)(dictionary, "PreparationUnitID", Short.MinValue)
        Me._prepUomName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "PrepUomName", String.Empty)
        Me._preparationGroupID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "PreparationGroupID", Long.MinValue)
        Me._preparationGroup = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "PreparationGroup", String.Empty)
        Me._holdTime = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "HoldTime", Integer.MinValue)
        Me._holdTimeMinutes = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "HoldTimeMinutes", Integer.MinValue)
        Me._prepSegmentName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "PrepSegmentName", String.Empty)
        Me._quantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Quantity", Double.MinValue)

    End Sub

    ''' <summary>
    ''' Copies through the property setters, so an override of any setter in a derived class runs
    ''' here, and each setter clears _items so the copy rebuilds its cache on first use. A Nothing
    ''' source throws NullReferenceException at the first property read. Every field is a value type
    ''' or an immutable String, so the copy shares no mutable state with the source.
    ''' </summary>
    Public Sub New(ByVal source As PrepChartData)
        Me.New()
        Me.EntityID = source.EntityID
        Me.ItemID = source.ItemID
        Me.ItemCode = source.ItemCode
        Me.Description = source.Description
        Me.InventoryUnitID = source.InventoryUnitID
        Me.InvUomName = source.InvUomName
        Me.PreparationUnitID = source.PreparationUnitID
        Me.PrepUomName = source.PrepUomName
        Me.PreparationGroupID = source.PreparationGroupID
        Me.PreparationGroup = source.PreparationGroup
        Me.HoldTime = source.HoldTime
        Me.HoldTimeMinutes = source.HoldTimeMinutes
        Me.PrepSegmentName = source.PrepSegmentName
        Me.Quantity = source.Quantity
    End Sub


#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Every setter below follows this pattern: store the value, then drop _items so that Items
    ''' cannot return a dictionary holding the old value. A new property also needs its own entry in
    ''' both Items and PropertyInformation to appear in either.
    ''' </summary>
    Public Overridable Property EntityID() As Long
        Get
            Return Me._entityID
        End Get
        Set(ByVal value As Long)
            Me._entityID = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property ItemID() As Long
        Get
            Return Me._itemID
        End Get
        Set(ByVal value As Long)
            Me._itemID = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property ItemCode() As String
        Get
            Return Me._itemCode
        End Get
        Set(ByVal value As String)
            Me._itemCode = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return Me._description
        End Get
        Set(ByVal value As String)
            Me._description = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property InventoryUnitID() As Short
        Get
            Return Me._inventoryUnitID
        End Get
        Set(ByVal value As Short)
            Me._inventoryUnitID = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property InvUomName() As String
        Get
            Return Me._invUomName
        End Get
        Set(ByVal value As String)
            Me._invUomName = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property PreparationUnitID() As Short
        Get
            Return Me._preparationUnitID
        End Get
        Set(ByVal value As Short)
            Me._preparationUnitID = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property PrepUomName() As String
        Get
            Return Me._prepUomName
        End Get
        Set(ByVal value As String)
            Me._prepUomName = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property PreparationGroupID() As Long
        Get
            Return Me._preparationGroupID
        End Get
        Set(ByVal value As Long)
            Me._preparationGroupID = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property PreparationGroup() As String
        Get
            Return Me._preparationGroup
        End Get
        Set(ByVal value As String)
            Me._preparationGroup = value
            Me._items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' HoldTime and HoldTimeMinutes are independent fields; nothing here converts one into the
    ''' other or checks that they agree.
    ''' </summary>
    Public Overridable Property HoldTime() As Integer
        Get
            Return Me._holdTime
        End Get
        Set(ByVal value As Integer)
            Me._holdTime = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property HoldTimeMinutes() As Integer
        Get
            Return Me._holdTimeMinutes
        End Get
        Set(ByVal value As Integer)
            Me._holdTimeMinutes = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property PrepSegmentName() As String
        Get
            Return Me._prepSegmentName
        End Get
        Set(ByVal value As String)
            Me._prepSegmentName = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property Quantity() As Double
        Get
            Return Me._quantity
        End Get
        Set(ByVal value As Double)
            Me._quantity = value
            Me._items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Lazy cache of the field values keyed by property name; Nothing means it must be rebuilt on
    ''' the next read of Items.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlIgnore keeps this computed, read-only view out of XmlSerializer output, so only the real
    ''' data properties are written.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built once on first read and reused until any setter clears it. Value-type fields
            ' are boxed copies, so editing the returned dictionary never changes the object's
            ' fields, and a later setter call replaces the dictionary rather than updating it.
            If Me._items Is Nothing Then
                Me._items = New Dictionary(Of String, Object)
                Me._items.Add("EntityID", Me._entityID)
                Me._items.Add("ItemID", Me._itemID)
                Me._items.Add("ItemCode", Me._itemCode)
                Me._items.Add("Description", Me._description)
                Me._items.Add("InventoryUnitID", Me._inventoryUnitID)
                Me._items.Add("InvUomName", Me._invUomName)
                Me._items.Add("PreparationUnitID", Me._preparationUnitID)
                Me._items.Add("PrepUomName", Me._prepUomName)
                Me._items.Add("PreparationGroupID", Me._preparationGroupID)
                Me._items.Add("PreparationGroup", Me._preparationGroup)
                Me._items.Add("HoldTime", Me._holdTime)
                Me._items.Add("HoldTimeMinutes", Me._holdTimeMinutes)
                Me._items.Add("PrepSegmentName", Me._prepSegmentName)
                Me._items.Add("Quantity", Me._quantity)
            End If

            Return Me._items
        End Get
    End Property

    ''' <summary>
    ''' Returns one instance shared by every caller. Its setters are public, so assigning a property
    ''' on it changes what every later read of Empty returns.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As PrepChartData
        Get
            ' Numeric fields get the MinValue of their type and strings get String.Empty, the same
            ' values the dictionary constructor passes for missing entries.
            If _empty Is Nothing Then
                Dim emptyInstance As New PrepChartData
                With emptyInstance
                    .EntityID = Long.MinValue
                    .ItemID = Long.MinValue
                    .ItemCode = String.Empty
                    .Description = String.Empty
                    .InventoryUnitID = Short.MinValue
                    .InvUomName = String.Empty
                    .PreparationUnitID = Short.MinValue
                    .PrepUomName = String.Empty
                    .PreparationGroupID = Long.MinValue
                    .PreparationGroup = String.Empty
                    .HoldTime = Integer.MinValue
                    .HoldTimeMinutes = Integer.MinValue
                    .PrepSegmentName = String.Empty
                    .Quantity = Double.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " PropertyInformation "

    ''' <summary>
    ''' Looks up the fourteen data properties by name through reflection, in the same order as
    ''' Items; Items and Empty are not included. Type.GetProperty returns Nothing for a name that
    ''' does not match, so renaming a property without updating its string here adds a Nothing entry
    ''' instead of failing at compile time.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim pics As New RENVATEC.Utilities.PropertyInfoCollection
        Dim type As Type = GetType(PrepChartData)
        pics.Add(type.GetProperty("EntityID"))
        pics.Add(type.GetProperty("ItemID"))
        pics.Add(type.GetProperty("ItemCode"))
        pics.Add(type.GetProperty("Description"))
        pics.Add(type.GetProperty("InventoryUnitID"))
        pics.Add(type.GetProperty("InvUomName"))
        pics.Add(type.GetProperty("PreparationUnitID"))
        pics.Add(type.GetProperty("PrepUomName"))
        pics.Add(type.GetProperty("PreparationGroupID"))
        pics.Add(type.GetProperty("PreparationGroup"))
        pics.Add(type.GetProperty("HoldTime"))
        pics.Add(type.GetProperty("HoldTimeMinutes"))
        pics.Add(type.GetProperty("PrepSegmentName"))
        pics.Add(type.GetProperty("Quantity"))
        Return pics
    End Function

    ''' <summary>
    ''' Returns the same collection as PropertyInformation; CreateReader on PrepChartDataList hands
    ''' this result to MxBusinessObjectDataReader.
    ''' </summary>
    Public Overloads Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

#Region "Members"
    ''' <summary>
    ''' The backing fields are hidden from the debugger's variable view, so only the matching
    ''' properties are shown.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _inventoryUnitID As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _invUomName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _preparationUnitID As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _prepUomName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _preparationGroupID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _preparationGroup As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _holdTime As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _holdTimeMinutes As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _prepSegmentName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _quantity As Double
    ''' <summary>
    ''' Backing store for Empty; because it is Shared, one instance serves the whole application
    ''' domain once it has been built.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As PrepChartData
#End Region

End Class

''' <summary>
''' List of PrepChartData that can be filled from a reader, cloned element by element, or exposed
''' again as a reader.
''' </summary>
<Serializable()> _
Public Class PrepChartDataList
    Inherits List(Of PrepChartData)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Reads every remaining row, building each item with closeAfterRead set to False so that the
    ''' item constructor does not close the reader between rows. An empty result set yields an empty
    ''' list.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()

        Try
            Do While reader.Read
                Me.Add(New PrepChartData(reader, False))
            Loop
        Finally
            ' Runs even when Read or an item constructor throws, so the reader is closed according
            ' to closeAfterRead in every case; the IsClosed check avoids closing a reader that is
            ' already closed.
            If reader.IsClosed = False Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try

    End Sub

    ''' <summary>
    ''' ToArray snapshots the current elements. The new list holds the same PrepChartData instances,
    ''' not copies, so a change made through either list's elements shows in both.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Passes this list itself, together with the property collection from
    ''' ReaderPropertyInformation, to the reader wrapper.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of PrepChartData)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of PrepChartData)(Me, PrepChartData.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Clones each element through the copy constructor, so the returned list and its items can be
    ''' changed without affecting this list. A Nothing element would throw NullReferenceException
    ''' inside the copy constructor.
    ''' </summary>
    Public Function Copy() As PrepChartDataList
        Dim l As New PrepChartDataList
        For Each o As PrepChartData In Me
            l.Add(New PrepChartData(o))
        Next
        Return l
    End Function

End Class
