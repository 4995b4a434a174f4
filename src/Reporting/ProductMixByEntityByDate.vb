' Holds one product mix line for an entity: entity name, department, category, sales item,
' quantity, net item sales and two percentage figures. A line can be built from values, a DataRow
' or an IDictionary. Setters store the value and clear the lazily built Items cache, with no
' equality check or change notification. The DataRow and dictionary paths pass MinValue as each
' number's fallback, and the Empty instance holds the same MinValue values, so MinValue serves as
' the marker for a number with no value. Property names must match across row columns, dictionary
' keys, Items keys and PropertyInformation.
#Region " Namespace Imports "
Imports Brinofen.Common.Domain
Imports System.Data
#End Region

Namespace Reporting


    <Serializable()> _
    Public Class ProductMixByEntityByDate
        Inherits Brinofen.BusinessObjects.MxBusinessObject

#Region " Fields "
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityName As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _department As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _category As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesItem As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesItemQty As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _netItemSales As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _percCategorySales As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _percTotalSales As Double
#End Region

#Region " properties "
        Public Overridable Property EntityName As String
            Get
                Return _entityName
            End Get
            Set(ByVal value As String)
                ' Each setter in this type clears the Items cache so its next read reflects the
                ' new value; none of them compare values or raise notifications.
                _entityName = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Department As String
            Get
                Return _department
            End Get
            Set(ByVal value As String)
                _department = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Category As String
            Get
                Return _category
            End Get
            Set(ByVal value As String)
                _category = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property SalesItem As String
            Get
                Return _salesItem
            End Get
            Set(ByVal value As String)
                _salesItem = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property SalesItemQty As Double
            Get
                Return _salesItemQty
            End Get
            Set(ByVal value As Double)
                _salesItemQty = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property NetItemSales As Decimal
            Get
                Return _netItemSales
            End Get
            Set(ByVal value As Decimal)
                _netItemSales = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' Stored as supplied; this type does not compute either percentage from NetItemSales or
        ''' SalesItemQty.
        ''' </summary>
        Public Overridable Property PercCategorySales As Double
            Get
                Return _percCategorySales
            End Get
            Set(ByVal value As Double)
                _percCategorySales = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property PercTotalSales As Double
            Get
                Return _percTotalSales
            End Get
            Set(ByVal value As Double)
                _percTotalSales = value
                _items = Nothing
            End Set
        End Property

#End Region

#Region " Constructors "
        Public Sub New()
        End Sub


        ''' <summary>
        ''' Assigns the fields directly; Items is built from them on its first read.
        ''' </summary>
        Public Sub New(ByVal entityName As String, ByVal department As String, ByVal category As String, ByVal salesItem As String, ByVal salesItemQty As Double, ByVal netItemSales As Decimal, ByVal percCategorySales As Double, ByVal percTotalSales As Double)
            _entityName = entityName
            _department = department
            _category = category
            _salesItem = salesItem
            _salesItemQty = salesItemQty
            _netItemSales = netItemSales
            _percCategorySales = percCategorySales
            _percTotalSales = percTotalSales
        End Sub


        ''' <summary>
        ''' Each MxDataUtility call takes its fallback as the last argument: Nothing for the string
        ''' columns and MinValue for the numeric ones.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            _entityName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of String)(row, "EntityName", Nothing)
            _department = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of String)(row, "Department", Nothing)
            _category = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of String)(row, "Category", Nothing)
            _salesItem = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of String)(row, "SalesItem", Nothing)
            _salesItemQty = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Double)(row, "SalesItemQty", Double.MinValue)
            ' Decimal.MinValue marks a value that was not supplied, so arithmetic must check for
            ' it first: adding Decimal.MinValue to a negative NetItemSales, or adding two such
            ' markers, throws OverflowException.
            _netItemSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "NetItemSales", Decimal.MinValue)
            _percCategorySales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Double)(row, "PercCategorySales", Double.MinValue)
            _percTotalSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Double)(row, "PercTotalSales", Double.MinValue)
        End Sub

        ''' <summary>
        ''' Same numeric fallbacks as the DataRow overload, but the strings fall back to
        ''' String.Empty here instead of Nothing.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _entityName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EntityName", String.Empty)
            _department = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Department", String.Empty)
            _category = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Category", String.Empty)
            _salesItem = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SalesItem", String.Empty)
            _salesItemQty = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "SalesItemQty", Double.MinValue)
            _netItemSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetItemSales", Decimal.MinValue)
            _percCategorySales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "PercCategorySales", Double.MinValue)
            _percTotalSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "PercTotalSales", Double.MinValue)
        End Sub

#End Region

#Region " Items Collection "
        Private _items As Dictionary(Of String, Object)

        <Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                '** Lazy creation of items collection
                If _items Is Nothing Then
                    ' Built once; its values are boxed snapshots, MinValue markers included, until
                    ' a setter clears the cache.
                    _items = New Dictionary(Of String, Object)
                    _items.Add("EntityName", _entityName)
                    _items.Add("Department", _department)
                    _items.Add("Category", _category)
                    _items.Add("SalesItem", _salesItem)
                    _items.Add("SalesItemQty", _salesItemQty)
                    _items.Add("NetItemSales", _netItemSales)
                    _items.Add("PercCategorySales", _percCategorySales)
                    _items.Add("PercTotalSales", _percTotalSales)
                End If

                Return _items
            End Get
        End Property

#End Region

#Region "Shared Empty"
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As ProductMixByEntityByDate

        Public Shared ReadOnly Property Empty() As ProductMixByEntityByDate
            Get
                ' Created on first use and shared by all callers. Its numeric fields hold the
                ' MinValue markers rather than 0, so a test for emptiness that compares against
                ' zero will not match it.
                If _empty Is Nothing Then
                    Dim emptyInstance As New ProductMixByEntityByDate
                    With emptyInstance
                        .EntityName = String.Empty
                        .Department = String.Empty
                        .Category = String.Empty
                        .SalesItem = String.Empty
                        .SalesItemQty = Double.MinValue
                        .NetItemSales = Decimal.MinValue
                        .PercCategorySales = Double.MinValue
                        .PercTotalSales = Double.MinValue
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
#End Region

#Region " PropertyInformation "
        '''<summary>
        '''Gets the <see cref="RENVATEC.Utilities.PropertyInfoCollection">PropertyInfo</see> contained in this object.
        '''</summary>
        '''<returns>a collection of <see cref="System.Reflection.PropertyInfo"></see> as a PropertyInfoCollection</returns>
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            ' Creates a new collection on each call by reflecting eight properties by name; a name
            ' GetProperty cannot find adds Nothing.
            Dim properties As New RENVATEC.Utilities.PropertyInfoCollection
            With GetType(ProductMixByEntityByDate)
                properties.Add(.GetProperty("EntityName"))
                properties.Add(.GetProperty("Department"))
                properties.Add(.GetProperty("Category"))
                properties.Add(.GetProperty("SalesItem"))
                properties.Add(.GetProperty("SalesItemQty"))
                properties.Add(.GetProperty("NetItemSales"))
                properties.Add(.GetProperty("PercCategorySales"))
                properties.Add(.GetProperty("PercTotalSales"))
            End With
            Return properties
        End Function


        ''' <summary>
        ''' Same list as PropertyInformation; ProductMixByEntityByDateList.CreateReader hands it to
        ''' the data reader it builds.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Return PropertyInformation()
        End Function
#End Region


    End Class

End Namespace
