Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

''' <summary>
''' A concession on a store fee: from StartDate the fee of EntityFeeID is charged at Fee instead.
''' </summary>
<Serializable()> _
Public Class EntityFeeConcession
    Inherits MxBusinessObject

    Private _entityFeeID As Long
    Private _startDate As DateTime
    Private _fee As Double
    Private _items As Dictionary(Of String, Object)

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _entityFeeID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityFeeID", Long.MinValue)
        _startDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "StartDate", MxConstants.DATETIME_NULL)
        _fee = DataHelper.TryGetValueFromReader(Of Double)(reader, "Fee", Double.MinValue)
        If closeAfterRead Then reader.Close()
    End Sub

    Public Overridable Property EntityFeeID() As Long
        Get
            Return _entityFeeID
        End Get
        Set(ByVal value As Long)
            If _entityFeeID <> value Then
                _entityFeeID = value
                OnPropertyChanged("EntityFeeID")
                _items = Nothing
            End If
        End Set
    End Property

    Public Overridable Property StartDate() As DateTime
        Get
            Return _startDate
        End Get
        Set(ByVal value As DateTime)
            If _startDate <> value Then
                _startDate = value
                OnPropertyChanged("StartDate")
                _items = Nothing
            End If
        End Set
    End Property

    Public Overridable Property Fee() As Double
        Get
            Return _fee
        End Get
        Set(ByVal value As Double)
            If _fee <> value Then
                _fee = value
                OnPropertyChanged("Fee")
                _items = Nothing
            End If
        End Set
    End Property

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("EntityFeeID", _entityFeeID)
                _items.Add("StartDate", _startDate)
                _items.Add("Fee", _fee)
            End If
            Return _items
        End Get
    End Property

    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim result As New PropertyInfoCollection
        Dim t As Type = GetType(EntityFeeConcession)
        result.Add(t.GetProperty("EntityFeeID"))
        result.Add(t.GetProperty("StartDate"))
        result.Add(t.GetProperty("Fee"))
        Return result
    End Function

End Class
