' Holds one half-hour slice of sales figures (gross and net sales, their running totals,
' transaction counts and running count, entity name, period number, calendar day and a count) as a
' bindable entity. Instances come from the parameterless constructor, explicit values, a DataRow
' or an IDictionary, and each source applies its own defaults. Every property setter that sees a
' different value drops the cached Items dictionary and raises OnPropertyChanged, so Items is
' rebuilt from the fields on its next read. CompareByDateTimeHour orders instances by day and then
' by the start time inside HalfHour, and PropertyInformation lists the same twelve properties by
' reflection in the same order as Items.
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports Brinofen.Common
Imports Brinofen.Common.Data
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Sales
    ''' <summary>
    ''' OnPropertyChanged and the overridable Items come from EntityBase; being Serializable, binary
    ''' serialization copies every field, the cached _items dictionary included.
    ''' </summary>
    <Serializable()> _
    Public Class DailyHalfHourSales
        Inherits EntityBase


#Region " Properties "


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _deliveryType As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _halfHour As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _sales As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesNet As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _cumulativeSales As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _cumulativeSalesNet As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactions As Double = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _cumulativetransactions As Double = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityName As String
        ''' <summary>
        ''' Has no initializer, so the parameterless constructor leaves it at 0, while the row and
        ''' dictionary constructors and Empty use Integer.MinValue.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _periodNo As Integer
        ''' <summary>
        ''' Left at DateTime.MinValue by the parameterless constructor; the row and dictionary
        ''' constructors and Empty use MxConstants.DATETIME_NULL instead.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _calendarDay As DateTime
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _count As Integer = 0
        ''' <summary>
        ''' Lazily built cache behind Items; every setter that changes a value sets it back to
        ''' Nothing so stale values are never returned.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)


        ''' <summary>
        ''' Matches the Comparison(Of DailyHalfHourSales) shape, so it can be passed to List.Sort;
        ''' negative means the first argument sorts earlier.
        ''' </summary>
        Public Shared Function CompareByDateTimeHour(dailyHalfHour1 As DailyHalfHourSales, dailyHalfHour2 As DailyHalfHourSales) As Integer
            Dim ret As Integer
            ' The = test compares the whole DateTime, time of day included, so two rows with the
            ' same date but different times are ordered by CalendarDay and their HalfHour text is
            ' never read.
            If dailyHalfHour1.CalendarDay = dailyHalfHour2.CalendarDay Then
                ' HalfHour must be at least eight characters with digits at positions 0-1 and 3-4;
                ' shorter or Nothing text makes Substring throw, and non-digits make the Int32
                ' conversion throw.
                Dim time1 As String = dailyHalfHour1.HalfHour.Substring(0, 8) 'XXXXXXXX (HH:MM-HH:MM)
                Dim time2 As String = dailyHalfHour2.HalfHour.Substring(0, 8) 'XXXXXXXX (HH:MM-HH:MM)
                Dim time1FromHour As String = time1.Substring(0, 2) 'HH
                Dim time1FromMinutes As String = time1.Substring(3, 2) 'MM
                Dim time2FromHour As String = time2.Substring(0, 2) 'HH
                Dim time2FromMinutes As String = time2.Substring(3, 2) 'MM
                ' Only the start of the range is compared, for example "09:30-10:00" gives 9*60+30
                ' = 570 and "10:00-10:30" gives 600, so 570.CompareTo(600) is negative and 09:30
                ' sorts first; the end time after the dash is ignored.
                Dim time1Timeminute As Int32 = (CType(time1FromHour, Int32) * 60) + (CType(time1FromMinutes, Int32)) 'HHMM in minutes
                Dim time2Timeminute As Int32 = (CType(time2FromHour, Int32) * 60) + (CType(time2FromMinutes, Int32)) 'HHMM in minutes
                ret = time1Timeminute.CompareTo(time2Timeminute)
            ElseIf dailyHalfHour1.CalendarDay <> dailyHalfHour2.CalendarDay Then
                ret = dailyHalfHour1.CalendarDay.CompareTo(dailyHalfHour2.CalendarDay)
            End If
            Return ret
        End Function


        Public Overridable Property DeliveryType() As String
            Get
                Return _deliveryType
            End Get
            Set(ByVal value As String)
                ' The OrElse chain short-circuits, so when the stored value is Nothing the first
                ' clause succeeds and _deliveryType.Equals is never called on Nothing; assigning
                ' an equal string (case-sensitive, ordinal) changes nothing and raises no event.
                If ((_deliveryType Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _deliveryType.Equals(value)) OrElse (value Is Nothing AndAlso _deliveryType IsNot Nothing)) Then
                    _deliveryType = value
                    _items = Nothing
                    OnPropertyChanged("DeliveryType")
                End If
            End Set
        End Property
        Public Overridable Property HalfHour() As String
            Get
                Return _halfHour
            End Get
            Set(ByVal value As String)
                If ((_halfHour Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _halfHour.Equals(value)) OrElse (value Is Nothing AndAlso _halfHour IsNot Nothing)) Then
                    _halfHour = value
                    _items = Nothing
                    OnPropertyChanged("HalfHour")
                End If
            End Set
        End Property
        Public Overridable Property Sales() As Decimal
            Get
                Return _sales
            End Get
            Set(ByVal value As Decimal)
                ' CObj boxes the Decimal, and a boxed value type is never Nothing, so the test
                ' reduces to Not _sales.Equals(value); Decimal equality ignores scale, so
                ' assigning 1.00 over 1.0 raises no event.
                If ((CObj(_sales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _sales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sales) IsNot Nothing)) Then
                    _sales = value
                    _items = Nothing
                    OnPropertyChanged("Sales")
                End If
            End Set
        End Property
        Public Overridable Property SalesNet() As Decimal
            Get
                Return _salesNet
            End Get
            Set(ByVal value As Decimal)
                If ((CObj(_salesNet) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _salesNet.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesNet) IsNot Nothing)) Then
                    _salesNet = value
                    _items = Nothing
                    OnPropertyChanged("SalesNet")
                End If
            End Set
        End Property
        Public Overridable Property CumulativeSales() As Decimal
            Get
                Return _cumulativeSales
            End Get
            Set(ByVal value As Decimal)
                If ((CObj(_cumulativeSales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _cumulativeSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_cumulativeSales) IsNot Nothing)) Then
                    _cumulativeSales = value
                    _items = Nothing
                    OnPropertyChanged("CumulativeSales")
                End If
            End Set
        End Property
        Public Overridable Property CumulativeSalesNet() As Decimal
            Get
                Return _cumulativeSalesNet
            End Get
            Set(ByVal value As Decimal)
                If ((CObj(_cumulativeSalesNet) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _cumulativeSalesNet.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_cumulativeSalesNet) IsNot Nothing)) Then
                    _cumulativeSalesNet = value
                    _items = Nothing
                    OnPropertyChanged("CumulativeSalesNet")
                End If
            End Set
        End Property
        Public Overridable Property Transactions() As Double
            Get
                Return _transactions
            End Get
            Set(ByVal value As Double)
                ' Double.Equals treats NaN as equal to NaN, so assigning NaN over NaN raises no
                ' change; any other differing value clears _items and notifies.
                If ((CObj(_transactions) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _transactions.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactions) IsNot Nothing)) Then
                    _transactions = value
                    _items = Nothing
                    OnPropertyChanged("Transactions")
                End If
            End Set
        End Property
        Public Overridable Property Cumulativetransactions() As Double
            Get
                Return _cumulativetransactions
            End Get
            Set(ByVal value As Double)
                If ((CObj(_cumulativetransactions) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _cumulativetransactions.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_cumulativetransactions) IsNot Nothing)) Then
                    _cumulativetransactions = value
                    _items = Nothing
                    OnPropertyChanged("Cumulativetransactions")
                End If
            End Set
        End Property
        Public Overridable Property EntityName() As String
            Get
                Return _entityName
            End Get
            Set(ByVal value As String)
                If ((_entityName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _entityName.Equals(value)) OrElse (value Is Nothing AndAlso _entityName IsNot Nothing)) Then
                    _entityName = value
                    _items = Nothing
                    OnPropertyChanged("EntityName")
                End If
            End Set
        End Property

        Public Overridable Property PeriodNo() As Integer
            Get
                Return _periodNo
            End Get
            Set(ByVal value As Integer)
                If ((CObj(_periodNo) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _periodNo.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_periodNo) IsNot Nothing)) Then
                    _periodNo = value
                    _items = Nothing
                    OnPropertyChanged("PeriodNo")
                End If
            End Set
        End Property

        Public Overridable Property CalendarDay() As DateTime
            Get
                Return _calendarDay
            End Get
            Set(ByVal value As DateTime)
                ' DateTime.Equals compares ticks only, so a value that differs solely in Kind is
                ' treated as unchanged and raises no event.
                If ((CObj(_calendarDay) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _calendarDay.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_calendarDay) IsNot Nothing)) Then
                    _calendarDay = value
                    _items = Nothing
                    OnPropertyChanged("CalendarDay")
                End If
            End Set
        End Property
        Public Overridable Property Count() As Integer
            Get
                Return _count
            End Get
            Set(ByVal value As Integer)
                If ((CObj(_count) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _count.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_count) IsNot Nothing)) Then
                    _count = value
                    _items = Nothing
                    OnPropertyChanged("Count")
                End If
            End Set
        End Property

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Strings stay Nothing and the numeric fields keep their declared defaults, which differ
        ''' from the values Empty assigns.
        ''' </summary>
        Public Sub New()
            ' do nothing
        End Sub

        ''' <summary>
        ''' Writes the fields directly instead of going through the setters, so no PropertyChanged
        ''' event fires and _items stays Nothing until Items is first read.
        ''' </summary>
        Public Sub New(ByVal deliveryType As String, ByVal halfHour As String, ByVal sales As Decimal, ByVal salesNet As Decimal, ByVal cumulativeSales As Decimal, ByVal cumulativeSalesNet As Decimal, ByVal transactions As Double, ByVal cumulativetransactions As Double, ByVal entityName As String, ByVal periodNo As Integer, ByVal calendarDay As DateTime, ByVal count As Integer)
            _deliveryType = deliveryType
            _halfHour = halfHour
            _sales = sales
            _salesNet = salesNet
            _cumulativeSales = cumulativeSales
            _cumulativeSalesNet = cumulativeSalesNet
            _transactions = transactions
            _cumulativetransactions = cumulativetransactions
            _entityName = entityName
            _periodNo = periodNo
            _calendarDay = calendarDay
            _count = count
        End Sub

        ''' <summary>
        ''' Each column is read by the same name the Items keys use, with the third argument as the
        ''' default handed to the helper; strings default to Nothing here, whereas the dictionary
        ''' constructor passes String.Empty, so consumers must handle both.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            _deliveryType = DataHelper.TryGetValueFromRow(Of String)(row, "DeliveryType", Nothing)
            _halfHour = DataHelper.TryGetValueFromRow(Of String)(row, "HalfHour", Nothing)
            _sales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Sales", 0)
            _salesNet = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesNet", 0)
            _cumulativeSales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "CumulativeSales", 0)
            _cumulativeSalesNet = DataHelper.TryGetValueFromRow(Of Decimal)(row, "CumulativeSalesNet", 0)
            _transactions = DataHelper.TryGetValueFromRow(Of Double)(row, "Transactions", 0)
            _cumulativetransactions = DataHelper.TryGetValueFromRow(Of Double)(row, "Cumulativetransactions", 0)
            _entityName = DataHelper.TryGetValueFromRow(Of String)(row, "EntityName", Nothing)
            ' Integer.MinValue serves as the no-period default here, in the dictionary constructor
            ' and in Empty, so code testing for a missing period should compare against it rather
            ' than 0.
            _periodNo = DataHelper.TryGetValueFromRow(Of Integer)(row, "PeriodNo", Integer.MinValue)
            _calendarDay = DataHelper.TryGetValueFromRow(Of DateTime)(row, "CalendarDay", MxConstants.DATETIME_NULL)
            _count = DataHelper.TryGetValueFromRow(Of Integer)(row, "Count", 0)
        End Sub

        ''' <summary>
        ''' Same keys and defaults as the DataRow constructor except that DeliveryType, HalfHour and
        ''' EntityName default to String.Empty rather than Nothing.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _deliveryType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DeliveryType", String.Empty)
            _halfHour = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "HalfHour", String.Empty)
            _sales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales", 0)
            _salesNet = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesNet", 0)
            _cumulativeSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CumulativeSales", 0)
            _cumulativeSalesNet = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CumulativeSalesNet", 0)
            _transactions = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Transactions", 0)
            _cumulativetransactions = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Cumulativetransactions", 0)
            _entityName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EntityName", String.Empty)
            _periodNo = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PeriodNo", Integer.MinValue)
            _calendarDay = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "CalendarDay", MxConstants.DATETIME_NULL)
            _count = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Count", 0)
        End Sub

#End Region

#Region "Items and Default Values"

        ''' <summary>
        ''' XmlIgnore keeps this derived view out of XML serialization; the dictionary holds boxed
        ''' copies of the fields taken when it was built, so editing its entries never changes the
        ''' entity.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' The dictionary is built only on first read after construction or after a setter
                ' cleared it; later reads return the same instance until another property change.
                If (_items Is Nothing) Then
                    _items = New Dictionary(Of String, Object)
                    ' Keys are spelled exactly like the properties and the DataRow columns,
                    ' including the lowercase t in Cumulativetransactions, so renaming one place
                    ' means renaming all of them.
                    _items.Add("DeliveryType", _deliveryType)
                    _items.Add("HalfHour", _halfHour)
                    _items.Add("Sales", _sales)
                    _items.Add("SalesNet", _salesNet)
                    _items.Add("CumulativeSales", _cumulativeSales)
                    _items.Add("CumulativeSalesNet", _cumulativeSalesNet)
                    _items.Add("Transactions", _transactions)
                    _items.Add("Cumulativetransactions", _cumulativetransactions)
                    _items.Add("EntityName", _entityName)
                    _items.Add("PeriodNo", _periodNo)
                    _items.Add("CalendarDay", _calendarDay)
                    _items.Add("Count", _count)
                End If
                Return _items
            End Get
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As DailyHalfHourSales

        ''' <summary>
        ''' Built once on first access and cached in the shared _empty field, so every caller
        ''' receives the same instance rather than a fresh one.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As DailyHalfHourSales
            Get
                If (_empty Is Nothing) Then
                    Dim emptyInstance As New DailyHalfHourSales

                    ' Values go through the setters, so only assignments that differ from the
                    ' constructor defaults change anything: DeliveryType Nothing to String.Empty
                    ' and PeriodNo 0 to Integer.MinValue do, while Sales 0 to 0 leaves the field
                    ' and _items untouched.
                    With emptyInstance
                        .DeliveryType = String.Empty
                        .HalfHour = String.Empty
                        .Sales = 0
                        .SalesNet = 0
                        .CumulativeSales = 0
                        .CumulativeSalesNet = 0
                        .Transactions = 0
                        .Cumulativetransactions = 0
                        .EntityName = String.Empty
                        .PeriodNo = Integer.MinValue
                        ' Matches the DATETIME_NULL default of the row and dictionary
                        ' constructors, so an Empty instance and one read from a row without
                        ' CalendarDay carry the same day.
                        .CalendarDay = MxConstants.DATETIME_NULL
                        .Count = 0
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

#End Region

#Region " PropertyInformation "

        ''' <summary>
        ''' Type.GetProperty returns Nothing for a name it cannot find, so renaming a property
        ''' without updating its string here adds Nothing to the collection; Overloads Shared hides
        ''' any same-signature shared member inherited from the base class.
        ''' </summary>
        Public Overloads Shared Function PropertyInformation() As PropertyInfoCollection
            Dim infoCollection As New PropertyInfoCollection()
            Dim realType As Type = GetType(DailyHalfHourSales)

            ' Listed in the same order as the Items keys and the constructor parameters, so code
            ' that pairs entries by position keeps working.
            infoCollection.Add(realType.GetProperty("DeliveryType"))
            infoCollection.Add(realType.GetProperty("HalfHour"))
            infoCollection.Add(realType.GetProperty("Sales"))
            infoCollection.Add(realType.GetProperty("SalesNet"))
            infoCollection.Add(realType.GetProperty("CumulativeSales"))
            infoCollection.Add(realType.GetProperty("CumulativeSalesNet"))
            infoCollection.Add(realType.GetProperty("Transactions"))
            infoCollection.Add(realType.GetProperty("Cumulativetransactions"))
            infoCollection.Add(realType.GetProperty("EntityName"))
            infoCollection.Add(realType.GetProperty("PeriodNo"))
            infoCollection.Add(realType.GetProperty("CalendarDay"))
            infoCollection.Add(realType.GetProperty("Count"))

            Return infoCollection
        End Function

        ''' <summary>
        ''' Returns a newly built collection on each call, identical in content to
        ''' PropertyInformation, so readers and writers use the same property list.
        ''' </summary>
        Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region


    End Class
End Namespace
