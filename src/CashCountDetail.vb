Imports System.Xml.Serialization
Imports Brinofen.Common.Domain

''' <summary>
''' One line of a cash count: how many of one denomination (its Denomination.Code) were counted,
''' and what they come to.
''' </summary>
<Serializable()> _
Public Class CashCountDetail
    Inherits EntityBase

    ''' <summary>
    ''' The three fields back the properties and are mirrored by the Items cache.
    ''' </summary>
    Private _denominationCode As String
    Private _quantity As Integer
    Private _amount As Decimal
    ''' <summary>
    ''' This caches the Items dictionary. Each setter clears it so the next read rebuilds it from
    ''' current values.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The copy takes the three values but not the cache, so the new line builds its own Items.
    ''' AddByDenomination relies on this so it never shares a line with its source.
    ''' </summary>
    Public Sub New(ByVal source As CashCountDetail)
        _denominationCode = source.DenominationCode
        _quantity = source.Quantity
        _amount = source.Amount
    End Sub

    Public Overridable Property DenominationCode() As String
        Get
            Return _denominationCode
        End Get
        Set(ByVal value As String)
            ' The shared String.Equals accepts Nothing on either side, so assigning the first code
            ' cannot throw.
            If Not String.Equals(_denominationCode, value) Then
                _denominationCode = value
                ' Clearing here matters: without it, Items would keep showing the old code after a
                ' change.
                _items = Nothing
                OnPropertyChanged("DenominationCode")
            End If
        End Set
    End Property

    Public Overridable Property Quantity() As Integer
        Get
            Return _quantity
        End Get
        Set(ByVal value As Integer)
            ' Assigning an equal value raises no event and keeps the cache. For example, Quantity
            ' 3 set to 3 does nothing, while 3 set to 5 clears _items, so the next Items read
            ' shows Quantity 5.
            If _quantity <> value Then
                _quantity = value
                _items = Nothing
                OnPropertyChanged("Quantity")
            End If
        End Set
    End Property

    Public Overridable Property Amount() As Decimal
        Get
            Return _amount
        End Get
        Set(ByVal value As Decimal)
            If _amount <> value Then
                _amount = value
                _items = Nothing
                OnPropertyChanged("Amount")
            End If
        End Set
    End Property

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The cache is built lazily on first read. Its keys match the property names.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("DenominationCode", _denominationCode)
                _items.Add("Quantity", _quantity)
                _items.Add("Amount", _amount)
            End If
            Return _items
        End Get
    End Property

End Class
