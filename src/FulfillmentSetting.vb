' Holds one fulfillment setting (a description, two legend strings, two list strings and flags for
' including pick and pack) and builds it from a reader row, a dictionary, explicit values or
' another setting. Every setter writes its field and clears the cached Items dictionary, so the
' next read rebuilds it. Empty hands out one shared instance holding fallback values.
' FulfillmentSettingList reads a multi-row reader into settings and closes the reader once at the
' end.
Option Strict On
Imports System.Collections.Generic
Imports RENVATEC.Utilities

<Serializable()> _
Public Class FulfillmentSetting
    Inherits MxBusinessObject

#Region "Members"

    ''' <summary>
    ''' As in each property below, the setter drops the _items snapshot so Items never reports a
    ''' value older than the field.
    ''' </summary>
    Public Property FulfillmentSettingsID As Integer
        Get
            Return _fulfillmentSettingsID
        End Get
        Set(ByVal Value As Integer)
            _fulfillmentSettingsID = Value
            If _items IsNot Nothing Then _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fulfillmentSettingsID As Integer

    Public Property Description As String
        Get
            Return _description
        End Get
        Set(ByVal Value As String)
            _description = Value
            If _items IsNot Nothing Then _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String

    Public Property OrderLegend As String
        Get
            Return _orderLegend
        End Get
        Set(ByVal Value As String)
            _orderLegend = Value
            If _items IsNot Nothing Then _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _orderLegend As String

    Public Property OrderDetailLegend As String
        Get
            Return _orderDetailLegend
        End Get
        Set(ByVal Value As String)
            _orderDetailLegend = Value
            If _items IsNot Nothing Then _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _orderDetailLegend As String

    ''' <summary>
    ''' The list-named properties are stored as single strings; nothing in this class splits or
    ''' checks their contents.
    ''' </summary>
    Public Property OrderQuickFilterList As String
        Get
            Return _orderQuickFilterList
        End Get
        Set(ByVal Value As String)
            _orderQuickFilterList = Value
            If _items IsNot Nothing Then _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _orderQuickFilterList As String

    Public Property StockAllocationMethodList As String
        Get
            Return _stockAllocationMethodList
        End Get
        Set(ByVal Value As String)
            _stockAllocationMethodList = Value
            If _items IsNot Nothing Then _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _stockAllocationMethodList As String

    Public Property IncludePick As Boolean
        Get
            Return _includePick
        End Get
        Set(ByVal Value As Boolean)
            _includePick = Value
            If _items IsNot Nothing Then _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _includePick As Boolean

    Public Property IncludePack As Boolean
        Get
            Return _includePack
        End Get
        Set(ByVal Value As Boolean)
            _includePack = Value
            If _items IsNot Nothing Then _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _includePack As Boolean

#End Region '"Members"

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly; _items is still Nothing in a new instance, so no cache needs
    ''' clearing.
    ''' </summary>
    Public Sub New(ByVal fulfillmentSettingsID As Integer, ByVal description As String, ByVal orderLegend As String, ByVal orderDetailLegend As String, ByVal orderQuickFilterList As String, ByVal stockAllocationMethodList As String, ByVal includePick As Boolean, ByVal includePack As Boolean)

        _fulfillmentSettingsID = fulfillmentSettingsID
        _description = description
        _orderLegend = orderLegend
        _orderDetailLegend = orderDetailLegend
        _orderQuickFilterList = orderQuickFilterList
        _stockAllocationMethodList = stockAllocationMethodList
        _includePick = includePick
        _includePack = includePack

    End Sub

    ''' <summary>
    ''' Reads the current row only, so Read must already have returned True. FulfillmentSettingList
    ''' passes False for closeAfterRead to keep the reader open for later rows. The fallbacks passed
    ''' to MxDataUtility are Integer.MinValue for the ID, Nothing for the five strings and False for
    ''' both flags.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        _fulfillmentSettingsID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "FulfillmentSettingsID", Integer.MinValue)
        _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _orderLegend = MxDataUtility.TryGetValueFromReader(Of String)(reader, "OrderLegend", Nothing)
        _orderDetailLegend = MxDataUtility.TryGetValueFromReader(Of String)(reader, "OrderDetailLegend", Nothing)
        _orderQuickFilterList = MxDataUtility.TryGetValueFromReader(Of String)(reader, "OrderQuickFilterList", Nothing)
        _stockAllocationMethodList = MxDataUtility.TryGetValueFromReader(Of String)(reader, "StockAllocationMethodList", Nothing)
        _includePick = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "IncludePick", False)
        _includePack = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "IncludePack", False)
        ' With the default of True, loading a single setting closes the reader here.
        If closeAfterRead Then reader.Close()

    End Sub

    ''' <summary>
    ''' The keys match those Items writes. The string fallback here is String.Empty rather than the
    ''' reader constructor's Nothing, so the two paths pass different string fallbacks.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        _fulfillmentSettingsID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "FulfillmentSettingsID", Integer.MinValue)
        _description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _orderLegend = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "OrderLegend", String.Empty)
        _orderDetailLegend = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "OrderDetailLegend", String.Empty)
        _orderQuickFilterList = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "OrderQuickFilterList", String.Empty)
        _stockAllocationMethodList = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "StockAllocationMethodList", String.Empty)
        _includePick = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "IncludePick", False)
        _includePack = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "IncludePack", False)

    End Sub

    ''' <summary>
    ''' Copies through the setters; a Nothing source fails on its first property read.
    ''' </summary>
    Public Sub New(ByVal source As FulfillmentSetting)

        Me.FulfillmentSettingsID = source.FulfillmentSettingsID
        Me.Description = source.Description
        Me.OrderLegend = source.OrderLegend
        Me.OrderDetailLegend = source.OrderDetailLegend
        Me.OrderQuickFilterList = source.OrderQuickFilterList
        Me.StockAllocationMethodList = source.StockAllocationMethodList
        Me.IncludePick = source.IncludePick
        Me.IncludePack = source.IncludePack

    End Sub

#End Region '"Constructors"

    ''' <summary>
    ''' Cached name-to-value snapshot; Nothing means it must be rebuilt on the next read of Items.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' XmlIgnore keeps XML serialization from writing this derived dictionary.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of System.String, Object)
        Get

            ' The dictionary is built on the first access after construction or after any setter,
            ' then reused. For example, setting IncludePick to True clears the cache, and the next
            ' read adds "IncludePick" as a boxed True. Callers share the returned dictionary, so
            ' editing it affects later readers until a setter clears it.
            If _items Is Nothing Then

                _items = New Dictionary(Of String, Object)
                _items.Add("FulfillmentSettingsID", _fulfillmentSettingsID)
                _items.Add("Description", _description)
                _items.Add("OrderLegend", _orderLegend)
                _items.Add("OrderDetailLegend", _orderDetailLegend)
                _items.Add("OrderQuickFilterList", _orderQuickFilterList)
                _items.Add("StockAllocationMethodList", _stockAllocationMethodList)
                _items.Add("IncludePick", _includePick)
                _items.Add("IncludePack", _includePack)

            End If

            Return _items

        End Get
    End Property

    ''' <summary>
    ''' Builds one shared instance on first use, with Integer.MinValue for the ID, String.Empty for
    ''' every string and False for both flags. These are the same fallbacks the dictionary
    ''' constructor uses. The same object is returned afterwards, so a property set on it is seen by
    ''' every later caller.
    ''' </summary>
    Public Shared ReadOnly Property Empty As FulfillmentSetting
        Get

            If _empty Is Nothing Then
                Dim emptyInstance As New FulfillmentSetting
                With emptyInstance
                    .FulfillmentSettingsID = Integer.MinValue
                    .Description = String.Empty
                    .OrderLegend = String.Empty
                    .OrderDetailLegend = String.Empty
                    .OrderQuickFilterList = String.Empty
                    .StockAllocationMethodList = String.Empty
                    .IncludePick = False
                    .IncludePack = False
                End With
                ' Stored only after every field is set, so _empty is either Nothing or a fully
                ' populated instance.
                _empty = emptyInstance
            End If

            Return _empty

        End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As FulfillmentSetting

End Class

<Serializable()> _
Public Class FulfillmentSettingList
    Inherits List(Of FulfillmentSetting)

    Public Sub New()
        MyBase.new()
    End Sub

    ''' <summary>
    ''' Builds one setting per row with the reader kept open, then closes the reader once; an empty
    ''' result gives an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        MyBase.new()
        Do While reader.Read
            Me.Add(New FulfillmentSetting(reader, False))
        Loop
        If Not reader.IsClosed Then reader.Close()
    End Sub

    ''' <summary>
    ''' Returns a new base-typed list holding the same setting objects; adding to or removing from
    ''' it does not change this list.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

End Class
