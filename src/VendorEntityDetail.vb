' Holds one row of vendor-to-entity detail data as a serializable business object, plus a list
' type that builds many of them from a data reader. An instance is filled from the current row of
' an IDataReader, from a dictionary of named values, from another instance, or from explicit
' values. Long.MinValue, Integer.MinValue and False are passed as defaults for the numbers and the
' flag. The Items dictionary exposes the same seven values under their column names. It is built
' on first read and dropped by every property setter, so it is rebuilt after any change.
Imports System.Collections.Generic
Imports System.Data
Imports System.Web

Imports Brinofen.Common
Imports RENVATEC.Utilities

<System.Serializable()> _
Public Class VendorEntityDetail
    Inherits MxBusinessObject

#Region " Properties "

    Public Property VendorEntityDetailID As Long
        Get
            Return Me._vendorEntityDetailID
        End Get
        Set(ByVal value As Long)
            Me._vendorEntityDetailID = value
            ' Clearing the cached Items dictionary here, as every setter does, makes the next
            ' Items read rebuild it from the current field values; without it, Items would keep
            ' reporting the old value.
            Me._items = Nothing
        End Set
    End Property

    Public Property VendorID As Long
        Get
            Return Me._vendorID
        End Get
        Set(ByVal value As Long)
            Me._vendorID = value
            Me._items = Nothing
        End Set
    End Property

    Public Property EntityID As Long
        Get
            Return Me._entityID
        End Get
        Set(ByVal value As Long)
            Me._entityID = value
            Me._items = Nothing
        End Set
    End Property

    Public Property Territory As String
        Get
            Return Me._territory
        End Get
        Set(ByVal value As String)
            Me._territory = value
            Me._items = Nothing
        End Set
    End Property

    Public Property LocalID As Integer
        Get
            Return Me._localID
        End Get
        Set(ByVal value As Integer)
            Me._localID = value
            Me._items = Nothing
        End Set
    End Property

    Public Property DistributionType As Integer
        Get
            Return Me._distributionType
        End Get
        Set(ByVal value As Integer)
            Me._distributionType = value
            Me._items = Nothing
        End Set
    End Property

    Public Property Active As Boolean
        Get
            Return Me._active
        End Get
        Set(ByVal value As Boolean)
            Me._active = value
            Me._items = Nothing
        End Set
    End Property

#End Region

#Region " Member Declarations "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorEntityDetailID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _territory As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _localID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _distributionType As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _active As Boolean

    ''' <summary>
    ''' Lazily built name-to-value snapshot returned by Items, where Nothing means it must be
    ''' rebuilt. The constructors that assign fields directly bypass the setters, which works only
    ''' because this starts as Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Constructors "

    Public Sub New()

    End Sub

    Public Sub New(
        ByVal vendorEntityDetailID As Long,
        ByVal vendorID As Long,
        ByVal entityID As Long,
        ByVal territory As String,
        ByVal localID As Integer,
        ByVal distributionType As Integer,
        ByVal active As Boolean
        )
        Me._vendorEntityDetailID = vendorEntityDetailID
        Me._vendorID = vendorID
        Me._entityID = entityID
        Me._territory = territory
        Me._localID = localID
        Me._distributionType = distributionType
        Me._active = active
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is already on and never calls Read, so the caller must advance
    ''' the reader first. The list type passes False so the reader stays open between rows, while
    ''' the default True closes it after this one row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Me._vendorEntityDetailID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "VendorEntityDetailID", Long.MinValue)
        Me._vendorID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "VendorID", Long.MinValue)
        Me._entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        ' Territory falls back to Nothing here, whereas the dictionary constructor and Empty use
        ' String.Empty, so code testing Territory must handle both.
        Me._territory = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Territory", Nothing)
        Me._localID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "LocalID", Integer.MinValue)
        Me._distributionType = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "DistributionType", Integer.MinValue)
        Me._active = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "Active", False)

        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Looks each column name up as a dictionary key, passing the same numeric and flag defaults as
    ''' the reader constructor.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me._vendorEntityDetailID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "VendorEntityDetailID", Long.MinValue)
        Me._vendorID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "VendorID", Long.MinValue)
        Me._entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        Me._territory = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Territory", String.Empty)
        Me._localID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "LocalID", Integer.MinValue)
        Me._distributionType = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "DistributionType", Integer.MinValue)
        Me._active = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "Active", False)
    End Sub

    ''' <summary>
    ''' Copies through the property setters rather than the fields, so each assignment also clears
    ''' the Items cache; source must not be Nothing.
    ''' </summary>
    Public Sub New(ByVal source As VendorEntityDetail)
        Me.VendorEntityDetailID = source.VendorEntityDetailID
        Me.VendorID = source.VendorID
        Me.EntityID = source.EntityID
        Me.Territory = source.Territory
        Me.LocalID = source.LocalID
        Me.DistributionType = source.DistributionType
        Me.Active = source.Active
    End Sub

#End Region

#Region " MxBusinessObject Overrides "

    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
        Get
            ' Keys match the column names used by the reader and dictionary constructors. Values
            ' are boxed copies, so editing the returned dictionary leaves the properties
            ' unchanged, yet the same dictionary object is returned until a setter clears it.
            If Me._items Is Nothing Then
                Me._items = New Dictionary(Of String, Object)()
                Me._items.Add("VendorEntityDetailID", Me._vendorEntityDetailID)
                Me._items.Add("VendorID", Me._vendorID)
                Me._items.Add("EntityID", Me._entityID)
                Me._items.Add("Territory", Me._territory)
                Me._items.Add("LocalID", Me._localID)
                Me._items.Add("DistributionType", Me._distributionType)
                Me._items.Add("Active", Me._active)
            End If
            Return Me._items
        End Get
    End Property

#End Region

#Region " Special Instances "

    ''' <summary>
    ''' Built once on first access and then shared, so every caller gets the same instance and a
    ''' setter called on it changes what later readers of Empty see. Its values match the reader
    ''' defaults except Territory, which is String.Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty As VendorEntityDetail
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New VendorEntityDetail()
                With emptyInstance
                    .VendorEntityDetailID = Long.MinValue
                    .VendorID = Long.MinValue
                    .EntityID = Long.MinValue
                    .Territory = String.Empty
                    .LocalID = Integer.MinValue
                    .DistributionType = Integer.MinValue
                    .Active = False
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As VendorEntityDetail

#End Region

End Class

<System.Serializable()> _
Public Class VendorEntityDetailList
    Inherits List(Of VendorEntityDetail)

#Region " Constructors "

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Calls Read before each row and builds every item with closeAfterRead False, so the reader
    ''' stays open across the loop; it is closed afterwards unless already closed.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Do While reader.Read()
            MyBase.Add(New VendorEntityDetail(reader, False))
        Loop
        If Not reader.IsClosed Then reader.Close()
    End Sub

#End Region

#Region " Functions "

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' ToArray copies the element references, so the returned list can be changed without
        ' affecting this one, but the items themselves are shared.
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

#End Region

End Class
