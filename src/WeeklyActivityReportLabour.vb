' Holds one row of weekly labour and sales figures for an entity and business day. Instances are
' filled from positional arguments, a DataRow, an IDataReader, an IDictionary or another instance.
' The row, reader and dictionary constructors give the lookup helpers Integer.MinValue,
' Decimal.MinValue or DATETIME_NULL as defaults, the same sentinels that Empty assigns. Every
' property setter clears the cached Items dictionary and raises OnPropertyChanged, and Items is
' rebuilt from the fields on its next read. PropertyInformation lists the thirteen properties in a
' fixed order, and the list classes hand that set to MxBusinessObjectDataReader through
' ReaderPropertyInformation.
Imports Brinofen.Common.Domain
Imports Utils = RENVATEC.Utilities
Imports RENVATEC.Utilities.MxDataUtility
Imports RENVATEC.Utilities.MxConstants

''' <summary>
''' Serializable covers every instance field, including the _items cache; the shared _empty belongs
''' to the type and is not part of any instance's serialized state.
''' </summary>
<Serializable()> _
Public Class WeeklyActivityReportLabour
    Inherits EntityBase

#Region "Constructors"

    ''' <summary>
    ''' Creates a new Null WeeklyActivityReportLabour object.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Initializes an instance of WeeklyActivityReportLabour.
    ''' </summary>
    Public Sub New(ByVal entityID As Integer, ByVal businessDay As DateTime, ByVal managerPay As Decimal, ByVal supervisorPay As Decimal, ByVal deliveryPay As Decimal, ByVal kitchenPay As Decimal, ByVal totalPay As Decimal, ByVal totalHours As Decimal, ByVal averagePay As Decimal, ByVal eagleCar As Integer, ByVal netSales As Decimal, ByVal deliveryTransactionCount As Integer, ByVal pizzaQuantity As Integer)
        ' Assigns the backing fields directly rather than through the setters, so no
        ' OnPropertyChanged is raised and _items stays Nothing until Items is first read. Values
        ' are stored as given; for example, totalPay 1200 is kept even if the four role pays
        ' passed add up to 1100.
        _entityID = entityID
        _businessDay = businessDay
        _managerPay = managerPay
        _supervisorPay = supervisorPay
        _deliveryPay = deliveryPay
        _kitchenPay = kitchenPay
        _totalPay = totalPay
        _totalHours = totalHours
        _averagePay = averagePay
        _eagleCar = eagleCar
        _netSales = netSales
        _deliveryTransactionCount = deliveryTransactionCount
        _pizzaQuantity = pizzaQuantity
    End Sub

    ''' <summary>
    ''' Creates a new WeeklyActivityReportLabour object whose properties are initialized from the data in the specified DataRow.
    ''' </summary>
    ''' <param name="row">The DataRow that contains the data for the new WeeklyActivityReportLabour object.</param>
    Public Sub New(ByVal row As DataRow)
        ' Each field is looked up by a column name equal to its property name. These names must
        ' stay in step with the reader and dictionary constructors, Items and PropertyInformation,
        ' because all of them use the same strings.
        _entityID = TryGetValueFromRow(Of Integer)(row, "EntityID", Integer.MinValue)
        _businessDay = TryGetValueFromRow(Of DateTime)(row, "BusinessDay", DATETIME_NULL)
        _managerPay = TryGetValueFromRow(Of Decimal)(row, "ManagerPay", Decimal.MinValue)
        _supervisorPay = TryGetValueFromRow(Of Decimal)(row, "SupervisorPay", Decimal.MinValue)
        _deliveryPay = TryGetValueFromRow(Of Decimal)(row, "DeliveryPay", Decimal.MinValue)
        _kitchenPay = TryGetValueFromRow(Of Decimal)(row, "KitchenPay", Decimal.MinValue)
        _totalPay = TryGetValueFromRow(Of Decimal)(row, "TotalPay", Decimal.MinValue)
        _totalHours = TryGetValueFromRow(Of Decimal)(row, "TotalHours", Decimal.MinValue)
        _averagePay = TryGetValueFromRow(Of Decimal)(row, "AveragePay", Decimal.MinValue)
        _eagleCar = TryGetValueFromRow(Of Integer)(row, "EagleCar", Integer.MinValue)
        _netSales = TryGetValueFromRow(Of Decimal)(row, "NetSales", Decimal.MinValue)
        _deliveryTransactionCount = TryGetValueFromRow(Of Integer)(row, "DeliveryTransactionCount", Integer.MinValue)
        _pizzaQuantity = TryGetValueFromRow(Of Integer)(row, "PizzaQuantity", Integer.MinValue)
    End Sub

    ''' <summary>
    ''' Creates a new WeeklyActivityReportLabour object whose properties are initialized from the data in the specified DataReader.
    ''' </summary>
    ''' <param name="reader">The DataReader that contains the data for the new WeeklyActivityReportLabour object.</param>
    Public Sub New(ByVal reader As IDataReader)
        ' Passes closeAfterRead True, so a reader handed in here is closed after this one record.
        ' The list constructor instead passes False because it keeps calling Read for further
        ' rows.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Creates a new WeeklyActivityReportLabour object whose properties are initialized from the data in the specified DataReader.
    ''' </summary>
    ''' <param name="reader">The DataReader that contains the data for the new WeeklyActivityReportLabour object.</param>
    ''' <param name="closeAfterRead">Whether or not the reader should be closed before this function exits.</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Reads only the record the reader is positioned on and never calls Read itself, so the
        ' caller must already have advanced the reader to a row.
        _entityID = TryGetValueFromReader(Of Integer)(reader, "EntityID", Integer.MinValue)
        _businessDay = TryGetValueFromReader(Of DateTime)(reader, "BusinessDay", DATETIME_NULL)
        _managerPay = TryGetValueFromReader(Of Decimal)(reader, "ManagerPay", Decimal.MinValue)
        _supervisorPay = TryGetValueFromReader(Of Decimal)(reader, "SupervisorPay", Decimal.MinValue)
        _deliveryPay = TryGetValueFromReader(Of Decimal)(reader, "DeliveryPay", Decimal.MinValue)
        _kitchenPay = TryGetValueFromReader(Of Decimal)(reader, "KitchenPay", Decimal.MinValue)
        _totalPay = TryGetValueFromReader(Of Decimal)(reader, "TotalPay", Decimal.MinValue)
        _totalHours = TryGetValueFromReader(Of Decimal)(reader, "TotalHours", Decimal.MinValue)
        _averagePay = TryGetValueFromReader(Of Decimal)(reader, "AveragePay", Decimal.MinValue)
        _eagleCar = TryGetValueFromReader(Of Integer)(reader, "EagleCar", Integer.MinValue)
        _netSales = TryGetValueFromReader(Of Decimal)(reader, "NetSales", Decimal.MinValue)
        _deliveryTransactionCount = TryGetValueFromReader(Of Integer)(reader, "DeliveryTransactionCount", Integer.MinValue)
        _pizzaQuantity = TryGetValueFromReader(Of Integer)(reader, "PizzaQuantity", Integer.MinValue)
        ' Closing happens only after all thirteen reads finish. No Try/Finally wraps them, so if
        ' one of the reads above throws, closing the reader is left to the caller.
        If closeAfterRead Then reader.Close()
    End Sub
    ''' <summary>
    ''' Creates a new WeeklyActivityReportLabour object whose properties are initialized from the data in the specified IDictionary.
    ''' </summary>
    ''' <param name="dictionary">The IDictionary that contains the data for the new WeeklyActivityReportLabour object</param>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Same keys and sentinel defaults as the row and reader constructors, which lets a
        ' dictionary from Items round-trip into a new instance.
        _entityID = TryGetValueFromDictionary(Of Integer)(dictionary, "EntityID", Integer.MinValue)
        _businessDay = TryGetValueFromDictionary(Of DateTime)(dictionary, "BusinessDay", DATETIME_NULL)
        _managerPay = TryGetValueFromDictionary(Of Decimal)(dictionary, "ManagerPay", Decimal.MinValue)
        _supervisorPay = TryGetValueFromDictionary(Of Decimal)(dictionary, "SupervisorPay", Decimal.MinValue)
        _deliveryPay = TryGetValueFromDictionary(Of Decimal)(dictionary, "DeliveryPay", Decimal.MinValue)
        _kitchenPay = TryGetValueFromDictionary(Of Decimal)(dictionary, "KitchenPay", Decimal.MinValue)
        _totalPay = TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalPay", Decimal.MinValue)
        _totalHours = TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalHours", Decimal.MinValue)
        _averagePay = TryGetValueFromDictionary(Of Decimal)(dictionary, "AveragePay", Decimal.MinValue)
        _eagleCar = TryGetValueFromDictionary(Of Integer)(dictionary, "EagleCar", Integer.MinValue)
        _netSales = TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSales", Decimal.MinValue)
        _deliveryTransactionCount = TryGetValueFromDictionary(Of Integer)(dictionary, "DeliveryTransactionCount", Integer.MinValue)
        _pizzaQuantity = TryGetValueFromDictionary(Of Integer)(dictionary, "PizzaQuantity", Integer.MinValue)
    End Sub
    ''' <summary>
    ''' Copy Constructor initializes a new instance of WeeklyActivityReportLabour from an existing one.
    ''' </summary>
    ''' <param name="source">The source WeeklyActivityReportLabour to base the new instance on.</param>
    Public Sub New(ByVal source As WeeklyActivityReportLabour)
        ' Copies through the property setters, so every change check runs against a fresh instance
        ' whose fields hold their type defaults. For example, a source ManagerPay of 0 equals the
        ' default and raises no event, while 250 raises OnPropertyChanged("ManagerPay"). The
        ' _items cache is not copied and is rebuilt on first read.
        EntityID = source.EntityID
        BusinessDay = source.BusinessDay
        ManagerPay = source.ManagerPay
        SupervisorPay = source.SupervisorPay
        DeliveryPay = source.DeliveryPay
        KitchenPay = source.KitchenPay
        TotalPay = source.TotalPay
        TotalHours = source.TotalHours
        AveragePay = source.AveragePay
        EagleCar = source.EagleCar
        NetSales = source.NetSales
        DeliveryTransactionCount = source.DeliveryTransactionCount
        PizzaQuantity = source.PizzaQuantity
    End Sub

#End Region

#Region "Declarations"
    ''' <summary>
    ''' Hides each backing field from the debugger so that every value appears once, under its
    ''' property.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _businessDay As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _managerPay As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _supervisorPay As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _deliveryPay As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _kitchenPay As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _totalPay As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _totalHours As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _averagePay As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _eagleCar As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _netSales As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _deliveryTransactionCount As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _pizzaQuantity As Integer
    ''' <summary>
    ''' Built once by Empty and shared by every caller. Its properties stay settable, so a change
    ''' made through the instance Empty returns is seen by all later callers.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As WeeklyActivityReportLabour
    ''' <summary>
    ''' Lazily built name-to-value map. Nothing means it must be rebuilt, and each setter resets it
    ''' to Nothing after a real change.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)
#End Region

#Region "Properties"
    Public Overridable Property EntityID() As Integer
        Get
            Return _entityID
        End Get
        Set(ByVal value As Integer)
            ' CObj boxes the Integer, so the Is Nothing test is never true and only the inequality
            ' decides. For example, setting 5 over 5 does nothing, while setting 6 over 5 stores
            ' 6, clears _items and raises "EntityID".
            If Not _entityID = value OrElse (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property BusinessDay() As DateTime
        Get
            Return _businessDay
        End Get
        Set(ByVal value As DateTime)
            ' DateTime equality compares ticks only, so an assignment that differs from the stored
            ' value only in Kind is ignored and keeps the old Kind.
            If Not _businessDay = value OrElse (CObj(_businessDay) Is Nothing AndAlso CObj(value) IsNot Nothing) Then
                _businessDay = value
                _items = Nothing
                OnPropertyChanged("BusinessDay")
            End If
        End Set
    End Property

    Public Overridable Property ManagerPay() As Decimal
        Get
            Return _managerPay
        End Get
        Set(ByVal value As Decimal)
            ' Decimal equality compares by value, so assigning 1.00 over 1.0 is treated as no
            ' change and the stored scale stays 1.0.
            If Not _managerPay = value OrElse (CObj(_managerPay) Is Nothing AndAlso CObj(value) IsNot Nothing) Then
                _managerPay = value
                _items = Nothing
                OnPropertyChanged("ManagerPay")
            End If
        End Set
    End Property

    Public Overridable Property SupervisorPay() As Decimal
        Get
            Return _supervisorPay
        End Get
        Set(ByVal value As Decimal)
            If Not _supervisorPay = value OrElse (CObj(_supervisorPay) Is Nothing AndAlso CObj(value) IsNot Nothing) Then
                _supervisorPay = value
                _items = Nothing
                OnPropertyChanged("SupervisorPay")
            End If
        End Set
    End Property

    Public Overridable Property DeliveryPay() As Decimal
        Get
            Return _deliveryPay
        End Get
        Set(ByVal value As Decimal)
            If Not _deliveryPay = value OrElse (CObj(_deliveryPay) Is Nothing AndAlso CObj(value) IsNot Nothing) Then
                _deliveryPay = value
                _items = Nothing
                OnPropertyChanged("DeliveryPay")
            End If
        End Set
    End Property

    Public Overridable Property KitchenPay() As Decimal
        Get
            Return _kitchenPay
        End Get
        Set(ByVal value As Decimal)
            If Not _kitchenPay = value OrElse (CObj(_kitchenPay) Is Nothing AndAlso CObj(value) IsNot Nothing) Then
                _kitchenPay = value
                _items = Nothing
                OnPropertyChanged("KitchenPay")
            End If
        End Set
    End Property

    Public Overridable Property TotalPay() As Decimal
        Get
            Return _totalPay
        End Get
        Set(ByVal value As Decimal)
            ' TotalPay is stored independently; changing ManagerPay, SupervisorPay, DeliveryPay or
            ' KitchenPay does not recompute it.
            If Not _totalPay = value OrElse (CObj(_totalPay) Is Nothing AndAlso CObj(value) IsNot Nothing) Then
                _totalPay = value
                _items = Nothing
                OnPropertyChanged("TotalPay")
            End If
        End Set
    End Property

    Public Overridable Property TotalHours() As Decimal
        Get
            Return _totalHours
        End Get
        Set(ByVal value As Decimal)
            If Not _totalHours = value OrElse (CObj(_totalHours) Is Nothing AndAlso CObj(value) IsNot Nothing) Then
                _totalHours = value
                _items = Nothing
                OnPropertyChanged("TotalHours")
            End If
        End Set
    End Property

    Public Overridable Property AveragePay() As Decimal
        Get
            Return _averagePay
        End Get
        Set(ByVal value As Decimal)
            ' AveragePay is not recalculated from TotalPay and TotalHours here; for example, 1200
            ' over 80 hours leaves AveragePay at whatever was last assigned, not 15.
            If Not _averagePay = value OrElse (CObj(_averagePay) Is Nothing AndAlso CObj(value) IsNot Nothing) Then
                _averagePay = value
                _items = Nothing
                OnPropertyChanged("AveragePay")
            End If
        End Set
    End Property

    Public Overridable Property EagleCar() As Integer
        Get
            Return _eagleCar
        End Get
        Set(ByVal value As Integer)
            ' Follows the same rule as the other setters: only an unequal value clears the cache
            ' and raises the event.
            If Not _eagleCar = value OrElse (CObj(_eagleCar) Is Nothing AndAlso CObj(value) IsNot Nothing) Then
                _eagleCar = value
                _items = Nothing
                OnPropertyChanged("EagleCar")
            End If
        End Set
    End Property

    Public Overridable Property NetSales() As Decimal
        Get
            Return _netSales
        End Get
        Set(ByVal value As Decimal)
            If Not _netSales = value OrElse (CObj(_netSales) Is Nothing AndAlso CObj(value) IsNot Nothing) Then
                _netSales = value
                _items = Nothing
                OnPropertyChanged("NetSales")
            End If
        End Set
    End Property

    Public Overridable Property DeliveryTransactionCount() As Integer
        Get
            Return _deliveryTransactionCount
        End Get
        Set(ByVal value As Integer)
            If Not _deliveryTransactionCount = value OrElse (CObj(_deliveryTransactionCount) Is Nothing AndAlso CObj(value) IsNot Nothing) Then
                _deliveryTransactionCount = value
                _items = Nothing
                OnPropertyChanged("DeliveryTransactionCount")
            End If
        End Set
    End Property

    Public Overridable Property PizzaQuantity() As Integer
        Get
            Return _pizzaQuantity
        End Get
        Set(ByVal value As Integer)
            If Not _pizzaQuantity = value OrElse (CObj(_pizzaQuantity) Is Nothing AndAlso CObj(value) IsNot Nothing) Then
                _pizzaQuantity = value
                _items = Nothing
                OnPropertyChanged("PizzaQuantity")
            End If
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps XmlSerializer away from this property, since that serializer cannot handle a
    ''' Dictionary.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilt only after a setter has cleared the cache. The values are boxed copies of
            ' the fields taken at build time, so editing the returned dictionary does not change
            ' the object, and setting a property makes the next read produce a fresh dictionary.
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                _items.Add("EntityID", _entityID)
                _items.Add("BusinessDay", _businessDay)
                _items.Add("ManagerPay", _managerPay)
                _items.Add("SupervisorPay", _supervisorPay)
                _items.Add("DeliveryPay", _deliveryPay)
                _items.Add("KitchenPay", _kitchenPay)
                _items.Add("TotalPay", _totalPay)
                _items.Add("TotalHours", _totalHours)
                _items.Add("AveragePay", _averagePay)
                _items.Add("EagleCar", _eagleCar)
                _items.Add("NetSales", _netSales)
                _items.Add("DeliveryTransactionCount", _deliveryTransactionCount)
                _items.Add("PizzaQuantity", _pizzaQuantity)
            End If
            ' Every read between two property changes returns the same dictionary instance.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Gets an empty WeeklyActivityReportLabour, with all of its properties set to null values.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As WeeklyActivityReportLabour
        Get
            ' The sentinel instance is created on first access only. Its values go through the
            ' setters, so each assignment that differs from the field default raises
            ' OnPropertyChanged on that fresh instance.
            If _empty Is Nothing Then
                Dim emptyInstance As New WeeklyActivityReportLabour
                With emptyInstance
                    .EntityID = Integer.MinValue
                    .BusinessDay = DATETIME_NULL
                    .ManagerPay = Decimal.MinValue
                    .SupervisorPay = Decimal.MinValue
                    .DeliveryPay = Decimal.MinValue
                    .KitchenPay = Decimal.MinValue
                    .TotalPay = Decimal.MinValue
                    .TotalHours = Decimal.MinValue
                    .AveragePay = Decimal.MinValue
                    .EagleCar = Integer.MinValue
                    .NetSales = Decimal.MinValue
                    .DeliveryTransactionCount = Integer.MinValue
                    .PizzaQuantity = Integer.MinValue
                End With
                ' Stored in the shared field only after all thirteen properties are set.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property


    ''' <summary>
    ''' Builds a new collection on every call by reflection over the public properties.
    ''' Type.GetProperty returns Nothing for a name that does not exist, so a renamed property would
    ''' pass Nothing to Add.
    ''' </summary>
    Public Shared Function PropertyInformation() As Utils.PropertyInfoCollection
        Dim props As New Utils.PropertyInfoCollection()
        Dim t As Type = GetType(WeeklyActivityReportLabour)
        ' The order of these Add calls fixes the order of the entries, matching the order used in
        ' Items and the constructors.
        props.Add(t.GetProperty("EntityID"))
        props.Add(t.GetProperty("BusinessDay"))
        props.Add(t.GetProperty("ManagerPay"))
        props.Add(t.GetProperty("SupervisorPay"))
        props.Add(t.GetProperty("DeliveryPay"))
        props.Add(t.GetProperty("KitchenPay"))
        props.Add(t.GetProperty("TotalPay"))
        props.Add(t.GetProperty("TotalHours"))
        props.Add(t.GetProperty("AveragePay"))
        props.Add(t.GetProperty("EagleCar"))
        props.Add(t.GetProperty("NetSales"))
        props.Add(t.GetProperty("DeliveryTransactionCount"))
        props.Add(t.GetProperty("PizzaQuantity"))
        Return props
    End Function

    ''' <summary>
    ''' Returns the full property set unchanged. The list classes pass it to
    ''' MxBusinessObjectDataReader in CreateReader, so that reader exposes exactly these thirteen
    ''' properties.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As Utils.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
