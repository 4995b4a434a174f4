' Holds one ID and five forecast figures as a serializable MxBusinessObject. It can be built from
' explicit values, from the current IDataReader row, or from an IDictionary that uses the property
' names as keys. When a value is missing from a reader or dictionary source, Int64.MinValue or
' Double.MinValue is passed as the default, and Empty uses the same values. Items gives a cached
' name-to-value view of all six fields, and each setter clears that cache so the view cannot lag
' behind the fields.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports System.Collections.Generic


<Serializable()> Partial Public Class DefaultValue
    Inherits MxBusinessObject

#Region "Properties"
    ''' <summary>
    ''' Field and property pairs below all follow one rule: the setter writes the field and then
    ''' sets _items to Nothing. A new property needs both that line and a matching entry in Items.
    ''' </summary>
    Private _defaultID As Int64
    Public Property DefaultID() As Int64
        Get
            Return _defaultID
        End Get
        Set(ByVal value As Int64)
            _defaultID = value
            ' Without this reset, Items would keep the DefaultID that was present when the
            ' dictionary was first built.
            _items = Nothing
        End Set
    End Property

    Private _forecastNewProductPercent As Double
    Public Property ForecastNewProductPercent() As Double
        Get
            Return _forecastNewProductPercent
        End Get
        Set(ByVal value As Double)
            _forecastNewProductPercent = value
            _items = Nothing
        End Set
    End Property

    Private _forecastAdjustmentPercent As Double
    Public Property ForecastAdjustmentPercent() As Double
        Get
            Return _forecastAdjustmentPercent
        End Get
        Set(ByVal value As Double)
            _forecastAdjustmentPercent = value
            _items = Nothing
        End Set
    End Property

    Private _forecastOpeningStockRequirement As Double
    Public Property ForecastOpeningStockRequirement() As Double
        Get
            Return _forecastOpeningStockRequirement
        End Get
        Set(ByVal value As Double)
            _forecastOpeningStockRequirement = value
            _items = Nothing
        End Set
    End Property

    Private _forecastLeadTime As Double
    Public Property ForecastLeadTime() As Double
        Get
            Return _forecastLeadTime
        End Get
        Set(ByVal value As Double)
            _forecastLeadTime = value
            _items = Nothing
        End Set
    End Property

    Private _forecastMonthToOrderFor As Double
    Public Property ForecastMonthToOrderFor() As Double
        Get
            Return _forecastMonthToOrderFor
        End Get
        Set(ByVal value As Double)
            _forecastMonthToOrderFor = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region "Constructors"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The arguments are positional and five of them are Double, so passing two figures in the
    ''' wrong order still compiles. The order here is ID, new-product percent, adjustment percent,
    ''' opening-stock requirement, lead time, months to order for.
    ''' </summary>
    Public Sub New(ByVal defaultID As Int64, ByVal forecastNewProductPercent As Double, ByVal forecastAdjustmentPercent As Double, ByVal forecastOpeningStockRequirement As Double, ByVal forecastLeadTime As Double, ByVal forecastMonthToOrderFor As Double)
        _defaultID = defaultID
        _forecastNewProductPercent = forecastNewProductPercent
        _forecastAdjustmentPercent = forecastAdjustmentPercent
        _forecastOpeningStockRequirement = forecastOpeningStockRequirement
        _forecastLeadTime = forecastLeadTime
        _forecastMonthToOrderFor = forecastMonthToOrderFor
    End Sub

    ''' <summary>
    ''' Takes values from the current row only, by column name, passing Int64.MinValue for the ID
    ''' and Double.MinValue for each figure as the default. The reader is closed afterward unless
    ''' closeAfterRead is False, which DefaultValueList passes so its loop can go on to the next
    ''' row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _defaultID = MxDataUtility.TryGetValueFromReader(reader, "DefaultID", Int64.MinValue)
        _forecastNewProductPercent = MxDataUtility.TryGetValueFromReader(reader, "ForecastNewProductPercent", Double.MinValue)
        _forecastAdjustmentPercent = MxDataUtility.TryGetValueFromReader(reader, "ForecastAdjustmentPercent", Double.MinValue)
        _forecastOpeningStockRequirement = MxDataUtility.TryGetValueFromReader(reader, "ForecastOpeningStockRequirement", Double.MinValue)
        _forecastLeadTime = MxDataUtility.TryGetValueFromReader(reader, "ForecastLeadTime", Double.MinValue)
        _forecastMonthToOrderFor = MxDataUtility.TryGetValueFromReader(reader, "ForecastMonthToOrderFor", Double.MinValue)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' The keys match those written by Items, so new DefaultValue(x.Items) rebuilds an object with
    ''' the same six values.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _defaultID = MxDataUtility.TryGetValueFromDictionary(dictionary, "DefaultID", Int64.MinValue)
        _forecastNewProductPercent = MxDataUtility.TryGetValueFromDictionary(dictionary, "ForecastNewProductPercent", Double.MinValue)
        _forecastAdjustmentPercent = MxDataUtility.TryGetValueFromDictionary(dictionary, "ForecastAdjustmentPercent", Double.MinValue)
        _forecastOpeningStockRequirement = MxDataUtility.TryGetValueFromDictionary(dictionary, "ForecastOpeningStockRequirement", Double.MinValue)
        _forecastLeadTime = MxDataUtility.TryGetValueFromDictionary(dictionary, "ForecastLeadTime", Double.MinValue)
        _forecastMonthToOrderFor = MxDataUtility.TryGetValueFromDictionary(dictionary, "ForecastMonthToOrderFor", Double.MinValue)
    End Sub

#End Region

#Region "Methods"
    ''' <summary>
    ''' Nothing means the dictionary must be rebuilt on the next Items read.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' For example, after ForecastLeadTime is set to 2.5, _items is Nothing. The next read
            ' builds a six-entry dictionary with "ForecastLeadTime" mapped to 2.5, and later reads
            ' return that same object until another setter runs.
            If Not (_items Is Nothing) Then
                Return _items
            End If

            ' The fields are boxed into the dictionary as they are at this moment, so the
            ' dictionary holds copies of the values and does not follow later changes to the
            ' fields.
            _items = New Dictionary(Of String, Object)
            _items.Add("DefaultID", _defaultID)
            _items.Add("ForecastNewProductPercent", _forecastNewProductPercent)
            _items.Add("ForecastAdjustmentPercent", _forecastAdjustmentPercent)
            _items.Add("ForecastOpeningStockRequirement", _forecastOpeningStockRequirement)
            _items.Add("ForecastLeadTime", _forecastLeadTime)
            _items.Add("ForecastMonthToOrderFor", _forecastMonthToOrderFor)
            Return _items
        End Get
    End Property
#End Region

#Region "Functions"
    Private Shared _empty As DefaultValue
    ''' <summary>
    ''' The object is created once and then shared, so changing a property on the value returned by
    ''' Empty changes it for every later caller.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As DefaultValue
        Get
            If Not (_empty Is Nothing) Then
                Return _empty
            End If

            ' Every field is set to its type's MinValue, the same defaults the reader and
            ' dictionary constructors pass, so comparing a loaded field with Empty shows whether
            ' it took that default.
            Dim emptyInstance As New DefaultValue
            With emptyInstance
                .DefaultID = Int64.MinValue
                .ForecastNewProductPercent = Double.MinValue
                .ForecastAdjustmentPercent = Double.MinValue
                .ForecastOpeningStockRequirement = Double.MinValue
                .ForecastLeadTime = Double.MinValue
                .ForecastMonthToOrderFor = Double.MinValue
            End With
            _empty = emptyInstance
            Return _empty
        End Get
    End Property
#End Region
End Class
