Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

''' <summary>
''' A store's cash-up limits: the lowest and highest float a register may start with.
''' </summary>
<Serializable()> _
Public Class CashUpSettings
    Inherits EntityBase

    Private _entityID As Long
    Private _floatMinimum As Decimal
    Private _floatMaximum As Decimal
    Private _items As Dictionary(Of String, Object)

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _floatMinimum = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "FloatMinimum", Decimal.MinValue)
        _floatMaximum = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "FloatMaximum", Decimal.MinValue)
        If closeAfterRead Then reader.Close()
    End Sub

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

    Public Overridable Property FloatMinimum() As Decimal
        Get
            Return _floatMinimum
        End Get
        Set(ByVal value As Decimal)
            If _floatMinimum <> value Then
                _floatMinimum = value
                OnPropertyChanged("FloatMinimum")
                _items = Nothing
            End If
        End Set
    End Property

    Public Overridable Property FloatMaximum() As Decimal
        Get
            Return _floatMaximum
        End Get
        Set(ByVal value As Decimal)
            If _floatMaximum <> value Then
                _floatMaximum = value
                OnPropertyChanged("FloatMaximum")
                _items = Nothing
            End If
        End Set
    End Property

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("EntityID", _entityID)
                _items.Add("FloatMinimum", _floatMinimum)
                _items.Add("FloatMaximum", _floatMaximum)
            End If
            Return _items
        End Get
    End Property

    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim result As New PropertyInfoCollection
        Dim t As Type = GetType(CashUpSettings)
        result.Add(t.GetProperty("EntityID"))
        result.Add(t.GetProperty("FloatMinimum"))
        result.Add(t.GetProperty("FloatMaximum"))
        Return result
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
