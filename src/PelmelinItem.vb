Imports System.Xml.Serialization
Imports Brinofen.Common.Data

''' <summary>
''' An item quantity tracked for the Pelmelin projection; TrackerType is one of PelmelinItemTrackerType.
''' </summary>
<Serializable()> _
Public Class PelmelinItem
    Inherits MxBusinessObject

    Private _itemID As Long
    Private _trackerType As String
    Private _quantity As Decimal
    Private _items As Dictionary(Of String, Object)

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _itemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
        _trackerType = DataHelper.TryGetValueFromReader(Of String)(reader, "TrackerType", CStr(Nothing))
        _quantity = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Quantity", Decimal.MinValue)
        If closeAfterRead Then reader.Close()
    End Sub

    Public Overridable Property ItemID() As Long
        Get
            Return _itemID
        End Get
        Set(ByVal value As Long)
            If _itemID <> value Then
                _itemID = value
                OnPropertyChanged("ItemID")
                _items = Nothing
            End If
        End Set
    End Property

    Public Overridable Property TrackerType() As String
        Get
            Return _trackerType
        End Get
        Set(ByVal value As String)
            If Not String.Equals(_trackerType, value) Then
                _trackerType = value
                OnPropertyChanged("TrackerType")
                _items = Nothing
            End If
        End Set
    End Property

    Public Overridable Property Quantity() As Decimal
        Get
            Return _quantity
        End Get
        Set(ByVal value As Decimal)
            If _quantity <> value Then
                _quantity = value
                OnPropertyChanged("Quantity")
                _items = Nothing
            End If
        End Set
    End Property

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ItemID", _itemID)
                _items.Add("TrackerType", _trackerType)
                _items.Add("Quantity", _quantity)
            End If
            Return _items
        End Get
    End Property

End Class
