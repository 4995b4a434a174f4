' Defines a sales item category record that also carries its department's identifiers, names and
' sort code, plus a list type that loads many such records from a data reader. SalesItemCategory
' fills its fields from arguments, from the current reader row, or from a name-keyed dictionary.
' Its setters skip unchanged values, drop the cached Items dictionary and then raise a
' property-changed notification. SalesItemCategoryList walks a reader row by row, building each
' item without closing the reader, and closes it once at the end when asked. The list can also be
' copied to a base-type list or wrapped in a data reader whose columns come from
' PropertyInformation.
#Region "Namespaces"

Imports System
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports Brinofen.Common.Domain
Imports System.Reflection
Imports System.Data

Imports System.Xml.Serialization
Imports RENVATEC.Utilities

#End Region


#Region "SalesItemCategory"

<Serializable()> _
Public Class SalesItemCategory
    Inherits EntityBase

#Region "Constructors"

    ''' <summary>
    ''' Leaves strings as Nothing and numbers at 0, which are not the sentinels Empty uses, so a
    ''' default-constructed instance does not match Empty field by field.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns fields directly, bypassing the setters, so no change notifications are raised during
    ''' construction.
    ''' </summary>
    Public Sub New(ByVal itemSalesCategoryId As Long, ByVal categoryName As String, _
                   ByVal categoryDescription As String, ByVal categorySortCode As Integer, _
                   ByVal posDepartmentCode As String, ByVal salesItemDeptId As Long, _
                   ByVal departmentName As String, ByVal departmentDescription As String, _
                   ByVal departmentSortCode As Integer, ByVal categoryApplyGST As Integer, _
                   ByVal categoryStatus As Integer)


        _itemSalesCategoryId = itemSalesCategoryId
        _categoryName = categoryName
        _categoryDescription = categoryDescription
        _categorySortCode = categorySortCode
        _posDepartmentCode = posDepartmentCode
        _salesItemDeptId = salesItemDeptId
        _departmentName = departmentName
        _departmentDescription = departmentDescription
        _departmentSortCode = departmentSortCode
        _categoryApplyGST = categoryApplyGST
        _categoryStatus = categoryStatus
    End Sub

    ''' <summary>
    ''' Closes the reader after reading the current row; use the two-argument form with False when
    ''' iterating over several rows.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the current row and never advances the reader. The string defaults passed here
    ''' are Nothing, whereas the dictionary constructor and Empty use String.Empty.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        _itemSalesCategoryId = MxDataUtility.TryGetValueFromReader(reader, "ItemSalesCategoryId", Long.MinValue)
        ' Of String is written out because a bare Nothing default gives the compiler no type to
        ' infer from.
        _categoryName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "CategoryName", Nothing)
        _categoryDescription = MxDataUtility.TryGetValueFromReader(Of String)(reader, "CategoryDescription", Nothing)
        _categorySortCode = MxDataUtility.TryGetValueFromReader(reader, "CategorySortCode", Int32.MinValue)
        _posDepartmentCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "PosDepartmentCode", Nothing)
        _salesItemDeptId = MxDataUtility.TryGetValueFromReader(reader, "SalesItemDeptId", Long.MinValue)
        _departmentName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "DepartmentName", Nothing)
        _departmentDescription = MxDataUtility.TryGetValueFromReader(Of String)(reader, "DepartmentDescription", Nothing)
        _departmentSortCode = MxDataUtility.TryGetValueFromReader(reader, "DepartmentSortCode", Int32.MinValue)
        _categoryApplyGST = MxDataUtility.TryGetValueFromReader(reader, "CategoryApplyGST", Int32.MinValue)
        _categoryStatus = MxDataUtility.TryGetValueFromReader(reader, "CategoryStatus", Int32.MinValue)

        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Uses the same keys that Items writes; the string defaults here are String.Empty, unlike the
    ''' reader constructor.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        _itemSalesCategoryId = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemSalesCategoryId", Long.MinValue)
        _categoryName = MxDataUtility.TryGetValueFromDictionary(dictionary, "CategoryName", String.Empty)
        _categoryDescription = MxDataUtility.TryGetValueFromDictionary(dictionary, "CategoryDescription", String.Empty)
        _categorySortCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "CategorySortCode", Int32.MinValue)
        _posDepartmentCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "PosDepartmentCode", String.Empty)
        _salesItemDeptId = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemDeptId", Long.MinValue)
        _departmentName = MxDataUtility.TryGetValueFromDictionary(dictionary, "DepartmentName", String.Empty)
        _departmentDescription = MxDataUtility.TryGetValueFromDictionary(dictionary, "DepartmentDescription", String.Empty)
        _departmentSortCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "DepartmentSortCode", Int32.MinValue)
        _categoryApplyGST = MxDataUtility.TryGetValueFromDictionary(dictionary, "CategoryApplyGST", Int32.MinValue)
        _categoryStatus = MxDataUtility.TryGetValueFromDictionary(dictionary, "CategoryStatus", Int32.MinValue)
    End Sub

    ''' <summary>
    ''' Built on first read in the order below and reused until a setter clears it; XmlIgnore keeps
    ''' this derived view out of XML output.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ItemSalesCategoryId", _itemSalesCategoryId)
                _items.Add("CategoryName", _categoryName)
                _items.Add("CategoryDescription", _categoryDescription)
                _items.Add("CategorySortCode", _categorySortCode)
                _items.Add("PosDepartmentCode", _posDepartmentCode)
                _items.Add("SalesItemDeptId", _salesItemDeptId)
                _items.Add("DepartmentName", _departmentName)
                _items.Add("DepartmentDescription", _departmentDescription)
                _items.Add("DepartmentSortCode", _departmentSortCode)
                _items.Add("CategoryApplyGST", _categoryApplyGST)
                _items.Add("CategoryStatus", _categoryStatus)
            End If

            Return _items
        End Get
    End Property

#End Region

#Region "Shared"

    ''' <summary>
    ''' Created once and shared by all later calls. Each assignment goes through a setter, and each
    ''' value differs from the new instance's initial one (0 versus MinValue, Nothing versus
    ''' String.Empty). So every setter passes its equality check, clears the cache and raises its
    ''' change notification while Empty is being built.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As SalesItemCategory
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New SalesItemCategory()

                With emptyInstance
                    .ItemSalesCategoryId = Long.MinValue
                    .CategoryName = String.Empty
                    .CategoryDescription = String.Empty
                    .CategorySortCode = Int32.MinValue
                    .PosDepartmentCode = String.Empty
                    .SalesItemDeptId = Long.MinValue
                    .DepartmentName = String.Empty
                    .DepartmentDescription = String.Empty
                    .DepartmentSortCode = Int32.MinValue
                    .CategoryApplyGST = Int32.MinValue
                    .CategoryStatus = Int32.MinValue


                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on each call by looking up public properties by name, in the same
    ''' order as Items. Type.GetProperty returns Nothing when no public property has the given name,
    ''' so renaming a property without updating its string here adds a Nothing entry instead of
    ''' failing.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim pic As New PropertyInfoCollection
        Dim type As Type = GetType(SalesItemCategory)

        pic.Add(type.GetProperty("ItemSalesCategoryId"))
        pic.Add(type.GetProperty("CategoryName"))
        pic.Add(type.GetProperty("CategoryDescription"))
        pic.Add(type.GetProperty("CategorySortCode"))
        pic.Add(type.GetProperty("PosDepartmentCode"))
        pic.Add(type.GetProperty("SalesItemDeptId"))
        pic.Add(type.GetProperty("DepartmentName"))
        pic.Add(type.GetProperty("DepartmentDescription"))
        pic.Add(type.GetProperty("DepartmentSortCode"))
        pic.Add(type.GetProperty("CategoryApplyGST"))
        pic.Add(type.GetProperty("CategoryStatus"))

        Return pic
    End Function

    ''' <summary>
    ''' Delegates to PropertyInformation, so CreateReader hands its reader the same property list in
    ''' the same order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

#Region "Private Class Variables"


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemSalesCategoryId As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _categoryName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _categoryDescription As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _categorySortCode As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _posDepartmentCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemDeptId As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _departmentName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _departmentDescription As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _departmentSortCode As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _categoryApplyGST As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _categoryStatus As Integer


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As SalesItemCategory
    Private _items As Dictionary(Of String, Object)

#End Region

#Region "Properties"


    Public Overridable Property ItemSalesCategoryId As Long
        Get
            Return _itemSalesCategoryId
        End Get
        Set(ByVal Value As Long)
            ' An unchanged value returns early with no cache reset and no notification; setting 5
            ' when the field already holds 5 does nothing.
            If _itemSalesCategoryId.Equals(Value) Then Exit Property

            _itemSalesCategoryId = Value
            _items = Nothing
            OnPropertyChanged("ItemSalesCategoryId")
        End Set
    End Property

    Public Overridable Property CategoryName As String
        Get
            Return _categoryName
        End Get
        Set(ByVal Value As String)
            ' AndAlso binds tighter than OrElse, so this exits only when both are Nothing or both
            ' are non-Nothing and equal under String.Equals, which is ordinal and case-sensitive.
            ' For example, Nothing to String.Empty counts as a change and raises a notification,
            ' and so does "Food" to "food", while "Food" to "Food" exits.
            If _categoryName Is Nothing AndAlso Value Is Nothing OrElse _
               (Value IsNot Nothing AndAlso _categoryName IsNot Nothing AndAlso _categoryName.Equals(Value)) Then Exit Property

            _categoryName = Value
            ' The cache is cleared before OnPropertyChanged, so anything that reads Items
            ' during that call sees the new value.
            _items = Nothing
            OnPropertyChanged("CategoryName")
        End Set
    End Property

    Public Overridable Property CategoryDescription As String
        Get
            Return _categoryDescription
        End Get
        Set(ByVal Value As String)
            If _categoryDescription Is Nothing AndAlso Value Is Nothing OrElse _
               (Value IsNot Nothing AndAlso _categoryDescription IsNot Nothing AndAlso _categoryDescription.Equals(Value)) Then Exit Property

            _categoryDescription = Value
            _items = Nothing
            OnPropertyChanged("CategoryDescription")
        End Set
    End Property

    Public Overridable Property CategorySortCode As Integer
        Get
            Return _categorySortCode
        End Get
        Set(ByVal Value As Integer)
            If _categorySortCode.Equals(Value) Then Exit Property

            _categorySortCode = Value
            _items = Nothing
            OnPropertyChanged("CategorySortCode")
        End Set
    End Property

    Public Overridable Property PosDepartmentCode As String
        Get
            Return _posDepartmentCode
        End Get
        Set(ByVal Value As String)
            If _posDepartmentCode Is Nothing AndAlso Value Is Nothing OrElse _
               (Value IsNot Nothing AndAlso _posDepartmentCode IsNot Nothing AndAlso _posDepartmentCode.Equals(Value)) Then Exit Property

            _posDepartmentCode = Value
            _items = Nothing
            OnPropertyChanged("PosDepartmentCode")
        End Set
    End Property

    Public Overridable Property SalesItemDeptId As Long
        Get
            Return _salesItemDeptId
        End Get
        Set(ByVal Value As Long)
            If _salesItemDeptId.Equals(Value) Then Exit Property

            _salesItemDeptId = Value
            _items = Nothing
            OnPropertyChanged("SalesItemDeptId")
        End Set
    End Property

    Public Overridable Property DepartmentName As String
        Get
            Return _departmentName
        End Get
        Set(ByVal Value As String)
            If _departmentName Is Nothing AndAlso Value Is Nothing OrElse _
               (Value IsNot Nothing AndAlso _departmentName IsNot Nothing AndAlso _departmentName.Equals(Value)) Then Exit Property

            _departmentName = Value
            _items = Nothing
            OnPropertyChanged("DepartmentName")
        End Set
    End Property

    Public Overridable Property DepartmentDescription As String
        Get
            Return _departmentDescription
        End Get
        Set(ByVal Value As String)
            If _departmentDescription Is Nothing AndAlso Value Is Nothing OrElse _
               (Value IsNot Nothing AndAlso _departmentDescription IsNot Nothing AndAlso _departmentDescription.Equals(Value)) Then Exit Property

            _departmentDescription = Value
            _items = Nothing
            OnPropertyChanged("DepartmentDescription")
        End Set
    End Property

    Public Overridable Property DepartmentSortCode As Integer
        Get
            Return _departmentSortCode
        End Get
        Set(ByVal Value As Integer)
            If _departmentSortCode.Equals(Value) Then Exit Property

            _departmentSortCode = Value
            _items = Nothing
            OnPropertyChanged("DepartmentSortCode")
        End Set
    End Property

    Public Overridable Property CategoryApplyGST As Integer
        Get
            Return _categoryApplyGST
        End Get
        Set(ByVal Value As Integer)
            If _categoryApplyGST.Equals(Value) Then Exit Property

            _categoryApplyGST = Value
            _items = Nothing
            OnPropertyChanged("CategoryApplyGST")
        End Set
    End Property

    Public Overridable Property CategoryStatus As Integer
        Get
            Return _categoryStatus
        End Get
        Set(ByVal Value As Integer)
            If _categoryStatus.Equals(Value) Then Exit Property

            _categoryStatus = Value
            _items = Nothing
            OnPropertyChanged("CategoryStatus")
        End Set
    End Property


#End Region

End Class

#End Region

#Region "SalesItemCategoryList"

''' <summary>
''' Inherits List, so all list members are available; the constructors here only add loading from a
''' data reader.
''' </summary>
<Serializable()> _
Public Class SalesItemCategoryList
    Inherits List(Of SalesItemCategory)

#Region "Constructors"

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Closes the reader once every row has been read.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            ' Loops until Read returns False. Each item is built with closeAfterRead set to False
            ' so the reader stays open for the next row.
            While reader.Read() = True
                Me.Add(New SalesItemCategory(reader, False))
            End While
        Finally
            ' The Finally block runs even if building an item throws, so the reader is still
            ' closed when requested; the IsClosed check skips the call when it is already closed.
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' The SalesItemCategory array from ToArray converts to an EntityBase array, which seeds a new
    ''' list holding the same item references. Later adds or removes on either list do not affect
    ''' the other.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of SalesItemCategory)
        ' Passes this list and the property list from ReaderPropertyInformation to the reader
        ' wrapper, which supplies its columns.
        Return New MxBusinessObjectDataReader(Of SalesItemCategory)(Me, SalesItemCategory.ReaderPropertyInformation)
    End Function

#End Region

End Class

#End Region
