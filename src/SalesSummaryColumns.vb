' Holds one configured sales summary column (value, text, ids, column type, formula, field name,
' position, usage), plus a list type that loads many of them. Instances are filled from positional
' arguments, from the current row of an IDataReader, or from an IDictionary. The list constructor
' walks a reader and hands each row to the reader constructor without letting that constructor
' close the reader. Items exposes the same values under the reader's column names as a dictionary
' built on demand, which every property setter discards so it is rebuilt from current values. A
' shared Empty instance uses Integer.MinValue and empty strings as its unset values.
Imports System.Data
Imports RENVATEC.Utilities

<Serializable()> _
Public Class SalesSummaryColumns
    Inherits MxBusinessObject

#Region "Declarations"

    Private _itemValue As String
    Private _itemText As String
    Private _salesSummaryColumnsID As Integer
    Private _entityID As Integer
    Private _columnType As String
    Private _formulaID As Integer
    Private _fieldName As String
    Private _position As Integer
    Private _usage As String

    ''' <summary>
    ''' Backing store for Empty; it is created on first access and then returned to every caller.
    ''' </summary>
    Private Shared _empty As SalesSummaryColumns
    ''' <summary>
    ''' Cached result of Items; Nothing means it must be rebuilt, which is why every setter assigns
    ''' Nothing here after changing its field.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region "Properties"

    Public Property ItemValue() As String
        Get
            Return _itemValue
        End Get
        Set(ByVal value As String)
            ' Clearing the cache keeps Items from returning the value held before this assignment;
            ' the other setters do the same.
            _itemValue = value
            _items = Nothing
        End Set
    End Property

    Public Property ItemText() As String
        Get
            Return _itemText
        End Get
        Set(ByVal value As String)
            _itemText = value
            _items = Nothing
        End Set
    End Property

    Public Property SalesSummaryColumnsID() As Integer
        Get
            Return _salesSummaryColumnsID
        End Get
        Set(ByVal value As Integer)
            _salesSummaryColumnsID = value
            _items = Nothing
        End Set
    End Property

    Public Property EntityID() As Integer
        Get
            Return _entityID
        End Get
        Set(ByVal value As Integer)
            _entityID = value
            _items = Nothing
        End Set
    End Property

    Public Property ColumnType() As String
        Get
            Return _columnType
        End Get
        Set(ByVal value As String)
            _columnType = value
            _items = Nothing
        End Set
    End Property

    Public Property FormulaID() As Integer
        Get
            Return _formulaID
        End Get
        Set(ByVal value As Integer)
            _formulaID = value
            _items = Nothing
        End Set
    End Property

    Public Property FieldName() As String
        Get
            Return _fieldName
        End Get
        Set(ByVal value As String)
            _fieldName = value
            _items = Nothing
        End Set
    End Property

    Public Property Position() As Integer
        Get
            Return _position
        End Get
        Set(ByVal value As Integer)
            _position = value
            _items = Nothing
        End Set
    End Property

    Public Property Usage() As String
        Get
            Return _usage
        End Get
        Set(ByVal value As String)
            _usage = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region "Constructors"

    Public Sub New()
    End Sub

    Public Sub New(ByVal itemValue As String, ByVal itemText As String, ByVal salesSummaryColumnsID As Integer, ByVal entityID As Integer, ByVal columnType As String, ByVal formulaID As Integer, ByVal fieldName As String, ByVal position As Integer, ByVal usage As String)
        _itemValue = itemValue
        _itemText = itemText
        _salesSummaryColumnsID = salesSummaryColumnsID
        _entityID = entityID
        _columnType = columnType
        _formulaID = formulaID
        _fieldName = fieldName
        _position = position
        _usage = usage
    End Sub

    ''' <summary>
    ''' Reads the reader's current row, so the caller must already have called Read. A column the
    ''' helper cannot read leaves strings as Nothing and integers as Integer.MinValue. By default
    ''' the reader is closed afterwards, which ends any further row reading; the list constructor
    ''' passes False for that reason.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _itemValue = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemValue", Nothing)
        _itemText = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemText", Nothing)
        _salesSummaryColumnsID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "SalesSummaryColumnsID", Integer.MinValue)
        _entityID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "EntityID", Integer.MinValue)
        _columnType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ColumnType", Nothing)
        _formulaID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "FormulaID", Integer.MinValue)
        _fieldName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FieldName", Nothing)
        _position = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "Position", Integer.MinValue)
        _usage = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Usage", Nothing)
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Unlike the reader constructor, absent string keys default to String.Empty rather than
    ''' Nothing, so the two sources can give different values for the same missing field; absent
    ''' integers still become Integer.MinValue.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _itemValue = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemValue", String.Empty)
        _itemText = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemText", String.Empty)
        _salesSummaryColumnsID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "SalesSummaryColumnsID", Integer.MinValue)
        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "EntityID", Integer.MinValue)
        _columnType = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ColumnType", String.Empty)
        _formulaID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "FormulaID", Integer.MinValue)
        _fieldName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "FieldName", String.Empty)
        _position = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "Position", Integer.MinValue)
        _usage = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Usage", String.Empty)
    End Sub

#End Region

#Region "Items Dictionary"

    ''' <summary>
    ''' Built on the first read after construction or after any setter, with keys spelled like the
    ''' reader column names. Values are taken from the fields at build time, so editing the returned
    ''' dictionary does not change the properties. XmlIgnore keeps this derived data out of XML
    ''' serialization.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ItemValue", _itemValue)
                _items.Add("ItemText", _itemText)
                _items.Add("SalesSummaryColumnsID", _salesSummaryColumnsID)
                _items.Add("EntityID", _entityID)
                _items.Add("ColumnType", _columnType)
                _items.Add("FormulaID", _formulaID)
                _items.Add("FieldName", _fieldName)
                _items.Add("Position", _position)
                _items.Add("Usage", _usage)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region "Empty"

    ''' <summary>
    ''' Once built, every call returns the same instance, so assigning a property on it changes what
    ''' all later callers of Empty see. For example, Empty.Position is Integer.MinValue, the same
    ''' value the reader constructor gives an unreadable Position column, so callers can compare
    ''' against it.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As SalesSummaryColumns
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New SalesSummaryColumns
                With emptyInstance
                    .ItemValue = String.Empty
                    .ItemText = String.Empty
                    .SalesSummaryColumnsID = Integer.MinValue
                    .EntityID = Integer.MinValue
                    .ColumnType = String.Empty
                    .FormulaID = Integer.MinValue
                    .FieldName = String.Empty
                    .Position = Integer.MinValue
                    .Usage = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

End Class

#Region "Sales Summary BusinessObjectList"

''' <summary>
''' Collects one SalesSummaryColumns per row of a reader, or starts empty for manual filling.
''' </summary>
<Serializable()> _
Public Class SalesSummaryColumnsList
    Inherits System.Collections.Generic.List(Of SalesSummaryColumns)

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Each row object is told not to close the reader, because closing it inside the loop
        ' would stop reading after the first row. For example, a reader with three rows yields a
        ' list of three items and is then closed below.
        While reader.Read
            MyBase.Add(New SalesSummaryColumns(reader, False))
        End While
        ' Closes the reader after the last row; this constructor offers no option to keep it open.
        If Not reader.IsClosed Then reader.Close()
    End Sub

    ''' <summary>
    ''' Copies the item references into a new list typed by the base class, so adding or removing
    ''' there does not touch this list, while the items themselves are shared.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

End Class

#End Region
