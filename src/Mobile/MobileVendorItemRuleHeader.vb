' Represents a rule header as a serializable entity carrying an id, a list of vendor codes, two
' lists of zone ids and an apply date. Values arrive through the positional constructor, a keyed
' dictionary, or setters that compare old and new values and, when they differ, clear the cached
' Items dictionary and call OnPropertyChanged. Items and PropertyInformation expose the same five
' values in the same order. Empty returns one shared instance in which all three lists are left
' Nothing.
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports System.Collections.Generic
Imports System.Xml.Serialization

Namespace Mobile
<Serializable()> _
Public Class MobileVendorItemRuleHeader
    Inherits EntityBase
    
#Region "Constructors"

    ''' <summary>
    ''' Leaves Id at 0, the lists at Nothing and ApplyDate at the zero Date until properties are
    ''' assigned.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' Keeps the caller's three lists by reference, so later edits the caller makes to them show
    ''' through this object without any notification.
    ''' </summary>
    Sub New(ByVal [id] As Long, ByVal [vendorCodes] As List(Of String), ByVal [currentlyInZoneIds] As List(Of Integer), ByVal [removedFromZoneIds] As List(Of Integer), ByVal [applyDate] As Date)
        _id = [id]
        _vendorCodes = [vendorCodes]
        _currentlyInZoneIds = [currentlyInZoneIds]
        _removedFromZoneIds = [removedFromZoneIds]
        _applyDate = [applyDate]
    End Sub

    ''' <summary>
    ''' Only Id and ApplyDate get non-null fallbacks; the three list fallbacks are Nothing, so
    ''' consumers must handle a missing list.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _id = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "Id", Long.MinValue)
        _vendorCodes = DataHelper.TryGetValueFromDictionary(Of List(Of String))(dictionary, "VendorCodes", Nothing)
        _currentlyInZoneIds = DataHelper.TryGetValueFromDictionary(Of List(Of Integer))(dictionary, "CurrentlyInZoneIds", Nothing)
        _removedFromZoneIds = DataHelper.TryGetValueFromDictionary(Of List(Of Integer))(dictionary, "RemovedFromZoneIds", Nothing)
        _applyDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "ApplyDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' Cached name-to-value dictionary, built on first read and reset by every setter; the list
    ''' entries hold the same list objects as the fields.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Keys match those read by the dictionary constructor, which lets this dictionary be
            ' fed back into New(IDictionary).
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("Id", _id)
                _items.Add("VendorCodes", _vendorCodes)
                _items.Add("CurrentlyInZoneIds", _currentlyInZoneIds)
                _items.Add("RemovedFromZoneIds", _removedFromZoneIds)
                _items.Add("ApplyDate", _applyDate)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As MobileVendorItemRuleHeader
    ''' <summary>
    ''' Built once through the setters and then cached for all callers; the three list assignments
    ''' match the default Nothing and raise no notification, while Id and ApplyDate raise one each
    ''' if they differ from the defaults.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As MobileVendorItemRuleHeader
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New MobileVendorItemRuleHeader
                With emptyInstance
                    .Id = Long.MinValue
                    .VendorCodes = Nothing
                    .CurrentlyInZoneIds = Nothing
                    .RemovedFromZoneIds = Nothing
                    .ApplyDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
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
            ' The boxed Long is never Nothing, so only Not _id.Equals(value) can make this true;
            ' e.g. 5 to 5 does nothing, 5 to 6 stores, clears Items and notifies.
            If ((CObj(_id) Is Nothing And Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _id.Equals(value)) _
                    OrElse (CObj(value) Is Nothing AndAlso Not CObj(_id) Is Nothing)) Then
                _id = value
                _items = Nothing
                OnPropertyChanged("Id")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorCodes As List(Of String)
    Public Overridable Property VendorCodes() As List(Of String)
        Get
            Return _vendorCodes
        End Get
        Set(ByVal value As List(Of String))
            ' Equality here is by list reference: a new list with the same codes counts as a
            ' change, while editing the existing list in place never reaches this setter.
            If ((_vendorCodes Is Nothing And Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _vendorCodes.Equals(value)) _
                    OrElse (value Is Nothing AndAlso Not _vendorCodes Is Nothing)) Then
                _vendorCodes = value
                _items = Nothing
                OnPropertyChanged("VendorCodes")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _currentlyInZoneIds As List(Of Integer)
    Public Overridable Property CurrentlyInZoneIds() As List(Of Integer)
        Get
            Return _currentlyInZoneIds
        End Get
        Set(ByVal value As List(Of Integer))
            If ((_currentlyInZoneIds Is Nothing And Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _currentlyInZoneIds.Equals(value)) _
                    OrElse (value Is Nothing AndAlso Not _currentlyInZoneIds Is Nothing)) Then
                _currentlyInZoneIds = value
                _items = Nothing
                OnPropertyChanged("CurrentlyInZoneIds")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _removedFromZoneIds As List(Of Integer)
    Public Overridable Property RemovedFromZoneIds() As List(Of Integer)
        Get
            Return _removedFromZoneIds
        End Get
        Set(ByVal value As List(Of Integer))
            If ((_removedFromZoneIds Is Nothing And Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _removedFromZoneIds.Equals(value)) _
                    OrElse (value Is Nothing AndAlso Not _removedFromZoneIds Is Nothing)) Then
                _removedFromZoneIds = value
                _items = Nothing
                OnPropertyChanged("RemovedFromZoneIds")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _applyDate As Date
    Public Overridable Property ApplyDate() As Date
        Get
            Return _applyDate
        End Get
        Set(ByVal value As Date)
            ' Dates compare by ticks; the null clauses cannot fire for a boxed Date.
            If ((CObj(_applyDate) Is Nothing And Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _applyDate.Equals(value)) _
                    OrElse (CObj(value) Is Nothing AndAlso Not CObj(_applyDate) Is Nothing)) Then
                _applyDate = value
                _items = Nothing
                OnPropertyChanged("ApplyDate")
            End If
        End Set
    End Property
#End Region

#Region "PropertyInformation"
    ''' <summary>
    ''' A new collection is built on each call, with properties in declaration order; an unmatched
    ''' name would add Nothing because GetProperty returns Nothing.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim mxPropertyInfoCollection As New RENVATEC.Utilities.PropertyInfoCollection
        Dim candidateType As Type = GetType(MobileVendorItemRuleHeader)
        With mxPropertyInfoCollection
            .Add(candidateType.GetProperty("Id"))
            .Add(candidateType.GetProperty("VendorCodes"))
            .Add(candidateType.GetProperty("CurrentlyInZoneIds"))
            .Add(candidateType.GetProperty("RemovedFromZoneIds"))
            .Add(candidateType.GetProperty("ApplyDate"))
        End With
        Return mxPropertyInfoCollection
    End Function

    ''' <summary>
    ''' Returns the same set as PropertyInformation, so reader-style access sees all five
    ''' properties.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region

End Class
End Namespace
