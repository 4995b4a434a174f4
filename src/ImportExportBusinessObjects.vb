' Holds imported detail rows in memory and loads them from data readers or dictionaries. The two
' entity classes here keep private fields behind change-notifying properties. They cache a
' name-to-value dictionary in Items, which every setter clears, and expose a shared Empty instance
' filled with MinValue-style sentinels. Each list class fills itself by advancing a reader and
' passing the current row to the item's reader constructor with False as the second argument, then
' closes the reader once at the end. The lists can also copy themselves item by item, upcast to
' the base entity type, or be wrapped back into a reader through the item's property information.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Xml.Serialization

''' <summary>
''' Typed list of SalesItemDetailImport that adds reader loading, upcasting, reader wrapping and
''' item-by-item copying on top of List(Of T).
''' </summary>
<Serializable()> _
Public Class SalesItemDetailImportList
    Inherits System.Collections.Generic.List(Of SalesItemDetailImport)

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of SalesItemDetailImport))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Builds the list from every remaining row of the reader. Reading starts at the reader's
    ''' current position, so rows the caller already consumed are not included, and an empty result
    ''' set gives an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read
                ' Each row is passed with False, and whether the reader closes is decided once, in
                ' the Finally block.
                MyBase.Add(New SalesItemDetailImport(reader, False))
            Loop
        Finally
            ' Runs even if a row constructor throws, so with closeAfterRead True the reader is
            ' closed on failure too. The IsClosed check skips a second Close. With False the
            ' caller keeps ownership and must close the reader itself.
            If Not reader.IsClosed AndAlso closeAfterRead Then reader.Close()
        End Try
    End Sub

#End Region

#Region " ToBaseList Method "

    ''' <summary>
    ''' Returns a new list of the same item objects, typed as the base entity. Adding to or removing
    ''' from the result leaves this list unchanged, but edits to an item are seen through both
    ''' lists.
    ''' </summary>
    Public Function ToBaseList() As System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)
        Return New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(ToArray())
    End Function

#End Region

#Region " CreateReader Method "

    ''' <summary>
    ''' Wraps this list in a data reader over the properties returned by ReaderPropertyInformation,
    ''' so the rows can go to code that consumes IDataReader.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of SalesItemDetailImport)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of SalesItemDetailImport)(Me, SalesItemDetailImport.ReaderPropertyInformation)
    End Function

#End Region

#Region " Copy Method "

    ''' <summary>
    ''' Builds each element through SalesItemDetailImport's copy constructor, so the new list holds
    ''' new item objects rather than references shared with this one.
    ''' </summary>
    Public Function Copy() As SalesItemDetailImportList
        Dim newList As New SalesItemDetailImportList
        For Each item As SalesItemDetailImport In Me
            newList.Add(New SalesItemDetailImport(item))
        Next
        Return newList
    End Function

#End Region

End Class

''' <summary>
''' One imported inventory row of six values. The constructors write the fields directly and raise
''' no change events. The property setters raise PropertyChanged and drop the Items cache only when
''' the value really changes.
''' </summary>
<Serializable()> _
Public Class InventoryItemDetailImport
    Inherits Brinofen.Common.Domain.EntityBase

#Region " Constructors "

    Public Sub New()
        MyBase.new()
    End Sub

    ''' <summary>
    ''' Assigns fields directly, so no PropertyChanged is raised and _items stays unbuilt until
    ''' Items is first read.
    ''' </summary>
    Public Sub New(ByVal itemCode As String, ByVal itemId As Long, ByVal intervalStart As Date, ByVal transactionCount As Double, ByVal lastYearCount As Double, ByVal serviceType As Integer)
        Me.New()
        _itemCode = itemCode
        _itemId = itemId
        _intervalStart = intervalStart
        _transactionCount = transactionCount
        _lastYearCount = lastYearCount
        _serviceType = serviceType
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the reader's current row without calling Read, so the caller must already be on a row.
    ''' Each helper call carries a default: Nothing for the string, MinValue for the numbers and
    ''' DATETIME_NULL for the date.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.new()
        ' The string default here is Nothing, whereas the dictionary constructor and Empty use
        ' String.Empty.
        _itemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ItemCode", CType(Nothing, String))
        _itemId = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ItemId", Long.MinValue)
        _intervalStart = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "IntervalStart", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _transactionCount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "TransactionCount", Double.MinValue)
        _lastYearCount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "LastYearCount", Double.MinValue)
        _serviceType = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ServiceType", Integer.MinValue)
        ' With closeAfterRead True the reader is closed after this one row. The list classes pass
        ' False, because a closed reader could not be read again for the next row of their loop.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Builds the item from a dictionary keyed by the same names that Items produces. The numeric
    ''' and date defaults match the reader constructor, but the string default is String.Empty.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        MyBase.new()
        _itemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
        _itemId = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ItemId", Long.MinValue)
        _intervalStart = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "IntervalStart", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _transactionCount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TransactionCount", Double.MinValue)
        _lastYearCount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "LastYearCount", Double.MinValue)
        _serviceType = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ServiceType", Integer.MinValue)
    End Sub

    ''' <summary>
    ''' Copies through the property setters rather than the fields, so each value that differs from
    ''' a fresh instance raises PropertyChanged on the new item. Values equal to the fresh defaults,
    ''' such as an ItemId of 0 or a Nothing ItemCode, raise nothing.
    ''' </summary>
    Public Sub New(ByVal source As InventoryItemDetailImport)
        Me.New()
        Me.ItemCode = source.ItemCode
        Me.ItemId = source.ItemId
        Me.IntervalStart = source.IntervalStart
        Me.TransactionCount = source.TransactionCount
        Me.LastYearCount = source.LastYearCount
        Me.ServiceType = source.ServiceType
    End Sub

#End Region

#Region " ItemCode "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String
    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            ' Treats Nothing as a value of its own, so Nothing to text, text to Nothing and text
            ' to different text all count as changes. String.Equals is ordinal and case-sensitive,
            ' so "abc" to "ABC" is a change. The first clause must stay first: when the field is
            ' Nothing, OrElse stops there before _itemCode.Equals is called on Nothing.
            If (_itemCode Is Nothing AndAlso Not (value) Is Nothing) OrElse (Not (value) Is Nothing AndAlso Not (_itemCode.Equals(value))) OrElse ((value) Is Nothing AndAlso Not (_itemCode) Is Nothing) Then
                _itemCode = value
                ' Discards the cached dictionary so the next Items read rebuilds it with the new
                ' value. Every setter does this; without it Items would keep returning the old
                ' value.
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property
#End Region

#Region " ItemId "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemId As Long
    Public Overridable Property ItemId() As Long
        Get
            Return _itemId
        End Get
        Set(ByVal value As Long)
            ' For a Long, CObj always yields a boxed value and never Nothing, so only the middle
            ' clause can be true and the test reduces to Not _itemId.Equals(value). The same holds
            ' for every numeric and Date setter in this file.
            If (CObj(_itemId) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not (_itemId.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_itemId) Is Nothing) Then
                _itemId = value
                _items = Nothing
                OnPropertyChanged("ItemId")
            End If
        End Set
    End Property
#End Region

#Region " IntervalStart "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _intervalStart As Date
    Public Overridable Property IntervalStart() As Date
        Get
            Return _intervalStart
        End Get
        Set(ByVal value As Date)
            If (CObj(_intervalStart) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not (_intervalStart.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_intervalStart) Is Nothing) Then
                _intervalStart = value
                _items = Nothing
                OnPropertyChanged("IntervalStart")
            End If
        End Set
    End Property
#End Region

#Region " TransactionCount "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionCount As Double
    Public Overridable Property TransactionCount() As Double
        Get
            Return _transactionCount
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so assigning
            ' either over its counterpart raises no event.
            If (CObj(_transactionCount) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not (_transactionCount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_transactionCount) Is Nothing) Then
                _transactionCount = value
                _items = Nothing
                OnPropertyChanged("TransactionCount")
            End If
        End Set
    End Property
#End Region

#Region " LastYearCount "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lastYearCount As Double
    Public Overridable Property LastYearCount() As Double
        Get
            Return _lastYearCount
        End Get
        Set(ByVal value As Double)
            If (CObj(_lastYearCount) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not (_lastYearCount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_lastYearCount) Is Nothing) Then
                _lastYearCount = value
                _items = Nothing
                OnPropertyChanged("LastYearCount")
            End If
        End Set
    End Property
#End Region

#Region " ServiceType "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _serviceType As Integer
    Public Overridable Property ServiceType() As Integer
        Get
            Return _serviceType
        End Get
        Set(ByVal value As Integer)
            If (CObj(_serviceType) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not (_serviceType.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_serviceType) Is Nothing) Then
                _serviceType = value
                _items = Nothing
                OnPropertyChanged("ServiceType")
            End If
        End Set
    End Property
#End Region

#Region " Items Collection "

    ''' <summary>
    ''' Lazily builds a snapshot dictionary of the six field values, keyed by property name, and
    ''' returns that same dictionary until a setter clears it. The entries are separate from the
    ''' fields, so editing the dictionary does not change the item.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("ItemCode", _itemCode)
                _items.Add("ItemId", _itemId)
                _items.Add("IntervalStart", _intervalStart)
                _items.Add("TransactionCount", _transactionCount)
                _items.Add("LastYearCount", _lastYearCount)
                _items.Add("ServiceType", _serviceType)
            End If
            Return _items
        End Get
    End Property
    ''' <summary>
    ''' Cache behind Items; Nothing means it must be rebuilt on the next read.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#End Region

#Region " Empty Property "

    ''' <summary>
    ''' Shared sentinel instance, built on first access and then returned to every caller as the
    ''' same object.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As InventoryItemDetailImport
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New InventoryItemDetailImport
                With emptyInstance
                    ' These are the same values the dictionary constructor passes as defaults.
                    ' They go through the setters, but no handler can be attached to the instance
                    ' yet.
                    .ItemCode = String.Empty
                    .ItemId = Long.MinValue
                    .IntervalStart = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .TransactionCount = Double.MinValue
                    .LastYearCount = Double.MinValue
                    .ServiceType = Integer.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As InventoryItemDetailImport

#End Region

#Region " PropertyInformation Collection "

    ''' <summary>
    ''' Looks up the six properties by name through reflection, in the same order as Items, building
    ''' a new collection on each call. If a property is renamed without updating its string here,
    ''' GetProperty returns Nothing for it.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim _propInfoList As New RENVATEC.Utilities.PropertyInfoCollection
        With GetType(InventoryItemDetailImport)
            _propInfoList.Add(.GetProperty("ItemCode"))
            _propInfoList.Add(.GetProperty("ItemId"))
            _propInfoList.Add(.GetProperty("IntervalStart"))
            _propInfoList.Add(.GetProperty("TransactionCount"))
            _propInfoList.Add(.GetProperty("LastYearCount"))
            _propInfoList.Add(.GetProperty("ServiceType"))
        End With
        Return _propInfoList
    End Function

    ''' <summary>
    ''' Delegates to PropertyInformation, so the reader built by the list's CreateReader exposes the
    ''' same six properties in the same order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class

''' <summary>
''' List of InventoryItemDetailImport rows, with the same loading, upcasting, wrapping and copying
''' members as the other list classes.
''' </summary>
<Serializable()> _
Public Class InventoryItemDetailImportList
    Inherits System.Collections.Generic.List(Of InventoryItemDetailImport)

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of InventoryItemDetailImport))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Adds one item per remaining row; each item reads the row that Read has just advanced to.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read
                ' False keeps the item constructor from closing the reader after the row it reads.
                MyBase.Add(New InventoryItemDetailImport(reader, False))
            Loop
        Finally
            ' Runs even when an item constructor throws; the reader is closed only if
            ' closeAfterRead is True and it is still open.
            If Not reader.IsClosed AndAlso closeAfterRead Then reader.Close()
        End Try
    End Sub

#End Region

#Region " ToBaseList Method "

    Public Function ToBaseList() As System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)
        Return New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(ToArray())
    End Function

#End Region

#Region " CreateReader Method "

    ''' <summary>
    ''' The reader exposes, for each list item, the properties returned by
    ''' InventoryItemDetailImport.ReaderPropertyInformation.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of InventoryItemDetailImport)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of InventoryItemDetailImport)(Me, InventoryItemDetailImport.ReaderPropertyInformation)
    End Function

#End Region

#Region " Copy Method "

    ''' <summary>
    ''' Each item is rebuilt through its copy constructor, so the copies raise their own
    ''' PropertyChanged events during construction and do not share the originals' Items cache.
    ''' </summary>
    Public Function Copy() As InventoryItemDetailImportList
        Dim newList As New InventoryItemDetailImportList
        For Each item As InventoryItemDetailImport In Me
            newList.Add(New InventoryItemDetailImport(item))
        Next
        Return newList
    End Function

#End Region

End Class

''' <summary>
''' One imported metric row for an interval: sales and transaction counts alongside their last-year
''' counterparts and a service type. Construction, change detection, the Items cache and the Empty
''' sentinel work as in InventoryItemDetailImport.
''' </summary>
<Serializable()> _
Public Class MetricDetailImport
    Inherits Brinofen.Common.Domain.EntityBase

#Region " Constructors "

    Public Sub New()
        MyBase.new()
    End Sub

    Public Sub New(ByVal intervalStart As Date, ByVal sales As Double, ByVal transactionCount As Double, ByVal serviceType As Integer, ByVal lastYearSales As Double, ByVal lastYearTransactionCount As Double)
        Me.New()
        _intervalStart = intervalStart
        _sales = sales
        _transactionCount = transactionCount
        _serviceType = serviceType
        _lastYearSales = lastYearSales
        _lastYearTransactionCount = lastYearTransactionCount
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the current row without advancing, passes a MinValue or DATETIME_NULL default for each
    ''' column, and closes the reader afterwards only when asked.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.new()
        _intervalStart = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "IntervalStart", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _sales = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Sales", Double.MinValue)
        _transactionCount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "TransactionCount", Double.MinValue)
        _serviceType = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ServiceType", Integer.MinValue)
        _lastYearSales = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "LastYearSales", Double.MinValue)
        _lastYearTransactionCount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "LastYearTransactionCount", Double.MinValue)
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Every field here is numeric or a date, so, unlike the inventory class, the reader and
    ''' dictionary constructors pass identical defaults.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        MyBase.new()
        _intervalStart = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "IntervalStart", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _sales = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Sales", Double.MinValue)
        _transactionCount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TransactionCount", Double.MinValue)
        _serviceType = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ServiceType", Integer.MinValue)
        _lastYearSales = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "LastYearSales", Double.MinValue)
        _lastYearTransactionCount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "LastYearTransactionCount", Double.MinValue)
    End Sub

    ''' <summary>
    ''' Copies through the setters. No setter reads another property, so the order of these
    ''' assignments does not affect the result.
    ''' </summary>
    Public Sub New(ByVal source As MetricDetailImport)
        Me.New()
        Me.IntervalStart = source.IntervalStart
        Me.Sales = source.Sales
        Me.TransactionCount = source.TransactionCount
        Me.ServiceType = source.ServiceType
        Me.LastYearSales = source.LastYearSales
        Me.LastYearTransactionCount = source.LastYearTransactionCount
    End Sub

#End Region

#Region " IntervalStart "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _intervalStart As Date
    Public Overridable Property IntervalStart() As Date
        Get
            Return _intervalStart
        End Get
        Set(ByVal value As Date)
            If (CObj(_intervalStart) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not (_intervalStart.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_intervalStart) Is Nothing) Then
                _intervalStart = value
                _items = Nothing
                OnPropertyChanged("IntervalStart")
            End If
        End Set
    End Property
#End Region

#Region " Sales "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sales As Double
    Public Overridable Property Sales() As Double
        Get
            Return _sales
        End Get
        Set(ByVal value As Double)
            ' The comparison is by Double.Equals, so a value with a rounding difference counts as
            ' a change. For example, 0.1 + 0.2 set over 0.3 raises PropertyChanged.
            If (CObj(_sales) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not (_sales.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_sales) Is Nothing) Then
                _sales = value
                _items = Nothing
                OnPropertyChanged("Sales")
            End If
        End Set
    End Property
#End Region

#Region " TransactionCount "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionCount As Double
    Public Overridable Property TransactionCount() As Double
        Get
            Return _transactionCount
        End Get
        Set(ByVal value As Double)
            If (CObj(_transactionCount) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not (_transactionCount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_transactionCount) Is Nothing) Then
                _transactionCount = value
                _items = Nothing
                OnPropertyChanged("TransactionCount")
            End If
        End Set
    End Property
#End Region

#Region " ServiceType "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _serviceType As Integer
    Public Overridable Property ServiceType() As Integer
        Get
            Return _serviceType
        End Get
        Set(ByVal value As Integer)
            If (CObj(_serviceType) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not (_serviceType.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_serviceType) Is Nothing) Then
                _serviceType = value
                _items = Nothing
                OnPropertyChanged("ServiceType")
            End If
        End Set
    End Property
#End Region

#Region " LastYearSales "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lastYearSales As Double
    Public Overridable Property LastYearSales() As Double
        Get
            Return _lastYearSales
        End Get
        Set(ByVal value As Double)
            If (CObj(_lastYearSales) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not (_lastYearSales.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_lastYearSales) Is Nothing) Then
                _lastYearSales = value
                _items = Nothing
                OnPropertyChanged("LastYearSales")
            End If
        End Set
    End Property
#End Region

#Region " LastYearTransactionCount "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lastYearTransactionCount As Double
    Public Overridable Property LastYearTransactionCount() As Double
        Get
            Return _lastYearTransactionCount
        End Get
        Set(ByVal value As Double)
            If (CObj(_lastYearTransactionCount) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not (_lastYearTransactionCount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_lastYearTransactionCount) Is Nothing) Then
                _lastYearTransactionCount = value
                _items = Nothing
                OnPropertyChanged("LastYearTransactionCount")
            End If
        End Set
    End Property
#End Region

#Region " Items Collection "

    ''' <summary>
    ''' Snapshot of the six metric fields, rebuilt lazily after any setter clears _items. Its keys
    ''' match the names used by the dictionary constructor and PropertyInformation.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("IntervalStart", _intervalStart)
                _items.Add("Sales", _sales)
                _items.Add("TransactionCount", _transactionCount)
                _items.Add("ServiceType", _serviceType)
                _items.Add("LastYearSales", _lastYearSales)
                _items.Add("LastYearTransactionCount", _lastYearTransactionCount)
            End If
            Return _items
        End Get
    End Property
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#End Region

#Region " Empty Property "

    ''' <summary>
    ''' Built once on first access, with DATETIME_NULL for the interval and MinValue for every
    ''' number. These are the same values both constructors use as defaults.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As MetricDetailImport
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New MetricDetailImport
                With emptyInstance
                    .IntervalStart = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .Sales = Double.MinValue
                    .TransactionCount = Double.MinValue
                    .ServiceType = Integer.MinValue
                    .LastYearSales = Double.MinValue
                    .LastYearTransactionCount = Double.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As MetricDetailImport

#End Region

#Region " PropertyInformation Collection "

    ''' <summary>
    ''' Reflection list in Items order. MetricDetailImportList.CreateReader uses it, through
    ''' ReaderPropertyInformation, to decide which properties the reader exposes.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim _propInfoList As New RENVATEC.Utilities.PropertyInfoCollection
        With GetType(MetricDetailImport)
            _propInfoList.Add(.GetProperty("IntervalStart"))
            _propInfoList.Add(.GetProperty("Sales"))
            _propInfoList.Add(.GetProperty("TransactionCount"))
            _propInfoList.Add(.GetProperty("ServiceType"))
            _propInfoList.Add(.GetProperty("LastYearSales"))
            _propInfoList.Add(.GetProperty("LastYearTransactionCount"))
        End With
        Return _propInfoList
    End Function

    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class

''' <summary>
''' List of MetricDetailImport rows; its members behave like those of InventoryItemDetailImportList.
''' </summary>
<Serializable()> _
Public Class MetricDetailImportList
    Inherits System.Collections.Generic.List(Of MetricDetailImport)

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of MetricDetailImport))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads until Read returns False. Items are built with False so the reader stays open across
    ''' rows, and the Finally block closes it when closeAfterRead is True, whether or not a row
    ''' fails.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read
                MyBase.Add(New MetricDetailImport(reader, False))
            Loop
        Finally
            If Not reader.IsClosed AndAlso closeAfterRead Then reader.Close()
        End Try
    End Sub

#End Region

#Region " ToBaseList Method "

    Public Function ToBaseList() As System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)
        Return New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(ToArray())
    End Function

#End Region

#Region " CreateReader Method "

    ''' <summary>
    ''' Wraps the list for IDataReader consumers, exposing
    ''' MetricDetailImport.ReaderPropertyInformation.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of MetricDetailImport)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of MetricDetailImport)(Me, MetricDetailImport.ReaderPropertyInformation)
    End Function

#End Region

#Region " Copy Method "

    ''' <summary>
    ''' Builds new items through the copy constructor, so changing a copied item does not raise
    ''' events on the original.
    ''' </summary>
    Public Function Copy() As MetricDetailImportList
        Dim newList As New MetricDetailImportList
        For Each item As MetricDetailImport In Me
            newList.Add(New MetricDetailImport(item))
        Next
        Return newList
    End Function

#End Region

End Class
