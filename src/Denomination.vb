''' <summary>
''' One note or coin of a currency, as CurrencyInfo.GetDenominationSet reads it from the currency's
''' definition: Code is "Maj" or "Min" and the face value ("Maj50", "Min20"); Scale is 1 for a major
''' unit and 100 for a minor one, so Value / Scale is the amount in major units.
''' </summary>
<Serializable()> _
Public Class Denomination

    Private ReadOnly _code As String
    Private ReadOnly _value As Double
    Private ReadOnly _scale As Integer
    Private ReadOnly _sortingIndex As Integer
    Private ReadOnly _symbol As String

    Public Sub New(ByVal code As String, ByVal value As Double, ByVal scale As Integer, ByVal sortingIndex As Integer, ByVal symbol As String)
        _code = code
        _value = value
        _scale = scale
        _sortingIndex = sortingIndex
        _symbol = symbol
    End Sub

    Public ReadOnly Property Code() As String
        Get
            Return _code
        End Get
    End Property

    Public ReadOnly Property Value() As Double
        Get
            Return _value
        End Get
    End Property

    Public ReadOnly Property Scale() As Integer
        Get
            Return _scale
        End Get
    End Property

    Public ReadOnly Property SortingIndex() As Integer
        Get
            Return _sortingIndex
        End Get
    End Property

    Public ReadOnly Property Symbol() As String
        Get
            Return _symbol
        End Get
    End Property

End Class
