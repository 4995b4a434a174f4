' Represents one production settings record (an Int32 ID, a description, an order legend and an
' Int64 default entity ID) as a business object built from a data reader row, a dictionary,
' another instance or explicit values. Property setters clear a cached name-to-value dictionary
' that Items rebuilds from the fields on demand, and a shared Empty instance uses MinValue and
' String.Empty in place of nulls. ProductionSettingList creates one instance per reader row with
' closeAfterRead set to False.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

''' <summary>
''' ProductionSetting business object.
''' </summary>
<Serializable()> _
Public Class ProductionSetting
    Inherits MxBusinessObject

#Region " Member Variables "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _productionSettingsID As [Int32]
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description, _orderLegend As [String]
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _defaultEntityID As [Int64]

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' The ID is Int32 while DefaultEntityID is Int64, so their empty sentinels differ:
    ''' Int32.MinValue versus Int64.MinValue. Like every setter here, this one clears _items.
    ''' </summary>
    Public Property ProductionSettingsID As [Int32]
        Get
            Return _productionSettingsID
        End Get
        Set(value As [Int32])
            _productionSettingsID = value
            _items = Nothing
        End Set
    End Property

    Public Property Description As [String]
        Get
            Return _description
        End Get
        Set(value As [String])
            _description = value
            _items = Nothing
        End Set
    End Property

    Public Property OrderLegend As [String]
        Get
            Return _orderLegend
        End Get
        Set(value As [String])
            _orderLegend = value
            _items = Nothing
        End Set
    End Property

    Public Property DefaultEntityID As [Int64]
        Get
            Return _defaultEntityID
        End Get
        Set(value As [Int64])
            _defaultEntityID = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Constructor.  ( 9 )
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructor.  ( 9 )
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal productionSettingsID As [Int32], ByVal description As [String], ByVal orderLegend As [String], ByVal defaultEntityID As [Int64])
        MyBase.New()
        _productionSettingsID = productionSettingsID
        _description = description
        _orderLegend = orderLegend
        _defaultEntityID = defaultEntityID
    End Sub

    ''' <summary>
    ''' Constructor.  ( 9 )
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Consumes only the current row, so the caller must advance the reader. Closes it
        ' afterward unless closeAfterRead is False, which ProductionSettingList passes so its loop
        ' can keep reading.
        MyBase.New()
        _productionSettingsID = MxDataUtility.TryGetValueFromReader(reader, "ProductionSettingsID", [Int32].MinValue)
        ' String columns default to a typed Nothing here, whereas the dictionary constructor
        ' defaults them to String.Empty, so the same absent value comes out differently depending
        ' on the source.
        _description = MxDataUtility.TryGetValueFromReader(reader, "Description", CType(Nothing, [String]))
        _orderLegend = MxDataUtility.TryGetValueFromReader(reader, "OrderLegend", CType(Nothing, [String]))
        _defaultEntityID = MxDataUtility.TryGetValueFromReader(reader, "DefaultEntityID", [Int64].MinValue)
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Constructor.  ( 9 )
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        _productionSettingsID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ProductionSettingsID", [Int32].MinValue)
        _description = MxDataUtility.TryGetValueFromDictionary(dictionary, "Description", [String].Empty)
        _orderLegend = MxDataUtility.TryGetValueFromDictionary(dictionary, "OrderLegend", [String].Empty)
        _defaultEntityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "DefaultEntityID", [Int64].MinValue)
    End Sub

    ''' <summary>
    ''' Copy constructor.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal source As ProductionSetting)
        ' Uses the setters, so _items is cleared on each assignment and the copy builds its own
        ' Items dictionary instead of sharing the source's.
        MyBase.New()
        Me.ProductionSettingsID = source.ProductionSettingsID
        Me.Description = source.Description
        Me.OrderLegend = source.OrderLegend
        Me.DefaultEntityID = source.DefaultEntityID
    End Sub

#End Region

#Region " Items Property "

    ''' <summary>
    ''' Lazy cache of the four fields keyed by property name; Nothing means it is stale or not yet
    ''' built.
    ''' </summary>
    Private _items As Dictionary(Of [String], Object)

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of [String], Object)
        Get
            ' Rebuilt only after a setter has cleared it; the four keys must stay distinct because
            ' Dictionary.Add throws on a duplicate. Replacing an entry in the returned dictionary
            ' does not change the fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of [String], Object)()
                _items.Add("ProductionSettingsID", _productionSettingsID)
                _items.Add("Description", _description)
                _items.Add("OrderLegend", _orderLegend)
                _items.Add("DefaultEntityID", _defaultEntityID)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Empty Property "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ProductionSetting

    ''' <summary>
    ''' ProductionSetting object with all properties set to their "empty" non-null values.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property Empty() As ProductionSetting
        Get
            ' Lazily created and shared: every call after the first returns the same object, with
            ' ProductionSettingsID at Int32.MinValue and DefaultEntityID at Int64.MinValue as its
            ' sentinels.
            If _empty Is Nothing Then
                Dim emptyInstance As New ProductionSetting()
                With emptyInstance
                    .ProductionSettingsID = [Int32].MinValue
                    .Description = [String].Empty
                    .OrderLegend = [String].Empty
                    .DefaultEntityID = [Int64].MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

End Class
