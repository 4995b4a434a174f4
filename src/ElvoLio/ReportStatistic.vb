' ReportStatistic carries one row of report figures: a gross sales amount, ten integer counts and
' eight text values. Its constructors fill the backing fields from explicit arguments, a DataRow,
' the current row of an IDataReader or an IDictionary, each by column or key name. The Items
' property exposes the same values as a name-to-value dictionary that is built lazily and cached,
' and every property setter discards that cache so the next read reflects the change. Empty
' supplies one shared zeroed instance, and PropertyInformation lists the eighteen properties by
' reflection; ReportStatisticList.CreateReader uses that list to expose a list of these objects as
' a data reader.
Option Strict On
Option Explicit On 

Imports System.Collections.Generic
Imports System.Data
Imports System.Reflection
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

Namespace ElvoLio

''' <summary>
''' Inherits MxBusinessObject and overrides its Items property; the list classes rely on that base
''' type when converting to List(Of MxBusinessObject).
''' </summary>
<Serializable()> _
Public Class ReportStatistic

	Inherits MxBusinessObject


#Region "Fields"
    ''' <summary>
    ''' Numeric fields start at zero, so a default-constructed instance already matches the numeric
    ''' part of Empty.
    ''' </summary>
    Private _grossSales As Decimal = Decimal.Zero
    Private _counterCount As Integer = 0
    Private _pizzaCount As Integer = 0
    Private _salesItemQuantity As Integer = 0
    Private _totalOnlinePickupCount As Integer = 0
    Private _totalPickupCount As Integer = 0
    Private _totalOnlineDelCount As Integer = 0
    Private _totalDeliveryCount As Integer = 0
    Private _ready2GoCount As Integer = 0
    Private _custCount As Integer = 0
    ''' <summary>
    ''' The eight string fields start as Nothing, unlike Empty, which sets them to String.Empty;
    ''' code that reads them should allow for either value.
    ''' </summary>
    Private _delLate As String
    Private _delService As String
    Private _pickupLate As String
    Private _pickupService As String
    Private _avgOrder As String
    Private _avgBump As String
    Private _avgAssign As String
    Private _timeInterval As String

#End Region

#Region "Properties"
    ''' <summary>
    ''' Every property follows the same pattern: the getter returns the backing field, and the
    ''' setter stores the value and then clears the Items cache.
    ''' </summary>
    Public Overridable Property GrossSales() As Decimal
        Get
            Return _grossSales
        End Get
        Set(ByVal value As Decimal)
            _grossSales = value
            ' Setting _items to Nothing forces Items to rebuild from the current fields on its
            ' next read; without it, Items would keep returning the values captured before this
            ' change.
            _items = Nothing
        End Set
    End Property

    Public Overridable Property CounterCount() As Integer
        Get
            Return _counterCount
        End Get
        Set(ByVal value As Integer)
            _counterCount = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property PizzaCount() As Integer
        Get
            Return _pizzaCount
        End Get
        Set(ByVal value As Integer)
            _pizzaCount = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesItemQuantity() As Integer
        Get
            Return _salesItemQuantity
        End Get
        Set(ByVal value As Integer)
            _salesItemQuantity = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property TotalOnlinePickupCount() As Integer
        Get
            Return _totalOnlinePickupCount
        End Get
        Set(ByVal value As Integer)
            _totalOnlinePickupCount = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property TotalPickupCount() As Integer
        Get
            Return _totalPickupCount
        End Get
        Set(ByVal value As Integer)
            _totalPickupCount = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property TotalOnlineDelCount() As Integer
        Get
            Return _totalOnlineDelCount
        End Get
        Set(ByVal value As Integer)
            _totalOnlineDelCount = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property TotalDeliveryCount() As Integer
        Get
            Return _totalDeliveryCount
        End Get
        Set(ByVal value As Integer)
            _totalDeliveryCount = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Ready2GoCount() As Integer
        Get
            Return _ready2GoCount
        End Get
        Set(ByVal value As Integer)
            _ready2GoCount = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property CustCount() As Integer
        Get
            Return _custCount
        End Get
        Set(ByVal value As Integer)
            _custCount = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property DelLate() As String
        Get
            Return _delLate
        End Get
        Set(ByVal value As String)
            _delLate = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property DelService() As String
        Get
            Return _delService
        End Get
        Set(ByVal value As String)
            _delService = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property PickupLate() As String
        Get
            Return _pickupLate
        End Get
        Set(ByVal value As String)
            _pickupLate = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property PickupService() As String
        Get
            Return _pickupService
        End Get
        Set(ByVal value As String)
            _pickupService = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property AvgOrder() As String
        Get
            Return _avgOrder
        End Get
        Set(ByVal value As String)
            _avgOrder = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property AvgBump() As String
        Get
            Return _avgBump
        End Get
        Set(ByVal value As String)
            _avgBump = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property AvgAssign() As String
        Get
            Return _avgAssign
        End Get
        Set(ByVal value As String)
            _avgAssign = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property TimeInterval() As String
        Get
            Return _timeInterval
        End Get
        Set(ByVal value As String)
            _timeInterval = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Default constructor
    ''' </summary>
    Public Sub New()
        ' Runs the MxBusinessObject constructor; the other constructors chain here through Me.New
        ' so base initialization always happens first.
        MyBase.New
    End Sub

    ''' <summary>
    ''' Constructor loads value from parameters
    ''' </summary>
    Public Sub New(
     ByVal grossSales As Decimal,
      ByVal counterCount As Integer,
      ByVal pizzaCount As Integer,
      ByVal salesItemQuantity As Integer,
      ByVal totalOnlinePickupCount As Integer,
      ByVal totalPickupCount As Integer,
      ByVal totalOnlineDelCount As Integer,
      ByVal totalDeliveryCount As Integer,
      ByVal ready2GoCount As Integer,
      ByVal custCount As Integer,
      ByVal delLate As String,
      ByVal delService As String,
      ByVal pickupLate As String,
      ByVal pickupService As String,
      ByVal avgOrder As String,
      ByVal avgBump As String,
      ByVal avgAssign As String,
      ByVal timeInterval As String
    )
        ' Chains to the default constructor so the base class is initialized before the fields are
        ' assigned.
        Me.New()

        ' Assigns the fields directly rather than through the properties, so no setter runs;
        ' _items is still Nothing, and Items will build from these values on first access.
        Me._grossSales = grossSales
        Me._counterCount = counterCount
        Me._pizzaCount = pizzaCount
        Me._salesItemQuantity = salesItemQuantity
        Me._totalOnlinePickupCount = totalOnlinePickupCount
        Me._totalPickupCount = totalPickupCount
        Me._totalOnlineDelCount = totalOnlineDelCount
        Me._totalDeliveryCount = totalDeliveryCount
        Me._ready2GoCount = ready2GoCount
        Me._custCount = custCount
        Me._delLate = delLate
        Me._delService = delService
        Me._pickupLate = pickupLate
        Me._pickupService = pickupService
        Me._avgOrder = avgOrder
        Me._avgBump = avgBump
        Me._avgAssign = avgAssign
        Me._timeInterval = timeInterval
    End Sub

    ''' <summary>
    ''' Constructor loads values from DataRow
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        Me.New()

        ' The default passed with each column name is what the field receives when the helper
        ' finds no usable value; its type also fixes the generic type the helper returns, here
        ' Decimal.
        Me._grossSales = MxDataUtility.TryGetValueFromRow(row, "GrossSales", Decimal.Zero)
        ' The literal 0 makes the helper's generic type Integer, which matches the field under
        ' Option Strict.
        Me._counterCount = MxDataUtility.TryGetValueFromRow(row, "CounterCount", 0)
        Me._pizzaCount = MxDataUtility.TryGetValueFromRow(row, "PizzaCount", 0)
        Me._salesItemQuantity = MxDataUtility.TryGetValueFromRow(row, "SalesItemQuantity", 0)
        Me._totalOnlinePickupCount = MxDataUtility.TryGetValueFromRow(row, "TotalOnlinePickupCount", 0)
        Me._totalPickupCount = MxDataUtility.TryGetValueFromRow(row, "TotalPickupCount", 0)
        Me._totalOnlineDelCount = MxDataUtility.TryGetValueFromRow(row, "TotalOnlineDelCount", 0)
        Me._totalDeliveryCount = MxDataUtility.TryGetValueFromRow(row, "TotalDeliveryCount", 0)
        Me._ready2GoCount = MxDataUtility.TryGetValueFromRow(row, "Ready2GoCount", 0)
        Me._custCount = MxDataUtility.TryGetValueFromRow(row, "CustCount", 0)
        ' CType(Nothing, String) is needed because a bare Nothing would be inferred as Object, and
        ' Option Strict would reject assigning Object to a String field.
        Me._delLate = MxDataUtility.TryGetValueFromRow(row, "DelLate", CType(Nothing, String))
        Me._delService = MxDataUtility.TryGetValueFromRow(row, "DelService", CType(Nothing, String))
        Me._pickupLate = MxDataUtility.TryGetValueFromRow(row, "PickupLate", CType(Nothing, String))
        Me._pickupService = MxDataUtility.TryGetValueFromRow(row, "PickupService", CType(Nothing, String))
        Me._avgOrder = MxDataUtility.TryGetValueFromRow(row, "AvgOrder", CType(Nothing, String))
        Me._avgBump = MxDataUtility.TryGetValueFromRow(row, "AvgBump", CType(Nothing, String))
        Me._avgAssign = MxDataUtility.TryGetValueFromRow(row, "AvgAssign", CType(Nothing, String))
        Me._timeInterval = MxDataUtility.TryGetValueFromRow(row, "TimeInterval", CType(Nothing, String))
    End Sub

    ''' <summary>
    ''' Constructor loads values from IDataReader
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Reads only the row the reader is currently positioned on; this constructor never calls
        ' Read, so the caller must have advanced the reader first.
        Me.New()

        ' Numeric defaults mirror the DataRow constructor, so a missing column gives the same
        ' result from either source.
        Me._grossSales = MxDataUtility.TryGetValueFromReader(reader, "GrossSales", Decimal.Zero)
        Me._counterCount = MxDataUtility.TryGetValueFromReader(reader, "CounterCount", 0)
        Me._pizzaCount = MxDataUtility.TryGetValueFromReader(reader, "PizzaCount", 0)
        Me._salesItemQuantity = MxDataUtility.TryGetValueFromReader(reader, "SalesItemQuantity", 0)
        Me._totalOnlinePickupCount = MxDataUtility.TryGetValueFromReader(reader, "TotalOnlinePickupCount", 0)
        Me._totalPickupCount = MxDataUtility.TryGetValueFromReader(reader, "TotalPickupCount", 0)
        Me._totalOnlineDelCount = MxDataUtility.TryGetValueFromReader(reader, "TotalOnlineDelCount", 0)
        Me._totalDeliveryCount = MxDataUtility.TryGetValueFromReader(reader, "TotalDeliveryCount", 0)
        Me._ready2GoCount = MxDataUtility.TryGetValueFromReader(reader, "Ready2GoCount", 0)
        Me._custCount = MxDataUtility.TryGetValueFromReader(reader, "CustCount", 0)
        ' The explicit (Of String) type argument plays the same role as the CType in the DataRow
        ' constructor, keeping a Nothing default typed as String.
        Me._delLate = MxDataUtility.TryGetValueFromReader(Of String)(reader, "DelLate", Nothing)
        Me._delService = MxDataUtility.TryGetValueFromReader(Of String)(reader, "DelService", Nothing)
        Me._pickupLate = MxDataUtility.TryGetValueFromReader(Of String)(reader, "PickupLate", Nothing)
        Me._pickupService = MxDataUtility.TryGetValueFromReader(Of String)(reader, "PickupService", Nothing)
        Me._avgOrder = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AvgOrder", Nothing)
        Me._avgBump = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AvgBump", Nothing)
        Me._avgAssign = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AvgAssign", Nothing)
        Me._timeInterval = MxDataUtility.TryGetValueFromReader(Of String)(reader, "TimeInterval", Nothing)

        ' Closes the reader after one row when requested; ReportStatisticList passes False so the
        ' reader stays open for the following rows and closes it itself at the end.
        If (closeAfterRead = True) Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Constructor loads values from Dictionary
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me.New()

        ' Same field-by-field mapping as the other constructors, using dictionary keys that match
        ' the property names.
        Me._grossSales = MxDataUtility.TryGetValueFromDictionary(dictionary, "GrossSales", Decimal.Zero)
        Me._counterCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "CounterCount", 0)
        Me._pizzaCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "PizzaCount", 0)
        Me._salesItemQuantity = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemQuantity", 0)
        Me._totalOnlinePickupCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalOnlinePickupCount", 0)
        Me._totalPickupCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalPickupCount", 0)
        Me._totalOnlineDelCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalOnlineDelCount", 0)
        Me._totalDeliveryCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalDeliveryCount", 0)
        Me._ready2GoCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "Ready2GoCount", 0)
        Me._custCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "CustCount", 0)
        ' Missing text keys default to String.Empty here, whereas the DataRow and IDataReader
        ' constructors default them to Nothing, so the same absent value can come out differently
        ' depending on the source.
        Me._delLate = MxDataUtility.TryGetValueFromDictionary(dictionary, "DelLate", String.Empty)
        Me._delService = MxDataUtility.TryGetValueFromDictionary(dictionary, "DelService", String.Empty)
        Me._pickupLate = MxDataUtility.TryGetValueFromDictionary(dictionary, "PickupLate", String.Empty)
        Me._pickupService = MxDataUtility.TryGetValueFromDictionary(dictionary, "PickupService", String.Empty)
        Me._avgOrder = MxDataUtility.TryGetValueFromDictionary(dictionary, "AvgOrder", String.Empty)
        Me._avgBump = MxDataUtility.TryGetValueFromDictionary(dictionary, "AvgBump", String.Empty)
        Me._avgAssign = MxDataUtility.TryGetValueFromDictionary(dictionary, "AvgAssign", String.Empty)
        Me._timeInterval = MxDataUtility.TryGetValueFromDictionary(dictionary, "TimeInterval", String.Empty)
    End Sub

#End Region

#Region "Items Collection"
    ''' <summary>
    ''' Cached name-to-value view of the fields; Nothing means it must be rebuilt, which is the
    ''' state after construction and after any setter runs.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' XmlIgnore keeps the derived dictionary out of XML serialization; the individual properties
    ''' carry the data instead.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Builds the dictionary only when the cache is empty, so repeated reads between
            ' changes return the same instance without copying the fields again.
            If (_items Is Nothing) Then
                _items = New Dictionary(Of String, Object)()
                ' Keys match the property names exactly and each is added once to a fresh
                ' dictionary, so Add cannot meet a duplicate key; numeric values are boxed copies
                ' taken at build time.
                _items.Add("GrossSales", _grossSales)
                _items.Add("CounterCount", _counterCount)
                _items.Add("PizzaCount", _pizzaCount)
                _items.Add("SalesItemQuantity", _salesItemQuantity)
                _items.Add("TotalOnlinePickupCount", _totalOnlinePickupCount)
                _items.Add("TotalPickupCount", _totalPickupCount)
                _items.Add("TotalOnlineDelCount", _totalOnlineDelCount)
                _items.Add("TotalDeliveryCount", _totalDeliveryCount)
                _items.Add("Ready2GoCount", _ready2GoCount)
                _items.Add("CustCount", _custCount)
                _items.Add("DelLate", _delLate)
                _items.Add("DelService", _delService)
                _items.Add("PickupLate", _pickupLate)
                _items.Add("PickupService", _pickupService)
                _items.Add("AvgOrder", _avgOrder)
                _items.Add("AvgBump", _avgBump)
                _items.Add("AvgAssign", _avgAssign)
                _items.Add("TimeInterval", _timeInterval)
            End If

            ' Callers get the cached dictionary itself; changing entries in it does not change the
            ' backing fields, and the next setter call discards it.
            Return _items
        End Get
    End Property
#End Region

#Region "Empty Property"
    ''' <summary>
    ''' Holds the single shared Empty instance once it has been created.
    ''' </summary>
    Private Shared _empty As ReportStatistic

    Public Shared ReadOnly Property [Empty]() As ReportStatistic
        Get
            ' Creates the instance on the first access and returns that same object on every later
            ' access.
            If (_empty Is Nothing) Then
                Dim emptyInstance As New ReportStatistic()
                ' Each assignment goes through a property setter, so _items is cleared repeatedly
                ' here; that is harmless, since Items is built later from the final values.
                With emptyInstance
                    .GrossSales = Decimal.Zero
                    .CounterCount = 0
                    .PizzaCount = 0
                    .SalesItemQuantity = 0
                    .TotalOnlinePickupCount = 0
                    .TotalPickupCount = 0
                    .TotalOnlineDelCount = 0
                    .TotalDeliveryCount = 0
                    .Ready2GoCount = 0
                    .CustCount = 0
                    ' Text values are set to String.Empty rather than left as Nothing, giving
                    ' Empty non-null strings in all eight text properties.
                    .DelLate = String.Empty
                    .DelService = String.Empty
                    .PickupLate = String.Empty
                    .PickupService = String.Empty
                    .AvgOrder = String.Empty
                    .AvgBump = String.Empty
                    .AvgAssign = String.Empty
                    .TimeInterval = String.Empty
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

#End Region

#Region "PropertyInfoCollection methods"
    ''' <summary>
    ''' Shadows hides the base class member of the same name, so calls made through ReportStatistic
    ''' get this list of its own properties. A new collection is built on each call, in the same
    ''' order as the Items keys; GetProperty returns Nothing for a name with no matching public
    ''' property, so these strings must track any property rename.
    ''' </summary>
    Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
        Dim collection As PropertyInfoCollection = New PropertyInfoCollection
        Dim reportType As Type = GetType(ReportStatistic)

        collection.Add(reportType.GetProperty("GrossSales"))
        collection.Add(reportType.GetProperty("CounterCount"))
        collection.Add(reportType.GetProperty("PizzaCount"))
        collection.Add(reportType.GetProperty("SalesItemQuantity"))
        collection.Add(reportType.GetProperty("TotalOnlinePickupCount"))
        collection.Add(reportType.GetProperty("TotalPickupCount"))
        collection.Add(reportType.GetProperty("TotalOnlineDelCount"))
        collection.Add(reportType.GetProperty("TotalDeliveryCount"))
        collection.Add(reportType.GetProperty("Ready2GoCount"))
        collection.Add(reportType.GetProperty("CustCount"))
        collection.Add(reportType.GetProperty("DelLate"))
        collection.Add(reportType.GetProperty("DelService"))
        collection.Add(reportType.GetProperty("PickupLate"))
        collection.Add(reportType.GetProperty("PickupService"))
        collection.Add(reportType.GetProperty("AvgOrder"))
        collection.Add(reportType.GetProperty("AvgBump"))
        collection.Add(reportType.GetProperty("AvgAssign"))
        collection.Add(reportType.GetProperty("TimeInterval"))

        Return collection
    End Function

    ''' <summary>
    ''' Returns the same property list as PropertyInformation; ReportStatisticList.CreateReader
    ''' passes it to MxBusinessObjectDataReader so the reader exposes these eighteen properties.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return ReportStatistic.PropertyInformation
    End Function

#End Region

End Class

End Namespace
