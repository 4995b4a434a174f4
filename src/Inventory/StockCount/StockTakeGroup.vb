' Holds a stock-take group's id, name, sort order and value-used number as an MxBusinessObject. It
' can be built from arguments, from the current row of a data reader, from a dictionary, or taken
' as a shared Empty instance. Unlike the Inventory entities, its setters store every value without
' comparing it and raise no change notification; they only drop the cached Items dictionary so it
' is rebuilt on the next read. StockTakeGroupList calls the reader constructor once per row.
Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

Namespace Inventory.StockCount
<Serializable()> Public Class StockTakeGroup
    Inherits MxBusinessObject

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(stocktakeGroupID As Long, stocktakeGroup As String, sortOrder As Integer, stocktakeValueUsed As Integer)
        MyBase.New()
        ' Initialize the properties to prevent warnings at compile time.
        _stocktakeGroupID = stocktakeGroupID
        _stocktakeGroup = stocktakeGroup
        _sortOrder = sortOrder
        _stocktakeValueUsed = stocktakeValueUsed
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is on, so the caller must already have called Read. With
    ''' closeAfterRead left True the reader is closed afterwards, which is why the list passes False
    ''' so it can keep reading rows.
    ''' </summary>
    Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
        MyBase.New()
        ' Initialize the properties to prevent warnings at compile time.
        _stocktakeGroupID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "StocktakeGroupID", Long.MinValue)
        ' The fallback passed here is Nothing, while the dictionary constructor and Empty use
        ' String.Empty, so the group name can be either one depending on how the object was built.
        _stocktakeGroup = MxDataUtility.TryGetValueFromReader(Of String)(reader, "StocktakeGroup", Nothing)
        _sortOrder = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "SortOrder", Integer.MinValue)
        _stocktakeValueUsed = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "StocktakeValueUsed", Integer.MinValue)
        If closeAfterRead = True Then reader.Close()
    End Sub

    Public Sub New(dictionary As IDictionary)
        MyBase.New()
        ' Read the properties from the dictionary.
        _stocktakeGroupID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "StocktakeGroupID", Long.MinValue)
        _stocktakeGroup = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "StocktakeGroup", String.Empty)
        _sortOrder = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "SortOrder", Integer.MinValue)
        _stocktakeValueUsed = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "StocktakeValueUsed", Integer.MinValue)
    End Sub

    ' read only property
    Private Shared _empty As StockTakeGroup
    ''' <summary>
    ''' Created on first read and then shared by every caller. Because these setters never notify,
    ''' building it only sets fields and clears the cache.
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As StockTakeGroup
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New StockTakeGroup
                With emptyInstance
                    .StocktakeGroupID = Long.MinValue
                    .StocktakeGroup = String.Empty
                    .SortOrder = Integer.MinValue
                    .StocktakeValueUsed = Integer.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ' dictionary implementation
#Region "Dictionary Implementation"
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' Any setter call clears this cache, even one that assigns the value already held.
    ''' </summary>
    <XmlIgnore()> Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("StocktakeGroupID", _stocktakeGroupID)
                _items.Add("StocktakeGroup", _stocktakeGroup)
                _items.Add("SortOrder", _sortOrder)
                _items.Add("StocktakeValueUsed", _stocktakeValueUsed)
            End If
            Return _items
        End Get
    End Property

    Private _stocktakeGroupID As Long
    Public Overridable Property StocktakeGroupID() As Long
        Get
            Return _stocktakeGroupID
        End Get
        Set(value As Long)
            _stocktakeGroupID = value
            ' set the dictionary to dirty
            _items = Nothing
        End Set
    End Property
    Private _stocktakeGroup As String
    Public Overridable Property StocktakeGroup() As String
        Get
            Return _stocktakeGroup
        End Get
        Set(value As String)
            _stocktakeGroup = value
            ' set the dictionary to dirty
            _items = Nothing
        End Set
    End Property
    Private _sortOrder As Integer
    Public Overridable Property SortOrder() As Integer
        Get
            Return _sortOrder
        End Get
        Set(value As Integer)
            _sortOrder = value
            ' set the dictionary to dirty
            _items = Nothing
        End Set
    End Property

    Private _stocktakeValueUsed As Integer
    Public Overridable Property StocktakeValueUsed() As Integer
        Get
            Return _stocktakeValueUsed
        End Get
        Set(value As Integer)
            _stocktakeValueUsed = value
            ' set the dictionary to dirty
            _items = Nothing
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Uses the same four names, in the same order, as Items; StockTakeGroupList.CreateReader gets
    ''' this collection through ReaderPropertyInformation.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim _propertyInfos As New RENVATEC.Utilities.PropertyInfoCollection()
        Dim t As Type = GetType(StockTakeGroup)
        _propertyInfos.Add(t.GetProperty("StocktakeGroupID"))
        _propertyInfos.Add(t.GetProperty("StocktakeGroup"))
        _propertyInfos.Add(t.GetProperty("SortOrder"))
        _propertyInfos.Add(t.GetProperty("StocktakeValueUsed"))
        Return _propertyInfos
    End Function
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ReaderPropertyInformation = PropertyInformation()
    End Function


End Class
End Namespace
