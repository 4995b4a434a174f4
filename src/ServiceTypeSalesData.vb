' Holds one row of per-service-type sales figures: net sales, transaction count, check average and
' cumulative sales, keyed by a service type string. Values arrive through the full, reader or
' dictionary constructors, which write fields directly. The setters instead raise PropertyChanged
' and clear the cached Items dictionary only when a value actually changes. Items rebuilds that
' dictionary on demand, Empty supplies a shared sentinel instance, and PropertyInformation lists
' the properties by reflection in the same order as Items.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Xml.Serialization

''' <summary>
''' Unlike the import classes, ServiceType here is a String and the amounts are Decimal.
''' </summary>
<Serializable()> _
Public Class ServiceTypeSalesData
    Inherits Brinofen.Common.Domain.EntityBase

#Region " Constructors "

    Public Sub New()
        MyBase.new()
    End Sub

    ''' <summary>
    ''' Writes fields directly, so no change events are raised and _items stays unbuilt. The check
    ''' average is taken as given; nothing here derives it from net sales and transaction count.
    ''' </summary>
    Public Sub New(ByVal serviceType As String, ByVal serviceTypeNetSales As Decimal, ByVal serviceTypeTransactionCount As Integer, ByVal serviceTypeCheckAverage As Decimal, ByVal serviceTypeCumulativeSales As Decimal)
        Me.New()
        _serviceType = serviceType
        _serviceTypeNetSales = serviceTypeNetSales
        _serviceTypeTransactionCount = serviceTypeTransactionCount
        _serviceTypeCheckAverage = serviceTypeCheckAverage
        _serviceTypeCumulativeSales = serviceTypeCumulativeSales
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the reader's current row without calling Read, so the caller must already be on a row.
    ''' With closeAfterRead True the reader is closed right after, which ends any further reading by
    ''' the caller.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.new()
        ' Nothing is the string default here, whereas the dictionary constructor and Empty use
        ' String.Empty.
        _serviceType = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ServiceType", CType(Nothing, String))
        _serviceTypeNetSales = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ServiceTypeNetSales", Decimal.MinValue)
        _serviceTypeTransactionCount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ServiceTypeTransactionCount", Integer.MinValue)
        _serviceTypeCheckAverage = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ServiceTypeCheckAverage", Decimal.MinValue)
        _serviceTypeCumulativeSales = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ServiceTypeCumulativeSales", Decimal.MinValue)
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Uses the same keys as Items and PropertyInformation. The numeric defaults are
    ''' Decimal.MinValue or Integer.MinValue.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        MyBase.new()
        _serviceType = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ServiceType", String.Empty)
        _serviceTypeNetSales = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ServiceTypeNetSales", Decimal.MinValue)
        _serviceTypeTransactionCount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ServiceTypeTransactionCount", Integer.MinValue)
        _serviceTypeCheckAverage = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ServiceTypeCheckAverage", Decimal.MinValue)
        _serviceTypeCumulativeSales = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ServiceTypeCumulativeSales", Decimal.MinValue)
    End Sub

#End Region

#Region " ServiceType "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _serviceType As String
    Public Overridable Property ServiceType() As String
        Get
            Return _serviceType
        End Get
        Set(ByVal value As String)
            ' Nothing counts as a distinct value, and text is compared ordinally and
            ' case-sensitively. The first clause must come first so that Equals is never called on
            ' a Nothing field.
            If (_serviceType Is Nothing AndAlso Not (value) Is Nothing) OrElse (Not (value) Is Nothing AndAlso Not (_serviceType.Equals(value))) OrElse ((value) Is Nothing AndAlso Not (_serviceType) Is Nothing) Then
                _serviceType = value
                _items = Nothing
                OnPropertyChanged("ServiceType")
            End If
        End Set
    End Property
#End Region

#Region " ServiceTypeNetSales "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _serviceTypeNetSales As Decimal
    Public Overridable Property ServiceTypeNetSales() As Decimal
        Get
            Return _serviceTypeNetSales
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares by value, so setting 1.00 over 1.0 is no change: no event
            ' fires and the field keeps its stored scale of 1.0.
            If (CObj(_serviceTypeNetSales) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not (_serviceTypeNetSales.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_serviceTypeNetSales) Is Nothing) Then
                _serviceTypeNetSales = value
                _items = Nothing
                OnPropertyChanged("ServiceTypeNetSales")
            End If
        End Set
    End Property
#End Region

#Region " ServiceTypeTransactionCount "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _serviceTypeTransactionCount As Integer
    Public Overridable Property ServiceTypeTransactionCount() As Integer
        Get
            Return _serviceTypeTransactionCount
        End Get
        Set(ByVal value As Integer)
            ' CObj of an Integer is never Nothing, so the test amounts to Not Equals; the same
            ' holds for the Decimal setters.
            If (CObj(_serviceTypeTransactionCount) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not (_serviceTypeTransactionCount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_serviceTypeTransactionCount) Is Nothing) Then
                _serviceTypeTransactionCount = value
                _items = Nothing
                OnPropertyChanged("ServiceTypeTransactionCount")
            End If
        End Set
    End Property
#End Region

#Region " ServiceTypeCheckAverage "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _serviceTypeCheckAverage As Decimal
    Public Overridable Property ServiceTypeCheckAverage() As Decimal
        Get
            Return _serviceTypeCheckAverage
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_serviceTypeCheckAverage) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not (_serviceTypeCheckAverage.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_serviceTypeCheckAverage) Is Nothing) Then
                _serviceTypeCheckAverage = value
                _items = Nothing
                OnPropertyChanged("ServiceTypeCheckAverage")
            End If
        End Set
    End Property
#End Region

#Region " ServiceTypeCumulativeSales "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _serviceTypeCumulativeSales As Decimal
    Public Overridable Property ServiceTypeCumulativeSales() As Decimal
        Get
            Return _serviceTypeCumulativeSales
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_serviceTypeCumulativeSales) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not (_serviceTypeCumulativeSales.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_serviceTypeCumulativeSales) Is Nothing) Then
                _serviceTypeCumulativeSales = value
                _items = Nothing
                OnPropertyChanged("ServiceTypeCumulativeSales")
            End If
        End Set
    End Property
#End Region

#Region " Items Collection "

    ''' <summary>
    ''' Built lazily from the five fields and kept until a setter sets _items to Nothing. A field
    ''' write that bypasses the setters would leave it stale.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("ServiceType", _serviceType)
                _items.Add("ServiceTypeNetSales", _serviceTypeNetSales)
                _items.Add("ServiceTypeTransactionCount", _serviceTypeTransactionCount)
                _items.Add("ServiceTypeCheckAverage", _serviceTypeCheckAverage)
                _items.Add("ServiceTypeCumulativeSales", _serviceTypeCumulativeSales)
            End If
            Return _items
        End Get
    End Property
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#End Region

#Region " Empty Property "

    ''' <summary>
    ''' Built on first access and then shared by every caller. Its values equal the dictionary
    ''' constructor's defaults.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ServiceTypeSalesData
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ServiceTypeSalesData
                With emptyInstance
                    .ServiceType = String.Empty
                    .ServiceTypeNetSales = Decimal.MinValue
                    .ServiceTypeTransactionCount = Integer.MinValue
                    .ServiceTypeCheckAverage = Decimal.MinValue
                    .ServiceTypeCumulativeSales = Decimal.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ServiceTypeSalesData

#End Region

#Region " PropertyInformation Collection "

    ''' <summary>
    ''' Builds a new collection on each call, in Items order. A property name missing from the type
    ''' gives a Nothing entry.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim _propInfoList As New RENVATEC.Utilities.PropertyInfoCollection
        With GetType(ServiceTypeSalesData)
            _propInfoList.Add(.GetProperty("ServiceType"))
            _propInfoList.Add(.GetProperty("ServiceTypeNetSales"))
            _propInfoList.Add(.GetProperty("ServiceTypeTransactionCount"))
            _propInfoList.Add(.GetProperty("ServiceTypeCheckAverage"))
            _propInfoList.Add(.GetProperty("ServiceTypeCumulativeSales"))
        End With
        Return _propInfoList
    End Function

    ''' <summary>
    ''' Returns PropertyInformation unchanged, so reader creation sees the same five properties in
    ''' the same order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
