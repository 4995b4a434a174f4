' Describes the currency an entity uses: a currency code, its symbol and a minor-unit symbol,
' keyed by entity ID. Values arrive through one of five constructors; the reader constructor reads
' the row already current, and the list class drives it row by row before closing the reader.
' Every setter clears the cached Items dictionary so it reflects the latest values, and Empty
' returns one shared instance with Int64.MinValue and empty strings.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

<Serializable()> Public Class EntityCurrency
    Inherits MxBusinessObject

    Private _entityID As Int64
    Public Property EntityID() As Int64
        Get
            Return _entityID
        End Get
        Set(ByVal value As Int64)
            _entityID = value
            _items = Nothing
        End Set
    End Property

    Private _currencyCode As String
    Public Property CurrencyCode() As String
        Get
            Return _currencyCode
        End Get
        Set(ByVal value As String)
            _currencyCode = value
            _items = Nothing
        End Set
    End Property

    Private _symbol As String
    Public Property Symbol() As String
        Get
            Return _symbol
        End Get
        Set(ByVal value As String)
            _symbol = value
            _items = Nothing
        End Set
    End Property

    Private _minorSymbol As String
    Public Property MinorSymbol() As String
        Get
            Return _minorSymbol
        End Get
        Set(ByVal value As String)
            _minorSymbol = value
            _items = Nothing
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Sub New(entityID As Int64, currencyCode As String, symbol As String, minorSymbol As String)
        _entityID = entityID
        _currencyCode = currencyCode
        _symbol = symbol
        _minorSymbol = minorSymbol
    End Sub

    ''' <summary>
    ''' Reads the current row only; with the default closeAfterRead of True the reader is closed
    ''' straight after, so a caller wanting more rows must pass False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Int64.MinValue)
        ' All three text fields use Nothing as their default here, while the dictionary
        ' constructor uses String.Empty, so callers comparing against Empty's String.Empty values
        ' should allow for Nothing.
        _currencyCode = MxDataUtility.TryGetValueFromReader(reader, "CurrencyCode", DirectCast(Nothing, String))
        _symbol = MxDataUtility.TryGetValueFromReader(reader, "Symbol", DirectCast(Nothing, String))
        _minorSymbol = MxDataUtility.TryGetValueFromReader(reader, "MinorSymbol", DirectCast(Nothing, String))
        If closeAfterRead Then reader.Close()
    End Sub

    Sub New(ByVal dictionary As IDictionary)
        _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Int64.MinValue)
        _currencyCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "CurrencyCode", String.Empty)
        _symbol = MxDataUtility.TryGetValueFromDictionary(dictionary, "Symbol", String.Empty)
        _minorSymbol = MxDataUtility.TryGetValueFromDictionary(dictionary, "MinorSymbol", String.Empty)
    End Sub

    Public Sub New(ByVal source As EntityCurrency)
        ' Copies the four values into a new object; with only an Int64 and immutable strings,
        ' edits to the copy never reach the source.
        Me.EntityID = source.EntityID
        Me.CurrencyCode = source.CurrencyCode
        Me.Symbol = source.Symbol
        Me.MinorSymbol = source.MinorSymbol
    End Sub

    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Keys are added as EntityID, CurrencyCode, Symbol, MinorSymbol, and the same
            ' dictionary object is returned to every caller until a setter resets it.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                _items.Add("EntityID", _entityID)
                _items.Add("CurrencyCode", _currencyCode)
                _items.Add("Symbol", _symbol)
                _items.Add("MinorSymbol", _minorSymbol)
            End If

            Return _items
        End Get
    End Property

    Private Shared _empty As EntityCurrency
    Public Shared ReadOnly Property Empty() As EntityCurrency
        Get
            ' Every later caller receives this exact instance, so editing its Symbol, for example,
            ' alters Empty everywhere.
            If _empty Is Nothing Then
                Dim emptyInstance As New EntityCurrency
                With emptyInstance
                    .EntityID = Int64.MinValue
                    .CurrencyCode = String.Empty
                    .Symbol = String.Empty
                    .MinorSymbol = String.Empty
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property


End Class

<Serializable()> Public Class EntityCurrencyList
    Inherits List(Of EntityCurrency)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()

        ' One EntityCurrency per row, in the order the reader returns them; the loop ends when
        ' Read returns False.
        Do While reader.Read()
            MyBase.Add(New EntityCurrency(reader, False))
        Loop

        If reader.IsClosed = False Then
            reader.Close()
        End If
    End Sub


    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(ToArray())
    End Function

End Class
