' Holds one delivery detail row as four values (an id, a price, a received quantity and a returned
' quantity) on top of EntityBase. Each property setter stores a changed value, clears the cached
' Items dictionary and raises OnPropertyChanged, so Items is rebuilt from the fields the next time
' it is read. Instances come from the default, field-by-field or dictionary constructor. Empty
' hands out one shared instance filled with MinValue sentinels, and PropertyInformation lists the
' four properties through reflection.
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Namespace Mobile
<Serializable> _
Public Class MobileDeliveryDetail
    Inherits Brinofen.Common.Domain.EntityBase

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _id As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _price As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _receivedQuantity As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _returnedQuantity As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As MobileDeliveryDetail

    Public Overridable Property Id() As Long
        Get
            Return _id
        End Get
        Set(ByVal value As Long)
            ' Boxing a Long with CObj never gives Nothing, so only the Equals clause decides. The
            ' setter acts only when the value differs: setting Id to 5 twice on a new instance
            ' raises one change event.
            If (CObj(_id) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _id.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_id) IsNot Nothing)) Then
                _id = value
                ' Clearing the cache keeps Items in step with the fields. Without it, Items would
                ' keep returning the values it captured on its first read.
                _items = Nothing
                OnPropertyChanged("Id")
            End If
        End Set
    End Property

    Public Overridable Property Price() As Decimal
        Get
            Return _price
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value, so changing 1.0 to 1.00 is not a change: no
            ' event fires and the stored scale stays as it was.
            If (CObj(_price) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _price.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_price) IsNot Nothing)) Then
                _price = value
                _items = Nothing
                OnPropertyChanged("Price")
            End If
        End Set
    End Property

    Public Overridable Property ReceivedQuantity() As Decimal
        Get
            Return _receivedQuantity
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_receivedQuantity) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _receivedQuantity.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_receivedQuantity) IsNot Nothing)) Then
                _receivedQuantity = value
                _items = Nothing
                OnPropertyChanged("ReceivedQuantity")
            End If
        End Set
    End Property

    Public Overridable Property ReturnedQuantity() As Decimal
        Get
            Return _returnedQuantity
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_returnedQuantity) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _returnedQuantity.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_returnedQuantity) IsNot Nothing)) Then
                _returnedQuantity = value
                _items = Nothing
                OnPropertyChanged("ReturnedQuantity")
            End If
        End Set
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Writes the fields directly, so no OnPropertyChanged is raised. _items is still Nothing here,
    ''' so Items builds from these values.
    ''' </summary>
    Public Sub New(ByVal id As Long, ByVal price As Decimal, ByVal receivedQuantity As Decimal, ByVal returnedQuantity As Decimal)
        _id = id
        _price = price
        _receivedQuantity = receivedQuantity
        _returnedQuantity = returnedQuantity
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        ' Each fallback argument is the same MinValue sentinel that Empty assigns.
        _id = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "Id", Long.MinValue)
        _price = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Price", Decimal.MinValue)
        _receivedQuantity = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ReceivedQuantity", Decimal.MinValue)
        _returnedQuantity = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ReturnedQuantity", Decimal.MinValue)
    End Sub

    ''' <summary>
    ''' A lazily built snapshot of the fields keyed by property name. The values are boxed copies,
    ''' so editing the returned dictionary leaves the fields unchanged.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("Id", _id)
                _items.Add("Price", _price)
                _items.Add("ReceivedQuantity", _receivedQuantity)
                _items.Add("ReturnedQuantity", _returnedQuantity)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Built on the first read and then returned as the same shared instance every time, so a
    ''' setter call on it is seen by every later caller of Empty. Its values go through the setters,
    ''' so each MinValue, which differs from the default zero, raises a change event on the new
    ''' instance.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As MobileDeliveryDetail
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New MobileDeliveryDetail()
                With emptyInstance
                    .Id = Long.MinValue
                    .Price = Decimal.MinValue
                    .ReceivedQuantity = Decimal.MinValue
                    .ReturnedQuantity = Decimal.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#Region "Property Info"
    ''' <summary>
    ''' Builds a new collection on each call. The strings must match the property names exactly,
    ''' because Type.GetProperty looks them up by name and returns Nothing when none matches.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection 
        Dim results As New PropertyInfoCollection
        With GetType(MobileDeliveryDetail)
            results.Add(.GetProperty("Id"))
            results.Add(.GetProperty("Price"))
            results.Add(.GetProperty("ReceivedQuantity"))
            results.Add(.GetProperty("ReturnedQuantity"))
        End With
        Return results
    End Function

    ''' <summary>
    ''' Readers use the same four properties as PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()   
    End Function

#End Region

End Class

End Namespace
