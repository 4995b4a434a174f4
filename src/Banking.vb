Imports System.Xml.Serialization
Imports Brinofen.Common.Domain

''' <summary>
''' A store's banking header for one business day: the deposits and transactions of offline banking hang on its BankingID.
''' </summary>
<Serializable()> _
Public Class Banking
    Inherits EntityBase

    Private _bankingID As Long
    Private _entityID As Long
    Private _businessDay As DateTime
    Private _items As Dictionary(Of String, Object)

    Public Sub New()
    End Sub

    Public Overridable Property BankingID() As Long
        Get
            Return _bankingID
        End Get
        Set(ByVal value As Long)
            If _bankingID <> value Then
                _bankingID = value
                OnPropertyChanged("BankingID")
                _items = Nothing
            End If
        End Set
    End Property

    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            If _entityID <> value Then
                _entityID = value
                OnPropertyChanged("EntityID")
                _items = Nothing
            End If
        End Set
    End Property

    Public Overridable Property BusinessDay() As DateTime
        Get
            Return _businessDay
        End Get
        Set(ByVal value As DateTime)
            If _businessDay <> value Then
                _businessDay = value
                OnPropertyChanged("BusinessDay")
                _items = Nothing
            End If
        End Set
    End Property

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("BankingID", _bankingID)
                _items.Add("EntityID", _entityID)
                _items.Add("BusinessDay", _businessDay)
            End If
            Return _items
        End Get
    End Property

End Class
