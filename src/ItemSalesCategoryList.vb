' Defines the ItemSalesCategory entity and a list type for it. An entity is filled from a DataRow,
' the current record of an IDataReader, an IDictionary or explicit values. Its setters raise
' change notifications and invalidate a cached name-to-value dictionary that Items rebuilds on
' demand. PropertyInformation lists the twelve properties by reflection, and the list's
' CreateReader hands that set, together with the list itself, to a business-object reader.
' ItemSalesCategoryList builds entities record by record from a reader or table, passing False so
' each entity leaves the shared reader open.
Imports System.Data
Imports System.Data.SqlClient
Imports RENVATEC.Utilities
Imports System.Collections
Imports System.Xml.Serialization

''' <summary>
''' Entity with twelve fields. Int64.MinValue and Int32.MinValue are the numeric fallback values
''' given to the loading helpers and used by Empty, while strings fall back to Nothing or
''' String.Empty depending on the constructor.
''' </summary>
<Serializable()> _
Public Class ItemSalesCategory
    Inherits Brinofen.Common.Domain.EntityBase

#Region " Private Variables "

    Private _itemSalesCategoryID As Int64
    Private _posDepartmentCode As String
    Private _itemSalesCategory As String
    Private _description As String
    Private _applyGST As Int32
    Private _performSummary As Int32
    Private _summaryID As Int64
    Private _sortCode As Int32
    Private _status As Int32
    Private _itemSalesReportCategory As String
    Private _kPICategoryID As Int64
    Private _salesItemDeptID As Int64
    ''' <summary>
    ''' Lazily built snapshot returned by Items, which every property setter sets to Nothing so it
    ''' is rebuilt from the fields on the next read. Constructors write the fields directly and
    ''' leave it untouched, which is harmless because it starts as Nothing.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)
#End Region


#Region " Public Properties "

    Public Overridable Property ItemSalesCategoryID() As Int64
        Get
            Return _itemSalesCategoryID
        End Get
        Set(ByVal value As Int64)
            ' PropertyChanged is raised only when the value actually differs, so setting the same
            ' value again sends no notification.
            ' The cached Items snapshot is cleared on every set, even an unchanged one, so the
            ' next Items read rebuilds it from the current fields.
            _items = Nothing
            If _itemSalesCategoryID <> value Then
                _itemSalesCategoryID = value
                OnPropertyChanged("ItemSalesCategoryID")
            End If
        End Set
    End Property

    Public Overridable Property PosDepartmentCode() As String
        Get
            Return _posDepartmentCode
        End Get
        Set(ByVal value As String)
            _items = Nothing
            ' VB's string <> treats Nothing and an empty string as equal, so switching between
            ' those two values leaves the field as it was and raises no PropertyChanged. The same
            ' holds for every string setter in this class.
            If _posDepartmentCode <> value Then
                _posDepartmentCode = value
                OnPropertyChanged("PosDepartmentCode")
            End If
        End Set
    End Property

    Public Overridable Property ItemSalesCategory() As String
        Get
            Return _itemSalesCategory
        End Get
        Set(ByVal value As String)
            _items = Nothing
            If _itemSalesCategory <> value Then
                _itemSalesCategory = value
                OnPropertyChanged("ItemSalesCategory")
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _items = Nothing
            If _description <> value Then
                _description = value
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property ApplyGST() As Int32
        Get
            Return _applyGST
        End Get
        Set(ByVal value As Int32)
            _items = Nothing
            If _applyGST <> value Then
                _applyGST = value
                OnPropertyChanged("ApplyGST")
            End If
        End Set
    End Property

    Public Overridable Property PerformSummary() As Int32
        Get
            Return _performSummary
        End Get
        Set(ByVal value As Int32)
            _items = Nothing
            If _performSummary <> value Then
                _performSummary = value
                OnPropertyChanged("PerformSummary")
            End If
        End Set
    End Property

    Public Overridable Property SummaryID() As Int64
        Get
            Return _summaryID
        End Get
        Set(ByVal value As Int64)
            _items = Nothing
            If _summaryID <> value Then
                _summaryID = value
                OnPropertyChanged("SummaryID")
            End If
        End Set
    End Property

    Public Overridable Property SortCode() As Int32
        Get
            Return _sortCode
        End Get
        Set(ByVal value As Int32)
            _items = Nothing
            If _sortCode <> value Then
                _sortCode = value
                OnPropertyChanged("SortCode")
            End If
        End Set
    End Property

    Public Overridable Property Status() As Int32
        Get
            Return _status
        End Get
        Set(ByVal value As Int32)
            _items = Nothing
            If _status <> value Then
                _status = value
                OnPropertyChanged("Status")
            End If
        End Set
    End Property

    Public Overridable Property ItemSalesReportCategory() As String
        Get
            Return _itemSalesReportCategory
        End Get
        Set(ByVal value As String)
            _items = Nothing
            If _itemSalesReportCategory <> value Then
                _itemSalesReportCategory = value
                OnPropertyChanged("ItemSalesReportCategory")
            End If
        End Set
    End Property

    Public Overridable Property KPICategoryID() As Int64
        Get
            Return _kPICategoryID
        End Get
        Set(ByVal value As Int64)
            _items = Nothing
            If _kPICategoryID <> value Then
                _kPICategoryID = value
                OnPropertyChanged("KPICategoryID")
            End If
        End Set
    End Property

    Public Overridable Property SalesItemDeptID() As Int64
        Get
            Return _salesItemDeptID
        End Get
        Set(ByVal value As Int64)
            _items = Nothing
            If _salesItemDeptID <> value Then
                _salesItemDeptID = value
                OnPropertyChanged("SalesItemDeptID")
            End If
        End Set
    End Property

#End Region


#Region " Constructors "

    ''' <summary>
    ''' Leaves every numeric field at 0 and every string at Nothing, which differs from the MinValue
    ''' markers used by Empty and the loading constructors. A check against those markers will not
    ''' recognise an instance built this way as unset.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Assigns fields directly, bypassing the setters, so no PropertyChanged is raised and the
    ''' values are stored exactly as given, including Nothing strings.
    ''' </summary>
    Public Sub New(ByVal itemSalesCategoryID As Int64, ByVal posDepartmentCode As String, ByVal itemSalesCategory As String, _
            ByVal description As String, ByVal applyGST As Int32, ByVal performSummary As Int32, ByVal summaryID As Int64, _
            ByVal sortCode As Int32, ByVal status As Int32, ByVal itemSalesReportCategory As String, _
            ByVal kPICategoryID As Int64, ByVal salesItemDeptID As Int64)
        _itemSalesCategoryID = itemSalesCategoryID
        _posDepartmentCode = posDepartmentCode
        _itemSalesCategory = itemSalesCategory
        _description = description
        _applyGST = applyGST
        _performSummary = performSummary
        _summaryID = summaryID
        _sortCode = sortCode
        _status = status
        _itemSalesReportCategory = itemSalesReportCategory
        _kPICategoryID = kPICategoryID
        _salesItemDeptID = salesItemDeptID
    End Sub

    ''' <summary>
    ''' Reads each column by name through MxDataUtility, passing MinValue for numbers and Nothing
    ''' for strings as the fallback argument. The column names are the same strings that Items and
    ''' PropertyInformation use as keys and property names.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        _itemSalesCategoryID = MxDataUtility.TryGetValueFromRow(Of Int64)(row, "ItemSalesCategoryID", Int64.MinValue)
        _posDepartmentCode = MxDataUtility.TryGetValueFromRow(Of String)(row, "PosDepartmentCode", Nothing)
        _itemSalesCategory = MxDataUtility.TryGetValueFromRow(Of String)(row, "ItemSalesCategory", Nothing)
        _description = MxDataUtility.TryGetValueFromRow(Of String)(row, "Description", Nothing)
        _applyGST = MxDataUtility.TryGetValueFromRow(Of Int32)(row, "ApplyGST", Int32.MinValue)
        _performSummary = MxDataUtility.TryGetValueFromRow(Of Int32)(row, "PerformSummary", Int32.MinValue)
        _summaryID = MxDataUtility.TryGetValueFromRow(Of Int64)(row, "SummaryID", Int64.MinValue)
        _sortCode = MxDataUtility.TryGetValueFromRow(Of Int32)(row, "SortCode", Int32.MinValue)
        _status = MxDataUtility.TryGetValueFromRow(Of Int32)(row, "Status", Int32.MinValue)
        _itemSalesReportCategory = MxDataUtility.TryGetValueFromRow(Of String)(row, "ItemSalesReportCategory", Nothing)
        _kPICategoryID = MxDataUtility.TryGetValueFromRow(Of Int64)(row, "KPICategoryID", Int64.MinValue)
        _salesItemDeptID = MxDataUtility.TryGetValueFromRow(Of Int64)(row, "SalesItemDeptID", Int64.MinValue)
    End Sub

    ''' <summary>
    ''' Reads only the reader's current record and never calls Read, so the caller must have
    ''' advanced the reader first. With the default closeAfterRead of True the reader is closed
    ''' after this one record, which is why ItemSalesCategoryList passes False inside its loop.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _itemSalesCategoryID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "ItemSalesCategoryID", Int64.MinValue)
        _posDepartmentCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "PosDepartmentCode", Nothing)
        _itemSalesCategory = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemSalesCategory", Nothing)
        _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _applyGST = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "ApplyGST", Int32.MinValue)
        _performSummary = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "PerformSummary", Int32.MinValue)
        _summaryID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "SummaryID", Int64.MinValue)
        _sortCode = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "SortCode", Int32.MinValue)
        _status = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "Status", Int32.MinValue)
        _itemSalesReportCategory = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemSalesReportCategory", Nothing)
        _kPICategoryID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "KPICategoryID", Int64.MinValue)
        _salesItemDeptID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "SalesItemDeptID", Int64.MinValue)
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Unlike the row and reader constructors, the fallback for string keys here is String.Empty
    ''' instead of Nothing. A dictionary-built instance can therefore hold empty strings where a
    ''' row-built one would hold Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _itemSalesCategoryID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "ItemSalesCategoryID", Int64.MinValue)
        _posDepartmentCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "PosDepartmentCode", String.Empty)
        _itemSalesCategory = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemSalesCategory", String.Empty)
        _description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _applyGST = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "ApplyGST", Int32.MinValue)
        _performSummary = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "PerformSummary", Int32.MinValue)
        _summaryID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "SummaryID", Int64.MinValue)
        _sortCode = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "SortCode", Int32.MinValue)
        _status = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "Status", Int32.MinValue)
        _itemSalesReportCategory = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemSalesReportCategory", String.Empty)
        _kPICategoryID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "KPICategoryID", Int64.MinValue)
        _salesItemDeptID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "SalesItemDeptID", Int64.MinValue)
    End Sub

#End Region


#Region " Public Methods "

    ''' <summary>
    ''' XmlIgnore keeps this derived dictionary out of XML serialization. It is built once from the
    ''' fields, keyed by property name in declaration order, and the same instance is returned until
    ''' a setter clears it. A caller that modifies the returned dictionary changes that cached copy
    ''' but not the fields.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                _items.Add("ItemSalesCategoryID", _itemSalesCategoryID)
                _items.Add("PosDepartmentCode", _posDepartmentCode)
                _items.Add("ItemSalesCategory", _itemSalesCategory)
                _items.Add("Description", _description)
                _items.Add("ApplyGST", _applyGST)
                _items.Add("PerformSummary", _performSummary)
                _items.Add("SummaryID", _summaryID)
                _items.Add("SortCode", _sortCode)
                _items.Add("Status", _status)
                _items.Add("ItemSalesReportCategory", _itemSalesReportCategory)
                _items.Add("KPICategoryID", _kPICategoryID)
                _items.Add("SalesItemDeptID", _salesItemDeptID)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Shared across all callers and created on the first read of Empty.
    ''' </summary>
    Private Shared _empty As ItemSalesCategory
    ''' <summary>
    ''' Because one shared instance is returned, setting a property on it changes what every later
    ''' caller of Empty sees.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ItemSalesCategory
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ItemSalesCategory
                With emptyInstance
                    .ItemSalesCategoryID = Int64.MinValue
                    ' On a fresh instance the strings are Nothing, and VB compares Nothing equal
                    ' to String.Empty. These assignments, and the one for ItemSalesReportCategory,
                    ' therefore fail the setter's inequality check and the fields stay Nothing.
                    ' The numeric assignments do change 0 to MinValue, and each raises
                    ' PropertyChanged.
                    .PosDepartmentCode = String.Empty
                    .ItemSalesCategory = String.Empty
                    .Description = String.Empty
                    .ApplyGST = Int32.MinValue
                    .PerformSummary = Int32.MinValue
                    .SummaryID = Int64.MinValue
                    .SortCode = Int32.MinValue
                    .Status = Int32.MinValue
                    .ItemSalesReportCategory = String.Empty
                    .KPICategoryID = Int64.MinValue
                    .SalesItemDeptID = Int64.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property


    ''' <summary>
    ''' Shadows the base member and builds a new collection on every call, looking up each property
    ''' by name through reflection. GetProperty returns Nothing for a name that does not exist, so a
    ''' renamed property would add Nothing here unless this string changes too. The order matches
    ''' Items.
    ''' </summary>
    Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
        Dim ret As New PropertyInfoCollection
        Dim objectType As System.Type = GetType(ItemSalesCategory)
        ret.Add(objectType.GetProperty("ItemSalesCategoryID"))
        ret.Add(objectType.GetProperty("PosDepartmentCode"))
        ret.Add(objectType.GetProperty("ItemSalesCategory"))
        ret.Add(objectType.GetProperty("Description"))
        ret.Add(objectType.GetProperty("ApplyGST"))
        ret.Add(objectType.GetProperty("PerformSummary"))
        ret.Add(objectType.GetProperty("SummaryID"))
        ret.Add(objectType.GetProperty("SortCode"))
        ret.Add(objectType.GetProperty("Status"))
        ret.Add(objectType.GetProperty("ItemSalesReportCategory"))
        ret.Add(objectType.GetProperty("KPICategoryID"))
        ret.Add(objectType.GetProperty("SalesItemDeptID"))
        Return ret
    End Function

    ''' <summary>
    ''' Returns the same twelve properties as PropertyInformation, as a fresh collection. The list's
    ''' CreateReader passes this set on to the business-object reader.
    ''' </summary>
    Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class

''' <summary>
''' Serializable list that fills itself from a data reader or a DataTable. It can hand its items
''' back as a base-entity list or as a reader over its own items.
''' </summary>
<Serializable()> _
Public Class ItemSalesCategoryList
    Inherits List(Of ItemSalesCategory)


#Region " Constructors "

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Each record is built with closeAfterRead False so the entity constructor leaves the shared
    ''' reader open for the next Read. The Finally block runs even if an entity constructor throws,
    ''' closing the reader when closeAfterRead is True. With False the caller keeps ownership and
    ''' must close it. An empty result set leaves the list empty.
    ''' </summary>
    Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        'Loops through every record to add each itemSalesCategory into the list
        Try
            While reader.Read
                Dim itemSalesCategory As New ItemSalesCategory(reader, False)
                Me.Add(itemSalesCategory)
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds one entity per DataRow in table order, and an empty table gives an empty list. No
    ''' reader is involved, so nothing is closed here.
    ''' </summary>
    Sub New(ByVal table As DataTable)
        'Loops through every dataRow to add each itemSalesCategory into the list
        For Each row As DataRow In table.Rows
            Dim itemSalesCategory As New ItemSalesCategory(row)
            Me.Add(itemSalesCategory)
        Next
    End Sub

#End Region


#Region " Public Methods "

    ''' <summary>
    ''' Copies the element references into a new List of the base type. Adding or removing items
    ''' there leaves this list unchanged, while edits to the entities themselves are shared.
    ''' </summary>
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Pairs this list with the property set from ReaderPropertyInformation: the same twelve
    ''' properties, in the same order as the keys of Items.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of ItemSalesCategory)
        Return New MxBusinessObjectDataReader(Of ItemSalesCategory)(Me, ItemSalesCategory.ReaderPropertyInformation)
    End Function

#End Region

End Class
