' MPCSalesItem holds one sales item's ID, item code, sales unit, description, bin flag and sort
' order, filled from explicit values, from the current row of a data reader, or from a dictionary.
' Each property setter stores the new value and discards the cached Items dictionary, so the next
' read of Items rebuilds it from the current fields. MPCSalesItemList builds one item per reader
' row, passing closeAfterRead as False so that the list, not each item, decides when the reader is
' closed. CreateReader wraps a list as a data reader whose columns are the properties named in
' PropertyInformation, in that order. Empty lazily builds one shared instance filled with sentinel
' values.
Option Explicit On
Option Strict On

Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Repositories
Imports Brinofen.Common.Repositories.Interfaces
Imports System.Collections.Generic
Imports RENVATEC.Utilities

''************************************************************************************************* 
''' <summary>
''' Class MPCSalesItem
''' </summary>
''************************************************************************************************* 
<Serializable()> _
Public Class MPCSalesItem
    Inherits MxBusinessObject

#Region " Member Variables "

    ''' <summary>
    ''' The backing fields are hidden from the debugger so that only the public properties appear
    ''' when an instance is inspected.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesItemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _binFlag As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sortOrder As Integer

#End Region

#Region " Constructor(s) "

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.MPCSalesItem class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New()
        ' The fields keep their type defaults: 0 for the ID and sort order, Nothing for the
        ' strings, False for the flag. These differ from the MinValue sentinels that the reader
        ' and dictionary constructors and Empty use.
        MyBase.New()
    End Sub

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.MPCSalesItem class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="salesItemID">Long: Initial value for the SalesItemID property.</param>
    ''' <param name="itemCode">String: Initial value for the ItemCode property.</param>
    ''' <param name="salesUnit">String: Initial value for the SalesUnit property.</param>
    ''' <param name="description">String: Initial value for the Description property.</param>
    ''' <param name="binFlag">Boolean: Initial value for the BinFlag property.</param>
    ''' <param name="sortOrder">Integer: Initial value for the SortOrder property.</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal salesItemID As Long, ByVal itemCode As String, ByVal salesUnit As String, ByVal description As String, ByVal binFlag As Boolean, ByVal sortOrder As Integer)
        ' The fields are written directly, bypassing the setters; this is harmless because _items
        ' cannot yet have been built.
        MyBase.New()
        Me._salesItemID = salesItemID
        Me._itemCode = itemCode
        Me._salesUnit = salesUnit
        Me._description = description
        Me._binFlag = binFlag
        Me._sortOrder = sortOrder
    End Sub

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.MPCSalesItem class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="reader">IDataReader: Data reader object to load from.</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Reads only the row the reader is already positioned on, so the caller must have called
        ' Read first. With the default closeAfterRead of True the reader is closed afterwards, so
        ' a single-item load ends any further rows.
        MyBase.New()
        ' Each field gets the value of the matching column, with the third argument passed as the
        ' default; for example, a missing SalesItemID column gives Long.MinValue here.
        _salesItemID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "SalesItemID", Long.MinValue)
        ' Strings default to Nothing on this path, while the dictionary constructor defaults them
        ' to String.Empty, so the two load paths can disagree on absent text.
        _itemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _salesUnit = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesUnit", Nothing)
        _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _binFlag = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "BinFlag", False)
        _sortOrder = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "SortOrder", Integer.MinValue)
        ' Closing is skipped when the list constructor passes False, because it still needs the
        ' reader for the remaining rows.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.MPCSalesItem class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="dictionary">IDictionary: Collection of key-value pairs used to load the object.</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal dictionary As IDictionary)
        ' Same defaults as the reader path, except that strings fall back to String.Empty; nothing
        ' is closed or disposed here.
        MyBase.New()
        _salesItemID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemID", Long.MinValue)
        _itemCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        _salesUnit = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SalesUnit", String.Empty)
        _description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _binFlag = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "BinFlag", False)
        _sortOrder = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "SortOrder", Integer.MinValue)
    End Sub

#End Region

#Region " Public Properties "

    ''*************************************************************************************************
    ''' <summary>
    ''' Gets or sets the SalesItemID.
    ''' </summary>
    ''*************************************************************************************************
    Public Overridable Property SalesItemID() As Long
        Get
            Return _salesItemID
        End Get
        Set(ByVal value As Long)
            ' The value is stored without comparing it to the old one and without any change
            ' notification, and the cache is dropped even when the value is unchanged.
            _salesItemID = value
            ' Clearing the cache makes the next Items read rebuild it; without this, Items would
            ' keep returning the old value. The other five setters follow the same pattern.
            _items = Nothing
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
            _itemCode = value
            _items = Nothing
        End Set
    End Property

    ''*************************************************************************************************
    ''' <summary>
    ''' Gets or sets the SalesUnit.
    ''' </summary>
    ''*************************************************************************************************
    Public Overridable Property SalesUnit() As String
        Get
            Return _salesUnit
        End Get
        Set(ByVal value As String)
            _salesUnit = value
            _items = Nothing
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
            _description = value
            _items = Nothing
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
            _binFlag = value
            _items = Nothing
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
            _sortOrder = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " IDictionaryItems Interface(s) "

    ''' <summary>
    ''' Lazily built snapshot of the fields, keyed by property name; it is Nothing whenever a setter
    ''' has run since the last build.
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
            ' The dictionary is built only on first use after creation or after a setter cleared
            ' it; later reads return the same object.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Keys match the property names exactly, and the values are copies of the fields
                ' at build time, so direct field writes made after this point would not show up.
                _items.Add("SalesItemID", _salesItemID)
                _items.Add("ItemCode", _itemCode)
                _items.Add("SalesUnit", _salesUnit)
                _items.Add("Description", _description)
                _items.Add("BinFlag", _binFlag)
                _items.Add("SortOrder", _sortOrder)
            End If
            ' The cached dictionary itself is returned, so a caller that edits it changes what
            ' later callers see until a setter clears it.
            Return _items
        End Get
    End Property

#End Region

#Region " Debug "

    ''' <summary>
    ''' Shared by every caller in the application domain; it is created on the first read of Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As MPCSalesItem

    ''*************************************************************************************************
    ''' <summary>
    ''' Gets an empty instance of the MPCSalesItem class.
    ''' </summary>
    ''*************************************************************************************************
    Public Shared ReadOnly Property Empty() As MPCSalesItem
        Get
            ' Once built, the same object is returned on every call, so any change made to it
            ' through its setters is seen by all users of Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New MPCSalesItem
                With emptyInstance
                    ' Values go through the setters, and each one clears _items, which is still
                    ' Nothing at this point. The MinValue sentinels mark "no value" for the
                    ' numeric fields, matching the reader and dictionary defaults.
                    .SalesItemID = Long.MinValue
                    .ItemCode = String.Empty
                    .SalesUnit = String.Empty
                    .Description = String.Empty
                    .BinFlag = False
                    .SortOrder = Integer.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " PropertyInformation "

    ''' <summary>
    ''' The order in which properties are added sets the column order of the reader made by
    ''' MPCSalesItemList.CreateReader.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim list As New PropertyInfoCollection
        Dim itemType As Type = GetType(MPCSalesItem)
        ' GetProperty looks the property up by its name string, so renaming a property without
        ' changing this string adds Nothing to the list.
        list.Add(itemType.GetProperty("SalesItemID"))
        list.Add(itemType.GetProperty("ItemCode"))
        list.Add(itemType.GetProperty("SalesUnit"))
        list.Add(itemType.GetProperty("Description"))
        list.Add(itemType.GetProperty("BinFlag"))
        list.Add(itemType.GetProperty("SortOrder"))
        Return list
    End Function

    ''' <summary>
    ''' The reader shape is the full property set; keeping this as a separate method allows the
    ''' reader columns to differ from PropertyInformation without changing callers.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class

''************************************************************************************************* 
''' <summary>
''' Class MPCSalesItemList
''' </summary>
''************************************************************************************************* 
<Serializable()> _
Public Class MPCSalesItemList
    Inherits List(Of MPCSalesItem)

#Region " Constructor(s) "

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.MPCSalesItemList class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New()
        ' An empty list; items are added through the inherited List members.
        MyBase.New()
    End Sub

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.MPCSalesItemList class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="reader">IDataReader: The first result set of the reader is returned as a list of MPCSalesItem</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Try/Finally makes sure the reader is still closed if an item constructor throws partway
        ' through the rows.
        Try
            ' Each Read advances to the next row, and the loop stops when the first result set is
            ' exhausted; an empty result set gives an empty list.
            Do While reader.Read
                ' Passing False stops each item from closing the shared reader after its own row,
                ' which would end the loop after one row.
                MyBase.Add(New MPCSalesItem(reader, False))
            Loop
        Finally
            ' The reader is closed only when closeAfterRead is True and it is still open, so a
            ' caller passing False keeps the reader open and must close it.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' ToArray copies the item references into a new list typed as the base class, so adding or
        ' removing entries there does not change this list, although the items themselves are
        ' shared.
        Return New List(Of MxBusinessObject)(MyBase.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of MPCSalesItem)
        ' The returned reader walks this list's items directly, using the six properties from
        ' ReaderPropertyInformation as its columns.
        Return New MxBusinessObjectDataReader(Of MPCSalesItem)(Me, MPCSalesItem.ReaderPropertyInformation)
    End Function

End Class
