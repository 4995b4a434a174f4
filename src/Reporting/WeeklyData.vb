' Holds the fourteen named values of one weekly reporting row, and a list type that loads many
' such rows. Rows are filled from an IDataReader or an IDictionary through the constructors. After
' that they change only through properties that raise a change notification when the value really
' differs. They are read back as a lazily built name-to-value dictionary (Items) or, for a whole
' list, as a reader built over the PropertyInformation set. Every setter drops the cached Items
' dictionary, so the next read rebuilds it from the current fields. WeeklyDataList reads rows
' until the reader is exhausted and decides whether to close it.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

Namespace Reporting
    ''' <summary>
    ''' One reporting row whose fields are exposed both as typed properties and, through Items, as a
    ''' dictionary keyed by the same property names.
    ''' </summary>
    <Serializable()>
    Public Class WeeklyData
        Inherits EntityBase

#Region " Private Instance Fields "
        ''' <summary>
        ''' Hidden from debugger views, so the debugger shows only the public properties and not
        ''' each value twice.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _entityID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _periodNo As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _fiscalYear As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _totalPay As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _overTimePay As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _amount As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _stockTakeGroup As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _openingCost As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _purchaseCost As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _closingCost As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _sortOrder As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _transactionDate As Date
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _royaltySales As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _netSales As Decimal

        ''' <summary>
        ''' Backing store for the shared Empty instance; it stays Nothing until Empty is first read.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private Shared _empty As WeeklyData
#End Region

#Region " Object Persistance Property"

        Public Overridable Property EntityID() As Long
            Get
                Return _entityID
            End Get
            Set(ByVal Value As Long)
                ' Raising OnPropertyChanged only on a real change keeps bound listeners from
                ' reacting to assignments that leave the value as it was.
                If Not _entityID.Equals(Value) Then
                    _entityID = Value

                    ' Items is a snapshot built from the fields, so it must be discarded whenever
                    ' a field changes, or it would keep returning the old value.
                    _items = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property

        Public Overridable Property PeriodNo() As Integer
            Get
                Return _periodNo
            End Get
            Set(ByVal value As Integer)
                If Not _periodNo.Equals(value) Then
                    _periodNo = value

                    _items = Nothing
                    OnPropertyChanged("PeriodNo")
                End If
            End Set
        End Property
        Public Overridable Property FiscalYear() As String
            Get
                Return _fiscalYear
            End Get
            Set(ByVal value As String)
                ' The three cases cover Nothing to a value, value to a different value, and value
                ' to Nothing; checking for Nothing first keeps _fiscalYear.Equals from running on
                ' Nothing. For example, "A" to "A" does nothing, Nothing to "A" fires, and "A" to
                ' Nothing fires. String.Equals is ordinal and case-sensitive, so "a" to "A" counts
                ' as a change.
                If (_fiscalYear Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _fiscalYear.Equals(value)) OrElse (value Is Nothing AndAlso _fiscalYear IsNot Nothing) Then
                    _fiscalYear = value

                    _items = Nothing
                    OnPropertyChanged("FiscalYear")
                End If
            End Set
        End Property
        Public Overridable Property TotalPay() As Decimal
            Get
                Return _totalPay
            End Get
            Set(ByVal value As Decimal)
                If Not _totalPay.Equals(value) Then
                    _totalPay = value

                    _items = Nothing
                    OnPropertyChanged("TotalPay")
                End If
            End Set
        End Property
        Public Overridable Property OverTimePay() As Decimal
            Get
                Return _overTimePay
            End Get
            Set(ByVal value As Decimal)
                If Not _overTimePay.Equals(value) Then
                    _overTimePay = value

                    _items = Nothing
                    OnPropertyChanged("OverTimePay")
                End If
            End Set
        End Property
        Public Overridable Property Amount() As Decimal
            Get
                Return _amount
            End Get
            Set(ByVal value As Decimal)
                If Not _amount.Equals(value) Then
                    _amount = value

                    _items = Nothing
                    OnPropertyChanged("Amount")
                End If
            End Set
        End Property
        Public Overridable Property StockTakeGroup() As String
            Get
                Return _stockTakeGroup
            End Get
            Set(ByVal value As String)
                ' Same Nothing-aware three-case test as FiscalYear.
                If (_stockTakeGroup Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _stockTakeGroup.Equals(value)) OrElse (value Is Nothing AndAlso _stockTakeGroup IsNot Nothing) Then
                    _stockTakeGroup = value

                    _items = Nothing
                    OnPropertyChanged("StockTakeGroup")
                End If
            End Set
        End Property
        Public Overridable Property OpeningCost() As Double
            Get
                Return _openingCost
            End Get
            Set(ByVal value As Double)
                ' Double.Equals, unlike the = operator, treats NaN as equal to NaN, so assigning
                ' NaN over NaN raises no notification.
                If Not _openingCost.Equals(value) Then
                    _openingCost = value

                    _items = Nothing
                    OnPropertyChanged("OpeningCost")
                End If
            End Set
        End Property
        Public Overridable Property PurchaseCost() As Double
            Get
                Return _purchaseCost
            End Get
            Set(ByVal value As Double)
                If Not _purchaseCost.Equals(value) Then
                    _purchaseCost = value

                    _items = Nothing
                    OnPropertyChanged("PurchaseCost")
                End If
            End Set
        End Property
        Public Overridable Property ClosingCost() As Double
            Get
                Return _closingCost
            End Get
            Set(ByVal value As Double)
                If Not _closingCost.Equals(value) Then
                    _closingCost = value

                    _items = Nothing
                    OnPropertyChanged("ClosingCost")
                End If
            End Set
        End Property
        Public Overridable Property SortOrder() As Integer
            Get
                Return _sortOrder
            End Get
            Set(ByVal value As Integer)
                If Not _sortOrder.Equals(value) Then
                    _sortOrder = value

                    _items = Nothing
                    OnPropertyChanged("SortOrder")
                End If
            End Set
        End Property
        Public Overridable Property TransactionDate() As Date
            Get
                Return _transactionDate
            End Get
            Set(ByVal value As Date)
                ' DateTime.Equals compares ticks only, so a value that differs from the stored one
                ' only in its Kind is not treated as a change.
                If Not _transactionDate.Equals(value) Then
                    _transactionDate = value

                    _items = Nothing
                    OnPropertyChanged("TransactionDate")
                End If
            End Set
        End Property
        Public Overridable Property RoyaltySales() As Decimal
            Get
                Return _royaltySales
            End Get
            Set(ByVal value As Decimal)
                If Not _royaltySales.Equals(value) Then
                    _royaltySales = value

                    _items = Nothing
                    OnPropertyChanged("RoyaltySales")
                End If
            End Set
        End Property
        Public Overridable Property NetSales() As Decimal
            Get
                Return _netSales
            End Get
            Set(ByVal value As Decimal)
                If Not _netSales.Equals(value) Then
                    _netSales = value

                    _items = Nothing
                    OnPropertyChanged("NetSales")
                End If
            End Set
        End Property
#End Region

#Region " Constructors "
        ''' <summary>
        ''' Leaves every field at its type default: 0, Nothing for the strings, and Date.MinValue
        ''' for TransactionDate.
        ''' </summary>
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Assigns the fields directly rather than through the properties, so no change
        ''' notifications are raised while the object is built; _items is still Nothing, so Items
        ''' will build from these values.
        ''' </summary>
        Public Sub New(ByVal entityID As Long, ByVal periodNo As Integer, ByVal fiscalYear As String, ByVal totalPay As Decimal, ByVal overTimePay As Decimal, ByVal amount As Decimal, ByVal stockTakeGroup As String, ByVal openingCost As Double, ByVal purchaseCost As Double, ByVal closingCost As Double, ByVal sortOrder As Integer, ByVal transactionDate As System.DateTime, ByVal royaltySales As Decimal, ByVal netSales As Decimal)
            _entityID = entityID
            _periodNo = periodNo
            _fiscalYear = fiscalYear
            _totalPay = totalPay
            _overTimePay = overTimePay
            _amount = amount
            _stockTakeGroup = stockTakeGroup
            _openingCost = openingCost
            _purchaseCost = purchaseCost
            _closingCost = closingCost
            _sortOrder = sortOrder
            _transactionDate = transactionDate
            _royaltySales = royaltySales
            _netSales = netSales
        End Sub
        ''' <summary>
        ''' Reads the current row and then closes the reader, which suits a single-row result only.
        ''' </summary>
        Public Sub New(ByVal reader As System.Data.IDataReader)
            Me.New(reader, True)
        End Sub
        ''' <summary>
        ''' Reads whatever row the reader is positioned on and never calls Read itself, so the
        ''' caller must already have advanced to a row. The third argument of each call is a typed
        ''' default (0 or Nothing) for that column.
        ''' </summary>
        Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
            _entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", CType(0, Long))
            _periodNo = DataHelper.TryGetValueFromReader(reader, "PeriodNo", CType(0, Integer))
            _fiscalYear = DataHelper.TryGetValueFromReader(reader, "FiscalYear", CType(Nothing, String))
            _totalPay = DataHelper.TryGetValueFromReader(reader, "TotalPay", CType(0, Decimal))
            _overTimePay = DataHelper.TryGetValueFromReader(reader, "OverTimePay", CType(0, Decimal))
            _amount = DataHelper.TryGetValueFromReader(reader, "Amount", CType(0, Decimal))
            _stockTakeGroup = DataHelper.TryGetValueFromReader(reader, "StockTakeGroup", CType(Nothing, String))
            _openingCost = DataHelper.TryGetValueFromReader(reader, "OpeningCost", CType(0, Double))
            _purchaseCost = DataHelper.TryGetValueFromReader(reader, "PurchaseCost", CType(0, Double))
            _closingCost = DataHelper.TryGetValueFromReader(reader, "ClosingCost", CType(0, Double))
            _sortOrder = DataHelper.TryGetValueFromReader(reader, "SortOrder", CType(0, Integer))
            ' CType(Nothing, Date) is Date.MinValue, not a null date.
            _transactionDate = DataHelper.TryGetValueFromReader(reader, "TransactionDate", CType(Nothing, Date))
            _royaltySales = DataHelper.TryGetValueFromReader(reader, "RoyaltySales", CType(0, Decimal))
            _netSales = DataHelper.TryGetValueFromReader(reader, "NetSales", CType(0, Decimal))
            ' Pass False when more rows are to be read from the same reader, as WeeklyDataList
            ' does.
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub
        ''' <summary>
        ''' Same field mapping as the reader constructor, but the keys are looked up in the
        ''' dictionary, and there is nothing to close afterwards.
        ''' </summary>
        Public Sub New(ByVal dictionary As System.Collections.IDictionary)
            _entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", CType(0, Long))
            _periodNo = DataHelper.TryGetValueFromDictionary(dictionary, "PeriodNo", CType(0, Integer))
            _fiscalYear = DataHelper.TryGetValueFromDictionary(dictionary, "FiscalYear", CType(Nothing, String))
            _totalPay = DataHelper.TryGetValueFromDictionary(dictionary, "TotalPay", CType(0, Decimal))
            _overTimePay = DataHelper.TryGetValueFromDictionary(dictionary, "OverTimePay", CType(0, Decimal))
            _amount = DataHelper.TryGetValueFromDictionary(dictionary, "Amount", CType(0, Decimal))
            _stockTakeGroup = DataHelper.TryGetValueFromDictionary(dictionary, "StockTakeGroup", CType(Nothing, String))
            _openingCost = DataHelper.TryGetValueFromDictionary(dictionary, "OpeningCost", CType(0, Double))
            _purchaseCost = DataHelper.TryGetValueFromDictionary(dictionary, "PurchaseCost", CType(0, Double))
            _closingCost = DataHelper.TryGetValueFromDictionary(dictionary, "ClosingCost", CType(0, Double))
            _sortOrder = DataHelper.TryGetValueFromDictionary(dictionary, "SortOrder", CType(0, Integer))
            _transactionDate = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionDate", CType(Nothing, Date))
            _royaltySales = DataHelper.TryGetValueFromDictionary(dictionary, "RoyaltySales", CType(0, Decimal))
            _netSales = DataHelper.TryGetValueFromDictionary(dictionary, "NetSales", CType(0, Decimal))
        End Sub
#End Region

#Region " IEntity Interface "

        ' Definitive Item collection for this Domain Object.
        Private _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' Keeps XmlSerializer from writing this derived dictionary; the typed properties already
        ''' carry the same data.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> _
        Public Overloads Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Built on first read and reused until a setter clears it. Value-type fields are
                ' boxed into the dictionary, so editing the returned dictionary does not change
                ' the fields.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("EntityID", _entityID)
                    _items.Add("PeriodNo", _periodNo)
                    _items.Add("FiscalYear", _fiscalYear)
                    _items.Add("TotalPay", _totalPay)
                    _items.Add("OverTimePay", _overTimePay)
                    _items.Add("Amount", _amount)
                    _items.Add("StockTakeGroup", _stockTakeGroup)
                    _items.Add("OpeningCost", _openingCost)
                    _items.Add("PurchaseCost", _purchaseCost)
                    _items.Add("ClosingCost", _closingCost)
                    _items.Add("SortOrder", _sortOrder)
                    _items.Add("TransactionDate", _transactionDate)
                    _items.Add("RoyaltySales", _royaltySales)
                    _items.Add("NetSales", _netSales)
                End If
                Return _items
            End Get
        End Property

#End Region

#Region " Static Methods "

        ''' <summary>
        ''' Shared lazily created instance with every value at its default. Because one object is
        ''' returned to every caller, a change to its properties is seen by all of them.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As WeeklyData
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New WeeklyData
                    With emptyInstance
                        ' Each assignment equals the field's current default, so the setters'
                        ' guards raise no notifications and leave _items untouched.
                        .EntityID = 0
                        .PeriodNo = 0
                        .FiscalYear = Nothing
                        .TotalPay = 0
                        .OverTimePay = 0
                        .Amount = 0
                        .StockTakeGroup = Nothing
                        .OpeningCost = 0
                        .PurchaseCost = 0
                        .ClosingCost = 0
                        .SortOrder = 0
                        .TransactionDate = Nothing
                        .RoyaltySales = 0
                        .NetSales = 0
                    End With
                    _empty = emptyInstance
                End If
                Return WeeklyData._empty
            End Get
        End Property

        ''' <summary>
        ''' Lists the properties in the order Items uses. GetProperty returns Nothing for a name
        ''' that no longer matches a property, so a renamed property must be renamed here too.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim properties As New PropertyInfoCollection
            With GetType(WeeklyData)
                properties.Add(.GetProperty("EntityID"))
                properties.Add(.GetProperty("PeriodNo"))
                properties.Add(.GetProperty("FiscalYear"))
                properties.Add(.GetProperty("TotalPay"))
                properties.Add(.GetProperty("OverTimePay"))
                properties.Add(.GetProperty("Amount"))
                properties.Add(.GetProperty("StockTakeGroup"))
                properties.Add(.GetProperty("OpeningCost"))
                properties.Add(.GetProperty("PurchaseCost"))
                properties.Add(.GetProperty("ClosingCost"))
                properties.Add(.GetProperty("SortOrder"))
                properties.Add(.GetProperty("TransactionDate"))
                properties.Add(.GetProperty("RoyaltySales"))
                properties.Add(.GetProperty("NetSales"))
            End With
            Return properties
        End Function

        ''' <summary>
        ''' The column set handed to CreateReader; at present it is exactly PropertyInformation.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function
#End Region

    End Class  'End Class Definition

    ''' <summary>
    ''' List of WeeklyData rows that can be filled straight from a multi-row reader and turned back
    ''' into a reader.
    ''' </summary>
    <Serializable()>
    Public Class WeeklyDataList
        Inherits Generic.List(Of WeeklyData)

#Region " Constructors "
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(collection As Generic.IEnumerable(Of WeeklyData))
            MyBase.New(collection)
        End Sub

        ''' <summary>
        ''' Reads every remaining row and then closes the reader.
        ''' </summary>
        Public Sub New(ByVal reader As System.Data.IDataReader)
            Me.New(reader, True)
        End Sub
        ''' <summary>
        ''' Reads from the reader's current position to its end, and adds one WeeklyData per row in
        ''' reader order. An empty result leaves the list empty.
        ''' </summary>
        Public Sub New(ByVal reader As System.Data.IDataReader, closeAfterRead As Boolean)
            Try
                Do While reader.Read()
                    ' False keeps each row's constructor from closing the reader; otherwise the
                    ' next Read would run on a closed reader.
                    MyBase.Add(New WeeklyData(reader, False))
                Loop
            Finally
                ' Runs even when building a row throws, so with closeAfterRead the reader is
                ' closed on failure as well. A reader that is already closed is left alone.
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub
#End Region

#Region " Methods "
        ''' <summary>
        ''' Array covariance lets the WeeklyData array fill a List(Of EntityBase). The new list
        ''' holds the same row objects, so changes to a row show through both lists.
        ''' </summary>
        Public Function ToBaseList() As Generic.List(Of EntityBase)
            Return New Generic.List(Of EntityBase)(MyBase.ToArray)
        End Function

        ''' <summary>
        ''' The reader's columns and their order come from ReaderPropertyInformation, so adding a
        ''' property there adds a column to every reader built here.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of WeeklyData)
            Return New MxBusinessObjectDataReader(Of WeeklyData)(Me, WeeklyData.ReaderPropertyInformation)
        End Function
#End Region

    End Class  'End Class Definition

End Namespace 'End Namespace Definition
