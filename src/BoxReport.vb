' Holds one row of a box usage report, with its period, entity, store and year labels plus
' theoretical and actual box usage and sales totals, and derives turnover figures from them. An
' instance can be built empty, from explicit values, from the current row of a data reader, from a
' dictionary, or as a copy of another instance. Every settable property clears the cached Items
' dictionary, so the next read of Items rebuilds it from the fields. The shared Empty instance and
' the reader and dictionary fallbacks use MinValue for numeric fields as the sentinel for "no
' value".
Imports System.Collections.Generic
Imports RENVATEC.Utilities

<Serializable()> _
Public Class BoxReport
    Inherits MxBusinessObject

#Region "Private Fields"
    ''' <summary>
    ''' The backing fields are hidden from the debugger because the public properties already expose
    ''' each of them.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _period As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entity As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _store As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fiscalYear As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _year As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _theoreticalBoxUsage As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _actualBoxUsage As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _totalSales As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _totalIceCreamRelatedSalesOnly As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _monthName As String
    ''' <summary>
    ''' Backing store for the shared Empty instance, created on first access and then reused.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As BoxReport
#End Region

#Region "Properties"

    ''' <summary>
    ''' Sales per theoretical box: for example, 1000 of ice-cream-related sales over 3 boxes gives
    ''' 333.3333..., rounded to 333.3333. A usage of zero returns 0 instead of dividing.
    ''' </summary>
    Public ReadOnly Property TheoreticalBoxTurnover() As Decimal
        Get
            If Me.TheoreticalBoxUsage = 0 Then
                Return 0
            Else
                ' Dividing a Decimal by a Double yields a Double, so CDec converts the quotient
                ' back before it is rounded to four decimal places.
                Return Math.Round(CDec(Me.TotalIceCreamRelatedSalesOnly / Me.TheoreticalBoxUsage), 4)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same formula as TheoreticalBoxTurnover but over actual usage; for example, 1000 of sales
    ''' over 4 boxes gives 250, and zero usage gives 0.
    ''' </summary>
    Public ReadOnly Property ActualBoxTurnOver() As Decimal
        Get
            If Me.ActualBoxUsage = 0 Then
                Return 0
            Else
                Return Math.Round(CDec(Me.TotalIceCreamRelatedSalesOnly / Me.ActualBoxUsage), 4)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Actual minus theoretical turnover, so with the figures above 250 - 333.3333 gives -83.3333;
    ''' a negative result means actual turnover fell below the theoretical one.
    ''' </summary>
    Public ReadOnly Property Difference() As Decimal
        Get
            Return Me.ActualBoxTurnOver - Me.TheoreticalBoxTurnover
        End Get
    End Property

    ''' <summary>
    ''' Each setter below follows the same pattern: store the value, then drop the cached Items
    ''' dictionary so it cannot hold a stale value.
    ''' </summary>
    Public Property Period() As String
        Get
            Return _period
        End Get
        Set(ByVal value As String)
            _period = value
            _items = Nothing
        End Set
    End Property

    Public Property EntityID() As Int64
        Get
            Return _entityID
        End Get
        Set(ByVal value As Int64)
            _entityID = value
            _items = Nothing
        End Set
    End Property

    Public Property Entity() As String
        Get
            Return _entity
        End Get
        Set(ByVal value As String)
            _entity = value
            _items = Nothing
        End Set
    End Property

    Public Property Store() As String
        Get
            Return _store
        End Get
        Set(ByVal value As String)
            _store = value
            _items = Nothing
        End Set
    End Property

    Public Property FiscalYear() As String
        Get
            Return _fiscalYear
        End Get
        Set(ByVal value As String)
            _fiscalYear = value
            _items = Nothing
        End Set
    End Property

    Public Property Year() As String
        Get
            Return _year
        End Get
        Set(ByVal value As String)
            _year = value
            _items = Nothing
        End Set
    End Property

    Public Property TheoreticalBoxUsage() As Double
        Get
            Return _theoreticalBoxUsage
        End Get
        Set(ByVal value As Double)
            _theoreticalBoxUsage = value
            _items = Nothing
        End Set
    End Property

    Public Property ActualBoxUsage() As Double
        Get
            Return _actualBoxUsage
        End Get
        Set(ByVal value As Double)
            _actualBoxUsage = value
            _items = Nothing
        End Set
    End Property

    Public Property TotalSales() As Decimal
        Get
            Return _totalSales
        End Get
        Set(ByVal value As Decimal)
            _totalSales = value
            _items = Nothing
        End Set
    End Property

    Public Property TotalIceCreamRelatedSalesOnly() As Decimal
        Get
            Return _totalIceCreamRelatedSalesOnly
        End Get
        Set(ByVal value As Decimal)
            _totalIceCreamRelatedSalesOnly = value
            _items = Nothing
        End Set
    End Property

    Public Property MonthName() As String
        Get
            Return _monthName
        End Get
        Set(ByVal value As String)
            _monthName = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Leaves every field at its type default (Nothing or 0); Empty uses this and then fills in the
    ''' sentinels.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Writes the fields directly rather than through the setters; the Items cache is still Nothing
    ''' at this point, so there is nothing to invalidate.
    ''' </summary>
    Public Sub New(ByVal period As String, _
                   ByVal entityID As Int64, _
                   ByVal entity As String, _
                   ByVal store As String, _
                   ByVal fiscalYear As String, _
                   ByVal year As String, _
                   ByVal theoreticalBoxUsage As Double, _
                   ByVal actualBoxUsage As Double, _
                   ByVal totalSales As Decimal, _
                   ByVal totalIceCreamRelatedSalesOnly As Decimal, _
                   ByVal monthName As String)
        _period = period
        _entityID = entityID
        _entity = entity
        _store = store
        _fiscalYear = fiscalYear
        _year = year
        _theoreticalBoxUsage = theoreticalBoxUsage
        _actualBoxUsage = actualBoxUsage
        _totalSales = totalSales
        _totalIceCreamRelatedSalesOnly = totalIceCreamRelatedSalesOnly
        _monthName = monthName
    End Sub

    ''' <summary>
    ''' Reads the columns of the reader's current row by name, with the third argument of each
    ''' helper call as the fallback; string fields fall back to Nothing here, not to String.Empty as
    ''' in the dictionary constructor.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _period = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Period", Nothing)
        _entityID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "EntityID", System.Int64.MinValue)
        _entity = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
        _store = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Store", Nothing)
        _fiscalYear = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FiscalYear", Nothing)
        _year = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Year", Nothing)
        _theoreticalBoxUsage = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "TheoreticalBoxUsage", System.Double.MinValue)
        _actualBoxUsage = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "ActualBoxUsage", System.Double.MinValue)
        _totalSales = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TotalSales", System.Decimal.MinValue)
        _totalIceCreamRelatedSalesOnly = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TotalIceCreamRelatedSalesOnly", System.Decimal.MinValue)
        _monthName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "MonthName", Nothing)
        ' The reader is closed by default, so a caller that loops over several rows must pass
        ' False and close the reader itself.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Reads the same eleven keys from a dictionary; string fields fall back to String.Empty and
    ''' numeric fields to their MinValue sentinels.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _period = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Period", System.String.Empty)
        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", System.Int64.MinValue)
        _entity = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Entity", System.String.Empty)
        _store = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Store", System.String.Empty)
        _fiscalYear = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "FiscalYear", System.String.Empty)
        _year = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Year", System.String.Empty)
        _theoreticalBoxUsage = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "TheoreticalBoxUsage", System.Double.MinValue)
        _actualBoxUsage = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "ActualBoxUsage", System.Double.MinValue)
        _totalSales = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalSales", System.Decimal.MinValue)
        _totalIceCreamRelatedSalesOnly = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalIceCreamRelatedSalesOnly", System.Decimal.MinValue)
        _monthName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "MonthName", System.String.Empty)
    End Sub

    ''' <summary>
    ''' Copies through the public properties, so each assignment also clears this instance's Items
    ''' cache; the computed turnover properties need no copying because they are derived on demand.
    ''' </summary>
    Public Sub New(ByVal source As BoxReport)
        Me.Period = source.Period
        Me.EntityID = source.EntityID
        Me.Entity = source.Entity
        Me.Store = source.Store
        Me.FiscalYear = source.FiscalYear
        Me.Year = source.Year
        Me.TheoreticalBoxUsage = source.TheoreticalBoxUsage
        Me.ActualBoxUsage = source.ActualBoxUsage
        Me.TotalSales = source.TotalSales
        Me.TotalIceCreamRelatedSalesOnly = source.TotalIceCreamRelatedSalesOnly
        Me.MonthName = source.MonthName
    End Sub

#End Region

#Region "Abstract Property Overrides"

    ''' <summary>
    ''' Lazily built name-to-value snapshot of the eleven stored fields; any setter sets it back to
    ''' Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' Excluded from XML serialization, since it only repeats the individual properties.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built only when missing, so repeated reads return the same dictionary object until a
            ' setter clears it.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Keys match the property names and the column and dictionary keys used by the
                ' constructors; the computed Turnover and Difference values are not included.
                _items.Add("Period", _period)
                _items.Add("EntityID", _entityID)
                _items.Add("Entity", _entity)
                _items.Add("Store", _store)
                _items.Add("FiscalYear", _fiscalYear)
                _items.Add("Year", _year)
                _items.Add("TheoreticalBoxUsage", _theoreticalBoxUsage)
                _items.Add("ActualBoxUsage", _actualBoxUsage)
                _items.Add("TotalSales", _totalSales)
                _items.Add("TotalIceCreamRelatedSalesOnly", _totalIceCreamRelatedSalesOnly)
                _items.Add("MonthName", _monthName)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Returns one shared instance whose fields hold the sentinels String.Empty and MinValue;
    ''' because its properties are settable, a change made through any reference is seen by every
    ''' later caller of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As BoxReport
        Get
            If (_empty Is Nothing) Then
                _empty = New BoxReport()
                With _empty
                    .Period = System.String.Empty
                    .EntityID = System.Int64.MinValue
                    .Entity = System.String.Empty
                    .Store = System.String.Empty
                    .FiscalYear = System.String.Empty
                    .Year = System.String.Empty
                    ' Double.MinValue is not zero, so the zero check in the turnover properties
                    ' does not treat this sentinel as "no usage".
                    .TheoreticalBoxUsage = System.Double.MinValue
                    .ActualBoxUsage = System.Double.MinValue
                    .TotalSales = System.Decimal.MinValue
                    .TotalIceCreamRelatedSalesOnly = System.Decimal.MinValue
                    .MonthName = System.String.Empty
                End With
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Collects reflection metadata for the eleven stored properties in the same order as the Items
    ''' keys; the read-only computed properties are left out.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim returnValue As New PropertyInfoCollection()
        Dim type As System.Type = GetType(BoxReport)
        ' Type.GetProperty returns Nothing for an unknown name, so renaming a property without
        ' updating its string here adds a Nothing entry instead of failing at compile time.
        returnValue.Add(type.GetProperty("Period"))
        returnValue.Add(type.GetProperty("EntityID"))
        returnValue.Add(type.GetProperty("Entity"))
        returnValue.Add(type.GetProperty("Store"))
        returnValue.Add(type.GetProperty("FiscalYear"))
        returnValue.Add(type.GetProperty("Year"))
        returnValue.Add(type.GetProperty("TheoreticalBoxUsage"))
        returnValue.Add(type.GetProperty("ActualBoxUsage"))
        returnValue.Add(type.GetProperty("TotalSales"))
        returnValue.Add(type.GetProperty("TotalIceCreamRelatedSalesOnly"))
        returnValue.Add(type.GetProperty("MonthName"))
        Return returnValue
    End Function

#End Region

End Class
