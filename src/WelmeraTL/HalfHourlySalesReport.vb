' Models one time block of a sales report: its label, customer and item counts with their running
' totals, net sales excluding discount with its running total, and start and end times. It also
' defines a list type that loads many such blocks. Instances come from the typed constructor, a
' DataRow, a positioned IDataReader or an IDictionary, and each of these writes the fields
' directly without change events. A setter raises OnPropertyChanged only on a real change and
' drops the cached Items dictionary, which is rebuilt on its next read. The list reads a whole
' reader or table through the per-row constructors, and CreateReader turns it back into a reader
' over the properties named by PropertyInformation.
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data

Namespace WelmeraTL
    <Serializable()> _
    Public Class HalfHourlySalesReport
        Inherits EntityBase

#Region "Fields"
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _timeBlock As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _customerCount As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _cumulativeCustomerCount As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemCount As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _cumulativeItemCount As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _netSalesExclDiscount As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _cumulativeNetSalesExclDiscount As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _startTime As DateTime
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _endTime As DateTime
        ''' <summary>
        ''' Items cache keyed by property name. Nothing means it must be rebuilt, and every changing
        ''' setter resets it.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
#End Region

#Region "Properties"
        Public Overridable Property TimeBlock() As String
            Get
                Return _timeBlock
            End Get
            Set(ByVal value As String)
                ' Three-way null-aware test. The first clause short-circuits, so _timeBlock.Equals
                ' never runs on Nothing. Nothing and String.Empty count as a change, and the
                ' ordinal comparison makes "09:00" and "09:00 " different.
                If (_timeBlock Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _timeBlock.Equals(value)) OrElse (value Is Nothing AndAlso _timeBlock IsNot Nothing) Then
                    _timeBlock = value
                    ' The cache is cleared before the event, so a handler that reads Items here
                    ' sees the new value.
                    _items = Nothing
                    OnPropertyChanged("TimeBlock")
                End If
            End Set
        End Property
        Public Overridable Property CustomerCount() As Int32
            Get
                Return _customerCount
            End Get
            Set(ByVal value As Int32)
                ' Exact Int32 equality: assigning 12 over 12 raises nothing and keeps the cache.
                If Not _customerCount.Equals(value) Then
                    _customerCount = value
                    _items = Nothing
                    OnPropertyChanged("CustomerCount")
                End If
            End Set
        End Property
        Public Overridable Property CumulativeCustomerCount() As Int32
            Get
                Return _cumulativeCustomerCount
            End Get
            Set(ByVal value As Int32)
                ' The cumulative count is stored as given. No code here adds CustomerCount into
                ' it, so updating one leaves the other unchanged.
                If Not _cumulativeCustomerCount.Equals(value) Then
                    _cumulativeCustomerCount = value
                    _items = Nothing
                    OnPropertyChanged("CumulativeCustomerCount")
                End If
            End Set
        End Property
        Public Overridable Property ItemCount() As Int32
            Get
                Return _itemCount
            End Get
            Set(ByVal value As Int32)
                If Not _itemCount.Equals(value) Then
                    _itemCount = value
                    _items = Nothing
                    OnPropertyChanged("ItemCount")
                End If
            End Set
        End Property
        Public Overridable Property CumulativeItemCount() As Int32
            Get
                Return _cumulativeItemCount
            End Get
            Set(ByVal value As Int32)
                ' Like CumulativeCustomerCount, this is independent of ItemCount; callers must
                ' keep the running total consistent themselves.
                If Not _cumulativeItemCount.Equals(value) Then
                    _cumulativeItemCount = value
                    _items = Nothing
                    OnPropertyChanged("CumulativeItemCount")
                End If
            End Set
        End Property
        Public Overridable Property NetSalesExclDiscount() As Decimal
            Get
                Return _netSalesExclDiscount
            End Get
            Set(ByVal value As Decimal)
                ' Decimal equality ignores scale: assigning 250.0 over a stored 250.00 is no
                ' change, and the stored value keeps 250.00.
                If Not _netSalesExclDiscount.Equals(value) Then
                    _netSalesExclDiscount = value
                    _items = Nothing
                    OnPropertyChanged("NetSalesExclDiscount")
                End If
            End Set
        End Property
        Public Overridable Property CumulativeNetSalesExclDiscount() As Decimal
            Get
                Return _cumulativeNetSalesExclDiscount
            End Get
            Set(ByVal value As Decimal)
                ' This total is not recomputed when NetSalesExclDiscount changes.
                If Not _cumulativeNetSalesExclDiscount.Equals(value) Then
                    _cumulativeNetSalesExclDiscount = value
                    _items = Nothing
                    OnPropertyChanged("CumulativeNetSalesExclDiscount")
                End If
            End Set
        End Property
        Public Overridable Property StartTime() As DateTime
            Get
                Return _startTime
            End Get
            Set(ByVal value As DateTime)
                ' DateTime.Equals compares ticks and ignores Kind, so a UTC value with the same
                ' ticks as a stored Local one raises no event and the Local Kind stays.
                If Not _startTime.Equals(value) Then
                    _startTime = value
                    _items = Nothing
                    OnPropertyChanged("StartTime")
                End If
            End Set
        End Property
        Public Overridable Property EndTime() As DateTime
            Get
                Return _endTime
            End Get
            Set(ByVal value As DateTime)
                ' No check ties EndTime to StartTime; an end earlier than the start is stored as
                ' given.
                If Not _endTime.Equals(value) Then
                    _endTime = value
                    _items = Nothing
                    OnPropertyChanged("EndTime")
                End If
            End Set
        End Property
#End Region

#Region "Constructors"
        ''' <summary>
        ''' All fields take their type defaults (Nothing, 0, default DateTime), which differ from
        ''' the MinValue sentinels that Empty uses.
        ''' </summary>
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Writes the fields directly: no PropertyChanged is raised, and the cumulative arguments
        ''' are taken as passed, not checked against the per-block ones.
        ''' </summary>
        Public Sub New(ByVal timeBlock As String, _
            ByVal customerCount As Int32, _
            ByVal cumulativeCustomerCount As Int32, _
            ByVal itemCount As Int32, _
            ByVal cumulativeItemCount As Int32, _
            ByVal netSalesExclDiscount As Decimal, _
            ByVal cumulativeNetSalesExclDiscount As Decimal, _
            ByVal startTime As DateTime, _
            ByVal endTime As DateTime)
            _timeBlock = timeBlock
            _customerCount = customerCount
            _cumulativeCustomerCount = cumulativeCustomerCount
            _itemCount = itemCount
            _cumulativeItemCount = cumulativeItemCount
            _netSalesExclDiscount = netSalesExclDiscount
            _cumulativeNetSalesExclDiscount = cumulativeNetSalesExclDiscount
            _startTime = startTime
            _endTime = endTime
        End Sub
        Public Sub New(ByVal row As DataRow)
            ' The last argument is the fallback given to DataHelper: Nothing for TimeBlock,
            ' Int32.MinValue for counts, Decimal.MinValue for amounts and
            ' MxConstants.DATETIME_NULL for times.
            _timeBlock = DataHelper.TryGetValueFromRow(Of String)(row, "TimeBlock", Nothing)
            _customerCount = DataHelper.TryGetValueFromRow(Of Int32)(row, "CustomerCount", Int32.MinValue)
            _cumulativeCustomerCount = DataHelper.TryGetValueFromRow(Of Int32)(row, "CumulativeCustomerCount", Int32.MinValue)
            _itemCount = DataHelper.TryGetValueFromRow(Of Int32)(row, "ItemCount", Int32.MinValue)
            _cumulativeItemCount = DataHelper.TryGetValueFromRow(Of Int32)(row, "CumulativeItemCount", Int32.MinValue)
            _netSalesExclDiscount = DataHelper.TryGetValueFromRow(Of Decimal)(row, "NetSalesExclDiscount", Decimal.MinValue)
            _cumulativeNetSalesExclDiscount = DataHelper.TryGetValueFromRow(Of Decimal)(row, "CumulativeNetSalesExclDiscount", Decimal.MinValue)
            _startTime = DataHelper.TryGetValueFromRow(Of DateTime)(row, "StartTime", MxConstants.DATETIME_NULL)
            _endTime = DataHelper.TryGetValueFromRow(Of DateTime)(row, "EndTime", MxConstants.DATETIME_NULL)
        End Sub
        Public Sub New(ByVal reader As IDataReader)
            ' Reads only the current row and then closes the reader, so it suits a single-row
            ' result that has already been advanced with Read.
            Me.New(reader, True)
        End Sub
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Does not call Read; the reader must already sit on a row.
            _timeBlock = DataHelper.TryGetValueFromReader(Of String)(reader, "TimeBlock", Nothing)
            _customerCount = DataHelper.TryGetValueFromReader(Of Int32)(reader, "CustomerCount", Int32.MinValue)
            _cumulativeCustomerCount = DataHelper.TryGetValueFromReader(Of Int32)(reader, "CumulativeCustomerCount", Int32.MinValue)
            _itemCount = DataHelper.TryGetValueFromReader(Of Int32)(reader, "ItemCount", Int32.MinValue)
            _cumulativeItemCount = DataHelper.TryGetValueFromReader(Of Int32)(reader, "CumulativeItemCount", Int32.MinValue)
            _netSalesExclDiscount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "NetSalesExclDiscount", Decimal.MinValue)
            _cumulativeNetSalesExclDiscount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CumulativeNetSalesExclDiscount", Decimal.MinValue)
            _startTime = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "StartTime", MxConstants.DATETIME_NULL)
            _endTime = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "EndTime", MxConstants.DATETIME_NULL)
            ' Reached only after all nine reads succeed; an exception from any read leaves the
            ' reader open.
            If (closeAfterRead) Then reader.Close()
        End Sub
        Public Sub New(ByVal dictionary As IDictionary)
            ' Missing text here falls back to String.Empty, unlike the Nothing that the row and
            ' reader constructors give.
            _timeBlock = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TimeBlock", String.Empty)
            _customerCount = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "CustomerCount", Int32.MinValue)
            _cumulativeCustomerCount = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "CumulativeCustomerCount", Int32.MinValue)
            _itemCount = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "ItemCount", Int32.MinValue)
            _cumulativeItemCount = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "CumulativeItemCount", Int32.MinValue)
            _netSalesExclDiscount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSalesExclDiscount", Decimal.MinValue)
            _cumulativeNetSalesExclDiscount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CumulativeNetSalesExclDiscount", Decimal.MinValue)
            _startTime = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "StartTime", MxConstants.DATETIME_NULL)
            _endTime = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "EndTime", MxConstants.DATETIME_NULL)
        End Sub
#End Region

#Region "Items"
        <Xml.Serialization.XmlIgnoreAttribute()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of System.String, Object)
            Get
                ' Built lazily with keys equal to the property names. Value-type fields go in as
                ' boxed copies, so writing into the dictionary changes nothing on the entity, and
                ' the same instance is handed out until a setter clears it.
                If (_items Is Nothing) Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("TimeBlock", _timeBlock)
                    _items.Add("CustomerCount", _customerCount)
                    _items.Add("CumulativeCustomerCount", _cumulativeCustomerCount)
                    _items.Add("ItemCount", _itemCount)
                    _items.Add("CumulativeItemCount", _cumulativeItemCount)
                    _items.Add("NetSalesExclDiscount", _netSalesExclDiscount)
                    _items.Add("CumulativeNetSalesExclDiscount", _cumulativeNetSalesExclDiscount)
                    _items.Add("StartTime", _startTime)
                    _items.Add("EndTime", _endTime)
                End If
                Return _items
            End Get
        End Property
#End Region

#Region "Null Instance"
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As HalfHourlySalesReport
        Public Shared ReadOnly Property Empty() As HalfHourlySalesReport
            Get
                ' Lazily created single instance shared by all callers. Its setters are public, so
                ' assigning to it changes what every later caller of Empty sees.
                If (_empty Is Nothing) Then
                    Dim emptyInstance As New HalfHourlySalesReport()
                    With emptyInstance
                        ' Going through the setters raises PropertyChanged for each value that
                        ' differs on this fresh instance and leaves Items cleared.
                        .TimeBlock = String.Empty
                        .CustomerCount = Int32.MinValue
                        .CumulativeCustomerCount = Int32.MinValue
                        .ItemCount = Int32.MinValue
                        .CumulativeItemCount = Int32.MinValue
                        .NetSalesExclDiscount = Decimal.MinValue
                        .CumulativeNetSalesExclDiscount = Decimal.MinValue
                        .StartTime = MxConstants.DATETIME_NULL
                        .EndTime = MxConstants.DATETIME_NULL
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
#End Region

#Region "PropertInfo"
        ''' <summary>
        ''' Returns a new collection on each call, in Items order. Each name must match a public
        ''' property, since GetProperty returns Nothing for a name it cannot find.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim props As New PropertyInfoCollection()
            Dim type As Type = GetType(HalfHourlySalesReport)
            props.Add(type.GetProperty("TimeBlock"))
            props.Add(type.GetProperty("CustomerCount"))
            props.Add(type.GetProperty("CumulativeCustomerCount"))
            props.Add(type.GetProperty("ItemCount"))
            props.Add(type.GetProperty("CumulativeItemCount"))
            props.Add(type.GetProperty("NetSalesExclDiscount"))
            props.Add(type.GetProperty("CumulativeNetSalesExclDiscount"))
            props.Add(type.GetProperty("StartTime"))
            props.Add(type.GetProperty("EndTime"))
            Return props
        End Function
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Returns the same set as PropertyInformation, so CreateReader follows any change made
            ' there.
            Return PropertyInformation()
        End Function

#End Region

    End Class

    <Serializable()> _
    Public Class HalfHourlySalesReportList
        Inherits List(Of HalfHourlySalesReport)

        Public Sub New()
        End Sub
        Public Sub New(ByVal collection As IEnumerable(Of HalfHourlySalesReport))
            MyBase.New(collection)
        End Sub
        Public Sub New(ByVal reader As IDataReader)
            ' This form closes the reader after the last row or after a failure.
            Me.New(reader, True)
        End Sub
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                ' The per-row constructor gets False; otherwise the first row would close the
                ' reader before the next Read.
                While (reader.Read())
                    MyBase.Add(New HalfHourlySalesReport(reader, False))
                End While
            Finally
                ' Finally covers both success and exception. It skips readers that are already
                ' closed and leaves the reader open when closeAfterRead is False.
                If (reader.IsClosed = False) Then
                    If (closeAfterRead) Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub
        Public Sub New(ByVal table As DataTable)
            ' Creates one report per row in table order; an empty table gives an empty list.
            For Each row As DataRow In table.Rows
                MyBase.Add(New HalfHourlySalesReport(row))
            Next
        End Sub
        Public Function ToBaseList() As List(Of EntityBase)
            ' Makes a shallow copy into a new List(Of EntityBase): a separate list holding the
            ' same report objects.
            Return New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(MyBase.ToArray)
        End Function
        Public Function CreateReader() As MxBusinessObjectDataReader(Of HalfHourlySalesReport)
            ' Passes this list with ReaderPropertyInformation, so the reader is handed exactly the
            ' property set listed there.
            Return New MxBusinessObjectDataReader(Of HalfHourlySalesReport)(Me, HalfHourlySalesReport.ReaderPropertyInformation)
        End Function
    End Class
End Namespace
