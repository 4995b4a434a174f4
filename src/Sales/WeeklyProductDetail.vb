' Holds one week of figures for one product category as an EntityBase, which can be filled from a
' DataRow, from an IDictionary or from explicit arguments, plus a list type that builds itself
' from a DataTable. The constructors write fields directly. After construction, each property
' setter compares the old and new value, stores a differing value, clears the cached Items
' dictionary and calls OnPropertyChanged. Items, PropertyInformation and both keyed constructors
' use the same ten names, so a renamed property must be changed in all of them.
' WeeklyProductDetailList turns rows into entities and hands them on as a base-type list or as a
' reader described by ReaderPropertyInformation.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.ComponentModel
Imports System.Data.Common
Imports System.Xml.Serialization
Imports Brinofen.Common.Correction
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Extensions
Imports Brinofen.Common
Imports Brinofen.Common.Data
Imports Brinofen.Common.Data.SqlDataHelper
Imports RENVATEC.Utilities
Imports MxConstants = RENVATEC.Utilities.MxConstants

Namespace Sales

#Region "WeeklyProductDetail class"

    ''' <summary>
    ''' One product category's figures for one week. Every property setter drops the cached Items
    ''' dictionary and raises PropertyChanged only when the new value differs.
    ''' </summary>
    <Serializable()> _
    Public Class WeeklyProductDetail
        Inherits EntityBase


#Region "Constructors"

        ''' <summary>
        ''' Leaves every field at its declared initializer: numeric fields 0, SortOrder 99, both
        ''' strings Nothing and both dates at the DateTime default, with no assignment of
        ''' MxConstants.DATETIME_NULL.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Assigns fields directly, so no setter runs: no value is compared, no notification is
        ''' raised and uPT and salesMixPercentage are stored exactly as given.
        ''' </summary>
        Public Sub New(ByVal weekEnding As DateTime, ByVal netItemSales As Int32, ByVal grossItemSales As Int32, ByVal salesItemQuantity As Int32, ByVal uPT As Double, ByVal category As String, ByVal entityName As String, ByVal sortOrder As Int32, ByVal salesMixPercentage As Double, ByVal weekEndDate As DateTime)
            _weekEnding = weekEnding
            _netItemSales = netItemSales
            _grossItemSales = grossItemSales
            _salesItemQuantity = salesItemQuantity
            _uPT = uPT
            _category = category
            _entityName = entityName
            _sortOrder = sortOrder
            _salesMixPercentage = salesMixPercentage
            _weekEndDate = weekEndDate
        End Sub

        ''' <summary>
        ''' Reads each column by name through DataHelper, with the third argument as the fallback
        ''' value. SortOrder's fallback of 99 matches its field initializer and Empty. The fallback
        ''' for Category and EntityName is Nothing here, while the dictionary constructor and Empty
        ''' use String.Empty, so code comparing those strings must allow for both.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            _weekEnding = DataHelper.TryGetValueFromRow(Of DateTime)(row, "WeekEnding", MxConstants.DATETIME_NULL)
            _netItemSales = DataHelper.TryGetValueFromRow(Of Int32)(row, "NetItemSales", 0)
            _grossItemSales = DataHelper.TryGetValueFromRow(Of Int32)(row, "GrossItemSales", 0)
            _salesItemQuantity = DataHelper.TryGetValueFromRow(Of Int32)(row, "SalesItemQuantity", 0)
            _uPT = DataHelper.TryGetValueFromRow(Of Double)(row, "UPT", 0)
            _category = DataHelper.TryGetValueFromRow(Of String)(row, "Category", Nothing)
            _entityName = DataHelper.TryGetValueFromRow(Of String)(row, "EntityName", Nothing)
            _sortOrder = DataHelper.TryGetValueFromRow(Of Int32)(row, "SortOrder", 99)
            _salesMixPercentage = DataHelper.TryGetValueFromRow(Of Double)(row, "SalesMixPercentage", 0)
            _weekEndDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "WeekEndDate", MxConstants.DATETIME_NULL)
        End Sub

        ''' <summary>
        ''' Uses the same keys and fallbacks as the DataRow constructor, except that the two strings
        ''' fall back to String.Empty. The keys match those Items writes, so an Items dictionary
        ''' from another instance carries every name looked up here.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _weekEnding = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "WeekEnding", MxConstants.DATETIME_NULL)
            _netItemSales = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "NetItemSales", 0)
            _grossItemSales = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "GrossItemSales", 0)
            _salesItemQuantity = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "SalesItemQuantity", 0)
            _uPT = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "UPT", 0)
            _category = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Category", String.Empty)
            _entityName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EntityName", String.Empty)
            _sortOrder = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "SortOrder", 99)
            _salesMixPercentage = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SalesMixPercentage", 0)
            _weekEndDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "WeekEndDate", MxConstants.DATETIME_NULL)
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Lazily built snapshot of the ten fields keyed by property name; Nothing means it is
        ''' rebuilt on the next read, and every setter resets it to Nothing when a value actually
        ''' changes.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' The same dictionary is returned on each read until a setter clears it.
                ' Value-type fields are boxed copies, so a dictionary fetched before a later
                ' setter call still holds the old numbers; read Items again after changing a
                ' property.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("WeekEnding", _weekEnding)
                    _items.Add("NetItemSales", _netItemSales)
                    _items.Add("GrossItemSales", _grossItemSales)
                    _items.Add("SalesItemQuantity", _salesItemQuantity)
                    _items.Add("UPT", _uPT)
                    _items.Add("Category", _category)
                    _items.Add("EntityName", _entityName)
                    _items.Add("SortOrder", _sortOrder)
                    _items.Add("SalesMixPercentage", _salesMixPercentage)
                    _items.Add("WeekEndDate", _weekEndDate)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' One instance shared by every caller, created on the first read of Empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As WeeklyProductDetail
        Public Shared ReadOnly Property Empty() As WeeklyProductDetail
            Get
                ' Filled through the setters rather than the fields. On a fresh instance the
                ' numeric assignments equal the initializers and are skipped, while Category and
                ' EntityName go from Nothing to String.Empty and do notify. Every caller receives
                ' this same object, so setting a property on it changes what later readers of
                ' Empty see.
                If _empty Is Nothing Then
                    Dim emptyInstance As New WeeklyProductDetail()
                    With emptyInstance
                        .WeekEnding = MxConstants.DATETIME_NULL
                        .NetItemSales = 0
                        .GrossItemSales = 0
                        .SalesItemQuantity = 0
                        .UPT = 0
                        .Category = String.Empty
                        .EntityName = String.Empty
                        .SortOrder = 99
                        .SalesMixPercentage = 0
                        .WeekEndDate = MxConstants.DATETIME_NULL
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _weekEnding As DateTime
        Public Overridable Property WeekEnding() As DateTime
            Get
                Return _weekEnding
            End Get
            Set(ByVal value As DateTime)
                ' CObj boxes a value type and a boxed value is never Nothing, so the Nothing tests
                ' are always false and the condition reduces to Not _weekEnding.Equals(value).
                ' DateTime.Equals compares ticks and ignores Kind, so assigning the same instant
                ' with a different Kind raises nothing.
                If CObj(_weekEnding) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not _weekEnding.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_weekEnding) IsNot Nothing) Then
                    _weekEnding = value
                    ' Cleared before the event so the next Items read reflects the new value.
                    _items = Nothing
                    OnPropertyChanged("WeekEnding")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _netItemSales As Int32 = 0
        Public Overridable Property NetItemSales() As Int32
            Get
                Return _netItemSales
            End Get
            Set(ByVal value As Int32)
                ' Reduces to an Int32 equality test: with 120 stored, setting 120 does nothing,
                ' while setting 121 stores it, drops _items and notifies.
                If CObj(_netItemSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not _netItemSales.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_netItemSales) IsNot Nothing) Then
                    _netItemSales = value
                    _items = Nothing
                    OnPropertyChanged("NetItemSales")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _grossItemSales As Int32 = 0
        Public Overridable Property GrossItemSales() As Int32
            Get
                Return _grossItemSales
            End Get
            Set(ByVal value As Int32)
                If CObj(_grossItemSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not _grossItemSales.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_grossItemSales) IsNot Nothing) Then
                    _grossItemSales = value
                    _items = Nothing
                    OnPropertyChanged("GrossItemSales")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesItemQuantity As Int32 = 0
        Public Overridable Property SalesItemQuantity() As Int32
            Get
                Return _salesItemQuantity
            End Get
            Set(ByVal value As Int32)
                If CObj(_salesItemQuantity) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not _salesItemQuantity.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_salesItemQuantity) IsNot Nothing) Then
                    _salesItemQuantity = value
                    _items = Nothing
                    OnPropertyChanged("SalesItemQuantity")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _uPT As Double = 0
        Public Overridable Property UPT() As Double
            Get
                Return _uPT
            End Get
            Set(ByVal value As Double)
                ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so storing
                ' NaN twice, or switching between the two zeros, raises no notification.
                If CObj(_uPT) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not _uPT.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_uPT) IsNot Nothing) Then
                    _uPT = value
                    _items = Nothing
                    OnPropertyChanged("UPT")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _category As String
        Public Overridable Property Category() As String
            Get
                Return _category
            End Get
            Set(ByVal value As String)
                ' For strings the three-way null test is real: Nothing to text, text to different
                ' text, and text to Nothing each count as a change. Short-circuiting means Equals
                ' is never called on a Nothing _category. The comparison is ordinal and
                ' case-sensitive, so "Food" replacing "food" notifies, and Nothing and
                ' String.Empty differ.
                If _category Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso (Not _category.Equals(value)) OrElse value Is Nothing AndAlso _category IsNot Nothing) Then
                    _category = value
                    _items = Nothing
                    OnPropertyChanged("Category")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityName As String
        Public Overridable Property EntityName() As String
            Get
                Return _entityName
            End Get
            Set(ByVal value As String)
                ' Same null-aware, ordinal comparison as Category.
                If _entityName Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso (Not _entityName.Equals(value)) OrElse value Is Nothing AndAlso _entityName IsNot Nothing) Then
                    _entityName = value
                    _items = Nothing
                    OnPropertyChanged("EntityName")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _sortOrder As Int32 = 99
        Public Overridable Property SortOrder() As Int32
            Get
                Return _sortOrder
            End Get
            Set(ByVal value As Int32)
                ' Int32 equality only; the field starts at 99, the same number both constructors
                ' and Empty fall back to, so assigning 99 to a fresh instance raises nothing.
                If CObj(_sortOrder) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not _sortOrder.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_sortOrder) IsNot Nothing) Then
                    _sortOrder = value
                    _items = Nothing
                    OnPropertyChanged("SortOrder")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesMixPercentage As Double = 0
        Public Overridable Property SalesMixPercentage() As Double
            Get
                Return _salesMixPercentage
            End Get
            Set(ByVal value As Double)
                ' Compared like UPT and stored with no range check, so whatever percentage scale
                ' the source used passes through unchanged.
                If CObj(_salesMixPercentage) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not _salesMixPercentage.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_salesMixPercentage) IsNot Nothing) Then
                    _salesMixPercentage = value
                    _items = Nothing
                    OnPropertyChanged("SalesMixPercentage")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _weekEndDate As DateTime
        Public Overridable Property WeekEndDate() As DateTime
            Get
                Return _weekEndDate
            End Get
            Set(ByVal value As DateTime)
                ' Compared by ticks like WeekEnding; the two date fields are independent and
                ' neither setter touches the other.
                If CObj(_weekEndDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not _weekEndDate.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_weekEndDate) IsNot Nothing) Then
                    _weekEndDate = value
                    _items = Nothing
                    OnPropertyChanged("WeekEndDate")
                End If
            End Set
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Looks up each public property by name through reflection into a new collection on every
        ''' call. Type.GetProperty returns Nothing for a name with no match, so a property rename
        ''' must also change its string here. The order of the Add calls is the order consumers of
        ''' the collection see.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim columns As New PropertyInfoCollection
            Dim t As Type = GetType(WeeklyProductDetail)
            columns.Add(t.GetProperty("WeekEnding"))
            columns.Add(t.GetProperty("NetItemSales"))
            columns.Add(t.GetProperty("GrossItemSales"))
            columns.Add(t.GetProperty("SalesItemQuantity"))
            columns.Add(t.GetProperty("UPT"))
            columns.Add(t.GetProperty("Category"))
            columns.Add(t.GetProperty("EntityName"))
            columns.Add(t.GetProperty("SortOrder"))
            columns.Add(t.GetProperty("SalesMixPercentage"))
            columns.Add(t.GetProperty("WeekEndDate"))
            Return columns
        End Function

        ''' <summary>
        ''' Forwards to PropertyInformation, so the reader from WeeklyProductDetailList.CreateReader
        ''' describes the same ten properties in the same order.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return WeeklyProductDetail.PropertyInformation()
        End Function

#End Region

    End Class

#End Region

#Region "WeeklyProductDetailList class"

    ''' <summary>
    ''' WeeklyProductDetailList collection class.
    ''' </summary>
    ''' <remarks>Inherits from List(Of WeeklyProductDetail)</remarks>
    <Serializable()> _
    Public Class WeeklyProductDetailList
        Inherits List(Of WeeklyProductDetail)

#Region "Constructors"

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Copies the items of collection into the new list; a Nothing collection makes the List
        ''' constructor throw.
        ''' </summary>
        Public Sub New(ByVal collection As IEnumerable(Of WeeklyProductDetail))
            MyBase.New(collection)
        End Sub

        ''' <summary>
        ''' Builds one entity per row, in table order, through the DataRow constructor; an empty
        ''' table gives an empty list, and a Nothing table throws at table.Rows.
        ''' </summary>
        Public Sub New(ByVal table As DataTable)
            For Each row As DataRow In table.Rows
                Me.Add(New WeeklyProductDetail(row))
            Next
        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' ToArray gives a WeeklyProductDetail array, which converts to EntityBase() by array
        ''' covariance and seeds a separate list. Adding to or removing from the result leaves this
        ''' list unchanged, while edits to an entity show in both lists.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            Dim list As New List(Of EntityBase)(Me.ToArray)
            Return list
        End Function

        ''' <summary>
        ''' Pairs this list with the description from ReaderPropertyInformation, so the reader
        ''' exposes the ten properties in PropertyInformation's order.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of WeeklyProductDetail)
            Return New MxBusinessObjectDataReader(Of WeeklyProductDetail)(Me, WeeklyProductDetail.ReaderPropertyInformation)
        End Function

#End Region

    End Class

#End Region

End Namespace
