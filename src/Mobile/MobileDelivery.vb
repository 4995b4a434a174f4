' Holds one delivery record as a serializable entity with seven values, filled from positional
' arguments, from a keyed dictionary, or through change-checking property setters. Each setter
' writes its backing field only when the value differs, then discards the cached Items dictionary
' and calls OnPropertyChanged, so the next read of Items is rebuilt from the current fields. Items
' uses the same keys that the dictionary constructor looks up, and PropertyInformation lists the
' same seven properties in the same order. Empty hands back one shared default instance that is
' built through the setters.
Imports Brinofen.Common.BusinessObjects
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports System.Collections.Generic
Imports System.Xml.Serialization

Namespace Mobile
<Serializable()> _
Public Class MobileDelivery
    Inherits EntityBase
    
#Region "Constructors"
    ''' <summary>
    ''' Leaves every field at its type default (0, Nothing, False and the zero Date); Empty starts
    ''' from this state and then assigns its own defaults through the setters.
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly rather than through the setters, so no change notification is
    ''' raised; the details list is stored by reference, not copied.
    ''' </summary>
    Sub New(ByVal [id] As Long, ByVal [invoiceNumber] As String, ByVal [applyTime] As Date, ByVal [requestTime] As Date, ByVal [requestUser] As String, ByVal [isAdjustment] As Boolean, ByVal [details] As List(Of MobileDeliveryDetail))
        _id = [id]
        _invoiceNumber = [invoiceNumber]
        _applyTime = [applyTime]
        _requestTime = [requestTime]
        _requestUser = [requestUser]
        _isAdjustment = [isAdjustment]
        _details = [details]
    End Sub
    Sub New(ByVal dictionary As IDictionary)
        ' The third argument is the fallback handed to DataHelper, and each one matches the value
        ' Empty assigns for that property.
        _id = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "Id", Long.MinValue)
        _invoiceNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InvoiceNumber", String.Empty)
        _applyTime = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "ApplyTime", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _requestTime = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "RequestTime", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _requestUser = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "RequestUser", String.Empty)
        _isAdjustment = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsAdjustment", False)
        ' Details has no list fallback, so a dictionary without a usable Details entry leaves the
        ' property Nothing and callers must check before iterating.
        _details = DataHelper.TryGetValueFromDictionary(Of List(Of MobileDeliveryDetail))(dictionary, "Details", Nothing)
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Lazily built snapshot of the field values keyed by property name; every setter resets it to
    ''' Nothing, so a read after any setter reflects the new value.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' These keys must stay identical to the ones the dictionary constructor reads so the
            ' dictionary can be passed back into New(IDictionary); Dictionary.Add throws if a key
            ' is added twice.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("Id", _id)
                _items.Add("InvoiceNumber", _invoiceNumber)
                _items.Add("ApplyTime", _applyTime)
                _items.Add("RequestTime", _requestTime)
                _items.Add("RequestUser", _requestUser)
                _items.Add("IsAdjustment", _isAdjustment)
                _items.Add("Details", _details)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' One shared instance per process, created on first access and returned on every later call,
    ''' so assigning its properties changes what every later caller of Empty sees.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As MobileDelivery
    Public Shared ReadOnly Property Empty() As MobileDelivery
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New MobileDelivery
                With emptyInstance
                    ' Going through the setters raises OnPropertyChanged for each value that
                    ' differs from the constructor default; Details stays Nothing and raises
                    ' nothing.
                    .Id = Long.MinValue
                    .InvoiceNumber = String.Empty
                    .ApplyTime = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .RequestTime = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .RequestUser = String.Empty
                    .IsAdjustment = False
                    .Details = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _id As Long
    Public Overridable Property Id() As Long
        Get
            Return _id
        End Get
        Set(ByVal value As Long)
            ' CObj boxes the Long, which is never Nothing, so the null clauses are always false
            ' and the test reduces to Not _id.Equals(value); assigning the current value is a
            ' no-op with no event.
            If ((CObj(_id) Is Nothing And Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _id.Equals(value)) _
                    OrElse (CObj(value) Is Nothing AndAlso Not CObj(_id) Is Nothing)) Then
                _id = value
                _items = Nothing
                OnPropertyChanged("Id")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _invoiceNumber As String
    Public Overridable Property InvoiceNumber() As String
        Get
            Return _invoiceNumber
        End Get
        Set(ByVal value As String)
            ' Tolerates Nothing on either side without calling Equals on a null field: Nothing to
            ' "x" or "x" to Nothing counts as a change, "x" to "x" does not, and "x" to "X" does
            ' because String.Equals is ordinal and case-sensitive.
            If ((_invoiceNumber Is Nothing And Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _invoiceNumber.Equals(value)) _
                    OrElse (value Is Nothing AndAlso Not _invoiceNumber Is Nothing)) Then
                _invoiceNumber = value
                _items = Nothing
                OnPropertyChanged("InvoiceNumber")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _applyTime As Date
    Public Overridable Property ApplyTime() As Date
        Get
            Return _applyTime
        End Get
        Set(ByVal value As Date)
            ' Date is a value type, so only the Equals clause decides, and it compares tick
            ' values.
            If ((CObj(_applyTime) Is Nothing And Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _applyTime.Equals(value)) _
                    OrElse (CObj(value) Is Nothing AndAlso Not CObj(_applyTime) Is Nothing)) Then
                _applyTime = value
                _items = Nothing
                OnPropertyChanged("ApplyTime")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _requestTime As Date
    Public Overridable Property RequestTime() As Date
        Get
            Return _requestTime
        End Get
        Set(ByVal value As Date)
            If ((CObj(_requestTime) Is Nothing And Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _requestTime.Equals(value)) _
                    OrElse (CObj(value) Is Nothing AndAlso Not CObj(_requestTime) Is Nothing)) Then
                _requestTime = value
                _items = Nothing
                OnPropertyChanged("RequestTime")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _requestUser As String
    Public Overridable Property RequestUser() As String
        Get
            Return _requestUser
        End Get
        Set(ByVal value As String)
            If ((_requestUser Is Nothing And Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _requestUser.Equals(value)) _
                    OrElse (value Is Nothing AndAlso Not _requestUser Is Nothing)) Then
                _requestUser = value
                _items = Nothing
                OnPropertyChanged("RequestUser")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _isAdjustment As Boolean
    Public Overridable Property IsAdjustment() As Boolean
        Get
            Return _isAdjustment
        End Get
        Set(ByVal value As Boolean)
            If ((CObj(_isAdjustment) Is Nothing And Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _isAdjustment.Equals(value)) _
                    OrElse (CObj(value) Is Nothing AndAlso Not CObj(_isAdjustment) Is Nothing)) Then
                _isAdjustment = value
                _items = Nothing
                OnPropertyChanged("IsAdjustment")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _details As List(Of MobileDeliveryDetail)
    Public Overridable Property Details() As List(Of MobileDeliveryDetail)
        Get
            Return _details
        End Get
        Set(ByVal value As List(Of MobileDeliveryDetail))
            ' List Equals is reference equality: assigning a different list with identical
            ' contents still raises a change, while adding or removing elements in the current
            ' list raises none and the Items entry keeps pointing at that same list.
            If ((_details Is Nothing And Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _details.Equals(value)) _
                    OrElse (value Is Nothing AndAlso Not _details Is Nothing)) Then
                _details = value
                _items = Nothing
                OnPropertyChanged("Details")
            End If
        End Set
    End Property
#End Region

#Region "PropertyInformation"
    ''' <summary>
    ''' Builds a fresh collection on every call, in the fixed order Id through Details;
    ''' Type.GetProperty returns Nothing for a name that matches no property, so these strings must
    ''' follow any rename.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim mxPropertyInfoCollection As New RENVATEC.Utilities.PropertyInfoCollection
        Dim candidateType As Type = GetType(MobileDelivery)
        With mxPropertyInfoCollection
            .Add(candidateType.GetProperty("Id"))
            .Add(candidateType.GetProperty("InvoiceNumber"))
            .Add(candidateType.GetProperty("ApplyTime"))
            .Add(candidateType.GetProperty("RequestTime"))
            .Add(candidateType.GetProperty("RequestUser"))
            .Add(candidateType.GetProperty("IsAdjustment"))
            .Add(candidateType.GetProperty("Details"))
        End With
        Return mxPropertyInfoCollection
    End Function

    ''' <summary>
    ''' Reader access uses exactly the same property set and order as PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region

End Class
End Namespace
