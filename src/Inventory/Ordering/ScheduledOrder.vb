' Holds the values of one scheduled order: vendor, entity, store code, city, order day and date,
' frequency, order count, delivery date and delivery cutoff, as an EntityBase that raises
' property-changed events. An instance is filled from a data reader row, a dictionary, explicit
' arguments or another instance. The field-setting constructors raise no events, while the copy
' constructor goes through the setters and does. Each setter that changes a value drops the cached
' Items map, so the next Items read rebuilds it from the current fields. ScheduledOrderList loads
' many rows from one reader, and it exposes its contents through MxBusinessObjectDataReader using
' the property set from PropertyInformation.
Option Explicit On
Option Strict On

Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Imports System.Data
Imports System.Collections
Imports System.Collections.Generic

Namespace Inventory.Ordering
    ''' <summary>
    ''' Serializable covers instance fields only; the shared _empty placeholder is static and so is
    ''' never written out with an instance.
    ''' </summary>
    <Serializable()> _
    Public Class ScheduledOrder
        Inherits EntityBase

#Region "Private Member Variables"
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _vendorID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _vendor As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entity As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _storeCode As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _city As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _orderDay As DayOfWeek
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _orderDate As DateTime
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _frequency As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _orderCount As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _deliveryDate As DateTime
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _deliveryCutoff As DateTime

        ''' <summary>
        ''' Holds the placeholder that Empty builds on its first read and returns on every later
        ''' read.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As ScheduledOrder

        ''' <summary>
        ''' The setters and Items spell this field _Items, but Visual Basic identifiers ignore case,
        ''' so it is the same field. Nothing means the map is stale and Items must rebuild it.
        ''' </summary>
        Private _items As Generic.Dictionary(Of String, Object)

#End Region

#Region "Public Properties"

        Public Overridable Property VendorID() As Long
            Get
                Return _vendorID
            End Get
            Set(ByVal value As Long)
                ' CObj boxes the Long, and a boxed value is never Nothing, so both null clauses
                ' are always false and only Not _vendorID.Equals(value) decides. Assigning 5 when
                ' the field already holds 5 stores nothing and raises no event.
                If CObj(_vendorID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    ((Not CObj(value) Is Nothing) AndAlso (Not _vendorID.Equals(value))) OrElse _
                    ((CObj(value) Is Nothing) AndAlso Not CObj(_vendorID) Is Nothing) Then
                    _vendorID = value
                    ' Dropping the cache is what lets Items see the new value; without it, Items
                    ' would keep returning the map built before this change.
                    _Items = Nothing
                    OnPropertyChanged("VendorID")
                End If
            End Set
        End Property

        Public Overridable Property Vendor() As String
            Get
                Return _vendor
            End Get
            Set(ByVal value As String)
                ' OrElse short-circuits, so _vendor.Equals runs only when both strings are
                ' non-null. The case of a Nothing field with a non-null value is caught by the
                ' first clause, and the case of a Nothing value over existing text is caught by
                ' the third. String.Equals is ordinal and case-sensitive, so changing "Main" to
                ' "main" counts as a change.
                If _Vendor Is Nothing AndAlso Not value Is Nothing OrElse _
                    ((Not value Is Nothing) AndAlso (Not _Vendor.Equals(value))) OrElse _
                    ((value Is Nothing) AndAlso Not _Vendor Is Nothing) Then
                    _Vendor = value
                    _Items = Nothing
                    OnPropertyChanged("Vendor")
                End If
            End Set
        End Property

        Public Overridable Property EntityID() As Long
            Get
                Return _entityID
            End Get
            Set(ByVal value As Long)
                If CObj(_EntityID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    ((Not CObj(value) Is Nothing) AndAlso (Not _EntityID.Equals(value))) OrElse _
                    ((CObj(value) Is Nothing) AndAlso Not CObj(_EntityID) Is Nothing) Then
                    _EntityID = value
                    _Items = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property

        Public Overridable Property Entity() As String
            Get
                Return _Entity
            End Get
            Set(ByVal value As String)
                If _Entity Is Nothing AndAlso Not value Is Nothing OrElse _
                    ((Not value Is Nothing) AndAlso (Not _Entity.Equals(value))) OrElse _
                    ((value Is Nothing) AndAlso Not _Entity Is Nothing) Then
                    _Entity = value
                    _Items = Nothing
                    OnPropertyChanged("Entity")
                End If
            End Set
        End Property

        Public Overridable Property StoreCode() As String
            Get
                Return _StoreCode
            End Get
            Set(ByVal value As String)
                If _StoreCode Is Nothing AndAlso Not value Is Nothing OrElse _
                    ((Not value Is Nothing) AndAlso (Not _StoreCode.Equals(value))) OrElse _
                    ((value Is Nothing) AndAlso Not _StoreCode Is Nothing) Then
                    _StoreCode = value
                    _Items = Nothing
                    OnPropertyChanged("StoreCode")
                End If
            End Set
        End Property

        Public Overridable Property City() As String
            Get
                Return _City
            End Get
            Set(ByVal value As String)
                If _City Is Nothing AndAlso Not value Is Nothing OrElse _
                    ((Not value Is Nothing) AndAlso (Not _City.Equals(value))) OrElse _
                    ((value Is Nothing) AndAlso Not _City Is Nothing) Then
                    _City = value
                    _Items = Nothing
                    OnPropertyChanged("City")
                End If
            End Set
        End Property

        Public Overridable Property OrderDay() As DayOfWeek
            Get
                Return _OrderDay
            End Get
            Set(ByVal value As DayOfWeek)
                ' DayOfWeek.Sunday is the enum's zero value and so the field's default. Assigning
                ' Sunday on a new instance leaves the value unchanged and raises no event.
                If CObj(_OrderDay) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    ((Not CObj(value) Is Nothing) AndAlso (Not _OrderDay.Equals(value))) OrElse _
                    ((CObj(value) Is Nothing) AndAlso Not CObj(_OrderDay) Is Nothing) Then
                    _OrderDay = value
                    _Items = Nothing
                    OnPropertyChanged("OrderDay")
                End If
            End Set
        End Property

        Public Overridable Property OrderDate() As DateTime
            Get
                Return _OrderDate
            End Get
            Set(ByVal value As DateTime)
                ' DateTime.Equals compares ticks only, so replacing a value with the same instant
                ' under a different Kind is treated as no change.
                If CObj(_OrderDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    ((Not CObj(value) Is Nothing) AndAlso (Not _OrderDate.Equals(value))) OrElse _
                    ((CObj(value) Is Nothing) AndAlso Not CObj(_OrderDate) Is Nothing) Then
                    _OrderDate = value
                    _Items = Nothing
                    OnPropertyChanged("OrderDate")
                End If
            End Set
        End Property

        Public Overridable Property Frequency() As String
            Get
                Return _Frequency
            End Get
            Set(ByVal value As String)
                If _Frequency Is Nothing AndAlso Not value Is Nothing OrElse _
                    ((Not value Is Nothing) AndAlso (Not _Frequency.Equals(value))) OrElse _
                    ((value Is Nothing) AndAlso Not _Frequency Is Nothing) Then
                    _Frequency = value
                    _Items = Nothing
                    OnPropertyChanged("Frequency")
                End If
            End Set
        End Property

        Public Overridable Property OrderCount() As Integer
            Get
                Return _OrderCount
            End Get
            Set(ByVal value As Integer)
                ' Integer.MinValue is the fallback that the reader and dictionary constructors
                ' store and the value Empty carries, so a stored count can be that value rather
                ' than a real count.
                If CObj(_OrderCount) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    ((Not CObj(value) Is Nothing) AndAlso (Not _OrderCount.Equals(value))) OrElse _
                    ((CObj(value) Is Nothing) AndAlso Not CObj(_OrderCount) Is Nothing) Then
                    _OrderCount = value
                    _Items = Nothing
                    OnPropertyChanged("OrderCount")
                End If
            End Set
        End Property

        Public Overridable Property DeliveryDate() As DateTime
            Get
                Return _DeliveryDate
            End Get
            Set(ByVal value As DateTime)
                If CObj(_DeliveryDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    ((Not CObj(value) Is Nothing) AndAlso (Not _DeliveryDate.Equals(value))) OrElse _
                    ((CObj(value) Is Nothing) AndAlso Not CObj(_DeliveryDate) Is Nothing) Then
                    _DeliveryDate = value
                    _Items = Nothing
                    OnPropertyChanged("DeliveryDate")
                End If
            End Set
        End Property

        Public Overridable Property DeliveryCutoff() As DateTime
            Get
                Return _DeliveryCutoff
            End Get
            Set(ByVal value As DateTime)
                If CObj(_DeliveryCutoff) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    ((Not CObj(value) Is Nothing) AndAlso (Not _DeliveryCutoff.Equals(value))) OrElse _
                    ((CObj(value) Is Nothing) AndAlso Not CObj(_DeliveryCutoff) Is Nothing) Then
                    _DeliveryCutoff = value
                    _Items = Nothing
                    OnPropertyChanged("DeliveryCutoff")
                End If
            End Set
        End Property
#End Region

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Assigns the fields directly and bypasses the setters. No property-changed events fire,
        ''' and _items stays Nothing until Items is first read.
        ''' </summary>
        Public Sub New(ByVal vendorID As Long, ByVal vendor As String, ByVal entityID As Long, _
                       ByVal entity As String, ByVal storeCode As String, ByVal city As String, _
                       ByVal orderDay As DayOfWeek, ByVal orderDate As DateTime, ByVal frequency As String, _
                       ByVal orderCount As Integer, ByVal deliveryDate As DateTime, ByVal deliveryCutoff As DateTime)
            Me._vendorID = vendorID
            Me._vendor = vendor
            Me._entityID = entityID
            Me._entity = entity
            Me._storeCode = storeCode
            Me._city = city
            Me._orderDay = orderDay
            Me._orderDate = orderDate
            Me._frequency = frequency
            Me._orderCount = orderCount
            Me._deliveryDate = deliveryDate
            Me._deliveryCutoff = deliveryCutoff

        End Sub

        ''' <summary>
        ''' Reads the reader's current row and then closes the reader. This overload never calls
        ''' Read, so the caller must already have moved the reader onto a row.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' The third argument is the fallback DataHelper uses for the column: Long.MinValue for
            ' IDs, Nothing for strings, Sunday for the day, MxConstants.DATETIME_NULL for dates
            ' and Integer.MinValue for the count.
            Me._vendorID = DataHelper.TryGetValueFromReader(reader, "VendorID", Long.MinValue)
            ' Of String is written out because a bare Nothing gives no type to infer from, and an
            ' Object result would not assign to a String field under Option Strict.
            Me._vendor = DataHelper.TryGetValueFromReader(Of String)(reader, "Vendor", Nothing)
            Me._entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
            Me._entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
            Me._storeCode = DataHelper.TryGetValueFromReader(Of String)(reader, "StoreCode", Nothing)
            Me._city = DataHelper.TryGetValueFromReader(Of String)(reader, "City", Nothing)
            Me._orderDay = DataHelper.TryGetValueFromReader(reader, "OrderDay", DayOfWeek.Sunday)
            Me._orderDate = DataHelper.TryGetValueFromReader(reader, "OrderDate", MxConstants.DATETIME_NULL)
            Me._frequency = DataHelper.TryGetValueFromReader(Of String)(reader, "Frequency", Nothing)
            Me._orderCount = DataHelper.TryGetValueFromReader(reader, "OrderCount", Integer.MinValue)
            Me._deliveryDate = DataHelper.TryGetValueFromReader(reader, "DeliveryDate", MxConstants.DATETIME_NULL)
            Me._deliveryCutoff = DataHelper.TryGetValueFromReader(reader, "DeliveryCutoff", MxConstants.DATETIME_NULL)

            ' Pass False when the caller still needs the reader, as ScheduledOrderList does while
            ' looping over rows. Closing it here would break that loop after the first row.
            If closeAfterRead Then reader.Close()
        End Sub

        ''' <summary>
        ''' Missing string keys fall back to String.Empty here, not Nothing as in the reader
        ''' constructor, so the two paths can leave different values for the same absent column. The
        ''' keys match those of Items, so New ScheduledOrder(other.Items) reproduces other's field
        ''' values.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            Me._vendorID = DataHelper.TryGetValueFromDictionary(dictionary, "VendorID", Long.MinValue)
            Me._vendor = DataHelper.TryGetValueFromDictionary(dictionary, "Vendor", String.Empty)
            Me._entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
            Me._entity = DataHelper.TryGetValueFromDictionary(dictionary, "Entity", String.Empty)
            Me._storeCode = DataHelper.TryGetValueFromDictionary(dictionary, "StoreCode", String.Empty)
            Me._city = DataHelper.TryGetValueFromDictionary(dictionary, "City", String.Empty)
            Me._orderDay = DataHelper.TryGetValueFromDictionary(dictionary, "OrderDay", DayOfWeek.Sunday)
            Me._orderDate = DataHelper.TryGetValueFromDictionary(dictionary, "OrderDate", MxConstants.DATETIME_NULL)
            Me._frequency = DataHelper.TryGetValueFromDictionary(dictionary, "Frequency", String.Empty)
            Me._orderCount = DataHelper.TryGetValueFromDictionary(dictionary, "OrderCount", Integer.MinValue)
            Me._deliveryDate = DataHelper.TryGetValueFromDictionary(dictionary, "DeliveryDate", MxConstants.DATETIME_NULL)
            Me._deliveryCutoff = DataHelper.TryGetValueFromDictionary(dictionary, "DeliveryCutoff", MxConstants.DATETIME_NULL)
        End Sub

        ''' <summary>
        ''' Copies through the setters, so only values that differ from the new instance's defaults
        ''' raise OnPropertyChanged. For example, VendorID 42 raises "VendorID", while OrderDay
        ''' Sunday raises nothing. A Nothing source throws NullReferenceException on its first
        ''' property read.
        ''' </summary>
        Public Sub New(ByVal source As ScheduledOrder)
            Me.VendorID = source.VendorID
            Me.Vendor = source.Vendor
            Me.EntityID = source.EntityID
            Me.Entity = source.Entity
            Me.StoreCode = source.StoreCode
            Me.City = source.City
            Me.OrderDay = source.OrderDay
            Me.OrderDate = source.OrderDate
            Me.Frequency = source.Frequency
            Me.OrderCount = source.OrderCount
            Me.DeliveryDate = source.DeliveryDate
            Me.DeliveryCutoff = source.DeliveryCutoff
        End Sub

#End Region

#Region "Methods"


        ''' <summary>
        ''' XmlIgnore keeps this derived map out of XML serialization; it is rebuilt from the fields
        ''' on demand.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
            Get
                ' The map is rebuilt only after a setter has cleared it. Its keys are the property
                ' names and its values are the fields at build time. After VendorID = 7, the next
                ' read holds "VendorID" → 7. Editing the returned dictionary changes only this
                ' cache, not the fields.
                If _Items Is Nothing Then
                    _Items = New Generic.Dictionary(Of String, Object)
                    _Items.Add("VendorID", _vendorID)
                    _Items.Add("Vendor", _vendor)
                    _Items.Add("EntityID", _entityID)
                    _Items.Add("Entity", _entity)
                    _Items.Add("StoreCode", _storeCode)
                    _Items.Add("City", _city)
                    _Items.Add("OrderDay", _orderDay)
                    _Items.Add("OrderDate", _orderDate)
                    _Items.Add("Frequency", _frequency)
                    _Items.Add("OrderCount", _orderCount)
                    _Items.Add("DeliveryDate", _deliveryDate)
                    _Items.Add("DeliveryCutoff", _deliveryCutoff)
                End If
                Return _Items
            End Get
        End Property

        ''' <summary>
        ''' The shared placeholder holds the same fallbacks as the dictionary constructor:
        ''' Long.MinValue IDs, empty strings, Sunday, DATETIME_NULL dates and Integer.MinValue
        ''' count. It is created on first access, and every later call returns that same object.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As ScheduledOrder
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New ScheduledOrder()
                    With emptyInstance
                        .VendorID = Long.MinValue
                        .Vendor = String.Empty
                        .EntityID = Long.MinValue
                        .Entity = String.Empty
                        .StoreCode = String.Empty
                        .City = String.Empty
                        .OrderDay = DayOfWeek.Sunday
                        .OrderDate = MxConstants.DATETIME_NULL
                        .Frequency = String.Empty
                        .OrderCount = Integer.MinValue
                        .DeliveryDate = MxConstants.DATETIME_NULL
                        .DeliveryCutoff = MxConstants.DATETIME_NULL
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Builds a new collection on each call, looking up properties by exact name. GetProperty
        ''' returns Nothing for a name that matches no property, so renaming a property without
        ''' changing its name here would put Nothing in the collection.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection

            Dim results As New PropertyInfoCollection
            Dim t As Type = GetType(ScheduledOrder)
            results.Add(t.GetProperty("VendorID"))
            results.Add(t.GetProperty("Vendor"))
            results.Add(t.GetProperty("EntityID"))
            results.Add(t.GetProperty("Entity"))
            results.Add(t.GetProperty("StoreCode"))
            results.Add(t.GetProperty("City"))
            results.Add(t.GetProperty("OrderDay"))
            results.Add(t.GetProperty("OrderDate"))
            results.Add(t.GetProperty("Frequency"))
            results.Add(t.GetProperty("OrderCount"))
            results.Add(t.GetProperty("DeliveryDate"))
            results.Add(t.GetProperty("DeliveryCutoff"))
            Return results

        End Function

        ''' <summary>
        ''' Delegates to PropertyInformation, so both return the same properties in the same order.
        ''' This is the set CreateReader passes to MxBusinessObjectDataReader.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function
#End Region ' Methods 

    End Class

#Region " ScheduledOrderList "
    ''' <summary>
    ''' A list of ScheduledOrder that can be filled from a reader, viewed through a data reader, and
    ''' duplicated element by element.
    ''' </summary>
    <Serializable()> _
    Public Class ScheduledOrderList
        Inherits List(Of ScheduledOrder)

#Region " Constructors "

#Region "Public Constructors"
        Public Sub New()
            MyBase.new()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of ScheduledOrder))
            MyBase.new(collection)
        End Sub

#End Region

#Region "Reader Constructors"
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Calls Read until no rows remain and builds one ScheduledOrder per row. It passes False
        ''' so the row constructor leaves the reader open for the next iteration.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()
            Try
                While reader.Read
                    Me.Add(New ScheduledOrder(reader, False))
                End While
            Finally
                ' Runs even when a row fails to load. The IsClosed check avoids a second Close,
                ' and with closeAfterRead False the reader stays open for the caller.
                If Not reader.IsClosed Then
                    If closeAfterRead Then reader.Close()
                End If
            End Try
        End Sub

        ''' <summary>
        ''' ToArray feeds a new List(Of EntityBase). The list is new, but its elements are the same
        ''' ScheduledOrder objects.
        ''' </summary>
        Public Function ToBaseList() As Generic.List(Of EntityBase)
            Return New Generic.List(Of EntityBase)(Me.ToArray)
        End Function

#End Region

#End Region

#Region " methods "

        ''' <summary>
        ''' Wraps this list in MxBusinessObjectDataReader using ReaderPropertyInformation for the
        ''' property set.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of ScheduledOrder)
            Return New MxBusinessObjectDataReader(Of ScheduledOrder)(Me, ScheduledOrder.ReaderPropertyInformation)
        End Function


        ''' <summary>
        ''' Clones each element with the copy constructor, so setting properties on the copies
        ''' leaves the original list's objects unchanged.
        ''' </summary>
        Public Function Copy() As ScheduledOrderList
            Dim results As New ScheduledOrderList()

            For Each o As ScheduledOrder In Me
                results.Add(New ScheduledOrder(o))
            Next

            Return results
        End Function

#End Region

    End Class
#End Region

End Namespace
