' Holds one row of a second weekly activity report, with the same counts as the first report type
' but with DinnerSalesTotal in place of LunchSalesTotal, placed before Ready2GoCount. Values come
' from positional arguments, a DataRow, the current IDataReader record or an IDictionary, each
' looked up under the property's own name. Items offers a lazily built name-to-value dictionary
' that every setter discards, so reads after a change see fresh values. Empty hands out one shared
' default instance, and PropertyInformation gives the properties in the same fixed order as Items.
Namespace ElvoLio
<System.Serializable()> _
    Public Class ReportWeeklyActivityds2
        Inherits Brinofen.BusinessObjects.MxBusinessObject


        ''' <summary>
        ''' Constructors write backing fields like this one directly; code outside the class should
        ''' use the property so that the cached Items dictionary is dropped.
        ''' </summary>
        Private _counterCount As Decimal = 0
        Public Overridable Property CounterCount As Decimal
            Get
                Return _counterCount
            End Get
            Set(ByVal value As Decimal)
                ' Clearing _items here, as every setter in this class does, forces the next Items
                ' read to rebuild from current fields; setting Other to 3 then makes
                ' Items("Other") return 3.
                _counterCount = value
                ' reset the items collection if any properties change to ensure that the items are 
                ' consistent with the properties
                _items = Nothing
            End Set
        End Property


        Private _salesItemQuantity As Decimal = 0
        Public Overridable Property SalesItemQuantity As Decimal
            Get
                Return _salesItemQuantity
            End Get
            Set(ByVal value As Decimal)
                _salesItemQuantity = value
                ' reset the items collection if any properties change to ensure that the items are 
                ' consistent with the properties
                _items = Nothing
            End Set
        End Property


        Private _totalOnlinePickupCount As Decimal = 0
        Public Overridable Property TotalOnlinePickupCount As Decimal
            Get
                Return _totalOnlinePickupCount
            End Get
            Set(ByVal value As Decimal)
                _totalOnlinePickupCount = value
                ' reset the items collection if any properties change to ensure that the items are 
                ' consistent with the properties
                _items = Nothing
            End Set
        End Property


        Private _totalPickupCount As Decimal = 0
        Public Overridable Property TotalPickupCount As Decimal
            Get
                Return _totalPickupCount
            End Get
            Set(ByVal value As Decimal)
                _totalPickupCount = value
                ' reset the items collection if any properties change to ensure that the items are 
                ' consistent with the properties
                _items = Nothing
            End Set
        End Property


        Private _totalOnlineDelCount As Decimal = 0
        Public Overridable Property TotalOnlineDelCount As Decimal
            Get
                Return _totalOnlineDelCount
            End Get
            Set(ByVal value As Decimal)
                _totalOnlineDelCount = value
                ' reset the items collection if any properties change to ensure that the items are 
                ' consistent with the properties
                _items = Nothing
            End Set
        End Property


        Private _totalDeliveryCount As Decimal = 0
        Public Overridable Property TotalDeliveryCount As Decimal
            Get
                Return _totalDeliveryCount
            End Get
            Set(ByVal value As Decimal)
                _totalDeliveryCount = value
                ' reset the items collection if any properties change to ensure that the items are 
                ' consistent with the properties
                _items = Nothing
            End Set
        End Property


        ''' <summary>
        ''' DinnerSalesTotal sits between TotalDeliveryCount and Ready2GoCount in the constructor
        ''' arguments, every loader, Items and PropertyInformation, so code that relies on position
        ''' must use that order.
        ''' </summary>
        Private _dinnerSalesTotal As Decimal = 0
        Public Overridable Property DinnerSalesTotal As Decimal
            Get
                Return _dinnerSalesTotal
            End Get
            Set(ByVal value As Decimal)
                _dinnerSalesTotal = value
                ' reset the items collection if any properties change to ensure that the items are 
                ' consistent with the properties
                _items = Nothing
            End Set
        End Property


        Private _ready2GoCount As Decimal = 0
        Public Overridable Property Ready2GoCount As Decimal
            Get
                Return _ready2GoCount
            End Get
            Set(ByVal value As Decimal)
                _ready2GoCount = value
                ' reset the items collection if any properties change to ensure that the items are 
                ' consistent with the properties
                _items = Nothing
            End Set
        End Property


        Private _other As Decimal = 0
        Public Overridable Property Other As Decimal
            Get
                Return _other
            End Get
            Set(ByVal value As Decimal)
                _other = value
                ' reset the items collection if any properties change to ensure that the items are 
                ' consistent with the properties
                _items = Nothing
            End Set
        End Property


        ''' <summary>
        ''' Has no initializer, so it stays Nothing unless a constructor or setter assigns it; Empty
        ''' and the dictionary loader use String.Empty instead.
        ''' </summary>
        Private _tradingDate As String
        Public Overridable Property TradingDate As String
            Get
                Return _tradingDate
            End Get
            Set(ByVal value As String)
                _tradingDate = value
                ' reset the items collection if any properties change to ensure that the items are 
                ' consistent with the properties
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' Leaves all Decimal fields at 0 and TradingDate at Nothing; every other constructor runs
        ''' this first.
        ''' </summary>
        Public Sub New()
            ' Do nothing.
        End Sub

        ''' <summary>
        ''' dinnerSalesTotal is the seventh argument, ahead of ready2GoCount and other, unlike the
        ''' lunch total's position in the first report type.
        ''' </summary>
        Public Sub New(ByVal counterCount As Decimal, ByVal salesItemQuantity As Decimal, ByVal totalOnlinePickupCount As Decimal, ByVal totalPickupCount As Decimal, ByVal totalOnlineDelCount As Decimal, ByVal totalDeliveryCount As Decimal, ByVal dinnerSalesTotal As Decimal, ByVal ready2GoCount As Decimal, ByVal other As Decimal, ByVal tradingDate As String)
            Me.New()
            _counterCount = counterCount
            _salesItemQuantity = salesItemQuantity
            _totalOnlinePickupCount = totalOnlinePickupCount
            _totalPickupCount = totalPickupCount
            _totalOnlineDelCount = totalOnlineDelCount
            _totalDeliveryCount = totalDeliveryCount
            _dinnerSalesTotal = dinnerSalesTotal
            _ready2GoCount = ready2GoCount
            _other = other
            _tradingDate = tradingDate
        End Sub

        ''' <summary>
        ''' Each column is fetched by the property's name, with 0 passed as the fallback for the
        ''' Decimal fields and Nothing for TradingDate.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            Me.New()
            _counterCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "CounterCount", CType(0, Decimal))
            _salesItemQuantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "SalesItemQuantity", CType(0, Decimal))
            _totalOnlinePickupCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "TotalOnlinePickupCount", CType(0, Decimal))
            _totalPickupCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "TotalPickupCount", CType(0, Decimal))
            _totalOnlineDelCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "TotalOnlineDelCount", CType(0, Decimal))
            _totalDeliveryCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "TotalDeliveryCount", CType(0, Decimal))
            _dinnerSalesTotal = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "DinnerSalesTotal", CType(0, Decimal))
            _ready2GoCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "Ready2GoCount", CType(0, Decimal))
            _other = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "Other", CType(0, Decimal))
            _tradingDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "TradingDate", CType(Nothing, String))
        End Sub

        ''' <summary>
        ''' Uses only the reader's current record; advancing the reader is the caller's job. Passing
        ''' closeAfterRead False keeps the reader open for the next record.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            Me.New()
            _counterCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "CounterCount", CType(0, Decimal))
            _salesItemQuantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "SalesItemQuantity", CType(0, Decimal))
            _totalOnlinePickupCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "TotalOnlinePickupCount", CType(0, Decimal))
            _totalPickupCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "TotalPickupCount", CType(0, Decimal))
            _totalOnlineDelCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "TotalOnlineDelCount", CType(0, Decimal))
            _totalDeliveryCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "TotalDeliveryCount", CType(0, Decimal))
            _dinnerSalesTotal = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "DinnerSalesTotal", CType(0, Decimal))
            _ready2GoCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "Ready2GoCount", CType(0, Decimal))
            _other = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "Other", CType(0, Decimal))
            _tradingDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "TradingDate", CType(Nothing, String))

            ' Closing happens after every field has been read, so all ten values come from the
            ' same record.
            If closeAfterRead = True Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' The dictionary keys match the property names; the TradingDate fallback is String.Empty
        ''' here rather than the Nothing used by the row and reader loaders.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            Me.New()
            _counterCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "CounterCount", CType(0, Decimal))
            _salesItemQuantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemQuantity", CType(0, Decimal))
            _totalOnlinePickupCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalOnlinePickupCount", CType(0, Decimal))
            _totalPickupCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalPickupCount", CType(0, Decimal))
            _totalOnlineDelCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalOnlineDelCount", CType(0, Decimal))
            _totalDeliveryCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalDeliveryCount", CType(0, Decimal))
            _dinnerSalesTotal = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "DinnerSalesTotal", CType(0, Decimal))
            _ready2GoCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Ready2GoCount", CType(0, Decimal))
            _other = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Other", CType(0, Decimal))
            _tradingDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "TradingDate", String.Empty)
        End Sub

        ''' <summary>
        ''' Nothing until Items is first read, and reset to Nothing by each setter.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' The snapshot is filled in PropertyInformation order, and the Decimals are boxed
                ' copies, so it reflects field values only as of this rebuild.
                If _items Is Nothing Then
                    _items = New System.Collections.Generic.Dictionary(Of String, Object)
                    _items.Add("CounterCount", _counterCount)
                    _items.Add("SalesItemQuantity", _salesItemQuantity)
                    _items.Add("TotalOnlinePickupCount", _totalOnlinePickupCount)
                    _items.Add("TotalPickupCount", _totalPickupCount)
                    _items.Add("TotalOnlineDelCount", _totalOnlineDelCount)
                    _items.Add("TotalDeliveryCount", _totalDeliveryCount)
                    _items.Add("DinnerSalesTotal", _dinnerSalesTotal)
                    _items.Add("Ready2GoCount", _ready2GoCount)
                    _items.Add("Other", _other)
                    _items.Add("TradingDate", _tradingDate)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Shared by every caller and created on the first read of Empty.
        ''' </summary>
        Private Shared _empty As ReportWeeklyActivityds2
        Public Shared ReadOnly Property [Empty] As ReportWeeklyActivityds2
            Get
                ' Because one instance is returned to everyone, changing a property on it changes
                ' the Empty value seen by all later callers.
                If _empty Is Nothing Then
                    Dim emptyInstance As New ReportWeeklyActivityds2()
                    With emptyInstance
                        .CounterCount = 0
                        .SalesItemQuantity = 0
                        .TotalOnlinePickupCount = 0
                        .TotalPickupCount = 0
                        .TotalOnlineDelCount = 0
                        .TotalDeliveryCount = 0
                        .DinnerSalesTotal = 0
                        .Ready2GoCount = 0
                        .Other = 0
                        .TradingDate = String.Empty
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property


        ''' <summary>
        ''' Properties are found by name, so a renamed property whose string is not updated yields a
        ''' Nothing entry; the order here matches Items.
        ''' </summary>
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Dim pic As New RENVATEC.Utilities.PropertyInfoCollection()
            Dim t As Type = GetType(ReportWeeklyActivityds2)
            pic.Add(t.GetProperty("CounterCount"))
            pic.Add(t.GetProperty("SalesItemQuantity"))
            pic.Add(t.GetProperty("TotalOnlinePickupCount"))
            pic.Add(t.GetProperty("TotalPickupCount"))
            pic.Add(t.GetProperty("TotalOnlineDelCount"))
            pic.Add(t.GetProperty("TotalDeliveryCount"))
            pic.Add(t.GetProperty("DinnerSalesTotal"))
            pic.Add(t.GetProperty("Ready2GoCount"))
            pic.Add(t.GetProperty("Other"))
            pic.Add(t.GetProperty("TradingDate"))
            Return pic
        End Function

        ''' <summary>
        ''' Returns the same set as PropertyInformation, built anew on each call, for code that
        ''' reads these objects as records.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Return ReportWeeklyActivityds2.PropertyInformation()
        End Function
    End Class

End Namespace
