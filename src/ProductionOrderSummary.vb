' Holds one row of item summary data (an item ID, code, description, unit, required date and
' quantity) as a business object built from a data reader row, a dictionary, another instance or
' explicit values. Each property setter clears a cached name-to-value dictionary, and Items
' rebuilds it from the backing fields on its next read, so the snapshot follows changes made
' through the properties. A shared Empty instance holds sentinel values in place of nulls.
' ProductionOrderSummaryList builds one instance per reader row and passes False so the reader
' stays open between rows.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

''' <summary>
''' OrderSummary business object.
''' </summary>
<Serializable()> _
Public Class ProductionOrderSummary
    Inherits MxBusinessObject

#Region " Member Variables "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _requiredDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _summaryQty As Double
#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Every setter here resets _items so the next Items read rebuilds the dictionary with the new
    ''' value; a setter that skipped this would leave Items reporting the old value.
    ''' </summary>
    Public Property ItemID As Int64
        Get
            Return _itemID
        End Get
        Set(value As Int64)
            _itemID = value
            _items = Nothing
        End Set
    End Property

    Public Property ItemCode As String
        Get
            Return _itemCode
        End Get
        Set(value As String)
            _itemCode = value
            _items = Nothing
        End Set
    End Property

    Public Property Description As String
        Get
            Return _description
        End Get
        Set(value As String)
            _description = value
            _items = Nothing
        End Set
    End Property

    Public Property ItemUnit As String
        Get
            Return _itemUnit
        End Get
        Set(value As String)
            _itemUnit = value
            _items = Nothing
        End Set
    End Property

    Public Property RequiredDate As DateTime
        Get
            Return _requiredDate
        End Get
        Set(value As DateTime)
            _requiredDate = value
            _items = Nothing
        End Set
    End Property

    Public Property SummaryQty As Double
        Get
            Return _summaryQty
        End Get
        Set(value As Double)
            _summaryQty = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(
        ByVal itemID As Int64,
        ByVal itemCode As String,
        ByVal description As String,
        ByVal itemUnit As String,
        ByVal requiredDate As DateTime,
        ByVal summaryQty As Double
    )
        ' Assigns the backing fields directly rather than through the setters; _items is still
        ' Nothing at this point, so there is no cache to clear.
        MyBase.New()
        _itemID = itemID
        _itemCode = itemCode
        _description = description
        _itemUnit = itemUnit
        _requiredDate = requiredDate
        _summaryQty = summaryQty
    End Sub

    ''' <summary>
    ''' Constructor.  ( 6 )
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Reads only the row the reader is already positioned on and never calls Read, so the
        ' caller must advance it first. With the default closeAfterRead of True the reader is
        ' closed after this single row; the list passes False so later rows stay readable.
        MyBase.New()
        _itemID = MxDataUtility.TryGetValueFromReader(reader, "ItemID", Int64.MinValue)
        ' CType gives Nothing a String type for the default argument. Numeric and date columns
        ' default to Int64.MinValue, MxConstants.DATETIME_NULL and Double.MinValue, as in Empty,
        ' but string columns default to Nothing here while the dictionary constructor and Empty
        ' use String.Empty.
        _itemCode = MxDataUtility.TryGetValueFromReader(reader, "ItemCode", CType(Nothing, String))
        _description = MxDataUtility.TryGetValueFromReader(reader, "Description", CType(Nothing, String))
        _itemUnit = MxDataUtility.TryGetValueFromReader(reader, "ItemUnit", CType(Nothing, String))
        _requiredDate = MxDataUtility.TryGetValueFromReader(reader, "RequiredDate", MxConstants.DATETIME_NULL)
        _summaryQty = MxDataUtility.TryGetValueFromReader(reader, "SummaryQty", Double.MinValue)
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Constructor.  ( 6 )
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        _itemID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemID", Int64.MinValue)
        _itemCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
        _description = MxDataUtility.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        _itemUnit = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemUnit", String.Empty)
        _requiredDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "RequiredDate", MxConstants.DATETIME_NULL)
        _summaryQty = MxDataUtility.TryGetValueFromDictionary(dictionary, "SummaryQty", Double.MinValue)
    End Sub

    ''' <summary>
    ''' Copy constructor.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal source As ProductionOrderSummary)
        ' Copies through the property setters, each of which sets _items to Nothing, so the new
        ' instance builds its own Items dictionary rather than sharing the source's.
        MyBase.New()
        Me.ItemID = source.ItemID
        Me.ItemCode = source.ItemCode
        Me.Description = source.Description
        Me.ItemUnit = source.ItemUnit
        Me.RequiredDate = source.RequiredDate
        Me.SummaryQty = source.SummaryQty
    End Sub

#End Region

#Region " Items Property "

    ''' <summary>
    ''' Cached snapshot of the six fields, created lazily by Items and discarded by every setter.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' XmlIgnore keeps this derived dictionary out of XML serialization; it is rebuilt from the
    ''' fields instead.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Rebuilt once per change: setting SummaryQty to 12.5 clears the cache, and the next
            ' Items call adds six entries with SummaryQty boxed as 12.5. Add throws on a duplicate
            ' key, so each key name must stay unique.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)()
                _items.Add("ItemID", _itemID)
                _items.Add("ItemCode", _itemCode)
                _items.Add("Description", _description)
                _items.Add("ItemUnit", _itemUnit)
                _items.Add("RequiredDate", _requiredDate)
                _items.Add("SummaryQty", _summaryQty)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Empty Property "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ProductionOrderSummary

    ''' <summary>
    ''' ProductionOrderSummary object with all properties set to their "empty" non-null values.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property Empty() As ProductionOrderSummary
        Get
            ' Created on first access and kept in a shared field, so every later call returns the
            ' same instance; its public setters still work, so assigning to it changes what other
            ' callers see.
            If _empty Is Nothing Then
                Dim emptyInstance As New ProductionOrderSummary()
                With emptyInstance
                    .ItemID = Int64.MinValue
                    .ItemCode = String.Empty
                    .Description = String.Empty
                    .ItemUnit = String.Empty
                    .RequiredDate = MxConstants.DATETIME_NULL
                    .SummaryQty = Double.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

End Class
