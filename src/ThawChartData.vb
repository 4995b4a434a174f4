' Defines serializable record classes and typed list classes for three kinds of row data: summary
' daily sales, thaw chart rows and weekly banking figures. Each record can be filled from a data
' reader row, from a dictionary, from explicit values, or by copying another record, and the
' banking record can also be filled from a DataRow. Each list class reads a data reader to its
' end. It builds one record per row, passes False so that no record closes the shared reader, and
' then closes the reader once in a Finally block. Property setters clear a cached Items
' dictionary, which is rebuilt from the fields on its next read. A shared Empty instance per
' record type holds the same MinValue, DATETIME_NULL and String.Empty values that the constructors
' pass as fallbacks.
#Region "System Namespaces"

Imports System.Data

#End Region

#Region "Business Objects"

#Region "DailySales"

''' <summary>
''' Serializable list of SummaryDailySales records, filled from a reader or a DataTable, with
''' helpers to view it as base objects, wrap it in a data reader, or copy it item by item.
''' </summary>
<System.Serializable()> _
Public Class SummaryDailySalesList
    Inherits List(Of SummaryDailySales)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Reads every remaining row, starting from the reader's current position, and builds one
    ''' record per row; a reader that is already at its end gives an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            While (reader.Read = True)
                ' False stops the per-row constructor from closing the reader; otherwise the next
                ' Read call would fail after the first row, and closing is left to the Finally
                ' block below.
                MyBase.Add(New SummaryDailySales(reader, False))
            End While
        Finally
            ' Runs even when a row constructor throws, so the reader is still released on failure.
            ' The IsClosed check skips a second Close, and closeAfterRead False leaves the reader
            ' open for the caller, who then owns it.
            If (reader.IsClosed = False) Then
                If (closeAfterRead = True) Then
                    reader.Close()
                End If
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Builds one record per DataRow, in table order, and leaves the table itself unchanged; an
    ''' empty table gives an empty list.
    ''' </summary>
    Public Sub New(ByVal table As DataTable)
        MyBase.New()

        For Each row As DataRow In table.Rows
            MyBase.Add(New SummaryDailySales(row))
        Next row
    End Sub

    ''' <summary>
    ''' The new list holds the same record references, not copies, so changes made to a record
    ''' through either list show in both. The conversion from the array needs each element type to
    ''' derive from MxBusinessObject.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Wraps this list, passing the list itself together with the metadata collection returned by
    ''' SummaryDailySales.ReaderPropertyInformation.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of SummaryDailySales)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of SummaryDailySales)(Me, SummaryDailySales.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Each element is rebuilt through the SummaryDailySales copy constructor, so adding, removing
    ''' or replacing items in the returned list leaves this list as it was.
    ''' </summary>
    Public Function Copy() As SummaryDailySalesList
        Dim copyList As New SummaryDailySalesList
        For Each obj As SummaryDailySales In Me
            copyList.Add(New SummaryDailySales(obj))
        Next
        Return copyList
    End Function

End Class

#End Region

#Region "Thaw Chart"

''' <summary>
''' One thaw chart row: an item with its inventory and preparation units, its preparation and thaw
''' groups, a record date and a quantity. Every setter invalidates the cached Items dictionary, so
''' Items always reflects the field values as they were at its last rebuild.
''' </summary>
<System.Serializable()> _
Public Class ThawChartData
    Inherits MxBusinessObject

#Region "Fields"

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
    Private _preparationThawGroupID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _preparationThawGroup As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _recordDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _quantity As Double
    ''' <summary>
    ''' Created on the first read of Empty and then handed to every caller of Empty from then on.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ThawChartData
    ''' <summary>
    ''' Cached name-to-value snapshot built by Items. Each property setter sets it back to Nothing
    ''' so that the next Items call rebuilds it from the current fields.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region "Properties"

    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            _entityID = value
            ' Clearing the cache here keeps Items in step with the fields. A newly added property
            ' needs the same line, or Items would keep returning its old value.
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ItemID() As Long
        Get
            Return _itemID
        End Get
        Set(ByVal value As Long)
            _itemID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            _itemCode = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property InventoryUnitID() As Short
        Get
            Return _inventoryUnitID
        End Get
        Set(ByVal value As Short)
            _inventoryUnitID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property InvUomName() As String
        Get
            Return _invUomName
        End Get
        Set(ByVal value As String)
            _invUomName = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property PreparationUnitID() As Short
        Get
            Return _preparationUnitID
        End Get
        Set(ByVal value As Short)
            _preparationUnitID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property PrepUomName() As String
        Get
            Return _prepUomName
        End Get
        Set(ByVal value As String)
            _prepUomName = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property PreparationGroupID() As Long
        Get
            Return _preparationGroupID
        End Get
        Set(ByVal value As Long)
            _preparationGroupID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property PreparationGroup() As String
        Get
            Return _preparationGroup
        End Get
        Set(ByVal value As String)
            _preparationGroup = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property PreparationThawGroupID() As Long
        Get
            Return _preparationThawGroupID
        End Get
        Set(ByVal value As Long)
            _preparationThawGroupID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property PreparationThawGroup() As String
        Get
            Return _preparationThawGroup
        End Get
        Set(ByVal value As String)
            _preparationThawGroup = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property RecordDate() As DateTime
        Get
            Return _recordDate
        End Get
        Set(ByVal value As DateTime)
            _recordDate = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Quantity() As Double
        Get
            Return _quantity
        End Get
        Set(ByVal value As Double)
            _quantity = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly and skips the setters. This is fine because _items is still
    ''' Nothing on a new instance, so there is no cache to clear.
    ''' </summary>
    Public Sub New( _
        ByVal entityID As Long,  _
        ByVal itemID As Long,  _
        ByVal itemCode As String,  _
        ByVal description As String,  _
        ByVal inventoryUnitID As Short,  _
        ByVal invUomName As String,  _
        ByVal preparationUnitID As Short,  _
        ByVal prepUomName As String,  _
        ByVal preparationGroupID As Long,  _
        ByVal preparationGroup As String,  _
        ByVal preparationThawGroupID As Long,  _
        ByVal preparationThawGroup As String,  _
        ByVal recordDate As DateTime,  _
        ByVal quantity As Double  _
    )
        _entityID = entityID
        _itemID = itemID
        _itemCode = itemCode
        _description = description
        _inventoryUnitID = inventoryUnitID
        _invUomName = invUomName
        _preparationUnitID = preparationUnitID
        _prepUomName = prepUomName
        _preparationGroupID = preparationGroupID
        _preparationGroup = preparationGroup
        _preparationThawGroupID = preparationThawGroupID
        _preparationThawGroup = preparationThawGroup
        _recordDate = recordDate
        _quantity = quantity
    End Sub

    ''' <summary>
    ''' Reads only the reader's current row and never calls Read, so the caller must position the
    ''' reader first. With the default closeAfterRead of True, the reader is closed after this one
    ''' row; the list constructor passes False so it can keep reading.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Each column is looked up by name, with a type-specific value passed as the third
        ' argument: MinValue for numbers, Nothing for strings and DATETIME_NULL for the date.
        ' These are the values Empty uses, except for the strings.
        _entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _itemID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
        ' Strings fall back to Nothing here, while the dictionary constructor and Empty use
        ' String.Empty. A record built from a reader and one built from a dictionary can therefore
        ' hold different string values for the same missing field.
        _itemCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _description = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _inventoryUnitID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Short)(reader, "InventoryUnitID", Short.MinValue)
        _invUomName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "InvUomName", Nothing)
        _preparationUnitID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Short)(reader, "PreparationUnitID", Short.MinValue)
        _prepUomName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "PrepUomName", Nothing)
        _preparationGroupID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "PreparationGroupID", Long.MinValue)
        _preparationGroup = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "PreparationGroup", Nothing)
        _preparationThawGroupID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "PreparationThawGroupID", Long.MinValue)
        _preparationThawGroup = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "PreparationThawGroup", Nothing)
        _recordDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "RecordDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _quantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Quantity", Double.MinValue)

        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same key names and numeric and date fallbacks as the reader constructor, but
    ''' strings fall back to String.Empty. The keys are the same strings that Items uses for its
    ''' entries.
    ''' </summary>
    Public Sub New( _
        ByVal dictionary As IDictionary _
    )
        _entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _itemID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
        _itemCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        _description = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _inventoryUnitID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Short)(dictionary, "InventoryUnitID", Short.MinValue)
        _invUomName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "InvUomName", String.Empty)
        _preparationUnitID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Short)(dictionary, "PreparationUnitID", Short.MinValue)
        _prepUomName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "PrepUomName", String.Empty)
        _preparationGroupID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "PreparationGroupID", Long.MinValue)
        _preparationGroup = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "PreparationGroup", String.Empty)
        _preparationThawGroupID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "PreparationThawGroupID", Long.MinValue)
        _preparationThawGroup = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "PreparationThawGroup", String.Empty)
        _recordDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "RecordDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _quantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Quantity", Double.MinValue)
    End Sub

    ''' <summary>
    ''' Goes through the property setters, so each assignment also clears _items. Strings are shared
    ''' by reference with the source, which causes no coupling because strings are immutable.
    ''' </summary>
    Public Sub New( _
        ByVal source As ThawChartData _
    )
        EntityID = source.EntityID
        ItemID = source.ItemID
        ItemCode = source.ItemCode
        Description = source.Description
        InventoryUnitID = source.InventoryUnitID
        InvUomName = source.InvUomName
        PreparationUnitID = source.PreparationUnitID
        PrepUomName = source.PrepUomName
        PreparationGroupID = source.PreparationGroupID
        PreparationGroup = source.PreparationGroup
        PreparationThawGroupID = source.PreparationThawGroupID
        PreparationThawGroup = source.PreparationThawGroup
        RecordDate = source.RecordDate
        Quantity = source.Quantity
    End Sub

#End Region

#Region "Strongly Typed Fields"

    ''' <summary>
    ''' XmlIgnore keeps this derived dictionary out of XML serialization, since its contents
    ''' duplicate the public properties.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on the first access after construction or after any setter call. The values
            ' are boxed copies of the fields at that moment, so a dictionary already returned
            ' keeps its old values after a setter runs; the next call returns a new dictionary.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("EntityID", _entityID)
                _items.Add("ItemID", _itemID)
                _items.Add("ItemCode", _itemCode)
                _items.Add("Description", _description)
                _items.Add("InventoryUnitID", _inventoryUnitID)
                _items.Add("InvUomName", _invUomName)
                _items.Add("PreparationUnitID", _preparationUnitID)
                _items.Add("PrepUomName", _prepUomName)
                _items.Add("PreparationGroupID", _preparationGroupID)
                _items.Add("PreparationGroup", _preparationGroup)
                _items.Add("PreparationThawGroupID", _preparationThawGroupID)
                _items.Add("PreparationThawGroup", _preparationThawGroup)
                _items.Add("RecordDate", _recordDate)
                _items.Add("Quantity", _quantity)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Shadows the base class Empty so that ThawChartData.Empty returns this type. The single
    ''' instance is returned to every caller, and its setters are public, so changing it would
    ''' change Empty for all users; treat it as read-only.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Empty() As ThawChartData
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ThawChartData()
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
                    .PreparationThawGroupID = Long.MinValue
                    .PreparationThawGroup = String.Empty
                    .RecordDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .Quantity = Double.MinValue
                End With
                ' Assigned only after every property is set, so a caller that gets the instance
                ' from here sees it fully filled.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on every call, in the fixed order below. GetProperty matches the
    ''' exact name, so renaming a property without updating its string here would add Nothing
    ''' instead of that property's metadata.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim info As New RENVATEC.Utilities.PropertyInfoCollection
        Dim objectType As Type = GetType(ThawChartData)
        info.Add(objectType.GetProperty("EntityID"))
        info.Add(objectType.GetProperty("ItemID"))
        info.Add(objectType.GetProperty("ItemCode"))
        info.Add(objectType.GetProperty("Description"))
        info.Add(objectType.GetProperty("InventoryUnitID"))
        info.Add(objectType.GetProperty("InvUomName"))
        info.Add(objectType.GetProperty("PreparationUnitID"))
        info.Add(objectType.GetProperty("PrepUomName"))
        info.Add(objectType.GetProperty("PreparationGroupID"))
        info.Add(objectType.GetProperty("PreparationGroup"))
        info.Add(objectType.GetProperty("PreparationThawGroupID"))
        info.Add(objectType.GetProperty("PreparationThawGroup"))
        info.Add(objectType.GetProperty("RecordDate"))
        info.Add(objectType.GetProperty("Quantity"))
        Return info
    End Function

    ''' <summary>
    ''' Returns the same collection as PropertyInformation. The list's CreateReader calls this
    ''' method, so any change to the set of reader columns would go here.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

#Region "Custom Properties"

    ''' <summary>
    ''' Formats RecordDate as the abbreviated weekday, the abbreviated month and a two-digit day,
    ''' using the current culture's names. For example, the 5th of a month shows "05" for the day,
    ''' and no year appears.
    ''' </summary>
    Public ReadOnly Property RecordDateAsString() As String
        Get
            Return String.Format("{0:ddd}, {0:MMM} {0:dd}", Me.RecordDate)
        End Get
    End Property

#End Region

End Class

''' <summary>
''' Typed list of ThawChartData built from a data reader, with the same conversion, reader-wrapping
''' and copy helpers as the other list classes.
''' </summary>
<System.Serializable()> _
Public Class ThawChartDataList
    Inherits List(Of ThawChartData)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Reads every remaining row into a record; with closeAfterRead True the reader is closed at
    ''' the end, even if a row fails.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()

        Try
            While (reader.Read = True)
                ' False keeps ThawChartData's reader constructor from closing the shared reader
                ' after the first row.
                MyBase.Add(New ThawChartData(reader, False))
            End While
        Finally
            ' Skips Close when the reader is already closed, and leaves the reader open when the
            ' caller passed closeAfterRead False.
            If (reader.IsClosed = False) Then
                If (closeAfterRead = True) Then
                    reader.Close()
                End If
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The returned list shares the same ThawChartData objects, so this is a view with a different
    ''' element type, not a copy.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Passes ThawChartData.ReaderPropertyInformation, so the wrapped reader uses the fourteen
    ''' properties listed in PropertyInformation.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ThawChartData)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ThawChartData)(Me, ThawChartData.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Uses the copy constructor for each element, so the records in the returned list are
    ''' independent of this list's records, field by field.
    ''' </summary>
    Public Function Copy() As ThawChartDataList
        Dim copyList As New ThawChartDataList
        For Each obj As ThawChartData In Me
            copyList.Add(New ThawChartData(obj))
        Next
        Return copyList
    End Function

End Class

#End Region

#Region "Weekly Activity Report"

#Region "Banking"

''' <summary>
''' One business day's banking figures. PettyCash and DepositedCash are Decimal while the other
''' amounts are Double, and Visual Basic widens a Decimal mixed with a Double to Double. Any
''' calculation across these fields therefore produces a Double.
''' </summary>
<System.Serializable()> _
Public Class WeeklyActivityReportBanking
    Inherits Brinofen.BusinessObjects.MxBusinessObject

#Region "Fields"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _businessDay As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _pettyCash As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _nonCashTenders As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _expectedCash As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _depositedCash As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _cashOverShort As Double
    ''' <summary>
    ''' Same lazily built name-to-value cache as in ThawChartData, cleared by every setter below.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#End Region

#Region "Properties"

    Public Overridable Property BusinessDay() As DateTime
        Get
            Return _businessDay
        End Get
        Set(ByVal value As DateTime)
            _businessDay = value
            ' Clears the Items cache so the next read reflects the new value; each setter in this
            ' class does the same.
            _items = Nothing
        End Set
    End Property

    Public Overridable Property PettyCash() As Decimal
        Get
            Return _pettyCash
        End Get
        Set(ByVal value As Decimal)
            _pettyCash = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property NonCashTenders() As Double
        Get
            Return _nonCashTenders
        End Get
        Set(ByVal value As Double)
            _nonCashTenders = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ExpectedCash() As Double
        Get
            Return _expectedCash
        End Get
        Set(ByVal value As Double)
            _expectedCash = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property DepositedCash() As Decimal
        Get
            Return _depositedCash
        End Get
        Set(ByVal value As Decimal)
            _depositedCash = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property CashOverShort() As Double
        Get
            Return _cashOverShort
        End Get
        Set(ByVal value As Double)
            _cashOverShort = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region "Constructors"

#Region "Basic"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New( _
        ByVal businessDay As DateTime,  _
        ByVal pettyCash As Decimal,  _
        ByVal nonCashTenders As Double,  _
        ByVal expectedCash As Double,  _
        ByVal depositedCash As Decimal,  _
        ByVal cashOverShort As Double _
    )
        MyBase.New()
        _businessDay = businessDay
        _pettyCash = pettyCash
        _nonCashTenders = nonCashTenders
        _expectedCash = expectedCash
        _depositedCash = depositedCash
        _cashOverShort = cashOverShort
    End Sub

    ''' <summary>
    ''' Reads a DataRow by column name, using the same fallbacks as the reader and dictionary
    ''' constructors: DATETIME_NULL for the day and MinValue for each amount. Unlike the reader
    ''' form, there is nothing here to close.
    ''' </summary>
    Public Sub New( _
        ByVal row As System.Data.DataRow _
    )
        MyBase.New()
        _businessDay = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of System.DateTime)(row, "BusinessDay", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _pettyCash = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of System.Decimal)(row, "PettyCash", System.Decimal.MinValue)
        _nonCashTenders = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of System.Double)(row, "NonCashTenders", System.Double.MinValue)
        _expectedCash = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of System.Double)(row, "ExpectedCash", System.Double.MinValue)
        _depositedCash = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of System.Decimal)(row, "DepositedCash", System.Decimal.MinValue)
        _cashOverShort = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of System.Double)(row, "CashOverShort", System.Double.MinValue)

    End Sub

    ''' <summary>
    ''' Reads only the reader's current row and never advances it. The reader is closed by default,
    ''' so callers that loop must pass False, as the list class does.
    ''' </summary>
    Public Sub New( _
        ByVal reader As System.Data.IDataReader, _
        Optional ByVal closeAfterRead As Boolean = True _
    )
        MyBase.New()
        _businessDay = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.DateTime)(reader, "BusinessDay", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _pettyCash = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.Decimal)(reader, "PettyCash", System.Decimal.MinValue)
        _nonCashTenders = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.Double)(reader, "NonCashTenders", System.Double.MinValue)
        _expectedCash = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.Double)(reader, "ExpectedCash", System.Double.MinValue)
        _depositedCash = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.Decimal)(reader, "DepositedCash", System.Decimal.MinValue)
        _cashOverShort = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of System.Double)(reader, "CashOverShort", System.Double.MinValue)

        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' With no string fields in this class, every fallback here matches the value Empty assigns to
    ''' the same property.
    ''' </summary>
    Public Sub New( _
        ByVal dictionary As System.Collections.IDictionary _
    )
        MyBase.New()
        _businessDay = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "BusinessDay", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _pettyCash = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "PettyCash", System.Decimal.MinValue)
        _nonCashTenders = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.Double)(dictionary, "NonCashTenders", System.Double.MinValue)
        _expectedCash = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.Double)(dictionary, "ExpectedCash", System.Double.MinValue)
        _depositedCash = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "DepositedCash", System.Decimal.MinValue)
        _cashOverShort = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of System.Double)(dictionary, "CashOverShort", System.Double.MinValue)

    End Sub

    ''' <summary>
    ''' Copies through the setters, so _items is cleared on each assignment and rebuilt the next
    ''' time Items is read.
    ''' </summary>
    Public Sub New( _
        ByVal source As WeeklyActivityReportBanking _
    )
        BusinessDay = source.BusinessDay
        PettyCash = source.PettyCash
        NonCashTenders = source.NonCashTenders
        ExpectedCash = source.ExpectedCash
        DepositedCash = source.DepositedCash
        CashOverShort = source.CashOverShort
    End Sub

#End Region

#End Region

#Region "Strongly Typed Fields"

    ''' <summary>
    ''' Excluded from XML serialization; it mirrors the six properties, keyed by their names.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilt only when a setter has cleared it or on first use. A dictionary returned
            ' earlier keeps the values from when it was built.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("BusinessDay", _businessDay)
                _items.Add("PettyCash", _pettyCash)
                _items.Add("NonCashTenders", _nonCashTenders)
                _items.Add("ExpectedCash", _expectedCash)
                _items.Add("DepositedCash", _depositedCash)
                _items.Add("CashOverShort", _cashOverShort)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Shadows the base Empty to return this type. It is built once, with DATETIME_NULL and
    ''' MinValue values, and then shared by every caller, so changing its properties would affect
    ''' every later user of Empty.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Empty() As WeeklyActivityReportBanking
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New WeeklyActivityReportBanking()
                With emptyInstance
                    .BusinessDay = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .PettyCash = Decimal.MinValue
                    .NonCashTenders = Double.MinValue
                    .ExpectedCash = Double.MinValue
                    .DepositedCash = Decimal.MinValue
                    .CashOverShort = Double.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    ''' <summary>
    ''' Backing field for Empty. It is declared after the property, which Visual Basic allows for
    ''' shared fields.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As WeeklyActivityReportBanking

    ''' <summary>
    ''' Returns a new collection on each call, in declaration order. Each name must match a public
    ''' property exactly, or GetProperty returns Nothing for that entry.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim info As New RENVATEC.Utilities.PropertyInfoCollection
        Dim objectType As Type = GetType(WeeklyActivityReportBanking)
        info.Add(objectType.GetProperty("BusinessDay"))
        info.Add(objectType.GetProperty("PettyCash"))
        info.Add(objectType.GetProperty("NonCashTenders"))
        info.Add(objectType.GetProperty("ExpectedCash"))
        info.Add(objectType.GetProperty("DepositedCash"))
        info.Add(objectType.GetProperty("CashOverShort"))
        Return info
    End Function

    ''' <summary>
    ''' Same collection as PropertyInformation; this is what the list's CreateReader passes to the
    ''' data reader wrapper.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class

''' <summary>
''' Typed list of WeeklyActivityReportBanking built from a reader or a DataTable, with conversion,
''' reader-wrapping and copy helpers.
''' </summary>
<System.Serializable()> _
Public Class WeeklyActivityReportBankingList
    Inherits System.Collections.Generic.List(Of WeeklyActivityReportBanking)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Reads the reader to its end; an exhausted reader gives an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()

        Try
            While (reader.Read = True)
                ' False stops the row constructor from closing the reader before the remaining
                ' rows are read.
                MyBase.Add(New WeeklyActivityReportBanking(reader, False))
            End While
        Finally
            ' Runs even if a row fails, and closes the reader only when it is still open and the
            ' caller asked for it to be closed.
            If (reader.IsClosed = False) Then
                If (closeAfterRead = True) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' One record per DataRow, in table order; the table is only read.
    ''' </summary>
    Public Sub New(ByVal table As System.Data.DataTable)
        MyBase.New()

        For Each row As System.Data.DataRow In table.Rows
            MyBase.Add(New WeeklyActivityReportBanking(row))
        Next row
    End Sub

    ''' <summary>
    ''' The returned list holds the same banking objects, so edits made through it affect this
    ''' list's records.
    ''' </summary>
    Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of MxBusinessObject)
        Return New System.Collections.Generic.List(Of MxBusinessObject)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Passes this list with WeeklyActivityReportBanking.ReaderPropertyInformation, which lists the
    ''' six banking properties.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of WeeklyActivityReportBanking)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of WeeklyActivityReportBanking)(Me, WeeklyActivityReportBanking.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Builds new records through the copy constructor, so changing the returned records or the
    ''' list itself leaves this list's records as they were.
    ''' </summary>
    Public Function Copy() As WeeklyActivityReportBankingList
        Dim copyList As New WeeklyActivityReportBankingList
        For Each obj As WeeklyActivityReportBanking In Me
            copyList.Add(New WeeklyActivityReportBanking(obj))
        Next
        Return copyList
    End Function

End Class

#End Region

#End Region

#End Region
