Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace CashManagement.Reporting

    ''' <summary>
    ''' Opening count row of the float report: the float counted at the start of the day, by whom and when.
    ''' </summary>
    <Serializable()> _
    Public Class OpeningCount
        Inherits EntityBase

        Private _floatNumber As String
        Private _cashier As String
        Private _counted As Decimal
        Private _timeStamp As DateTime
        Private _items As Dictionary(Of String, Object)

        Public Sub New()
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            _floatNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "FloatNumber", CStr(Nothing))
            _cashier = DataHelper.TryGetValueFromReader(Of String)(reader, "Cashier", CStr(Nothing))
            _counted = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Counted", Decimal.MinValue)
            _timeStamp = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "TimeStamp", MxConstants.DATETIME_NULL)
            If closeAfterRead Then reader.Close()
        End Sub

        Public Overridable Property FloatNumber() As String
            Get
                Return _floatNumber
            End Get
            Set(ByVal value As String)
                If Not String.Equals(_floatNumber, value) Then
                    _floatNumber = value
                    OnPropertyChanged("FloatNumber")
                    _items = Nothing
                End If
            End Set
        End Property

        Public Overridable Property Cashier() As String
            Get
                Return _cashier
            End Get
            Set(ByVal value As String)
                If Not String.Equals(_cashier, value) Then
                    _cashier = value
                    OnPropertyChanged("Cashier")
                    _items = Nothing
                End If
            End Set
        End Property

        Public Overridable Property Counted() As Decimal
            Get
                Return _counted
            End Get
            Set(ByVal value As Decimal)
                If _counted <> value Then
                    _counted = value
                    OnPropertyChanged("Counted")
                    _items = Nothing
                End If
            End Set
        End Property

        Public Overridable Property TimeStamp() As DateTime
            Get
                Return _timeStamp
            End Get
            Set(ByVal value As DateTime)
                If _timeStamp <> value Then
                    _timeStamp = value
                    OnPropertyChanged("TimeStamp")
                    _items = Nothing
                End If
            End Set
        End Property

        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("FloatNumber", _floatNumber)
                    _items.Add("Cashier", _cashier)
                    _items.Add("Counted", _counted)
                    _items.Add("TimeStamp", _timeStamp)
                End If
                Return _items
            End Get
        End Property

        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim result As New PropertyInfoCollection
            Dim t As Type = GetType(OpeningCount)
            result.Add(t.GetProperty("FloatNumber"))
            result.Add(t.GetProperty("Cashier"))
            result.Add(t.GetProperty("Counted"))
            result.Add(t.GetProperty("TimeStamp"))
            Return result
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

    End Class

End Namespace
