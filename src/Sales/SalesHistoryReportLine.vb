' Holds one line of a sales history: an entity name, a trading date and a net sales amount. It can
' be built from arguments, from a DataRow, or from an IDictionary. As in the other entities here,
' each setter changes its field only on a real difference, then clears the cached Items dictionary
' and calls OnPropertyChanged. MxConstants.DATETIME_NULL and Decimal.MinValue are the defaults
' passed for missing values and are what Empty stores.
Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data.DataHelper
Imports Brinofen.Common.Domain

Namespace Sales

    <Serializable()> _
    Public Class SalesHistoryReportLine
        Inherits EntityBase

        Private _entityName As String
        Private _tradingDate As Date
        Private _netSales As Decimal

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Stores the arguments unchecked; _items stays Nothing until Items is first read.
        ''' </summary>
        Public Sub New(ByVal entityName As String, ByVal tradingDate As Date, ByVal netSales As Decimal)
            _entityName = entityName
            _tradingDate = tradingDate
            _netSales = netSales
        End Sub

        ''' <summary>
        ''' Reads from a DataRow rather than a reader, so there is nothing to close. A missing
        ''' EntityName becomes Nothing here, whereas the dictionary path and Empty use String.Empty.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            _entityName = TryGetValueFromRow(Of String)(row, "EntityName", Nothing)
            _tradingDate = TryGetValueFromRow(Of Date)(row, "TradingDate", MxConstants.DATETIME_NULL)
            ' Decimal.MinValue is passed as the NetSales default, the same marker Empty stores.
            _netSales = TryGetValueFromRow(Of Decimal)(row, "NetSales", Decimal.MinValue)
        End Sub

        ''' <summary>
        ''' Same defaults as the DataRow path except EntityName, which falls back to String.Empty.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _entityName = TryGetValueFromDictionary(Of String)(dictionary, "EntityName", String.Empty)
            _tradingDate = TryGetValueFromDictionary(Of Date)(dictionary, "TradingDate", MxConstants.DATETIME_NULL)
            _netSales = TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSales", Decimal.MinValue)
        End Sub

        Private _items As Dictionary(Of String, Object)
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Built once from the current fields and reused until a setter sets _items to
                ' Nothing. Date and Decimal are boxed, so the entries keep the values from build
                ' time.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)()
                    _items.Add("EntityName", _entityName)
                    _items.Add("TradingDate", _tradingDate)
                    _items.Add("NetSales", _netSales)
                End If

                Return (_items)
            End Get
        End Property

        Private Shared _empty As SalesHistoryReportLine
        Public Shared ReadOnly Property Empty() As SalesHistoryReportLine
            Get
                ' Shared by every caller and created on first use. The setters raise
                ' OnPropertyChanged for all three fields because each differs from the fresh
                ' instance's starting value.
                If _empty Is Nothing Then
                    Dim emptyInstance As New SalesHistoryReportLine
                    With emptyInstance
                        .EntityName = String.Empty
                        .TradingDate = MxConstants.DATETIME_NULL
                        .NetSales = Decimal.MinValue
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        Public Overridable Property EntityName() As String
            Get
                Return _entityName
            End Get
            Set(ByVal Value As String)
                ' Null-safe ordinal comparison; for example, "Store 1" to "store 1" counts as a
                ' change.
                If (_entityName Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _entityName.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _entityName Is Nothing) Then
                    _entityName = Value
                    _items = Nothing
                    OnPropertyChanged("EntityName")
                End If
            End Set
        End Property

        Public Overridable Property TradingDate() As Date
            Get
                Return _tradingDate
            End Get
            Set(ByVal Value As Date)
                ' Date equality compares ticks only, so a value with the same ticks but a
                ' different Kind is treated as unchanged.
                If Not _tradingDate = Value Then
                    _tradingDate = Value
                    _items = Nothing
                    OnPropertyChanged("TradingDate")
                End If
            End Set
        End Property

        Public Overridable Property NetSales() As Decimal
            Get
                Return _netSales
            End Get
            Set(ByVal Value As Decimal)
                ' Decimal equality compares numeric value and ignores scale. Setting 10.50 over a
                ' stored 10.5 therefore raises nothing and keeps 10.5.
                If Not _netSales = Value Then
                    _netSales = Value
                    _items = Nothing
                    OnPropertyChanged("NetSales")
                End If
            End Set
        End Property

#Region "Add PropertyInformation"
        ''' <summary>
        ''' Builds a new collection per call, with the three properties in this order. A name with
        ''' no matching public property adds Nothing.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim infoCol As New PropertyInfoCollection()
            With GetType(SalesHistoryReportLine)
                infoCol.Add(.GetProperty("EntityName"))
                infoCol.Add(.GetProperty("TradingDate"))
                infoCol.Add(.GetProperty("NetSales"))
            End With
            Return infoCol
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function
#End Region

    End Class
End Namespace
