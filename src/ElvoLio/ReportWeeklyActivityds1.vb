' Holds one row of a weekly activity report as nine Decimal counts and totals plus a TradingDate
' string, and provides a list type that collects such rows. Each object can be filled from
' positional arguments, a DataRow, the current record of an IDataReader or an IDictionary, and
' every source is looked up by the same names the properties carry. Items exposes those values as
' a name-keyed dictionary that is built on first read and thrown away by any property setter.
' PropertyInformation lists the properties in a fixed order for the list's CreateReader. The list
' fills itself from a whole reader or DataTable and can hand its contents back out as a reader or
' as a base-type list.
Namespace ElvoLio
<System.Serializable()> _
    Public Class ReportWeeklyActivityds1
        Inherits Brinofen.BusinessObjects.MxBusinessObject


        ''' <summary>
        ''' Constructors assign backing fields like this one directly, while outside code goes
        ''' through the property so that the Items snapshot is dropped.
        ''' </summary>
        Private _counterCount As Decimal = 0
        Public Overridable Property CounterCount As Decimal
            Get
                Return _counterCount
            End Get
            Set(ByVal value As Decimal)
                ' Every setter in this class ends by clearing _items, so the next Items read
                ' rebuilds the dictionary; after CounterCount is set to 5, Items("CounterCount")
                ' returns 5 rather than the old value.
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


        Private _lunchSalesTotal As Decimal = 0
        Public Overridable Property LunchSalesTotal As Decimal
            Get
                Return _lunchSalesTotal
            End Get
            Set(ByVal value As Decimal)
                _lunchSalesTotal = value
                ' reset the items collection if any properties change to ensure that the items are 
                ' consistent with the properties
                _items = Nothing
            End Set
        End Property


        ''' <summary>
        ''' Unlike the Decimal fields this one has no initializer, so an object from the
        ''' parameterless constructor has TradingDate Nothing, while Empty and the dictionary
        ''' constructor give String.Empty.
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
        ''' Leaves every Decimal at 0 and TradingDate at Nothing; each other constructor chains here
        ''' before assigning fields.
        ''' </summary>
        Public Sub New()
            ' Do nothing.
        End Sub

        ''' <summary>
        ''' Fields are set directly rather than through the setters; _items is still Nothing at this
        ''' point, so there is no cache to clear.
        ''' </summary>
        Public Sub New(ByVal counterCount As Decimal, ByVal salesItemQuantity As Decimal, ByVal totalOnlinePickupCount As Decimal, ByVal totalPickupCount As Decimal, ByVal totalOnlineDelCount As Decimal, ByVal totalDeliveryCount As Decimal, ByVal ready2GoCount As Decimal, ByVal other As Decimal, ByVal lunchSalesTotal As Decimal, ByVal tradingDate As String)
            Me.New()
            _counterCount = counterCount
            _salesItemQuantity = salesItemQuantity
            _totalOnlinePickupCount = totalOnlinePickupCount
            _totalPickupCount = totalPickupCount
            _totalOnlineDelCount = totalOnlineDelCount
            _totalDeliveryCount = totalDeliveryCount
            _ready2GoCount = ready2GoCount
            _other = other
            _lunchSalesTotal = lunchSalesTotal
            _tradingDate = tradingDate
        End Sub

        Public Sub New(ByVal row As DataRow)
            Me.New()
            ' Each field is read from the column of the same name, passing 0 as the fallback value
            ' to TryGetValueFromRow, or Nothing for TradingDate.
            _counterCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "CounterCount", CType(0, Decimal))
            _salesItemQuantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "SalesItemQuantity", CType(0, Decimal))
            _totalOnlinePickupCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "TotalOnlinePickupCount", CType(0, Decimal))
            _totalPickupCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "TotalPickupCount", CType(0, Decimal))
            _totalOnlineDelCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "TotalOnlineDelCount", CType(0, Decimal))
            _totalDeliveryCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "TotalDeliveryCount", CType(0, Decimal))
            _ready2GoCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "Ready2GoCount", CType(0, Decimal))
            _other = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "Other", CType(0, Decimal))
            _lunchSalesTotal = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "LunchSalesTotal", CType(0, Decimal))
            _tradingDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "TradingDate", CType(Nothing, String))
        End Sub

        ''' <summary>
        ''' Reads only the record the reader is already positioned on and never calls Read, so the
        ''' caller must advance it first. With the default closeAfterRead of True the reader is
        ''' closed afterwards, which ends any loop over it, so the list constructor passes False.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            Me.New()
            _counterCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "CounterCount", CType(0, Decimal))
            _salesItemQuantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "SalesItemQuantity", CType(0, Decimal))
            _totalOnlinePickupCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "TotalOnlinePickupCount", CType(0, Decimal))
            _totalPickupCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "TotalPickupCount", CType(0, Decimal))
            _totalOnlineDelCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "TotalOnlineDelCount", CType(0, Decimal))
            _totalDeliveryCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "TotalDeliveryCount", CType(0, Decimal))
            _ready2GoCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "Ready2GoCount", CType(0, Decimal))
            _other = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "Other", CType(0, Decimal))
            _lunchSalesTotal = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "LunchSalesTotal", CType(0, Decimal))
            _tradingDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "TradingDate", CType(Nothing, String))

            If closeAfterRead = True Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Uses the same key names as the other loaders, but the TradingDate fallback here is
        ''' String.Empty where the row and reader constructors pass Nothing.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            Me.New()
            _counterCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "CounterCount", CType(0, Decimal))
            _salesItemQuantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemQuantity", CType(0, Decimal))
            _totalOnlinePickupCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalOnlinePickupCount", CType(0, Decimal))
            _totalPickupCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalPickupCount", CType(0, Decimal))
            _totalOnlineDelCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalOnlineDelCount", CType(0, Decimal))
            _totalDeliveryCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalDeliveryCount", CType(0, Decimal))
            _ready2GoCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Ready2GoCount", CType(0, Decimal))
            _other = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Other", CType(0, Decimal))
            _lunchSalesTotal = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "LunchSalesTotal", CType(0, Decimal))
            _tradingDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "TradingDate", String.Empty)
        End Sub

        ''' <summary>
        ''' Cached name-to-value snapshot; Nothing means it must be rebuilt on the next Items read.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        ''' <summary>
        ''' Excluded from XML serialization; the same values already travel in the individual
        ''' properties.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Built lazily with keys equal to the property names, in the same order
                ' PropertyInformation uses. Each Decimal is boxed into the dictionary as a copy,
                ' so a later field change reaches it only because the setter clears this cache.
                If _items Is Nothing Then
                    _items = New System.Collections.Generic.Dictionary(Of String, Object)
                    _items.Add("CounterCount", _counterCount)
                    _items.Add("SalesItemQuantity", _salesItemQuantity)
                    _items.Add("TotalOnlinePickupCount", _totalOnlinePickupCount)
                    _items.Add("TotalPickupCount", _totalPickupCount)
                    _items.Add("TotalOnlineDelCount", _totalOnlineDelCount)
                    _items.Add("TotalDeliveryCount", _totalDeliveryCount)
                    _items.Add("Ready2GoCount", _ready2GoCount)
                    _items.Add("Other", _other)
                    _items.Add("LunchSalesTotal", _lunchSalesTotal)
                    _items.Add("TradingDate", _tradingDate)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Created once per process on the first read of Empty and reused after that.
        ''' </summary>
        Private Shared _empty As ReportWeeklyActivityds1
        Public Shared ReadOnly Property [Empty] As ReportWeeklyActivityds1
            Get
                ' Every caller receives this same object, so assigning a property on it changes
                ' what Empty returns everywhere afterwards. The assignments below run on a fresh
                ' object, so apart from TradingDate becoming String.Empty they match what the
                ' parameterless constructor already gives.
                If _empty Is Nothing Then
                    Dim emptyInstance As New ReportWeeklyActivityds1()
                    With emptyInstance
                        .CounterCount = 0
                        .SalesItemQuantity = 0
                        .TotalOnlinePickupCount = 0
                        .TotalPickupCount = 0
                        .TotalOnlineDelCount = 0
                        .TotalDeliveryCount = 0
                        .Ready2GoCount = 0
                        .Other = 0
                        .LunchSalesTotal = 0
                        .TradingDate = String.Empty
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property


        ''' <summary>
        ''' Returns the ten properties in a fixed order matching Items. Lookups use name strings, so
        ''' renaming a property without updating its string makes GetProperty return Nothing for
        ''' that entry.
        ''' </summary>
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Dim pic As New RENVATEC.Utilities.PropertyInfoCollection()
            Dim t As Type = GetType(ReportWeeklyActivityds1)
            pic.Add(t.GetProperty("CounterCount"))
            pic.Add(t.GetProperty("SalesItemQuantity"))
            pic.Add(t.GetProperty("TotalOnlinePickupCount"))
            pic.Add(t.GetProperty("TotalPickupCount"))
            pic.Add(t.GetProperty("TotalOnlineDelCount"))
            pic.Add(t.GetProperty("TotalDeliveryCount"))
            pic.Add(t.GetProperty("Ready2GoCount"))
            pic.Add(t.GetProperty("Other"))
            pic.Add(t.GetProperty("LunchSalesTotal"))
            pic.Add(t.GetProperty("TradingDate"))
            Return pic
        End Function

        ''' <summary>
        ''' Builds the same list as PropertyInformation, freshly on each call; CreateReader takes
        ''' its column set from here.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Return ReportWeeklyActivityds1.PropertyInformation()
        End Function
    End Class

''' <summary>
''' Typed list of report rows that loads from a reader or DataTable and converts back out to other
''' forms.
''' </summary>
<System.Serializable()> _
    Public Class ReportWeeklyActivityds1List
        Inherits System.Collections.Generic.List(Of ReportWeeklyActivityds1)
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Calls Read until it returns False and builds one object per record, passing False so the
        ''' item constructor leaves the reader open between records.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            Me.New()
            Try
                While reader.Read
                    Me.Add(New ReportWeeklyActivityds1(reader, False))
                End While
            Finally
                ' The Finally block also runs when an item constructor throws, so with
                ' closeAfterRead True the reader is closed on failure too; the IsClosed check
                ' skips a reader that is already closed.
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Produces one object per DataRow, in table order; an empty table gives an empty list.
        ''' </summary>
        Public Sub New(ByVal table As DataTable)
            MyBase.New()
            For Each row As DataRow In table.Rows
                Me.Add(New ReportWeeklyActivityds1(row))
            Next
        End Sub

        Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of MxBusinessObject)
            ' ToArray copies the item references into a new list of the base type, so adding to or
            ' removing from the result leaves this list unchanged, while the objects themselves
            ' are shared.
            Dim list As New System.Collections.Generic.List(Of MxBusinessObject)(Me.ToArray)
            Return list
        End Function

        ''' <summary>
        ''' Pairs this list with the ordered property set from ReaderPropertyInformation, so the
        ''' reader's fields follow the order of PropertyInformation.
        ''' </summary>
        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ReportWeeklyActivityds1)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ReportWeeklyActivityds1)(Me, ReportWeeklyActivityds1.ReaderPropertyInformation)
        End Function
    End Class
End Namespace
