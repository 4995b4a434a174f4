' Holds one weekly dashboard row: an accounting period, a sales item category and seven numeric
' figures, filled from arguments, a DataRow or an IDictionary keyed by property name. Three
' read-only ratios compare SalesItemQuantity against MTDQuantity, QTDQuantity and SUPLY, and each
' returns 0 when either operand is zero. Items exposes the stored values as a name-keyed
' dictionary that is built on first read and dropped by every property setter, so the next read
' reflects the current fields. Empty gives a shared zero-valued instance, and PropertyInformation
' lists the reflected properties in the same order that Items uses.
Namespace Sales
<Serializable()> _
Public Class WeeklyDashboardProductPerformance
    Inherits MxBusinessObject


    ''' <summary>
    ''' Leaves both strings as Nothing and every number as zero. XmlSerializer needs a public
    ''' parameterless constructor to create instances.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Assigns the fields directly rather than going through the setters. That is enough here
    ''' because _items is still Nothing on a new instance.
    ''' </summary>
    Public Sub New(ByVal accountingPeriod As String, ByVal salesItemCategory As String, ByVal salesItemQuantity As Decimal, ByVal sUPLY As Decimal, ByVal sIPH As Decimal, ByVal uPT As Decimal, ByVal salesMixPercentage As Double, ByVal mTDQuantity As Double, ByVal qTDQuantity As Double)
        _AccountingPeriod = accountingPeriod
        _SalesItemCategory = salesItemCategory
        _SalesItemQuantity = salesItemQuantity
        _SUPLY = sUPLY
        _SIPH = sIPH
        _UPT = uPT
        _SalesMixPercentage = salesMixPercentage
        _MTDQuantity = mTDQuantity
        _QTDQuantity = qTDQuantity

    End Sub
    ''' <summary>
    ''' Each column is read by the same name as its property. The string default passed here is
    ''' Nothing, while the dictionary constructor passes String.Empty, so the two paths can give
    ''' different strings for the same absent value.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        _AccountingPeriod = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of String)(row, "AccountingPeriod", DirectCast(Nothing, String))
        _SalesItemCategory = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of String)(row, "SalesItemCategory", DirectCast(Nothing, String))
        _SalesItemQuantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "SalesItemQuantity", 0D)
        _SUPLY = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "SUPLY", 0D)
        _SIPH = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "SIPH", 0D)
        _UPT = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "UPT", 0D)
        _SalesMixPercentage = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Double)(row, "SalesMixPercentage", 0.0R)
        _MTDQuantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Double)(row, "MTDQuantity", 0.0R)
        _QTDQuantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Double)(row, "QTDQuantity", 0.0R)

    End Sub

    ''' <summary>
    ''' Keys must match the property names exactly, the same names that Items produces. A dictionary
    ''' taken from another instance's Items therefore round-trips every stored field.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _AccountingPeriod = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AccountingPeriod", String.Empty)
        _SalesItemCategory = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SalesItemCategory", String.Empty)
        _SalesItemQuantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesItemQuantity", 0D)
        _SUPLY = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "SUPLY", 0D)
        _SIPH = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "SIPH", 0D)
        _UPT = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "UPT", 0D)
        _SalesMixPercentage = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "SalesMixPercentage", 0.0R)
        _MTDQuantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "MTDQuantity", 0.0R)
        _QTDQuantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "QTDQuantity", 0.0R)

    End Sub
    Public ReadOnly Property MTDPercentage() As Double
        Get
            ' The ratio is a fraction, not a percent. For example, SalesItemQuantity 120 and
            ' MTDQuantity 100 give (120 - 100) / 100 = 0.2. A zero SalesItemQuantity returns 0
            ' rather than the -1 the formula would give.
            If (SalesItemQuantity = 0 OrElse MTDQuantity = 0) Then
                Return 0
            End If
            Return (CDbl(SalesItemQuantity) - MTDQuantity) / MTDQuantity
        End Get
    End Property
    Public ReadOnly Property QTDPercentage() As Double
        Get
            ' Works like MTDPercentage, but with QTDQuantity as the base. For example, 80 against
            ' 100 gives -0.2.
            If (SalesItemQuantity = 0 OrElse QTDQuantity = 0) Then
                Return 0
            End If
            Return (CDbl(SalesItemQuantity) - QTDQuantity) / QTDQuantity
        End Get
    End Property
    Public ReadOnly Property VarianceLastYear() As Double
        Get
            If (SalesItemQuantity = 0 OrElse SUPLY = 0) Then
                Return 0
            End If
            ' Unlike the other two ratios, the subtraction and division run in Decimal, and only
            ' the result is converted to Double. For example, SalesItemQuantity 90 and SUPLY 100
            ' give -0.1.
            Return CDbl((SalesItemQuantity - SUPLY) / SUPLY)
        End Get
    End Property
    ''' <summary>
    ''' Cache behind Items. Nothing means it must be rebuilt, and each setter below resets it to
    ''' Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    Public Overridable Property AccountingPeriod() As String
        Get
            Return _AccountingPeriod
        End Get
        Set(ByVal value As String)
            _AccountingPeriod = value
            ' Clearing the cache here, as every setter does, stops Items from returning the value
            ' held before this assignment.
            _items = Nothing
        End Set
    End Property
    Public Overridable Property SalesItemCategory() As String
        Get
            Return _SalesItemCategory
        End Get
        Set(ByVal value As String)
            _SalesItemCategory = value
            _items = Nothing
        End Set
    End Property
    Public Overridable Property SalesItemQuantity() As Decimal
        Get
            Return _SalesItemQuantity
        End Get
        Set(ByVal value As Decimal)
            _SalesItemQuantity = value
            _items = Nothing
        End Set
    End Property
    Public Overridable Property SUPLY() As Decimal
        Get
            Return _SUPLY
        End Get
        Set(ByVal value As Decimal)
            _SUPLY = value
            _items = Nothing
        End Set
    End Property
    Public Overridable Property SIPH() As Decimal
        Get
            Return _SIPH
        End Get
        Set(ByVal value As Decimal)
            _SIPH = value
            _items = Nothing
        End Set
    End Property
    Public Overridable Property UPT() As Decimal
        Get
            Return _UPT
        End Get
        Set(ByVal value As Decimal)
            _UPT = value
            _items = Nothing
        End Set
    End Property
    Public Overridable Property SalesMixPercentage() As Double
        Get
            Return _SalesMixPercentage
        End Get
        Set(ByVal value As Double)
            _SalesMixPercentage = value
            _items = Nothing
        End Set
    End Property
    Public Overridable Property MTDQuantity() As Double
        Get
            Return _MTDQuantity
        End Get
        Set(ByVal value As Double)
            _MTDQuantity = value
            _items = Nothing
        End Set
    End Property
    Public Overridable Property QTDQuantity() As Double
        Get
            Return _QTDQuantity
        End Get
        Set(ByVal value As Double)
            _QTDQuantity = value
            _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Built lazily in a fixed key order, and the same instance is returned until a setter clears
    ''' it. Numeric values are boxed copies taken at build time, so later field changes reach the
    ''' dictionary only through a setter-triggered rebuild. Edits a caller makes to the returned
    ''' dictionary persist until then. XmlIgnore keeps the dictionary out of XML output.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of System.String, Object)
        Get
            If (_items Is Nothing) Then
                _items = New Dictionary(Of String, Object)
                _items.Add("AccountingPeriod", _AccountingPeriod)
                _items.Add("SalesItemCategory", _SalesItemCategory)
                _items.Add("SalesItemQuantity", _SalesItemQuantity)
                _items.Add("SUPLY", _SUPLY)
                _items.Add("SIPH", _SIPH)
                _items.Add("UPT", _UPT)
                _items.Add("SalesMixPercentage", _SalesMixPercentage)
                _items.Add("MTDQuantity", _MTDQuantity)
                _items.Add("QTDQuantity", _QTDQuantity)

            End If
            Return _items
        End Get
    End Property
    ''' <summary>
    ''' Backing fields, hidden from debugger variable windows so that only the properties show
    ''' there.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _AccountingPeriod As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _SalesItemCategory As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _SalesItemQuantity As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _SUPLY As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _SIPH As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _UPT As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _SalesMixPercentage As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _MTDQuantity As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _QTDQuantity As Double

    ''' <summary>
    ''' Created once and then returned as the same shared instance on every call. Its setters are
    ''' public, so assigning to a property of Empty changes what every later caller receives.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As WeeklyDashboardProductPerformance
        Get
            If (_Empty Is Nothing) Then
                Dim emptyInstance As New WeeklyDashboardProductPerformance
                With emptyInstance
                    ' Unlike the parameterless constructor, this sets both strings to String.Empty
                    ' instead of leaving them as Nothing. New Decimal and New Double are zero.
                    .AccountingPeriod = String.Empty
                    .SalesItemCategory = String.Empty
                    .SalesItemQuantity = New Decimal
                    .SUPLY = New Decimal
                    .SIPH = New Decimal
                    .UPT = New Decimal
                    .SalesMixPercentage = New Double
                    .MTDQuantity = New Double
                    .QTDQuantity = New Double

                End With
                _Empty = emptyInstance
            End If
            Return _Empty
        End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _Empty As WeeklyDashboardProductPerformance
    ''' <summary>
    ''' Looks up each property by its name as a string. GetProperty returns Nothing for a name that
    ''' does not exist, so renaming a property requires updating this list, Items and both data
    ''' constructors. The order matches Items. A new collection is built on each call.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim properties As New RENVATEC.Utilities.PropertyInfoCollection
        Dim t As Type = GetType(WeeklyDashboardProductPerformance)
        properties.Add(t.GetProperty("AccountingPeriod"))
        properties.Add(t.GetProperty("SalesItemCategory"))
        properties.Add(t.GetProperty("SalesItemQuantity"))
        properties.Add(t.GetProperty("SUPLY"))
        properties.Add(t.GetProperty("SIPH"))
        properties.Add(t.GetProperty("UPT"))
        properties.Add(t.GetProperty("SalesMixPercentage"))
        properties.Add(t.GetProperty("MTDQuantity"))
        properties.Add(t.GetProperty("QTDQuantity"))

        Return properties
    End Function
    ''' <summary>
    ''' Returns exactly the same list as PropertyInformation, a fresh collection each time.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function
End Class
End Namespace
