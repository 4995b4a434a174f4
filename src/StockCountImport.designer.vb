Option Strict On
Option Explicit On


Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Reflection

Partial Public Class StockCountImport
    Inherits EntityBase
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal storeNumber As String, ByVal stockCountApplyDateTime As Date, ByVal stockCountType As String, ByVal clerkName As String, ByVal stockCountItems As List(Of StockCountItemImport), ByVal entityID As Long, ByVal clerkID As Long, ByVal stockCountTypeID As Integer)
        MyBase.New()
        _storeNumber = storeNumber
        _stockCountApplyDateTime = stockCountApplyDateTime
        _stockCountType = stockCountType
        _clerkName = clerkName
        _stockCountItems = stockCountItems
        _entityID = entityID
        _clerkID = clerkID
        _stockCountTypeID = stockCountTypeID
    End Sub
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()
        _storeNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
        _stockCountApplyDateTime = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "StockCountApplyDateTime", MxConstants.DATETIME_NULL)
        _stockCountType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "StockCountType", Nothing)
        _clerkName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ClerkName", Nothing)
        _stockCountItems = MxDataUtility.TryGetValueFromReader(Of List(Of StockCountItemImport))(reader, "StockCountItems", Nothing)
        _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _clerkID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ClerkID", Long.MinValue)
        _stockCountTypeID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "StockCountTypeID", Integer.MinValue)
        If closeAfterRead Then reader.Close()
    End Sub
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        _storeNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
        _stockCountApplyDateTime = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "StockCountApplyDateTime", MxConstants.DATETIME_NULL)
        _stockCountType = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "StockCountType", String.Empty)
        _clerkName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ClerkName", String.Empty)
        _stockCountItems = MxDataUtility.TryGetValueFromDictionary(Of List(Of StockCountItemImport))(dictionary, "StockCountItems", Nothing)
        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _clerkID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ClerkID", Long.MinValue)
        _stockCountTypeID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "StockCountTypeID", Integer.MinValue)
    End Sub

    Public Sub New(ByVal source As StockCountImport)
        MyBase.New()
        Me.StoreNumber = source.StoreNumber
        Me.StockCountApplyDateTime = source.StockCountApplyDateTime
        Me.StockCountType = source.StockCountType
        Me.ClerkName = source.ClerkName
        Me.StockCountItems = source.StockCountItems
        Me.EntityID = source.EntityID
        Me.ClerkID = source.ClerkID
        Me.StockCountTypeID = source.StockCountTypeID
    End Sub

#Region "Properties"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _storeNumber As String
    Public Overridable Property StoreNumber() As String
        Get
            Return _storeNumber
        End Get
        Set(ByVal value As String)
            If _storeNumber Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _storeNumber.Equals(value) OrElse value Is Nothing AndAlso _storeNumber IsNot Nothing) Then
                _storeNumber = value
                _items = Nothing
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _stockCountApplyDateTime As Date
    Public Overridable Property StockCountApplyDateTime() As Date
        Get
            Return _stockCountApplyDateTime
        End Get
        Set(ByVal value As Date)
            If CObj(_stockCountApplyDateTime) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _stockCountApplyDateTime.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_stockCountApplyDateTime) IsNot Nothing) Then
                _stockCountApplyDateTime = value
                _items = Nothing
                OnPropertyChanged("StockCountApplyDateTime")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _stockCountType As String
    Public Overridable Property StockCountType() As String
        Get
            Return _stockCountType
        End Get
        Set(ByVal value As String)
            If _stockCountType Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _stockCountType.Equals(value) OrElse value Is Nothing AndAlso _stockCountType IsNot Nothing) Then
                _stockCountType = value
                _items = Nothing
                OnPropertyChanged("StockCountType")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _clerkName As String
    Public Overridable Property ClerkName() As String
        Get
            Return _clerkName
        End Get
        Set(ByVal value As String)
            If _clerkName Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _clerkName.Equals(value) OrElse value Is Nothing AndAlso _clerkName IsNot Nothing) Then
                _clerkName = value
                _items = Nothing
                OnPropertyChanged("ClerkName")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _stockCountItems As List(Of StockCountItemImport)
    Public Overridable Property StockCountItems() As List(Of StockCountItemImport)
        Get
            Return _stockCountItems
        End Get
        Set(ByVal value As List(Of StockCountItemImport))
            If _stockCountItems Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _stockCountItems.Equals(value) OrElse value Is Nothing AndAlso _stockCountItems IsNot Nothing) Then
                _stockCountItems = value
                _items = Nothing
                OnPropertyChanged("StockCountItems")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            If CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _clerkID As Long
    Public Overridable Property ClerkID() As Long
        Get
            Return _clerkID
        End Get
        Set(ByVal value As Long)
            If CObj(_clerkID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _clerkID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_clerkID) IsNot Nothing) Then
                _clerkID = value
                _items = Nothing
                OnPropertyChanged("ClerkID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _stockCountTypeID As Integer
    Public Overridable Property StockCountTypeID() As Integer
        Get
            Return _stockCountTypeID
        End Get
        Set(ByVal value As Integer)
            If CObj(_stockCountTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _stockCountTypeID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_stockCountTypeID) IsNot Nothing) Then
                _stockCountTypeID = value
                _items = Nothing
                OnPropertyChanged("StockCountTypeID")
            End If
        End Set
    End Property
#End Region

#Region "Methods"
    Private _items As Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("StockCountApplyDateTime", _stockCountApplyDateTime)
                _items.Add("StockCountType", _stockCountType)
                _items.Add("ClerkName", _clerkName)
                _items.Add("StockCountItems", _stockCountItems)
                _items.Add("EntityID", _entityID)
                _items.Add("ClerkID", _clerkID)
                _items.Add("StockCountTypeID", _stockCountTypeID)
            End If
            Return _items
        End Get
    End Property
#End Region

#Region "Shared"
#Region "Create"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As StockCountImport
    Public Shared ReadOnly Property [Empty]() As StockCountImport
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New StockCountImport()
                With emptyInstance
                    .StoreNumber = String.Empty
                    .StockCountApplyDateTime = MxConstants.DATETIME_NULL
                    .StockCountType = String.Empty
                    .ClerkName = String.Empty
                    .StockCountItems = Nothing
                    .EntityID = Long.MinValue
                    .ClerkID = Long.MinValue
                    .StockCountTypeID = Integer.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region
#Region "Info Methods"
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim retVal As New PropertyInfoCollection
        Dim t As System.Type = GetType(StockCountImport)
        retVal.Add(t.GetProperty("StoreNumber"))
        retVal.Add(t.GetProperty("StockCountApplyDateTime"))
        retVal.Add(t.GetProperty("StockCountType"))
        retVal.Add(t.GetProperty("ClerkName"))
        retVal.Add(t.GetProperty("StockCountItems"))
        retVal.Add(t.GetProperty("EntityID"))
        retVal.Add(t.GetProperty("ClerkID"))
        retVal.Add(t.GetProperty("StockCountTypeID"))
        Return retVal
    End Function
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region
#End Region
End Class
